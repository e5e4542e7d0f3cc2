' Lets the user pick an outdoor unit type, an indoor model and one of that model's capacities,
' returning the choice through the UnitType, ModelType and CapacityNo properties. The caller sets
' SystemType, SystemModelNo, SimpleSettingMode, DioDictionary and optionally the three result
' properties before the form initializes. Initialize presets the radio buttons from those values
' and only then attaches the change handlers. A unit radio change re-enables the indoor model
' radios and refreshes the sheet through rdoIndoor_CheckedChanged, which rebuilds the capacity
' rows. OK or a double click runs Execute, which writes the selection back and sets DialogResult.
Option Strict On
Option Explicit On

Imports Midarel
Imports Midarel.Entity
Imports Midarel.SFC.Entity
Imports GrapeCity.Win.ElTabelleSheet

Public Partial Class IndoorModelSelectDialog
    Inherits BaseWindow

    Sub New()
        ' Cleared before InitializeComponent so a caller that never sets a capacity starts from 0,
        ' which Initialize then looks up as the capacity to highlight.
        Me.CapacityNo = 0
        InitializeComponent()
    End Sub
#Region "インスタンス"
    ''' <summary>
    ''' Browsable(False) keeps these caller-supplied values out of the designer property grid;
    ''' SystemType and SystemModelNo only feed the default lookup in Initialize.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public Property SystemType As Midarel.SystemTypes
    <System.ComponentModel.Browsable(False)> _
    Public Property SystemModelNo As Integer
    <System.ComponentModel.Browsable(False)> _
    Public Property SimpleSettingMode As Permissions
    ''' <summary>
    ''' UnitType, ModelType and CapacityNo are read by Initialize to preselect controls and
    ''' overwritten by Execute when the user confirms.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public Property UnitType As Midarel.UnitTypes
    <System.ComponentModel.Browsable(False)> _
    Public Property ModelType As Midarel.ModelTypes
    <System.ComponentModel.Browsable(False)> _
    Public Property CapacityNo As Integer
    ''' <summary>
    ''' Consulted only for indoor model 26, where its keys decide which capacities are listed, its
    ''' Name replaces the row text and its OutdoorNo disables rows.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public Property DioDictionary As Dictionary(Of Integer, IndoorCapacity)
#End Region
#Region "RadioChange"
    ''' <summary>
    ''' 冷媒方式標準(ここでは親)のチェックボックス制御
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub rdoUnit_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim Radio As RadioButton = DirectCast(sender, RadioButton)

            Select Case Convert.ToInt32(Radio.Tag)
                ' Panel enabling runs before the unchecked early return, so the radio being
                ' unchecked also disables its sub-panel.
                Case 0 : Me.MultiLayoutPanel.Enabled = Radio.Checked
                Case 1 : Me.CustomPanel.Enabled = Radio.Checked
            End Select

            If Not Radio.Checked Then Return
            Dim UnitType As Integer = GetUnitType(Radio)

            'SHRM_a以外は専用機でも全てのコントロールEnableの初期化
            Dim flag As Boolean = (Convert.ToInt32(Radio.Tag) = 2)
            For Each item As Control In pnlIndoorUnit.Controls
                If TypeOf item Is System.Windows.Forms.RadioButton Then
                    Dim indoorRadio As System.Windows.Forms.RadioButton = DirectCast(item, System.Windows.Forms.RadioButton)
                    Dim indoorNo As Integer = Integer.Parse(indoorRadio.Tag.ToString)
                    Dim capacityCollection As IndoorCapacityCollection
                    ' True when the pairing is invalid: with tag 2 every model except 19 gets an
                    ' empty collection, and without it model 19 does; otherwise the real
                    ' capacities decide whether the radio stays enabled.
                    If flag = (indoorNo <> 19) Then
                        capacityCollection = New IndoorCapacityCollection()
                    Else
                        capacityCollection = Parameter.EquipmentEntity.GetIndoorCapacityCollection(UnitType, indoorNo, SimpleSettingMode)
                    End If
                    indoorRadio.Enabled = (capacityCollection.Count <> 0)
                    ' Re-fills the sheet for the currently selected indoor model so the rows
                    ' follow the new unit type.
                    If indoorRadio.Checked OrElse UnitType = 256 Then rdoIndoor_CheckedChanged(indoorRadio, e)
                End If
            Next
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub
    ''' <summary>
    ''' The sub-panel radios and combo box only refine the parent radio's choice, so any change
    ''' there is replayed as a change of that parent.
    ''' </summary>
    Private Sub MultiPanelControl_Changed(ByVal sender As Object, ByVal e As EventArgs)
        rdoUnit_CheckedChanged(MultiRadioButton, e)
    End Sub
    Private Sub CustomPanelControl_Changed(ByVal sender As Object, ByVal e As EventArgs)
        rdoUnit_CheckedChanged(CustomRadioButton, e)
    End Sub
#End Region

#Region "事前処理"
    ''' <summary>
    ''' 室内機選択時にシートデータの再作成を行う
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub rdoIndoor_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Each radio raises CheckedChanged twice per switch; only the newly checked one rebuilds
        ' the sheet.
        If Not DirectCast(sender, RadioButton).Checked Then Return
        Try
            For Each item As Control In pnlIndoorUnit.Controls
                If TypeOf item Is System.Windows.Forms.RadioButton Then item.BackColor = DefaultBackColor
            Next

            Dim UnitType As Integer = 0
            Dim SHRMa As Boolean
            ' The unit type is read from whichever unit radio is currently checked; if none is, it
            ' stays 0.
            For Each item As Control In pnlUnit.Controls
                If TypeOf item Is System.Windows.Forms.RadioButton Then
                    Dim unit As System.Windows.Forms.RadioButton = DirectCast(item, System.Windows.Forms.RadioButton)
                    If unit.Checked Then
                        SHRMa = (Convert.ToInt32(unit.Tag) = 2)
                        UnitType = GetUnitType(unit)
                        Exit For
                    End If
                End If
            Next
            Dim chk As RadioButton = CType(sender, RadioButton)
            ' Gray marks the active indoor model after all others were reset to the default color
            ' above.
            chk.BackColor = Color.Gray

            Dim capacities As List(Of IndoorCapacity) = New List(Of IndoorCapacity)()
            Dim IndoorNo As Integer = Integer.Parse(chk.Tag.ToString)
            capacities.AddRange(Parameter.EquipmentEntity.GetIndoorCapacityCollection(UnitType, IndoorNo, Me.SimpleSettingMode))
            ' Same tag 2 / model 19 pairing rule as in rdoUnit_CheckedChanged, applied here to
            ' empty the list.
            If SHRMa = (IndoorNo <> 19) Then
                capacities.Clear()
            ElseIf Not SHRMa AndAlso UnitType = CInt(UnitTypes.SMMS_e_C) Then
                Dim capacities8 As List(Of IndoorCapacity) = New List(Of IndoorCapacity)()
                Dim customType As CustomTypes = CustomTypes.Normal
                Select Case True
                    Case SPE_SDIRadioButton.Checked : customType = CustomTypes.SPE_SD
                    Case SME_DIRadioButton.Checked : customType = CustomTypes.SME_DI
                End Select
                Dim customCobine As CustomCombinations = DirectCast(Me.CustomComboBox.SelectedValue, CustomCombinations)
                For Each item As IndoorCapacity In capacities
                    ' A capacity is kept when its CustomType is Normal or contains every bit of
                    ' the chosen type, and its CustomCombination is Negative or shares a bit with
                    ' the combo box value.
                    If (item.CustomType = CustomTypes.Normal OrElse (item.CustomType And customType) = customType) AndAlso _
                            (item.CustomCombination = CustomCombinations.Negative OrElse (item.CustomCombination And customCobine) <> CustomCombinations.Negative) Then
                        capacities8.Add(item)
                    End If
                Next
                capacities = capacities8
            End If
            ' Model 26 capacities must also appear in DioDictionary; the dictionary's name
            ' overwrites the capacity's Name on the same object that is placed in the sheet.
            If IndoorNo = 26 Then
                Dim capacities26 As List(Of IndoorCapacity) = New List(Of IndoorCapacity)()
                For Each item As IndoorCapacity In capacities
                    If DioDictionary.ContainsKey(item.No) Then
                        item.Name = DioDictionary(item.No).Name
                        capacities26.Add(item)
                    End If
                Next
                capacities = capacities26
            End If

            ' Model 26 keeps the order returned by the lookup; all other models are sorted by
            ' CompareIndoorSeriesNo.
            If IndoorNo <> 26 Then
                Dim comp As CompareIndoorSeriesNo = New CompareIndoorSeriesNo()
                capacities.Sort(comp)
            End If

            Me.shtIndoor.BeginOperation()
            ' Dropping to 0 rows first discards the previous model's rows before sizing for the
            ' new list.
            shtIndoor.MaxRows = 0
            shtIndoor.MaxRows = capacities.Count
            For row As Integer = 0 To capacities.Count - 1
                Dim obj As IndoorCapacity = capacities(row)
                Me.shtIndoor(0, row).Value = obj
                ' Execute reads the selected capacity back from the Tag, so both Value and Tag
                ' carry the same object.
                Me.shtIndoor(0, row).Tag = obj
            Next
            If IndoorNo = 26 Then
                For row As Integer = 0 To shtIndoor.MaxRows - 1
                    Dim capacity As IndoorCapacity = DirectCast(Me.shtIndoor(0, row).Tag, IndoorCapacity)
                    ' An entry whose OutdoorNo converts to True disables its row, and Execute
                    ' ignores disabled rows.
                    shtIndoor.Rows(row).Enabled = Not Convert.ToBoolean(DioDictionary(capacity.No).OutdoorNo)
                Next
            End If
            If shtIndoor.MaxRows > 0 Then
                ' Selects and scrolls to the first row so OK works without an explicit click.
                Me.shtIndoor.ActivePosition = New GrapeCity.Win.ElTabelleSheet.Position(0, 0)
                Me.shtIndoor.TopLeft = Me.shtIndoor.ActivePosition
            End If

            Me.shtIndoor.AutofitRowHeightFix()
        Catch ex As Exception
            ShowException(ex)
        Finally
            ' In Finally so every BeginOperation is matched even when filling the sheet throws.
            Me.shtIndoor.EndOperation()
        End Try
    End Sub
    Private Sub shtIndoor_CellDoubleClick(ByVal sender As Object, ByVal e As GrapeCity.Win.ElTabelleSheet.ClickEventArgs) Handles shtIndoor.CellDoubleClick
        ' A double-clicked row is confirmed exactly as if OK had been pressed.
        Me.btnOK.PerformClick()
    End Sub
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            Execute()
        Catch ex As Exception
            ShowException(ex)
        End Try
    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
#End Region
    ''' <summary>
    ''' Radios are checked before their handlers are attached, so these presets do not trigger sheet
    ''' rebuilds; the later loops attach handlers and then set the final selection, which does.
    ''' </summary>
    Protected Overrides Sub Initialize()
        MyBase.Initialize()
        Dim systemModelDefault As Manager.SystemModelDefaultManager = New Manager.SystemModelDefaultManager()
        Dim defaultEntity As SystemModelDefault = systemModelDefault.GetSystemModelDefault(Me.SystemType, Me.SystemModelNo, True)
        ' Default parent choice: SMMS_i when the system model can connect it, otherwise SMMS_e;
        ' the Select below overrides this when UnitType is set.
        If defaultEntity.ConnectableIndoorUnit.Contains(UnitTypes.SMMS_i) Then
            SMMSiRadioButton.Checked = True
        Else
            SMMSeRadioButton.Checked = True
        End If
        SPE_SDIRadioButton.Checked = True
        Dim isSHRM26 As Boolean
        Select Case UnitType
            Case UnitTypes.SMMS_i : SMMSiRadioButton.Checked = True
            Case UnitTypes.SMMS : SMMSRadioButton.Checked = True
            Case UnitTypes.SHRM_a : SHRMRadioButton.Checked = True
            Case UnitTypes.Update : UpdateRadioButton.Checked = True
            Case UnitTypes.Mini : MiniRadioButton.Checked = True
            Case UnitTypes.SHRM_i : SHRMiRadioButton.Checked = True
            Case UnitTypes.SMMS_e : SMMSeRadioButton.Checked = True
            Case UnitTypes.SHRM_e : SHRMeRadioButton.Checked = True
            Case UnitTypes.SMMS_e_C
                ' For SMMS_e_C the caller's ModelType 19 means the tag 2 radio must be chosen
                ' later, since tags 1 and 2 both map to SMMS_e_C.
                isSHRM26 = (Me.ModelType = CType(19, ModelTypes))
                Dim capa As IndoorCapacity = Parameter.EquipmentEntity.GetIndoorCapacity(CInt(Me.ModelType), Me.CapacityNo)
                If capa IsNot Nothing Then
                    Select Case capa.CustomType
                        Case CustomTypes.SME_DI : SME_DIRadioButton.Checked = True
                    End Select
                End If
        End Select

        ' Left positions of the visible sub-panel radios, in control order, used to line up the
        ' custom panel radios beneath them.
        Dim lefts As List(Of Integer) = New List(Of Integer)()
        For Each item As Control In MultiLayoutPanel.Controls
            If TypeOf item Is RadioButton Then
                Dim multi As RadioButton = CType(item, RadioButton)
                multi.Visible = defaultEntity.ConnectableIndoorUnit.Contains(DirectCast(multi.Tag, UnitTypes))
                If multi.Visible Then
                    AddHandler multi.CheckedChanged, AddressOf MultiPanelControl_Changed
                    lefts.Add(multi.Left)
                End If
            End If
        Next
        For Each item As Control In CustomPanel.Controls
            If TypeOf item Is RadioButton Then
                Dim radio As RadioButton = CType(item, RadioButton)
                AddHandler radio.CheckedChanged, AddressOf CustomPanelControl_Changed
                ' A custom radio with TabIndex n takes the left edge of the nth visible sub-panel
                ' radio, when that many exist.
                If lefts.Count > radio.TabIndex Then radio.Left = lefts(radio.TabIndex)
            End If
        Next
        AddHandler CustomComboBox.SelectedIndexChanged, AddressOf CustomPanelControl_Changed
        ' Places the combo box after SME_DI with the same gap as between SPE_SD and SME_DI.
        CustomComboBox.Left = SME_DIRadioButton.Right + (SME_DIRadioButton.Left - SPE_SDIRadioButton.Right)

        Dim checkedFlag As Boolean = False
        For Each item As Control In pnlUnit.Controls
            If TypeOf item Is RadioButton Then
                Dim unit As RadioButton = DirectCast(item, RadioButton)

                Select Case Convert.ToInt32(unit.Tag)
                    Case 0 : MultiLayoutPanel.Enabled = unit.Checked
                    Case 1 : CustomPanel.Enabled = unit.Checked
                End Select
                Dim unitTypeValue As Integer = GetUnitType(unit)
                AddHandler unit.CheckedChanged, AddressOf rdoUnit_CheckedChanged

                ' With UnitType 0 a visible radio skips matching and the fallback below checks the
                ' first one; a later exact match still gets checked because that branch ignores
                ' checkedFlag.
                If Me.UnitType <> 0 OrElse Not unit.Visible Then
                    If Me.UnitType = UnitTypes.SMMS_e_C AndAlso Convert.ToInt32(unit.Tag) = 2 Then
                        If isSHRM26 Then
                            unit.Checked = True
                            checkedFlag = True
                        End If
                    ElseIf unitTypeValue = CInt(Me.UnitType) Then
                        unit.Checked = True
                        checkedFlag = True
                    End If
                End If

                If Not checkedFlag Then
                    unit.Checked = True
                    checkedFlag = True
                End If

                If unitTypeValue = CInt(UnitTypes.NHM) Then
                    unit.Visible = defaultEntity.ConnectableIndoorUnit.Contains(UnitTypes.NHM)
                End If

                ' If the fallback checked a hidden radio, the flag is reset so the next radio gets
                ' checked instead.
                If Not unit.Visible AndAlso unit.Checked Then checkedFlag = False
            End If
        Next

        For Each item As Control In pnlIndoorUnit.Controls
            If TypeOf item Is RadioButton Then
                Dim indoor As RadioButton = DirectCast(item, RadioButton)
                AddHandler indoor.CheckedChanged, AddressOf rdoIndoor_CheckedChanged
                Dim no As Integer = Integer.Parse(indoor.Tag.ToString)
                Dim model As IndoorModel = Parameter.EquipmentEntity.GetIndoorModel(no)
                If model IsNot Nothing Then ModelToolTip.SetToolTip(indoor, model.Name)
                If Me.ModelType <> 0 Then
                    ' Checking the matching model rebuilds the sheet through the handler just
                    ' attached, so the caller's capacity can be found by name right after.
                    If no = CInt(Me.ModelType) Then
                        'Noによる初期カーソル位置の移動
                        indoor.Checked = True
                        Dim capa As IndoorCapacity = Parameter.EquipmentEntity.GetIndoorCapacity(CInt(Me.ModelType), Me.CapacityNo)
                        If capa IsNot Nothing Then
                            If Not shtIndoor.FindText(capa.Name).IsEmpty Then
                                shtIndoor.ActivePosition = shtIndoor.FindText(capa.Name)
                                shtIndoor.TopLeft = shtIndoor.ActivePosition
                            End If
                        End If
                    End If
                Else
                    ' With no ModelType the first indoor model is chosen.
                    rdoIndoor01.Checked = True
                End If
                If defaultEntity IsNot Nothing Then
                    ' Hides indoor models the system model cannot connect.
                    indoor.Visible = defaultEntity.ConnectableIndoorModel.Contains(CType(no, ModelTypes))
                End If
            End If
        Next
    End Sub
#Region "実行"
    ''' <summary>
    ''' 設定後の処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Execute()
        ' A negative row means nothing is selected, so the dialog stays open.
        If Me.shtIndoor.ActivePosition.Row < 0 Then Return
        ' Disabled rows, such as model 26 entries with an outdoor number, and cells without a
        ' capacity Tag are not accepted.
        If CBool(shtIndoor.Rows(Me.shtIndoor.ActivePosition.Row).Enabled) AndAlso TypeOf Me.shtIndoor.ActiveCell.Tag Is IndoorCapacity Then
            Dim capa As IndoorCapacity = DirectCast(Me.shtIndoor.ActiveCell.Tag, IndoorCapacity)
            CapacityNo = capa.No
            For Each item As Control In pnlUnit.Controls
                Dim radio As RadioButton = TryCast(item, RadioButton)
                If radio IsNot Nothing AndAlso radio.Checked Then
                    ' The unit type is resolved through GetUnitType, so both tag 1 and tag 2
                    ' radios return SMMS_e_C.
                    UnitType = CType(GetUnitType(radio), UnitTypes)
                    Exit For
                End If
            Next
            For Each item As Control In pnlIndoorUnit.Controls
                Dim indoor As RadioButton = TryCast(item, RadioButton)
                If indoor IsNot Nothing AndAlso indoor.Checked Then
                    Dim no As Integer = Integer.Parse(indoor.Tag.ToString)
                    ModelType = CType(no, ModelTypes)
                    Exit For
                End If
            Next
            ' Setting DialogResult on a modal form closes it and returns OK to the caller.
            DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

#End Region

    Private Function GetUnitType(ByVal radio As System.Windows.Forms.RadioButton) As Integer
        Dim ret As Integer
        ' Tag 0 yields the UnitTypes stored in the checked sub-panel radio's Tag; with none
        ' checked it falls through and returns 0. Tags 1 and 2 both give SMMS_e_C, tag 3 gives
        ' NHM, and any other tag gives 0.
        Select Case Convert.ToInt32(radio.Tag)
            Case 0
                For Each c As Control In Me.MultiLayoutPanel.Controls
                    If TypeOf c Is RadioButton AndAlso DirectCast(c, RadioButton).Checked Then
                        ret = CInt(DirectCast(c.Tag, UnitTypes))
                        Return ret
                    End If
                Next

            Case 1 : ret = CInt(UnitTypes.SMMS_e_C)
            Case 2 : ret = CInt(UnitTypes.SMMS_e_C)
            Case 3 : ret = CInt(UnitTypes.NHM)
            Case Else : ret = 0
        End Select
        Return ret
    End Function
End Class
