' Lets the user pick one record of the path item master, limited to the classification code the
' caller puts in mstrBunruiCD. Choosing a kana row in lstKana rebuilds the list view through
' msubFillListView and disables OK until the list is clicked; a double click acts as OK. Each
' filled row keeps its data row in Tag, and a final row with a nil Tag stands for a special note.
' After the first activation, any change in form width is added to the name column's width.
Option Strict On
Option Explicit On 

Namespace a
Public Class frmSelectItem

    ' 呼び元で設定してください。
    Public mstrBunruiCD As String

    ''' <summary>
    ''' Form size at first activation, the baseline for Resize.
    ''' </summary>
    Dim mSizeOrg As Size
    ''' <summary>
    ''' Width of column 1 at first activation; Resize adds the form's width change to it.
    ''' </summary>
    Dim mintColWith As Integer
    ''' <summary>
    ''' Keeps Resize from changing the column before the baseline size and width are captured.
    ''' </summary>
    Dim mblnActivated As Boolean = False

    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() を呼び出した後で初期化を追加します。

    End Sub

    Private Sub cmdNG_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNG.Click
        Me.Close()
        Me.DialogResult = DialogResult.No
    End Sub

    Private Sub frmSelectItem_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Index 0 shows every item of the classification, and setting it causes the first fill.
        lstKana.SelectedIndex = 0
    End Sub

    Private Sub msubFillListView(ByVal pintSelIndex As Integer)
        Dim objView As DataView
        Dim item As ListViewItem
        Dim strKana As String
        Dim i As Integer


        objView = gmyDB.パス項目マスタ.DefaultView

        '　カナをセット
        Select Case pintSelIndex
            Case 0	        '全体
                strKana = ""
            Case 1	        '(区分行)
                ' The divider row leaves the list as it was.
                Exit Sub
            Case 2	        'あ行
                strKana = "ｱ"
            Case 3	        'か行
                strKana = "ｶ"
            Case 4	        'さ行
                strKana = "ｻ"
            Case 5	        'た行
                strKana = "ﾀ"
            Case 6	        'な行
                strKana = "ﾅ"
            Case 7	        'は行
                strKana = "ﾊ"
            Case 8	        'ま行
                strKana = "ﾏ"
            Case 9	        'や行
                strKana = "ﾔ"
            Case 10	        'ら行
                strKana = "ﾗ"
            Case 11	        'わ行
                strKana = "ﾜ"
            Case Else
                Exit Sub
        End Select

        'レコードをフィルター
        Dim strFilter As String = "[パス分類コード] = '" & Replace(mstrBunruiCD, "'", "''") & "'"
        If strKana <> "" Then
            ' Keeps only rows whose kana equals exactly this one character, e.g. index 3 adds
            ' [項目名カナ] = 'ｶ'.
            strFilter = strFilter & " And [項目名カナ] = '" & strKana & "'"
        End If
        objView.RowFilter = strFilter
        'ソートさせる
        objView.Sort = "[パス項目コード]"

        ' リストビューを設定
        lvwTable.BeginUpdate()
        lvwTable.Items.Clear()
        ' Runs one step past the last row, so a view of 5 rows gives 6 items; the extra item is
        ' the special-note row.
        For i = 0 To objView.Count
            '　リスト作成
            item = New ListViewItem
            If i < objView.Count Then
                item.Text = CType(objView.Item(i).Row, Cpath.パス項目マスタRow).パス項目コード
                item.Tag = objView.Item(i).Row
                item.SubItems.Add(CType(objView.Item(i).Row, Cpath.パス項目マスタRow).パス項目名)
                ' A type outside 1 to 4 leaves the type column empty.
                Select Case CType(objView.Item(i).Row, Cpath.パス項目マスタRow).項目タイプ
                    Case 1
                        item.SubItems.Add("確認")
                    Case 2
                        item.SubItems.Add("測定")
                    Case 3
                        item.SubItems.Add("所見")
                    Case 4
                        item.SubItems.Add("メモ")
                End Select
            Else
                item.Text = ""
                item.Tag = Nothing
                item.SubItems.Add("(特記事項）")
            End If
            lvwTable.Items.Add(item)
        Next
        lvwTable.EndUpdate()
    End Sub


    Private Sub lstKana_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstKana.SelectedIndexChanged
        msubFillListView(lstKana.SelectedIndex)
        cmdOK.Enabled = False
    End Sub


    Private Sub lvwTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvwTable.Click
        cmdOK.Enabled = True
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Me.Close()
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub cmdUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpdate.Click
        Dim frm As New frmEntPathMast
        frm.mstrInitBunruiCd = mstrBunruiCD
        frm.ShowInTaskbar = False
        frm.ShowDialog()
        ' Refills after the master editor closes so its edits show, and disables OK because the
        ' refill clears the selection.
        msubFillListView(lstKana.SelectedIndex)
        cmdOK.Enabled = False
        frm.Dispose()
    End Sub


    Private Sub lvwTable_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvwTable.DoubleClick
        cmdOK_Click(Nothing, Nothing)
    End Sub

    Private Sub frmSelectItem_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        If Not mblnActivated Then
            mSizeOrg = Me.Size
            mblnActivated = True
            mintColWith = lvwTable.Columns.Item(1).Width
        End If
    End Sub

    Private Sub frmSelectItem_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        If mblnActivated = True Then
            ' For example, widening the form by 120 pixels makes column 1 its first width plus
            ' 120, and narrowing shrinks it the same way.
            lvwTable.Columns.Item(1).Width = mintColWith + (Me.Width - mSizeOrg.Width)
        End If
    End Sub
	End Class
End Namespace
