' Lists the workspace's *.layout files by name and previews the selected layout's me.bmp from its
' "_images" folder. The workspace folder is read from frmMain's status strip. OK or a double-click
' stores the chosen name in gLayout2Open and closes with DialogResult.OK.
Imports System.IO
Public Class frmOpen


    Private Sub OK_Button_Click(sender As System.Object, e As System.EventArgs) Handles OK_Button.Click
        gLayout2Open = lstLayout.Text
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(sender As System.Object, e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frmOpen_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Dim Dir As String
        ' The preview path is built by appending to this text directly, so the text must end with
        ' a separator.
        Dir = frmMain.tssWorkspace.Text
        lstLayout.Items.Clear()
        PictureBox1.ImageLocation = ""

        Dim candidates() As String


        candidates = System.IO.Directory.GetFiles(Dir, "*.layout")
        For Each item In candidates
            Dim singleBreak As String

            ' The folder may end in "\" and the system may join with "/": the name follows either.
            singleBreak = item.Substring(item.LastIndexOfAny(New Char() {"\"c, "/"c}) + 1)
            ' Replace removes every ".layout", not only the extension: "a.layout.b.layout" becomes
            ' "a.b".
            lstLayout.Items.Add(singleBreak.Replace(".layout", ""))
        Next

        If lstLayout.Items.Count > 0 Then
            ' This raises SelectedIndexChanged, which loads the first preview. With no files, OK
            ' stores an empty name.
            lstLayout.SelectedIndex = 0


        End If
        ' Cancel is disabled while gArchiveModeDelete is set.
        Cancel_Button.Enabled = Not gArchiveModeDelete
    End Sub

    Private Sub lstLayout_DoubleClick(sender As System.Object, e As System.EventArgs) Handles lstLayout.DoubleClick
        ' The OK handler uses neither of its arguments, so Nothing is passed for both.
        OK_Button_Click(Nothing, Nothing)
    End Sub

    Private Sub lstLayout_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles lstLayout.SelectedIndexChanged

        Dim sImage As String
        sImage = frmMain.tssWorkspace.Text & lstLayout.Text & "_images\me.bmp"

        ' GDI+ opens the file itself, so "\" is made the system's separator.
        PictureBox1.ImageLocation = sImage.Replace("\"c, IO.Path.DirectorySeparatorChar)
    End Sub
End Class
