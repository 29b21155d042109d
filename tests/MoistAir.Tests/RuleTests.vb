Imports MoistAir

''' <summary>The checks, branches and error paths that the jobs rest on.</summary>
Public Class RuleTests

    ''' <summary>
    ''' The arguments are the dry bulb, wet bulb, relative humidity, absolute humidity and dew point
    ''' texts, then the expected message and result. Range and conflict errors leave the result at
    ''' OK. A parse error, or a lone value with no message, sets 入力データがありません.
    ''' </summary>
    <Theory>
    <InlineData("100", "20", "", "", "", "乾球温度は-40.0001～90.0001℃の範囲で入力してください", "OK")>
    <InlineData("20", "25", "", "", "", "湿球温度が乾球温度を超えています", "OK")>
    <InlineData("20", "", "", "", "25", "露点温度が乾球温度を超えています", "OK")>
    <InlineData("20", "", "101", "", "", "相対湿度は0～100の範囲で入力してください", "OK")>
    <InlineData("20", "", "", "1.1", "", "絶対湿度は0～1.015の範囲で入力してください", "OK")>
    <InlineData("", "", "", "0.01", "10", "絶対湿度と露点温度は独立でないために計算できません", "OK")>
    <InlineData("abc", "20", "", "", "", "乾球温度の入力に誤りがあります", "入力データがありません")>
    <InlineData("20", "", "", "", "", Nothing, "入力データがありません")>
    Public Sub CalMairRejectsBadInputWithItsMessage(ByVal db As String, ByVal wb As String, ByVal rh As String, ByVal x As String, ByVal dp As String, ByVal message As String, ByVal err As String)
        Ui.Run(Sub()
                   Ui.Start()
                   ' outData(2) stays Nothing in every case, so a rejected input writes no result.
                   Dim outData(10) As String
                   Dim result = "OK"
                   ' Answering closes each message box and collects its text, so a case that shows
                   ' no box gives an empty list.
                   Dim shown = Ui.Answering(Sub() calMair({db, wb, rh, x, dp, "", ""}, outData, "", "", result))
                   Assert.Equal(If(message Is Nothing, {}, {message}), shown)
                   Assert.Equal(err, result)
                   Assert.Null(outData(2))
               End Sub)
    End Sub

    <Fact>
    Public Sub IceIsMarkedAtOrBelowTheBoundariesAndWaterAboveThem()
        Ui.Run(Sub()
                   Dim main = Ui.Start()
                   Dim grid = main.DataGridView1
                   ' Row 0 (-5 ℃ at 60 %) gets a wet bulb of -6.6, below the 0 boundary. Row 1
                   ' puts the wet bulb exactly on the boundary at 0.
                   grid.Rows.Add("-5", "", "60")
                   grid.Rows.Add("2", "0")
                   Ui.Enter(grid, 0)
                   Ui.Enter(grid, 1)
                   Assert.Equal("-6.6", grid.Rows(0).Cells(1).Value)
                   ' Ice values are shown in italics, in both the wet bulb and the dew point
                   ' cells.
                   Assert.True(grid.Rows(0).Cells(1).Style.Font.Italic)
                   Assert.True(grid.Rows(0).Cells(4).Style.Font.Italic)
                   ' A wet bulb exactly at the boundary is ice.
                   Assert.True(grid.Rows(1).Cells(1).Style.Font.Italic)
                   main.計算条件ToolStripMenuItem.PerformClick()
                   ' Lowering the boundaries to -10 and -15 makes the same -5 / 60 % row water:
                   ' the wet bulb becomes -6.7 instead of -6.6 and loses its italics.
                   Forms.frmCcnd.txtTwbi.Text = "-10"
                   Forms.frmCcnd.txtTdpi.Text = "-15"
                   Forms.frmCcnd.btnCcnd.PerformClick()
                   grid.Rows.Add("-5", "", "60")
                   Ui.Enter(grid, 2)
                   Assert.Equal("-6.7", grid.Rows(2).Cells(1).Value)
                   Assert.False(grid.Rows(2).Cells(1).Style.Font.Italic)
                   Assert.False(grid.Rows(2).Cells(4).Style.Font.Italic)
               End Sub)
    End Sub

    <Fact>
    Public Sub KelvinTemperaturesAreReadAndShownInKelvin()
        Ui.Run(Sub()
                   Dim main = Ui.Start()
                   main.計算条件ToolStripMenuItem.PerformClick()
                   Forms.frmCcnd.rbtnTUnitK.Checked = True
                   Forms.frmCcnd.btnCcnd.PerformClick()
                   Dim grid = main.DataGridView1
                   ' 298.15 K and 293.15 K are 25 ℃ and 20 ℃. The humidity values match the
                   ' Celsius Sprung run (63.2, 0.0125), and the dew point shows as 290.7 K.
                   grid.Rows.Add("298.15", "293.15")
                   Ui.Enter(grid, 0)
                   Assert.Equal({"298.15", "293.15", "63.2", "0.0125", "290.7", "57.08", "1.028", "0.862"}, Ui.RowText(grid, 0))
                   ' With kelvin set, 30 is read as 30 K, and the message quotes the kelvin range.
                   Assert.Equal({"乾球温度は233.1499～363.1501Kの範囲で入力してください"},
                                Ui.Answering(Sub() calMair({"30", "20", "", "", "", "", ""}, New String(10) {}, "", "", "")))
               End Sub)
    End Sub

    ''' <summary>
    ''' The arguments are the fixed list index and value, the stepped list index, the minimum,
    ''' maximum and increment, and the single message expected. Index 0 is dry bulb, 2 relative
    ''' humidity, and 3 and 4 are absolute humidity and dew point. For the row limit, -40 to 90 by
    ''' 0.1 would give 1301 rows.
    ''' </summary>
    <Theory>
    <InlineData(2, "50", 2, "0", "30", "5", "変動物性と固定物性は異なったものを選択して下さい")>
    <InlineData(3, "0.01", 4, "0", "30", "5", "絶対湿度と露点温度は独立でないために計算できません")>
    <InlineData(2, "x", 0, "0", "30", "5", "固定物性の入力値に誤りがあります")>
    <InlineData(2, "50", 0, "0", "x", "5", "最大値の入力値に誤りがあります。")>
    <InlineData(2, "50", 0, "x", "30", "5", "最小値の入力値に誤りがあります")>
    <InlineData(2, "50", 0, "0", "30", "x", "増分の入力値に誤りがあります")>
    <InlineData(2, "50", 0, "0", "30", "0", "増分の入力値に誤りがあります")>
    <InlineData(2, "50", 0, "-40", "90", "0.1", "行数は最大500までです。")>
    <InlineData(2, "50", 0, "0", "100", "5", "最大値が計算可能範囲外です。乾球温度は-40.0001～90.0001℃の範囲です。")>
    <InlineData(2, "50", 0, "-50", "30", "5", "最小値が計算可能範囲外です。乾球温度は-40.0001～90.0001℃の範囲です。")>
    <InlineData(2, "120", 0, "0", "30", "5", "固定物性が計算可能範囲外です。相対湿度は0～100%の範囲です。")>
    Public Sub HumidityTableRejectsBadInputWithItsMessage(ByVal fixedIndex As Integer, ByVal fixedValue As String, ByVal steppedIndex As Integer, ByVal min As String, ByVal max As String, ByVal inc As String, ByVal message As String)
        Ui.Run(Sub()
                   Dim main = Ui.Start()
                   Dim tbl = Ui.FillTable(main, fixedIndex, fixedValue, steppedIndex, min, max, inc)
                   Assert.Equal({message}, Ui.Answering(Sub() tbl.btnCalTbl.PerformClick()))
                   ' Each rejection leaves only the grid's new row and mCal at 0, so nothing is
                   ' computed before the input is refused.
                   Assert.Equal(1, main.DataGridView1.RowCount)
                   Assert.Equal(0, mCal)
               End Sub)
    End Sub

    <Fact>
    Public Sub HumidityTableStepsDownFromALargerMinimumToASmallerMaximum()
        Ui.Run(Sub()
                   Dim main = Ui.Start()
                   ' A larger minimum, a smaller maximum and a negative step count downward: seven
                   ' rows from 30 to 0, with mCal at 1 afterwards.
                   Dim tbl = Ui.FillTable(main, 2, "50", 0, "30", "0", "-5")
                   tbl.btnCalTbl.PerformClick()
                   Dim grid = main.DataGridView1
                   Assert.Equal({"30", "25", "20", "15", "10", "5", "0"}, Enumerable.Range(0, 7).Select(Function(r) CStr(grid.Rows(r).Cells(0).Value)))
                   Assert.Equal(1, mCal)
               End Sub)
    End Sub

    <Fact>
    Public Sub PrintKeepsEachValueInItsColumnPastAnEmptyCell()
        Ui.Run(Sub()
                   Dim main = Ui.Start()
                   Dim grid = main.DataGridView1
                   grid.Rows.Add("25", "20")
                   Ui.Enter(grid, 0)
                   ' The green points of the fully filled row are recorded first, as the
                   ' reference.
                   Dim full = Ui.Pixels(Ui.PrintFirstPage(main), Color.Green)
                   ' The relative humidity is cleared; the row keeps its other values, green from column 3 on.
                   grid.Rows(0).Cells(2).Value = ""
                   Ui.Enter(grid, 0)
                   ' Every green point drawn after the cell is cleared must also be in the full
                   ' print. Values after the gap stay in their own columns instead of moving left.
                   Assert.Subset(full, Ui.Pixels(Ui.PrintFirstPage(main), Color.Green))
               End Sub)
    End Sub
End Class
