' Lets the user pick a department from a combo box and then a disease from that department's list.
' The list is built from the 疾病マスタ table in gmyDB, and the choice is returned through
' DialogResult. Unless mflgAll is set, both the departments and the diseases shown are limited to
' those that have rows in 疾病別クリニカルパス. The Update button opens frmEntShippei and then rebuilds both
' lists. Column 1 of the list view widens or narrows as the form is resized.
Namespace a
Public Class frmSelectShippei
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' When True, the path-table check passes every department and disease. It must be set before
    ''' the form loads, because the combo boxes are filled in Load.
    ''' </summary>
    Public mflgAll As Boolean

    Private mSizeOrg As Size '当フォームのオリジナルサイズ
    Private mintColWith As Integer '項目名のカラムの幅(オリジナル)

    ''' <summary>
    ''' Resize does nothing until Activated has saved the form size and column width. Before that,
    ''' mSizeOrg is empty and the computed width would be wrong.
    ''' </summary>
    Private mblnActivated As Boolean = False
#Region "  Windows フォームデザイナで生成されたコード  "

    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォームデザイナで必要です。
        InitializeComponent()
    End Sub

#End Region

    Private Sub cmdNG_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNG.Click
        Me.Close()
        ' The caller reads No here to tell a cancel apart from the OK result.
        Me.DialogResult = Windows.Forms.DialogResult.No
    End Sub

    '---------------------------------------------------------------------------------------
    ' Procedure : frmSelectShippei_Load
    ' DateTime  : 2004/10/04 14:49
    ' Purpose   : フォームロード処理
    '---------------------------------------------------------------------------------------
    Private Sub frmSelectShippei_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '診療科目リストボックス設定
        Call msubSetCombo()
        '追加・更新コマンドボタン非表示
        '条件コンボボックスの０番目の値(診療科目、状態)によって追加・更新コマンドボタン非表示
        cmdUpdate.Enabled = False
    End Sub

    '---------------------------------------------------------------------------------------
    ' Procedure : msubSetCombo
    ' DateTime  : 2004/10/04 14:35
    ' Purpose   : コンボボックスからデータベース抽出・表示設定
    '---------------------------------------------------------------------------------------
    '
    Private Sub msubSetCombo()
        ' The view is copied into a sorted array first, so the loop works from a fixed snapshot of
        ' the rows.
        Dim drvSortView() As DataRowView
        Dim dr As Cpath.診療科目Row
        Dim i As Integer
        Dim dv As DataView

        dv = gmyDB.診療科目.DefaultView
        dv.Sort = "[診療科目コード]"
        ' With zero departments the upper bound is -1, which gives an empty array, and the loop
        ' does not run.
        ReDim drvSortView(dv.Count - 1)
        dv.CopyTo(drvSortView, 0)

        For i = 0 To drvSortView.Length - 1
            dr = CType(drvSortView(i).Row, Cpath.診療科目Row)
            ' Load runs again when the disease editor closes, so a listed department is not added twice.
            If mfblnCheckDataUmu(dr.診療科目コード, "") = True And Not Me.cboKamokuCD.Items.Contains(dr.診療科目コード) Then
                ' cboKamoku holds names and cboKamokuCD holds codes at the same index. They are
                ' always added as a pair, so SelectedIndexChanged can copy the index from one to
                ' the other. Departments added on a reload go at the end.
                Me.cboKamoku.Items.Add(dr.診療科目名称)
                Me.cboKamokuCD.Items.Add(dr.診療科目コード)
            End If
        Next
    End Sub

    '---------------------------------------------------------------------------------------
    ' Procedure : mfblnCheckDataUmu
    ' DateTime  : 2004/10/04 14:35
    ' Purpose   : データ有無チェック関数()
    '              flgall = Trueならすべての診療科目を抽出する
    '              flgall = False なら疾病別クリニカルパステーブルにデータが
    '                             存在するかチェックする
    '---------------------------------------------------------------------------------------
    '
    Private Function mfblnCheckDataUmu(ByVal pstrKamokuCD As String, ByVal pstrShippeiCD As String) As Boolean
        If mflgAll = True Then
            Return True
        Else
            Dim dvView As DataView
            Dim strFilter As String
            dvView = gmyDB.疾病別クリニカルパス.DefaultView
            ' For example, code 01 with no disease code gives the filter [診療科目コード] ='01'.
            strFilter = "[診療科目コード] ='" & pstrKamokuCD & "'"
            If pstrShippeiCD <> "" Then
                strFilter = strFilter & " And [疾病コード] = '" & pstrShippeiCD & "'"
            End If
            ' This sets the shared DefaultView's filter, and the filter stays in place after the
            ' function returns.
            dvView.RowFilter = strFilter
            Return dvView.Count > 0
        End If
    End Function

    '---------------------------------------------------------------------------------------
    ' Procedure : cmdOK_Click
    ' DateTime  : 2004/10/04 14:35
    ' Purpose   : OKボタンクリック時 
    '---------------------------------------------------------------------------------------
    '
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Me.Close()
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub


    '---------------------------------------------------------------------------------------
    ' Procedure : cboKamoku_SelectedIndexChanged
    ' DateTime  : 2004/10/04 14:35
    ' Purpose   : 診療科目コンボボックスが変わったとき
    '--------------------------------------------------------------------------------
    '
    Private Sub cboKamoku_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboKamoku.SelectedIndexChanged
        ' This relies on the two combo boxes staying index-aligned, so the code matching the
        ' chosen name is passed on.
        Me.cboKamokuCD.SelectedIndex = Me.cboKamoku.SelectedIndex
        Call msubFillListView(Me.cboKamokuCD.SelectedItem.ToString)
        ' OK stays disabled until a list row is clicked, so a department change cannot confirm a
        ' disease from the old list.
        cmdOK.Enabled = False
        cmdUpdate.Enabled = True
    End Sub


    '---------------------------------------------------------------------------------------
    ' Procedure : msubFillListView
    ' DateTime  : 2004/10/04 14:35
    ' Purpose   : リストビュー設定処理
    '           : 該当診療科目の疾病一覧を表示
    '---------------------------------------------------------------------------------------
    '
    Private Sub msubFillListView(ByVal pstrKamoku As String)
        Dim dv As DataView
        Dim dr As Cpath.疾病マスタRow
        Dim i As Integer
        Dim tmpLi As ListViewItem

        dv = gmyDB.疾病マスタ.DefaultView
        dv.Sort = "[疾病コード]"
        dv.RowFilter = "[診療科目コード] = '" & pstrKamoku & "'"

        Me.lvwTable.BeginUpdate()
        Me.lvwTable.Items.Clear()
        For i = 0 To dv.Count - 1
            ' This calls mfblnCheckDataUmu, which filters a view of a different table, so this
            ' view's sort and filter are not disturbed while it is being walked.
            dr = DirectCast(dv(i).Row, Cpath.疾病マスタRow)
            If mfblnCheckDataUmu(pstrKamoku, dr.疾病コード) = True Then
                tmpLi = New ListViewItem

                tmpLi.Text = dr.疾病コード
                ' The whole row goes into Tag so the caller can read the chosen disease after OK.
                tmpLi.Tag = dr
                tmpLi.SubItems.Add(dr.疾病名称)
                tmpLi.SubItems.Add(dr.入院日数.ToString)

                lvwTable.Items.Add(tmpLi)
            End If
        Next
        lvwTable.EndUpdate()
    End Sub

    Private Sub lvwTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvwTable.Click
        ' OK is enabled on any click on the list, whether or not a row ends up selected.
        cmdOK.Enabled = True

    End Sub

    Private Sub cmdUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpdate.Click
        'データ更新のため、疾病登録画面を表示
        Dim frm As New frmEntShippei
        Me.cmdOK.Enabled = False
        frm.mstrInitKamokuCd = Me.cboKamokuCD.Text
        frm.ShowDialog()
        frm.Dispose()
        'データ更新に伴い、リストビュー内容再表示
        Call frmSelectShippei_Load(Nothing, Nothing)
        If Me.cboKamokuCD.SelectedIndex <> -1 Then
            Call msubFillListView(Me.cboKamokuCD.SelectedItem.ToString)
        End If
    End Sub

    Private Sub lvwTable_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvwTable.DoubleClick
        ' A double-click confirms the dialog even when OK is disabled.
        Call cmdOK_Click(Nothing, Nothing)
    End Sub

    Private Sub frmSelectShippei_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        If mblnActivated = True Then
            With lvwTable
                ' The name column takes up the whole width change. For example, a form at 700 that
                ' started at 600, with a column that started at 200, gives a column width of 300.
                .Columns.Item(1).Width = mintColWith + (Me.Width - mSizeOrg.Width)
            End With
        End If
    End Sub

    Private Sub frmSelectShippei_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        'フォーム最初にアクティベートする場合のみ
        If mblnActivated = False Then
            'オリジナルのフォームサイズを設定
            mSizeOrg = Me.Size
            'アクティベート完了
            mblnActivated = True
            'オリジナルのカラム幅を保存
            With lvwTable
                ' Column 1 holds the disease name, which is the first subitem added in
                ' msubFillListView.
                mintColWith = .Columns.Item(1).Width
            End With
        End If
    End Sub
End Class
End Namespace
