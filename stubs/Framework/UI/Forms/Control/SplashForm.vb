' Stand-in for the maker's framework: PSC.Framework.UI.Forms.Control.SplashForm
' (the start-up splash shown on its own thread, and the version dialog whose clickable range
' opens RollDialog; an OK there closes the splash with OK).
Imports System.ComponentModel
Imports System.Reflection
Imports System.Threading

Namespace Global.PSC.Framework.UI.Forms.Control

    Public Class SplashForm
        Inherits Form

        ' CS_DROPSHADOW: 影付きウィンドウのクラススタイル
        Private Const CS_DROPSHADOW As Integer = &H20000

        Private _dropShadow As Boolean
        Private _clickableRange As Rectangle = Rectangle.Empty
        Private _canRollChange As Boolean
        Private _rollDialog As Form

        ' ShowSplash で別スレッドに表示したスプラッシュ
        Private _splash As SplashForm
        Private _splashThread As Thread
        Private ReadOnly _shown As New ManualResetEvent(False)

        Public Sub New()
            MyBase.New()
            Me.FormBorderStyle = FormBorderStyle.None
            Me.StartPosition = FormStartPosition.CenterScreen
            Me.ShowInTaskbar = False
            ' 背景画像は既定の配置（Tile）: Mono は Stretch の背景の上の透明なラベルを描きません。
        End Sub

#Region " Properties "

        ''' <summary>True ならウィンドウに影を付けます。</summary>
        <DefaultValue(False)>
        Public Property DropShadow() As Boolean
            Get
                Return _dropShadow
            End Get
            Set(ByVal value As Boolean)
                _dropShadow = value
            End Set
        End Property

        ''' <summary>クリックすると RollDialog を開く範囲（クライアント座標）</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property ClickableRange() As Rectangle
            Get
                Return _clickableRange
            End Get
            Set(ByVal value As Rectangle)
                _clickableRange = value
            End Set
        End Property

        ''' <summary>True なら ClickableRange のクリックで RollDialog を開きます。</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property CanRollChange() As Boolean
            Get
                Return _canRollChange
            End Get
            Set(ByVal value As Boolean)
                _canRollChange = value
            End Set
        End Property

        ''' <summary>ClickableRange のクリックで開くダイアログ</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property RollDialog() As Form
            Get
                Return _rollDialog
            End Get
            Set(ByVal value As Form)
                _rollDialog = value
            End Set
        End Property

        ''' <summary>プログラムの著作権表示（アセンブリの AssemblyCopyright）。無ければ空文字列。</summary>
        <Browsable(False)>
        Public ReadOnly Property Copyright() As String
            Get
                Dim attr As AssemblyCopyrightAttribute = DirectCast(System.Attribute.GetCustomAttribute(ProgramAssembly, GetType(AssemblyCopyrightAttribute)), AssemblyCopyrightAttribute)
                If attr Is Nothing Then
                    Return String.Empty
                End If
                Return attr.Copyright
            End Get
        End Property

        ''' <summary>プログラムのバージョン（メジャー.マイナー.ビルド）</summary>
        <Browsable(False)>
        Public ReadOnly Property Version() As String
            Get
                Return ProgramAssembly.GetName().Version.ToString(3)
            End Get
        End Property

        ' このスプラッシュを定義したプログラムのアセンブリ
        Private ReadOnly Property ProgramAssembly() As Assembly
            Get
                Return Me.GetType().Assembly
            End Get
        End Property

        Protected Overrides ReadOnly Property CreateParams() As CreateParams
            Get
                Dim cp As CreateParams = MyBase.CreateParams
                If _dropShadow Then
                    cp.ClassStyle = cp.ClassStyle Or CS_DROPSHADOW
                End If
                Return cp
            End Get
        End Property

#End Region

#Region " Methods "

        ''' <summary>
        ''' splashType のスプラッシュを別スレッドで表示します。表示されるまで待ちます。
        ''' </summary>
        Public Sub ShowSplash(ByVal splashType As Type)
            _shown.Reset()
            _splashThread = New Thread(
                Sub()
                    _splash = DirectCast(Activator.CreateInstance(splashType), SplashForm)
                    AddHandler _splash.Shown, Sub() _shown.Set()
                    Application.Run(_splash)
                End Sub)
            _splashThread.SetApartmentState(ApartmentState.STA)
            _splashThread.IsBackground = True
            _splashThread.Start()
            _shown.WaitOne()
        End Sub

        ''' <summary>ShowSplash で表示したスプラッシュを閉じ、そのスレッドの終了を待ちます。</summary>
        Public Sub CloseSplash()
            If _splash Is Nothing Then
                Return
            End If
            _splash.Invoke(New MethodInvoker(AddressOf _splash.Close))
            _splashThread.Join()
            _splash = Nothing
            _splashThread = Nothing
        End Sub

        Protected Overrides Sub OnControlAdded(ByVal e As ControlEventArgs)
            MyBase.OnControlAdded(e)
            ' ラベルの上のクリックもフォームのクリックとして扱います。
            AddHandler e.Control.MouseClick, AddressOf Child_MouseClick
        End Sub

        Protected Overrides Sub OnMouseClick(ByVal e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            ClickAt(e.Location)
        End Sub

        Private Sub Child_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs)
            Dim child As System.Windows.Forms.Control = DirectCast(sender, System.Windows.Forms.Control)
            ClickAt(Me.PointToClient(child.PointToScreen(e.Location)))
        End Sub

        ''' <summary>
        ''' ダイアログとして表示中のクリック: 範囲内なら RollDialog を開き、OK なら OK で閉じます。
        ''' 範囲外のクリックは Cancel で閉じます。
        ''' </summary>
        Protected Sub ClickAt(ByVal location As Point)
            If Not Me.Modal Then
                Return
            End If
            If _canRollChange AndAlso _rollDialog IsNot Nothing AndAlso _clickableRange.Contains(location) Then
                If _rollDialog.ShowDialog(Me) = DialogResult.OK Then
                    Me.DialogResult = DialogResult.OK
                End If
                Return
            End If
            Me.DialogResult = DialogResult.Cancel
        End Sub

#End Region

    End Class

End Namespace
