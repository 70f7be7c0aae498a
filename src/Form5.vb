' Shows two result grids over Form1: DataGridView1 holds scoring results, and DataGridView2 holds
' read data whose row 0 carries a mark-string header for each column. The radio buttons choose
' which grid is visible, and each export link works on that grid. Selecting row-0 cells in
' DataGridView2 opens Panel2 with candidate mark sets cut to the header length. Button7 then
' rewrites the selected headers and remaps every mark below them by position. The links write the
' visible grid to a CSV file, to the clipboard as tab-separated text, or to a new unsaved Excel
' workbook through COM interop, releasing each COM object afterward.
Imports Microsoft.Office.Interop
Imports System.Runtime.InteropServices
Public Class Form5


    ''' <summary>
    ''' Indexes 0 to 9 are filled only by DataGridView2_CellMouseUp, and 10 to 13 are never set.
    ''' Button7 can read a combo choice only after Panel2 has been shown, and only that handler
    ''' shows it, so the arrays are filled by then.
    ''' </summary>
    Private cmbo_text(13) As String
    ''' <summary>
    ''' Same sets as cmbo_text except 8 and 9. ComboBox1 indexes line up with this array, and
    ''' Button7 writes these strings, not the ones the user saw.
    ''' </summary>
    Private cmbo_text_sub(13) As String
    ''' <summary>
    ''' Hides rather than closes, so both grids keep their contents for the next Show, and maximizes
    ''' and re-enables Form1.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Form1.WindowState = FormWindowState.Maximized
        Form1.Enabled = True
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Str gives positive numbers a leading space, so the column names and the single row read " 1"
    ''' to " 101".
    ''' </summary>
    Private Sub siyourei()
        Dim sby(100) As String

        For i As Integer = 0 To 100
            sby(i) = Str(i + 1)
        Next
        DataGridView1.Columns.Clear()
        DataGridView1.ColumnCount = 101
        For i As Integer = 0 To 100
            DataGridView1.Columns(i).Name = sby(i)
            DataGridView1.Columns(i).Width = 40
        Next

        DataGridView1.Rows.Add(sby)
    End Sub

    Private Sub Form5_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If RadioButton1.Checked = True Then
            DataGridView1.Visible = True
            DataGridView2.Visible = False
            LinkLabel1.Visible = False
        Else
            DataGridView2.Visible = True
            DataGridView1.Visible = False
            LinkLabel1.Visible = True
        End If

        ' Sorting is disabled on both grids so row 0 stays first, since the header logic in the
        ' DataGridView2 handlers reads and writes row 0 by index.
        For i As Integer = 0 To DataGridView1.ColumnCount - 1
            DataGridView1.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        For i As Integer = 0 To DataGridView2.ColumnCount - 1
            DataGridView2.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        Activate()
    End Sub

    Private Sub Form5_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

        ' Each grid height leaves room for Panel1 plus ten percent and a 60 pixel margin: with a
        ' form height of 700 and a Panel1 height of 100, this gives 700 - 110 - 60 = 530.
        DataGridView1.Height = (Me.Height - Panel1.Height * 1.1) - 60
        DataGridView1.Width = Me.Width * 0.98
        DataGridView2.Height = (Me.Height - Panel1.Height * 1.1) - 60
        DataGridView2.Width = Me.Width * 0.98
        Panel1.Width = Me.Width - Panel1.Left * 2
        Button1.Left = Panel1.Width - Button1.Width * 1.3
    End Sub

    ''' <summary>
    ''' CheckedChanged also fires when RadioButton2 becomes unchecked, so this one handler covers
    ''' both choices.
    ''' </summary>
    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        If RadioButton2.Checked = True Then
            DataGridView1.Hide()
            DataGridView2.Show()
            LinkLabel1.Show()
        Else
            DataGridView2.Hide()
            DataGridView1.Show()
            LinkLabel1.Hide()
        End If

    End Sub

    Private Sub DataGridView1_ColumnAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles DataGridView1.ColumnAdded
        ' A weight of 1 per column keeps the total fill weight far below the DataGridView limit of
        ' 65535, however many columns are added.
        e.Column.FillWeight = 1
    End Sub

    Private Sub DataGridView2_CellMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridView2.CellMouseUp
        ' Panel2 opens only for a click on row 0 of a grid that has at least one row below it.
        If DataGridView2.RowCount < 2 Or e.RowIndex <> 0 Then
            Panel2.Hide()
        Else


            ' Column 0 and the last two columns are never mark columns. Columns 1 to ColumnCount-3
            ' are the range that the length loop and selct_cancel also use.
            If e.ColumnIndex = 0 Or e.ColumnIndex > DataGridView2.ColumnCount - 3 Then
                Panel2.Hide()
                Exit Sub
            End If

            ' Each set holds 20 characters, so any header of up to 20 marks can take a prefix of
            ' it. Sets 8 and 9 are digits separated by spaces, 19 characters long.
            cmbo_text(0) = "0123456789ABCDEFGHIJ"
            cmbo_text(4) = "-±0123456789ABCDEFGH"
            cmbo_text(2) = "-0123456789ABCDEFGHI"
            cmbo_text(1) = "123456789ABCDEFGHIJK"
            cmbo_text(3) = "1234567890ABCDEFGHIJ"
            cmbo_text(5) = "ABCDEFGHIJKLMNOPQRST"
            cmbo_text(6) = "あいうえおかきくけこさしすせそたちつてと"
            cmbo_text(7) = "アイウエオカキクケコサシスセソタチツテト"
            cmbo_text(8) = "0 1 2 3 4 5 6 7 8 9"
            cmbo_text(9) = "1 2 3 4 5 6 7 8 9 0"

            Dim scnt As Integer
            Dim text As String
            For scnt = 0 To 9
                cmbo_text_sub(scnt) = cmbo_text(scnt)
            Next
            ' For sets 8 and 9 the spaces become letters when written. A 5-mark header shows "0 1
            ' 2" in the combo, but Button7 writes "0a1b2".
            cmbo_text_sub(8) = "0a1b2c3d4e5f6g7h8i9"
            cmbo_text_sub(9) = "1a2b3c4d5e6f7g8h9i0"


            Dim slen As Integer = 0
            Dim max As Integer = 0
            ' Finds the longest selected header, capped at 20. When a header still equals the
            ' default set in cmbo_text(0), the row-1 value of that column is measured instead.
            For i As Integer = 1 To DataGridView2.ColumnCount - 3
                If DataGridView2.Item(i, 0).Selected = True Then
                    If DataGridView2.Item(i, 0).Value = cmbo_text(0) Then
                        text = DataGridView2.Item(i, 1).Value
                    Else
                        text = DataGridView2.Item(i, 0).Value
                    End If
                Else
                    Continue For
                End If
                slen = Len(text)
                If slen > 20 Then slen = 20
                If slen > max Then
                    max = slen
                End If
                ' Applies only when column 1 is selected, because unselected columns skip this
                ' code. max then becomes Label4's number, or 0 if the text is not numeric. Later
                ' selected columns can still raise it.
                If i = 1 Then
                    max = Val(Label4.Text)
                End If

            Next

            ' With max = 4 the entries read "0123", "1234", "-012" and so on. The entry order must
            ' match the array order, because Button7 maps SelectedIndex straight into
            ' cmbo_text_sub.
            ComboBox1.Items.Clear()
            For i As Integer = 0 To 9
                Dim mc As String
                mc = cmbo_text(i)
                ' max stays 0 when no row-0 cell is selected, which gives empty entries. Entries 8
                ' and 9 are 19 characters, and are kept whole when max is 20.
                ComboBox1.Items.Add(Strings.Left(mc, max))
            Next
            Panel2.Show()


        End If
    End Sub
    Private Sub sel_cancel()
        For i As Integer = 1 To DataGridView2.ColumnCount - 3
            DataGridView2.Item(i, 0).Selected = False
        Next
    End Sub

    Private Sub DataGridView2_ColumnAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles DataGridView2.ColumnAdded
        e.Column.FillWeight = 1
    End Sub
    ''' <summary>
    ''' Clearing the combo choice makes the next Button7 use TextBox1 unless an item is picked
    ''' again.
    ''' </summary>
    Private Sub selct_cancel()
        For i As Integer = 1 To DataGridView2.ColumnCount - 3
            DataGridView2.Item(i, 0).Selected = False
        Next
        ComboBox1.SelectedIndex = -1
        Panel2.Hide()
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        selct_cancel()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim itm As String = ComboBox1.SelectedItem
        For i As Integer = 1 To DataGridView2.ColumnCount - 3
            DataGridView2.Item(i, 0).Value = itm
        Next
    End Sub

    Private Sub TextBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.Click
        ' Dropping the combo selection makes Button7 take the typed text. The placeholder text
        ' only labels the empty combo.
        ComboBox1.SelectedIndex = -1
        ComboBox1.Text = "マーク文字列(未選択)"
        ComboBox1.Refresh()
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        Dim tx As String
        Dim dat As String
        Dim sp As String
        Dim tmp As String
        Dim tm As String
        Dim kg As String
        Dim slen As Integer
        Dim tgs As String()

        Dim s_text As String
        ' The mark comes from the combo when an item is picked, otherwise from the trimmed
        ' TextBox1. "･" is refused because it separates the marks inside a data cell.
        If ComboBox1.SelectedIndex = -1 Then
            s_text = RTrim(LTrim(TextBox1.Text))
            If InStr(s_text, "･") <> 0 Then
                MsgBox("マーク文字に'･'は使用しないでください。")
                Exit Sub
            End If
        Else
            s_text = cmbo_text_sub(ComboBox1.SelectedIndex)
        End If
        ' Starts at column 2, so a selected column 1 counts toward the combo length but its header
        ' and data are not rewritten here.
        For i As Integer = 2 To DataGridView2.ColumnCount - 3
            If DataGridView2.Item(i, 0).Selected = True Then
                tmp = DataGridView2.Item(i, 0).Value
                ' Pads with underscores, then cuts to the old header length, so the new header
                ' keeps the old width: old "01234" with text "AB" gives "AB___", and marks at
                ' positions 2 to 4 become "_".
                tx = s_text + "____________________"
                tx = tx.Substring(0, Len(tmp))
                DataGridView2.Item(i, 0).Value = tx
                ' Rows 1 onward are data. Empty or Nothing cells have length 0 and are left as
                ' they are.
                For j As Integer = 1 To DataGridView2.RowCount - 1
                    sp = ""
                    dat = DataGridView2.Item(i, j).Value
                    slen = Len(dat)
                    If slen < 1 Then
                        Continue For
                    Else
                        tgs = Split(dat, "･")
                        tm = ""
                        For k As Integer = 0 To tgs.Length - 1
                            kg = tgs(k)
                            kg = RTrim(LTrim(kg))
                            ' Each mark in a cell moves by position: old header "0123456789", new
                            ' "ABCDEFGHIJ" and cell "3･7" give "D･H". Parts not found in the old
                            ' header, and empty parts, are dropped.
                            If kg <> "" And tmp.Contains(kg) Then
                                ' IndexOf takes the first match, so with old header "0120" the
                                ' mark "0" always maps to the new character at position 0. A part
                                ' with more than one character that occurs in the header takes the
                                ' single character at its start.
                                tm = tm + tx.Substring(tmp.IndexOf(kg), 1) + "･"
                            Else

                            End If
                        Next
                        ' Removes the trailing separator: "D･H･" becomes "D･H". A cell with no
                        ' matching parts becomes an empty string.
                        If Len(tm) > 0 Then
                            If tm.Substring(Len(tm) - 1, 1) = "･" Then
                                tm = tm.Substring(0, Len(tm) - 1)
                            End If
                        End If
                        DataGridView2.Item(i, j).Value = tm

                    End If
                Next
            End If
            ' Repaints after each column, so the changes appear column by column.
            DataGridView2.Refresh()
        Next
        selct_cancel()
        Panel2.Hide()

    End Sub

    ''' <summary>
    ''' Panel3 stays open and LinkLabel1 stays hidden until Button4 reverses both.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Panel3.Show()
        Panel3.Visible = True
        LinkLabel1.Hide()
    End Sub

    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        Dim KekkaKey As System.Windows.Forms.DialogResult
        Dim itm As String
        Dim i, j As Integer
        ' Both branches test DataGridView1's row count, including the DataGridView2 export.
        If DataGridView1.Rows.Count < 3 Then
            MsgBox("採点した答案はありません。")
            Exit Sub
        End If
        If DataGridView1.Visible = True Then

            SaveFileDialog1.Title = "採点結果(○×，得点)一覧のcsv(カンマ区切りファイル）形式保存"
            KekkaKey = SaveFileDialog1.ShowDialog()
            If KekkaKey = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If
            ' Here InitialDirectory is set after the dialog has closed, so it affects only the
            ' next dialog. Any error while reading Form1's text box is ignored.
            On Error Resume Next
            SaveFileDialog1.InitialDirectory = RTrim(LTrim(Form1.TextBox10.Text))
            On Error GoTo 0
            Dim myFn As String = SaveFileDialog1.FileName

            ' Closes file number 1 first so FileOpen can reuse it even if an earlier export left
            ' it open.
            FileClose(1)
            FileOpen(1, myFn, OpenMode.Output)
            For j = 0 To DataGridView1.RowCount - 1
                For i = 0 To DataGridView1.ColumnCount - 1
                    itm = DataGridView1.Item(i, j).Value
                    ' Each value is quoted and followed by a comma, including the last one in the
                    ' row. A Nothing value is written as an empty string.
                    Print(1, """" & itm & """,")
                Next
                PrintLine(1)
            Next
            FileClose(1)

        Else

            On Error Resume Next
            SaveFileDialog1.Title = "分析データ一覧の保存"
            SaveFileDialog1.InitialDirectory = RTrim(LTrim(Form1.TextBox10.Text))
            On Error GoTo 0
            KekkaKey = SaveFileDialog1.ShowDialog()
            If KekkaKey = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If

            Dim myFn As String = SaveFileDialog1.FileName

            FileClose(1)
            FileOpen(1, myFn, OpenMode.Output)
            For j = 0 To DataGridView2.RowCount - 1
                For i = 0 To DataGridView2.ColumnCount - 1
                    itm = DataGridView2.Item(i, j).Value
                    ' Read-data values are written without quotes, each followed by a comma.
                    Print(1, itm & ",")
                Next
                PrintLine(1)
            Next
            FileClose(1)

        End If
    End Sub

    Private Sub LinkLabel3_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel3.LinkClicked
        Dim selectCNT As Integer
        Dim i, j, len, iymin, iymax, ixmin, ixmax As Integer
        Dim hensyu As String
        hensyu = ""

        If DataGridView1.Rows.Count < 3 Then
            MsgBox("採点した答案はありません。")
            Exit Sub
        End If
        If DataGridView1.Visible = True Then
            ' SelectedCells, not GetCellCount: under Mono GetCellCount leaves out the cells of rows
            ' selected by their header. Mono's SelectedCells also lists the cells that Rows.Add makes
            ' past the last column for the unused slots of saiten_2's arrays, hence the ColumnCount
            ' bound on ixmax below.
            selectCNT = DataGridView1.SelectedCells.Count
            If selectCNT > 0 Then
                ' These start values are always replaced, because at least one selected cell
                ' exists on this path.
                iymin = 100000
                iymax = 0
                ixmin = 1000000
                ixmax = 0
                If DataGridView1.AreAllCellsSelected(True) = True Then
                    iymin = 0
                    iymax = DataGridView1.RowCount - 1
                    ixmin = 0
                    ixmax = DataGridView1.ColumnCount - 1
                Else
                    For i = 0 To selectCNT - 1
                        len = DataGridView1.SelectedCells(i).RowIndex
                        If iymin > len Then iymin = len
                        If iymax < len Then iymax = len
                        len = DataGridView1.SelectedCells(i).ColumnIndex
                        If ixmin > len Then ixmin = len
                        If ixmax < len And len < DataGridView1.ColumnCount Then ixmax = len
                    Next
                End If
                My.Computer.Clipboard.Clear()
                hensyu = ""
                For i = iymin To iymax
                    For j = ixmin To ixmax
                        ' Every value is followed by a tab, including the last in the row, and
                        ' each row ends with CRLF.
                        hensyu = hensyu + DataGridView1.Item(j, i).Value + Chr(9)
                    Next
                    hensyu = hensyu + vbCrLf
                Next
                My.Computer.Clipboard.SetText(hensyu)

            End If
        Else
            ' Same bounding-rectangle copy as above, applied to the read-data grid.
            selectCNT = DataGridView2.SelectedCells.Count
            If selectCNT > 0 Then
                iymin = 100000
                iymax = 0
                ixmin = 1000000
                ixmax = 0
                If DataGridView2.AreAllCellsSelected(True) = True Then
                    iymin = 0
                    iymax = DataGridView2.RowCount - 1
                    ixmin = 0
                    ixmax = DataGridView2.ColumnCount - 1
                Else
                    For i = 0 To selectCNT - 1
                        len = DataGridView2.SelectedCells(i).RowIndex
                        If iymin > len Then iymin = len
                        If iymax < len Then iymax = len
                        len = DataGridView2.SelectedCells(i).ColumnIndex
                        If ixmin > len Then ixmin = len
                        If ixmax < len And len < DataGridView2.ColumnCount Then ixmax = len
                    Next
                End If
                My.Computer.Clipboard.Clear()
                hensyu = ""
                For i = iymin To iymax
                    For j = ixmin To ixmax
                        hensyu = hensyu + DataGridView2.Item(j, i).Value + Chr(9)
                    Next
                    hensyu = hensyu + vbCrLf
                Next
                My.Computer.Clipboard.SetText(hensyu)
            End If

        End If
        ' The message shows whenever the row check passes, even if nothing was selected. The
        ' read-data version adds advice about pasting into a spreadsheet.
        Dim msg As String
        If RadioButton1.Checked = True Then
            msg = "選択されたデータをクリップボードにコピーしました。"
        Else
            msg = "選択されたデータをクリップボードにコピーしました。" & vbCrLf & _
                  "データをMicrosoftEXcelなど表計算ソフトのワークシートに貼り付ける場合、" & _
                  "あらかじめ貼り付け先のセルの表示形式を「文字」としてから貼り付けてください。"
        End If
        MsgBox(msg)
    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    Private Sub LinkLabel4_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel4.LinkClicked

        Cursor = Cursors.WaitCursor

        Dim swobj As Object
        Dim i, j As Integer
        Dim filename As String = ""

        Dim xlsApplication As Microsoft.Office.Interop.Excel.Application = Nothing
        Dim xlsWorkbook As Microsoft.Office.Interop.Excel._Workbook = Nothing
        Dim xlsWorksheet As Microsoft.Office.Interop.Excel._Worksheet = Nothing
        Dim xlsWorkbooks As Microsoft.Office.Interop.Excel.Workbooks = Nothing
        Dim xlsSheets As Microsoft.Office.Interop.Excel.Sheets = Nothing
        Dim xlsRange As Microsoft.Office.Interop.Excel.Range = Nothing
        Try
            If RadioButton2.Checked = True Then
                If DataGridView2.Rows.Count > 2 Then

                    SaveFileDialog1.Title = "読取データ一覧のエクセルブックへの保存"
                    SaveFileDialog1.InitialDirectory = RTrim(LTrim(Form1.TextBox10.Text))
                    filename = SaveFileDialog1.FileName

                    ' Each export starts a new Excel instance with a new workbook and writes to
                    ' its first sheet.
                    xlsApplication = New Excel.Application()
                    xlsWorkbooks = xlsApplication.Workbooks
                    xlsWorkbook = xlsWorkbooks.Add()

                    xlsSheets = xlsWorkbook.Worksheets
                    xlsWorksheet = xlsSheets.Item(1)

                    xlsRange = xlsWorksheet.Range("A1")
                    ' The target range has one more row than the grid and the same number of
                    ' columns.
                    xlsRange = xlsRange.Resize(DataGridView2.Rows.Count + 1, DataGridView2.Columns.Count)

                    ' VB array bounds are upper bounds, so arr has Rows.Count + 1 rows and
                    ' Columns.Count + 1 columns.
                    Dim arr(DataGridView2.Rows.Count, DataGridView2.Columns.Count) As Object
                    For j = 0 To DataGridView2.Rows.Count - 1
                        For i = 0 To DataGridView2.Columns.Count - 1
                            swobj = DataGridView2.Item(i, j).Value
                            arr(j, i) = swobj
                        Next
                    Next
                    ' The unsaved-workbook note replaces the first cell of the last grid row in
                    ' the copied data, not in the grid itself.
                    arr(DataGridView2.Rows.Count - 1, 0) = "《注意》このブックは保存されていません。必要なら『名前をつけて保存』してください。"

                    ' The whole block goes to Excel in one COM call rather than cell by cell.
                    xlsRange.Value = arr
                    ' Visible with UserControl set, Excel stays open for the user after this
                    ' method releases its references. The workbook is left unsaved.
                    xlsApplication.Visible = True
                    xlsApplication.UserControl = True
                    xlsApplication.WindowState = Excel.XlWindowState.xlMaximized

                Else
                    Cursor = Cursors.Default
                    MsgBox("採点した答案はありません。")
                    Exit Sub

                End If
            Else
                If DataGridView1.Rows.Count > 2 Then

                    SaveFileDialog1.Title = "採点結果(○×，得点)一覧のエクセルブックへの保存"
                    SaveFileDialog1.InitialDirectory = RTrim(LTrim(Form1.TextBox10.Text))
                    filename = SaveFileDialog1.FileName

                    xlsApplication = New Excel.Application()
                    xlsWorkbooks = xlsApplication.Workbooks
                    xlsWorkbook = xlsWorkbooks.Add()

                    xlsSheets = xlsWorkbook.Worksheets
                    xlsWorksheet = xlsSheets.Item(1)

                    xlsRange = xlsWorksheet.Range("A1")
                    xlsRange = xlsRange.Resize(DataGridView1.Rows.Count + 1, DataGridView1.Columns.Count)

                    Dim arr(DataGridView1.Rows.Count, DataGridView1.Columns.Count) As Object
                    For j = 0 To DataGridView1.Rows.Count - 1
                        For i = 0 To DataGridView1.Columns.Count - 1
                            swobj = DataGridView1.Item(i, j).Value
                            arr(j, i) = swobj
                        Next
                    Next
                    arr(DataGridView1.Rows.Count - 1, 0) = "《注意》このブックは保存されていません。必要なら『名前をつけて保存』してください。"

                    xlsRange.Value = arr
                    xlsApplication.Visible = True
                    xlsApplication.UserControl = True
                    xlsApplication.WindowState = Excel.XlWindowState.xlMaximized
                Else
                    Cursor = Cursors.Default
                    MsgBox("採点した答案はありません。")
                    Exit Sub
                End If
            End If
        Finally
            ' The Finally block runs even after the no-data Exit Sub. It releases references in
            ' reverse order of acquisition, and ReleaseExcelObject skips any that are still
            ' Nothing. Then it collects and waits for finalizers so no runtime wrapper keeps Excel
            ' alive.
            ReleaseExcelObject(xlsRange)
            ReleaseExcelObject(xlsWorksheet)
            ReleaseExcelObject(xlsSheets)
            ReleaseExcelObject(xlsWorkbook)
            ReleaseExcelObject(xlsWorkbooks)
            ReleaseExcelObject(xlsApplication)
            GC.Collect()
            GC.WaitForPendingFinalizers()

            Cursor = Cursors.Default
        End Try
        ' Reached only after an export, because the no-data paths leave earlier. The form then
        ' hides and Form1 returns at the top-left corner, enabled.
        Me.Hide()
        Form1.Left = 0
        Form1.Top = 0
        Form1.Enabled = True
        Form1.Show()
    End Sub
    ''' <summary>
    ''' ReleaseComObject lowers the wrapper's reference count. Exceptions are swallowed so that one
    ''' failed release does not stop the rest of the chain in LinkLabel4's Finally block.
    ''' </summary>
    Private Sub ReleaseExcelObject(obj As Object)
        Try
            If (obj IsNot Nothing) Then
                Marshal.ReleaseComObject(obj)
                obj = Nothing
            End If
        Catch ex As Exception
            obj = Nothing

        Finally
            GC.Collect()
        End Try
    End Sub

    ''' <summary>
    ''' Reverses LinkLabel1_LinkClicked: closes Panel3 and shows the link again.
    ''' </summary>
    Private Sub Button4_Click_1(sender As Object, e As EventArgs) Handles Button4.Click
        Panel3.Hide()
        LinkLabel1.Show()
    End Sub
End Class
