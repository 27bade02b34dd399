Namespace CpathMaker
Partial Class frmPrint
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblNissuu As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblShippei As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdEnd As System.Windows.Forms.Button
    Friend WithEvents PageSetupDialog1 As System.Windows.Forms.PageSetupDialog
    Friend WithEvents FontDialog1 As System.Windows.Forms.FontDialog
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents cmdPreview As System.Windows.Forms.Button
    Friend WithEvents numUpNissu As System.Windows.Forms.NumericUpDown
    Friend WithEvents cmdPrint As System.Windows.Forms.Button
    Friend WithEvents cmdPageSetUp As System.Windows.Forms.Button
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents lblFont As System.Windows.Forms.Label
    Friend WithEvents cmbLineInterval As System.Windows.Forms.ComboBox
    Friend WithEvents cmdFont As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cmdStandard As System.Windows.Forms.Button
    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmPrint))
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.PageSetupDialog1 = New System.Windows.Forms.PageSetupDialog()
        Me.cmdPreview = New System.Windows.Forms.Button()
        Me.cmdPrint = New System.Windows.Forms.Button()
        Me.cmdPageSetUp = New System.Windows.Forms.Button()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.cmdEnd = New System.Windows.Forms.Button()
        Me.numUpNissu = New System.Windows.Forms.NumericUpDown()
        Me.lblShippei = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmbLineInterval = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblFont = New System.Windows.Forms.Label()
        Me.cmdFont = New System.Windows.Forms.Button()
        Me.lblNissuu = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmdStandard = New System.Windows.Forms.Button()
        Me.FontDialog1 = New System.Windows.Forms.FontDialog()
        CType(Me.numUpNissu, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PrintPreviewDialog1
        '
        Me.PrintPreviewDialog1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.ClientSize = New System.Drawing.Size(400, 300)
        Me.PrintPreviewDialog1.Enabled = True
        Me.PrintPreviewDialog1.Icon = CType(resources.GetObject("PrintPreviewDialog1.Icon"), System.Drawing.Icon)
        Me.PrintPreviewDialog1.Location = New System.Drawing.Point(3, 7)
        Me.PrintPreviewDialog1.MaximumSize = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
        Me.PrintPreviewDialog1.Opacity = 1
        Me.PrintPreviewDialog1.TransparencyKey = System.Drawing.Color.Empty
        Me.PrintPreviewDialog1.Visible = False
        '
        'PrintDocument1
        '

        '
        'cmdPreview
        '
        Me.cmdPreview.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdPreview.Location = New System.Drawing.Point(104, 160)
        Me.cmdPreview.Name = "cmdPreview"
        Me.cmdPreview.Size = New System.Drawing.Size(96, 28)
        Me.cmdPreview.TabIndex = 5
        Me.cmdPreview.Text = "プレビュー"
        '
        'cmdPrint
        '
        Me.cmdPrint.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdPrint.Location = New System.Drawing.Point(204, 160)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.Size = New System.Drawing.Size(96, 28)
        Me.cmdPrint.TabIndex = 4
        Me.cmdPrint.Text = "印刷"
        '
        'cmdPageSetUp
        '
        Me.cmdPageSetUp.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdPageSetUp.Location = New System.Drawing.Point(4, 160)
        Me.cmdPageSetUp.Name = "cmdPageSetUp"
        Me.cmdPageSetUp.Size = New System.Drawing.Size(96, 28)
        Me.cmdPageSetUp.TabIndex = 3
        Me.cmdPageSetUp.Text = "ページ設定"
        '
        'cmdEnd
        '
        Me.cmdEnd.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdEnd.Location = New System.Drawing.Point(304, 160)
        Me.cmdEnd.Name = "cmdEnd"
        Me.cmdEnd.Size = New System.Drawing.Size(96, 28)
        Me.cmdEnd.TabIndex = 6
        Me.cmdEnd.Text = "閉じる"
        '
        'numUpNissu
        '
        Me.numUpNissu.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.numUpNissu.Location = New System.Drawing.Point(88, 68)
        Me.numUpNissu.Name = "numUpNissu"
        Me.numUpNissu.Size = New System.Drawing.Size(48, 19)
        Me.numUpNissu.TabIndex = 7
        Me.numUpNissu.Value = New Decimal(New Integer() {7, 0, 0, 0})
        '
        'lblShippei
        '
        Me.lblShippei.BackColor = System.Drawing.Color.Cornsilk
        Me.lblShippei.Location = New System.Drawing.Point(88, 8)
        Me.lblShippei.Name = "lblShippei"
        Me.lblShippei.Size = New System.Drawing.Size(208, 20)
        Me.lblShippei.TabIndex = 19
        Me.lblShippei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(4, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 12)
        Me.Label1.TabIndex = 18
        Me.Label1.Text = "疾 病 名 称"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(4, 72)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(84, 12)
        Me.Label2.TabIndex = 20
        Me.Label2.Text = "１ページの日数"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(44, 132)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(40, 12)
        Me.Label3.TabIndex = 21
        Me.Label3.Text = "行間"
        '
        'cmbLineInterval
        '
        Me.cmbLineInterval.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLineInterval.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmbLineInterval.Items.AddRange(New Object() {"小さく", "標準", "大きく"})
        Me.cmbLineInterval.Location = New System.Drawing.Point(88, 128)
        Me.cmbLineInterval.Name = "cmbLineInterval"
        Me.cmbLineInterval.Size = New System.Drawing.Size(60, 20)
        Me.cmbLineInterval.TabIndex = 22
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Location = New System.Drawing.Point(0, 100)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(96, 12)
        Me.Label4.TabIndex = 23
        Me.Label4.Text = "パス項目のフォント"
        '
        'lblFont
        '
        Me.lblFont.BackColor = System.Drawing.Color.Cornsilk
        Me.lblFont.Location = New System.Drawing.Point(100, 96)
        Me.lblFont.Name = "lblFont"
        Me.lblFont.Size = New System.Drawing.Size(168, 20)
        Me.lblFont.TabIndex = 24
        Me.lblFont.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdFont
        '
        Me.cmdFont.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdFont.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdFont.Location = New System.Drawing.Point(272, 96)
        Me.cmdFont.Name = "cmdFont"
        Me.cmdFont.Size = New System.Drawing.Size(20, 20)
        Me.cmdFont.TabIndex = 25
        Me.cmdFont.Text = "..."
        '
        'lblNissuu
        '
        Me.lblNissuu.BackColor = System.Drawing.Color.Cornsilk
        Me.lblNissuu.Location = New System.Drawing.Point(88, 36)
        Me.lblNissuu.Name = "lblNissuu"
        Me.lblNissuu.Size = New System.Drawing.Size(28, 20)
        Me.lblNissuu.TabIndex = 27
        Me.lblNissuu.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label6.Location = New System.Drawing.Point(44, 40)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(32, 12)
        Me.Label6.TabIndex = 26
        Me.Label6.Text = "日数"
        '
        'cmdStandard
        '
        Me.cmdStandard.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdStandard.Location = New System.Drawing.Point(304, 48)
        Me.cmdStandard.Name = "cmdStandard"
        Me.cmdStandard.Size = New System.Drawing.Size(96, 28)
        Me.cmdStandard.TabIndex = 28
        Me.cmdStandard.Text = "標準設定に戻す"
        '
        'frmPrint
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(406, 195)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.cmdStandard, Me.lblNissuu, Me.Label6, Me.cmdFont, Me.lblFont, Me.Label4, Me.cmbLineInterval, Me.Label3, Me.Label2, Me.lblShippei, Me.Label1, Me.numUpNissu, Me.cmdEnd, Me.cmdPreview, Me.cmdPrint, Me.cmdPageSetUp})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmPrint"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "クリニカルパス印字"
        CType(Me.numUpNissu, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
