Imports System.IO
Imports System.Xml.Linq
Imports System.Xml.Serialization
Imports PSC.Framework.Util

Namespace Manager

    ''' <summary>
    ''' 機器情報（室内機・室外機の機種と容量）を読む。
    ''' 配布する Equipment.xml に周波数・仕向けごとの機器情報、ModelList.xml（機種定義ファイルの更新で置く）に追加機種の機器情報がある。
    ''' どちらも Equipment 要素（ModelList.xml はルート）の Frequency・Customer 属性と、子の EquipmentEntity 要素。
    ''' </summary>
    Public Class EquipmentManager

        Private Const FileName As String = "Equipment.xml"

        ''' <summary>追加機種の機器情報（機種定義ファイルの更新がすぐ効くよう、聞かれるたびに読む）</summary>
        Private ReadOnly Property Additional As XElement
            Get
                ' The file is read on every access, so each property below loads it again.
                Dim path As String = UpdateSettingFileManager.GetModelListPath()
                ' Returns Nothing when there is no ModelList.xml file.
                Return If(IO.File.Exists(path), XDocument.Load(path).Root, Nothing)
            End Get
        End Property

        ''' <summary>追加機種の機器情報があれば True</summary>
        Public ReadOnly Property HasAdditionalModel As Boolean
            Get
                Return Additional IsNot Nothing
            End Get
        End Property

        ''' <summary>追加機種の周波数（50/60）</summary>
        Public ReadOnly Property AdditionalFrequency As Integer
            Get
                ' Without ModelList.xml, Additional is Nothing and this throws. The conversion
                ' also throws when the attribute is missing, so check HasAdditionalModel first.
                Return CInt(Additional.Attribute("Frequency"))
            End Get
        End Property

        ''' <summary>追加機種の仕向け</summary>
        Public ReadOnly Property AdditionalCustomer As String
            Get
                ' CStr on a missing attribute gives Nothing.
                Return CStr(Additional.Attribute("Customer"))
            End Get
        End Property

        ''' <summary>
        ''' 周波数と仕向けの機器情報（追加機種が優先）。無ければ ApplicationException。
        ''' </summary>
        Public Function GetModel(ByVal frequency As Integer, ByVal customer As String) As Midarel.Entity.EquipmentEntity
            ' The file is read once into a local variable, so it is loaded a single time within
            ' this call.
            Dim additionalModel As XElement = Me.Additional
            ' The additional model wins only when both its Frequency and its Customer match.
            ' Otherwise Equipment.xml is searched.
            If additionalModel IsNot Nothing AndAlso Matches(additionalModel, frequency, customer) Then
                Return ToEntity(additionalModel)
            End If
            Dim document As XDocument = XDocument.Load(Path.Combine(AppUtils.GetAppPath, FileName))
            ' The first matching Equipment element is returned, so any later element with the same
            ' frequency and customer is never used.
            For Each element As XElement In document.Root.Elements("Equipment")
                If Matches(element, frequency, customer) Then
                    Return ToEntity(element)
                End If
            Next
            Throw New ApplicationException(String.Format("{0}: no equipment for {1}Hz {2}.", FileName, frequency, customer))
        End Function

        Private Shared Function Matches(ByVal element As XElement, ByVal frequency As Integer, ByVal customer As String) As Boolean
            ' Frequency is compared as an integer, and a missing attribute throws. Customer is
            ' compared ignoring case, so 60 with "abc" matches Frequency="60" Customer="ABC".
            Return CInt(element.Attribute("Frequency")) = frequency AndAlso String.Equals(CStr(element.Attribute("Customer")), customer, StringComparison.OrdinalIgnoreCase)
        End Function

        Private Shared Function ToEntity(ByVal element As XElement) As Midarel.Entity.EquipmentEntity
            ' Deserializes the child EquipmentEntity element. If that child is absent, Element
            ' returns Nothing and CreateReader throws.
            Dim serializer As New XmlSerializer(GetType(Midarel.Entity.EquipmentEntity))
            Using reader As System.Xml.XmlReader = element.Element("EquipmentEntity").CreateReader()
                Return DirectCast(serializer.Deserialize(reader), Midarel.Entity.EquipmentEntity)
            End Using
        End Function

    End Class

End Namespace
