<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCcnd
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.gboxwb = New System.Windows.Forms.GroupBox
        Me.rbtnSprung = New System.Windows.Forms.RadioButton
        Me.rbtnTWB = New System.Windows.Forms.RadioButton
        Me.grpTUnit = New System.Windows.Forms.GroupBox
        Me.rbtnTUnitC = New System.Windows.Forms.RadioButton
        Me.rbtnTUnitK = New System.Windows.Forms.RadioButton
        Me.btnCcnd = New System.Windows.Forms.Button
        Me.lblWBi = New System.Windows.Forms.Label
        Me.txtTwbi = New System.Windows.Forms.TextBox
        Me.txtTdpi = New System.Windows.Forms.TextBox
        Me.lblDPi = New System.Windows.Forms.Label
        Me.gboxwb.SuspendLayout()
        Me.grpTUnit.SuspendLayout()
        Me.SuspendLayout()
        '
        'gboxwb
        '
        Me.gboxwb.Controls.Add(Me.rbtnSprung)
        Me.gboxwb.Controls.Add(Me.rbtnTWB)
        Me.gboxwb.Location = New System.Drawing.Point(203, 28)
        Me.gboxwb.Name = "gboxwb"
        Me.gboxwb.Size = New System.Drawing.Size(134, 53)
        Me.gboxwb.TabIndex = 7
        Me.gboxwb.TabStop = False
        Me.gboxwb.Text = "湿度算出方法"
        '
        'rbtnSprung
        '
        Me.rbtnSprung.AutoSize = True
        Me.rbtnSprung.Checked = True
        Me.rbtnSprung.Location = New System.Drawing.Point(6, 12)
        Me.rbtnSprung.Name = "rbtnSprung"
        Me.rbtnSprung.Size = New System.Drawing.Size(91, 16)
        Me.rbtnSprung.TabIndex = 1
        Me.rbtnSprung.TabStop = True
        Me.rbtnSprung.Text = "スプルングの式"
        Me.rbtnSprung.UseVisualStyleBackColor = True
        '
        'rbtnTWB
        '
        Me.rbtnTWB.AutoSize = True
        Me.rbtnTWB.Location = New System.Drawing.Point(6, 31)
        Me.rbtnTWB.Name = "rbtnTWB"
        Me.rbtnTWB.Size = New System.Drawing.Size(95, 16)
        Me.rbtnTWB.TabIndex = 0
        Me.rbtnTWB.TabStop = True
        Me.rbtnTWB.Text = "断熱飽和温度"
        Me.rbtnTWB.UseVisualStyleBackColor = True
        '
        'grpTUnit
        '
        Me.grpTUnit.Controls.Add(Me.rbtnTUnitC)
        Me.grpTUnit.Controls.Add(Me.rbtnTUnitK)
        Me.grpTUnit.Location = New System.Drawing.Point(40, 25)
        Me.grpTUnit.Name = "grpTUnit"
        Me.grpTUnit.Size = New System.Drawing.Size(100, 56)
        Me.grpTUnit.TabIndex = 6
        Me.grpTUnit.TabStop = False
        Me.grpTUnit.Text = "温度の単位"
        '
        'rbtnTUnitC
        '
        Me.rbtnTUnitC.AutoSize = True
        Me.rbtnTUnitC.Checked = True
        Me.rbtnTUnitC.Location = New System.Drawing.Point(6, 15)
        Me.rbtnTUnitC.Name = "rbtnTUnitC"
        Me.rbtnTUnitC.Size = New System.Drawing.Size(35, 16)
        Me.rbtnTUnitC.TabIndex = 1
        Me.rbtnTUnitC.TabStop = True
        Me.rbtnTUnitC.Text = "℃"
        Me.rbtnTUnitC.UseVisualStyleBackColor = True
        '
        'rbtnTUnitK
        '
        Me.rbtnTUnitK.AutoSize = True
        Me.rbtnTUnitK.Location = New System.Drawing.Point(6, 34)
        Me.rbtnTUnitK.Name = "rbtnTUnitK"
        Me.rbtnTUnitK.Size = New System.Drawing.Size(30, 16)
        Me.rbtnTUnitK.TabIndex = 0
        Me.rbtnTUnitK.Text = "K"
        Me.rbtnTUnitK.UseVisualStyleBackColor = True
        '
        'btnCcnd
        '
        Me.btnCcnd.Location = New System.Drawing.Point(273, 213)
        Me.btnCcnd.Name = "btnCcnd"
        Me.btnCcnd.Size = New System.Drawing.Size(75, 22)
        Me.btnCcnd.TabIndex = 9
        Me.btnCcnd.Text = "設定"
        Me.btnCcnd.UseVisualStyleBackColor = True
        '
        'lblWBi
        '
        Me.lblWBi.AutoSize = True
        Me.lblWBi.Location = New System.Drawing.Point(34, 134)
        Me.lblWBi.Name = "lblWBi"
        Me.lblWBi.Size = New System.Drawing.Size(109, 12)
        Me.lblWBi.TabIndex = 10
        Me.lblWBi.Text = "湿球の凍結温度(℃）"
        '
        'txtTwbi
        '
        Me.txtTwbi.Location = New System.Drawing.Point(140, 131)
        Me.txtTwbi.Name = "txtTwbi"
        Me.txtTwbi.Size = New System.Drawing.Size(82, 19)
        Me.txtTwbi.TabIndex = 11
        Me.txtTwbi.Text = "0"
        '
        'txtTdpi
        '
        Me.txtTdpi.Location = New System.Drawing.Point(140, 161)
        Me.txtTdpi.Name = "txtTdpi"
        Me.txtTdpi.Size = New System.Drawing.Size(82, 19)
        Me.txtTdpi.TabIndex = 13
        Me.txtTdpi.Text = "0"
        '
        'lblDPi
        '
        Me.lblDPi.AutoSize = True
        Me.lblDPi.Location = New System.Drawing.Point(34, 164)
        Me.lblDPi.Name = "lblDPi"
        Me.lblDPi.Size = New System.Drawing.Size(101, 12)
        Me.lblDPi.TabIndex = 12
        Me.lblDPi.Text = "霜点になる温度(℃)"
        '
        'frmCcnd
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(416, 262)
        Me.Controls.Add(Me.txtTdpi)
        Me.Controls.Add(Me.lblDPi)
        Me.Controls.Add(Me.txtTwbi)
        Me.Controls.Add(Me.lblWBi)
        Me.Controls.Add(Me.btnCcnd)
        Me.Controls.Add(Me.gboxwb)
        Me.Controls.Add(Me.grpTUnit)
        Me.Name = "frmCcnd"
        Me.Text = "計算条件"
        Me.gboxwb.ResumeLayout(False)
        Me.gboxwb.PerformLayout()
        Me.grpTUnit.ResumeLayout(False)
        Me.grpTUnit.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents gboxwb As System.Windows.Forms.GroupBox
    Friend WithEvents rbtnSprung As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnTWB As System.Windows.Forms.RadioButton
    Friend WithEvents grpTUnit As System.Windows.Forms.GroupBox
    Friend WithEvents rbtnTUnitC As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnTUnitK As System.Windows.Forms.RadioButton
    Friend WithEvents btnCcnd As System.Windows.Forms.Button
    Friend WithEvents lblWBi As System.Windows.Forms.Label
    Friend WithEvents txtTwbi As System.Windows.Forms.TextBox
    Friend WithEvents txtTdpi As System.Windows.Forms.TextBox
    Friend WithEvents lblDPi As System.Windows.Forms.Label
End Class
