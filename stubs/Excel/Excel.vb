' Stands in for the Excel interop assembly (Microsoft.Office.Interop.Excel), which is not
' available here and whose Excel cannot run here. Only what Form5.LinkLabel4_LinkClicked uses.
' A workbook keeps the cells written to its first sheet; setting Application.Visible to True
' writes that sheet as tab-separated text to Book<n>.txt in the temp folder.
Imports System.IO
Imports System.Text

Namespace Microsoft.Office.Interop.Excel

    ''' <summary>
    ''' Only xlMaximized is defined, with Excel's value; WindowState here is just stored and moves
    ''' no window.
    ''' </summary>
    Public Enum XlWindowState
        xlMaximized = -4137
    End Enum

    Public Class Application
        Private m_workbooks As New Workbooks()

        Public ReadOnly Property Workbooks As Workbooks
            Get
                Return m_workbooks
            End Get
        End Property

        Public Property UserControl As Boolean
        Public Property WindowState As XlWindowState

        Private m_visible As Boolean
        Public Property Visible As Boolean
            Get
                Return m_visible
            End Get
            Set(value As Boolean)
                m_visible = value
                If value Then
                    For n As Integer = 1 To m_workbooks.List.Count
                        m_workbooks.List(n - 1).Worksheets.First.WriteText(Path.Combine(Path.GetTempPath(), "Book" & n & ".txt"))
                    Next
                End If
            End Set
        End Property
    End Class

    Public Class Workbooks
        Friend List As New List(Of _Workbook)

        Public Function Add() As _Workbook
            Dim b As New _Workbook()
            List.Add(b)
            Return b
        End Function
    End Class

    Public Class _Workbook
        Private m_sheets As New Sheets()

        Public ReadOnly Property Worksheets As Sheets
            Get
                Return m_sheets
            End Get
        End Property
    End Class

    Public Class Sheets
        Friend First As New _Worksheet()

        ' Only the first sheet exists.
        Public Function Item(index As Object) As Object
            Return First
        End Function
    End Class

    Public Class _Worksheet
        Friend Cells As New Dictionary(Of String, Object)
        Friend RowCount As Integer
        Friend ColumnCount As Integer

        ' Takes an address such as "A1"; row and column are 1-based.
        Public ReadOnly Property Range(Cell1 As Object) As Excel.Range
            Get
                ' Only a single-cell address is parsed, unlike Excel, which also accepts ranges
                ' such as "A1:C3".
                Dim a As String = CStr(Cell1).ToUpper()
                Dim c As Integer = 0
                Dim i As Integer = 0
                Do While i < a.Length AndAlso Char.IsLetter(a(i))
                    c = c * 26 + (AscW(a(i)) - AscW("A"c) + 1)
                    i = i + 1
                Loop
                Return New Excel.Range(Me, CInt(a.Substring(i)), c, 1, 1)
            End Get
        End Property

        Friend Sub SetCell(row As Integer, col As Integer, value As Object)
            Cells(row & "," & col) = value
            If row > RowCount Then RowCount = row
            If col > ColumnCount Then ColumnCount = col
        End Sub

        Friend Sub WriteText(fileName As String)
            Dim sb As New StringBuilder()
            For r As Integer = 1 To RowCount
                For c As Integer = 1 To ColumnCount
                    If c > 1 Then sb.Append(vbTab)
                    Dim v As Object = Nothing
                    If Cells.TryGetValue(r & "," & c, v) AndAlso v IsNot Nothing Then sb.Append(v.ToString())
                Next
                sb.Append(vbCrLf)
            Next
            File.WriteAllText(fileName, sb.ToString())
        End Sub
    End Class

    Public Class Range
        Private m_sheet As _Worksheet
        Private m_row, m_col, m_rows, m_cols As Integer

        Friend Sub New(sheet As _Worksheet, row As Integer, col As Integer, rows As Integer, cols As Integer)
            m_sheet = sheet
            m_row = row
            m_col = col
            m_rows = rows
            m_cols = cols
        End Sub

        Public ReadOnly Property Resize(RowSize As Object, ColumnSize As Object) As Range
            Get
                Return New Range(m_sheet, m_row, m_col, CInt(RowSize), CInt(ColumnSize))
            End Get
        End Property

        ' Takes a two-dimensional array; cells beyond either the range or the array are left alone.
        Public WriteOnly Property Value As Object
            Set(value As Object)
                ' Unlike Excel, where a smaller array fills the rest of the range with #N/A, extra
                ' cells stay untouched here, and Value cannot be read back.
                Dim a As Array = CType(value, Array)
                For r As Integer = 0 To Math.Min(m_rows, a.GetLength(0)) - 1
                    For c As Integer = 0 To Math.Min(m_cols, a.GetLength(1)) - 1
                        m_sheet.SetCell(m_row + r, m_col + c, a.GetValue(a.GetLowerBound(0) + r, a.GetLowerBound(1) + c))
                    Next
                Next
            End Set
        End Property
    End Class

End Namespace
