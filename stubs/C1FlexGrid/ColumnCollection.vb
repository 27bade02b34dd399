' Stand-in for the C1FlexGridClassic grid control (not the real control), written from the
' program's calls. This file holds the column list the designer assigns and the Tree object.
Option Strict On
Imports System.Collections.Generic
Imports System.Text.RegularExpressions

Namespace C1.Win.C1FlexGrid

    ''' <summary>One grid column: its pixel width (0 = hidden) and a stored sorting flag.</summary>
    Public Class Column
        Friend Width As Integer
        Public Property AllowSorting As Boolean = True
    End Class

    ''' <summary>
    ''' The grid's columns. The designer's constructor is read as (count, fixed count, three unused
    ''' numbers, default width, per-column spec). The spec holds tab-separated entries such as
    ''' 0{Width:52;Visible:False;...}; only Width, Visible and AllowSorting are used.
    ''' </summary>
    Public Class ColumnCollection
        Private ReadOnly items As New List(Of Column)
        Friend ReadOnly FixedCount As Integer
        Friend ReadOnly DefaultWidth As Integer

        Public Sub New(count As Integer, fixedCount As Integer, unused1 As Integer, unused2 As Integer,
                       unused3 As Integer, defaultWidth As Integer, columnSpec As String)
            Me.FixedCount = fixedCount
            Me.DefaultWidth = defaultWidth
            Resize(count)
            For Each entry As String In If(columnSpec, "").Split(ChrW(9))
                Dim m As Match = Regex.Match(entry, "^\s*(\d+)\{(.*)\}\s*$")
                If Not m.Success Then Continue For
                Dim index As Integer = CInt(m.Groups(1).Value)
                If index >= count Then Continue For
                Dim hidden As Boolean = False
                For Each kv As Match In Regex.Matches(m.Groups(2).Value, "(\w+):(""[^""]*""|[^;]*)")
                    Dim value As String = kv.Groups(2).Value
                    Select Case kv.Groups(1).Value
                        Case "Width" : items(index).Width = CInt(value)
                        Case "AllowSorting" : items(index).AllowSorting = (value <> "False")
                        Case "Visible" : hidden = (value = "False")
                    End Select
                Next
                If hidden Then items(index).Width = 0
            Next
        End Sub

        Default Public ReadOnly Property Item(index As Integer) As Column
            Get
                Return items(index)
            End Get
        End Property

        Friend ReadOnly Property Count As Integer
            Get
                Return items.Count
            End Get
        End Property

        ''' <summary>Grows with default-width columns or drops columns from the end.</summary>
        Friend Sub Resize(count As Integer)
            Do While items.Count < count
                items.Add(New Column With {.Width = DefaultWidth})
            Loop
            If items.Count > count Then items.RemoveRange(count, items.Count - count)
        End Sub
    End Class

    ''' <summary>Outline tree settings; the column is only stored.</summary>
    Public Class GridTree
        Public Property Column As Integer
    End Class

End Namespace
