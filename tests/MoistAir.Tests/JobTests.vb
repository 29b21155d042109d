Imports System.Drawing.Printing
Imports MoistAir

''' <summary>One test for each job of the program, through its forms, menus and handlers.</summary>
Public Class JobTests

    ''' <summary>
    ''' Ui.Start drops every default form instance and clears tblData before showing the main
    ''' window, so this sees the stored defaults: the Sprung title and Celsius headers, with columns
    ''' 0, 4 and 7 standing for dry bulb, dew point and specific volume.
    ''' </summary>
    <Fact>
    Public Sub StartOpensTheMainWindowWithTheDefaultConditions()
        Ui.Run(Sub()
                   Dim main = Ui.Start()
                   ' The title and headers follow the stored conditions, so this check holds only
                   ' while SavedConditionsAreRestoredAtTheNextStart puts them back to ℃ and sprung
                   ' in its Finally block.
                   Assert.Equal("湿り空気(スプルングの式)", main.Text)
                   Assert.Equal("乾球温度[℃]", main.DataGridView1.Columns(0).HeaderText)
                   Assert.Equal("露点温度[℃]", main.DataGridView1.Columns(4).HeaderText)
                   Assert.Equal("比容積[m^3/kg(DA)]", main.DataGridView1.Columns(7).HeaderText)
               End Sub)
    End Sub

    ''' <summary>
    ''' Follows the path a user takes: in the conditions dialog, pick the wet bulb that titles the
    ''' window 断熱飽和温度, type a dry and a wet bulb, then leave the row and come back so RowEnter fills
    ''' in the other six columns.
    ''' </summary>
    <Fact>
    Public Sub TypedRowIsFilledInAndAnEditedRowIsRecalculated()
        Ui.Run(Sub()
                   Dim main = Ui.Start()
                   main.計算条件ToolStripMenuItem.PerformClick()
                   Forms.frmCcnd.rbtnTWB.Checked = True
                   Forms.frmCcnd.btnCcnd.PerformClick()
                   Dim grid = main.DataGridView1
                   grid.Rows.Add("25", "20")
                   Ui.Enter(grid, 0)
                   ' The expected strings show how the grid rounds its values: relative humidity
                   ' to one decimal, absolute humidity to three significant figures and enthalpy
                   ' to two decimals. The same 25/20 input gives 63.2 under Sprung in the CSV test
                   ' below.
                   Assert.Equal({"25", "20", "63.5", "0.0126", "17.6", "57.22", "1.028", "0.862"}, Ui.RowText(grid, 0))
                   ' A cell the program fills in on entry is expected in blue, unlike the green of
                   ' values the humidity table computes.
                   Assert.Equal(Color.Blue, grid.Rows(0).Cells(2).Style.ForeColor)
                   ' A new relative humidity is paired with the dry bulb; the wet bulb is worked out again.
                   grid.Rows(0).Cells(2).Value = "50"
                   Ui.Enter(grid, 0)
                   ' Every dependent value moves with the new humidity, not just the wet bulb.
                   ' Absolute humidity drops from 0.0126 to 0.00988 and the dew point from 17.6 to
                   ' 13.9, so the whole row was computed again.
                   Assert.Equal({"25", "17.9", "50", "0.00988", "13.9", "50.29", "1.023", "0.858"}, Ui.RowText(grid, 0))
               End Sub)
    End Sub

    ''' <summary>
    ''' The fixed quantity is list index 2 (relative humidity) at 50. The stepped quantity is index
    ''' 0 (dry bulb), from 0 to 30 in steps of 5, which gives (30 - 0) / 5 + 1 = 7 rows.
    ''' </summary>
    <Fact>
    Public Sub HumidityTableFillsOneRowAStepAndAppends()
        Ui.Run(Sub()
                   Dim main = Ui.Start()
                   Dim tbl = Ui.FillTable(main, 2, "50", 0, "0", "30", "5")
                   tbl.btnCalTbl.PerformClick()
                   Dim grid = main.DataGridView1
                   ' The seven computed rows plus the grid's empty new row make eight.
                   Assert.Equal(8, grid.RowCount)
                   Assert.Equal({"0", "5", "10", "15", "20", "25", "30"}, Enumerable.Range(0, 7).Select(Function(r) CStr(grid.Rows(r).Cells(0).Value)))
                   Assert.Equal("50", grid.Rows(6).Cells(2).Value)
                   ' Values the table computes are expected in green, checked here on the wet bulb
                   ' of the last row.
                   Assert.Equal(Color.Green, grid.Rows(6).Cells(1).Style.ForeColor)
                   ' tblData keeps the results alongside the grid, so its row 6, column 0 holds
                   ' the last step, 30.
                   Assert.Equal("30", tblData(6, 0))
                   ' With chkAdd ticked, a second run is appended instead of replacing the first.
                   ' Row 0 still starts at 0, the last filled row (just above the new row) ends at
                   ' 30, and there are more than 14 rows, so both runs of seven are present.
                   tbl.chkAdd.Checked = True
                   tbl.btnCalTbl.PerformClick()
                   Assert.Equal("0", grid.Rows(0).Cells(0).Value)
                   Assert.Equal("30", grid.Rows(grid.NewRowIndex - 1).Cells(0).Value)
                   Assert.True(grid.RowCount > 14)
                   ' btntblend is expected to hide the table form; only its visibility is checked.
                   tbl.btntblend.PerformClick()
                   Assert.False(tbl.Visible)
               End Sub)
    End Sub

    ''' <summary>
    ''' Ticking kelvin converts the two ice-boundary texts at once, before OK is pressed, so 0 ℃
    ''' shows as 273.15.
    ''' </summary>
    <Fact>
    Public Sub ConditionsChangeHeadersTitleAndListsAndConvertTheBoundaries()
        Ui.Run(Sub()
                   Dim main = Ui.Start()
                   main.計算条件ToolStripMenuItem.PerformClick()
                   Dim ccnd = Forms.frmCcnd
                   ccnd.rbtnTUnitK.Checked = True
                   Assert.Equal("273.15", ccnd.txtTwbi.Text)
                   Assert.Equal("273.15", ccnd.txtTdpi.Text)
                   ccnd.rbtnTWB.Checked = True
                   ' OK hides the dialog and carries the unit and wet-bulb choice into the main
                   ' title, the grid headers and both lists of the humidity table form.
                   ccnd.btnCcnd.PerformClick()
                   Assert.False(ccnd.Visible)
                   Assert.Equal("湿り空気(断熱飽和温度)", main.Text)
                   Assert.Equal("湿球温度[K]", main.DataGridView1.Columns(1).HeaderText)
                   Assert.Equal("露点温度[K]", Forms.frmTbl.cmbVData.Items(4))
                   Assert.Equal("乾球温度[K]", Forms.frmTbl.cmbHData.Items(0))
                   ' The hidden dialog still reacts: unticking kelvin turns 273.15 back into 0.
                   ccnd.rbtnTUnitC.Checked = True
                   Assert.Equal("0", ccnd.txtTwbi.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub SavedConditionsAreRestoredAtTheNextStart()
        Ui.Run(Sub()
                   Dim main = Ui.Start()
                   Try
                       main.計算条件ToolStripMenuItem.PerformClick()
                       Dim ccnd = Forms.frmCcnd
                       ccnd.rbtnTUnitK.Checked = True
                       ccnd.rbtnTWB.Checked = True
                       ccnd.txtTwbi.Text = "273.15"
                       ccnd.txtTdpi.Text = "272.15"
                       ccnd.btnCcnd.PerformClick()
                       ' Saving has to come before Reload. Reload throws away the values held in
                       ' memory, so without the save the next start would read the earlier stored
                       ' conditions.
                       main.計算条件の保存ToolStripMenuItem.PerformClick()
                       ' The next start reads what was stored, not what is held in memory.
                       MoistAir.My.Settings.Reload()
                       ' Start replaces the default instances, so the new main window and
                       ' conditions dialog set themselves up from the reloaded settings, as at
                       ' program start.
                       main = Ui.Start()
                       ccnd = Forms.frmCcnd
                       Assert.Equal("湿り空気(断熱飽和温度)", main.Text)
                       Assert.Equal("乾球温度[K]", main.DataGridView1.Columns(0).HeaderText)
                       Assert.True(ccnd.rbtnTUnitK.Checked)
                       Assert.True(ccnd.rbtnTWB.Checked)
                       ' The boundaries come back as the kelvin texts that were stored, 273.15 and
                       ' 272.15.
                       Assert.Equal("273.15", ccnd.txtTwbi.Text)
                       Assert.Equal("272.15", ccnd.txtTdpi.Text)
                   Finally
                       ' Restores the values that StartOpensTheMainWindowWithTheDefaultConditions
                       ' and the Celsius tests depend on, then saves them so the next run reads
                       ' them too.
                       MoistAir.My.Settings._Tunit = "℃"
                       MoistAir.My.Settings._WB = "sprung"
                       MoistAir.My.Settings._Twbi = "0"
                       MoistAir.My.Settings._Tdpi = "0"
                       MoistAir.My.Settings.Save()
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub ResultsAreSavedAsQuotedShiftJisCsv()
        Ui.Run(Sub()
                   Dim main = Ui.Start()
                   ' Rows 0 and 2 are computed and row 1 stays blank, so the file is checked with
                   ' a gap between two results.
                   main.DataGridView1.Rows.Add("25", "20")
                   Ui.Enter(main.DataGridView1, 0)
                   ' A blank row, as 既存の表に追加 leaves one, is written as empty fields.
                   main.DataGridView1.Rows.Add()
                   main.DataGridView1.Rows.Add("25", "20")
                   Ui.Enter(main.DataGridView1, 2)
                   ' A fresh GUID file name in the temp folder cannot clash with an earlier run.
                   ' Setting the dialog's folder and name means accepting the dialog saves exactly
                   ' there.
                   Dim name = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid.ToString & ".csv")
                   main.SaveFileDialog1.InitialDirectory = IO.Path.GetTempPath()
                   main.SaveFileDialog1.FileName = IO.Path.GetFileName(name)
                   ' Answering presses the save dialog's accept button after a timer tick, so the
                   ' save completes with no user.
                   Ui.Answering(Sub() main.名前を付けて保存ToolStripMenuItem.PerformClick())
                   ' Every field, numbers included, is wrapped in double quotes, and each line
                   ' ends in CRLF.
                   Dim row = """25"",""20"",""63.2"",""0.0125"",""17.5"",""57.08"",""1.028"",""0.862""" & vbCrLf
                   Dim expected = """乾球温度[℃]"",""湿球温度[℃]"",""相対湿度[%]"",""絶対湿度[kg/kg(DA]"",""露点温度[℃]"",""比エンタルピ[kJ/kg(DA)]"",""比熱[kJ/kg(DA)K]"",""比容積[m^3/kg(DA)]""" & vbCrLf &
                                  row & """"","""","""","""","""","""","""",""""" & vbCrLf & row
                   ' The bytes are compared under code page 932, so the Shift JIS encoding of the
                   ' Japanese header is checked as well as the text.
                   Assert.Equal(Text.Encoding.GetEncoding(932).GetBytes(expected), IO.File.ReadAllBytes(name))
                   IO.File.Delete(name)
               End Sub)
    End Sub

    ''' <summary>
    ''' Stepping the dry bulb from -29 to 30 by 1 gives 60 computed rows. Two preview pages are
    ''' expected: green table values drawn on the first and none on the second.
    ''' </summary>
    <Fact>
    Public Sub PrintDrawsSixtyRowsAPageInTheirColours()
        Ui.Run(Sub()
                   Dim main = Ui.Start()
                   Dim tbl = Ui.FillTable(main, 2, "50", 0, "-29", "30", "1")
                   tbl.btnCalTbl.PerformClick()
                   ' The print dialog is answered with OK; the pages are kept instead of sent to the printer.
                   Dim preview As New PreviewPrintController
                   main.PrintDocument1.PrintController = preview
                   Ui.Answering(Sub() main.印刷ToolStripMenuItem.PerformClick())
                   ' GetPreviewPageInfo returns one entry per page drawn, each with an image that
                   ' can be cast to Bitmap for pixel checks.
                   Dim pages = preview.GetPreviewPageInfo()
                   Assert.Equal(2, pages.Length)
                   Assert.NotEmpty(Ui.Pixels(CType(pages(0).Image, Bitmap), Color.Green))
                   Assert.Empty(Ui.Pixels(CType(pages(1).Image, Bitmap), Color.Green))
               End Sub)
    End Sub

    <Fact>
    Public Sub CopyPutsTheSelectedCellsOnTheClipboardWithoutAndWithHeaders()
        Ui.Run(Sub()
                   Dim main = Ui.Start()
                   main.DataGridView1.Rows.Add("25", "20")
                   Ui.Enter(main.DataGridView1, 0)
                   ' Cells 0 and 2 are selected and column 1 is left out. ClipboardLines drops
                   ' empty tab-separated fields, so the copy reads "25 63.2" however the gap is
                   ' written.
                   main.DataGridView1.Rows(0).Cells(0).Selected = True
                   main.DataGridView1.Rows(0).Cells(2).Selected = True
                   main.コピーCToolStripMenuItem.PerformClick()
                   Assert.Equal({"25 63.2"}, Ui.ClipboardLines())
                   ' The header copy puts a line of headers first, running from the dry bulb to
                   ' the relative humidity, which is the span of the selected columns.
                   main.コピーヘッダ有HToolStripMenuItem.PerformClick()
                   Dim lines = Ui.ClipboardLines()
                   Assert.StartsWith("乾球温度[℃]", lines(0))
                   Assert.EndsWith("相対湿度[%]", lines(0))
                   Assert.Equal("25 63.2", lines(1))
               End Sub)
    End Sub

    <Fact>
    Public Sub CutRemovesTheSelectedRowsAndKeepsTheStoredResultsAligned()
        Ui.Run(Sub()
                   Dim main = Ui.Start()
                   Dim grid = main.DataGridView1
                   ' Three rows at dry bulb 0, 10 and 20, each at 50 % relative humidity, are
                   ' entered in turn so that each gets its own row of stored results.
                   For Each db In {"0", "10", "20"}
                       grid.Rows.Add(db, "", "50")
                   Next
                   For r = 0 To 2
                       Ui.Enter(grid, r)
                   Next
                   grid.CurrentCell = grid.Rows(1).Cells(0)
                   ' Cutting row 1 removes the 10 row and moves 20 up. The results in tblData must
                   ' shift with it, so row 1's text is compared with tblData(1, 0..7). The count
                   ' of 3 is two rows plus the new row.
                   grid.Rows(1).Selected = True
                   main.切り取りToolStripMenuItem.PerformClick()
                   Assert.Equal(3, grid.RowCount)
                   Assert.Equal("20", grid.Rows(1).Cells(0).Value)
                   Assert.Equal(Ui.RowText(grid, 1), Enumerable.Range(0, 8).Select(Function(c) tblData(1, c)))
                   ' Every row, the new row too, selected by its header while the current cell stays in row 0.
                   grid.CurrentCell = grid.Rows(0).Cells(0)
                   For Each r As DataGridViewRow In grid.Rows
                       r.Selected = True
                   Next
                   main.切り取りToolStripMenuItem.PerformClick()
                   ' Only the grid's new row remains, so RowCount is one.
                   Assert.Equal(1, grid.RowCount)
               End Sub)
    End Sub

    <Fact>
    Public Sub SelectAllSelectsEveryCellAndDeleteAllEmptiesTheGridAndResults()
        Ui.Run(Sub()
                   Dim main = Ui.Start()
                   Dim grid = main.DataGridView1
                   grid.Rows.Add("25", "20")
                   Ui.Enter(grid, 0)
                   main.すべて選択ToolStripMenuItem.PerformClick()
                   ' The new row's cells are counted as selected too, so the count equals rows
                   ' times columns.
                   Assert.Equal(grid.RowCount * grid.ColumnCount, grid.SelectedCells.Count)
                   main.すべて削除DToolStripMenuItem.PerformClick()
                   Assert.Equal(1, grid.RowCount)
                   ' すべて削除 is expected to empty the stored results as well, checked through row
                   ' 0's relative humidity.
                   Assert.Equal("", tblData(0, 2))
               End Sub)
    End Sub

    <Fact>
    Public Sub VersionBoxShowsTheProgramsVersionAndClosesWithOk()
        Ui.Run(Sub()
                   Dim main = Ui.Start()
                   main.バージョンAToolStripMenuItem.PerformClick()
                   Dim about = Forms.AboutMAir
                   Assert.True(about.Visible)
                   Assert.Equal("MoistAir", about.lblTitle.Text)
                   ' The title is compared with a fixed text and the version with the program
                   ' assembly's own version, so this holds for whatever version is built.
                   Assert.Equal("バージョン " & GetType(frmMair).Assembly.GetName.Version.ToString, about.lblVersion.Text)
                   about.btnOK.PerformClick()
                   ' Closing a shown form disposes it. My.Forms makes a new default instance when
                   ' a disposed one is used, so the box opens again on the next click.
                   Assert.True(about.IsDisposed)
                   main.バージョンAToolStripMenuItem.PerformClick()
                   Assert.True(Forms.AboutMAir.Visible)
               End Sub)
    End Sub

    ''' <summary>
    ''' Runs once in each mode: Sprung when True, the 断熱飽和温度 wet bulb when False.
    ''' </summary>
    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub WetBulbAndEnthalpyWithAnIceWetBulbGiveBackThePointTheyCameFrom(ByVal sprung As Boolean)
        Ui.Run(Sub()
                   Ui.Start().計算条件ToolStripMenuItem.PerformClick()
                   Forms.frmCcnd.rbtnSprung.Checked = sprung
                   Forms.frmCcnd.rbtnTWB.Checked = Not sprung
                   Forms.frmCcnd.btnCcnd.PerformClick()
                   ' -5 ℃ (268.15 K) at 60 % lies below the stored 0 ℃ boundary, so the first call
                   ' is expected to mark the wet bulb as ice.
                   Dim DBK = 268.15, WBK = -999.0, RH = 60.0, X = -999.0, DPK = -999.0, HA = -999.0, Cp = 0.0, Va = 0.0
                   Dim mWB = "", mDP = ""
                   subMAir("DBRH", DBK, WBK, RH, X, DPK, HA, Cp, Va, mWB, mDP)
                   Assert.Equal("ice", mWB)
                   Dim DBK2 = -999.0, RH2 = -999.0, X2 = -999.0, DPK2 = -999.0
                   ' The wet bulb and enthalpy from the DBRH call go back in as the WBHA pair.
                   ' This must give back the dry bulb within 0.05, relative humidity within 0.5,
                   ' absolute humidity within 0.00001 and dew point within 0.05.
                   subMAir("WBHA", DBK2, WBK, RH2, X2, DPK2, HA, Cp, Va, mWB, mDP)
                   Assert.Equal(DBK, DBK2, 0.05)
                   Assert.Equal(RH, RH2, 0.5)
                   Assert.Equal(X, X2, 0.00001)
                   Assert.Equal(DPK, DPK2, 0.05)
               End Sub)
    End Sub

    <Fact>
    Public Sub CalculatorsSelectableFunctionsAgreeWithTheFixedOnesForWaterAndIce()
        ' clsMAir is used directly, without forms. Each selectable function, given mode 0 or 1 and
        ' "water" or "ice", must agree with the fixed function of that kind to 9 or 6 decimal
        ' places.
        Dim c As New clsMAir
        ' Water: wet bulb 20 °C, dry bulb 25 °C.
        Dim db = 298.15, wb = 293.15
        ' x, h and rh come from the mode-0 function and xs, hs and rhs from the mode-1 function,
        ' so each mode is checked on inputs that fit it.
        Dim x = c.FXa_DBWBtw(db, wb), h = c.FH_DBXA(db, x), rh = c.FRH_TX(db, x)
        Dim xs = c.FXa_DBWBsw(db, wb), hs = c.FH_DBXA(db, xs), rhs = c.FRH_TX(db, xs)
        Assert.Equal(x, c.FXa_DBWB(db, wb, 0, "water"), 9)
        Assert.Equal(xs, c.FXa_DBWB(db, wb, 1, "water"), 9)
        Assert.Equal(c.FWBtw_DBXa(db, x), c.FWB_DBXa(db, x, 0, "water"), 6)
        Assert.Equal(c.FWBsw_DBXa(db, xs), c.FWB_DBXa(db, xs, 1, "water"), 6)
        Assert.Equal(c.FDB_WBtwXa(wb, x), c.FDB_WBX(wb, x, 0, "water"), 6)
        Assert.Equal(c.FDB_WBswXa(wb, xs), c.FDB_WBX(wb, xs, 1, "water"), 6)
        Assert.Equal(c.FDB_WBtwHA(wb, h), c.FDB_WBHA(wb, h, 0, "water"), 6)
        Assert.Equal(c.FDB_WBswHA(wb, hs), c.FDB_WBHA(wb, hs, 1, "water"), 6)
        Assert.Equal(c.FDB_WBtwRH(wb, rh), c.FDB_WBRH(wb, rh, 0, "water"), 6)
        Assert.Equal(c.FDB_WBswRH(wb, rhs), c.FDB_WBRH(wb, rhs, 1, "water"), 6)
        ' Ice: wet bulb -6.929 °C, dry bulb -5 °C.
        db = 268.15
        ' 266.221 K is 266.221 - 273.15 = -6.929 ℃, below 0 ℃, so the ice forms apply.
        wb = 266.221
        x = c.FXa_DBWBti(db, wb) : h = c.FH_DBXA(db, x) : rh = c.FRH_TX(db, x)
        xs = c.FXa_DBWBsi(db, wb) : hs = c.FH_DBXA(db, xs) : rhs = c.FRH_TX(db, xs)
        Assert.Equal(x, c.FXa_DBWB(db, wb, 0, "ice"), 9)
        Assert.Equal(xs, c.FXa_DBWB(db, wb, 1, "ice"), 9)
        Assert.Equal(c.FWBti_DBXa(db, x), c.FWB_DBXa(db, x, 0, "ice"), 6)
        Assert.Equal(c.FWBsi_DBXa(db, xs), c.FWB_DBXa(db, xs, 1, "ice"), 6)
        Assert.Equal(c.FDB_WBtiXa(wb, x), c.FDB_WBX(wb, x, 0, "ice"), 6)
        Assert.Equal(c.FDB_WBsiXa(wb, xs), c.FDB_WBX(wb, xs, 1, "ice"), 6)
        Assert.Equal(c.FDB_WBtiHA(wb, h), c.FDB_WBHA(wb, h, 0, "ice"), 6)
        Assert.Equal(c.FDB_WBsiHA(wb, hs), c.FDB_WBHA(wb, hs, 1, "ice"), 6)
        Assert.Equal(c.FDB_WBtiRH(wb, rh), c.FDB_WBRH(wb, rh, 0, "ice"), 6)
        Assert.Equal(c.FDB_WBsiRH(wb, rhs), c.FDB_WBRH(wb, rhs, 1, "ice"), 6)
    End Sub
End Class
