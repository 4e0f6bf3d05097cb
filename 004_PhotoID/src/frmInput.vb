''' <summary>
''' One-line input for GetInput. strCaption is the title, ResponseValue the text typed ("" on
''' Cancel). AllowSpecialChars False keeps the text to letters, digits, spaces, "_" and "-";
''' AllowFirstToBeNumber False refuses a digit as the first character.
''' </summary>
Public Class frmInput
    Public AllowSpecialChars As Boolean = True
    Public AllowFirstToBeNumber As Boolean = True
    Public strCaption As String = ""
    Public ResponseValue As String = ""

    Private Sub frmInput_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Text = strCaption
        ResponseValue = ""
    End Sub

    Private Sub txtInput_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtInput.KeyPress
        If Char.IsControl(e.KeyChar) Then Exit Sub
        If AllowSpecialChars = False And Not (Char.IsLetterOrDigit(e.KeyChar) Or e.KeyChar = " "c Or e.KeyChar = "_"c Or e.KeyChar = "-"c) Then
            e.Handled = True
        End If
        If AllowFirstToBeNumber = False And txtInput.SelectionStart = 0 And Char.IsDigit(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ResponseValue = txtInput.Text.Trim
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        ResponseValue = ""
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
