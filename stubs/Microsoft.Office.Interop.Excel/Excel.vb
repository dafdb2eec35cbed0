' Stand-in for the Excel program (no Excel and no COM here): a workbook's sheet is kept in memory.
' Columns.AutoFit, the last step of an export, writes the sheet to Mappe1.txt in the temp folder:
' tab-separated, one line per row, a bold cell as *text*, a pasted image as [Bild WxH].
Imports System.Drawing
Imports System.IO

Public Class Application
    Public Property Visible As Boolean
    Public ReadOnly Property Workbooks As New Workbooks

    Public ReadOnly Property Cells As Range
        Get
            Return Workbooks.Active.ActiveSheet.Cells
        End Get
    End Property
End Class

Public Class Workbooks
    Friend Active As Workbook

    Public Function Add() As Workbook
        Active = New Workbook
        Return Active
    End Function
End Class

Public Class Workbook
    Public ReadOnly Property ActiveSheet As New Worksheet
End Class

Public Class Worksheet
    ' Cells by position: X is the column, Y the row, both from 1.
    Friend ReadOnly Values As New Dictionary(Of Point, Object)
    Friend ReadOnly BoldCells As New HashSet(Of Point)
    Friend Selected As Point

    Public ReadOnly Property Cells As Range
        Get
            Return New Range(Me, Point.Empty)
        End Get
    End Property

    ''' <summary>Fills the selected cell with the clipboard's image; without one the cell stays empty.</summary>
    Public Sub Paste()
        If System.Windows.Forms.Clipboard.ContainsImage() Then Values(Selected) = System.Windows.Forms.Clipboard.GetImage()
    End Sub
End Class

Public Class Range
    Friend ReadOnly Sheet As Worksheet
    Friend ReadOnly Cell As Point

    Friend Sub New(sheet As Worksheet, cell As Point)
        Me.Sheet = sheet
        Me.Cell = cell
    End Sub

    Default Public ReadOnly Property Item(row As Integer, column As Integer) As Range
        Get
            Return New Range(Sheet, New Point(column, row))
        End Get
    End Property

    Public WriteOnly Property Value As Object
        Set(value As Object)
            Sheet.Values(Cell) = value
        End Set
    End Property

    Public ReadOnly Property Font As Font
        Get
            Return New Font(Me)
        End Get
    End Property

    Public Property RowHeight As Double
    Public Property ColumnWidth As Double

    Public Sub [Select]()
        Sheet.Selected = Cell
    End Sub

    Public ReadOnly Property Columns As Range
        Get
            Return Me
        End Get
    End Property

    Public Sub AutoFit()
        Dim rows = If(Sheet.Values.Count = 0, 0, Sheet.Values.Keys.Max(Function(p) p.Y))
        Dim columns = If(Sheet.Values.Count = 0, 0, Sheet.Values.Keys.Max(Function(p) p.X))
        Dim lines As New List(Of String)
        For row = 1 To rows
            Dim texts As New List(Of String)
            For column = 1 To columns
                Dim position As New Point(column, row)
                Dim content As Object = Nothing
                Sheet.Values.TryGetValue(position, content)
                Dim text = If(TypeOf content Is Image, $"[Bild {content.Width}x{content.Height}]", $"{content}")
                texts.Add(If(Sheet.BoldCells.Contains(position), $"*{text}*", text))
            Next
            lines.Add(String.Join(vbTab, texts))
        Next
        File.WriteAllLines(Path.Combine(Path.GetTempPath(), "Mappe1.txt"), lines)
    End Sub
End Class

Public Class Font
    Private ReadOnly Owner As Range

    Friend Sub New(owner As Range)
        Me.Owner = owner
    End Sub

    Public WriteOnly Property Bold As Boolean
        Set(value As Boolean)
            If value Then Owner.Sheet.BoldCells.Add(Owner.Cell) Else Owner.Sheet.BoldCells.Remove(Owner.Cell)
        End Set
    End Property
End Class
