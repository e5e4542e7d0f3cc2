' Declares fields and constants for the system configuration form, a designer-generated partial
' class that inherits BaseWindow. WithEvents fields hold a setting sheet for digital I/O
' equipment, a toolbar separator, toolbar buttons and menu items for new, copy, multi-copy and
' delete, and a TccLink menu item. Private constants give unit-count limits, copy limits and sheet
' row positions, several in separate Tsc, Cm and Bac forms. The last field holds a ZoneNameDialog.
' Nothing here runs on its own: the constants are compile-time values and the fields stay Nothing
' until something assigns them.
Imports PSC.Framework.Common.Runtime.Cryptography
Imports PSC.Framework.UI.Forms.Control
Imports Midarel.SFC.Entity
Imports Midarel.Entity
Imports Midarel.SFC.Common
Imports Midarel.SFC.Log
Imports Midarel.SFC.UI.Forms.Control
Imports Midarel.SFC.UI.Forms.Control.EventArgs

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class SystemConfigurationWindow
    Inherits Midarel.SFC.BaseWindow

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because the field is declared WithEvents, any method whose Handles clause names this sheet
    ''' stays attached to whatever instance the field holds. Assigning a new sheet moves those
    ''' handlers to it, and setting the field to Nothing detaches them.
    ''' </summary>
    Friend WithEvents shtDigitalIOEquipment As Midarel.SFC.UI.Forms.Control.SettingSheet
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' The New, Copy, MultiCopy and Delete buttons pair one to one by name with the four menu items
    ''' declared below. Both sets are WithEvents, so one handler can list a button and its matching
    ''' menu item together in a single Handles clause and give both the same behaviour.
    ''' </summary>
    Friend WithEvents tsbDigitalIOEquipmentNew As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbDigitalIOEquipmentCopy As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbDigitalIOEquipmentMultiCopy As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbDigitalIOEquipmentDelete As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' This item's name matches the digital I/O equipment group. The four items after it repeat the
    ''' toolbar's New, Copy, MultiCopy and Delete operations.
    ''' </summary>
    Friend WithEvents OperationDigitalIOEquipmentToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OperationDigitalIOEquipmentNewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OperationDigitalIOEquipmentCopyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OperationDigitalIOEquipmentMultiCopyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OperationDigitalIOEquipmentDeleteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Like every field in this group, this item is Friend. Other types in the same assembly can
    ''' therefore reach it directly, not only this form.
    ''' </summary>
    Friend WithEvents OperationTccLinkToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

