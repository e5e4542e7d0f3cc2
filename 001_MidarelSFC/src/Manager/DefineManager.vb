Imports System.Text

Namespace Manager

    ''' <summary>
    ''' タッチコントローラのゾーン名称（128 グループ設定）の定義。
    ''' ゾーンは 16 ずつ 8 つのブロックに分かれ、ブロックの名前はシステム設定の Group128Name01～08。
    ''' </summary>
    Public Class DefineManager

        ''' <summary>1 ブロックのゾーン数</summary>
        Private Const ZonesPerBlock As Integer = 16
        ''' <summary>ブロック数</summary>
        Private Const BlockCount As Integer = 8
        ''' <summary>タッチコントローラが表示できるゾーン名称のバイト数（UTF-8）</summary>
        Public Const MaxZoneNameBytes As Integer = 20

        ''' <summary>
        ''' 全ゾーンの名称がタッチコントローラに表示できる長さなら True。
        ''' </summary>
        Public Function CheckZoneName(ByVal settings As Midarel.Entity.Settings) As Boolean
            ' A Nothing name counts as displayable. Length is measured in UTF-8 bytes, so seven
            ' three-byte characters (21 bytes) fail even though that is fewer than 20 characters.
            For Each zone As Midarel.Entity.ZoneComposite In settings.ZoneSetting.GetZoneList()
                If zone.Name IsNot Nothing AndAlso Encoding.UTF8.GetByteCount(zone.Name) > MaxZoneNameBytes Then
                    Return False
                End If
            Next
            Return True
        End Function

        ''' <summary>
        ''' ゾーンに「ブロック名 + ブロック内の番号（01～16）」の名称を付ける。
        ''' overwrite が False なら名称の無いゾーンだけ。ブロック名が空のブロックは変えない。
        ''' </summary>
        Public Sub SetZoneName(ByVal settings As Midarel.Entity.Settings, ByVal overwrite As Boolean)
            Dim index As Integer = 0
            For Each zone As Midarel.Entity.ZoneComposite In settings.ZoneSetting.GetZoneList()
                ' Blocks follow list order. Indexes 0–15 are block 0, named by Group128Name01;
                ' indexes 16–31 are block 1, named by Group128Name02; and so on.
                Dim block As Integer = index \ ZonesPerBlock
                ' A zone at index 128 or later would fall in block 8, so it and every zone after
                ' it keep their names.
                If block >= BlockCount Then Exit For
                ' The property name is built at run time and read through late binding. For
                ' example, block 2 reads Group128Name03.
                Dim blockName As String = CStr(CallByName(settings.SystemSetting, String.Format("Group128Name{0:00}", block + 1), CallType.Get))
                If Not String.IsNullOrEmpty(blockName) AndAlso (overwrite OrElse String.IsNullOrEmpty(zone.Name)) Then
                    ' For example, index 17 with block name "Floor" gives "Floor02": 17 Mod 16 =
                    ' 1, plus 1, formatted as two digits.
                    zone.Name = blockName & ((index Mod ZonesPerBlock) + 1).ToString("00")
                End If
                index += 1
            Next
        End Sub

    End Class

End Namespace
