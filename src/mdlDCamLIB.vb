Option Strict Off
Option Explicit On

''' <summary>
''' Calls bind to DCamLIBM2.dll on first use, so a missing DLL or export raises DllNotFoundException
''' or EntryPointNotFoundException at that call.
''' </summary>
Module mdlDCamLIB

'------------------------------------------------------------
' Parameter value

    Public Const DCAM_BITPIXEL_8 As Integer = 8            ' Output 8 bit data
    ''' <summary>
    ''' Each value equals its bit count, e.g. DCAM_BITPIXEL_12 is 12.
    ''' </summary>
    Public Const DCAM_BITPIXEL_10 As Integer = 10          ' Output 10bit data
    Public Const DCAM_BITPIXEL_12 As Integer = 12          ' Output 12bit data
    Public Const DCAM_BITPIXEL_16 As Integer = 16          ' Output 16bit data

    Public Const DCAM_WAITSTATUS_COMPLETED As Integer = 0       ' All images are completed
    Public Const DCAM_WAITSTATUS_UNCOMPLETED As Integer = 1     ' Images aren't all complete yet

    ''' <summary>
    ''' With -1 as nTimeout a call has no time limit and can block indefinitely.
    ''' </summary>
    Public Const DCAM_WAIT_INFINITE As Integer = -1             ' Wait forever

    Public Const DCAM_UNTSTATE_NON As Integer = 0         ' Non
    Public Const DCAM_UNTSTATE_UNIT As Integer = 1        ' A camera unit is initialized.
    Public Const DCAM_UNTSTATE_NOUNIT As Integer = 2      ' There is no camera unit.
    Public Const DCAM_UNTSTATE_CONNECT As Integer = 3     ' The connection to the camera unit was established.
    Public Const DCAM_UNTSTATE_BOOT As Integer = 4        ' The camera unit was started already.

    Public Const DCAM_DRVMODE_IDLE As Integer = 0         ' Stand-by
    Public Const DCAM_DRVMODE_STANDBY As Integer = 1      ' The latest camera parameter is loaded into the memory.
                                                ' The camera unit is able to image with the latest parameter.
    Public Const DCAM_BINNING_1X1 As Integer = 0
    ''' <summary>
    ''' Binning values are codes, not factors: 2x2 is 1, so never scale a size by this value.
    ''' </summary>
    Public Const DCAM_BINNING_2X2 As Integer = 1

    ''' <summary>
    ''' Trigger modes are 0, 2 and 4, not consecutive, so a list position cannot be passed as the
    ''' mode.
    ''' </summary>
    Public Const DCAM_TRIGMODE_INT As Integer = 0         ' Imaging in synchronization with an internal signal
    Public Const DCAM_TRIGMODE_EXT_LEVEL1 As Integer = 2  ' Imaging in synchronization with the External, level sensitive.
                                                ' Exposure time is determined by the External pulse width.
    Public Const DCAM_TRIGMODE_EXT_EDGE1 As Integer = 4   ' Imaging in synchronization with the External edge trigger.
                                                ' Exposure time is determined by SetExposureTime.

    Public Const DCAM_TRIGPOL_POSITIVE As Integer = 0     ' (Obsolete)
    Public Const DCAM_TRIGPOL_NEGATIVE As Integer = 1     ' (Obsolete)

    ''' <summary>
    ''' Model numbers run 0, 4, 1, 5, out of order; map each choice by its name, not by its
    ''' position.
    ''' </summary>
    Public Const DCAM_MODEL_NUMBER01 As Integer = 0       ' Compatible
    Public Const DCAM_MODEL_NUMBER02 As Integer = 4       ' Compatible
    Public Const DCAM_MODEL_NUMBER03 As Integer = 1       ' It becomes a bright scene.
    Public Const DCAM_MODEL_NUMBER04 As Integer = 5       ' It becomes a bright scene.


'------------------------------------------------------------
' Unit Information Type

    Public Const DCAM_UNTINF_TYPE As Integer = 0                      ' The camera model name string
    Public Const DCAM_UNTINF_SERIALNO As Integer = 1                  ' The camera serial number string
    Public Const DCAM_UNTINF_VERSION As Integer = 2                   ' The version string of the camera firmware
    Public Const DCAM_UNTINF_SENSOR_LNO_SNO As Integer = 3            ' The sensor serial number of the camera

'------------------------------------------------------------
' TRANSFERRATE_TYPE

    Public Const DCAM_TRANSRATE_USB11 As Integer = 0         ' In the case of USB1.1
    Public Const DCAM_TRANSRATE_USB20 As Integer = 1         ' In the case of USB2.0


'------------------------------------------------------------
' Error code

    Public Const dcCode_Success As Integer = 0               ' Success
    ''' <summary>
    ''' Values are not contiguous (7 and 8 unused, then 100 and up), so compare results only against
    ''' these dcCode_ names.
    ''' </summary>
    Public Const dcCode_Unknown As Integer = 1               ' An unspecified error
    Public Const dcCode_NoInit As Integer = 2                ' The library is not initialized.
    Public Const dcCode_AlreadyInit As Integer = 3           ' DcamInitialize() is executed already.
    Public Const dcCode_NoDriver As Integer = 4              ' The device driver is invalid or cannot be accessed.
    Public Const dcCode_NoMemory As Integer = 5              ' There is insufficient memory or low virtual memory 
    Public Const dcCode_NotConnected As Integer = 6          ' Failed in connecting a camera. 
    Public Const dcCode_InvalidParam As Integer = 9          ' At least one parameter is invalid.
    Public Const dcCode_UnitAnomaly As Integer = 100         ' The camera unit caused some errors.
    Public Const dcCode_Overrun As Integer = 110             ' Overrun an image buffer
    Public Const dcCode_Timeout As Integer = 111             ' Timeout
    Public Const dcCode_AlreadyStart As Integer = 120        ' Imaging is already in execution.

'------------------------------------------------------------
' Functions

    Public Declare Function DcamInitialize Lib "DCamLIBM2.dll" () As Integer
    ''' <summary>
    ''' dcCode_NoInit and dcCode_AlreadyInit tie every other call to a single earlier
    ''' DcamInitialize.
    ''' </summary>
    Public Declare Function DcamUninitialize Lib "DCamLIBM2.dll" () As Integer
    Public Declare Function DcamOpen Lib "DCamLIBM2.dll" () As Integer
    Public Declare Function DcamClose Lib "DCamLIBM2.dll" () As Integer

    Public Declare Function DcamGetImageSize Lib "DCamLIBM2.dll" (ByRef pWidth As Integer, ByRef pHeight As Integer) As Integer
    Public Declare Function DcamGetBitPerPixel Lib "DCamLIBM2.dll" (ByRef pBit As Integer) As Integer
    Public Declare Function DcamGetFrameBytes Lib "DCamLIBM2.dll" (ByRef pFrameBytes As Integer) As Integer

    ''' <summary>
    ''' nBuffSize tells the library how many bytes pImageBuff points to; DcamGetFrameBytes gives the
    ''' frame size to allocate against.
    ''' </summary>
    Public Declare Function DcamCapture Lib "DCamLIBM2.dll" (ByVal pImageBuff As IntPtr, ByVal nBuffSize As Integer) As Integer
    Public Declare Function DcamCaptureReverseX Lib "DCamLIBM2.dll" (ByVal pImageBuff As IntPtr, ByVal nBuffSize As Integer) As Integer
    Public Declare Function DcamStop Lib "DCamLIBM2.dll" () As Integer
    ''' <summary>
    ''' pStatus receives DCAM_WAITSTATUS_COMPLETED or DCAM_WAITSTATUS_UNCOMPLETED; nTimeout accepts
    ''' DCAM_WAIT_INFINITE.
    ''' </summary>
    Public Declare Function DcamWait Lib "DCamLIBM2.dll" (ByRef pStatus As Integer, ByVal nTimeout As Integer) As Integer

    Public Declare Function DcamSetGain Lib "DCamLIBM2.dll" (ByVal nGain As Integer) As Integer
    Public Declare Function DcamGetGain Lib "DCamLIBM2.dll" (ByRef pGain As Integer) As Integer
    Public Declare Function DcamSetOffset Lib "DCamLIBM2.dll" (ByVal nOffset As Integer) As Integer
    Public Declare Function DcamGetOffset Lib "DCamLIBM2.dll" (ByRef pOffset As Integer) As Integer

    Public Declare Function DcamSetDriveMode Lib "DCamLIBM2.dll" (ByVal nMode As Integer, ByVal nTimeout As Integer) As Integer
    Public Declare Function DcamGetDriveMode Lib "DCamLIBM2.dll" (ByRef pMode As Integer) As Integer
    Public Declare Function DcamSetBinning Lib "DCamLIBM2.dll" (ByVal nBinning As Integer) As Integer
    Public Declare Function DcamGetBinning Lib "DCamLIBM2.dll" (ByRef pBinning As Integer) As Integer
    Public Declare Function DcamSetTriggerMode Lib "DCamLIBM2.dll" (ByVal nMode As Integer) As Integer
    Public Declare Function DcamGetTriggerMode Lib "DCamLIBM2.dll" (ByRef pMode As Integer) As Integer
    Public Declare Function DcamSetTriggerPolarity Lib "DCamLIBM2.dll" (ByVal nPolarity As Integer) As Integer
    Public Declare Function DcamGetTriggerPolarity Lib "DCamLIBM2.dll" (ByRef pPolarity As Integer) As Integer
    Public Declare Function DcamSetExposureTime Lib "DCamLIBM2.dll" (ByVal nTime As Integer) As Integer
    Public Declare Function DcamGetExposureTime Lib "DCamLIBM2.dll" (ByRef pTime As Integer) As Integer
    Public Declare Function DcamSetModelNumber Lib "DCamLIBM2.dll" (ByVal nType As Integer) As Integer
    Public Declare Function DcamGetModelNumber Lib "DCamLIBM2.dll" (ByRef pType As Integer) As Integer

    Public Declare Function DcamLoadParameters Lib "DCamLIBM2.dll" (ByVal nTimeout As Integer) As Integer
    Public Declare Function DcamStoreParameters Lib "DCamLIBM2.dll" () As Integer


    ''' <summary>
    ''' String arguments here are output buffers: pass a string already filled to nBuffSize
    ''' characters, e.g. New String(" "c, 256) with 256, then cut the result at the first null
    ''' character.
    ''' </summary>
    Public Declare Function DcamGetVersion Lib "DCamLIBM2.dll" (ByVal szVersion As String, ByVal nBuffSize As Integer) As Integer
    Public Declare Function DcamGetDriverVersion Lib "DCamLIBM2.dll" (ByVal szVersion As String, ByVal nBuffSize As Integer) As Integer
    Public Declare Function DcamGetFirmwareVersion Lib "DCamLIBM2.dll" (ByVal szVersion As String, ByVal nBuffSize As Integer) As Integer
    ''' <summary>
    ''' nType takes a DCAM_UNTINF_ value.
    ''' </summary>
    Public Declare Function DcamGetUnitInformation Lib "DCamLIBM2.dll" (ByVal nType As Integer, ByVal szBuff As String, ByVal nBuffSize As Integer) As Integer

    ''' <summary>
    ''' pType receives DCAM_TRANSRATE_USB11 or DCAM_TRANSRATE_USB20.
    ''' </summary>
    Public Declare Function DcamGetTransferRateType Lib "DCamLIBM2.dll" (ByRef pType As Integer) As Integer
    ''' <summary>
    ''' pState receives one of the DCAM_UNTSTATE_ values.
    ''' </summary>
    Public Declare Function DcamGetUnitState Lib "DCamLIBM2.dll" (ByRef pState As Integer) As Integer
    Public Declare Function DcamGetLastError Lib "DCamLIBM2.dll" () As Integer

End Module
