''' <summary>
''' Edits the shared TheServerAddr. The box starts with its current value. OK overwrites rs.ini
''' beside the program with the text alone, then updates TheServerAddr and closes.
''' </summary>
Public Class frmSetAddr

    Private Sub frmSetAddr_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtServerAddr.Text = TheServerAddr
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            Dim objWriter As New StreamWriter(Application.StartupPath & "\rs.ini", False)
            objWriter.WriteLine(txtServerAddr.Text)
            objWriter.Close()
            ' Reached only after the write succeeds, so a failed write leaves TheServerAddr
            ' unchanged and the dialog open.
            TheServerAddr = txtServerAddr.Text
            Me.Close()
        Catch ex As Exception
            MsgBox("The file rs.ini could not be written." & vbCr & vbCr & ex.Message, MsgBoxStyle.Critical, "Activation Wizard")
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

End Class
