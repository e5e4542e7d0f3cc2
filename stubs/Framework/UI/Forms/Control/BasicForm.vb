' Stand-in for the maker's framework: PSC.Framework.UI.Forms.Control.BasicForm
' (the base of every window: message table, language, saved position, close box, sizing grip).
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.IO
Imports PSC.Framework.Globalization.Localizer

Namespace Global.PSC.Framework.UI.Forms.Control

    Public Class BasicForm
        Inherits Form

        ' CS_NOCLOSE: タイトルバーの閉じるボタンを無効にするクラススタイル
        Private Const CS_NOCLOSE As Integer = &H200

        Private ReadOnly _messageManager As New MessageManager
        Private _cultureEntity As CultureEntity
        Private _positionManager As PositionManager
        Private _savePosition As Boolean
        Private _closeBox As Boolean = True
        Private _autoSizingGrip As Boolean

        Public Sub New()
            MyBase.New()
            _messageManager.Owner = Me
        End Sub

#Region " Properties "

        ''' <summary>このウィンドウのメッセージ表</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public ReadOnly Property MessageManager() As MessageManager
            Get
                Return _messageManager
            End Get
        End Property

        ''' <summary>
        ''' 表示言語。App.config の Culture（2 文字の言語コード）、無ければ現在の UI カルチャの言語。
        ''' </summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public ReadOnly Property CultureEntity() As CultureEntity
            Get
                If _cultureEntity Is Nothing Then
                    _cultureEntity = New CultureEntity
                    Dim name As String = Util.AppUtils.GetAppSetting("Culture")
                    If String.IsNullOrEmpty(name) Then
                        name = System.Globalization.CultureInfo.CurrentUICulture.TwoLetterISOLanguageName
                    End If
                    _cultureEntity.Name = name
                End If
                Return _cultureEntity
            End Get
        End Property

        ''' <summary>
        ''' フォーム上の全コントロール（子孫を含む、親が先）。画面から外されているフォームのコントロール
        ''' （外したタブページなど、後で戻されるもの）も含みます。
        ''' </summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public ReadOnly Property ChildControls() As List(Of System.Windows.Forms.Control)
            Get
                Dim list As New List(Of System.Windows.Forms.Control)
                AddChildren(Me, list)
                Dim type As Type = Me.GetType()
                Do While type IsNot Nothing AndAlso type IsNot GetType(BasicForm)
                    For Each field As Reflection.FieldInfo In type.GetFields(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.DeclaredOnly)
                        Dim detached As System.Windows.Forms.Control = TryCast(field.GetValue(Me), System.Windows.Forms.Control)
                        If detached Is Nothing OrElse TypeOf detached Is Form OrElse detached.Parent IsNot Nothing OrElse list.Contains(detached) Then
                            Continue For
                        End If
                        list.Add(detached)
                        AddChildren(detached, list)
                    Next
                    type = type.BaseType
                Loop
                Return list
            End Get
        End Property

        ''' <summary>True なら閉じた時の位置とサイズを保存し、次に開く時に戻します。</summary>
        <DefaultValue(False)>
        Public Property SavePosition() As Boolean
            Get
                Return _savePosition
            End Get
            Set(ByVal value As Boolean)
                _savePosition = value
            End Set
        End Property

        ''' <summary>False ならタイトルバーの閉じるボタンを無効にします。</summary>
        <DefaultValue(True)>
        Public Property CloseBox() As Boolean
            Get
                Return _closeBox
            End Get
            Set(ByVal value As Boolean)
                If _closeBox <> value Then
                    _closeBox = value
                    If IsHandleCreated Then
                        RecreateHandle()
                    End If
                End If
            End Set
        End Property

        ''' <summary>True ならステータスバーのサイズ変更グリップをサイズ変更できる時だけ表示します。</summary>
        <DefaultValue(False)>
        Public Property AutoSizingGrip() As Boolean
            Get
                Return _autoSizingGrip
            End Get
            Set(ByVal value As Boolean)
                _autoSizingGrip = value
                UpdateSizingGrip()
            End Set
        End Property

        ''' <summary>位置とサイズの保存・復元</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Protected ReadOnly Property PositionManager() As PositionManager
            Get
                If _positionManager Is Nothing Then
                    _positionManager = New PositionManager(Me)
                End If
                Return _positionManager
            End Get
        End Property

        Protected Overrides ReadOnly Property CreateParams() As CreateParams
            Get
                Dim cp As CreateParams = MyBase.CreateParams
                If Not _closeBox Then
                    cp.ClassStyle = cp.ClassStyle Or CS_NOCLOSE
                End If
                Return cp
            End Get
        End Property

#End Region

#Region " Methods "

        ''' <summary>ウィンドウを最前面に出してアクティブにします。</summary>
        Public Sub BringToForeground()
            If WindowState = FormWindowState.Minimized Then
                WindowState = FormWindowState.Normal
            End If
            Dim topMostNow As Boolean = TopMost
            TopMost = True
            TopMost = topMostNow
            Activate()
        End Sub

        ''' <summary>
        ''' 表示言語のコントロールリソース（実行フォルダの Resources\言語\フォーム名.xml）があれば、
        ''' コントロールのテキストとリスト項目に反映します。
        ''' </summary>
        Protected Sub LoadStyle()
            Dim path As String = IO.Path.Combine(Util.AppUtils.GetAppPath(), "Resources", CultureEntity.Name, Me.Name & ".xml")
            If Not File.Exists(path) Then
                Return
            End If
            Dim loaded As CultureEntity = New Serialization.XmlFileSerializer(Of CultureEntity)().Deserialize(path)
            CultureEntity.ControlResource = loaded.ControlResource
            ' フォーム自身（フォームの名前の項目）はタイトルです。
            Dim controls As List(Of System.Windows.Forms.Control) = ChildControls
            controls.Insert(0, Me)
            Dim mgr As New ControlManager(controls)
            mgr.Resource = CultureEntity.ControlResource
            mgr.Load()
        End Sub

        Protected Overrides Sub OnLoad(ByVal e As EventArgs)
            ' 言語、保存位置の順に反映してから Load イベントを発生させます。
            LoadStyle()
            If SavePosition Then
                PositionManager.Load()
            End If
            UpdateSizingGrip()
            MyBase.OnLoad(e)
        End Sub

        Protected Overrides Sub OnFormClosed(ByVal e As FormClosedEventArgs)
            If SavePosition Then
                PositionManager.Save()
            End If
            MyBase.OnFormClosed(e)
        End Sub

        Protected Overrides Sub OnSizeChanged(ByVal e As EventArgs)
            MyBase.OnSizeChanged(e)
            UpdateSizingGrip()
        End Sub

        Private Sub UpdateSizingGrip()
            If Not _autoSizingGrip Then
                Return
            End If
            Dim sizable As Boolean = (FormBorderStyle = FormBorderStyle.Sizable OrElse FormBorderStyle = FormBorderStyle.SizableToolWindow) _
                                     AndAlso WindowState <> FormWindowState.Maximized
            For Each child As System.Windows.Forms.Control In ChildControls
                If TypeOf child Is StatusStrip Then
                    DirectCast(child, StatusStrip).SizingGrip = sizable
                End If
            Next
        End Sub

        Private Shared Sub AddChildren(ByVal parent As System.Windows.Forms.Control, ByVal list As List(Of System.Windows.Forms.Control))
            For Each child As System.Windows.Forms.Control In parent.Controls
                list.Add(child)
                AddChildren(child, list)
            Next
        End Sub

#End Region

    End Class

End Namespace
