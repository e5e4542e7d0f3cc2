Namespace Entity

    ''' <summary>
    ''' パラメータ（ParameterManager が読み込み、各ウィンドウが Parameter プロパティで受け渡す）。
    ''' 機器・物件・機種モデル対応表のメンバーは、それを使うウィンドウがビルドに入る時に加えます。
    ''' </summary>
    Public Class Parameter

    End Class

End Namespace
