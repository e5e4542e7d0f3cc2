Imports System.IO
Imports System.Xml.Linq
Imports Midarel.Entity
Imports PSC.Framework.Util

Namespace Manager

    ''' <summary>
    ''' プログラムと一緒に配布する SystemModelDefault.xml（機種ごとの既定値）を読む。
    ''' </summary>
    Public Class SystemModelDefaultManager

        Private Const FileName As String = "SystemModelDefault.xml"

        ''' <summary>
        ''' システム種別と機種番号が一致する既定値を返す。
        ''' 無い場合は throwException が True なら例外、False なら Nothing。
        ''' </summary>
        Public Function GetSystemModelDefault(ByVal systemType As SystemTypes, ByVal no As Integer, ByVal throwException As Boolean) As SystemModelDefault
            Dim document As XDocument = XDocument.Load(Path.Combine(AppUtils.GetAppPath, FileName))
            For Each element As XElement In document.Root.Elements("Model")
                If CType([Enum].Parse(GetType(SystemTypes), element.Attribute("SystemType").Value), SystemTypes) = systemType AndAlso CInt(element.Attribute("No")) = no Then
                    Return ToEntity(element)
                End If
            Next
            If throwException Then
                Throw New KeyNotFoundException(String.Format("{0}: no model default for {1} No.{2}.", FileName, systemType, no))
            End If
            Return Nothing
        End Function

        Private Function ToEntity(ByVal element As XElement) As SystemModelDefault
            Dim entity As New SystemModelDefault
            entity.SystemType = CType([Enum].Parse(GetType(SystemTypes), element.Attribute("SystemType").Value), SystemTypes)
            entity.No = CInt(element.Attribute("No"))
            entity.ServerType = CType([Enum].Parse(GetType(ServerTypes), element.Attribute("ServerType").Value), ServerTypes)
            entity.DefaultIpAddress = CStr(element.Attribute("DefaultIpAddress"))
            entity.ShouldDeleteLayoutFile = GetFlag(element, "ShouldDeleteLayoutFile")
            entity.ShouldDeleteTrendFile = GetFlag(element, "ShouldDeleteTrendFile")
            entity.TrendFileEnabled = GetFlag(element, "TrendFileEnabled")
            entity.DeleteControllerBackupFileEnabled = GetFlag(element, "DeleteControllerBackupFileEnabled")
            entity.LayoutFileEnabled = GetFlag(element, "LayoutFileEnabled")
            entity.PositionFileEnabled = GetFlag(element, "PositionFileEnabled")
            entity.SearchObjectLogDownloadEnabled = GetFlag(element, "SearchObjectLogDownloadEnabled")
            Return entity
        End Function

        ''' <summary>
        ''' 省略された属性は False。
        ''' </summary>
        Private Function GetFlag(ByVal element As XElement, ByVal name As String) As Boolean
            Return If(CType(element.Attribute(name), Boolean?), False)
        End Function

    End Class

End Namespace
