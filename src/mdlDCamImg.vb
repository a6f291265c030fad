Option Strict Off
Option Explicit On

''' <summary>
''' Each Declare binds on first call, so a missing DCamImg.dll raises DllNotFoundException there,
''' not at startup. The Declare default is Ansi, so characters in file names outside the system code
''' page are lost.
''' </summary>
Module mdlDCamImg

'------------------------------------------------------------
' flag (nConvType)

    Public Const DCAM_IMG_SAVECNVTYPE_AUTO As Integer = 0       ' Automatic adjustment
    Public Const DCAM_IMG_SAVECNVTYPE_FIXED As Integer = 1      ' nMinVal to nMaxVal
    Public Const DCAM_IMG_SAVECNVTYPE_SHIFT As Integer = 2      ' The node part of the pixel value

'------------------------------------------------------------
' Error code

    Public Const Code_Success As Integer = 0            ' Success
    ''' <summary>
    ''' These codes belong to DCamImg.dll. The dcCode_ list in mdlDCamLIB uses other numbers, e.g.
    ''' invalid parameter is 3 here but 9 there.
    ''' </summary>
    Public Const Code_Unknown As Integer = 1            ' An unspecified error
    Public Const Code_InvalidFileName As Integer = 2    ' The file name is not valid
    Public Const Code_InvalidParam As Integer = 3       ' At least one parameter is invalid.
    Public Const Code_ErrorFileLoad As Integer = 4      ' Failed to load the file.
    Public Const Code_ErrorFileSave As Integer = 5      ' Failed to save the file.
    Public Const Code_ErrorFileOpen As Integer = 6      ' Failed to open the file. 
    Public Const Code_ErrorFileRead As Integer = 7      ' Failed to Read the file.
    Public Const Code_ErrorMemory As Integer = 8        ' There is insufficient memory or low virtual memory 

'------------------------------------------------------------
' DCamImg.DLL

    Public Declare Function DcamImgBmpSave8 Lib "DCamImg.dll" (ByVal pszFileName As String, ByVal pBuffer As IntPtr, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal nConvType As Integer, ByVal nMinVal As Integer, ByVal nMaxVal As Integer, ByVal nShift As Integer) As Integer
    Public Declare Function DcamImgTiffGetInfo Lib "DCamImg.dll" (ByVal lpszFileName As String, ByRef pWidth As Integer, ByRef pHeight As Integer, ByRef pBitsPerPixel As Integer, ByRef pBitsUsed As Integer) As Integer
    ''' <summary>
    ''' Get the image size from DcamImgTiffGetInfo before sizing the buffer: a 640 x 480 image at 16
    ''' bits per pixel needs 640*480*2 = 614,400 bytes.
    ''' </summary>
    Public Declare Function DcamImgTiffLoad Lib "DCamImg.dll" (ByVal lpszFileName As String, ByVal pBuffer As IntPtr, ByVal nBufLength As Integer) As Integer
    Public Declare Function DcamImgTiffSave Lib "DCamImg.dll" (ByVal lpszFileName As String, ByVal pBuffer As IntPtr, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal nBitsPerPixel As Integer, ByVal nBitsUsed As Integer) As Integer
    ''' <summary>
    ''' Shared with DcamImgBmpSave8: nMinVal and nMaxVal give the range used with
    ''' DCAM_IMG_SAVECNVTYPE_FIXED.
    ''' </summary>
    Public Declare Function DcamImgTiffSave8 Lib "DCamImg.dll" (ByVal lpszFileName As String, ByVal pBuffer As IntPtr, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal nConvType As Integer, ByVal nMinVal As Integer, ByVal nMaxVal As Integer, ByVal nShift As Integer) As Integer
    Public Declare Function DcamImgGetLastError Lib "DCamImg.dll" () As Integer

End Module
