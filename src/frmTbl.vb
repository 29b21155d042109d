''' <summary>
''' Builds a table of psychrometric properties in frmMair's grid by holding one property fixed and
''' stepping another from a minimum to a maximum. The messages name the six combo indexes: dry-bulb
''' temperature, wet-bulb temperature, relative humidity, absolute humidity, dew point and specific
''' enthalpy. The click handler first validates the two combo choices, parses the four text boxes
''' and checks every value against module-level bounds, all before touching the grid. It then
''' reserves grid rows and calls calMair once per step. Each result is copied into the shared
''' tblData array and into the grid cells, with styling that tells given values from computed ones.
''' </summary>
Public Class frmTbl

    Private Sub btnCalTbl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCalTbl.Click
        Dim msg As String
        Dim fixedValue, XV As Double
        Dim inDATA(10) As String
        Dim ix As Integer
        Dim outMsg, mWB, mDP As String
        Dim i, j, k, l, count As Integer
        Dim outDATA(10) As String

        ' mCal is cleared first so that every early Exit Sub below leaves it at 0; only a run that
        ' reaches the end of the loop sets it to 1.
        mCal = 0
        ' i is the fixed property and j the varied one; each index also selects the inDATA slot
        ' its value is written to.
        i = cmbHData.SelectedIndex
        j = cmbVData.SelectedIndex

        If i = j Then
            msg = "変動物性と固定物性は異なったものを選択して下さい"
            MessageBox.Show(msg, "入力エラー")
            Exit Sub
        ElseIf (i = 3 And j = 4) Or (i = 4 And j = 3) Then
            msg = "絶対湿度と露点温度は独立でないために計算できません"
            MessageBox.Show(msg, "入力エラー")
            Exit Sub
        End If

        ' Slots 0 to 6 become empty strings, so any property the user did not give is blank when
        ' calMair reads it.
        For ix = 0 To 6
            inDATA(ix) = ""
        Next

        Try
            ' CDbl parses using the current culture, and any parse failure stops the handler with
            ' a message before anything else is checked.
            fixedValue = CDbl(txtHData.Text)
        Catch ex As Exception
            msg = "固定物性の入力値に誤りがあります"
            MessageBox.Show(msg, "入力エラー")
            Exit Sub
        End Try

        Dim maxX, minX, DX As Double
        Try
            maxX = CDbl(txtVmax.Text)
        Catch ex As Exception
            msg = "最大値の入力値に誤りがあります。"
            MessageBox.Show(msg, "入力エラー")
            Exit Sub
        End Try

        Try
            minX = CDbl(txtVmin.Text)
        Catch ex As Exception
            msg = "最小値の入力値に誤りがあります"
            MessageBox.Show(msg, "入力エラー")
            Exit Sub
        End Try

        Try
            DX = CDbl(txtVinc.Text)
            ' A negative step is accepted and reduced to its magnitude.
            DX = Math.Abs(DX)
        Catch ex As Exception
            msg = "増分の入力値に誤りがあります"
            MessageBox.Show(msg, "入力エラー")
            Exit Sub
        End Try
        ' A step of zero never reaches the maximum.
        If DX = 0 Then
            msg = "増分の入力値に誤りがあります"
            MessageBox.Show(msg, "入力エラー")
            Exit Sub
        End If

        'VDataのチェック
        Select Case j
            Case 0
                ' Temperatures are compared after adding cTUnit to the entered value, and the
                ' message shows the bounds with cTUnit subtracted again and sTUnit appended. Both
                ' ends of the range must lie inside.
                If maxX + cTUnit > DBKmax Or maxX + cTUnit < DBKmin Then
                    msg = "最大値が計算可能範囲外です。乾球温度は" & DBKmin - cTUnit & "～" & DBKmax - cTUnit & sTUnit & "の範囲です。"
                    MessageBox.Show(msg, "入力エラー")
                    Exit Sub
                ElseIf minX + cTUnit > DBKmax Or minX + cTUnit < DBKmin Then
                    msg = "最小値が計算可能範囲外です。乾球温度は" & DBKmin - cTUnit & "～" & DBKmax - cTUnit & sTUnit & "の範囲です。"
                    MessageBox.Show(msg, "入力エラー")
                    Exit Sub
                End If
            Case 1
                If maxX + cTUnit > WBKmax Or maxX + cTUnit < WBKmin Then
                    msg = "最大値が計算可能範囲外です。湿球温度は" & WBKmin - cTUnit & "～" & WBKmax - cTUnit & sTUnit & "の範囲です。"
                    MessageBox.Show(msg, "入力エラー")
                    Exit Sub
                ElseIf minX + cTUnit > WBKmax Or minX + cTUnit < WBKmin Then
                    msg = "最小値が計算可能範囲外です。湿球温度は" & WBKmin - cTUnit & "～" & WBKmax - cTUnit & sTUnit & "の範囲です。"
                    MessageBox.Show(msg, "入力エラー")
                    Exit Sub
                End If
            Case 2
                ' Relative humidity, absolute humidity and enthalpy are compared as entered, with
                ' no cTUnit offset.
                If maxX > RHmax Or maxX < RHmin Then
                    msg = "最大値が計算可能範囲外です。相対湿度は" & RHmin & "～" & RHmax & "%の範囲です。"
                    MessageBox.Show(msg, "入力エラー")
                    Exit Sub
                ElseIf minX > RHmax Or minX < RHmin Then
                    msg = "最小値が計算可能範囲外です。相対湿度は" & RHmin & "～" & RHmax & "%の範囲です。"
                    MessageBox.Show(msg, "入力エラー")
                    Exit Sub
                End If
            Case 3
                If maxX > Xmax Or maxX < Xmin Then
                    msg = "最大値が計算可能範囲外です。絶対湿度は" & Xmin & "～" & Xmax & "%の範囲です。"
                    MessageBox.Show(msg, "入力エラー")
                    Exit Sub
                ElseIf minX > Xmax Or minX < Xmin Then
                    msg = "最小値が計算可能範囲外です。絶対湿度は" & Xmin & "～" & Xmax & "%の範囲です。"
                    MessageBox.Show(msg, "入力エラー")
                    Exit Sub
                End If
            Case 4
                If maxX + cTUnit > DPKmax Or maxX + cTUnit < DPKmin Then
                    msg = "最大値が計算可能範囲外です。露点温度は" & DPKmin - cTUnit & "～" & DPKmax - cTUnit & sTUnit & "の範囲です。"
                    MessageBox.Show(msg, "入力エラー")
                    Exit Sub
                ElseIf minX + cTUnit > DPKmax Or minX + cTUnit < DPKmin Then
                    msg = "最小値が計算可能範囲外です。露点温度は" & DPKmin - cTUnit & "～" & DPKmax - cTUnit & sTUnit & "の範囲です。"
                    MessageBox.Show(msg, "入力エラー")
                    Exit Sub
                End If

            Case 5
                If maxX > HAmax Or maxX < HAmin Then
                    msg = "最大値が計算可能範囲外です。比エンタルピは" & HAmin & "～" & HAmax & "の範囲です。"
                    MessageBox.Show(msg, "入力エラー")
                    Exit Sub
                ElseIf minX > HAmax Or minX < HAmin Then
                    msg = "最小値が計算可能範囲外です。比エンタルピは" & HAmin & "～" & HAmax & "の範囲です。"
                    MessageBox.Show(msg, "入力エラー")
                    Exit Sub
                End If
        End Select

        '固定物性
        Select Case i
            ' The fixed value gets the same range checks as the varied ends, chosen by i instead
            ' of j.
            Case 0
                If fixedValue + cTUnit > DBKmax Or fixedValue + cTUnit < DBKmin Then
                    msg = "固定物性が計算可能範囲外です。乾球温度は" & DBKmin - cTUnit & "～" & DBKmax - cTUnit & sTUnit & "の範囲です。"
                    MessageBox.Show(msg, "入力エラー")
                    Exit Sub
                End If
            Case 1
                If fixedValue + cTUnit > WBKmax Or fixedValue + cTUnit < WBKmin Then
                    msg = "固定物性が計算可能範囲外です。湿球温度は" & WBKmin - cTUnit & "～" & WBKmax - cTUnit & sTUnit & "の範囲です。"
                    MessageBox.Show(msg, "入力エラー")
                    Exit Sub
                End If
            Case 2
                If fixedValue > RHmax Or fixedValue < RHmin Then
                    msg = "固定物性が計算可能範囲外です。相対湿度は" & RHmin & "～" & RHmax & "%の範囲です。"
                    MessageBox.Show(msg, "入力エラー")
                    Exit Sub
                End If
            Case 3
                If fixedValue > Xmax Or fixedValue < Xmin Then
                    msg = "固定物性が計算可能範囲外です。絶対湿度は" & Xmin & "～" & Xmax & "%の範囲です。"
                    MessageBox.Show(msg, "入力エラー")
                    Exit Sub
                End If
            Case 4
                If fixedValue + cTUnit > DPKmax Or fixedValue + cTUnit < DPKmin Then
                    msg = "固定物性が計算可能範囲外です。露点温度は" & DPKmin - cTUnit & "～" & DPKmax - cTUnit & sTUnit & "の範囲です。"
                    MessageBox.Show(msg, "入力エラー")
                    Exit Sub
                End If
            Case 5
                If fixedValue > HAmax Or fixedValue < HAmin Then
                    msg = "固定物性が計算可能範囲外です。比エンタルピは" & HAmin & "～" & HAmax & "の範囲です。"
                    MessageBox.Show(msg, "入力エラー")
                    Exit Sub
                End If
        End Select


        ' This is the number of points in the range, rounded to the nearest integer by CInt. For
        ' example, 0 to 30 by 5 gives 30/5+1 = 7, and 0 to 10 by 3 gives 4.33, which rounds to 4.
        count = CInt(Math.Abs(maxX - minX) / DX + 1)
        l = frmMair.DataGridView1.Rows.Count
        ' tblData holds rows 0 to 500, and the table is written from row l when appended.
        If count + If(chkAdd.Checked, l, 0) > 500 Then
            msg = "行数は最大500までです。"
            MessageBox.Show(msg, "入力エラー")
            Exit Sub
        End If

        If chkAdd.Checked = True Then
            ' When appending, writing starts at the current row count, so existing rows are kept.
            k = l
        Else
            frmMair.DataGridView1.Rows.Clear()
            k = 0
            ' After clearing, l is set to 1 rather than read back from the grid.
            l = 1
        End If

        ' With a fresh table and count 7, l runs from 1 to 7 and adds seven rows. When appending
        ' to a 10-row grid with count 7, l runs from 10 to 17 and adds eight.
        Do While (k + count >= l)
            frmMair.DataGridView1.Rows.Add()
            l = l + 1
        Loop

        ' The fixed property is written once. Only inDATA(j) changes per row, and all other entries
        ' stay empty so calMair computes them.
        inDATA(i) = CStr(fixedValue)
        ' XV starts at minX even when minX is larger than maxX; the stepping below then walks
        ' downward.
        XV = minX
        mWB = ""
        mDP = ""
        Do
            inDATA(j) = CStr(XV)
            outMsg = "OK"

            ' outMsg is preset to OK, and a row is written only if it is still OK after the call.
            Call calMair(inDATA, outDATA, mWB, mDP, outMsg)
            If outMsg = "OK" Then
                ' Eight output columns, 0 to 7, are copied, one more than the seven input slots
                ' that were cleared.
                For ix = 0 To 7
                    tblData(k, ix) = outDATA(ix)

                    ' Italic marks column 1 when mWB is "ice" and column 4 when mDP is
                    ' "ice".
                    If (ix = 1 And mWB = "ice") Or (ix = 4 And mDP = "ice") Then
                        frmMair.DataGridView1.Rows(k).Cells(ix).Style.Font =
                               New System.Drawing.Font("MS UI Gothic", 9, FontStyle.Italic)
                    Else
                        frmMair.DataGridView1.Rows(k).Cells(ix).Style.Font =
                               New System.Drawing.Font("MS UI Gothic", 9, FontStyle.Regular)
                    End If

                    ' An empty inDATA entry marks a value calMair computed rather than one the user
                    ' gave, and it is colored. inDATA(7) is never set, and VB treats Nothing = "" as
                    ' true, so column 7 always counts as computed.
                    If inDATA(ix) = "" Then
                        ' Computed cells are blue when mXa is 0 and green otherwise. Given values
                        ' are always black.
                        If mXa = 0 Then
                            frmMair.DataGridView1.Rows(k).Cells(ix).Style.ForeColor = Color.Blue
                        Else
                            frmMair.DataGridView1.Rows(k).Cells(ix).Style.ForeColor = Color.Green
                        End If
                        frmMair.DataGridView1.Rows(k).Cells(ix).Value = outDATA(ix)
                    Else
                        frmMair.DataGridView1.Rows(k).Cells(ix).Style.ForeColor = Color.Black
                        frmMair.DataGridView1.Rows(k).Cells(ix).Value = outDATA(ix)
                    End If
                Next
            End If
            ' k advances even when calMair rejects a point. That grid row is then left unwritten,
            ' and later rows keep their place in the step sequence.
            k = k + 1
            ' Direction comes from max against min, not from the step sign. Stepping stops before
            ' passing maxX, so the last row can fall short of it; a millionth of the step allows for
            ' rounding in the sum, so 0 to 0.3 by 0.1 still reaches 0.3. When max equals min,
            ' exactly one row is produced.
            If maxX > minX Then
                If XV + DX > maxX + DX / 1000000 Then
                    Exit Do
                Else
                    XV = XV + DX
                End If
            Else
                ' The descending branch mirrors the ascending one. For example, 30 to 0 by 5
                ' yields 30, 25, …, 0 and stops when 0−5 falls below 0 minus the tolerance.
                If XV - DX < maxX - DX / 1000000 Then
                    Exit Do
                Else
                    XV = XV - DX
                End If
            End If
        Loop
        ' This is reached only when every validation passed and the stepping loop ran to its end.
        mCal = 1
    End Sub

    Private Sub btntblend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btntblend.Click
        ' The form is hidden rather than closed, so its inputs remain set when it is shown again.
        Me.Visible = False
    End Sub
End Class
