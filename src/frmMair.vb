''' <summary>
''' Keeps a data grid in step with a parallel array, tblData, whose row i mirrors grid row i. When a
''' row is entered and mCal is 1, the row's entered values go to calMair, and the results fill the
''' blank cells and tblData, with color and italics marking computed values. Menu handlers switch
''' mCal, delete rows while shifting tblData to match, clear everything, copy to the clipboard, save
''' the grid as quoted CSV and print it. Printing needs currentPage set to 1 before each Print call,
''' because PrintPage works out the page count only on page 1 and advances currentPage itself. Load
''' copies the saved calculation settings into frmCcnd, and one menu item writes them back and saves
''' them.
''' </summary>
Public Class frmMair
    Public crnRow As Integer
    ''' <summary>
    ''' currentPage is the page PrintPage draws next, and totalPage is set on page 1; both keep
    ''' their values between PrintPage calls of one print job.
    ''' </summary>
    Dim currentPage As Integer, totalPage As Integer

    Private Sub frmMair_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'データ列
        crnRow = -999
        'フォーム起動かつすべて乾空気状態
        mCal = 1
        '各種単位の設定
        If My.Settings._Tunit = "℃" Then
            ' Any _Tunit other than "℃" selects the K button, and any _WB other than "sprung"
            ' selects the twb button, matching the values the settings-save handler writes.
            frmCcnd.rbtnTUnitC.Checked = True
        Else
            frmCcnd.rbtnTUnitK.Checked = True
        End If
        If My.Settings._WB = "sprung" Then
            frmCcnd.rbtnSprung.Checked = True
        Else
            frmCcnd.rbtnTWB.Checked = True
        End If
        frmCcnd.txtTwbi.Text = My.Settings._Twbi
        frmCcnd.txtTdpi.Text = My.Settings._Tdpi
        ccset()
        '空調計算環境
        frmTbl.cmbVData.SelectedIndex = 0
        frmTbl.cmbHData.SelectedIndex = 2


    End Sub



    Private Sub dataGridView1_RowEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.RowEnter
        Dim msg As String
        Dim i As Integer
        Dim dcCol() As Integer = New Integer(2) {}
        Dim rowCnt As Integer
        Dim tmp() As String = New String(10) {}
        Dim tmp2() As String = New String(10) {}

        '現在行の取得
        rowCnt = DataGridView1.RowCount
        ' At 500 rows or more only the message is shown, and no calculation runs for the row.
        If rowCnt >= 500 Then
            msg = "行数は最大500までです。"
            MessageBox.Show(msg, "入力エラー")
        ElseIf rowCnt > 1 And mCal = 1 Then
            Dim outMsg As String
            Dim row As Integer
            outMsg = "OK"
            ' The same index reads tblData and writes the results back, so tblData row i must stay
            ' matched to grid row i, which the cut handler keeps by shifting.
            row = DataGridView1.CurrentRow.Index
            For i = 0 To 5
                Try
                    ' Cells 0–5 are the input columns; a cell whose value can't be read as a
                    ' string is left empty, the same as a blank cell.
                    tmp(i) = DataGridView1.CurrentRow.Cells(i).Value
                Catch ex As Exception
                    tmp(i) = ""

                End Try
            Next


            ' A non-empty column 6 marks a row that already holds results; only the values changed
            ' since tblData was last written are then kept as inputs, and the rest are blanked to
            ' be computed again.
            If DataGridView1.Rows(row).Cells(6).Value <> "" Then
                Dim k As Integer
                k = 0
                For i = 0 To 5
                    ' Records up to three changed columns in dcCol, in column order; only dcCol(0)
                    ' and dcCol(1) are used below, so a third change is dropped.
                    If tblData(row, i) <> tmp(i) And k < 3 Then
                        dcCol(k) = i
                        k = k + 1
                    End If
                Next

                '編集列が特定できない場合の対応
                Select Case k
                    ' No column differs from tblData, so the row is left as it is.
                    Case 0
                        Exit Sub
                    ' With one change, column 0 is kept with it; if column 0 itself changed,
                    ' column 1 becomes the second kept value. Example: only column 3 changed gives
                    ' dcCol = (0, 3). With two or three changes, the first two changed columns
                    ' stay as found.
                    Case 1
                        '1箇所　編集（他は既存値なはず）
                        If dcCol(0) <> 0 Then
                            dcCol(1) = dcCol(0)
                            dcCol(0) = 0
                        Else
                            dcCol(1) = 1
                            dcCol(0) = 0
                        End If
                End Select


                ' Keeps the two chosen inputs and turns them black, and blanks every other input
                ' so that calMair recalculates it.
                For i = 0 To 5
                    If i = dcCol(0) Then
                        tmp(i) = tmp(dcCol(0))
                        DataGridView1.CurrentRow.Cells(i).Style.ForeColor = Color.Black

                    ElseIf i = dcCol(1) Then
                        tmp(i) = tmp(dcCol(1))
                        DataGridView1.CurrentRow.Cells(i).Style.ForeColor = Color.Black
                    Else
                        tmp(i) = ""
                    End If
                Next i

            End If

            Dim mWB As String
            Dim mDP As String
            ' mWB and mDP start empty and are read after the call to choose italic cells.
            mWB = ""
            mDP = ""
            '関数呼び出し
            calMair(tmp, tmp2, mWB, mDP, outMsg)


            ' Results are written only when outMsg is still "OK"; otherwise the grid and tblData
            ' keep their values.
            If outMsg = "OK" Then
                ' All eight tmp2 values go into tblData, but a grid cell is overwritten only where
                ' tmp(i) was empty; tmp(6) and tmp(7) are never filled and compare equal to "" in
                ' VB, so columns 6 and 7 are always written.
                For i = 0 To 7
                    tblData(row, i) = tmp2(i)
                    ' Italic marks column 1 when mWB is "ice" and column 4 when mDP is
                    ' "ice". Printing keeps the italic.
                    If i = 1 And mWB = "ice" Or (i = 4 And (mDP = "ice")) Then
                        DataGridView1.CurrentRow.Cells(i).Style.Font = New Font("MS UI Gothic", 9, FontStyle.Italic)
                    Else
                        DataGridView1.CurrentRow.Cells(i).Style.Font = New Font("MS UI Gothic", 9, FontStyle.Regular)
                    End If
                    If tmp(i) = "" Then
                        ' Computed cells are blue when mXa is 0 and green otherwise; PrintPage
                        ' reproduces exactly these two colors by name.
                        If mXa = 0 Then
                            DataGridView1.CurrentRow.Cells(i).Style.ForeColor = Color.Blue
                        Else
                            DataGridView1.CurrentRow.Cells(i).Style.ForeColor = Color.Green
                        End If

                        DataGridView1.CurrentRow.Cells(i).Value = tmp2(i)
                    End If
                Next i
            End If

        End If
    End Sub

    Private Sub 特定点ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 特定点ToolStripMenuItem.Click
        frmTbl.Visible = False
        ' Setting mCal to 1 turns RowEnter's calculation back on.
        mCal = 1

    End Sub

    Private Sub 湿度表ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 湿度表ToolStripMenuItem.Click
        frmTbl.Visible = True
        ' mCal = 0 makes RowEnter skip calculation while the table form is shown.
        mCal = 0

    End Sub

    Private Sub 計算条件ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 計算条件ToolStripMenuItem.Click
        frmCcnd.Visible = True

    End Sub

   

    Private Sub コピーCToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles コピーCToolStripMenuItem.Click

        'クリップボードにコピーする(ヘッダー無)
        DataGridView1.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableWithoutHeaderText
        ' GetClipboardContent takes the selected cells in the copy mode set just before.
        Clipboard.SetDataObject(DataGridView1.GetClipboardContent())


    End Sub

    Private Sub 切り取りToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 切り取りToolStripMenuItem.Click
        'このアプリの場合下の行はないので手抜き
        Dim dgvLineCnt As Integer
        ' The count is taken before any removal, so the tblData shift below can reach the old last
        ' row.
        dgvLineCnt = DataGridView1.RowCount


        ' currentLineNo is the highest selected index other than the new row, or -1 when no other
        ' row is selected; delCnt then stays 0 and tblData is not touched.
        Dim currentLineNo As Integer = DataGridView1.SelectedRows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) r.Index).DefaultIfEmpty(-1).Max()

        '選択されている行を削除
        Dim row As DataGridViewRow
        Dim delCnt As Integer = 0     '削除行数カウンタ
        For Each row In DataGridView1.SelectedRows
            If Not row.IsNewRow Then
                DataGridView1.Rows.Remove(row)
                delCnt += 1 '行数カウンタのインクリメント
            End If
        Next
        'データ抹消(入れ込み)
        If delCnt <> 0 Then
            ' Moves tblData up by the number of deleted rows so it stays lined up with grid rows.
            ' This assumes the selected rows are one block, which ends at the last selected row
            ' other than the new row.
            For i = currentLineNo - delCnt + 1 To dgvLineCnt - delCnt
                For j = 0 To 7

                    ' Example: with 10 rows counted and rows 3 and 4 selected, currentLineNo is 4
                    ' and delCnt is 2, so i runs 3 to 8 and tblData rows 5 to 10 move to rows 3 to
                    ' 8.
                    tblData(i, j) = tblData(i + delCnt, j)
                Next
            Next
        End If
    End Sub

    Private Sub すべて削除DToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles すべて削除DToolStripMenuItem.Click
        'データ抹消
        Dim dgvLineCnt As Integer
        dgvLineCnt = DataGridView1.RowCount
        ' Clears tblData rows 0 through RowCount inclusive, one past the last grid index, before
        ' the grid itself is emptied.
        For i = 0 To dgvLineCnt
            For j = 0 To 7
                tblData(i, j) = ""
            Next
        Next
        DataGridView1.Rows.Clear()
    End Sub

    Private Sub 印刷ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 印刷ToolStripMenuItem.Click
        PrintDialog1.PrinterSettings = New System.Drawing.Printing.PrinterSettings
        PrintDialog1.AllowSelection = True
        Dim dr As DialogResult = PrintDialog1.ShowDialog
        If dr = Windows.Forms.DialogResult.OK Then
            ' currentPage must be 1 before Print, since PrintPage works out totalPage only on page
            ' 1.
            currentPage = 1
            PrintDocument1.Print()
        End If
    End Sub

    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' Both fonts are created for each page and disposed at its end; the italic one prints
        ' cells whose font style is Italic.
        Dim reportFont As New Font("ＭＳ 明朝", 10.5, FontStyle.Regular)
        Dim sReportFont As New Font("ＭＳ 明朝", 10.5, FontStyle.Italic)
        Const frontMargin As Integer = 15
        'すぺしゃる
        Dim openBracketIndex As Integer 'ヘッダー解析用　[](単位)の間のオープンブラケットの位置

        Dim lineHeight As Single = reportFont.GetHeight(e.Graphics)
        Dim y As Integer = e.MarginBounds.Y


        'カレントカラム,ロー
        Dim nextCol As Integer
        Dim tx As Integer
        'データのローカル格納
        Dim col As Integer
        Dim currentRow As Integer
        Dim colorName As String
        Dim styleName As String
        Dim cellColor As Color
        Dim textSize As SizeF
        Dim padCode As Integer

        Dim maxLength As Integer
        Dim textWidth As Integer

        Dim tmp() As String = New String(20) {}
        Dim tmp2() As String = New String(20) {}

        ' Static keeps rowsPerPage across PrintPage calls; it is set to 60 on page 1.
        Static rowsPerPage As Integer = 0

        '全体の行数と列数


        Dim colCnt As Integer = DataGridView1.ColumnCount
        Dim rowCnt As Integer = DataGridView1.RowCount

        If currentPage = 1 Then
            rowsPerPage = 60
            ' Page count is the ceiling of rowCnt / 60. For example, 120 rows give 120 \ 60 = 2
            ' with remainder 0, so 2 pages.
            totalPage = rowCnt \ rowsPerPage
            ' Example: 130 rows give 130 \ 60 = 2 with remainder 10, so totalPage becomes 3.
            If rowCnt Mod rowsPerPage > 0 Then
                totalPage = totalPage + 1
            End If

        End If


        'カラムヘッダーのマックス長さ
        maxLength = 0
        ' maxLength is the width of the widest upper header part, and every column gets that
        ' width; lower header parts and data values are centred in it but not measured into it.
        For nextCol = 0 To colCnt - 1
            Dim headString As String
            headString = DataGridView1.Columns.Item(nextCol).HeaderText


            ' Each header splits at its first "[": the text before it is the upper line, and the
            ' rest, from "[" on, is the lower line. A header without "[" gives IndexOf -1, and
            ' Substring then throws ArgumentOutOfRangeException.
            openBracketIndex = headString.IndexOf("[")
            tmp(nextCol) = headString.Substring(0, openBracketIndex)
            tmp2(nextCol) = headString.Substring(openBracketIndex, headString.Length - openBracketIndex)

            ' Each width is measured with one extra character appended, the one whose code is
            ' padCode.
            textSize = e.Graphics.MeasureString(tmp(nextCol) & System.Convert.ToChar(padCode), reportFont)

            textWidth = textSize.Width

            If maxLength < textWidth Then
                maxLength = textWidth
            End If

        Next
        ' One shared column width lets column x be frontMargin + col * maxLength without adding
        ' up earlier widths.
        tx = frontMargin
        y = y + lineHeight
        'ヘッダー列の表示(上段)
        For nextCol = 0 To colCnt - 1
            textSize = e.Graphics.MeasureString(tmp(nextCol) & System.Convert.ToChar(padCode), reportFont)
            textWidth = textSize.Width
            ' Centres text in its column: with maxLength 80 and textWidth 50, column 0 starts at
            ' 15 + (80 - 50) / 2 = 30. The / result is a Double and is rounded when assigned to
            ' the Integer tx.
            tx = tx + (maxLength - textWidth) / 2
            e.Graphics.DrawString(tmp(nextCol), reportFont, Brushes.Black, tx, y)

            tx = frontMargin + (nextCol + 1) * maxLength


        Next


        'ヘッダー列の表示(下段)
        y = y + lineHeight
        tx = frontMargin

        For nextCol = 0 To colCnt - 1
            textSize = e.Graphics.MeasureString(tmp2(nextCol) & System.Convert.ToChar(padCode), reportFont)
            textWidth = textSize.Width
            tx = tx + (maxLength - textWidth) / 2
            e.Graphics.DrawString(tmp2(nextCol), reportFont, Brushes.Black, tx, y)
            tx = frontMargin + (nextCol + 1) * maxLength
        Next


        Dim startRow As Integer
        Dim endRow As Integer
        ' Case totalPage is checked before Case 1, so a one-page print runs to the last row
        ' instead of row 59. Example: 130 rows make three pages, covering rows 0–59, 60–119 and
        ' 120–129.
        Select Case currentPage
            Case totalPage
                startRow = (currentPage - 1) * rowsPerPage
                endRow = rowCnt - 1

            Case 1
                startRow = 0
                endRow = rowsPerPage - 1
            Case Else
                startRow = (currentPage - 1) * rowsPerPage
                endRow = currentPage * rowsPerPage - 1

        End Select

        For currentRow = startRow To endRow
            tx = frontMargin
            y = y + lineHeight
            For col = 0 To colCnt - 1
                tmp(col) = DataGridView1.Rows(currentRow).Cells(col).Value
                ' Empty cells draw nothing but still move x to the next column.
                If tmp(col) <> "" Then
                    cellColor = DataGridView1.Rows(currentRow).Cells(col).Style.ForeColor
                    ' The color is matched by its ToString text, so only the named colors Green
                    ' and Blue, as RowEnter sets them, print in color; any other color prints
                    ' black.
                    colorName = cellColor.ToString()
                    Try
                        ' A cell whose Style.Font is not set throws here and is printed as
                        ' Regular.
                        styleName = DataGridView1.Rows(currentRow).Cells(col).Style.Font.Style.ToString
                    Catch ex As Exception
                        styleName = "Regular"
                    End Try


                    If styleName = "Italic" Then
                        textSize = e.Graphics.MeasureString(tmp(col) & System.Convert.ToChar(padCode), sReportFont)
                        textWidth = textSize.Width
                        tx = tx + (maxLength - textWidth) / 2
                        If colorName = "Color [Green]" Then
                            e.Graphics.DrawString(tmp(col), sReportFont, Brushes.Green, tx, y)
                        ElseIf colorName = "Color [Blue]" Then
                            e.Graphics.DrawString(tmp(col), sReportFont, Brushes.Blue, tx, y)
                        Else
                            e.Graphics.DrawString(tmp(col), sReportFont, Brushes.Black, tx, y)
                        End If

                    Else
                        textSize = e.Graphics.MeasureString(tmp(col) & System.Convert.ToChar(padCode), reportFont)
                        textWidth = textSize.Width
                        tx = tx + (maxLength - textWidth) / 2
                        If colorName = "Color [Green]" Then
                            e.Graphics.DrawString(tmp(col), reportFont, Brushes.Green, tx, y)
                        ElseIf colorName = "Color [Blue]" Then
                            e.Graphics.DrawString(tmp(col), reportFont, Brushes.Blue, tx, y)
                        Else
                            e.Graphics.DrawString(tmp(col), reportFont, Brushes.Black, tx, y)
                        End If

                    End If

                End If
                ' Resets x from the column index, for an empty cell too, so centring offsets do not
                ' carry into the next column.
                tx = frontMargin + (col + 1) * maxLength
            Next col
        Next currentRow


        ' HasMorePages stays True until the page just drawn is totalPage; currentPage then
        ' advances for the next call.
        If currentPage < totalPage Then
            e.HasMorePages = True
        Else
            e.HasMorePages = False
        End If
        currentPage += 1
        reportFont.Dispose()
        sReportFont.Dispose()
    End Sub

    ''' <summary>
    ''' End stops the program at once, without raising the form's closing events.
    ''' </summary>
    Private Sub 終了ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 終了ToolStripMenuItem.Click
        End
    End Sub

    Private Sub 名前を付けて保存ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 名前を付けて保存ToolStripMenuItem.Click


        Dim i As Integer
        Dim j As Integer
        Dim sw As IO.StreamWriter
        Dim fileName As String
        Dim sb As New System.Text.StringBuilder
        Dim results As DialogResult

        results = SaveFileDialog1.ShowDialog()
        ' Nothing is written unless the save dialog returns OK.
        If results = Windows.Forms.DialogResult.OK Then

            'データ出力

            '見出し
            For i = 0 To DataGridView1.Columns.Count - 1
                ' Each field is wrapped in double quotes, a comma goes before every field but the
                ' first, and the last column ends the line with CRLF.
                Select Case i
                    Case 0
                        sb.Append("""" & DataGridView1.Columns(i).HeaderText & """")
                    Case DataGridView1.Columns.Count - 1
                        sb.Append("," & """" & DataGridView1.Columns(i).HeaderText & """" & vbCrLf)
                    Case Else
                        sb.Append("," & """" & DataGridView1.Columns(i).HeaderText & """")
                End Select

            Next i

            For i = 0 To DataGridView1.Rows.Count - 1
                ' The new row holds no data and is skipped.
                If DataGridView1.Rows(i).IsNewRow Then Continue For
                '改行を含むデータを出力する時は""で囲む
                For j = 0 To DataGridView1.Columns.Count - 1
                    Select Case j
                        Case 0
                            sb.Append("""" & DataGridView1.Rows(i).Cells(j).Value & """")
                        Case DataGridView1.Columns.Count - 1
                            sb.Append("," & """" & DataGridView1.Rows(i).Cells(j).Value & """" & vbCrLf)
                        Case Else
                            sb.Append("," & """" & DataGridView1.Rows(i).Cells(j).Value & """")
                    End Select

                Next j

            Next i

            'ファイル名
            fileName = SaveFileDialog1.FileName
            ' False overwrites any existing file, and code page 932 writes the text in Shift_JIS.
            sw = New IO.StreamWriter(fileName, False, System.Text.Encoding.GetEncoding(932))
            sw.Write(sb.ToString)
            sw.Dispose()


        End If

    End Sub

    Private Sub すべて選択ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles すべて選択ToolStripMenuItem.Click
        'すべて選択する
        DataGridView1.SelectAll()

    End Sub

    Private Sub コピーヘッダ有HToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles コピーヘッダ有HToolStripMenuItem.Click
        'クリップボードにコピーする(ヘッダー有)
        DataGridView1.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        Clipboard.SetDataObject(DataGridView1.GetClipboardContent())
    End Sub

    Private Sub 計算条件の保存ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 計算条件の保存ToolStripMenuItem.Click
        '各種単位の設定
        If frmCcnd.rbtnTUnitC.Checked = True Then
            ' Writes the same values that Load reads: "℃" or "K", and "sprung" or "twb".
            My.Settings._Tunit = "℃"
        Else
            My.Settings._Tunit = "K"
        End If

        If frmCcnd.rbtnSprung.Checked = True Then
            My.Settings._WB = "sprung"
        Else
            My.Settings._WB = "twb"
        End If
        My.Settings._Twbi = frmCcnd.txtTwbi.Text
        My.Settings._Tdpi = frmCcnd.txtTdpi.Text
        '計算条件はここでだけ保存する(終了時の自動保存は行わない)
        My.Settings.Save()
    End Sub

    Private Sub バージョンAToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles バージョンAToolStripMenuItem.Click
        AboutMAir.Visible = True

    End Sub

    Private Sub 問い合わせQToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 問い合わせQToolStripMenuItem.Click
        ' Opens the contact page through the shell's default handler for the address.
        System.Diagnostics.Process.Start("http://www.contact.example/contact/contact.html")
    End Sub
End Class
