Option Strict Off
Option Explicit On
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Friend Class frmReadData_OPER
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
    Public WithEvents selMOI As System.Windows.Forms.RadioButton
    Public WithEvents cmdSelectApplet As System.Windows.Forms.Button
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents txtData1 As System.Windows.Forms.TextBox
    Public WithEvents txtBlockID As System.Windows.Forms.TextBox
    Public WithEvents txtOffset As System.Windows.Forms.TextBox
    Public WithEvents txtDataSize As System.Windows.Forms.TextBox
    Public WithEvents cmdRead As System.Windows.Forms.Button
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Frame6 As System.Windows.Forms.GroupBox
    Public WithEvents txtOut As System.Windows.Forms.TextBox
    Public WithEvents txtReaderName As System.Windows.Forms.TextBox
    Public WithEvents cmdOpenReader As System.Windows.Forms.Button
    Public WithEvents cmdListReader As System.Windows.Forms.Button
    Public WithEvents Frame4 As System.Windows.Forms.GroupBox
    Public WithEvents Command1 As System.Windows.Forms.Button
    Public WithEvents cmdExit As System.Windows.Forms.Button
    Public WithEvents cmdCloseReader As System.Windows.Forms.Button
    Public WithEvents Frame5 As System.Windows.Forms.GroupBox
    Public WithEvents Label2 As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.Frame6 = New System.Windows.Forms.GroupBox
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.selMOI = New System.Windows.Forms.RadioButton
        Me.cmdSelectApplet = New System.Windows.Forms.Button
        Me.txtData1 = New System.Windows.Forms.TextBox
        Me.txtBlockID = New System.Windows.Forms.TextBox
        Me.txtOffset = New System.Windows.Forms.TextBox
        Me.txtDataSize = New System.Windows.Forms.TextBox
        Me.cmdRead = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtOut = New System.Windows.Forms.TextBox
        Me.Frame4 = New System.Windows.Forms.GroupBox
        Me.txtReaderName = New System.Windows.Forms.TextBox
        Me.cmdOpenReader = New System.Windows.Forms.Button
        Me.cmdListReader = New System.Windows.Forms.Button
        Me.Frame5 = New System.Windows.Forms.GroupBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.Command1 = New System.Windows.Forms.Button
        Me.cmdExit = New System.Windows.Forms.Button
        Me.cmdCloseReader = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.Frame6.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.Frame4.SuspendLayout()
        Me.Frame5.SuspendLayout()
        Me.SuspendLayout()
        '
        'Frame6
        '
        Me.Frame6.BackColor = System.Drawing.SystemColors.Control
        Me.Frame6.Controls.Add(Me.Frame1)
        Me.Frame6.Controls.Add(Me.txtData1)
        Me.Frame6.Controls.Add(Me.txtBlockID)
        Me.Frame6.Controls.Add(Me.txtOffset)
        Me.Frame6.Controls.Add(Me.txtDataSize)
        Me.Frame6.Controls.Add(Me.cmdRead)
        Me.Frame6.Controls.Add(Me.Label3)
        Me.Frame6.Controls.Add(Me.Label5)
        Me.Frame6.Controls.Add(Me.Label7)
        Me.Frame6.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Frame6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame6.Location = New System.Drawing.Point(0, 144)
        Me.Frame6.Name = "Frame6"
        Me.Frame6.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame6.Size = New System.Drawing.Size(377, 257)
        Me.Frame6.TabIndex = 14
        Me.Frame6.TabStop = False
        Me.Frame6.Text = "[4] Read data"
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.selMOI)
        Me.Frame1.Controls.Add(Me.cmdSelectApplet)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(8, 16)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(361, 73)
        Me.Frame1.TabIndex = 19
        Me.Frame1.TabStop = False
        '
        'selMOI
        '
        Me.selMOI.BackColor = System.Drawing.SystemColors.Control
        Me.selMOI.Checked = True
        Me.selMOI.Cursor = System.Windows.Forms.Cursors.Default
        Me.selMOI.ForeColor = System.Drawing.SystemColors.ControlText
        Me.selMOI.Location = New System.Drawing.Point(8, 16)
        Me.selMOI.Name = "selMOI"
        Me.selMOI.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.selMOI.Size = New System.Drawing.Size(65, 17)
        Me.selMOI.TabIndex = 20
        Me.selMOI.TabStop = True
        Me.selMOI.Text = "MOI"
        Me.selMOI.UseVisualStyleBackColor = False
        '
        'cmdSelectApplet
        '
        Me.cmdSelectApplet.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSelectApplet.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSelectApplet.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSelectApplet.Location = New System.Drawing.Point(256, 16)
        Me.cmdSelectApplet.Name = "cmdSelectApplet"
        Me.cmdSelectApplet.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSelectApplet.Size = New System.Drawing.Size(91, 49)
        Me.cmdSelectApplet.TabIndex = 3
        Me.cmdSelectApplet.Text = "[4.1] Select Applet"
        Me.cmdSelectApplet.UseVisualStyleBackColor = False
        '
        'txtData1
        '
        Me.txtData1.AcceptsReturn = True
        Me.txtData1.BackColor = System.Drawing.SystemColors.Window
        Me.txtData1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtData1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtData1.Location = New System.Drawing.Point(112, 96)
        Me.txtData1.MaxLength = 0
        Me.txtData1.Multiline = True
        Me.txtData1.Name = "txtData1"
        Me.txtData1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtData1.Size = New System.Drawing.Size(249, 145)
        Me.txtData1.TabIndex = 15
        '
        'txtBlockID
        '
        Me.txtBlockID.AcceptsReturn = True
        Me.txtBlockID.BackColor = System.Drawing.SystemColors.Window
        Me.txtBlockID.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtBlockID.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtBlockID.Location = New System.Drawing.Point(64, 96)
        Me.txtBlockID.MaxLength = 0
        Me.txtBlockID.Name = "txtBlockID"
        Me.txtBlockID.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtBlockID.Size = New System.Drawing.Size(40, 23)
        Me.txtBlockID.TabIndex = 4
        '
        'txtOffset
        '
        Me.txtOffset.AcceptsReturn = True
        Me.txtOffset.BackColor = System.Drawing.SystemColors.Window
        Me.txtOffset.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtOffset.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtOffset.Location = New System.Drawing.Point(64, 120)
        Me.txtOffset.MaxLength = 0
        Me.txtOffset.Name = "txtOffset"
        Me.txtOffset.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtOffset.Size = New System.Drawing.Size(40, 23)
        Me.txtOffset.TabIndex = 5
        '
        'txtDataSize
        '
        Me.txtDataSize.AcceptsReturn = True
        Me.txtDataSize.BackColor = System.Drawing.SystemColors.Window
        Me.txtDataSize.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDataSize.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDataSize.Location = New System.Drawing.Point(64, 144)
        Me.txtDataSize.MaxLength = 0
        Me.txtDataSize.Name = "txtDataSize"
        Me.txtDataSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDataSize.Size = New System.Drawing.Size(40, 23)
        Me.txtDataSize.TabIndex = 6
        '
        'cmdRead
        '
        Me.cmdRead.BackColor = System.Drawing.SystemColors.Control
        Me.cmdRead.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRead.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdRead.Location = New System.Drawing.Point(8, 200)
        Me.cmdRead.Name = "cmdRead"
        Me.cmdRead.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRead.Size = New System.Drawing.Size(99, 40)
        Me.cmdRead.TabIndex = 7
        Me.cmdRead.Text = "[4.2] Read data"
        Me.cmdRead.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(8, 96)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(80, 17)
        Me.Label3.TabIndex = 18
        Me.Label3.Text = "Block ID"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(8, 120)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(80, 17)
        Me.Label5.TabIndex = 17
        Me.Label5.Text = "Offset"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(8, 144)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(64, 17)
        Me.Label7.TabIndex = 16
        Me.Label7.Text = "Data size"
        '
        'txtOut
        '
        Me.txtOut.AcceptsReturn = True
        Me.txtOut.BackColor = System.Drawing.SystemColors.Window
        Me.txtOut.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtOut.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtOut.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtOut.Location = New System.Drawing.Point(392, 40)
        Me.txtOut.MaxLength = 0
        Me.txtOut.Multiline = True
        Me.txtOut.Name = "txtOut"
        Me.txtOut.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtOut.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtOut.Size = New System.Drawing.Size(289, 432)
        Me.txtOut.TabIndex = 13
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.SystemColors.Control
        Me.Frame4.Controls.Add(Me.txtReaderName)
        Me.Frame4.Controls.Add(Me.cmdOpenReader)
        Me.Frame4.Controls.Add(Me.cmdListReader)
        Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame4.Location = New System.Drawing.Point(8, 32)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(377, 81)
        Me.Frame4.TabIndex = 12
        Me.Frame4.TabStop = False
        '
        'txtReaderName
        '
        Me.txtReaderName.AcceptsReturn = True
        Me.txtReaderName.BackColor = System.Drawing.SystemColors.Window
        Me.txtReaderName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtReaderName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtReaderName.Location = New System.Drawing.Point(112, 48)
        Me.txtReaderName.MaxLength = 0
        Me.txtReaderName.Name = "txtReaderName"
        Me.txtReaderName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtReaderName.Size = New System.Drawing.Size(225, 23)
        Me.txtReaderName.TabIndex = 2
        '
        'cmdOpenReader
        '
        Me.cmdOpenReader.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOpenReader.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOpenReader.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOpenReader.Location = New System.Drawing.Point(112, 16)
        Me.cmdOpenReader.Name = "cmdOpenReader"
        Me.cmdOpenReader.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOpenReader.Size = New System.Drawing.Size(221, 28)
        Me.cmdOpenReader.TabIndex = 1
        Me.cmdOpenReader.Text = "[2] Open reader"
        Me.cmdOpenReader.UseVisualStyleBackColor = False
        '
        'cmdListReader
        '
        Me.cmdListReader.BackColor = System.Drawing.SystemColors.Control
        Me.cmdListReader.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdListReader.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdListReader.Location = New System.Drawing.Point(8, 16)
        Me.cmdListReader.Name = "cmdListReader"
        Me.cmdListReader.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdListReader.Size = New System.Drawing.Size(101, 55)
        Me.cmdListReader.TabIndex = 0
        Me.cmdListReader.Text = "[1] List reader"
        Me.cmdListReader.UseVisualStyleBackColor = False
        '
        'Frame5
        '
        Me.Frame5.BackColor = System.Drawing.SystemColors.Control
        Me.Frame5.Controls.Add(Me.Button1)
        Me.Frame5.Controls.Add(Me.Command1)
        Me.Frame5.Controls.Add(Me.cmdExit)
        Me.Frame5.Controls.Add(Me.cmdCloseReader)
        Me.Frame5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame5.Location = New System.Drawing.Point(8, 407)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame5.Size = New System.Drawing.Size(377, 71)
        Me.Frame5.TabIndex = 11
        Me.Frame5.TabStop = False
        '
        'Button1
        '
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(7, 43)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(108, 23)
        Me.Button1.TabIndex = 22
        Me.Button1.Text = "[6] ที่อยู่ปัจจุบัน"
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Command1
        '
        Me.Command1.BackColor = System.Drawing.SystemColors.Control
        Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command1.Location = New System.Drawing.Point(8, 10)
        Me.Command1.Name = "Command1"
        Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command1.Size = New System.Drawing.Size(101, 25)
        Me.Command1.TabIndex = 21
        Me.Command1.Text = "[5] GetImage"
        Me.Command1.UseVisualStyleBackColor = False
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.SystemColors.Control
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Location = New System.Drawing.Point(320, 40)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(48, 25)
        Me.cmdExit.TabIndex = 9
        Me.cmdExit.Text = "EXIT"
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'cmdCloseReader
        '
        Me.cmdCloseReader.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCloseReader.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCloseReader.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCloseReader.Location = New System.Drawing.Point(241, 9)
        Me.cmdCloseReader.Name = "cmdCloseReader"
        Me.cmdCloseReader.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCloseReader.Size = New System.Drawing.Size(128, 25)
        Me.cmdCloseReader.TabIndex = 8
        Me.cmdCloseReader.Text = "[7] Close reader"
        Me.cmdCloseReader.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(16, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(169, 17)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "READ DATA "
        '
        'frmReadData_OPER
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(695, 493)
        Me.Controls.Add(Me.Frame6)
        Me.Controls.Add(Me.txtOut)
        Me.Controls.Add(Me.Frame4)
        Me.Controls.Add(Me.Frame5)
        Me.Controls.Add(Me.Label2)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Location = New System.Drawing.Point(4, 30)
        Me.Name = "frmReadData_OPER"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text = "OFFLINE : Read data"
        Me.Frame6.ResumeLayout(False)
        Me.Frame6.PerformLayout()
        Me.Frame1.ResumeLayout(False)
        Me.Frame4.ResumeLayout(False)
        Me.Frame4.PerformLayout()
        Me.Frame5.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
#End Region
End Class
