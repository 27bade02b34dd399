Imports Microsoft.Win32.Registry
Imports Microsoft.Win32.RegistryKey

Namespace a
Partial Public Class frmPsw
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'Windows フォーム デザイナ サポートに必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub

    ''' <summary>
    ''' The caller sets this to the expected password before showing the form; if it is left as
    ''' Nothing, VB string comparison treats it as empty, so blank input matches.
    ''' </summary>
    Public mstrPsw As String
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Dim strPassword As String
        Dim objRgKey As Microsoft.Win32.RegistryKey

        ' Leading and trailing spaces are dropped before comparing, so " abc " matches "abc".
        strPassword = Trim(txtPsw.Text)

        ' CreateSubKey opens the key or creates it when absent, so the SetValue calls below need
        ' no existence check.
        objRgKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("SOFTWARE\ObnoVik1\OtasukeNrs\CP_Maker")

        '設定パスワードチェック
        If strPassword <> mstrPsw Then
            '初期パスワードのチェック（緊急処置）
            If strPassword = "UC2002" And Format(Now, "yyyy/MM/dd") < "2003/04/01" Then
                objRgKey.SetValue("PassWord", strPassword)
                Me.Close()
            Else
                ' On a mismatch the form stays open, and the whole entry is reselected so typing
                ' replaces it.
                MessageBox.Show("パスワードに誤りがあります。", "警告", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtPsw.Focus()
                txtPsw.Select(0, Len(txtPsw.Text))
            End If
        Else
            ' Matching input is saved under "PassWord" before the form closes.
            objRgKey.SetValue("PassWord", strPassword)
            Me.Close()

        End If

    End Sub


    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

End Class
End Namespace
