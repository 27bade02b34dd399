Option Strict On
Option Explicit On 

Namespace a
Partial Class frmSelectItem
	Inherits System.Windows.Forms.Form

    Friend WithEvents lvwTable As System.Windows.Forms.ListView
    Friend WithEvents cmdNG As System.Windows.Forms.Button
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmdUpdate As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents lstKana As System.Windows.Forms.ListBox
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader

#Region " Windows フォーム デザイナで生成されたコード "

    'フォームは制御のためのコンポーネントの一覧をオーバーライドします。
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

    '注意: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmSelectItem))
        Me.lvwTable = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.lstKana = New System.Windows.Forms.ListBox
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdNG = New System.Windows.Forms.Button
        Me.cmdUpdate = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lvwTable
        '
        Me.lvwTable.Anchor = (((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right)
        Me.lvwTable.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3})
        Me.lvwTable.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lvwTable.FullRowSelect = True
        Me.lvwTable.GridLines = True
        Me.lvwTable.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvwTable.HideSelection = False
        Me.lvwTable.Location = New System.Drawing.Point(44, 4)
        Me.lvwTable.MultiSelect = False
        Me.lvwTable.Name = "lvwTable"
        Me.lvwTable.Size = New System.Drawing.Size(248, 180)
        Me.lvwTable.TabIndex = 2
        Me.lvwTable.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "ｺｰﾄﾞ"
        Me.ColumnHeader1.Width = 42
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "   パス項目名称"
        Me.ColumnHeader2.Width = 140
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "ﾀｲﾌﾟ"
        Me.ColumnHeader3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ColumnHeader3.Width = 45
        '
        'lstKana
        '
        Me.lstKana.ItemHeight = 12
        Me.lstKana.Items.AddRange(New Object() {"全体", "", "あ行", "か行", "さ行", "た行", "な行", "は行", "ま行", "や行", "ら行", "わ行"})
        Me.lstKana.Location = New System.Drawing.Point(4, 24)
        Me.lstKana.Name = "lstKana"
        Me.lstKana.Size = New System.Drawing.Size(32, 148)
        Me.lstKana.TabIndex = 33
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = ((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right)
        Me.cmdOK.Enabled = False
        Me.cmdOK.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdOK.Location = New System.Drawing.Point(4, 192)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(128, 20)
        Me.cmdOK.TabIndex = 38
        Me.cmdOK.Text = "&O K"
        '
        'cmdNG
        '
        Me.cmdNG.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right)
        Me.cmdNG.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdNG.Location = New System.Drawing.Point(136, 192)
        Me.cmdNG.Name = "cmdNG"
        Me.cmdNG.Size = New System.Drawing.Size(64, 20)
        Me.cmdNG.TabIndex = 37
        Me.cmdNG.Text = "閉じる(&C)"
        '
        'cmdUpdate
        '
        Me.cmdUpdate.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right)
        Me.cmdUpdate.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdUpdate.Location = New System.Drawing.Point(204, 192)
        Me.cmdUpdate.Name = "cmdUpdate"
        Me.cmdUpdate.Size = New System.Drawing.Size(88, 20)
        Me.cmdUpdate.TabIndex = 39
        Me.cmdUpdate.Text = "追加・変更(&N)"
        '
        'frmSelectItem
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(296, 217)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.cmdUpdate, Me.cmdOK, Me.cmdNG, Me.lstKana, Me.lvwTable})
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSelectItem"
        Me.ShowInTaskbar = False
        Me.Text = "パス項目選択"
        Me.ResumeLayout(False)

    End Sub

#End Region

	End Class
End Namespace
