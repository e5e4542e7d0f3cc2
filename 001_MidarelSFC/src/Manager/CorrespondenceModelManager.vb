Imports System.IO
Imports System.Xml.Linq
Imports Midarel.Entity
Imports PSC.Framework.Util

Namespace Manager

    ''' <summary>
    ''' プログラムと一緒に配布する CorrespondenceModel.xml（システム種別と機種の対応表）を読む。
    ''' </summary>
    Public Class CorrespondenceModelManager

        Private Const FileName As String = "CorrespondenceModel.xml"

        Public Function Read() As SystemModelNameEntity
            Dim entity As New SystemModelNameEntity
            Dim document As XDocument = XDocument.Load(Path.Combine(AppUtils.GetAppPath, FileName))
            For Each element As XElement In document.Root.Elements("Model")
                Dim model As New CorrespondenceModel
                model.SystemType = CType([Enum].Parse(GetType(SystemTypes), element.Attribute("SystemType").Value), SystemTypes)
                model.No = CInt(element.Attribute("No"))
                model.ModelName = CStr(element.Attribute("Name"))
                model.IsDefault = If(CType(element.Attribute("Default"), Boolean?), False)
                entity.Models.Add(model)
            Next
            Return entity
        End Function

    End Class

End Namespace
