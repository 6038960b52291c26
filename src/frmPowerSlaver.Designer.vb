<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPowerSlaver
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
    Public WithEvents cboNightTimePlan As System.Windows.Forms.ComboBox
    Public WithEvents cboDayTimePlan As System.Windows.Forms.ComboBox
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents fraPowerSlaver As System.Windows.Forms.GroupBox
    Public WithEvents btnApply As System.Windows.Forms.Button
    Public WithEvents btnCancel As System.Windows.Forms.Button
    Public WithEvents btnOK As System.Windows.Forms.Button
    Public WithEvents tmrChangePlan As System.Windows.Forms.Timer
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPowerSlaver))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.fraPowerSlaver = New System.Windows.Forms.GroupBox
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.lblCurrentPlan = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.tmEndTime = New System.Windows.Forms.DateTimePicker
        Me.tmStartTime = New System.Windows.Forms.DateTimePicker
        Me.cboNightTimePlan = New System.Windows.Forms.ComboBox
        Me.cboDayTimePlan = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnApply = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.tmrChangePlan = New System.Windows.Forms.Timer(Me.components)
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.PowerSlave = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItemOptions = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripMenuItemExit = New System.Windows.Forms.ToolStripMenuItem
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.lblOSVer = New System.Windows.Forms.Label
        Me.fraPowerSlaver.SuspendLayout()
        Me.PowerSlave.SuspendLayout()
        Me.SuspendLayout()
        '
        'fraPowerSlaver
        '
        Me.fraPowerSlaver.BackColor = System.Drawing.SystemColors.Control
        Me.fraPowerSlaver.Controls.Add(Me.lblOSVer)
        Me.fraPowerSlaver.Controls.Add(Me.LinkLabel1)
        Me.fraPowerSlaver.Controls.Add(Me.lblCurrentPlan)
        Me.fraPowerSlaver.Controls.Add(Me.Label5)
        Me.fraPowerSlaver.Controls.Add(Me.tmEndTime)
        Me.fraPowerSlaver.Controls.Add(Me.tmStartTime)
        Me.fraPowerSlaver.Controls.Add(Me.cboNightTimePlan)
        Me.fraPowerSlaver.Controls.Add(Me.cboDayTimePlan)
        Me.fraPowerSlaver.Controls.Add(Me.Label4)
        Me.fraPowerSlaver.Controls.Add(Me.Label3)
        Me.fraPowerSlaver.Controls.Add(Me.Label2)
        Me.fraPowerSlaver.Controls.Add(Me.Label1)
        Me.fraPowerSlaver.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraPowerSlaver.Location = New System.Drawing.Point(8, 12)
        Me.fraPowerSlaver.Name = "fraPowerSlaver"
        Me.fraPowerSlaver.Padding = New System.Windows.Forms.Padding(0)
        Me.fraPowerSlaver.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraPowerSlaver.Size = New System.Drawing.Size(309, 263)
        Me.fraPowerSlaver.TabIndex = 3
        Me.fraPowerSlaver.TabStop = False
        Me.fraPowerSlaver.Text = "Options"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(12, 202)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(105, 13)
        Me.LinkLabel1.TabIndex = 16
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Adjust power options"
        '
        'lblCurrentPlan
        '
        Me.lblCurrentPlan.AutoSize = True
        Me.lblCurrentPlan.Location = New System.Drawing.Point(113, 164)
        Me.lblCurrentPlan.Name = "lblCurrentPlan"
        Me.lblCurrentPlan.Size = New System.Drawing.Size(61, 13)
        Me.lblCurrentPlan.TabIndex = 15
        Me.lblCurrentPlan.Text = "Power Plan"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 164)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(65, 13)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = "Current Plan"
        '
        'tmEndTime
        '
        Me.tmEndTime.CustomFormat = "hh:mm tt"
        Me.tmEndTime.DataBindings.Add(New System.Windows.Forms.Binding("Value", My.MySettings.Default, "EndTime", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.tmEndTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.tmEndTime.Location = New System.Drawing.Point(116, 126)
        Me.tmEndTime.Name = "tmEndTime"
        Me.tmEndTime.ShowUpDown = True
        Me.tmEndTime.Size = New System.Drawing.Size(95, 20)
        Me.tmEndTime.TabIndex = 13
        Me.tmEndTime.Value = My.MySettings.Default.EndTime
        '
        'tmStartTime
        '
        Me.tmStartTime.CustomFormat = "hh:mm tt"
        Me.tmStartTime.DataBindings.Add(New System.Windows.Forms.Binding("Value", My.MySettings.Default, "StartTime", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.tmStartTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.tmStartTime.Location = New System.Drawing.Point(116, 102)
        Me.tmStartTime.Name = "tmStartTime"
        Me.tmStartTime.ShowUpDown = True
        Me.tmStartTime.Size = New System.Drawing.Size(95, 20)
        Me.tmStartTime.TabIndex = 12
        Me.tmStartTime.Value = My.MySettings.Default.StartTime
        '
        'cboNightTimePlan
        '
        Me.cboNightTimePlan.BackColor = System.Drawing.SystemColors.Window
        Me.cboNightTimePlan.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboNightTimePlan.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboNightTimePlan.Location = New System.Drawing.Point(116, 52)
        Me.cboNightTimePlan.Name = "cboNightTimePlan"
        Me.cboNightTimePlan.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboNightTimePlan.Size = New System.Drawing.Size(177, 21)
        Me.cboNightTimePlan.TabIndex = 11
        '
        'cboDayTimePlan
        '
        Me.cboDayTimePlan.BackColor = System.Drawing.SystemColors.Window
        Me.cboDayTimePlan.Cursor = System.Windows.Forms.Cursors.Default
        Me.cboDayTimePlan.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cboDayTimePlan.Location = New System.Drawing.Point(116, 24)
        Me.cboDayTimePlan.Name = "cboDayTimePlan"
        Me.cboDayTimePlan.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboDayTimePlan.Size = New System.Drawing.Size(177, 21)
        Me.cboDayTimePlan.TabIndex = 10
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(12, 132)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(100, 17)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "End Time:"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(12, 108)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(100, 17)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Start Time:"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(12, 52)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(100, 17)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Night time plan:"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(12, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(100, 17)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Day time plan:"
        '
        'btnApply
        '
        Me.btnApply.BackColor = System.Drawing.SystemColors.Control
        Me.btnApply.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnApply.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnApply.Location = New System.Drawing.Point(192, 281)
        Me.btnApply.Name = "btnApply"
        Me.btnApply.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnApply.Size = New System.Drawing.Size(81, 33)
        Me.btnApply.TabIndex = 2
        Me.btnApply.Text = "&Apply"
        Me.btnApply.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCancel.Location = New System.Drawing.Point(100, 281)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnCancel.Size = New System.Drawing.Size(81, 33)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.SystemColors.Control
        Me.btnOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnOK.Location = New System.Drawing.Point(8, 281)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnOK.Size = New System.Drawing.Size(81, 33)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'tmrChangePlan
        '
        Me.tmrChangePlan.Enabled = True
        Me.tmrChangePlan.Interval = My.MySettings.Default.TimerInterval
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.BalloonTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.NotifyIcon1.BalloonTipText = "PowerSlave Loaded"
        Me.NotifyIcon1.BalloonTipTitle = "PowerSlave"
        Me.NotifyIcon1.ContextMenuStrip = Me.PowerSlave
        Me.NotifyIcon1.Icon = CType(resources.GetObject("NotifyIcon1.Icon"), System.Drawing.Icon)
        Me.NotifyIcon1.Text = "PowerSlave"
        Me.NotifyIcon1.Visible = True
        '
        'PowerSlave
        '
        Me.PowerSlave.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemOptions, Me.ToolStripSeparator1, Me.ToolStripMenuItemExit})
        Me.PowerSlave.Name = "PowerSlave"
        Me.PowerSlave.Size = New System.Drawing.Size(117, 54)
        '
        'ToolStripMenuItemOptions
        '
        Me.ToolStripMenuItemOptions.Image = My.Resources.Resources.properties16_h
        Me.ToolStripMenuItemOptions.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.ToolStripMenuItemOptions.Name = "ToolStripMenuItemOptions"
        Me.ToolStripMenuItemOptions.Size = New System.Drawing.Size(116, 22)
        Me.ToolStripMenuItemOptions.Text = "&Options"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(113, 6)
        '
        'ToolStripMenuItemExit
        '
        Me.ToolStripMenuItemExit.Image = My.Resources.Resources.exit16_h
        Me.ToolStripMenuItemExit.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.ToolStripMenuItemExit.Name = "ToolStripMenuItemExit"
        Me.ToolStripMenuItemExit.Size = New System.Drawing.Size(116, 22)
        Me.ToolStripMenuItemExit.Text = "E&xit"
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'lblOSVer
        '
        Me.lblOSVer.AutoSize = True
        Me.lblOSVer.Location = New System.Drawing.Point(12, 233)
        Me.lblOSVer.Name = "lblOSVer"
        Me.lblOSVer.Size = New System.Drawing.Size(47, 13)
        Me.lblOSVer.TabIndex = 17
        Me.lblOSVer.Text = "Running"
        '
        'frmPowerSlaver
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(327, 326)
        Me.Controls.Add(Me.fraPowerSlaver)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnApply)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(4, 30)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPowerSlaver"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text = "PowerSlave"
        Me.fraPowerSlaver.ResumeLayout(False)
        Me.fraPowerSlaver.PerformLayout()
        Me.PowerSlave.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
    Friend WithEvents PowerSlave As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItemOptions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItemExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmStartTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents tmEndTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblCurrentPlan As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents lblOSVer As System.Windows.Forms.Label
#End Region
End Class
