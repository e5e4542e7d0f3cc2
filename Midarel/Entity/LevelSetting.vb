Imports System.Collections.Generic

Namespace Entity

    ''' <summary>
    ''' ゾーンの階層の設定（5 階層、使う階層の数、小計階層）。
    ''' </summary>
    <Serializable()>
    Public Class LevelSetting

        ''' <summary>階層の数（LevelSettingDialog の chkZone1 ～ chkZone5）</summary>
        Public Const LevelCount As Integer = 5

        ''' <summary>
        ''' Each instance builds its own five levels with only the first in use.
        ''' </summary>
        Public Property Levels As LevelEntity() = CreateLevels()

        ''' <summary>小計階層（1 から）</summary>
        Public Property SubTotalLevel As Integer = 1

        ''' <summary>
        ''' 使う階層の数（木の深さの上限）。
        ''' </summary>
        Public ReadOnly Property EnableLevel As Integer
            Get
                ' Counts used levels wherever they sit: levels 1 and 3 in use give 2 even though
                ' level 2 is off.
                Return Me.EnableLevelCollection.Count
            End Get
        End Property

        ''' <summary>
        ''' 使う階層（並び順）。
        ''' </summary>
        Public ReadOnly Property EnableLevelCollection As List(Of LevelEntity)
            Get
                ' Builds a new list on every read, so adding to the result does not change Levels.
                Dim list As New List(Of LevelEntity)
                For Each level As LevelEntity In Me.Levels
                    If level.Use Then
                        list.Add(level)
                    End If
                Next
                Return list
            End Get
        End Property

        ''' <summary>
        ''' 番号の階層（0 から）。
        ''' </summary>
        Public ReadOnly Property Items(ByVal index As Integer) As LevelEntity
            Get
                ' Zero-based: Items(0) is the Floor level, and an index past the end of Levels
                ' throws.
                Return Me.Levels(index)
            End Get
        End Property

        Public Function Clone() As LevelSetting
            ' The new setting first builds default levels; the loop then replaces each with a copy
            ' of Use and Name, so the copy shares no LevelEntity with this one.
            Dim copy As New LevelSetting()
            copy.SubTotalLevel = Me.SubTotalLevel
            For i As Integer = 0 To Me.Levels.Length - 1
                copy.Levels(i) = New LevelEntity With {.Use = Me.Levels(i).Use, .Name = Me.Levels(i).Name}
            Next
            Return copy
        End Function

        ''' <summary>
        ''' 既定は第 1 階層だけを使う。名前は室内機シートの階・テナント・エリアの列の見出しになる。
        ''' </summary>
        Private Shared Function CreateLevels() As LevelEntity()
            ' Names are listed in level order: Floor, Tenant and Area for the first three levels.
            Dim names As String() = {"Floor", "Tenant", "Area", "Level 4", "Level 5"}
            Dim levels(LevelCount - 1) As LevelEntity
            For i As Integer = 0 To LevelCount - 1
                ' Only index 0 gets Use = True, so EnableLevel is 1 on a new setting.
                levels(i) = New LevelEntity With {.Use = (i = 0), .Name = names(i)}
            Next
            Return levels
        End Function

    End Class

End Namespace
