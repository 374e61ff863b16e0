Imports System.IO
Imports System.Reflection
Imports System.Runtime.ExceptionServices
Imports System.Threading

''' <summary>
''' Runs the program's forms as the program does, on a thread with a Windows Forms message loop,
''' and plays the user's part: clicks, handlers, the answers to modal dialogs.
''' </summary>
Friend Module modTestHelpers
    ''' <summary>
    ''' Settings go to a folder of this run's own, never to the user's.
    ''' </summary>
    Private ReadOnly sDataHome As String = PrepareDataHome()

    ''' <summary>
    ''' The one STA thread that makes and drives every form of the run: Mono's Windows Forms
    ''' hands background results to the thread that made its first control.
    ''' </summary>
    Private ReadOnly oUiQueue As New System.Collections.Concurrent.BlockingCollection(Of Action)
    Private ReadOnly oUiThread As Thread = StartUiThread()

    ''' <summary>
    ''' The modal dialogs answered in the current RunOnUi.
    ''' </summary>
    Public lfDialogs As New List(Of Form)

    Private Function PrepareDataHome() As String
        Dim sPath As String = Path.Combine(Path.GetTempPath(), "apiinfo-tests-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(sPath)
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", sPath)
        Return sPath
    End Function

    Private Function StartUiThread() As Thread
        Dim oThread As New Thread(Sub()
                                      SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
                                      For Each oAction As Action In oUiQueue.GetConsumingEnumerable()
                                          oAction()
                                      Next
                                  End Sub)
        oThread.IsBackground = True
        oThread.SetApartmentState(ApartmentState.STA)
        oThread.Start()
        Return oThread
    End Function

    ''' <summary>
    ''' Runs oAction on the UI thread and rethrows its failure; the forms it opened are closed
    ''' after it. A timer answers every modal dialog: its accept button where it has one, else
    ''' it is closed.
    ''' </summary>
    Public Sub RunOnUi(ByVal oAction As Action)
        Dim oError As ExceptionDispatchInfo = Nothing
        Using oDone As New ManualResetEventSlim()
            oUiQueue.Add(Sub()
                             lfDialogs.Clear()
                             Try
                                 Using oTimer As New System.Windows.Forms.Timer With {.Interval = 100}
                                     AddHandler oTimer.Tick, AddressOf AnswerDialogs
                                     oTimer.Start()
                                     oAction()
                                 End Using
                             Catch ex As Exception
                                 oError = ExceptionDispatchInfo.Capture(ex)
                             Finally
                                 ' A failure while closing is reported too, not left to end the run.
                                 Try
                                     For Each oForm As Form In Application.OpenForms.Cast(Of Form).ToList()
                                         oForm.Close()
                                         oForm.Dispose()
                                     Next
                                     Application.DoEvents()
                                 Catch ex As Exception
                                     If oError Is Nothing Then oError = ExceptionDispatchInfo.Capture(ex)
                                 End Try
                                 oDone.Set()
                             End Try
                         End Sub)
            oDone.Wait()
        End Using
        If oError IsNot Nothing Then oError.Throw()
    End Sub

    ''' <summary>
    ''' Starts the main window like the program; without bKeepSettings it is a first start.
    ''' </summary>
    Public Function StartMain(Optional ByVal bKeepSettings As Boolean = False) As frmMain
        Dim sSettings As String = Path.Combine(clsXml.GetSettingsPath(), "settings.xml")
        If Not bKeepSettings AndAlso File.Exists(sSettings) Then File.Delete(sSettings)

        Dim f As New frmMain
        f.Show()
        WaitFor(Function() f.dgAll.Rows.Count > 0)
        Return f
    End Function

    Private Sub AnswerDialogs(ByVal sender As Object, ByVal e As EventArgs)
        For Each oForm As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Not (oForm.Modal AndAlso oForm.Visible) Then Continue For
            If lfDialogs.Contains(oForm) Then
                ' Still open after its answer: closed, so that no run waits on it.
                oForm.Close()
            Else
                lfDialogs.Add(oForm)
                If oForm.AcceptButton IsNot Nothing Then
                    oForm.AcceptButton.PerformClick()
                Else
                    oForm.Close()
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Pumps the message loop until bDone holds, ten seconds at most.
    ''' </summary>
    Public Sub WaitFor(ByVal bDone As Func(Of Boolean))
        Dim dtEnd As DateTime = DateTime.Now.AddSeconds(10)
        Do
            Application.DoEvents()
            If bDone() Then Exit Sub
            Thread.Sleep(10)
        Loop While DateTime.Now < dtEnd
        Throw New TimeoutException("The window did not reach the state awaited.")
    End Sub

    ''' <summary>
    ''' Calls a Private event handler of frmMain, the way its event would.
    ''' </summary>
    Public Sub CallHandler(ByVal f As frmMain, ByVal sHandler As String, ByVal oSender As Object, ByVal e As EventArgs)
        GetType(frmMain).GetMethod(sHandler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, New Object() {oSender, e})
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Hands a key to the control as the message loop does: key down, its character where it
    ''' has one, key up, each first to PreProcessMessage, where the menus' shortcuts are.
    ''' </summary>
    Public Sub PressKey(ByVal oControl As Control, ByVal enKey As Keys, Optional ByVal sChar As String = "")
        Const WM_KEYDOWN As Integer = &H100, WM_KEYUP As Integer = &H101, WM_CHAR As Integer = &H102
        Dim oWndProc As MethodInfo = GetType(Control).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance)
        Dim lMessages As New List(Of Message) From {Message.Create(oControl.Handle, WM_KEYDOWN, New IntPtr(enKey), IntPtr.Zero)}
        If Len(sChar) > 0 Then lMessages.Add(Message.Create(oControl.Handle, WM_CHAR, New IntPtr(AscW(sChar)), IntPtr.Zero))
        lMessages.Add(Message.Create(oControl.Handle, WM_KEYUP, New IntPtr(enKey), IntPtr.Zero))
        For Each oMessage As Message In lMessages
            If Not oControl.PreProcessMessage(oMessage) Then oWndProc.Invoke(oControl, New Object() {oMessage})
            Application.DoEvents()
        Next
    End Sub

    Public Sub SelectItem(ByVal oCombo As ToolStripComboBox, ByVal sText As String)
        oCombo.SelectedIndex = oCombo.FindStringExact(sText)
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Chooses a category and waits until its entries are listed.
    ''' </summary>
    Public Sub SelectCategory(ByVal f As frmMain, ByVal sText As String)
        f.cmbSelection.SelectedIndex = f.cmbSelection.FindStringExact(sText)
        WaitFor(Function() f.tsCmbAPI.Enabled)
    End Sub

    ''' <summary>
    ''' Selects the rows holding these names, which writes the preview.
    ''' </summary>
    Public Sub SelectNames(ByVal dg As DataGridView, ByVal ParamArray sNames() As String)
        dg.ClearSelection()
        For Each oRow As DataGridViewRow In dg.Rows
            If sNames.Contains(oRow.Cells(0).Value.ToString) Then oRow.Selected = True
        Next
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Double-clicks each name in dgAll, collecting it into the selected list.
    ''' </summary>
    Public Sub Collect(ByVal f As frmMain, ByVal ParamArray sNames() As String)
        For Each sName As String In sNames
            Dim iRow As Integer = f.dgAll.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells(0).Value.ToString = sName).Index
            CallHandler(f, "dgAll_CellDoubleClick", f.dgAll, New DataGridViewCellEventArgs(0, iRow))
        Next
    End Sub

    Public Function Names(ByVal dg As DataGridView) As String()
        Return dg.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(0).Value.ToString).ToArray()
    End Function

    Public Function Preview() As String
        Return File.ReadAllText(Path.Combine(Path.GetTempPath(), "apiinfo_webdetail.htm"))
    End Function
End Module
