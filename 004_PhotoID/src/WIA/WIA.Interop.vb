' Declares the parts of the Windows Image Acquisition automation library that ScanAcquireImage
' uses: the common dialog that asks a device for an image, the image file it returns, and the
' enums that choose device type, intent and bias. CommonDialog and ImageFile each carry the same
' GUID as ICommonDialog and IImageFile, so an object of either kind exposes the methods declared
' on its I-interface. Those methods are reached by dispatch ID, and only the ones the scan needs
' are declared.
Option Strict Off
Option Explicit On

Imports PhotoID
Imports System.Runtime.InteropServices

Namespace Global.WIA

    <ComImport(),
    TypeIdentifier(),
    Guid("B4760F13-D9F3-4DF8-94B5-D225F86EE9A1")>
    Public Interface ICommonDialog
        ''' <summary>
        ''' The defaults apply only where a caller leaves arguments out. ScanAcquireImage passes all
        ''' seven, with CancelError True so that cancelling the dialog raises an error, which its
        ''' Catch turns into False.
        ''' </summary>
        <DispId(&H2)>
        Function ShowAcquireImage(
            <[In]> Optional DeviceType As WiaDeviceType = WiaDeviceType.UnspecifiedDeviceType,
            <[In]> Optional Intent As WiaImageIntent = WiaImageIntent.UnspecifiedIntent,
            <[In]> Optional Bias As WiaImageBias = WiaImageBias.MaximizeQuality,
            <[In], MarshalAs(UnmanagedType.BStr)> Optional FormatID As String = "{00000000-0000-0000-0000-000000000000}",
            <[In]> Optional AlwaysSelectDevice As Boolean = False,
            <[In]> Optional UseCommonUI As Boolean = True,
            <[In]> Optional CancelError As Boolean = False) As <MarshalAs(UnmanagedType.Interface)> ImageFile
    End Interface

    ''' <summary>
    ''' The interface of the CommonDialog class: ScanAcquireImage creates the object from the class's
    ''' CLSID and calls it through ICommonDialog.
    ''' </summary>
    <ComImport(),
    Guid("B4760F13-D9F3-4DF8-94B5-D225F86EE9A1"),
    CoClass(GetType(Object)),
    TypeIdentifier()>
    Public Interface CommonDialog
        Inherits ICommonDialog
    End Interface

    <ComImport(),
    TypeIdentifier(),
    Guid("F4243B65-3F63-4D99-93CD-86B6D62C5EB2")>
    Public Interface IImageFile
        ''' <summary>
        ''' Writes the image in its own format; the file must not exist yet.
        ''' </summary>
        <DispId(&H13)>
        Sub SaveFile(<[In], MarshalAs(UnmanagedType.BStr)> Filename As String)
    End Interface

    <ComImport(),
    Guid("F4243B65-3F63-4D99-93CD-86B6D62C5EB2"),
    CoClass(GetType(Object)),
    TypeIdentifier()>
    Public Interface ImageFile
        Inherits IImageFile
    End Interface

    <Guid("E1FCB780-C848-4076-9637-7609156F47A2"),
    TypeIdentifier("94a0e92d-43c0-494e-ac29-fd45948a5221", "WIA.WiaDeviceType")>
    Public Enum WiaDeviceType
        ''' <summary>
        ''' These values reach the COM method as plain numbers, so each must keep the number shown.
        ''' </summary>
        UnspecifiedDeviceType = 0
        ScannerDeviceType = 1
        CameraDeviceType = 2
        VideoDeviceType = 3
    End Enum

    <Guid("19E509B8-519E-48DE-90DC-D732144F7B9A"),
    TypeIdentifier("94a0e92d-43c0-494e-ac29-fd45948a5221", "WIA.WiaImageBias")>
    Public Enum WiaImageBias
        MinimizeSize = 65536
        MaximizeQuality = 131072
    End Enum

    <Guid("6165F914-C665-442C-B90B-D73DE216BE77"),
    TypeIdentifier("94a0e92d-43c0-494e-ac29-fd45948a5221", "WIA.WiaImageIntent")>
    Public Enum WiaImageIntent
        UnspecifiedIntent = 0
        ColorIntent = 1
        GrayscaleIntent = 2
        TextIntent = 4
    End Enum

End Namespace
