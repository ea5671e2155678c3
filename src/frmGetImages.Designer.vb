<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmGetImages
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
	Public WithEvents Command1 As System.Windows.Forms.Button
	Public WithEvents CmdGetImages As System.Windows.Forms.Button
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Lb_Bp1 As System.Windows.Forms.Label
	Public WithEvents Image1 As System.Windows.Forms.PictureBox
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmGetImages))
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.Command1 = New System.Windows.Forms.Button
		Me.CmdGetImages = New System.Windows.Forms.Button
		Me.Label1 = New System.Windows.Forms.Label
		Me.Lb_Bp1 = New System.Windows.Forms.Label
		Me.Image1 = New System.Windows.Forms.PictureBox
		Me.SuspendLayout()
		Me.ToolTip1.Active = True
		Me.Text = "GetImages"
		Me.ClientSize = New System.Drawing.Size(328, 492)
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
		Me.Name = "frmGetImages"
		Me.Command1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.Command1.Text = "Back"
		Me.Command1.Size = New System.Drawing.Size(105, 33)
		Me.Command1.Location = New System.Drawing.Point(208, 440)
		Me.Command1.TabIndex = 1
		Me.Command1.BackColor = System.Drawing.SystemColors.Control
		Me.Command1.CausesValidation = True
		Me.Command1.Enabled = True
		Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command1.TabStop = True
		Me.Command1.Name = "Command1"
		Me.CmdGetImages.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.CmdGetImages.BackColor = System.Drawing.SystemColors.Control
		Me.CmdGetImages.Text = "GetImage"
		Me.CmdGetImages.Size = New System.Drawing.Size(185, 33)
		Me.CmdGetImages.Location = New System.Drawing.Point(16, 440)
		Me.CmdGetImages.TabIndex = 0
		Me.CmdGetImages.CausesValidation = True
		Me.CmdGetImages.Enabled = True
		Me.CmdGetImages.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CmdGetImages.Cursor = System.Windows.Forms.Cursors.Default
		Me.CmdGetImages.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CmdGetImages.TabStop = True
		Me.CmdGetImages.Name = "CmdGetImages"
		Me.Label1.Text = "GetImage"
		Me.Label1.Size = New System.Drawing.Size(241, 25)
		Me.Label1.Location = New System.Drawing.Point(40, 8)
		Me.Label1.TabIndex = 3
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.Label1.BackColor = System.Drawing.SystemColors.Control
		Me.Label1.Enabled = True
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.UseMnemonic = True
		Me.Label1.Visible = True
		Me.Label1.AutoSize = False
		Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.Label1.Name = "Label1"
		Me.Lb_Bp1.TextAlign = System.Drawing.ContentAlignment.TopCenter
		Me.Lb_Bp1.ForeColor = System.Drawing.Color.Black
		Me.Lb_Bp1.Size = New System.Drawing.Size(289, 33)
		Me.Lb_Bp1.Location = New System.Drawing.Point(16, 392)
		Me.Lb_Bp1.TabIndex = 2
		Me.Lb_Bp1.BackColor = System.Drawing.SystemColors.Control
		Me.Lb_Bp1.Enabled = True
		Me.Lb_Bp1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Lb_Bp1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Lb_Bp1.UseMnemonic = True
		Me.Lb_Bp1.Visible = True
		Me.Lb_Bp1.AutoSize = False
		Me.Lb_Bp1.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.Lb_Bp1.Name = "Lb_Bp1"
		Me.Image1.Size = New System.Drawing.Size(289, 345)
		Me.Image1.Location = New System.Drawing.Point(16, 40)
		Me.Image1.Enabled = True
		Me.Image1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Image1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Normal
		Me.Image1.Visible = True
		Me.Image1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.Image1.Name = "Image1"
		Me.Controls.Add(Command1)
		Me.Controls.Add(CmdGetImages)
		Me.Controls.Add(Label1)
		Me.Controls.Add(Lb_Bp1)
		Me.Controls.Add(Image1)
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
#End Region 
End Class
