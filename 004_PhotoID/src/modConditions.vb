''' <summary>
''' Element conditions, kept for the whole layout in gConditions (saved with the layout as
''' "Conditions"), and the switch between the design faces and their rendered copies.
''' gConditions holds one line per element, "Face\Element=rules", where rules is the string
''' frmCondition saves: each rule followed by "|", e.g.
''' "IF [Custom.Dept] = [HR] Change (BackColor->-65536)|".
''' </summary>
Module modConditions

    ''' <summary>
    ''' The element's tree path ("Layout1\Front\Text1") without the layout's own name, so the rules
    ''' still find their element after the layout is saved under another name.
    ''' </summary>
    Private Function ConditionKey(ByVal elementPath As String) As String
        Dim aPath As String() = Split(elementPath, "\")
        If aPath.Length = 3 Then Return aPath(1) & "\" & aPath(2)
        Return elementPath
    End Function

    ''' <summary>The rules saved for the element, or "" when it has none.</summary>
    Public Function GetConditions(ByVal elementPath As String) As String
        Dim sKey As String = ConditionKey(elementPath) & "="
        For Each sLine As String In gConditions.Split(ControlChars.Lf)
            If sLine.StartsWith(sKey) Then Return sLine.Substring(sKey.Length)
        Next
        Return ""
    End Function

    ''' <summary>Replaces the element's rules; an empty string removes them.</summary>
    Public Sub UpdateConditions(ByVal elementPath As String, ByVal rules As String)
        Dim sKey As String = ConditionKey(elementPath) & "="
        Dim sNew As String = ""
        For Each sLine As String In gConditions.Split(ControlChars.Lf)
            If sLine.Length > 0 And Not sLine.StartsWith(sKey) Then sNew &= sLine & vbLf
        Next
        If rules.Length > 0 Then sNew &= sKey & rules & vbLf
        gConditions = sNew
    End Sub

    ''' <summary>
    ''' A new file in the layout's _images folder for the picture a rule sets, e.g.
    ''' "Front_Image1_2.jpg".
    ''' </summary>
    Public Function ConditionImageName(ByVal elementPath As String) As String
        ' The picture is written by Image.Save, which takes the path as the system spells it.
        Dim sBase As String = (frmMain.tssWorkspace.Text & gCurrLayout & "_images\").Replace("\"c, IO.Path.DirectorySeparatorChar) & ConditionKey(elementPath).Replace("\", "_") & "_"
        Dim n As Integer = 1
        Do While IO.File.Exists(sBase & n & ".jpg")
            n += 1
        Loop
        Return sBase & n & ".jpg"
    End Function

    ''' <summary>
    ''' Issue mode shows the rendered faces in place of the design faces; design mode closes them
    ''' and shows the design faces again.
    ''' </summary>
    Public Sub ShowRenderFaces(ByVal bIssue As Boolean)
        If Not gRenderFront Is Nothing Then gRenderFront.Dispose()
        If Not gRenderBack Is Nothing Then gRenderBack.Dispose()
        gRenderFront = Nothing
        gRenderBack = Nothing
        If gFormFront Is Nothing Then Exit Sub

        If bIssue Then
            gRenderFront = New frmRender
            gRenderFront.LoadFace(gFormFront)
            If frmMain.lProperties.Back And Not gFormBack Is Nothing Then
                gRenderBack = New frmRender
                gRenderBack.LoadFace(gFormBack)
            End If
        End If
        gFormFront.Visible = Not bIssue
        If Not gFormBack Is Nothing AndAlso Not gFormBack.IsDisposed Then gFormBack.Visible = Not bIssue And frmMain.lProperties.Back
    End Sub

End Module
