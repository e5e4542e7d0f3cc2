Imports System.IO
Imports System.Xml.Linq
Imports PSC.Framework.Util

Namespace Manager

    ''' <summary>
    ''' プログラムと一緒に配布する CorrespondenceModel.xml（システム種別と機種の対応表）を読む。
    ''' Model 要素の Name が機種名、Default="true" がそのシステム種別で最初に選ぶ機種、
    ''' ほかの属性と子要素は同じ名前のプロパティに入る（例：TargetServerType、Update、DefaultSetting）。
    ''' ルートの属性は対応表全体のプロパティ（例：CountryType）。
    ''' </summary>
    Public Class CorrespondenceModelManager

        Private Const FileName As String = "CorrespondenceModel.xml"

        ''' <summary>
        ''' 対応表のパス（実行フォルダの CorrespondenceModel.xml）
        ''' </summary>
        Public Shared ReadOnly Property FilePath As String
            Get
                ' Resolved again on each access from the application folder.
                Return Path.Combine(AppUtils.GetAppPath, FileName)
            End Get
        End Property

        Public Function Read() As Entity.SystemModelNameEntity
            Dim table As New Entity.SystemModelNameEntity
            ' XDocument.Load throws when the file is missing or is not well-formed XML. Nothing in
            ' this method catches that.
            Dim document As XDocument = XDocument.Load(FilePath)
            ' Passes a copy of the root that holds only its attributes. Table-level properties are
            ' then filled from the root attributes, and the Model children are not read as
            ' properties of the table.
            SystemModelDefaultManager.ReadProperties(New XElement(document.Root.Name, document.Root.Attributes()), table)
            For Each element As XElement In document.Root.Elements("Model")
                Dim model As New Entity.CorrespondenceModel
                SystemModelDefaultManager.ReadProperties(element, model)
                ' Name and Default are assigned after ReadProperties, so these two assignments
                ' override anything ReadProperties set on the model.
                model.ModelName = CStr(element.Attribute("Name"))
                ' A missing Default attribute becomes False through the nullable cast. A value
                ' that is not a valid XML boolean makes the cast throw.
                model.IsDefault = If(CType(element.Attribute("Default"), Boolean?), False)
                table.Models.Add(model)
            Next
            Return table
        End Function

    End Class

End Namespace
