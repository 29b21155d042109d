<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMair
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMair))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.ファイルFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.計算条件の保存ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.名前を付けて保存ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.印刷ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.終了ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.計算環境CToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.湿度表ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.特定点ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.計算条件ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ヘルプHToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.バージョンAToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DataGridView1 = New System.Windows.Forms.DataGridView
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column8 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.コピーCToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.コピーヘッダ有HToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.切り取りToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.すべて選択ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.すべて削除DToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.問い合わせQToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuStrip1.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ファイルFToolStripMenuItem, Me.計算環境CToolStripMenuItem, Me.ヘルプHToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(684, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ファイルFToolStripMenuItem
        '
        Me.ファイルFToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.計算条件の保存ToolStripMenuItem, Me.名前を付けて保存ToolStripMenuItem, Me.印刷ToolStripMenuItem, Me.終了ToolStripMenuItem})
        Me.ファイルFToolStripMenuItem.Name = "ファイルFToolStripMenuItem"
        Me.ファイルFToolStripMenuItem.Size = New System.Drawing.Size(66, 20)
        Me.ファイルFToolStripMenuItem.Text = "ファイル(&F)"
        '
        '計算条件の保存ToolStripMenuItem
        '
        Me.計算条件の保存ToolStripMenuItem.Name = "計算条件の保存ToolStripMenuItem"
        Me.計算条件の保存ToolStripMenuItem.Size = New System.Drawing.Size(179, 22)
        Me.計算条件の保存ToolStripMenuItem.Text = "計算条件の保存(&D)"
        '
        '名前を付けて保存ToolStripMenuItem
        '
        Me.名前を付けて保存ToolStripMenuItem.Name = "名前を付けて保存ToolStripMenuItem"
        Me.名前を付けて保存ToolStripMenuItem.Size = New System.Drawing.Size(179, 22)
        Me.名前を付けて保存ToolStripMenuItem.Text = "計算結果の保存(&S)..."
        '
        '印刷ToolStripMenuItem
        '
        Me.印刷ToolStripMenuItem.Name = "印刷ToolStripMenuItem"
        Me.印刷ToolStripMenuItem.Size = New System.Drawing.Size(179, 22)
        Me.印刷ToolStripMenuItem.Text = "印刷(&P)..."
        '
        '終了ToolStripMenuItem
        '
        Me.終了ToolStripMenuItem.Name = "終了ToolStripMenuItem"
        Me.終了ToolStripMenuItem.Size = New System.Drawing.Size(179, 22)
        Me.終了ToolStripMenuItem.Text = "終了(&X)"
        '
        '計算環境CToolStripMenuItem
        '
        Me.計算環境CToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.湿度表ToolStripMenuItem, Me.特定点ToolStripMenuItem, Me.計算条件ToolStripMenuItem})
        Me.計算環境CToolStripMenuItem.Name = "計算環境CToolStripMenuItem"
        Me.計算環境CToolStripMenuItem.Size = New System.Drawing.Size(82, 20)
        Me.計算環境CToolStripMenuItem.Text = "計算環境(&C)"
        '
        '湿度表ToolStripMenuItem
        '
        Me.湿度表ToolStripMenuItem.Name = "湿度表ToolStripMenuItem"
        Me.湿度表ToolStripMenuItem.Size = New System.Drawing.Size(141, 22)
        Me.湿度表ToolStripMenuItem.Text = "湿度表(&T)"
        '
        '特定点ToolStripMenuItem
        '
        Me.特定点ToolStripMenuItem.Name = "特定点ToolStripMenuItem"
        Me.特定点ToolStripMenuItem.Size = New System.Drawing.Size(141, 22)
        Me.特定点ToolStripMenuItem.Text = "特定点(&S)"
        '
        '計算条件ToolStripMenuItem
        '
        Me.計算条件ToolStripMenuItem.Name = "計算条件ToolStripMenuItem"
        Me.計算条件ToolStripMenuItem.Size = New System.Drawing.Size(141, 22)
        Me.計算条件ToolStripMenuItem.Text = "計算条件(&M)"
        '
        'ヘルプHToolStripMenuItem
        '
        Me.ヘルプHToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.バージョンAToolStripMenuItem, Me.問い合わせQToolStripMenuItem})
        Me.ヘルプHToolStripMenuItem.Name = "ヘルプHToolStripMenuItem"
        Me.ヘルプHToolStripMenuItem.Size = New System.Drawing.Size(65, 20)
        Me.ヘルプHToolStripMenuItem.Text = "ヘルプ(&H)"
        '
        'バージョンAToolStripMenuItem
        '
        Me.バージョンAToolStripMenuItem.Name = "バージョンAToolStripMenuItem"
        Me.バージョンAToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.バージョンAToolStripMenuItem.Text = "バージョン(&A)"
        '
        'DataGridView1
        '
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3, Me.Column4, Me.Column5, Me.Column8, Me.Column6, Me.Column7})
        Me.DataGridView1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.DataGridView1.Location = New System.Drawing.Point(1, 29)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowTemplate.Height = 21
        Me.DataGridView1.Size = New System.Drawing.Size(678, 406)
        Me.DataGridView1.TabIndex = 1
        '
        'Column1
        '
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.White
        Me.Column1.DefaultCellStyle = DataGridViewCellStyle1
        Me.Column1.HeaderText = "乾球温度"
        Me.Column1.Name = "Column1"
        Me.Column1.Width = 78
        '
        'Column2
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.White
        Me.Column2.DefaultCellStyle = DataGridViewCellStyle2
        Me.Column2.HeaderText = "湿球温度"
        Me.Column2.Name = "Column2"
        Me.Column2.Width = 80
        '
        'Column3
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.White
        Me.Column3.DefaultCellStyle = DataGridViewCellStyle3
        Me.Column3.HeaderText = "相対湿度(%)"
        Me.Column3.Name = "Column3"
        Me.Column3.Width = 80
        '
        'Column4
        '
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.White
        Me.Column4.DefaultCellStyle = DataGridViewCellStyle4
        Me.Column4.HeaderText = "絶対湿度"
        Me.Column4.Name = "Column4"
        Me.Column4.Width = 80
        '
        'Column5
        '
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.White
        Me.Column5.DefaultCellStyle = DataGridViewCellStyle5
        Me.Column5.HeaderText = "露点温度"
        Me.Column5.Name = "Column5"
        Me.Column5.Width = 80
        '
        'Column8
        '
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Column8.DefaultCellStyle = DataGridViewCellStyle6
        Me.Column8.HeaderText = "エンタルピ(kJ/kgDA)"
        Me.Column8.Name = "Column8"
        Me.Column8.Width = 80
        '
        'Column6
        '
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle7.BackColor = System.Drawing.Color.Gainsboro
        Me.Column6.DefaultCellStyle = DataGridViewCellStyle7
        Me.Column6.HeaderText = "比容積(m3/kgDA)"
        Me.Column6.Name = "Column6"
        Me.Column6.Width = 80
        '
        'Column7
        '
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle8.BackColor = System.Drawing.Color.Gainsboro
        Me.Column7.DefaultCellStyle = DataGridViewCellStyle8
        Me.Column7.HeaderText = "比熱(kJ/kgK)"
        Me.Column7.Name = "Column7"
        Me.Column7.Width = 80
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.コピーCToolStripMenuItem, Me.コピーヘッダ有HToolStripMenuItem, Me.切り取りToolStripMenuItem, Me.すべて選択ToolStripMenuItem, Me.すべて削除DToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(179, 114)
        '
        'コピーCToolStripMenuItem
        '
        Me.コピーCToolStripMenuItem.Name = "コピーCToolStripMenuItem"
        Me.コピーCToolStripMenuItem.Size = New System.Drawing.Size(178, 22)
        Me.コピーCToolStripMenuItem.Text = "コピー（ヘッダ無）(&C)"
        '
        'コピーヘッダ有HToolStripMenuItem
        '
        Me.コピーヘッダ有HToolStripMenuItem.Name = "コピーヘッダ有HToolStripMenuItem"
        Me.コピーヘッダ有HToolStripMenuItem.Size = New System.Drawing.Size(178, 22)
        Me.コピーヘッダ有HToolStripMenuItem.Text = "コピー（ヘッダ有）(&H)"
        '
        '切り取りToolStripMenuItem
        '
        Me.切り取りToolStripMenuItem.Name = "切り取りToolStripMenuItem"
        Me.切り取りToolStripMenuItem.Size = New System.Drawing.Size(178, 22)
        Me.切り取りToolStripMenuItem.Text = "切り取り(&T)"
        '
        'すべて選択ToolStripMenuItem
        '
        Me.すべて選択ToolStripMenuItem.Name = "すべて選択ToolStripMenuItem"
        Me.すべて選択ToolStripMenuItem.Size = New System.Drawing.Size(178, 22)
        Me.すべて選択ToolStripMenuItem.Text = "すべて選択(&A)"
        '
        'すべて削除DToolStripMenuItem
        '
        Me.すべて削除DToolStripMenuItem.Name = "すべて削除DToolStripMenuItem"
        Me.すべて削除DToolStripMenuItem.Size = New System.Drawing.Size(178, 22)
        Me.すべて削除DToolStripMenuItem.Text = "すべて削除(&D)"
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        '問い合わせQToolStripMenuItem
        '
        Me.問い合わせQToolStripMenuItem.Name = "問い合わせQToolStripMenuItem"
        Me.問い合わせQToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.問い合わせQToolStripMenuItem.Text = "問い合わせ(&Q)"
        '
        'frmMair
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(684, 437)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmMair"
        Me.Text = "湿り空気"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents ファイルFToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents コピーCToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 切り取りToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents すべて選択ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents すべて削除DToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 計算環境CToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 湿度表ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 特定点ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 計算条件ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 印刷ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 終了ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents 名前を付けて保存ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents コピーヘッダ有HToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 計算条件の保存ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ヘルプHToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents バージョンAToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 問い合わせQToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
