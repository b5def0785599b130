<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class MainForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents _M_FPPort_1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _M_FPPort_2 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _M_FPPort_3 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _M_FPPort_4 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _M_FPPort_5 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _M_FPPort_6 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _M_FPPort_7 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _M_FPPort_8 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents M_PortSettings As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _M_FPBaud_1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _M_FPBaud_2 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _M_FPBaud_3 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _M_FPBaud_4 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents M_BitRateSettings As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
    Public WithEvents Timer1 As System.Windows.Forms.Timer
    Public WithEvents ButtCONECT As System.Windows.Forms.Button
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents ButtLOADF As System.Windows.Forms.Button
    Public WithEvents ButtUPDATE As System.Windows.Forms.Button
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents ListBox As System.Windows.Forms.ListBox
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents ProgressBar As System.Windows.Forms.ProgressBar
    Public WithEvents Frame4 As System.Windows.Forms.GroupBox
    Public WithEvents ButtEXIT As System.Windows.Forms.Button
    Public WithEvents Frame5 As System.Windows.Forms.GroupBox
    Public CommonDialog1 As System.Windows.Forms.OpenFileDialog
    Public WithEvents _FrameTabSel_1 As System.Windows.Forms.Panel
    Public WithEvents FrameTabSel As Microsoft.VisualBasic.Compatibility.VB6.PanelArray
    Public WithEvents M_FPBaud As Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray
    Public WithEvents M_FPPort As Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray
    Public WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel2 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel3 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents _StatusBar1_Panel4 As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Public WithEvents Timer2 As System.Windows.Forms.Timer
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.MainMenu1 = New System.Windows.Forms.MenuStrip
        Me.M_PortSettings = New System.Windows.Forms.ToolStripMenuItem
        Me._M_FPPort_1 = New System.Windows.Forms.ToolStripMenuItem
        Me._M_FPPort_2 = New System.Windows.Forms.ToolStripMenuItem
        Me._M_FPPort_3 = New System.Windows.Forms.ToolStripMenuItem
        Me._M_FPPort_4 = New System.Windows.Forms.ToolStripMenuItem
        Me._M_FPPort_5 = New System.Windows.Forms.ToolStripMenuItem
        Me._M_FPPort_6 = New System.Windows.Forms.ToolStripMenuItem
        Me._M_FPPort_7 = New System.Windows.Forms.ToolStripMenuItem
        Me._M_FPPort_8 = New System.Windows.Forms.ToolStripMenuItem
        Me.M_BitRateSettings = New System.Windows.Forms.ToolStripMenuItem
        Me._M_FPBaud_1 = New System.Windows.Forms.ToolStripMenuItem
        Me._M_FPBaud_2 = New System.Windows.Forms.ToolStripMenuItem
        Me._M_FPBaud_3 = New System.Windows.Forms.ToolStripMenuItem
        Me._M_FPBaud_4 = New System.Windows.Forms.ToolStripMenuItem
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me._FrameTabSel_1 = New System.Windows.Forms.Panel
        Me.Frame3 = New System.Windows.Forms.GroupBox
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.ButtCONECT = New System.Windows.Forms.Button
        Me.Frame2 = New System.Windows.Forms.GroupBox
        Me.ButtLOADF = New System.Windows.Forms.Button
        Me.ButtUPDATE = New System.Windows.Forms.Button
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.ListBox = New System.Windows.Forms.ListBox
        Me.Frame4 = New System.Windows.Forms.GroupBox
        Me.ProgressBar = New System.Windows.Forms.ProgressBar
        Me.Frame5 = New System.Windows.Forms.GroupBox
        Me.ButtEXIT = New System.Windows.Forms.Button
        Me.CommonDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.FrameTabSel = New Microsoft.VisualBasic.Compatibility.VB6.PanelArray(Me.components)
        Me.M_FPBaud = New Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray(Me.components)
        Me.M_FPPort = New Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray(Me.components)
        Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel2 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel3 = New System.Windows.Forms.ToolStripStatusLabel
        Me._StatusBar1_Panel4 = New System.Windows.Forms.ToolStripStatusLabel
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.MainMenu1.SuspendLayout()
        Me._FrameTabSel_1.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.Frame4.SuspendLayout()
        Me.Frame5.SuspendLayout()
        CType(Me.FrameTabSel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.M_FPBaud, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.M_FPPort, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusBar1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainMenu1
        '
        Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.M_PortSettings, Me.M_BitRateSettings})
        Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu1.Name = "MainMenu1"
        Me.MainMenu1.Size = New System.Drawing.Size(434, 24)
        Me.MainMenu1.TabIndex = 2
        Me.MainMenu1.Visible = False
        '
        'M_PortSettings
        '
        Me.M_PortSettings.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._M_FPPort_1, Me._M_FPPort_2, Me._M_FPPort_3, Me._M_FPPort_4, Me._M_FPPort_5, Me._M_FPPort_6, Me._M_FPPort_7, Me._M_FPPort_8})
        Me.M_PortSettings.Name = "M_PortSettings"
        Me.M_PortSettings.Size = New System.Drawing.Size(78, 20)
        Me.M_PortSettings.Text = "PortSettings"
        '
        '_M_FPPort_1
        '
        Me._M_FPPort_1.Checked = True
        Me._M_FPPort_1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.M_FPPort.SetIndex(Me._M_FPPort_1, CType(1, Short))
        Me._M_FPPort_1.Name = "_M_FPPort_1"
        Me._M_FPPort_1.Size = New System.Drawing.Size(114, 22)
        Me._M_FPPort_1.Text = "COM1"
        '
        '_M_FPPort_2
        '
        Me.M_FPPort.SetIndex(Me._M_FPPort_2, CType(2, Short))
        Me._M_FPPort_2.Name = "_M_FPPort_2"
        Me._M_FPPort_2.Size = New System.Drawing.Size(114, 22)
        Me._M_FPPort_2.Text = "COM2"
        '
        '_M_FPPort_3
        '
        Me.M_FPPort.SetIndex(Me._M_FPPort_3, CType(3, Short))
        Me._M_FPPort_3.Name = "_M_FPPort_3"
        Me._M_FPPort_3.Size = New System.Drawing.Size(114, 22)
        Me._M_FPPort_3.Text = "COM3"
        '
        '_M_FPPort_4
        '
        Me.M_FPPort.SetIndex(Me._M_FPPort_4, CType(4, Short))
        Me._M_FPPort_4.Name = "_M_FPPort_4"
        Me._M_FPPort_4.Size = New System.Drawing.Size(114, 22)
        Me._M_FPPort_4.Text = "COM4"
        '
        '_M_FPPort_5
        '
        Me.M_FPPort.SetIndex(Me._M_FPPort_5, CType(5, Short))
        Me._M_FPPort_5.Name = "_M_FPPort_5"
        Me._M_FPPort_5.Size = New System.Drawing.Size(114, 22)
        Me._M_FPPort_5.Text = "COM5"
        '
        '_M_FPPort_6
        '
        Me.M_FPPort.SetIndex(Me._M_FPPort_6, CType(6, Short))
        Me._M_FPPort_6.Name = "_M_FPPort_6"
        Me._M_FPPort_6.Size = New System.Drawing.Size(114, 22)
        Me._M_FPPort_6.Text = "COM6"
        '
        '_M_FPPort_7
        '
        Me.M_FPPort.SetIndex(Me._M_FPPort_7, CType(7, Short))
        Me._M_FPPort_7.Name = "_M_FPPort_7"
        Me._M_FPPort_7.Size = New System.Drawing.Size(114, 22)
        Me._M_FPPort_7.Text = "COM7"
        '
        '_M_FPPort_8
        '
        Me.M_FPPort.SetIndex(Me._M_FPPort_8, CType(8, Short))
        Me._M_FPPort_8.Name = "_M_FPPort_8"
        Me._M_FPPort_8.Size = New System.Drawing.Size(114, 22)
        Me._M_FPPort_8.Text = "COM8"
        '
        'M_BitRateSettings
        '
        Me.M_BitRateSettings.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._M_FPBaud_1, Me._M_FPBaud_2, Me._M_FPBaud_3, Me._M_FPBaud_4})
        Me.M_BitRateSettings.Name = "M_BitRateSettings"
        Me.M_BitRateSettings.Size = New System.Drawing.Size(97, 20)
        Me.M_BitRateSettings.Text = "BitRatetSettings"
        '
        '_M_FPBaud_1
        '
        Me.M_FPBaud.SetIndex(Me._M_FPBaud_1, CType(1, Short))
        Me._M_FPBaud_1.Name = "_M_FPBaud_1"
        Me._M_FPBaud_1.Size = New System.Drawing.Size(121, 22)
        Me._M_FPBaud_1.Text = "19200"
        '
        '_M_FPBaud_2
        '
        Me.M_FPBaud.SetIndex(Me._M_FPBaud_2, CType(2, Short))
        Me._M_FPBaud_2.Name = "_M_FPBaud_2"
        Me._M_FPBaud_2.Size = New System.Drawing.Size(121, 22)
        Me._M_FPBaud_2.Text = "38400"
        '
        '_M_FPBaud_3
        '
        Me._M_FPBaud_3.Checked = True
        Me._M_FPBaud_3.CheckState = System.Windows.Forms.CheckState.Checked
        Me.M_FPBaud.SetIndex(Me._M_FPBaud_3, CType(3, Short))
        Me._M_FPBaud_3.Name = "_M_FPBaud_3"
        Me._M_FPBaud_3.Size = New System.Drawing.Size(121, 22)
        Me._M_FPBaud_3.Text = "57600"
        '
        '_M_FPBaud_4
        '
        Me.M_FPBaud.SetIndex(Me._M_FPBaud_4, CType(4, Short))
        Me._M_FPBaud_4.Name = "_M_FPBaud_4"
        Me._M_FPBaud_4.Size = New System.Drawing.Size(121, 22)
        Me._M_FPBaud_4.Text = "115200"
        '
        'Timer1
        '
        Me.Timer1.Interval = 6000
        '
        '_FrameTabSel_1
        '
        Me._FrameTabSel_1.BackColor = System.Drawing.SystemColors.Control
        Me._FrameTabSel_1.Controls.Add(Me.Frame3)
        Me._FrameTabSel_1.Controls.Add(Me.Frame2)
        Me._FrameTabSel_1.Controls.Add(Me.Frame1)
        Me._FrameTabSel_1.Controls.Add(Me.Frame4)
        Me._FrameTabSel_1.Controls.Add(Me.Frame5)
        Me._FrameTabSel_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._FrameTabSel_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrameTabSel.SetIndex(Me._FrameTabSel_1, CType(1, Short))
        Me._FrameTabSel_1.Location = New System.Drawing.Point(1, 0)
        Me._FrameTabSel_1.Name = "_FrameTabSel_1"
        Me._FrameTabSel_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._FrameTabSel_1.Size = New System.Drawing.Size(433, 253)
        Me._FrameTabSel_1.TabIndex = 1
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Controls.Add(Me.CheckBox1)
        Me.Frame3.Controls.Add(Me.ButtCONECT)
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(312, 8)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(113, 65)
        Me.Frame3.TabIndex = 11
        Me.Frame3.TabStop = False
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(16, 43)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox1.TabIndex = 9
        Me.CheckBox1.UseVisualStyleBackColor = True
        Me.CheckBox1.Visible = False
        '
        'ButtCONECT
        '
        Me.ButtCONECT.BackColor = System.Drawing.SystemColors.Control
        Me.ButtCONECT.Cursor = System.Windows.Forms.Cursors.Default
        Me.ButtCONECT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ButtCONECT.Location = New System.Drawing.Point(16, 16)
        Me.ButtCONECT.Name = "ButtCONECT"
        Me.ButtCONECT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ButtCONECT.Size = New System.Drawing.Size(81, 41)
        Me.ButtCONECT.TabIndex = 12
        Me.ButtCONECT.Text = "Connect"
        Me.ButtCONECT.UseVisualStyleBackColor = False
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.ButtLOADF)
        Me.Frame2.Controls.Add(Me.ButtUPDATE)
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(312, 72)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(113, 121)
        Me.Frame2.TabIndex = 8
        Me.Frame2.TabStop = False
        '
        'ButtLOADF
        '
        Me.ButtLOADF.BackColor = System.Drawing.SystemColors.Control
        Me.ButtLOADF.Cursor = System.Windows.Forms.Cursors.Default
        Me.ButtLOADF.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ButtLOADF.Location = New System.Drawing.Point(16, 16)
        Me.ButtLOADF.Name = "ButtLOADF"
        Me.ButtLOADF.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ButtLOADF.Size = New System.Drawing.Size(81, 25)
        Me.ButtLOADF.TabIndex = 10
        Me.ButtLOADF.Text = "Select File"
        Me.ButtLOADF.UseVisualStyleBackColor = False
        '
        'ButtUPDATE
        '
        Me.ButtUPDATE.BackColor = System.Drawing.SystemColors.Control
        Me.ButtUPDATE.Cursor = System.Windows.Forms.Cursors.Default
        Me.ButtUPDATE.Enabled = False
        Me.ButtUPDATE.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ButtUPDATE.Location = New System.Drawing.Point(16, 52)
        Me.ButtUPDATE.Name = "ButtUPDATE"
        Me.ButtUPDATE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ButtUPDATE.Size = New System.Drawing.Size(81, 57)
        Me.ButtUPDATE.TabIndex = 9
        Me.ButtUPDATE.Text = "Update"
        Me.ButtUPDATE.UseVisualStyleBackColor = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.ListBox)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(8, 8)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(297, 197)
        Me.Frame1.TabIndex = 6
        Me.Frame1.TabStop = False
        '
        'ListBox
        '
        Me.ListBox.BackColor = System.Drawing.Color.Black
        Me.ListBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.ListBox.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.ListBox.ForeColor = System.Drawing.Color.Lime
        Me.ListBox.ItemHeight = 16
        Me.ListBox.Location = New System.Drawing.Point(10, 12)
        Me.ListBox.Name = "ListBox"
        Me.ListBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ListBox.Size = New System.Drawing.Size(277, 180)
        Me.ListBox.TabIndex = 7
        Me.ListBox.TabStop = False
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.SystemColors.Control
        Me.Frame4.Controls.Add(Me.ProgressBar)
        Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame4.Location = New System.Drawing.Point(8, 204)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(297, 41)
        Me.Frame4.TabIndex = 4
        Me.Frame4.TabStop = False
        '
        'ProgressBar
        '
        Me.ProgressBar.Location = New System.Drawing.Point(12, 16)
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Size = New System.Drawing.Size(273, 13)
        Me.ProgressBar.TabIndex = 5
        '
        'Frame5
        '
        Me.Frame5.BackColor = System.Drawing.SystemColors.Control
        Me.Frame5.Controls.Add(Me.ButtEXIT)
        Me.Frame5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame5.Location = New System.Drawing.Point(312, 192)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame5.Size = New System.Drawing.Size(113, 53)
        Me.Frame5.TabIndex = 2
        Me.Frame5.TabStop = False
        '
        'ButtEXIT
        '
        Me.ButtEXIT.BackColor = System.Drawing.SystemColors.Control
        Me.ButtEXIT.Cursor = System.Windows.Forms.Cursors.Default
        Me.ButtEXIT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ButtEXIT.Location = New System.Drawing.Point(16, 16)
        Me.ButtEXIT.Name = "ButtEXIT"
        Me.ButtEXIT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ButtEXIT.Size = New System.Drawing.Size(81, 25)
        Me.ButtEXIT.TabIndex = 3
        Me.ButtEXIT.Text = "Exit"
        Me.ButtEXIT.UseVisualStyleBackColor = False
        '
        '_StatusBar1_Panel1
        '
        Me._StatusBar1_Panel1.AutoSize = False
        Me._StatusBar1_Panel1.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel1.Name = "_StatusBar1_Panel1"
        Me._StatusBar1_Panel1.Size = New System.Drawing.Size(25, 22)
        '
        '_StatusBar1_Panel2
        '
        Me._StatusBar1_Panel2.AutoSize = False
        Me._StatusBar1_Panel2.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel2.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel2.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel2.Name = "_StatusBar1_Panel2"
        Me._StatusBar1_Panel2.Size = New System.Drawing.Size(308, 22)
        Me._StatusBar1_Panel2.Text = "NA"
        Me._StatusBar1_Panel2.ToolTipText = "Firmware version."
        '
        '_StatusBar1_Panel3
        '
        Me._StatusBar1_Panel3.AutoSize = False
        Me._StatusBar1_Panel3.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel3.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel3.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel3.Name = "_StatusBar1_Panel3"
        Me._StatusBar1_Panel3.Size = New System.Drawing.Size(43, 22)
        Me._StatusBar1_Panel3.Spring = True
        Me._StatusBar1_Panel3.Text = "COM1"
        Me._StatusBar1_Panel3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me._StatusBar1_Panel3.ToolTipText = "Right click to change COM port."
        '
        '_StatusBar1_Panel4
        '
        Me._StatusBar1_Panel4.AutoSize = False
        Me._StatusBar1_Panel4.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel4.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel4.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel4.Name = "_StatusBar1_Panel4"
        Me._StatusBar1_Panel4.Size = New System.Drawing.Size(43, 22)
        Me._StatusBar1_Panel4.Spring = True
        Me._StatusBar1_Panel4.Text = "9600"
        Me._StatusBar1_Panel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me._StatusBar1_Panel4.ToolTipText = "Right click to set bit rate."
        '
        'StatusBar1
        '
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1, Me._StatusBar1_Panel2, Me._StatusBar1_Panel3, Me._StatusBar1_Panel4})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 254)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(434, 22)
        Me.StatusBar1.SizingGrip = False
        Me.StatusBar1.Stretch = False
        Me.StatusBar1.TabIndex = 0
        '
        'Timer2
        '
        Me.Timer2.Interval = 500
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(434, 276)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me._FrameTabSel_1)
        Me.Controls.Add(Me.MainMenu1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(313, 336)
        Me.MaximizeBox = False
        Me.Name = "MainForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "www.updates.example updater v2.04"
        Me.MainMenu1.ResumeLayout(False)
        Me.MainMenu1.PerformLayout()
        Me._FrameTabSel_1.ResumeLayout(False)
        Me.Frame3.ResumeLayout(False)
        Me.Frame3.PerformLayout()
        Me.Frame2.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        Me.Frame4.ResumeLayout(False)
        Me.Frame5.ResumeLayout(False)
        CType(Me.FrameTabSel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.M_FPBaud, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.M_FPPort, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
