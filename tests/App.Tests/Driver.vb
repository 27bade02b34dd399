Imports System.Reflection
Imports C1.Win.C1FlexGrid.Classic

''' <summary>
''' Drives the program as a user would: each test starts behind the password check on its own
''' copy of the shipped data file, answers modal dialogs from a timer, and clicks grid cells.
''' </summary>
Friend Module Driver

    ''' <summary>
    ''' Points the program at a fresh copy of the shipped data file and loads it, as Sub Main does.
    ''' </summary>
    Friend Function NewData() As String
        Dim strFile As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString() & ".xml")
        IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Cpath.xml"), strFile)
        XML_FILE_NAME = strFile
        gmyDB = DataFile()
        Return strFile
    End Function

    ''' <summary>The data file as a fresh start reads it.</summary>
    Friend Function DataFile() As Cpath
        Dim db As New Cpath
        db.ReadXml(XML_FILE_NAME)
        Return db
    End Function

    ''' <summary>
    ''' Runs pAction; each modal form it opens is handed, in turn, to the next handler. The handler
    ''' runs from the form's message queue, so it may open further dialogs itself.
    ''' </summary>
    Friend Sub WithDialogs(ByVal pAction As Action, ByVal ParamArray pHandlers() As Action(Of Form))
        Dim queue As New Queue(Of Action(Of Form))(pHandlers)
        Dim handled As New List(Of Form)
        Dim unexpected As New List(Of String)
        Dim errors As New List(Of Exception)
        For Each f As Form In Application.OpenForms
            handled.Add(f)
        Next
        Dim t As New Timer
        t.Interval = 150
        AddHandler t.Tick,
            Sub()
                For i As Integer = Application.OpenForms.Count - 1 To 0 Step -1
                    Dim f As Form = Application.OpenForms(i)
                    If f.Visible AndAlso Not handled.Contains(f) Then
                        handled.Add(f)
                        ' A form that no handler expects is closed and fails the test.
                        Dim h As Action(Of Form) = If(queue.Count > 0, queue.Dequeue(),
                            Sub(x As Form)
                                unexpected.Add(x.Text)
                                x.DialogResult = DialogResult.Cancel
                            End Sub)
                        ' A handler that fails closes its form and fails the test.
                        f.BeginInvoke(New Action(Sub()
                                                     Try
                                                         h(f)
                                                     Catch ex As Exception
                                                         errors.Add(ex)
                                                         f.DialogResult = DialogResult.Cancel
                                                         f.Close()
                                                     End Try
                                                 End Sub))
                        Exit For
                    End If
                Next
            End Sub
        t.Start()
        Try
            pAction()
        Finally
            t.Stop()
            t.Dispose()
        End Try
        If errors.Count > 0 Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(errors(0)).Throw()
        Assert.Equal(0, queue.Count)
        Assert.Empty(unexpected)
    End Sub

    ''' <summary>The text of a MessageBox form (Mono's keeps it in a private field).</summary>
    Friend Function MessageText(ByVal f As Form) As String
        Dim fi As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
        Return CStr(fi.GetValue(f))
    End Function

    ''' <summary>Answers a MessageBox with pResult, after checking its caption.</summary>
    Friend Function Answer(ByVal pCaption As String, ByVal pResult As DialogResult) As Action(Of Form)
        Return Sub(f As Form)
                   Assert.Equal(pCaption, f.Text)
                   f.DialogResult = pResult
               End Sub
    End Function

    Friend Function Find(Of T As Control)(ByVal pParent As Control, ByVal pName As String) As T
        Return CType(pParent.Controls.Find(pName, True)(0), T)
    End Function

    Friend Sub Invoke(ByVal pTarget As Object, ByVal pMethod As String, ByVal ParamArray pArgs() As Object)
        pTarget.GetType().GetMethod(pMethod, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(pTarget, pArgs)
    End Sub

    Friend Function GetField(ByVal pTarget As Object, ByVal pField As String) As Object
        Return pTarget.GetType().GetField(pField, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(pTarget)
    End Function

    ''' <summary>
    ''' Clicks cell (pintRow, pintCol) as the mouse would: the grid finds the cell under the
    ''' pointer, then MouseDown and MouseUp follow, and DoubleClick when asked.
    ''' </summary>
    Friend Sub ClickCell(ByVal grid As C1FlexGridClassic, ByVal pintRow As Integer, ByVal pintCol As Integer, Optional ByVal pblnDouble As Boolean = False, Optional ByVal pButton As MouseButtons = MouseButtons.Left)
        Dim x As Integer = -1
        Dim y As Integer = -1
        If pintRow > 0 And (pintRow < grid.TopRow Or pintRow >= grid.BottomRow) Then grid.TopRow = pintRow
        If pintCol > 1 And (pintCol < grid.LeftCol Or pintCol >= grid.RightCol) Then grid.LeftCol = pintCol
        For i As Integer = 1 To grid.ClientSize.Height - 1
            Invoke(grid, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, 1, i, 0))
            If grid.MouseRow = pintRow Then y = i : Exit For
        Next
        For i As Integer = 1 To grid.ClientSize.Width - 1
            Invoke(grid, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, i, y, 0))
            If grid.MouseCol = pintCol Then x = i : Exit For
        Next
        Assert.True(x >= 0 And y >= 0, "cell not on screen")
        Invoke(grid, "OnMouseDown", New MouseEventArgs(pButton, 1, x, y, 0))
        Invoke(grid, "OnMouseUp", New MouseEventArgs(pButton, 1, x, y, 0))
        If pblnDouble Then Invoke(grid, "OnDoubleClick", EventArgs.Empty)
    End Sub

    ''' <summary>Clicks row pintIndex of a list, as the mouse would.</summary>
    Friend Sub ClickItem(ByVal lvw As ListView, ByVal pintIndex As Integer)
        lvw.Items(pintIndex).Selected = True
        Invoke(lvw, "OnClick", EventArgs.Empty)
    End Sub

End Module
