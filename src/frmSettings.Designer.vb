<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSettings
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSettings))
        Me.lblProfile = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.mnuStrip = New System.Windows.Forms.MenuStrip()
        Me.ProfileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreateNewProfileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RenameToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.DeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnSaveSettings = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.grpboxOpt = New CriticalPath2020.BorderedGroupBox()
        Me.chkAutoVert = New System.Windows.Forms.CheckBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.grpboxAdd = New CriticalPath2020.BorderedGroupBox()
        Me.cbCustCol2Field = New CriticalPath2020.BorderedComboBox()
        Me.chkMD = New System.Windows.Forms.CheckBox()
        Me.chkPD = New System.Windows.Forms.CheckBox()
        Me.txtCustCol1Name = New System.Windows.Forms.TextBox()
        Me.txtCustCol2Name = New System.Windows.Forms.TextBox()
        Me.cbCustCol1Field = New CriticalPath2020.BorderedComboBox()
        Me.txtContractText = New System.Windows.Forms.TextBox()
        Me.cbDescPrependField = New CriticalPath2020.BorderedComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtLinesPerPage = New System.Windows.Forms.TextBox()
        Me.cbDefaultPaths = New CriticalPath2020.BorderedComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cbAppendField = New CriticalPath2020.BorderedComboBox()
        Me.txtAppendHeader = New System.Windows.Forms.TextBox()
        Me.txtContractDate = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.chkMEFName = New System.Windows.Forms.CheckBox()
        Me.cbContractField = New CriticalPath2020.BorderedComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.chkTaskMS = New System.Windows.Forms.CheckBox()
        Me.grpboxReq = New CriticalPath2020.BorderedGroupBox()
        Me.cbEmptyField = New CriticalPath2020.BorderedComboBox()
        Me.Label = New System.Windows.Forms.Label()
        Me.txtTemplateLoc = New System.Windows.Forms.TextBox()
        Me.chkPercCompText = New System.Windows.Forms.CheckBox()
        Me.txtTargetDate = New System.Windows.Forms.TextBox()
        Me.btnBrowse_TemplateLoc = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtSaveLoc = New System.Windows.Forms.TextBox()
        Me.cbProgressType = New CriticalPath2020.BorderedComboBox()
        Me.btnBrowse_SaveLoc = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cbMSIDField = New CriticalPath2020.BorderedComboBox()
        Me.cbTargetField = New CriticalPath2020.BorderedComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.cbProfile = New CriticalPath2020.BorderedComboBox()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.mnuStrip.SuspendLayout()
        Me.grpboxOpt.SuspendLayout()
        Me.grpboxAdd.SuspendLayout()
        Me.grpboxReq.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblProfile
        '
        Me.lblProfile.AutoSize = True
        Me.lblProfile.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProfile.Location = New System.Drawing.Point(21, 37)
        Me.lblProfile.Name = "lblProfile"
        Me.lblProfile.Size = New System.Drawing.Size(128, 18)
        Me.lblProfile.TabIndex = 0
        Me.lblProfile.Text = "Settings Profile:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(11, 68)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(0, 13)
        Me.Label1.TabIndex = 2
        '
        'mnuStrip
        '
        Me.mnuStrip.BackColor = System.Drawing.SystemColors.ControlLight
        Me.mnuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ProfileToolStripMenuItem})
        Me.mnuStrip.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.mnuStrip.Location = New System.Drawing.Point(0, 0)
        Me.mnuStrip.Name = "mnuStrip"
        Me.mnuStrip.Size = New System.Drawing.Size(548, 24)
        Me.mnuStrip.TabIndex = 27
        '
        'ProfileToolStripMenuItem
        '
        Me.ProfileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CreateNewProfileToolStripMenuItem, Me.RenameToolStripMenuItem, Me.SaveToolStripMenuItem, Me.ToolStripSeparator1, Me.DeleteToolStripMenuItem, Me.ToolStripSeparator2, Me.ExitToolStripMenuItem})
        Me.ProfileToolStripMenuItem.Name = "ProfileToolStripMenuItem"
        Me.ProfileToolStripMenuItem.Size = New System.Drawing.Size(53, 20)
        Me.ProfileToolStripMenuItem.Text = "Profile"
        '
        'CreateNewProfileToolStripMenuItem
        '
        Me.CreateNewProfileToolStripMenuItem.Image = My.Resources.Resources.OthSettings_Create
        Me.CreateNewProfileToolStripMenuItem.Name = "CreateNewProfileToolStripMenuItem"
        Me.CreateNewProfileToolStripMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.CreateNewProfileToolStripMenuItem.Text = "Create New Profile"
        '
        'RenameToolStripMenuItem
        '
        Me.RenameToolStripMenuItem.Image = My.Resources.Resources.OthSettings_Rename
        Me.RenameToolStripMenuItem.Name = "RenameToolStripMenuItem"
        Me.RenameToolStripMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.RenameToolStripMenuItem.Text = "Rename"
        '
        'SaveToolStripMenuItem
        '
        Me.SaveToolStripMenuItem.Image = My.Resources.Resources.OthSettings_Save
        Me.SaveToolStripMenuItem.Name = "SaveToolStripMenuItem"
        Me.SaveToolStripMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.SaveToolStripMenuItem.Text = "Save"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(169, 6)
        '
        'DeleteToolStripMenuItem
        '
        Me.DeleteToolStripMenuItem.Image = My.Resources.Resources.OthSettings_Delete
        Me.DeleteToolStripMenuItem.Name = "DeleteToolStripMenuItem"
        Me.DeleteToolStripMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.DeleteToolStripMenuItem.Text = "Delete"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(169, 6)
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Image = My.Resources.Resources.OthSettings_Exit
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'btnSaveSettings
        '
        Me.btnSaveSettings.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnSaveSettings.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSaveSettings.Location = New System.Drawing.Point(208, 615)
        Me.btnSaveSettings.Name = "btnSaveSettings"
        Me.btnSaveSettings.Size = New System.Drawing.Size(127, 29)
        Me.btnSaveSettings.TabIndex = 45
        Me.btnSaveSettings.Text = "Save Settings"
        Me.btnSaveSettings.UseVisualStyleBackColor = True
        '
        'grpboxOpt
        '
        Me.grpboxOpt.Controls.Add(Me.chkAutoVert)
        Me.grpboxOpt.Controls.Add(Me.Label11)
        Me.grpboxOpt.Controls.Add(Me.Label4)
        Me.grpboxOpt.Controls.Add(Me.Label12)
        Me.grpboxOpt.Controls.Add(Me.grpboxAdd)
        Me.grpboxOpt.Controls.Add(Me.txtContractText)
        Me.grpboxOpt.Controls.Add(Me.cbDescPrependField)
        Me.grpboxOpt.Controls.Add(Me.Label8)
        Me.grpboxOpt.Controls.Add(Me.txtLinesPerPage)
        Me.grpboxOpt.Controls.Add(Me.cbDefaultPaths)
        Me.grpboxOpt.Controls.Add(Me.Label9)
        Me.grpboxOpt.Controls.Add(Me.cbAppendField)
        Me.grpboxOpt.Controls.Add(Me.txtAppendHeader)
        Me.grpboxOpt.Controls.Add(Me.txtContractDate)
        Me.grpboxOpt.Controls.Add(Me.Label3)
        Me.grpboxOpt.Controls.Add(Me.chkMEFName)
        Me.grpboxOpt.Controls.Add(Me.cbContractField)
        Me.grpboxOpt.Controls.Add(Me.Label10)
        Me.grpboxOpt.Controls.Add(Me.chkTaskMS)
        Me.grpboxOpt.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpboxOpt.Location = New System.Drawing.Point(15, 301)
        Me.grpboxOpt.Name = "grpboxOpt"
        Me.grpboxOpt.Size = New System.Drawing.Size(519, 301)
        Me.grpboxOpt.TabIndex = 47
        Me.grpboxOpt.TabStop = False
        Me.grpboxOpt.Text = " Optional Settings "
        '
        'chkAutoVert
        '
        Me.chkAutoVert.AutoSize = True
        Me.chkAutoVert.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkAutoVert.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAutoVert.Location = New System.Drawing.Point(6, 273)
        Me.chkAutoVert.Name = "chkAutoVert"
        Me.chkAutoVert.Size = New System.Drawing.Size(136, 17)
        Me.chkAutoVert.TabIndex = 45
        Me.chkAutoVert.Text = "Auto Size Chart Height:"
        Me.chkAutoVert.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(6, 85)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(143, 13)
        Me.Label11.TabIndex = 19
        Me.Label11.Text = "Prepend Value Onto Activity:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(6, 200)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(118, 13)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "Default Lines per Page:"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(34, 141)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(112, 13)
        Me.Label12.TabIndex = 21
        Me.Label12.Text = "Appended Value Title:"
        '
        'grpboxAdd
        '
        Me.grpboxAdd.Controls.Add(Me.cbCustCol2Field)
        Me.grpboxAdd.Controls.Add(Me.chkMD)
        Me.grpboxAdd.Controls.Add(Me.chkPD)
        Me.grpboxAdd.Controls.Add(Me.txtCustCol1Name)
        Me.grpboxAdd.Controls.Add(Me.txtCustCol2Name)
        Me.grpboxAdd.Controls.Add(Me.cbCustCol1Field)
        Me.grpboxAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpboxAdd.Location = New System.Drawing.Point(215, 164)
        Me.grpboxAdd.Name = "grpboxAdd"
        Me.grpboxAdd.Size = New System.Drawing.Size(295, 129)
        Me.grpboxAdd.TabIndex = 41
        Me.grpboxAdd.TabStop = False
        Me.grpboxAdd.Text = " Additional Pages "
        '
        'cbCustCol2Field
        '
        Me.cbCustCol2Field.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbCustCol2Field.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbCustCol2Field.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbCustCol2Field.FormattingEnabled = True
        Me.cbCustCol2Field.Location = New System.Drawing.Point(153, 96)
        Me.cbCustCol2Field.Name = "cbCustCol2Field"
        Me.cbCustCol2Field.Size = New System.Drawing.Size(136, 21)
        Me.cbCustCol2Field.TabIndex = 44
        Me.ToolTip.SetToolTip(Me.cbCustCol2Field, "Second custom column's assigned field")
        '
        'chkMD
        '
        Me.chkMD.AutoSize = True
        Me.chkMD.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkMD.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkMD.Location = New System.Drawing.Point(6, 23)
        Me.chkMD.Name = "chkMD"
        Me.chkMD.Size = New System.Drawing.Size(187, 17)
        Me.chkMD.TabIndex = 30
        Me.chkMD.Text = "Display Master Descriptions Page:"
        Me.ToolTip.SetToolTip(Me.chkMD, "Create an additional file detailing the main critical path chart")
        Me.chkMD.UseVisualStyleBackColor = True
        '
        'chkPD
        '
        Me.chkPD.AutoSize = True
        Me.chkPD.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkPD.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPD.Location = New System.Drawing.Point(6, 46)
        Me.chkPD.Name = "chkPD"
        Me.chkPD.Size = New System.Drawing.Size(254, 17)
        Me.chkPD.TabIndex = 31
        Me.chkPD.Text = "Display Path Detail Pages with Custom Columns:"
        Me.ToolTip.SetToolTip(Me.chkPD, "Create a detail file for each individual path of the main critical path chart")
        Me.chkPD.UseVisualStyleBackColor = True
        '
        'txtCustCol1Name
        '
        Me.txtCustCol1Name.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCustCol1Name.Location = New System.Drawing.Point(6, 70)
        Me.txtCustCol1Name.Name = "txtCustCol1Name"
        Me.txtCustCol1Name.Size = New System.Drawing.Size(120, 20)
        Me.txtCustCol1Name.TabIndex = 42
        Me.ToolTip.SetToolTip(Me.txtCustCol1Name, "First custom column header text")
        '
        'txtCustCol2Name
        '
        Me.txtCustCol2Name.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCustCol2Name.Location = New System.Drawing.Point(153, 70)
        Me.txtCustCol2Name.Name = "txtCustCol2Name"
        Me.txtCustCol2Name.Size = New System.Drawing.Size(120, 20)
        Me.txtCustCol2Name.TabIndex = 43
        Me.ToolTip.SetToolTip(Me.txtCustCol2Name, "Second custom column header text")
        '
        'cbCustCol1Field
        '
        Me.cbCustCol1Field.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbCustCol1Field.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbCustCol1Field.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbCustCol1Field.FormattingEnabled = True
        Me.cbCustCol1Field.Location = New System.Drawing.Point(6, 96)
        Me.cbCustCol1Field.Name = "cbCustCol1Field"
        Me.cbCustCol1Field.Size = New System.Drawing.Size(136, 21)
        Me.cbCustCol1Field.TabIndex = 42
        Me.ToolTip.SetToolTip(Me.cbCustCol1Field, "First custom column's assigned field")
        '
        'txtContractText
        '
        Me.txtContractText.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtContractText.Location = New System.Drawing.Point(155, 55)
        Me.txtContractText.Name = "txtContractText"
        Me.txtContractText.Size = New System.Drawing.Size(230, 20)
        Me.txtContractText.TabIndex = 39
        '
        'cbDescPrependField
        '
        Me.cbDescPrependField.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbDescPrependField.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbDescPrependField.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbDescPrependField.FormattingEnabled = True
        Me.cbDescPrependField.Location = New System.Drawing.Point(155, 82)
        Me.cbDescPrependField.Name = "cbDescPrependField"
        Me.cbDescPrependField.Size = New System.Drawing.Size(296, 21)
        Me.cbDescPrependField.TabIndex = 36
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(6, 30)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(101, 13)
        Me.Label8.TabIndex = 16
        Me.Label8.Text = "Contract Date Field:"
        '
        'txtLinesPerPage
        '
        Me.txtLinesPerPage.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLinesPerPage.Location = New System.Drawing.Point(136, 197)
        Me.txtLinesPerPage.Name = "txtLinesPerPage"
        Me.txtLinesPerPage.Size = New System.Drawing.Size(47, 20)
        Me.txtLinesPerPage.TabIndex = 12
        '
        'cbDefaultPaths
        '
        Me.cbDefaultPaths.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbDefaultPaths.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbDefaultPaths.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbDefaultPaths.FormattingEnabled = True
        Me.cbDefaultPaths.Items.AddRange(New Object() {"1", "2", "3", "4", "5"})
        Me.cbDefaultPaths.Location = New System.Drawing.Point(136, 169)
        Me.cbDefaultPaths.Name = "cbDefaultPaths"
        Me.cbDefaultPaths.Size = New System.Drawing.Size(47, 21)
        Me.cbDefaultPaths.TabIndex = 10
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(9, 58)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(137, 13)
        Me.Label9.TabIndex = 17
        Me.Label9.Text = "Contract Date Display Text:"
        '
        'cbAppendField
        '
        Me.cbAppendField.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbAppendField.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbAppendField.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbAppendField.FormattingEnabled = True
        Me.cbAppendField.Location = New System.Drawing.Point(155, 110)
        Me.cbAppendField.Name = "cbAppendField"
        Me.cbAppendField.Size = New System.Drawing.Size(296, 21)
        Me.cbAppendField.TabIndex = 37
        '
        'txtAppendHeader
        '
        Me.txtAppendHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAppendHeader.Location = New System.Drawing.Point(155, 137)
        Me.txtAppendHeader.Name = "txtAppendHeader"
        Me.txtAppendHeader.Size = New System.Drawing.Size(235, 20)
        Me.txtAppendHeader.TabIndex = 40
        '
        'txtContractDate
        '
        Me.txtContractDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtContractDate.Location = New System.Drawing.Point(414, 28)
        Me.txtContractDate.Name = "txtContractDate"
        Me.txtContractDate.Size = New System.Drawing.Size(92, 20)
        Me.txtContractDate.TabIndex = 44
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(6, 172)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(126, 13)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Default Number of Paths:"
        '
        'chkMEFName
        '
        Me.chkMEFName.AutoSize = True
        Me.chkMEFName.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkMEFName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkMEFName.Location = New System.Drawing.Point(6, 225)
        Me.chkMEFName.Name = "chkMEFName"
        Me.chkMEFName.Size = New System.Drawing.Size(192, 17)
        Me.chkMEFName.TabIndex = 28
        Me.chkMEFName.Text = "Use Major Event Field as Filename:"
        Me.chkMEFName.UseVisualStyleBackColor = True
        '
        'cbContractField
        '
        Me.cbContractField.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbContractField.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbContractField.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbContractField.FormattingEnabled = True
        Me.cbContractField.Location = New System.Drawing.Point(112, 27)
        Me.cbContractField.Name = "cbContractField"
        Me.cbContractField.Size = New System.Drawing.Size(296, 21)
        Me.cbContractField.TabIndex = 35
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(6, 113)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(140, 13)
        Me.Label10.TabIndex = 20
        Me.Label10.Text = "Append Value Onto Activity:"
        '
        'chkTaskMS
        '
        Me.chkTaskMS.AutoSize = True
        Me.chkTaskMS.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkTaskMS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTaskMS.Location = New System.Drawing.Point(6, 249)
        Me.chkTaskMS.Name = "chkTaskMS"
        Me.chkTaskMS.Size = New System.Drawing.Size(185, 17)
        Me.chkTaskMS.TabIndex = 29
        Me.chkTaskMS.Text = "Always Show Event as Milestone:"
        Me.chkTaskMS.UseVisualStyleBackColor = True
        '
        'grpboxReq
        '
        Me.grpboxReq.BackColor = System.Drawing.SystemColors.Control
        Me.grpboxReq.Controls.Add(Me.cbEmptyField)
        Me.grpboxReq.Controls.Add(Me.Label)
        Me.grpboxReq.Controls.Add(Me.txtTemplateLoc)
        Me.grpboxReq.Controls.Add(Me.chkPercCompText)
        Me.grpboxReq.Controls.Add(Me.txtTargetDate)
        Me.grpboxReq.Controls.Add(Me.btnBrowse_TemplateLoc)
        Me.grpboxReq.Controls.Add(Me.Label2)
        Me.grpboxReq.Controls.Add(Me.txtSaveLoc)
        Me.grpboxReq.Controls.Add(Me.cbProgressType)
        Me.grpboxReq.Controls.Add(Me.btnBrowse_SaveLoc)
        Me.grpboxReq.Controls.Add(Me.Label5)
        Me.grpboxReq.Controls.Add(Me.Label6)
        Me.grpboxReq.Controls.Add(Me.Label7)
        Me.grpboxReq.Controls.Add(Me.cbMSIDField)
        Me.grpboxReq.Controls.Add(Me.cbTargetField)
        Me.grpboxReq.Controls.Add(Me.Label13)
        Me.grpboxReq.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpboxReq.ForeColor = System.Drawing.Color.Black
        Me.grpboxReq.Location = New System.Drawing.Point(15, 65)
        Me.grpboxReq.Name = "grpboxReq"
        Me.grpboxReq.Size = New System.Drawing.Size(519, 230)
        Me.grpboxReq.TabIndex = 46
        Me.grpboxReq.TabStop = False
        Me.grpboxReq.Text = " Required Settings   "
        '
        'cbEmptyField
        '
        Me.cbEmptyField.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbEmptyField.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbEmptyField.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbEmptyField.FormattingEnabled = True
        Me.cbEmptyField.Location = New System.Drawing.Point(112, 118)
        Me.cbEmptyField.Name = "cbEmptyField"
        Me.cbEmptyField.Size = New System.Drawing.Size(296, 21)
        Me.cbEmptyField.TabIndex = 32
        '
        'Label
        '
        Me.Label.AutoSize = True
        Me.Label.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label.Location = New System.Drawing.Point(6, 27)
        Me.Label.Name = "Label"
        Me.Label.Size = New System.Drawing.Size(146, 13)
        Me.Label.TabIndex = 3
        Me.Label.Text = "Milestone Template Location:"
        '
        'txtTemplateLoc
        '
        Me.txtTemplateLoc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTemplateLoc.Location = New System.Drawing.Point(9, 44)
        Me.txtTemplateLoc.Name = "txtTemplateLoc"
        Me.txtTemplateLoc.Size = New System.Drawing.Size(404, 20)
        Me.txtTemplateLoc.TabIndex = 4
        '
        'chkPercCompText
        '
        Me.chkPercCompText.AutoSize = True
        Me.chkPercCompText.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPercCompText.Location = New System.Drawing.Point(414, 201)
        Me.chkPercCompText.Name = "chkPercCompText"
        Me.chkPercCompText.Size = New System.Drawing.Size(96, 17)
        Me.chkPercCompText.TabIndex = 42
        Me.chkPercCompText.Text = "Include in Text"
        Me.chkPercCompText.UseVisualStyleBackColor = True
        '
        'txtTargetDate
        '
        Me.txtTargetDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTargetDate.Location = New System.Drawing.Point(414, 173)
        Me.txtTargetDate.Name = "txtTargetDate"
        Me.txtTargetDate.Size = New System.Drawing.Size(92, 20)
        Me.txtTargetDate.TabIndex = 43
        '
        'btnBrowse_TemplateLoc
        '
        Me.btnBrowse_TemplateLoc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBrowse_TemplateLoc.Location = New System.Drawing.Point(419, 44)
        Me.btnBrowse_TemplateLoc.Name = "btnBrowse_TemplateLoc"
        Me.btnBrowse_TemplateLoc.Size = New System.Drawing.Size(69, 21)
        Me.btnBrowse_TemplateLoc.TabIndex = 5
        Me.btnBrowse_TemplateLoc.Text = "Browse"
        Me.btnBrowse_TemplateLoc.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(6, 71)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(112, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Result Save Location:"
        '
        'txtSaveLoc
        '
        Me.txtSaveLoc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSaveLoc.Location = New System.Drawing.Point(9, 88)
        Me.txtSaveLoc.Name = "txtSaveLoc"
        Me.txtSaveLoc.Size = New System.Drawing.Size(404, 20)
        Me.txtSaveLoc.TabIndex = 7
        '
        'cbProgressType
        '
        Me.cbProgressType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbProgressType.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbProgressType.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbProgressType.FormattingEnabled = True
        Me.cbProgressType.Location = New System.Drawing.Point(112, 199)
        Me.cbProgressType.Name = "cbProgressType"
        Me.cbProgressType.Size = New System.Drawing.Size(296, 21)
        Me.cbProgressType.TabIndex = 38
        '
        'btnBrowse_SaveLoc
        '
        Me.btnBrowse_SaveLoc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBrowse_SaveLoc.Location = New System.Drawing.Point(419, 88)
        Me.btnBrowse_SaveLoc.Name = "btnBrowse_SaveLoc"
        Me.btnBrowse_SaveLoc.Size = New System.Drawing.Size(69, 21)
        Me.btnBrowse_SaveLoc.TabIndex = 8
        Me.btnBrowse_SaveLoc.Text = "Browse"
        Me.btnBrowse_SaveLoc.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(6, 121)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(88, 13)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "Empty Text Field:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(6, 148)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(92, 13)
        Me.Label6.TabIndex = 14
        Me.Label6.Text = "Major Event Field:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(6, 175)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(92, 13)
        Me.Label7.TabIndex = 15
        Me.Label7.Text = "Target Date Field:"
        '
        'cbMSIDField
        '
        Me.cbMSIDField.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbMSIDField.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbMSIDField.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbMSIDField.FormattingEnabled = True
        Me.cbMSIDField.Location = New System.Drawing.Point(112, 145)
        Me.cbMSIDField.Name = "cbMSIDField"
        Me.cbMSIDField.Size = New System.Drawing.Size(296, 21)
        Me.cbMSIDField.TabIndex = 33
        '
        'cbTargetField
        '
        Me.cbTargetField.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTargetField.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbTargetField.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbTargetField.FormattingEnabled = True
        Me.cbTargetField.Location = New System.Drawing.Point(112, 172)
        Me.cbTargetField.Name = "cbTargetField"
        Me.cbTargetField.Size = New System.Drawing.Size(296, 21)
        Me.cbTargetField.TabIndex = 34
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(6, 202)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(90, 13)
        Me.Label13.TabIndex = 22
        Me.Label13.Text = "Progress Method:"
        '
        'cbProfile
        '
        Me.cbProfile.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbProfile.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbProfile.FormattingEnabled = True
        Me.cbProfile.Location = New System.Drawing.Point(155, 37)
        Me.cbProfile.Name = "cbProfile"
        Me.cbProfile.Size = New System.Drawing.Size(275, 21)
        Me.cbProfile.TabIndex = 1
        '
        'frmSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.AutoScrollMinSize = New System.Drawing.Size(350, 550)
        Me.ClientSize = New System.Drawing.Size(548, 656)
        Me.Controls.Add(Me.grpboxOpt)
        Me.Controls.Add(Me.grpboxReq)
        Me.Controls.Add(Me.btnSaveSettings)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cbProfile)
        Me.Controls.Add(Me.lblProfile)
        Me.Controls.Add(Me.mnuStrip)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.mnuStrip
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSettings"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Critical Path Settings"
        Me.mnuStrip.ResumeLayout(False)
        Me.mnuStrip.PerformLayout()
        Me.grpboxOpt.ResumeLayout(False)
        Me.grpboxOpt.PerformLayout()
        Me.grpboxAdd.ResumeLayout(False)
        Me.grpboxAdd.PerformLayout()
        Me.grpboxReq.ResumeLayout(False)
        Me.grpboxReq.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblProfile As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtLinesPerPage As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents mnuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents ProfileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CreateNewProfileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RenameToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DeleteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chkMEFName As System.Windows.Forms.CheckBox
    Friend WithEvents chkTaskMS As System.Windows.Forms.CheckBox
    Friend WithEvents chkMD As System.Windows.Forms.CheckBox
    Friend WithEvents chkPD As System.Windows.Forms.CheckBox
    Friend WithEvents txtContractText As System.Windows.Forms.TextBox
    Friend WithEvents txtAppendHeader As System.Windows.Forms.TextBox
    Friend WithEvents txtCustCol2Name As System.Windows.Forms.TextBox
    Friend WithEvents txtCustCol1Name As System.Windows.Forms.TextBox
    Friend WithEvents txtContractDate As System.Windows.Forms.TextBox
    Friend WithEvents btnSaveSettings As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents chkAutoVert As System.Windows.Forms.CheckBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnBrowse_SaveLoc As System.Windows.Forms.Button
    Friend WithEvents txtSaveLoc As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnBrowse_TemplateLoc As System.Windows.Forms.Button
    Friend WithEvents txtTargetDate As System.Windows.Forms.TextBox
    Friend WithEvents chkPercCompText As System.Windows.Forms.CheckBox
    Friend WithEvents txtTemplateLoc As System.Windows.Forms.TextBox
    Friend WithEvents Label As System.Windows.Forms.Label
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents grpboxAdd As CriticalPath2020.BorderedGroupBox
    Friend WithEvents grpboxOpt As CriticalPath2020.BorderedGroupBox
    Friend WithEvents grpboxReq As CriticalPath2020.BorderedGroupBox
    Friend WithEvents cbProfile As CriticalPath2020.BorderedComboBox
    Friend WithEvents cbDefaultPaths As CriticalPath2020.BorderedComboBox
    Friend WithEvents cbContractField As CriticalPath2020.BorderedComboBox
    Friend WithEvents cbDescPrependField As CriticalPath2020.BorderedComboBox
    Friend WithEvents cbAppendField As CriticalPath2020.BorderedComboBox
    Friend WithEvents cbCustCol2Field As CriticalPath2020.BorderedComboBox
    Friend WithEvents cbCustCol1Field As CriticalPath2020.BorderedComboBox
    Friend WithEvents cbTargetField As CriticalPath2020.BorderedComboBox
    Friend WithEvents cbMSIDField As CriticalPath2020.BorderedComboBox
    Friend WithEvents cbProgressType As CriticalPath2020.BorderedComboBox
    Friend WithEvents cbEmptyField As CriticalPath2020.BorderedComboBox
End Class
