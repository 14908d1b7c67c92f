<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.StatusStrip = New System.Windows.Forms.StatusStrip()
        Me.tsslStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.txtUDContractDate = New System.Windows.Forms.TextBox()
        Me.txtUDTargetDate = New System.Windows.Forms.TextBox()
        Me.txtMilestoneID = New System.Windows.Forms.TextBox()
        Me.lblUDContractDate = New System.Windows.Forms.Label()
        Me.lblUDTargetDate = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label = New System.Windows.Forms.Label()
        Me.mnuStrip = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ManageListsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportToPowerPointToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DocumentationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CheckScheduleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DownloadUpdateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnRun = New System.Windows.Forms.Button()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.cbProfile = New CriticalPath2020.BorderedComboBox()
        Me.cbTemplate = New CriticalPath2020.BorderedComboBox()
        Me.cbPaths = New CriticalPath2020.BorderedComboBox()
        Me.cbEventType = New CriticalPath2020.BorderedComboBox()
        Me.cbLists = New CriticalPath2020.BorderedComboBox()
        Me.StatusStrip.SuspendLayout()
        Me.mnuStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'StatusStrip
        '
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsslStatus})
        Me.StatusStrip.Location = New System.Drawing.Point(0, 329)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.Size = New System.Drawing.Size(367, 22)
        Me.StatusStrip.TabIndex = 37
        '
        'tsslStatus
        '
        Me.tsslStatus.Name = "tsslStatus"
        Me.tsslStatus.Size = New System.Drawing.Size(10, 17)
        Me.tsslStatus.Text = " "
        '
        'txtUDContractDate
        '
        Me.txtUDContractDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtUDContractDate.Location = New System.Drawing.Point(136, 260)
        Me.txtUDContractDate.Name = "txtUDContractDate"
        Me.txtUDContractDate.Size = New System.Drawing.Size(131, 20)
        Me.txtUDContractDate.TabIndex = 35
        '
        'txtUDTargetDate
        '
        Me.txtUDTargetDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtUDTargetDate.Location = New System.Drawing.Point(136, 228)
        Me.txtUDTargetDate.Name = "txtUDTargetDate"
        Me.txtUDTargetDate.Size = New System.Drawing.Size(131, 20)
        Me.txtUDTargetDate.TabIndex = 34
        '
        'txtMilestoneID
        '
        Me.txtMilestoneID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtMilestoneID.Location = New System.Drawing.Point(136, 131)
        Me.txtMilestoneID.Name = "txtMilestoneID"
        Me.txtMilestoneID.Size = New System.Drawing.Size(215, 20)
        Me.txtMilestoneID.TabIndex = 33
        Me.ToolTip.SetToolTip(Me.txtMilestoneID, "The ID, UID, or Major Event value of the task to run a critical path to")
        '
        'lblUDContractDate
        '
        Me.lblUDContractDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUDContractDate.Location = New System.Drawing.Point(12, 260)
        Me.lblUDContractDate.Name = "lblUDContractDate"
        Me.lblUDContractDate.Size = New System.Drawing.Size(98, 15)
        Me.lblUDContractDate.TabIndex = 27
        Me.lblUDContractDate.Text = "Contract Date:"
        Me.lblUDContractDate.Visible = False
        '
        'lblUDTargetDate
        '
        Me.lblUDTargetDate.AutoSize = True
        Me.lblUDTargetDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUDTargetDate.Location = New System.Drawing.Point(12, 228)
        Me.lblUDTargetDate.Name = "lblUDTargetDate"
        Me.lblUDTargetDate.Size = New System.Drawing.Size(86, 15)
        Me.lblUDTargetDate.TabIndex = 26
        Me.lblUDTargetDate.Text = "Target Date:"
        Me.lblUDTargetDate.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(12, 197)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(71, 15)
        Me.Label5.TabIndex = 25
        Me.Label5.Text = "Template:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(12, 165)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(47, 15)
        Me.Label4.TabIndex = 24
        Me.Label4.Text = "Paths:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(12, 133)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(46, 15)
        Me.Label3.TabIndex = 23
        Me.Label3.Text = "Event:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(12, 101)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(82, 15)
        Me.Label2.TabIndex = 22
        Me.Label2.Text = "Event Field:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 69)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(116, 15)
        Me.Label1.TabIndex = 21
        Me.Label1.Text = "Critical Path List:"
        '
        'Label
        '
        Me.Label.AutoSize = True
        Me.Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label.Location = New System.Drawing.Point(12, 37)
        Me.Label.Name = "Label"
        Me.Label.Size = New System.Drawing.Size(109, 15)
        Me.Label.TabIndex = 20
        Me.Label.Text = "Settings Profile:"
        '
        'mnuStrip
        '
        Me.mnuStrip.BackColor = System.Drawing.SystemColors.ControlLight
        Me.mnuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.ToolsToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.mnuStrip.Location = New System.Drawing.Point(0, 0)
        Me.mnuStrip.Name = "mnuStrip"
        Me.mnuStrip.Size = New System.Drawing.Size(367, 24)
        Me.mnuStrip.TabIndex = 19
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem.Text = "File"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Image = My.Resources.Resources.OthSettings_Exit
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(93, 22)
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'ToolsToolStripMenuItem
        '
        Me.ToolsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SettingsToolStripMenuItem, Me.ManageListsToolStripMenuItem, Me.ExportToPowerPointToolStripMenuItem})
        Me.ToolsToolStripMenuItem.Name = "ToolsToolStripMenuItem"
        Me.ToolsToolStripMenuItem.Size = New System.Drawing.Size(46, 20)
        Me.ToolsToolStripMenuItem.Text = "Tools"
        '
        'SettingsToolStripMenuItem
        '
        Me.SettingsToolStripMenuItem.Image = CType(resources.GetObject("SettingsToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SettingsToolStripMenuItem.Name = "SettingsToolStripMenuItem"
        Me.SettingsToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.SettingsToolStripMenuItem.Text = "Settings"
        Me.SettingsToolStripMenuItem.ToolTipText = "Identify the settings for your schedule"
        '
        'ManageListsToolStripMenuItem
        '
        Me.ManageListsToolStripMenuItem.Image = CType(resources.GetObject("ManageListsToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ManageListsToolStripMenuItem.Name = "ManageListsToolStripMenuItem"
        Me.ManageListsToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.ManageListsToolStripMenuItem.Text = "Manage Lists"
        Me.ManageListsToolStripMenuItem.ToolTipText = "Allows user to create multiple charts at a time"
        '
        'ExportToPowerPointToolStripMenuItem
        '
        Me.ExportToPowerPointToolStripMenuItem.Image = CType(resources.GetObject("ExportToPowerPointToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ExportToPowerPointToolStripMenuItem.Name = "ExportToPowerPointToolStripMenuItem"
        Me.ExportToPowerPointToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.ExportToPowerPointToolStripMenuItem.Text = "Export to PowerPoint"
        Me.ExportToPowerPointToolStripMenuItem.ToolTipText = "Exports Milestones Professional files to Microsoft PowerPoint"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DocumentationToolStripMenuItem, Me.CheckScheduleToolStripMenuItem, Me.DownloadUpdateToolStripMenuItem, Me.AboutToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.HelpToolStripMenuItem.Text = "Help"
        '
        'DocumentationToolStripMenuItem
        '
        Me.DocumentationToolStripMenuItem.Image = CType(resources.GetObject("DocumentationToolStripMenuItem.Image"), System.Drawing.Image)
        Me.DocumentationToolStripMenuItem.Name = "DocumentationToolStripMenuItem"
        Me.DocumentationToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.DocumentationToolStripMenuItem.Text = "Documentation"
        Me.DocumentationToolStripMenuItem.ToolTipText = "Opens the help documentation"
        '
        'CheckScheduleToolStripMenuItem
        '
        Me.CheckScheduleToolStripMenuItem.Image = CType(resources.GetObject("CheckScheduleToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CheckScheduleToolStripMenuItem.Name = "CheckScheduleToolStripMenuItem"
        Me.CheckScheduleToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.CheckScheduleToolStripMenuItem.Text = "Check Schedule"
        Me.CheckScheduleToolStripMenuItem.ToolTipText = "Checks for known issues that will prevent the critical path"
        '
        'DownloadUpdateToolStripMenuItem
        '
        Me.DownloadUpdateToolStripMenuItem.Image = CType(resources.GetObject("DownloadUpdateToolStripMenuItem.Image"), System.Drawing.Image)
        Me.DownloadUpdateToolStripMenuItem.Name = "DownloadUpdateToolStripMenuItem"
        Me.DownloadUpdateToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.DownloadUpdateToolStripMenuItem.Text = "Download Update"
        Me.DownloadUpdateToolStripMenuItem.ToolTipText = "Open the OBTEREL website for this tool"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Image = CType(resources.GetObject("AboutToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(169, 22)
        Me.AboutToolStripMenuItem.Text = "About"
        Me.AboutToolStripMenuItem.ToolTipText = "Shows version and contact information"
        '
        'btnRun
        '
        Me.btnRun.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRun.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRun.Location = New System.Drawing.Point(123, 288)
        Me.btnRun.Name = "btnRun"
        Me.btnRun.Size = New System.Drawing.Size(120, 34)
        Me.btnRun.TabIndex = 36
        Me.btnRun.Text = "Run"
        Me.btnRun.UseVisualStyleBackColor = True
        '
        'cbProfile
        '
        Me.cbProfile.BackColor = System.Drawing.Color.White
        Me.cbProfile.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbProfile.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbProfile.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cbProfile.FormattingEnabled = True
        Me.cbProfile.Location = New System.Drawing.Point(136, 36)
        Me.cbProfile.Name = "cbProfile"
        Me.cbProfile.Size = New System.Drawing.Size(215, 21)
        Me.cbProfile.TabIndex = 28
        Me.ToolTip.SetToolTip(Me.cbProfile, "Select a settings profile to use for this schedule")
        '
        'cbTemplate
        '
        Me.cbTemplate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTemplate.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbTemplate.FormattingEnabled = True
        Me.cbTemplate.Items.AddRange(New Object() {"CriticalPath", "CriticalPathDesc", "CriticalPathItemDesc"})
        Me.cbTemplate.Location = New System.Drawing.Point(136, 196)
        Me.cbTemplate.Name = "cbTemplate"
        Me.cbTemplate.Size = New System.Drawing.Size(215, 21)
        Me.cbTemplate.TabIndex = 32
        Me.ToolTip.SetToolTip(Me.cbTemplate, "Select which template the tool should use. The default is 'CriticalPath'.")
        '
        'cbPaths
        '
        Me.cbPaths.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbPaths.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbPaths.FormattingEnabled = True
        Me.cbPaths.Items.AddRange(New Object() {"1", "2", "3", "4", "5"})
        Me.cbPaths.Location = New System.Drawing.Point(136, 164)
        Me.cbPaths.Name = "cbPaths"
        Me.cbPaths.Size = New System.Drawing.Size(50, 21)
        Me.cbPaths.TabIndex = 31
        Me.ToolTip.SetToolTip(Me.cbPaths, "Select the number of subpaths to show")
        '
        'cbEventType
        '
        Me.cbEventType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbEventType.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbEventType.FormattingEnabled = True
        Me.cbEventType.Items.AddRange(New Object() {"Settings Default", "ID", "Unique ID"})
        Me.cbEventType.Location = New System.Drawing.Point(136, 100)
        Me.cbEventType.Name = "cbEventType"
        Me.cbEventType.Size = New System.Drawing.Size(215, 21)
        Me.cbEventType.TabIndex = 30
        Me.ToolTip.SetToolTip(Me.cbEventType, "How to specify which task to run a critical path to")
        '
        'cbLists
        '
        Me.cbLists.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbLists.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbLists.FormattingEnabled = True
        Me.cbLists.Location = New System.Drawing.Point(136, 68)
        Me.cbLists.Name = "cbLists"
        Me.cbLists.Size = New System.Drawing.Size(215, 21)
        Me.cbLists.TabIndex = 29
        Me.ToolTip.SetToolTip(Me.cbLists, "(Optional) Select a list of critical paths to run. This will create multiple cha" & _
        "rts at once.")
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(367, 351)
        Me.Controls.Add(Me.cbProfile)
        Me.Controls.Add(Me.StatusStrip)
        Me.Controls.Add(Me.btnRun)
        Me.Controls.Add(Me.txtUDContractDate)
        Me.Controls.Add(Me.txtUDTargetDate)
        Me.Controls.Add(Me.txtMilestoneID)
        Me.Controls.Add(Me.cbTemplate)
        Me.Controls.Add(Me.cbPaths)
        Me.Controls.Add(Me.cbEventType)
        Me.Controls.Add(Me.cbLists)
        Me.Controls.Add(Me.lblUDContractDate)
        Me.Controls.Add(Me.lblUDTargetDate)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label)
        Me.Controls.Add(Me.mnuStrip)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "OBTEREL Critical Path Tool"
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        Me.mnuStrip.ResumeLayout(False)
        Me.mnuStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents StatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents txtUDContractDate As System.Windows.Forms.TextBox
    Friend WithEvents txtUDTargetDate As System.Windows.Forms.TextBox
    Friend WithEvents txtMilestoneID As System.Windows.Forms.TextBox
    Friend WithEvents lblUDContractDate As System.Windows.Forms.Label
    Friend WithEvents lblUDTargetDate As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label As System.Windows.Forms.Label
    Friend WithEvents mnuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SettingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ManageListsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportToPowerPointToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DocumentationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CheckScheduleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DownloadUpdateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsslStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents cbProfile As BorderedComboBox
    Friend WithEvents cbTemplate As BorderedComboBox
    Friend WithEvents cbPaths As BorderedComboBox
    Friend WithEvents cbEventType As BorderedComboBox
    Friend WithEvents cbLists As BorderedComboBox
    Friend WithEvents btnRun As System.Windows.Forms.Button
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
End Class
