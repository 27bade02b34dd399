Namespace a
Partial Public Class frmEntShippei

    ' 呼び元で設定してください。
    Public mstrInitKamokuCd As String

    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Shows the rows of the department mstrInitKamokuCd only; rows added here take its code.
    ''' </summary>
    Private Sub frmEntShippei_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Set before the binding, so a row the grid adds already meets the view's filter and stays
        ' in the grid after it is committed.
        gmyDB.疾病マスタ.Columns("診療科目コード").DefaultValue = mstrInitKamokuCd
        ' Single quotes are doubled so any code keeps the filter valid; for example, K'2 gives
        ' [診療科目コード] = 'K''2'.
        DataGrid1.SetDataBinding(New DataView(gmyDB.疾病マスタ, "[診療科目コード] = '" & Replace(mstrInitKamokuCd, "'", "''") & "'", "", DataViewRowState.CurrentRows), "")
    End Sub

    Private Sub frmEntShippei_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Reset before saving, so diseases added elsewhere later do not inherit this department
        ' code.
        gmyDB.疾病マスタ.Columns("診療科目コード").DefaultValue = DBNull.Value
        '閉じるときにXMLファイルを作る
        Try
            gmyDB.WriteXml(XML_FILE_NAME)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
End Namespace
