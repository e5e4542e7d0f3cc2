Imports System.IO
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel
Imports PSC.Framework.UI.Forms.Control

Namespace Manager

    ''' <summary>
    ''' 機種一覧（今の周波数・仕向けの室内機・室外機の機種と容量）を .xls に書く。
    ''' Indoor シートと Outdoor シートに 1 行 1 容量（機種 No・機種名・容量 No・容量名・ユニット種別）。
    ''' </summary>
    Public Class ModelListManager
        Implements IDisposable

        ''' <summary>
        ''' The only source of data for MakeModelList is the EquipmentEntity of this parameter. It
        ''' is kept from the constructor and never changed here.
        ''' </summary>
        Private ReadOnly _parameter As Entity.Parameter
        ''' <summary>
        ''' MakeModelList adds the fixed-name sheets Indoor and Outdoor to this one workbook. Once
        ''' Dispose has run, the field is Nothing, so MakeModelList can no longer be used on the
        ''' instance.
        ''' </summary>
        Private _book As HSSFWorkbook

        Public Sub New(ByVal messageManager As MessageManager, ByVal parameter As Entity.Parameter)
            _parameter = parameter
            _book = New HSSFWorkbook()
        End Sub

        Public Sub MakeModelList(ByVal path As String)
            Dim equipment As Midarel.Entity.EquipmentEntity = _parameter.EquipmentEntity
            Dim indoor As ISheet = _book.CreateSheet("Indoor")
            WriteRow(indoor, 0, "ModelNo", "Model", "CapacityNo", "Capacity", "UnitType")
            ' Row 0 is the header, so data starts at row 1. One counter runs across all models, so
            ' rows stay contiguous: two models with 2 and 3 capacities fill rows 1 to 5.
            Dim row As Integer = 1
            For Each model As Midarel.Entity.IndoorModel In equipment.Indoor
                For Each capacity As Midarel.Entity.IndoorCapacity In model.Capacity
                    ' The model's No and Name are repeated on each of its capacity rows. The
                    ' indoor unit type is taken from each capacity, not from the model.
                    WriteRow(indoor, row, model.No, model.Name, capacity.No, capacity.Name, GetUnitTypeName(capacity.UnitType))
                    row += 1
                Next
            Next
            Dim outdoor As ISheet = _book.CreateSheet("Outdoor")
            WriteRow(outdoor, 0, "UnitType", "Model", "CapacityNo", "Capacity", "CombinedModel")
            ' The counter restarts below the Outdoor header, so each sheet numbers its rows on its
            ' own.
            row = 1
            For Each model As Midarel.Entity.OutdoorModel In equipment.Outdoor
                For Each capacity As Midarel.Entity.OutdoorCapacity In model.Capacity
                    ' The outdoor unit type is taken from the model, so all capacity rows of one
                    ' model show the same type. The combined models are joined with "," into a
                    ' single cell.
                    WriteRow(outdoor, row, GetUnitTypeName(model.UnitType), model.Name, capacity.No, capacity.Name, String.Join(",", capacity.CombinedModel))
                    row += 1
                Next
            Next
            ' FileMode.Create replaces any existing file at path. The Using block closes the file
            ' once the workbook is written.
            Using stream As New FileStream(path, FileMode.Create, FileAccess.Write)
                _book.Write(stream, True)
            End Using
        End Sub

        ''' <summary>
        ''' ユニット種別の名前（組み合わせは ", " で連ねる）。0 の名前（None / Undefined）は 0 の時だけ。
        ''' Mono の Flags の ToString は 0 の二つ目の名前も連ねる（"Undefined, SMMS"）ので使わない。
        ''' </summary>
        Private Shared Function GetUnitTypeName(ByVal unitType As Midarel.UnitTypes) As String
            ' Every defined member except 0 is tested. A member's name is added when all of its
            ' bits are set in unitType. So for a value made of members A and B, the result is "A,
            ' B". A member that is itself a combination is also listed when all its bits are
            ' present.
            Dim names As New List(Of String)
            For Each value As Midarel.UnitTypes In [Enum].GetValues(GetType(Midarel.UnitTypes))
                If value <> 0 AndAlso (unitType And value) = value Then
                    names.Add([Enum].GetName(GetType(Midarel.UnitTypes), value))
                End If
            Next
            ' The enum's own ToString is the fallback when no non-zero member fits. This happens
            ' for 0, or for bits that no member covers.
            Return If(names.Count = 0, unitType.ToString(), String.Join(", ", names))
        End Function

        Private Shared Sub WriteRow(ByVal sheet As ISheet, ByVal index As Integer, ByVal ParamArray values() As Object)
            Dim row As IRow = sheet.CreateRow(index)
            For column As Integer = 0 To values.Length - 1
                ' Only Integer values become numeric cells. Every other value, Long and Double
                ' included, is written as text. Nothing becomes an empty string through
                ' Convert.ToString.
                If TypeOf values(column) Is Integer Then
                    row.CreateCell(column).SetCellValue(CInt(values(column)))
                Else
                    row.CreateCell(column).SetCellValue(Convert.ToString(values(column)))
                End If
            Next
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ' Because of the guard, a second Dispose call does nothing.
            If _book IsNot Nothing Then
                _book.Close()
                _book = Nothing
            End If
        End Sub

    End Class

End Namespace
