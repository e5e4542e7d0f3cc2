Imports GrapeCity.Win.ElTabelleSheet
Imports GrapeCity.Win.ElTabelleSheet.Editors
Imports Midarel.Entity
Imports Midarel.SFC.Sheets

Partial Public Class SystemConfigurationWindow
    Inherits BaseWindow

#Region "起動"

    ''' <summary>
    ''' 設定内容を画面に展開します。
    ''' MainWindow sets SystemDefault, FilePath, Settings, Parameter, SheetSetting and IsSecretMode,
    ''' then calls this before Show: the pages and menus are arranged for the system type, every
    ''' sheet is filled from Settings, the zone tree is built, and the sheet handlers that no
    ''' Handles clause attaches are attached last, so filling marks nothing edited.
    ''' </summary>
    Public Sub Startup()
        ' _isRun stays True for the whole startup, so handlers that check Not _isRun skip their
        ' prompts and follow-on updates while the sheets are filled; Finally clears it even if a
        ' step throws.
        _isRun = True
        Try
            'タイトル（ファイル名 - 画面名）
            If Not String.IsNullOrEmpty(FilePath) Then
                Me.Text = String.Format("{0} - {1}", FileName, Me.Text)
            End If

            '機種ごとの表示制御
            ChangeSystemTypeVisible()
            ' The visibility and limit calls run before any SetValue below, so the values are
            ' written into rows and pages already arranged for the system type.
            ChangeTabPageVisible()
            ChangeDisplayHeader()
            ChangeInputLimitValue()
            ChangeMenuItemStartup()
            'TCC-LINK子機設定は、TCC-LINK の設定を作るシステムタブの行（タッチコントローラ128グループ）があるときに表示
            OperationTccLinkToolStripMenuItem.Visible = Not shtSystem.Rows(SystemSettingRows.TouchController128GroupSetting).Hidden
            SetSystemInformation()

            'グループ分割パターン（空白行は除く）
            Dim divideEditor As SuperiorComboEditor = TryCast(shtSystem(0, SystemSettingRows.GroupDivision).Editor, SuperiorComboEditor)
            ' If the editor is not a SuperiorComboEditor, TryCast gives Nothing and the list stays
            ' empty.
            If divideEditor IsNot Nothing Then
                For Each item As ComboItem In divideEditor.Items
                    If Not String.IsNullOrEmpty(item.Content) Then
                        ' The full non-blank list is kept so the energy monitoring handler can
                        ' rebuild the group division choices later, even after some items were
                        ' removed from the combo.
                        _dividTypeComboItems.Add(item)
                    End If
                Next
            End If

            'ゾーンツリー（ツリーを表示する機種はルート選択で室内機シートを表示。チャンネル項目の設定が選択中のゾーンを使う）
            SetZoneTree()

            'シートの値設定
            Call New SystemSheets(shtSystem, Settings).SetValue()
            Call New BuiltInIOSheets(BuiltInIoChannelSheet, Settings).SetValue()
            ChangeServerVisible()
            'サーバーの選択が無く統合も無い機種は使用する唯一のサーバー（先頭）を表示する
            If cmbServer.Items.Count = 0 AndAlso Settings.SystemSetting.IntegrationServer = Permissions.Prohibition Then
                _selectedGatawayNo = 0
            End If
            'インターフェース設定（ゲートウェイの選択が無い機種も選択中のゲートウェイで表示する）
            Dim dioSheet As New DigitalIOSheets(shtInterfaceSettingDio, Settings)
            ' SetValue and SetHeader take the same gateway number, so the DIO and pulse sheets
            ' both show one gateway.
            dioSheet.SetValue(_selectedGatawayNo)
            dioSheet.SetHeader(_selectedGatawayNo)
            Dim pulseSheet As New PulseSheets(shtInterfaceSettingPulse, Settings)
            pulseSheet.SetValue(_selectedGatawayNo)
            pulseSheet.SetHeader(_selectedGatawayNo)
            ChangeInterfaceVisible()
            ChangeChannelItem()
            Call New OutdoorSheets(shtOutdoor, Settings).SetValue()
            'ツリーを表示しない機種には AfterSelect が来ないので、室内機シートはルート（建物）の室内機で表示する
            ShowIndoorSetting(Settings.ZoneSetting)
            Call New DigitalIOEquipmentSheets(shtDigitalIOEquipment, Settings).SetValue()
            ChangeControlCommunicationSheets()
            '制御（室内）は最初に開いた時に作成する
            _isChangeControlIndoor = True

            'ゾーン名称（フロア）
            cmbZoneName.SelectedIndex = 0

            ChangeSecretModeVisible()
            ChangeSystemTypeVisibleAfterStartup()

            ' One dialog is created per startup and reused, holding the window's own Parameter and
            ' Settings.
            _treeDialog = New ZoneNameDialog()
            _treeDialog.Parameter = Parameter
            _treeDialog.Settings = Settings

            ' AddHandler adds a handler again on each call, so calling Startup twice would run
            ' every sheet handler twice per event.
            AttachSheetHandlers()

            ' Menu visibility is set last, after the secret mode and system type visibility calls
            ' have run.
            ChangeMenuItemVisible()
        Finally
            _isRun = False
        End Try
    End Sub

    ''' <summary>
    ''' 初期化（表示時）
    ''' The zone and demand combo lists come from the control resource that LoadStyle loads just
    ''' before this, so the level captions are put on them here.
    ''' </summary>
    Protected Overrides Sub Initialize()
        ' The base Initialize runs first because, as noted above, it loads the combo lists that
        ' get the captions.
        MyBase.Initialize()
        _isRun = True
        Try
            ' While captions change, _isRun is True, so any handler that checks it skips its
            ' follow-on updates.
            ChangeZoneNameTagCaption()
        Finally
            _isRun = False
        End Try
    End Sub

    ''' <summary>
    ''' ゾーンツリーを作成し、ルートを選択します。
    ''' </summary>
    Private Sub SetZoneTree()
        ' BeginUpdate suspends redrawing while nodes are built; Finally always calls EndUpdate,
        ' even if building throws.
        ZoneTreeView.BeginUpdate()
        Try
            ' Clearing first makes a second call rebuild the tree instead of appending a second
            ' root.
            ZoneTreeView.Nodes.Clear()
            'ルートは建物（ノード名は建物名称）
            Dim root As TreeNode = CreateZoneNode(Settings.ZoneSetting)
            ' The root shows the building name rather than the zone's own name;
            ' shtSystem_ValueChanged later keeps both names equal.
            root.Text = Settings.SystemSetting.BuildingName
            ZoneTreeView.Nodes.Add(root)
            ZoneTreeView.ExpandAll()
        Finally
            ZoneTreeView.EndUpdate()
        End Try
        ' The node is selected after EndUpdate; setting SelectedNode raises AfterSelect. Nodes(0)
        ' always exists because the root was just added.
        ZoneTreeView.SelectedNode = ZoneTreeView.Nodes(0)
    End Sub

    ''' <summary>
    ''' ゾーンのノード（Tag = ゾーン）を子ゾーンと共に作成します。室内機はシートに表示するのでノードにしません。
    ''' </summary>
    Private Function CreateZoneNode(ByVal zone As ZoneComposite) As TreeNode
        ' Recursion depth follows zone nesting. For example, a building with floors A and B, each
        ' holding only indoor units, gives a root with two child nodes and no unit nodes.
        Dim node As New TreeNode(zone.Name)
        node.Tag = zone
        For Each child As ZoneComponent In zone.Children
            ' Only ZoneComposite children become nodes. Other ZoneComponent children are skipped
            ' along with any zones below them.
            If TypeOf child Is ZoneComposite Then
                node.Nodes.Add(CreateZoneNode(DirectCast(child, ZoneComposite)))
            End If
        Next
        Return node
    End Function

    ''' <summary>
    ''' Handles 句の無いシートのイベント処理を接続します。
    ''' </summary>
    Private Sub AttachSheetHandlers()
        ' Most sheets get both ValueChanging and ValueChanged. BuiltInIoChannelSheet, shtOutdoor
        ' and shtCustom get only ValueChanged.
        AddHandler shtSystem.ValueChanging, AddressOf shtSystem_ValueChanging
        AddHandler shtSystem.ValueChanged, AddressOf shtSystem_ValueChanged
        AddHandler shtServerSetting.ValueChanging, AddressOf shtServerSetting_ValueChanging
        AddHandler shtServerSetting.ValueChanged, AddressOf shtServerSetting_ValueChanged
        AddHandler shtIOKitSetting.ValueChanging, AddressOf shtIOKitSetting_ValueChanging
        AddHandler shtIOKitSetting.ValueChanged, AddressOf shtIOKitSetting_ValueChanged
        AddHandler shtInterfaceAddress.ValueChanging, AddressOf shtInterfaceAddress_ValueChanging
        AddHandler shtInterfaceAddress.ValueChanged, AddressOf shtInterfaceAddress_ValueChanged
        AddHandler shtInterfaceSettingDio.ValueChanging, AddressOf shtInterfaceSettingDio_ValueChanging
        AddHandler shtInterfaceSettingDio.ValueChanged, AddressOf shtInterfaceSettingDio_ValueChanged
        AddHandler shtInterfaceSettingPulse.ValueChanging, AddressOf shtInterfaceSettingPulse_ValueChanging
        AddHandler shtInterfaceSettingPulse.ValueChanged, AddressOf shtInterfaceSettingPulse_ValueChanged
        AddHandler BuiltInIoChannelSheet.ValueChanged, AddressOf BuiltInIoChannelSheet_ValueChanged
        AddHandler shtOutdoor.ValueChanged, AddressOf shtOutdoor_ValueChanged
        AddHandler shtIndoor.ValueChanging, AddressOf shtIndoor_ValueChanging
        AddHandler shtIndoor.ValueChanged, AddressOf shtIndoor_ValueChanged
        ' The corner header and the column headers of the same sheet go to different handlers.
        AddHandler shtIndoor.CornerHeaders.HeaderClick, New ClickEventHandler(AddressOf shtIndoor_NoHeaderClick)
        AddHandler shtIndoor.ColumnHeaders.HeaderClick, New ClickEventHandler(AddressOf shtIndoor_HeaderClick)
        AddHandler shtCustom.ValueChanged, AddressOf shtCustom_ValueChanged
        AddHandler DemandIndoorSheet.CornerHeaders.HeaderClick, New ClickEventHandler(AddressOf DemandIndoorSheet_NoHeaderClick)
        AddHandler DemandIndoorSheet.ColumnHeaders.HeaderClick, New ClickEventHandler(AddressOf DemandIndoorSheet_HeaderClick)
        AddHandler shtDigitalIOEquipment.LeaveEdit, AddressOf shtDigitalIOEquipment_LeaveEdit
        AddHandler shtDigitalIOEquipment.ValueChanged, AddressOf shtDigitalIOEquipment_ValueChanged
    End Sub

#End Region

End Class
