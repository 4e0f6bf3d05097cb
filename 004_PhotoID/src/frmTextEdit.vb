Public Class frmTextEdit
    ''' <summary>
    ''' Stays False unless Update is pressed, so closing the form any other way reads as a cancelled
    ''' edit.
    ''' </summary>
    Dim m_OK As Boolean = False

    ''' <summary>
    ''' The caller reads this after the dialog closes to decide whether to apply the edited text.
    ''' </summary>
    Public ReadOnly Property ResponseValue() As Boolean
        Get
            Return m_OK
        End Get
    End Property
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        m_OK = True
        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        m_OK = False
        Me.Close()
    End Sub

    Private Sub C_Font_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C_Font.Click
        Dim dialog As New FontDialog
        dialog.FontMustExist = True
        dialog.AllowScriptChange = True
        dialog.AllowSimulations = True
        dialog.AllowVectorFonts = True
        dialog.AllowVerticalFonts = True
        dialog.Color = RichTextBox1.SelectionColor
        dialog.ShowApply = True
        dialog.ShowColor = True
        dialog.ShowEffects = True
        dialog.Font = RichTextBox1.SelectionFont
        ' Font and colour change only on OK; cancelling the dialog leaves the selection as it was.
        If dialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            RichTextBox1.SelectionFont = dialog.Font
            RichTextBox1.SelectionColor = dialog.Color
        End If

    End Sub

    Private Sub RichTextBox1_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RichTextBox1.SelectionChanged
        ' The Catch exists so that ResumeLayout still runs if reading the selection throws,
        ' keeping it paired with SuspendLayout.
        Try
            ToolStrip1.SuspendLayout()

            ' The Single size is converted to text implicitly, so a size of 9.75 shows as "9.75".
            C_SizeBox.Text = RichTextBox1.SelectionFont.Size

            C_BackColor.Checked = RichTextBox1.SelectionBullet 'aligned the bullet Checked state with the richtextbox

            C_Fonts.Text = RichTextBox1.SelectionFont.Name
            ' Contains is case-sensitive, so the same family in a different case is added as a new
            ' item.
            If Not C_Fonts.Items.Contains(RichTextBox1.SelectionFont.Name) Then
                'some fonts are undefined during compile time, and these are stored and added at runtime
                C_Fonts.Items.Add(RichTextBox1.SelectionFont.Name)
            End If

            'allign the checked states of the buttons to that of the richtest box
            C_Bold.Checked = RichTextBox1.SelectionFont.Bold
            C_Italic.Checked = RichTextBox1.SelectionFont.Italic
            C_Underline.Checked = RichTextBox1.SelectionFont.Underline
            ToolStrip1.ResumeLayout()

        Catch
            ToolStrip1.ResumeLayout()
        End Try
    End Sub

    ''' <summary>
    ''' Only the family changes; size, style, unit and character set are copied from the current
    ''' selection font.
    ''' </summary>
    Private Sub C_Fonts_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C_Fonts.SelectedIndexChanged
        'set stuff according to whatever is picked
        Dim fontname As String = C_Fonts.Text
        ' Without this check an unknown name would quietly fall back to another family instead of
        ' failing.
        If isFont(fontname) Then
            ' A selection of mixed fonts has no SelectionFont: the box's base font is used, as in Bold.
            Dim realfont As Font = If(RichTextBox1.SelectionFont, RichTextBox1.Font)
            RichTextBox1.SelectionFont = New Font(fontname, realfont.Size, realfont.Style, realfont.Unit, realfont.GdiCharSet)
        End If
    End Sub

    ''' <summary>
    ''' Typed sizes apply only on Enter, and the checks stop the Font constructor from getting
    ''' text it cannot convert or a size that is not above zero.
    ''' </summary>
    Private Sub C_SizeBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles C_SizeBox.KeyDown
        'if enter was pressed
        If e.KeyCode = Keys.Enter Then
            'if data was a number
            If C_SizeBox.Text <> "" And IsNumeric(C_SizeBox.Text) AndAlso CSng(C_SizeBox.Text) > 0 Then
                'do stuff
                Dim realfont As Font = If(RichTextBox1.SelectionFont, RichTextBox1.Font)
                RichTextBox1.SelectionFont = New Font(realfont.Name, C_SizeBox.Text, realfont.Style, realfont.Unit, realfont.GdiCharSet)
            End If

        End If
    End Sub

    ''' <summary>
    ''' The Catch swallows a failed conversion or font build, which leaves the selection unchanged.
    ''' </summary>
    Private Sub C_SizeBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles C_SizeBox.SelectedIndexChanged
        Try
            RichTextBox1.SelectionFont = New Font(RichTextBox1.SelectionFont.Name, C_SizeBox.Text, RichTextBox1.SelectionFont.Style, RichTextBox1.SelectionFont.Unit, RichTextBox1.SelectionFont.GdiCharSet)
            ' Returns the caret to the text so typing continues without clicking back.
            RichTextBox1.Focus()
        Catch ex As Exception

        End Try

    End Sub

    Private Sub C_Bold_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C_Bold.Click
        'Bold Text
        Dim realfont = RichTextBox1.SelectionFont 'changes to the current font
        ' SelectionFont is Nothing when the selection mixes fonts; the box's base font is then
        ' used, so family and size may change along with the style.
        If realfont Is Nothing Then realfont = RichTextBox1.Font 'if nothing selected, use the font of the richtext box

        'if null or checked, make current bullet point status unchecked/unbolded
        If realfont.Bold Then  'if bullet point had been on
            ' New Font(prototype, style) replaces the whole style, so every branch re-lists the
            ' flags to keep; the net effect only toggles Bold.
            If realfont.Underline And Not realfont.Italic Then  'if underline bullet point had been on
                'remove bold and satys underline
                realfont = New Font(realfont, FontStyle.Underline)

            ElseIf realfont.Italic And Not realfont.Underline Then 'if italic bullet point had been on
                'remove bold and stays italic
                realfont = New Font(realfont, FontStyle.Italic)

            ElseIf realfont.Italic And realfont.Underline Then 'if italic nad underline were on
                'remove bold and stay both underline and italic
                realfont = New Font(realfont, FontStyle.Italic Or FontStyle.Underline)
            Else
                'no other bullet points were acitvated and remove bold
                realfont = New Font(realfont, FontStyle.Regular)
            End If

        Else 'if previous state was unchecked

            If realfont.Underline And Not realfont.Italic Then 'if previous state was only underline
                'add bold to current underline font
                realfont = New Font(realfont, FontStyle.Bold Or FontStyle.Underline)

            ElseIf realfont.Italic And Not realfont.Underline Then 'if previous state were only italic
                'add bold to current italic font
                realfont = New Font(realfont, FontStyle.Bold Or FontStyle.Italic)

            ElseIf realfont.Italic And realfont.Underline Then
                ' Example: Italic and Underline were on, so all three flags are set.
                realfont = New Font(realfont, FontStyle.Bold Or FontStyle.Italic Or FontStyle.Underline)

            Else
                realfont = New Font(realfont, FontStyle.Bold)
            End If

        End If
        'changes checked of button (later)
        C_Bold.Checked = realfont.Bold
        'changes the font of the text
        RichTextBox1.SelectionFont = realfont
    End Sub

    ''' <summary>
    ''' Same pattern as bold: the branches keep the other flags and only toggle Italic.
    ''' </summary>
    Private Sub C_Italic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C_Italic.Click
        'Italicizes text
        Dim realfont = RichTextBox1.SelectionFont 'changes to the current font
        If realfont Is Nothing Then realfont = RichTextBox1.Font 'if nothing selected, use the font of the richtext box

        'if checked, make current italic status unchecked
        If realfont.Italic Then  'if italic had been on

            If realfont.Underline And Not realfont.Bold Then  'if underline had been on
                'remove italic and stays underline
                realfont = New Font(realfont, FontStyle.Underline)

            ElseIf realfont.Bold And Not realfont.Underline Then 'if bold had been on
                'remove italic and stays bold
                realfont = New Font(realfont, FontStyle.Bold)

            ElseIf realfont.Bold And realfont.Underline Then 'if bold and underline were on
                'remove italic and stay both bold and underline
                realfont = New Font(realfont, FontStyle.Bold Or FontStyle.Underline)

            Else
                'no other styles were activated and remove italic
                realfont = New Font(realfont, FontStyle.Regular)
            End If

        Else 'if previous state was unchecked

            If realfont.Underline And Not realfont.Bold Then 'if previous state was only underline
                'add italic to current underline font
                realfont = New Font(realfont, FontStyle.Italic Or FontStyle.Underline)

            ElseIf realfont.Bold And Not realfont.Underline Then 'if previous state was only bold
                'add italic to current bold font
                realfont = New Font(realfont, FontStyle.Bold Or FontStyle.Italic)

            ElseIf realfont.Bold And realfont.Underline Then
                realfont = New Font(realfont, FontStyle.Bold Or FontStyle.Italic Or FontStyle.Underline)

            Else
                realfont = New Font(realfont, FontStyle.Italic)
            End If

        End If
        'changes checked of button (later)
        C_Italic.Checked = realfont.Italic
        'changes the font of the text
        RichTextBox1.SelectionFont = realfont
    End Sub

    ''' <summary>
    ''' Same pattern as bold: the branches keep the other flags and only toggle Underline.
    ''' </summary>
    Private Sub C_Underline_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles C_Underline.Click
        'Underines Text
        Dim realfont = RichTextBox1.SelectionFont 'changes to the current font
        If realfont Is Nothing Then realfont = RichTextBox1.Font 'if nothing selected, use the font of the richtext box

        'if checked, make current underline status unchecked
        If realfont.Underline Then  'if underline had been on
            If realfont.Bold And Not realfont.Italic Then  'if bold had been on
                'remove underline and stays bold
                realfont = New Font(realfont, FontStyle.Bold)

            ElseIf realfont.Italic And Not realfont.Bold Then 'if italic had been on
                'remove underline and stays italic
                realfont = New Font(realfont, FontStyle.Italic)

            ElseIf realfont.Italic And realfont.Bold Then 'if italic and bold were on
                'remove underline and stay both bold and italic
                realfont = New Font(realfont, FontStyle.Bold Or FontStyle.Italic)
            Else
                'no other styles were activated and remove underline
                realfont = New Font(realfont, FontStyle.Regular)
            End If

        Else 'if previous state was unchecked

            If realfont.Bold And Not realfont.Italic Then 'if previous state was only bold
                'add underline to current bold font
                realfont = New Font(realfont, FontStyle.Bold Or FontStyle.Underline)

            ElseIf realfont.Italic And Not realfont.Bold Then 'if previous state was only italic
                'add underline to current italic font
                realfont = New Font(realfont, FontStyle.Italic Or FontStyle.Underline)

            ElseIf realfont.Italic And realfont.Bold Then
                realfont = New Font(realfont, FontStyle.Bold Or FontStyle.Italic Or FontStyle.Underline)

            Else
                realfont = New Font(realfont, FontStyle.Underline)
            End If

        End If
        'changes checked of button (later)
        C_Underline.Checked = realfont.Underline
        'changes the font of the text
        RichTextBox1.SelectionFont = realfont
    End Sub

    ''' <summary>
    ''' Button states are set first, then the alignment is applied to the selected paragraphs.
    ''' </summary>
    Private Sub C_AlignLeft_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles C_AlignLeft.Click
        s_Align(HorizontalAlignment.Left)
        RichTextBox1.SelectionAlignment = HorizontalAlignment.Left
    End Sub

    Private Sub C_AlignCenter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles C_AlignCenter.Click
        s_Align(HorizontalAlignment.Center)
        RichTextBox1.SelectionAlignment = HorizontalAlignment.Center
    End Sub

    Private Sub C_AlignRight_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles C_AlignRight.Click
        s_Align(HorizontalAlignment.Right)
        RichTextBox1.SelectionAlignment = HorizontalAlignment.Right
    End Sub

    Private Sub C_BackColor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles C_BackColor.Click
        ' Seeding the dialog with the current highlight makes OK without a change keep that
        ' colour.
        ColorDialog1.Color = RichTextBox1.SelectionBackColor
        If ColorDialog1.ShowDialog = DialogResult.OK Then
            RichTextBox1.SelectionBackColor = ColorDialog1.Color
        End If
        ' Focus returns to the text even when the colour dialog was cancelled.
        RichTextBox1.Focus()
    End Sub

    Private Sub C_Color_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles C_Color.Click
        ColorDialog1.Color = RichTextBox1.SelectionColor
        If ColorDialog1.ShowDialog = DialogResult.OK Then
            RichTextBox1.SelectionColor = ColorDialog1.Color
        End If
        RichTextBox1.Focus()
    End Sub

    'OTHER FUNCTIONS----------------------------------------------------------------
    'Verifies if obj is a font
    Private Function isFont(ByVal obj As String) As Boolean
        ' An unknown family name does not throw; GDI+ substitutes another family, so the check
        ' below compares names instead of relying on the Catch.
        Try
            'attempts to make font of that name
            Using realfont As New Font(obj, 8, FontStyle.Regular, GraphicsUnit.Document, 0)

                'if font was created by obj (font was created succsessfully)
                If realfont.Name.ToLower = obj.ToLower Then
                    ' The comparison ignores case, so "arial" matches a created "Arial".
                    Return True
                End If
            End Using
        Catch ex As Exception
            'error detected mean font didn't exist
            Return False
        End Try
        ' Reached when the created font's name differs, meaning a substitute family was used.
        Return False
    End Function

    ''' <summary>
    ''' Keeps the three alignment buttons mutually exclusive, with exactly one checked after any
    ''' alignment click.
    ''' </summary>
    Private Sub s_Align(ByVal al As HorizontalAlignment)
        If al = HorizontalAlignment.Left Then
            C_AlignLeft.Checked = True
            C_AlignCenter.Checked = False
            C_AlignRight.Checked = False
        End If

        If al = HorizontalAlignment.Center Then
            C_AlignCenter.Checked = True
            C_AlignLeft.Checked = False
            C_AlignRight.Checked = False
        End If

        If al = HorizontalAlignment.Right Then
            C_AlignRight.Checked = True
            C_AlignLeft.Checked = False
            C_AlignCenter.Checked = False
        End If

    End Sub

End Class
