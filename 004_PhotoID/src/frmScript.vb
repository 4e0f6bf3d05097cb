''' <summary>
''' Lists the .vbs files in the current layout's image folder under the workspace, loads the
''' selected one into an editable text box, and runs that text with VBScript. Choosing a file
''' enables Run and loads its contents. Run executes whatever the box holds, closing the form on
''' success and reporting failure otherwise. strLocalPath is set at load and reused when each file
''' is read.
''' </summary>
Public Class frmScript
    Private strLocalPath As String = ""

    Private Sub frmScript_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim s As System.IO.DirectoryInfo
        Dim f As System.IO.FileInfo
        Dim arrF As System.IO.FileInfo()

        ' The workspace text is joined directly to the layout name, so it must already end with a
        ' path separator.
        strLocalPath = frmMain.tssWorkspace.Text & gCurrLayout & "_images\"
        ' If the folder is missing, the list is left untouched.
        If System.IO.Directory.Exists(strLocalPath) = True Then


            s = New System.IO.DirectoryInfo(strLocalPath)
            arrF = s.GetFiles("*.vbs")

            Me.lstScript.Items.Clear()
            For Each f In arrF
                Me.lstScript.Items.Add(f.Name)
            Next

        End If


    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstScript.SelectedIndexChanged
        ' Empty text means nothing is selected, so Run stays off.
        If Me.lstScript.Text = "" Then
            Me.btnRun.Enabled = False
        Else
            Me.btnRun.Enabled = True
            LoadScript()
        End If

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click

        Me.Close()

    End Sub

    Private Sub btnRun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRun.Click

        Dim script As MSScriptControl.ScriptControlClass
        Dim hasErr As Boolean = False

        Me.Cursor = Cursors.WaitCursor

        Try

            script = New MSScriptControl.ScriptControlClass()

            script.Language = "VBScript"
            script.AddCode(Me.txtScript.Text)
            ' The script must define a parameterless Main, or the call fails and is reported as an
            ' error.
            script.Run("Main", New Object() {})

        Catch ex As Exception
            hasErr = True
        End Try

        ' The catch handles every exception, so the cursor is always restored here.
        Me.Cursor = Cursors.Default

        If hasErr = True Then
            ' error 
            MsgBox("Run script ERROR!")
        Else
            ' close the form
            Me.Close()
        End If


    End Sub

    Private Sub LoadScript()

        Dim sRead As IO.StreamReader

        Try
            sRead = New IO.StreamReader(strLocalPath & Me.lstScript.Text)
            Me.txtScript.Text = sRead.ReadToEnd()
            sRead.Close()

        Catch ex As Exception
            ' A file that cannot be read leaves no earlier script for Run.
            Me.txtScript.Text = ""
        End Try

    End Sub

End Class
