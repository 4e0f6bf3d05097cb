''' <summary>
''' Move and resize handles for the selected layer of a face: dragging the layer moves it, dragging
''' one of the eight handles around it resizes it. Each move or resize is written to the layer's
''' uProperties. The handles have no name, so the face neither selects nor saves them.
''' </summary>
Public Class clsControlMoveSize
    Private Const HANDLE_SIZE As Integer = 7
    Private Const MIN_SIZE As Integer = 8

    Private m_Control As Control
    Private m_Handles() As Panel
    Private m_Visible As Boolean = False
    Private m_Start As Point
    Private m_Dragging As Boolean = False

    Public ReadOnly Property IsVisible() As Boolean
        Get
            Return m_Visible
        End Get
    End Property

    ''' <summary>
    ''' Shows the handles around ctrl; its signature lets it handle a layer's Click.
    ''' </summary>
    Public Sub SelectControl(ByVal sender As Object, ByVal e As EventArgs)
        Dim ctrl As Control = CType(sender, Control)
        If ctrl.Parent Is Nothing Then Exit Sub
        If m_Control IsNot ctrl Then
            Detach()
            m_Control = ctrl
            AddHandler m_Control.MouseDown, AddressOf Control_MouseDown
            AddHandler m_Control.MouseMove, AddressOf Control_MouseMove
            AddHandler m_Control.MouseUp, AddressOf Control_MouseUp
            ' A change in the property grid moves the handles too.
            AddHandler m_Control.LocationChanged, AddressOf Control_Moved
            AddHandler m_Control.SizeChanged, AddressOf Control_Moved
        End If
        If m_Handles Is Nothing Then
            ReDim m_Handles(7)
            Dim aCursors() As Cursor = {Cursors.SizeNWSE, Cursors.SizeNS, Cursors.SizeNESW, Cursors.SizeWE, _
                                        Cursors.SizeNWSE, Cursors.SizeNS, Cursors.SizeNESW, Cursors.SizeWE}
            For i As Integer = 0 To 7
                m_Handles(i) = New Panel
                m_Handles(i).Size = New Size(HANDLE_SIZE, HANDLE_SIZE)
                m_Handles(i).BackColor = Color.Black
                m_Handles(i).Cursor = aCursors(i)
                m_Handles(i).Tag = i
                AddHandler m_Handles(i).MouseDown, AddressOf Control_MouseDown
                AddHandler m_Handles(i).MouseMove, AddressOf Handle_MouseMove
                AddHandler m_Handles(i).MouseUp, AddressOf Control_MouseUp
            Next
        End If
        For Each pnl As Panel In m_Handles
            If pnl.Parent IsNot m_Control.Parent Then m_Control.Parent.Controls.Add(pnl)
            pnl.Visible = True
            pnl.BringToFront()
        Next
        m_Visible = True
        PlaceHandles()
    End Sub

    ''' <summary>
    ''' Hides the handles and lets the layer go; bUpdate writes its place and size to uProperties.
    ''' </summary>
    Public Sub Remove(ByVal bUpdate As Boolean)
        If m_Handles IsNot Nothing Then
            For Each pnl As Panel In m_Handles
                If pnl.Parent IsNot Nothing Then pnl.Parent.Controls.Remove(pnl)
            Next
        End If
        m_Visible = False
        If bUpdate And m_Control IsNot Nothing Then UpdateProperties()
        Detach()
    End Sub

    Private Sub Detach()
        If m_Control Is Nothing Then Exit Sub
        RemoveHandler m_Control.MouseDown, AddressOf Control_MouseDown
        RemoveHandler m_Control.MouseMove, AddressOf Control_MouseMove
        RemoveHandler m_Control.MouseUp, AddressOf Control_MouseUp
        RemoveHandler m_Control.LocationChanged, AddressOf Control_Moved
        RemoveHandler m_Control.SizeChanged, AddressOf Control_Moved
        m_Control = Nothing
    End Sub

    Private Sub PlaceHandles()
        If Not m_Visible Then Exit Sub
        Dim r As Rectangle = m_Control.Bounds
        Dim h As Integer = HANDLE_SIZE \ 2
        Dim xs() As Integer = {r.Left, r.Left + r.Width \ 2, r.Right, r.Right, r.Right, r.Left + r.Width \ 2, r.Left, r.Left}
        Dim ys() As Integer = {r.Top, r.Top, r.Top, r.Top + r.Height \ 2, r.Bottom, r.Bottom, r.Bottom, r.Top + r.Height \ 2}
        For i As Integer = 0 To 7
            m_Handles(i).Location = New Point(xs(i) - h, ys(i) - h)
        Next
    End Sub

    Private Sub Control_Moved(ByVal sender As Object, ByVal e As EventArgs)
        PlaceHandles()
    End Sub

    Private Sub UpdateProperties()
        Dim objElement As Object = m_Control
        objElement.uProperties.Location = m_Control.Location
        objElement.uProperties.ElementSize = m_Control.Size
        frmMain.PropertyGrid1.Refresh()
    End Sub

    ' The layer and the handle follow the mouse, so the pointer stays where it was pressed on them
    ' and its offset from m_Start is the step of the drag.
    Friend Sub Control_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
        If e.Button <> MouseButtons.Left Then Exit Sub
        m_Start = e.Location
        m_Dragging = True
    End Sub

    Friend Sub Control_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs)
        If Not m_Dragging Or m_Control Is Nothing Then Exit Sub
        m_Control.Location = New Point(m_Control.Left + e.X - m_Start.X, m_Control.Top + e.Y - m_Start.Y)
        PlaceHandles()
    End Sub

    Friend Sub Handle_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs)
        If Not m_Dragging Or m_Control Is Nothing Then Exit Sub
        Dim nHandle As Integer = CInt(CType(sender, Control).Tag)
        Dim dx As Integer = e.X - m_Start.X
        Dim dy As Integer = e.Y - m_Start.Y
        Dim r As Rectangle = m_Control.Bounds
        ' Handles 0 to 7 run clockwise from the top-left corner.
        If nHandle = 0 Or nHandle = 6 Or nHandle = 7 Then
            dx = Math.Min(dx, r.Width - MIN_SIZE)
            r.X += dx : r.Width -= dx
        ElseIf nHandle >= 2 And nHandle <= 4 Then
            r.Width = Math.Max(r.Width + dx, MIN_SIZE)
        End If
        If nHandle <= 2 Then
            dy = Math.Min(dy, r.Height - MIN_SIZE)
            r.Y += dy : r.Height -= dy
        ElseIf nHandle >= 4 And nHandle <= 6 Then
            r.Height = Math.Max(r.Height + dy, MIN_SIZE)
        End If
        m_Control.Bounds = r
        PlaceHandles()
    End Sub

    Friend Sub Control_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs)
        If Not m_Dragging Then Exit Sub
        m_Dragging = False
        If m_Control IsNot Nothing Then UpdateProperties()
    End Sub
End Class
