' Lets the user open and close a device unit through the Dcam calls and shows the unit's state in
' lblState. m_UntOpenFlag records whether the form opened the unit. The Connect and Disconnect
' buttons change it only when their call reports success. Closing the form closes the unit while
' the flag is set. WndProc sends WM_DEVICECHANGE messages to DeviceChanged, which closes or
' reopens the unit as it is unplugged or plugged in. Each action ends with CheckUnit refreshing
' the label.
Option Strict Off
Option Explicit On
Friend Class frmMain
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Set True by a successful ConnectionUnit. Cleared by a successful disconnect button or on
	''' form close, but not by DeviceChanged's close.
	''' </summary>
	Dim m_UntOpenFlag As Boolean
    <STAThread()> _
    Public Shared Sub Main()
        Application.Run(frmMain)
    End Sub

	Private Sub cmdConnect_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdConnect.Click
		
		' A failed open leaves the flag unchanged, and the label is refreshed either way.
		If ConnectionUnit = True Then
			m_UntOpenFlag = True
		End If
		
		CheckUnit()
		
	End Sub
	
	Private Sub cmdDisconnect_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDisconnect.Click
		
		' If DcamClose reports failure the flag stays True, so closing the form will try to
		' disconnect again.
		If DisconnectionUnit = True Then
			m_UntOpenFlag = False
		End If
		
		CheckUnit()
		
	End Sub
	
	Private Sub frmMain_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
		' Nothing is open at start, so the label shows whatever state the library reports before
		' any connect.
		m_UntOpenFlag = False
		
		CheckUnit()
		
	End Sub
	
	Private Sub frmMain_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		'----------------------------------------------------------------------------
		'	Function	: Close Window
		'	Date		: Dec/ 8/ 2005
		'----------------------------------------------------------------------------
		
		If m_UntOpenFlag = True Then
			' The result is ignored, and the flag is cleared whether or not the close succeeded.
			DisconnectionUnit()
		End If
		m_UntOpenFlag = False
		
	End Sub

	Private Sub DeviceChanged()
		'----------------------------------------------------------------------------
		'	Function	: DeviceChanged
		'	Date		: Dec/ 8/ 2005
		'	Update		: Jun/ 4/ 2008
		'----------------------------------------------------------------------------

		Dim untState As Integer

		' A zero return means the state could not be read, and the message is then ignored. Only
		' NOUNIT or UNIT with the flag set leads to any action.
		If DcamGetUnitState(untState) <> 0 Then

			' The open flag stays True after this close, so a later DCAM_UNTSTATE_UNIT reopens the unit.
			If untState = DCAM_UNTSTATE_NOUNIT And _
				m_UntOpenFlag = True Then

				'Disconnection Unit
				DisconnectionUnit()
				CheckUnit()

			ElseIf untState = DCAM_UNTSTATE_UNIT And _
				m_UntOpenFlag = True Then

				'Connection Unit
				If ConnectionUnit() = True Then
					m_UntOpenFlag = True
				End If
				CheckUnit()

			End If

		End If

	End Sub

	Private Function ConnectionUnit() As Boolean
		'----------------------------------------------------------------------------
		'	Function	: Connection Unit
		'	Date		: Dec/ 8/ 2005
		'	Update		: Jun/ 4/ 2008
		'----------------------------------------------------------------------------

		ConnectionUnit = False

		' Both buttons stay disabled while the open runs and are re-enabled afterwards, whether it
		' succeeded or not.
		cmdConnect.Enabled = False
		cmdDisconnect.Enabled = False

		If DcamInitialize() <> 0 Then
			If DcamOpen() <> 0 Then
				ConnectionUnit = True
			Else
				' When open fails after initialize succeeded, uninitialize undoes the initialize
				' so the next attempt starts fresh.
				Call DcamUninitialize()
			End If
		End If

		cmdConnect.Enabled = True
		cmdDisconnect.Enabled = True

	End Function

	Private Function DisconnectionUnit() As Boolean
		'----------------------------------------------------------------------------
		'	Function	: Disconnection Unit
		'	Date		: Dec/ 8/ 2005
		'----------------------------------------------------------------------------

		DisconnectionUnit = False

		' The teardown mirrors ConnectionUnit in reverse, so uninitialize runs only after a
		' successful close.
		If DcamClose() <> 0 Then
			Call DcamUninitialize()
			DisconnectionUnit = True
		End If

	End Function

	Private Function CheckUnit() As Boolean
		'----------------------------------------------------------------------------
		'	Function	: Check Unit
		'	Date		: Dec/ 8/ 2005
		'	Update		: Jun/ 4/ 2008
		'----------------------------------------------------------------------------

		Dim untState As Integer

		CheckUnit = False

		If DcamGetUnitState(untState) <> 0 Then

			' Each state maps to connection status, then unit presence. An unlisted value leaves
			' the label unchanged but still returns True.
			Select Case untState

				Case DCAM_UNTSTATE_NON
					lblState.Text = "Non-connection" & vbCrLf & "No unit found"

				Case DCAM_UNTSTATE_UNIT
					lblState.Text = "Non-connection" & vbCrLf & "Unit found"

				Case DCAM_UNTSTATE_NOUNIT
					lblState.Text = "Connection" & vbCrLf & "No unit found"

				Case DCAM_UNTSTATE_CONNECT
					lblState.Text = "Connection" & vbCrLf & "Unit found"

				Case DCAM_UNTSTATE_BOOT
					lblState.Text = "Connection" & vbCrLf & "Unit found" & vbCrLf & "(during the boot process)"

			End Select

			CheckUnit = True

		Else
			' Failure is shown here and returns False, though every caller in this form ignores
			' the result.
			lblState.Text = "Check Unit Error"

		End If

	End Function

    ''' <summary>
    ''' WndProc
    ''' </summary>
    ''' <param name="m">Message information</param>
    ''' <remarks>overrides WndProc()</remarks>
    Protected Overrides Sub WndProc(ByRef m As Message)
        ' The base form handles every message first, and device-change handling runs afterwards.
        MyBase.WndProc(m)

        Select Case m.Msg
            Case WM_DEVICECHANGE
                Call DeviceChanged()
        End Select

    End Sub

End Class
