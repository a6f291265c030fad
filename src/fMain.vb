Option Strict Off
Option Explicit On

Friend Class fMain
    Inherits System.Windows.Forms.Form

    ' Example program to capture image and the image file save as tiff format.

    ' DCAM initialize,open
    ' DCAM set parameter ( driver mode... )
    ' DCAM capture,wait
    ' DCAM stop,close,uninitialize

    Private Sub cmdCapture_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCapture.Click

        Dim nStatus As Integer ' wait status
        Dim nWidth As Integer, nHeight As Integer ' image size.
        Dim nPixel As Integer ' number of image data pixels
        Dim nImgSizeByte As Integer ' number of byte of frame buffer.
        Dim uBuff() As Short, nBit As Integer

        '--- initialize variable ---
        nStatus = DCAM_WAITSTATUS_UNCOMPLETED
        nWidth = 0
        nHeight = 0
        nPixel = 0

        '--- initialize DCAM ---
        DcamInitialize()

        '--- open DCAM ---
        DcamOpen()

        '--- set DCAM parameter ---
        DcamSetDriveMode(DCAM_DRVMODE_STANDBY, 3000)
        DcamSetGain(1)
        DcamSetOffset(10)
        DcamSetBinning(DCAM_BINNING_1X1)
        DcamSetModelNumber(DCAM_MODEL_NUMBER01)
        DcamSetTriggerPolarity(DCAM_TRIGPOL_NEGATIVE)
        DcamSetTriggerMode(DCAM_TRIGMODE_EXT_LEVEL1)
        DcamSetTriggerMode(DCAM_TRIGMODE_INT)
        DcamGetBitPerPixel(nBit)
        DcamGetImageSize(nWidth, nHeight)
        nPixel = nWidth * nHeight
        ' If the array allocation fails, execution jumps to CleanUp so the camera is still stopped,
        ' closed and uninitialized.
        On Error GoTo CleanUp
        ReDim uBuff(nPixel - 1)
        On Error GoTo 0
        ' Two bytes per 16-bit pixel, e.g. 640 x 480 = 307200 pixels gives 614400 bytes.
        nImgSizeByte = nPixel * 2 ' buff size 2=16bit

        '--- Cature image ---

        Dim ptrImgBuffer As IntPtr = Runtime.InteropServices.Marshal.AllocHGlobal(nImgSizeByte)

        If (ptrImgBuffer <> IntPtr.Zero) Then

            '--- Cature image ---

            Call DcamCapture(ptrImgBuffer, nImgSizeByte)

            ' Repeats until DcamWait sets nStatus to DCAM_WAITSTATUS_COMPLETED. A failed DcamWait (e.g.
            ' no open unit) ends it with nStatus still DCAM_WAITSTATUS_UNCOMPLETED, which is reported
            ' below.
            Do

                If DcamWait(nStatus, 0) = 0 Then Exit Do

                If (nStatus = DCAM_WAITSTATUS_COMPLETED) Then Exit Do

            Loop

            ' Copies nPixel 16-bit values, which fills uBuff exactly.
            Call Runtime.InteropServices.Marshal.Copy(ptrImgBuffer, uBuff, 0, nPixel)

            '--- Save image as tiff format file. ---
            If nStatus = DCAM_WAITSTATUS_COMPLETED Then
                ' Saves from the unmanaged buffer, so this must run before FreeHGlobal.
                Call DcamImgTiffSave("Sample.tif", ptrImgBuffer, nWidth, nHeight, DCAM_BITPIXEL_16, nBit)
            Else
                MsgBox("Error Capture.", MsgBoxStyle.Critical)
            End If

        End If

CleanUp:
        Runtime.InteropServices.Marshal.FreeHGlobal(ptrImgBuffer)

        '--- DCAM stop, close DCAM, uninitialize DCAM ---
        DcamStop()
        DcamClose()
        DcamUninitialize()

    End Sub

End Class
