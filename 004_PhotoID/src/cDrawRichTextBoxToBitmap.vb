Imports System.Runtime.InteropServices
''' <summary>
''' Renders a RichTextBox's contents into a new bitmap of the control's size through EM_FORMATRANGE;
''' the caller owns the returned bitmap.
''' </summary>
Public Class cDrawRichTextBoxToBitmap

    Private Const WM_USER = &H400
    Private Const EM_FORMATRANGE = WM_USER + 57

    Private Structure CHARRANGE
        Public cpMin As Integer
        Public cpMax As Integer
    End Structure

    Private Structure RECT
        Public Left As Integer
        Public Top As Integer
        Public Right As Integer
        Public Bottom As Integer
    End Structure

    Private Structure FORMATRANGE
        Public hdc As IntPtr
        Public hdcTarget As IntPtr
        Public rc As RECT
        Public rcPage As RECT
        Public chrg As CHARRANGE
    End Structure

    'Tell Windows to draw the RTB's content into our Graphics object (pic)
    Private Declare Function SendMessageA Lib "USER32" _
    (ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wp As Boolean, _
    ByVal lp As IntPtr) As Integer


    Public Function DrawRTB(ByVal RTB As RichTextBox) As Bitmap

        Dim TargetBitmap As New Bitmap(RTB.Width, RTB.Height)

        Dim MyFormatRange As FORMATRANGE
        'create Bitmap and graphics object
        Dim pic As Graphics = Graphics.FromImage(TargetBitmap)

        'Clears the background
        'Necessary for transparent background (draws black otherwise)
        pic.Clear(RTB.BackColor)

        'set up RECTS and range information for RTB
        With MyFormatRange

            'Print only the page that is shown in the RTB (full page would show too big and small)
            .chrg.cpMin = 0
            .chrg.cpMax = RTB.TextLength - 1

            'Create return value
            .hdc = pic.GetHdc()
            ' The target DC is the bitmap's own, so text is laid out for the bitmap's resolution.
            .hdcTarget = .hdc

            'set up rectangle
            .rc.Left = 0
            .rc.Top = 0
            ' EM_FORMATRANGE takes rectangles in twips, 1440 per inch: 300 pixels at 96 dpi gives
            ' 4500.
            .rc.Right = TargetBitmap.Width * 1440 \ CInt(TargetBitmap.HorizontalResolution)
            .rc.Bottom = TargetBitmap.Height * 1440 \ CInt(TargetBitmap.VerticalResolution)
            .rcPage = .rc
        End With

        'Allocate memory and copy the structure into that memory
        Dim pointer As IntPtr = Marshal.AllocCoTaskMem( _
        Marshal.SizeOf(MyFormatRange))
        ' The message takes a pointer, so the structure is copied to unmanaged memory and freed
        ' once SendMessageA returns.
        Marshal.StructureToPtr(MyFormatRange, pointer, False)

        'send the message - the lp parameter contains pointer to our object
        Dim res As Integer = SendMessageA(RTB.Handle, EM_FORMATRANGE, _
        True, pointer)
        'a second message with a null pointer frees the control's cached device data
        SendMessageA(RTB.Handle, EM_FORMATRANGE, False, IntPtr.Zero)

        'deallocate the memory
        Marshal.FreeCoTaskMem(pointer)

        'Release return value
        pic.ReleaseHdc(MyFormatRange.hdc)
        pic.Dispose()

        Return TargetBitmap

    End Function
End Class
