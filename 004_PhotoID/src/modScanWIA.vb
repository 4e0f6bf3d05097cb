Imports System.Runtime.InteropServices

Module modScanWIA

    ' This function scans an image from the scanner and
    ' saves it directly to the given file
    Public Function ScanAcquireImage(ByVal TempFileName As String) As Boolean
        ' Any failure returns False, including a cancelled dialog, because CancelError is True and
        ' a cancel then raises an error.
        Try
            ' Get the WIA.CommonDialogClass COM object.
            Dim dlg As New Guid("850D1D11-70F3-4BE5-9A11-77AA6B2BB201")
            Dim wiaCommonDialog As WIA.CommonDialog = Activator.CreateInstance(Marshal.GetTypeFromCLSID(dlg))

            ' Use the WIA.CommonDialogClass.ShowAcquireImage method to 
            ' acquire an image from the scanner.
            Dim imgFile As WIA.ImageFile

            Dim gd As New Guid("A2E6DDA0-06EF-4DF3-B7BD-5AA224BB06E8")
            imgFile = Activator.CreateInstance(Marshal.GetTypeFromCLSID(gd))

            ' The three True flags always ask for the device, show the WIA dialog, and raise an
            ' error on cancel instead of returning Nothing.
            imgFile = wiaCommonDialog.ShowAcquireImage(WIA.WiaDeviceType.ScannerDeviceType,
                                                       WIA.WiaImageIntent.ColorIntent,
                                                       WIA.WiaImageBias.MaximizeQuality, "{00000000-0000-0000-0000-000000000000}", True, True, True)

            ' SaveFile raises an error if the file already exists, which also ends in False.
            imgFile.SaveFile(TempFileName)

            Application.DoEvents()

            wiaCommonDialog = Nothing
            imgFile = Nothing

            Return True

        Catch ex As Exception
            Return False

        End Try
    End Function
End Module