#Region "定数定義"
    ''' <summary>室外機最大台数</summary>
    Private Const OutdoorMaxUnit As Integer = 2048
    ''' <summary>室外機最大台数</summary>
    Private Const OutdoorMaxUnitTsc As Integer = 512
    ''' <summary>室外機最大台数</summary>
    Private Const OutdoorMaxUnitCm As Integer = 128
    ''' <summary>室外機最大台数</summary>
    Private Const OutdoorMaxUnitBac As Integer = 64
    ''' <summary>親室外機最大台数</summary>
    <Obsolete("Sheetsを利用する用にする")>
    Private Const OutdoorMaxParentUnit As Integer = 48
    ''' <summary>親室外機最大台数</summary>
    Private Const OutdoorMaxParentUnitTsc As Integer = 24
    ''' <summary>親室外機最大台数</summary>
    Private Const OutdoorMaxParentUnitCm As Integer = 48
    ''' <summary>親室外機最大台数</summary>
    <Obsolete("Sheetsを利用する用にする")>
    Private Const OutdoorMaxParentUnitBac As Integer = 64

    ''' <summary>室内機最大接続台数</summary>
    Private Const IndoorMaxUnitToServer As Integer = 256
    ''' <summary>室内機最大接続台数</summary>
    ''' <remarks>Utilityに移したのでそちらを使用する</remarks>
    <Obsolete("Utilityに移したのでそちらを使用する")>
    Private Const IndoorMaxUnitToServerTsc As Integer = 512
    ''' <summary>室内機最大接続台数</summary>
    Private Const IndoorMaxUnitToServerCm As Integer = 128
    ''' <remarks>Utilityに移したのでそちらを使用する</remarks>
    ''' <summary>室内機最大接続台数</summary>
    <Obsolete("Utilityに移したのでそちらを使用する")>
    Private Const IndoorMaxUnitToServerBac As Integer = 128

    ''' <summary>I/Oインターフェース室内機最大接続台数</summary>
    Private Const IndoorMaxUnitToInterface As Integer = 64

    ''' <summary>I/O火災警報 台数上限</summary>
    Private Const InterfaceMaxFireAlarm As Integer = 32
    ''' <summary>I/O火災警報 台数上限</summary>
    Private Const InterfaceMaxFireAlarmTsc As Integer = 64

    ''' <summary>I/O入退室コントロール 台数上限</summary> <remarks>2016.02.25 出力形式　Ｅのみ注意</remarks>
    Private Const InterfaceMaxDoorLockTsc As Integer = 64

    ''' <summary>I/Oデマンド制御 台数上限</summary> <remarks>2016.04.05</remarks>
    Private Const InterfaceMaxDemandTsc As Integer = 64

    ''' <summary>I/O電力ピークカット制御 台数上限</summary>
    Private Const InterfaceMaxPowerMeter As Integer = 32
    ''' <summary>I/O電力ピーク制御 台数上限</summary>
    Private Const InterfaceMaxPowerMeterTsc As Integer = 64


    ''' <summary>台数注意値</summary>
    Private Const OutdoorCautionCount As Integer = 16
    ''' <summary>同一番地に配置する場合の最大台数</summary>
    Private Const OutdoorMaxSameLine As Integer = 24
    ''' <summary>隠しモードON時までコピー最大数</summary>
    Private Const OutdoorMaxMultiCopySecretMode As Integer = 28

    ''' <summary>複数時コピー時の上限数</summary>
    Private Const IndoorMaxMultiCopy As Integer = 64

    ''' <summary>新造時の複数コピーの制限</summary>
    Private Const ZoneNameMaxMultiCopy As Integer = 128

    ''' <summary>サーバー設定表示行(CM-BACnet)(CMシリーズ用)</summary>
    Private Const ServerDisplayRowCM As Integer = 14
    ''' <summary>サーバー設定表示行(CM-BACnet)(BACnet用)</summary>
    Private Const ServerDisplayRowBAC As Integer = 1

    ''' <summary>インターフェースアドレス開始行</summary>
    Private Const InterfaceAddressStartRowCm As Integer = 430
    ''' <summary>
    ''' This is the Bac counterpart of InterfaceAddressStartRowCm above and has no summary of its
    ''' own. The Cm pair spans rows 430 to 439, while this pair starts far lower, at 16.
    ''' </summary>
    Private Const InterfaceAddressStartRowBAC As Integer = 16
    ''' <summary>インターフェースアドレス開始行</summary>
    Private Const InterfaceAddressEndRowCm As Integer = 439
    ''' <summary>
    ''' This constant pairs with InterfaceAddressStartRowBAC. If both ends are counted, 31 − 16 + 1
    ''' gives 16 rows, against 439 − 430 + 1 = 10 rows for the Cm pair, so the two ranges differ in
    ''' length as well as position.
    ''' </summary>
    Private Const InterfaceAddressEndRowBAC As Integer = 31

    ''' <summary>Web用の表示位置</summary>
    Private Const WebBasedDisplayStartRow As Integer = 0
    ''' <summary>タッチスクリーン(共通)用の表示位置</summary>
    Private Const TouchScreenDisplayStartRow As Integer = 144
    ''' <summary>タッチスクリーン(ローカル用コントローラ)用の表示位置</summary>
    Private Const TouchScreenDisplayStartRowLocal As Integer = 206

    ''' <summary>中継インターフェース用表示位置</summary>
    Private Const RelayInterfaceEndRowTsc As Integer = 155
    ''' <summary>法定当適合用表示位置</summary>
    Private Const CompliantDisplayStartRow As Integer = 430

    ''' <summary>BACnet用 ローカル表示先頭位置</summary>
    Private Const BACnetLocalDisplayStartRow As Integer = 206
    ''' <summary>マルチリモコン用表示先頭位置</summary>
    Private Const MultiRemoteDisplayStartRow As Integer = 206

#End Region

#Region "メンバー変数定義"

    '>>>2017.01.11

    '2017.01.11<<<

    ''' <summary>ゾーン名設定用ダイアログ</summary>
    Private _treeDialog As ZoneNameDialog

#End Region

End Class
