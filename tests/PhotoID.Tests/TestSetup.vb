' PhotoID's forms are VB default instances (frmMain, frmDB, frmOpen... through My.Forms), and VB
' keeps those per thread, while the modules' globals (gCurrLayout, gFormFront, g_xmlLayout...) are
' shared by all threads. So:
' - every PhotoID test class carries <Collection("PhotoID")>: the tests run one after another,
'   never in parallel;
' - all code that touches forms or the modules runs through UI(...), on the one thread that owns
'   the forms (xunit may run consecutive tests on different threads).
<CollectionDefinition("PhotoID", DisableParallelization:=True)>
Public Class PhotoIDCollection
End Class

''' <summary>
''' The start behind the licence check, and the way to drive PhotoID's forms from a test:
''' Start (what MainInit sets, then SetGlobalVariables and frmMain), UI (run on the forms' thread),
''' MainForm, and answers to the modal dialogs the code opens (OnDialog, Reply, Typed, Press).
''' Message boxes never block: one with no Reply queued is closed with its first button, and its
''' text is kept in Messages.
''' </summary>
Public Module TestSetup
    Private ReadOnly jobs As New BlockingCollection(Of Action)
    Private uiThread As Thread
    Private ReadOnly dialogAnswers As New ConcurrentQueue(Of Action(Of Form))
    Private ReadOnly boxReplies As New ConcurrentQueue(Of String)
    Private started As Boolean = False
    Private stuck As ManualResetEventSlim

    ''' <summary>The texts of the message boxes shown since the last Start.</summary>
    Public ReadOnly Messages As New List(Of String)

    ''' <summary>Runs work on the forms' thread and waits for it (60 s at most); rethrows its error.</summary>
    Public Sub UI(ByVal work As Action)
        SyncLock jobs
            If uiThread Is Nothing Then
                uiThread = New Thread(AddressOf Pump) With {.IsBackground = True}
                uiThread.SetApartmentState(ApartmentState.STA)
                uiThread.Start()
            End If
        End SyncLock
        If Thread.CurrentThread Is uiThread Then
            work()
            Exit Sub
        End If
        ' A job that never ended (a test left a dialog or loop open) fails the later tests at once.
        If stuck IsNot Nothing AndAlso Not stuck.IsSet Then Throw New TimeoutException("PhotoID's UI thread is still blocked by an earlier test")
        Dim failure As ExceptionDispatchInfo = Nothing
        Dim done As New ManualResetEventSlim()
        stuck = done
        jobs.Add(Sub()
                     Try
                         work()
                     Catch ex As Exception
                         failure = ExceptionDispatchInfo.Capture(ex)
                     End Try
                     done.Set()
                 End Sub)
        If Not done.Wait(TimeSpan.FromSeconds(60)) Then Throw New TimeoutException("PhotoID's UI thread is blocked")
        If failure IsNot Nothing Then failure.Throw()
    End Sub

    Public Function UI(Of T)(ByVal work As Func(Of T)) As T
        Dim result As T
        UI(Sub() result = work())
        Return result
    End Function

    ''' <summary>frmMain's default instance (the one PhotoID's own code uses).</summary>
    Public ReadOnly Property MainForm As frmMain
        Get
            Return Global.PhotoID.My.MyProject.Forms.frmMain
        End Get
    End Property

    ''' <summary>frmDB's default instance, the data pane docked in frmMain.</summary>
    Public ReadOnly Property DataPane As frmDB
        Get
            Return Global.PhotoID.My.MyProject.Forms.frmDB
        End Get
    End Property

    ''' <summary>
    ''' MainInit ends the process at the licence check, so tests set what it sets: the paths, in
    ''' dataPath (when Nothing, a new temp folder with its default workspace, as after a first run).
    ''' Then SetGlobalVariables and frmMain, shown. A frmMain of an earlier Start is closed first
    ''' (which saves its PhotoID.cfg).
    ''' </summary>
    Public Function Start(Optional ByVal dataPath As String = Nothing) As String
        If dataPath Is Nothing Then
            dataPath = NewFolder()
            Directory.CreateDirectory(Path.Combine(dataPath, "Layouts"))
        End If
        UI(Sub()
               CloseMain()
               Messages.Clear()
               ' The test's output folder holds PhotoID.exe and the files beside it (Equipment.lst,
               ' Custom); the loaded assembly may be a shadow copy elsewhere.
               gAppExePath = AppDomain.CurrentDomain.BaseDirectory.TrimEnd(Path.DirectorySeparatorChar)
               gAppDataPath = dataPath
               gErrLogPath = Path.Combine(gAppDataPath, "ers.log")
               gIssueLogPath = Path.Combine(gAppDataPath, "Issue.log")
               gTempImg1 = Path.Combine(gAppDataPath, "im1.log")
               gTempImg2 = Path.Combine(gAppDataPath, "im2.log")
               gTempImg3 = Path.Combine(gAppDataPath, "im3.log")
               gCurrLayout = ""
               gIsOpened = False
               gFormFront = Nothing
               gFormBack = Nothing
               gRenderFront = Nothing
               gRenderBack = Nothing
               SetGlobalVariables()
               MainForm.Show()
               started = True
           End Sub)
        Return dataPath
    End Function

    ''' <summary>Closes the main window as the user does (FormClosing saves PhotoID.cfg).</summary>
    Public Sub CloseMain()
        UI(Sub()
               If started Then MainForm.Close()
               started = False
           End Sub)
    End Sub

    Public Function NewFolder() As String
        Dim strPath As String = Path.Combine(Path.GetTempPath(), "PhotoIDTests", Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(strPath)
        Return strPath
    End Function

    ''' <summary>Queues what to do with the next modal form that is not a message box.</summary>
    Public Sub OnDialog(ByVal answer As Action(Of Form))
        dialogAnswers.Enqueue(answer)
    End Sub

    ''' <summary>Queues the buttons to press in the next message boxes (e.g. "Yes", "No").</summary>
    Public Sub Reply(ByVal ParamArray buttons() As String)
        For Each strButton As String In buttons
            boxReplies.Enqueue(strButton)
        Next
    End Sub

    ''' <summary>An answer for frmInput (GetInput): types text and presses OK.</summary>
    Public Function Typed(ByVal text As String) As Action(Of Form)
        Return Sub(f)
                   AllControls(f).OfType(Of TextBox)().First().Text = text
                   Press("OK")(f)
               End Sub
    End Function

    ''' <summary>An answer that presses the button with this text.</summary>
    Public Function Press(ByVal text As String) As Action(Of Form)
        Return Sub(f) AllControls(f).OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = text).PerformClick()
    End Function

    Public Function AllControls(ByVal parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(AllControls(c)))
    End Function

    Private Sub Pump()
        Dim tmrDialogs As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler tmrDialogs.Tick, AddressOf AnswerDialog
        tmrDialogs.Start()
        Do
            Dim job As Action = Nothing
            If jobs.TryTake(job, 20) Then job()
            Application.DoEvents()
        Loop
    End Sub

    ' Runs inside the modal loops: answers the open modal form, one a tick.
    Private Sub AnswerDialog(ByVal sender As Object, ByVal e As EventArgs)
        Dim dialog As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Modal AndAlso f.Visible)
        If dialog Is Nothing Then Exit Sub
        If dialog.GetType().Name = "MessageBoxForm" Then
            Dim fText = dialog.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            Messages.Add(If(fText Is Nothing, dialog.Text, CStr(fText.GetValue(dialog))))
            Dim strButton As String = Nothing
            If boxReplies.TryDequeue(strButton) Then
                Press(strButton)(dialog)
            Else
                AllControls(dialog).OfType(Of Button)().First().PerformClick()
            End If
        Else
            Dim answer As Action(Of Form) = Nothing
            If dialogAnswers.TryDequeue(answer) Then answer(dialog) Else dialog.Close()
        End If
    End Sub
End Module
