Imports Microsoft.Win32

''' <summary>The start: the password check, and the part behind it.</summary>
Public Class StartTests

    <Fact>
    Public Sub BehindTheCheck_OpensPathEditorWithShippedDepartments()
        NewData()
        ' The cast requires the first form built from an argument list holding only the executable
        ' name to be a frmEntPath; any other form type throws InvalidCastException and fails the
        ' test.
        Dim frm As frmEntPath = CType(mfrmFirst(New String() {"App.exe"}), frmEntPath)
        frm.Show()
        WithDialogs(Sub() frm.mnuNew.PerformClick(),
                    Sub(f As Form)
                        Dim sel As frmSelectShippei = CType(f, frmSelectShippei)
                        ' The items are compared as an ordered array, so both the three
                        ' departments and their order must match.
                        Assert.Equal(New Object() {"内科", "外科", "整形外科"}, sel.cboKamoku.Items.Cast(Of Object)().ToArray())
                        sel.cmdNG.PerformClick()
                    End Sub)
        ' Cancelling the selection with cmdNG must leave the grid disabled.
        Assert.False(frm.vsfGld.Enabled)
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub Password_WrongEntryIsRefusedWithWarning()
        Dim psw As New frmPsw
        psw.mstrPsw = "licensed"
        WithDialogs(Sub() psw.ShowDialog(),
                    Sub(f As Form)
                        psw.txtPsw.Text = "guess"
                        psw.cmdOk.PerformClick()
                        ' A refused entry keeps the dialog open, so Cancel is clicked explicitly
                        ' to end ShowDialog.
                        Assert.True(psw.Visible)
                        psw.cmdCancel.PerformClick()
                    End Sub,
                    Sub(f As Form)
                        Assert.Equal("パスワードに誤りがあります。", MessageText(f))
                        Answer("警告", DialogResult.OK)(f)
                    End Sub)
        ' CreateSubKey opens or creates the key, and the default "" covers a missing value; the
        ' refused entry must not have been saved as PassWord.
        Assert.NotEqual("guess", CStr(Registry.CurrentUser.CreateSubKey("SOFTWARE\ObnoVik1\OtasukeNrs\CP_Maker").GetValue("PassWord", "")))
    End Sub

    <Fact>
    Public Sub Main_LetsNoEntryPastTheCheckWithoutTheLicensedPassword()
        NewData()
        Dim blnOpened As Boolean = False
        ' On each 3000 ms tick, any open frmEntPath is recorded and closed.
        Dim guard As New Timer
        guard.Interval = 3000
        AddHandler guard.Tick, Sub()
                                   For Each f As Form In Application.OpenForms
                                       If TypeOf f Is frmEntPath Then blnOpened = True : f.Close() : Exit For
                                   Next
                               End Sub
        guard.Start()
        Dim enter As Func(Of String, Action(Of Form)) =
            Function(strEntry As String) Sub(f As Form)
                                             Dim psw As frmPsw = CType(f, frmPsw)
                                             psw.txtPsw.Text = strEntry
                                             psw.cmdOk.PerformClick()
                                             ' A dialog still visible after OK means the entry was
                                             ' refused, so Cancel closes it.
                                             If psw.Visible Then psw.cmdCancel.PerformClick()
                                         End Sub
        ' An empty entry matches the empty licensed password in frmPsw, yet Main goes no further.
        WithDialogs(Sub() modPublic.Main(), enter(""))
        ' The old emergency password has expired.
        WithDialogs(Sub() modPublic.Main(), enter("UC2002"), Answer("警告", DialogResult.OK))
        ' The guard is stopped before asserting; blnOpened becomes true only if a tick found
        ' frmEntPath open.
        guard.Stop()
        Assert.False(blnOpened)
    End Sub

End Class
