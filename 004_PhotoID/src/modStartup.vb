''' <summary>
''' Starts the program. If another process with the same name is already running, it shows a warning
''' and ends; otherwise it runs initialisation and shows the main form modally until it closes.
''' </summary>
Module modStartup
    Public Sub Main()
        Call CheckForExistingInstance()

        MainInit()
        SetGlobalVariables()
        frmMain.ShowDialog()

    End Sub

    Public Sub CheckForExistingInstance()
        If (Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName).Length > 1) Then
            MessageBox.Show("Another Instance of this process is already running", "Multiple Instances Forbidden", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Application.Exit()
            End
        End If

    End Sub


End Module
