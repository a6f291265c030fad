<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents cmdDisconnect As System.Windows.Forms.Button
	Public WithEvents cmdConnect As System.Windows.Forms.Button
	Public WithEvents lblState As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmMain))
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdDisconnect = New System.Windows.Forms.Button()
        Me.cmdConnect = New System.Windows.Forms.Button()
        Me.lblState = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.Active = True
        '
        'frmMain
        '
        Me.Text = "Sample"
        Me.ClientSize = New System.Drawing.Size(250, 159)
        Me.Location = New System.Drawing.Point(4, 23)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultLocation
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.ControlBox = True
        Me.Enabled = True
        Me.KeyPreview = False
        Me.MaximizeBox = True
        Me.MinimizeBox = True
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = True
        Me.HelpButton = False
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        Me.Name = "frmMain"
        '
        'cmdDisconnect
        '
        Me.cmdDisconnect.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cmdDisconnect.Text = "Disconnect"
        Me.cmdDisconnect.Size = New System.Drawing.Size(83, 35)
        Me.cmdDisconnect.Location = New System.Drawing.Point(136, 14)
        Me.cmdDisconnect.TabIndex = 1
        Me.cmdDisconnect.BackColor = System.Drawing.SystemColors.Control
        Me.cmdDisconnect.CausesValidation = True
        Me.cmdDisconnect.Enabled = True
        Me.cmdDisconnect.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDisconnect.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDisconnect.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDisconnect.TabStop = True
        Me.cmdDisconnect.Name = "cmdDisconnect"
        '
        'cmdConnect
        '
        Me.cmdConnect.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cmdConnect.Text = "Connect"
        Me.cmdConnect.Size = New System.Drawing.Size(83, 35)
        Me.cmdConnect.Location = New System.Drawing.Point(28, 14)
        Me.cmdConnect.TabIndex = 0
        Me.cmdConnect.BackColor = System.Drawing.SystemColors.Control
        Me.cmdConnect.CausesValidation = True
        Me.cmdConnect.Enabled = True
        Me.cmdConnect.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdConnect.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdConnect.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdConnect.TabStop = True
        Me.cmdConnect.Name = "cmdConnect"
        '
        'lblState
        '
        Me.lblState.Size = New System.Drawing.Size(213, 79)
        Me.lblState.Location = New System.Drawing.Point(20, 64)
        Me.lblState.TabIndex = 2
        Me.lblState.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblState.BackColor = System.Drawing.SystemColors.Control
        Me.lblState.Enabled = True
        Me.lblState.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblState.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblState.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblState.UseMnemonic = True
        Me.lblState.Visible = True
        Me.lblState.AutoSize = False
        Me.lblState.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblState.Name = "lblState"
        '
        'frmMain
        '
        Me.Controls.Add(cmdDisconnect)
        Me.Controls.Add(cmdConnect)
        Me.Controls.Add(lblState)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
#End Region 
End Class
