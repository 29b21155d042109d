''' <summary>
''' Applies this dialog's settings and switches the unit for two displayed temperatures. The apply
''' handler hides the table form around ccset and restores its two combo selections. The unit
''' handler converts stored Kelvin values for display.
''' </summary>
Public Class frmCcnd

    Private Sub btnCcnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCcnd.Click

        Dim sfVISIBLE As Integer
        Dim sVlist As Integer
        Dim sHlist As Integer

        ' A flag of 1 means frmTbl was visible, so it is shown again only in that case.
        sfVISIBLE = 0
        If frmTbl.Visible = True Then
            sfVISIBLE = 1
            frmTbl.Visible = False
        End If

        'コンボボックスの選択データを記憶
        sVlist = frmTbl.cmbVData.SelectedIndex
        sHlist = frmTbl.cmbHData.SelectedIndex

        ' The indices were saved before ccset and are written back after it, so the user's
        ' selections end up as they were.
        Call ccset()
        Me.Visible = False

        'コンボボックスの選択データをもとに戻す
        frmTbl.cmbVData.SelectedIndex = sVlist
        frmTbl.cmbHData.SelectedIndex = sHlist

        If sfVISIBLE = 1 Then
            frmTbl.Visible = True
        End If

    End Sub
    Private Sub rbtnTUnitC_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtnTUnitC.CheckedChanged

        Const TK As Double = 273.15

        If rbtnTUnitC.Checked = True Then
            sTUnit = "℃"
            ' The offset is subtracted for display, so a Tdpi of 263.15 shows as -10 in ℃ and as
            ' 263.15 in K.
            cTUnit = TK
        Else
            sTUnit = "K"
            cTUnit = 0
        End If
        lblWBi.Text = "湿球の凍結温度(" & sTUnit & ")"
        lblDPi.Text = "霜点になる温度(" & sTUnit & ")"

        txtTdpi.Text = Tdpi - cTUnit
        txtTwbi.Text = Twbi - cTUnit


        Exit Sub

    End Sub
End Class
