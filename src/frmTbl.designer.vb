<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTbl
    Inherits System.Windows.Forms.Form

    'Form はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnCalTbl = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtHData = New System.Windows.Forms.TextBox()
        Me.cmbHData = New System.Windows.Forms.ComboBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblMin = New System.Windows.Forms.Label()
        Me.txtVinc = New System.Windows.Forms.TextBox()
        Me.txtVmax = New System.Windows.Forms.TextBox()
        Me.txtVmin = New System.Windows.Forms.TextBox()
        Me.cmbVData = New System.Windows.Forms.ComboBox()
        Me.chkAdd = New System.Windows.Forms.CheckBox()
        Me.btntblend = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCalTbl
        '
        Me.btnCalTbl.Location = New System.Drawing.Point(218, 227)
        Me.btnCalTbl.Name = "btnCalTbl"
        Me.btnCalTbl.Size = New System.Drawing.Size(75, 23)
        Me.btnCalTbl.TabIndex = 0
        Me.btnCalTbl.Text = "計算"
        Me.btnCalTbl.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtHData)
        Me.GroupBox1.Controls.Add(Me.cmbHData)
        Me.GroupBox1.Location = New System.Drawing.Point(39, 146)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(277, 46)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "固定物性"
        '
        'txtHData
        '
        Me.txtHData.Location = New System.Drawing.Point(154, 18)
        Me.txtHData.Name = "txtHData"
        Me.txtHData.Size = New System.Drawing.Size(76, 19)
        Me.txtHData.TabIndex = 6
        '
        'cmbHData
        '
        Me.cmbHData.FormattingEnabled = True
        Me.cmbHData.Location = New System.Drawing.Point(16, 18)
        Me.cmbHData.Name = "cmbHData"
        Me.cmbHData.Size = New System.Drawing.Size(132, 20)
        Me.cmbHData.TabIndex = 5
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.lblMin)
        Me.GroupBox2.Controls.Add(Me.txtVinc)
        Me.GroupBox2.Controls.Add(Me.txtVmax)
        Me.GroupBox2.Controls.Add(Me.txtVmin)
        Me.GroupBox2.Controls.Add(Me.cmbVData)
        Me.GroupBox2.Location = New System.Drawing.Point(39, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(277, 128)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "変動物性"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(107, 101)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(37, 12)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "増　分"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(107, 76)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 12)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "最大値"
        '
        'lblMin
        '
        Me.lblMin.AutoSize = True
        Me.lblMin.Location = New System.Drawing.Point(107, 51)
        Me.lblMin.Name = "lblMin"
        Me.lblMin.Size = New System.Drawing.Size(41, 12)
        Me.lblMin.TabIndex = 6
        Me.lblMin.Text = "最小値"
        '
        'txtVinc
        '
        Me.txtVinc.Location = New System.Drawing.Point(154, 98)
        Me.txtVinc.Name = "txtVinc"
        Me.txtVinc.Size = New System.Drawing.Size(76, 19)
        Me.txtVinc.TabIndex = 4
        '
        'txtVmax
        '
        Me.txtVmax.Location = New System.Drawing.Point(154, 73)
        Me.txtVmax.Name = "txtVmax"
        Me.txtVmax.Size = New System.Drawing.Size(76, 19)
        Me.txtVmax.TabIndex = 3
        '
        'txtVmin
        '
        Me.txtVmin.Location = New System.Drawing.Point(154, 48)
        Me.txtVmin.Name = "txtVmin"
        Me.txtVmin.Size = New System.Drawing.Size(76, 19)
        Me.txtVmin.TabIndex = 2
        '
        'cmbVData
        '
        Me.cmbVData.FormattingEnabled = True
        Me.cmbVData.Location = New System.Drawing.Point(16, 18)
        Me.cmbVData.Name = "cmbVData"
        Me.cmbVData.Size = New System.Drawing.Size(132, 20)
        Me.cmbVData.TabIndex = 1
        '
        'chkAdd
        '
        Me.chkAdd.AutoSize = True
        Me.chkAdd.Location = New System.Drawing.Point(39, 209)
        Me.chkAdd.Name = "chkAdd"
        Me.chkAdd.Size = New System.Drawing.Size(103, 16)
        Me.chkAdd.TabIndex = 4
        Me.chkAdd.Text = "既存の表に追加"
        Me.chkAdd.UseVisualStyleBackColor = True
        '
        'btntblend
        '
        Me.btntblend.Location = New System.Drawing.Point(306, 227)
        Me.btntblend.Name = "btntblend"
        Me.btntblend.Size = New System.Drawing.Size(75, 23)
        Me.btntblend.TabIndex = 5
        Me.btntblend.Text = "戻る"
        Me.btntblend.UseVisualStyleBackColor = True
        '
        'frmTbl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(393, 262)
        Me.Controls.Add(Me.btntblend)
        Me.Controls.Add(Me.chkAdd)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnCalTbl)
        Me.Name = "frmTbl"
        Me.Text = "湿度表作成"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnCalTbl As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtHData As System.Windows.Forms.TextBox
    Friend WithEvents cmbHData As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblMin As System.Windows.Forms.Label
    Friend WithEvents txtVinc As System.Windows.Forms.TextBox
    Friend WithEvents txtVmax As System.Windows.Forms.TextBox
    Friend WithEvents txtVmin As System.Windows.Forms.TextBox
    Friend WithEvents cmbVData As System.Windows.Forms.ComboBox
    Friend WithEvents chkAdd As System.Windows.Forms.CheckBox
    Friend WithEvents btntblend As System.Windows.Forms.Button
End Class
