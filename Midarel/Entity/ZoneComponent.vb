Imports System.Xml.Serialization

Namespace Entity

    ''' <summary>
    ''' ゾーンの木の要素。ゾーン（ZoneComposite）と室内機（IndoorSetting）の元になる。
    ''' </summary>
    <Serializable()>
    <XmlInclude(GetType(ZoneComposite))>
    <XmlInclude(GetType(IndoorSetting))>
    Public MustInherit Class ZoneComponent

        ''' <summary>
        ''' Empty by default rather than Nothing.
        ''' </summary>
        Public Property Name As String = String.Empty

        ''' <summary>請求先（デマンド）の番号。0 は未設定、1 から DemandCollection.Demands の位置 + 1</summary>
        Public Property DemandNo As Integer

        ''' <summary>
        ''' Defaults to なし, the same default ZoneNameEntity uses.
        ''' </summary>
        Public Property TallyClassification As TallyClassifications = TallyClassifications.なし

        ''' <summary>小計階層（1 から）</summary>
        Public Property SubTotalZoneLevel As Integer = 1

        ''' <summary>
        ''' Overriding ToString is what lets a zone or an indoor unit show by name wherever items
        ''' are displayed as text.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return Me.Name
        End Function

    End Class

End Namespace
