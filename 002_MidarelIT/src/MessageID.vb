''' <summary>
''' Numbers the messages that MessageManager.GetMessage looks up, grouped by hundreds, and tags each
''' one with a PSC.Framework.Attribute.Value string or Nothing. Callers pass these values as plain
''' integers, as WarningDialog does with M103 and UpgradeConfirmDialog does with the literals 701
''' and 702, so a member's number must stay fixed once it is used.
''' </summary>
Public Enum MessageID
  <PSC.Framework.Attribute.Value(Nothing)> M001 = 1
  <PSC.Framework.Attribute.Value(Nothing)> M002 = 2
  <PSC.Framework.Attribute.Value(Nothing)> M003 = 3
  ''' <summary>
  ''' M3 repeats the value 3 of M003, so the two compare equal, and turning 3 back into a name
  ''' cannot tell which one was meant.
  ''' </summary>
  <PSC.Framework.Attribute.Value(Nothing)> M3 = 3

  <PSC.Framework.Attribute.Value(Nothing)> M101 = 101
  <PSC.Framework.Attribute.Value(Nothing)> M102 = 102
  <PSC.Framework.Attribute.Value(Nothing)> M103 = 103
  <PSC.Framework.Attribute.Value(Nothing)> M104 = 104
  <PSC.Framework.Attribute.Value(Nothing)> M105 = 105

  <PSC.Framework.Attribute.Value(Nothing)> M201 = 201
  <PSC.Framework.Attribute.Value(Nothing)> M202 = 202
  <PSC.Framework.Attribute.Value(Nothing)> M203 = 203
  <PSC.Framework.Attribute.Value(Nothing)> M204 = 204
  <PSC.Framework.Attribute.Value(Nothing)> M205 = 205
  <PSC.Framework.Attribute.Value(Nothing)> M206 = 206

  <PSC.Framework.Attribute.Value(Nothing)> M301 = 301

  ''' <summary>
  ''' Only some members carry a non-Nothing string; in this block the strings are on 401 to 406 and
  ''' on 409.
  ''' </summary>
  <PSC.Framework.Attribute.Value("Connect")> M401 = 401
  <PSC.Framework.Attribute.Value("Backup")> M402 = 402
  <PSC.Framework.Attribute.Value("Initialize")> M403 = 403
  <PSC.Framework.Attribute.Value("Process")> M404 = 404
  <PSC.Framework.Attribute.Value("Complete")> M405 = 405
  <PSC.Framework.Attribute.Value("Failure")> M406 = 406
  <PSC.Framework.Attribute.Value(Nothing)> M407 = 407
  <PSC.Framework.Attribute.Value(Nothing)> M408 = 408
  <PSC.Framework.Attribute.Value("OK")> M409 = 409
  <PSC.Framework.Attribute.Value(Nothing)> M410 = 410
  <PSC.Framework.Attribute.Value(Nothing)> M411 = 411

  <PSC.Framework.Attribute.Value(Nothing)> M501 = 501

  <PSC.Framework.Attribute.Value(Nothing)> M601 = 601
  <PSC.Framework.Attribute.Value(Nothing)> M602 = 602

  <PSC.Framework.Attribute.Value(Nothing)> M701 = 701
  <PSC.Framework.Attribute.Value(Nothing)> M702 = 702
  <PSC.Framework.Attribute.Value("Unnecessary")> M703 = 703
  <PSC.Framework.Attribute.Value("SameVersion")> M704 = 704
  <PSC.Framework.Attribute.Value("RomVersion")> M705 = 705
  <PSC.Framework.Attribute.Value("WebVersion")> M706 = 706
  <PSC.Framework.Attribute.Value("TargetVersion")> M707 = 707

End Enum
