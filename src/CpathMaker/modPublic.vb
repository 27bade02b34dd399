Imports Microsoft.Win32

Namespace CpathMaker
''' <summary>
''' What all forms share: the data set and its file, the path editor's window bounds, and the
''' start of the program.
''' </summary>
Friend Module modPublic

    ''' <summary>
    ''' The licensed password is issued with each installation's build. It is empty here, and an
    ''' empty one matches nothing, so this build stops at frmPsw.
    ''' </summary>
    Private Const LICENSED_PASSWORD As String = ""
    Private Const REG_KEY As String = "SOFTWARE\ObnoVik1\OtasukeNrs\CP_Maker"

    Public gmyDB As Cpath
    Public XML_FILE_NAME As String = System.IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Cpath.xml")
    Public myPos As Point
    Public mySize As Size
    Public gblnEntPathLoad As Boolean
    Public gfrmEntPath As a.frmEntPath

    Public Sub Main()
        gmyDB = New Cpath
        gmyDB.ReadXml(XML_FILE_NAME)
        If mfblnPassword() Then
            Application.Run(mfrmFirst(Environment.GetCommandLineArgs()))
        End If
    End Sub

    ''' <summary>
    ''' Shows frmPsw unless the registry already holds the licensed password; True only if it
    ''' holds it afterwards.
    ''' </summary>
    Private Function mfblnPassword() As Boolean
        If Not mfblnLicensed() Then
            Dim objPswForm As New a.frmPsw
            objPswForm.mstrPsw = LICENSED_PASSWORD
            objPswForm.ShowDialog()
            objPswForm.Dispose()
        End If
        Return mfblnLicensed()
    End Function

    Private Function mfblnLicensed() As Boolean
        Dim regkey As RegistryKey = Registry.CurrentUser.CreateSubKey(REG_KEY)
        Return LICENSED_PASSWORD <> "" And CStr(regkey.GetValue("PassWord", "")) = LICENSED_PASSWORD
    End Function

    ''' <summary>
    ''' The part behind the password check: frmEntType with /type, else frmEntPath at the bounds
    ''' stored when it last closed.
    ''' </summary>
    Friend Function mfrmFirst(ByVal pstrArgs() As String) As Form
        Dim regkey As RegistryKey
        Dim objEntPathForm As a.frmEntPath

        If Array.IndexOf(pstrArgs, "/type") > 0 Then
            Return New frmEntType
        End If
        objEntPathForm = New a.frmEntPath
        regkey = Registry.CurrentUser.OpenSubKey(REG_KEY)
        If Not regkey Is Nothing AndAlso Not regkey.GetValue("LEFT") Is Nothing Then
            Dim objPos As New Point(CInt(regkey.GetValue("LEFT")), CInt(regkey.GetValue("TOP")))
            Dim objSize As New Size(CInt(regkey.GetValue("WIDTH")), CInt(regkey.GetValue("HEIGHT")))
            ' Applied once loaded: the form's auto-scaling would scale a size set before.
            AddHandler objEntPathForm.Load, Sub()
                                                objEntPathForm.Location = objPos
                                                objEntPathForm.ClientSize = objSize
                                            End Sub
        End If
        Return objEntPathForm
    End Function

End Module
End Namespace
