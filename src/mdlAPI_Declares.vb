' Holds the Windows message constant that frmMain.WndProc matches for device changes.
Option Strict Off
Option Explicit On
Module mdlAPI_Declares

    'Windows Message
    Public Const WM_DEVICECHANGE As Integer = &H219

End Module
