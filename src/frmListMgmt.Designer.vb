<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmListMgmt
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmListMgmt))
        Me.mnuStrip = New System.Windows.Forms.MenuStrip()
        Me.FIleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreateNewListToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RenameToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.DeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnSaveList = New System.Windows.Forms.Button()
        Me.lblProfile = New System.Windows.Forms.Label()
        Me.radbtnUID = New System.Windows.Forms.RadioButton()
        Me.radbtnFilter = New System.Windows.Forms.RadioButton()
        Me.lblListType = New System.Windows.Forms.Label()
        Me.lblList = New System.Windows.Forms.Label()
        Me.cbLists = New CriticalPath2020.BorderedComboBox()
        Me.cbProfile = New CriticalPath2020.BorderedComboBox()
        Me.grpUIDs = New CriticalPath2020.BorderedGroupBox()
        Me.lvUIDDisplay = New System.Windows.Forms.ListView()
        Me.colUID = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colID = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.btnRemoveSel = New System.Windows.Forms.Button()
        Me.btnRemoveAll = New System.Windows.Forms.Button()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.txtUID = New System.Windows.Forms.TextBox()
        Me.grpFIlters = New CriticalPath2020.BorderedGroupBox()
        Me.cbFilters = New CriticalPath2020.BorderedComboBox()
        Me.mnuStrip.SuspendLayout
        Me.grpUIDs.SuspendLayout
        Me.grpFIlters.SuspendLayout
        Me.SuspendLayout
        '
        'mnuStrip
        '
        Me.mnuStrip.BackColor = System.Drawing.SystemColors.ControlLight
        Me.mnuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FIleToolStripMenuItem})
        Me.mnuStrip.Location = New System.Drawing.Point(0, 0)
        Me.mnuStrip.Name = "mnuStrip"
        Me.mnuStrip.Size = New System.Drawing.Size(485, 24)
        Me.mnuStrip.TabIndex = 0
        '
        'FIleToolStripMenuItem
        '
        Me.FIleToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CreateNewListToolStripMenuItem, Me.SaveToolStripMenuItem, Me.RenameToolStripMenuItem, Me.ToolStripSeparator1, Me.DeleteToolStripMenuItem, Me.ToolStripSeparator2, Me.ExitToolStripMenuItem})
        Me.FIleToolStripMenuItem.Name = "FIleToolStripMenuItem"
        Me.FIleToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FIleToolStripMenuItem.Text = "File"
        '
        'CreateNewListToolStripMenuItem
        '
        Me.CreateNewListToolStripMenuItem.Image = My.Resources.Resources.OthSettings_Create
        Me.CreateNewListToolStripMenuItem.Name = "CreateNewListToolStripMenuItem"
        Me.CreateNewListToolStripMenuItem.Size = New System.Drawing.Size(156, 22)
        Me.CreateNewListToolStripMenuItem.Text = "Create New List"
        '
        'SaveToolStripMenuItem
        '
        Me.SaveToolStripMenuItem.Image = My.Resources.Resources.OthSettings_Save
        Me.SaveToolStripMenuItem.Name = "SaveToolStripMenuItem"
        Me.SaveToolStripMenuItem.Size = New System.Drawing.Size(156, 22)
        Me.SaveToolStripMenuItem.Text = "Save"
        '
        'RenameToolStripMenuItem
        '
        Me.RenameToolStripMenuItem.Image = My.Resources.Resources.OthSettings_Rename
        Me.RenameToolStripMenuItem.Name = "RenameToolStripMenuItem"
        Me.RenameToolStripMenuItem.Size = New System.Drawing.Size(156, 22)
        Me.RenameToolStripMenuItem.Text = "Rename"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(153, 6)
        '
        'DeleteToolStripMenuItem
        '
        Me.DeleteToolStripMenuItem.Image = My.Resources.Resources.OthSettings_Delete
        Me.DeleteToolStripMenuItem.Name = "DeleteToolStripMenuItem"
        Me.DeleteToolStripMenuItem.Size = New System.Drawing.Size(156, 22)
        Me.DeleteToolStripMenuItem.Text = "Delete"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(153, 6)
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Image = My.Resources.Resources.OthSettings_Exit
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(156, 22)
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'btnSaveList
        '
        Me.btnSaveList.Location = New System.Drawing.Point(179, 504)
        Me.btnSaveList.Name = "btnSaveList"
        Me.btnSaveList.Size = New System.Drawing.Size(113, 28)
        Me.btnSaveList.TabIndex = 5
        Me.btnSaveList.Text = "Save and Close"
        Me.btnSaveList.UseVisualStyleBackColor = true
        '
        'lblProfile
        '
        Me.lblProfile.AutoSize = true
        Me.lblProfile.Location = New System.Drawing.Point(15, 41)
        Me.lblProfile.Name = "lblProfile"
        Me.lblProfile.Size = New System.Drawing.Size(39, 13)
        Me.lblProfile.TabIndex = 2
        Me.lblProfile.Text = "Profile:"
        '
        'radbtnUID
        '
        Me.radbtnUID.AutoSize = true
        Me.radbtnUID.Location = New System.Drawing.Point(84, 91)
        Me.radbtnUID.Name = "radbtnUID"
        Me.radbtnUID.Size = New System.Drawing.Size(73, 17)
        Me.radbtnUID.TabIndex = 6
        Me.radbtnUID.TabStop = true
        Me.radbtnUID.Text = "Unique ID"
        Me.radbtnUID.UseVisualStyleBackColor = true
        '
        'radbtnFilter
        '
        Me.radbtnFilter.AutoSize = true
        Me.radbtnFilter.Location = New System.Drawing.Point(163, 91)
        Me.radbtnFilter.Name = "radbtnFilter"
        Me.radbtnFilter.Size = New System.Drawing.Size(47, 17)
        Me.radbtnFilter.TabIndex = 5
        Me.radbtnFilter.TabStop = true
        Me.radbtnFilter.Text = "Filter"
        Me.radbtnFilter.UseVisualStyleBackColor = true
        '
        'lblListType
        '
        Me.lblListType.AutoSize = true
        Me.lblListType.Location = New System.Drawing.Point(15, 93)
        Me.lblListType.Name = "lblListType"
        Me.lblListType.Size = New System.Drawing.Size(53, 13)
        Me.lblListType.TabIndex = 4
        Me.lblListType.Text = "List Type:"
        '
        'lblList
        '
        Me.lblList.AutoSize = true
        Me.lblList.Location = New System.Drawing.Point(15, 67)
        Me.lblList.Name = "lblList"
        Me.lblList.Size = New System.Drawing.Size(26, 13)
        Me.lblList.TabIndex = 3
        Me.lblList.Text = "List:"
        '
        'cbLists
        '
        Me.cbLists.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbLists.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbLists.FormattingEnabled = true
        Me.cbLists.Location = New System.Drawing.Point(84, 64)
        Me.cbLists.Name = "cbLists"
        Me.cbLists.Size = New System.Drawing.Size(260, 21)
        Me.cbLists.TabIndex = 6
        '
        'cbProfile
        '
        Me.cbProfile.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbProfile.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbProfile.FormattingEnabled = true
        Me.cbProfile.Location = New System.Drawing.Point(84, 37)
        Me.cbProfile.Name = "cbProfile"
        Me.cbProfile.Size = New System.Drawing.Size(260, 21)
        Me.cbProfile.TabIndex = 6
        '
        'grpUIDs
        '
        Me.grpUIDs.Controls.Add(Me.lvUIDDisplay)
        Me.grpUIDs.Controls.Add(Me.btnRemoveSel)
        Me.grpUIDs.Controls.Add(Me.btnRemoveAll)
        Me.grpUIDs.Controls.Add(Me.btnAdd)
        Me.grpUIDs.Controls.Add(Me.txtUID)
        Me.grpUIDs.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.grpUIDs.Location = New System.Drawing.Point(12, 180)
        Me.grpUIDs.Name = "grpUIDs"
        Me.grpUIDs.Size = New System.Drawing.Size(461, 308)
        Me.grpUIDs.TabIndex = 3
        Me.grpUIDs.TabStop = false
        Me.grpUIDs.Text = "Unique IDs"
        '
        'lvUIDDisplay
        '
        Me.lvUIDDisplay.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.lvUIDDisplay.AutoArrange = false
        Me.lvUIDDisplay.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colUID, Me.colID, Me.colName})
        Me.lvUIDDisplay.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lvUIDDisplay.FullRowSelect = true
        Me.lvUIDDisplay.GridLines = true
        Me.lvUIDDisplay.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvUIDDisplay.HideSelection = false
        Me.lvUIDDisplay.Location = New System.Drawing.Point(13, 49)
        Me.lvUIDDisplay.Name = "lvUIDDisplay"
        Me.lvUIDDisplay.OwnerDraw = true
        Me.lvUIDDisplay.Size = New System.Drawing.Size(437, 220)
        Me.lvUIDDisplay.TabIndex = 2
        Me.lvUIDDisplay.UseCompatibleStateImageBehavior = false
        Me.lvUIDDisplay.View = System.Windows.Forms.View.Details
        '
        'colUID
        '
        Me.colUID.Text = "Unique ID"
        Me.colUID.Width = 72
        '
        'colID
        '
        Me.colID.Text = "ID"
        Me.colID.Width = 61
        '
        'colName
        '
        Me.colName.Text = "Name"
        Me.colName.Width = 297
        '
        'btnRemoveSel
        '
        Me.btnRemoveSel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btnRemoveSel.Location = New System.Drawing.Point(343, 275)
        Me.btnRemoveSel.Name = "btnRemoveSel"
        Me.btnRemoveSel.Size = New System.Drawing.Size(107, 25)
        Me.btnRemoveSel.TabIndex = 4
        Me.btnRemoveSel.Text = "Remove Selected"
        Me.btnRemoveSel.UseVisualStyleBackColor = true
        '
        'btnRemoveAll
        '
        Me.btnRemoveAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btnRemoveAll.Location = New System.Drawing.Point(13, 275)
        Me.btnRemoveAll.Name = "btnRemoveAll"
        Me.btnRemoveAll.Size = New System.Drawing.Size(101, 25)
        Me.btnRemoveAll.TabIndex = 3
        Me.btnRemoveAll.Text = "Remove All"
        Me.btnRemoveAll.UseVisualStyleBackColor = true
        '
        'btnAdd
        '
        Me.btnAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.btnAdd.Location = New System.Drawing.Point(110, 19)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(56, 23)
        Me.btnAdd.TabIndex = 1
        Me.btnAdd.Text = "Add"
        Me.btnAdd.UseVisualStyleBackColor = true
        '
        'txtUID
        '
        Me.txtUID.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.txtUID.Location = New System.Drawing.Point(13, 21)
        Me.txtUID.Multiline = true
        Me.txtUID.Name = "txtUID"
        Me.txtUID.Size = New System.Drawing.Size(91, 20)
        Me.txtUID.TabIndex = 0
        '
        'grpFIlters
        '
        Me.grpFIlters.Controls.Add(Me.cbFilters)
        Me.grpFIlters.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.grpFIlters.Location = New System.Drawing.Point(13, 121)
        Me.grpFIlters.Name = "grpFIlters"
        Me.grpFIlters.Size = New System.Drawing.Size(340, 53)
        Me.grpFIlters.TabIndex = 2
        Me.grpFIlters.TabStop = false
        Me.grpFIlters.Text = "Filters"
        '
        'cbFilters
        '
        Me.cbFilters.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbFilters.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbFilters.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.cbFilters.FormattingEnabled = true
        Me.cbFilters.Location = New System.Drawing.Point(8, 19)
        Me.cbFilters.Name = "cbFilters"
        Me.cbFilters.Size = New System.Drawing.Size(326, 21)
        Me.cbFilters.TabIndex = 3
        '
        'frmListMgmt
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(485, 544)
        Me.Controls.Add(Me.radbtnUID)
        Me.Controls.Add(Me.cbLists)
        Me.Controls.Add(Me.radbtnFilter)
        Me.Controls.Add(Me.lblListType)
        Me.Controls.Add(Me.cbProfile)
        Me.Controls.Add(Me.btnSaveList)
        Me.Controls.Add(Me.lblList)
        Me.Controls.Add(Me.grpUIDs)
        Me.Controls.Add(Me.grpFIlters)
        Me.Controls.Add(Me.mnuStrip)
        Me.Controls.Add(Me.lblProfile)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
        Me.MainMenuStrip = Me.mnuStrip
        Me.MaximizeBox = false
        Me.MinimizeBox = false
        Me.Name = "frmListMgmt"
        Me.ShowInTaskbar = false
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "List Management"
        Me.mnuStrip.ResumeLayout(false)
        Me.mnuStrip.PerformLayout
        Me.grpUIDs.ResumeLayout(false)
        Me.grpUIDs.PerformLayout
        Me.grpFIlters.ResumeLayout(false)
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub

    Friend WithEvents mnuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents FIleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CreateNewListToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RenameToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DeleteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnRemoveSel As System.Windows.Forms.Button
    Friend WithEvents btnRemoveAll As System.Windows.Forms.Button
    Friend WithEvents lvUIDDisplay As System.Windows.Forms.ListView
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents txtUID As System.Windows.Forms.TextBox
    Friend WithEvents btnSaveList As System.Windows.Forms.Button
    Friend WithEvents lblProfile As System.Windows.Forms.Label
    Friend WithEvents radbtnUID As System.Windows.Forms.RadioButton
    Friend WithEvents radbtnFilter As System.Windows.Forms.RadioButton
    Friend WithEvents lblListType As System.Windows.Forms.Label
    Friend WithEvents lblList As System.Windows.Forms.Label
    Friend WithEvents colUID As System.Windows.Forms.ColumnHeader
    Friend WithEvents colID As System.Windows.Forms.ColumnHeader
    Friend WithEvents colName As System.Windows.Forms.ColumnHeader
    Friend WithEvents grpFIlters As BorderedGroupBox
    Friend WithEvents cbFilters As BorderedComboBox
    Friend WithEvents grpUIDs As BorderedGroupBox
    Friend WithEvents cbProfile As BorderedComboBox
    Friend WithEvents cbLists As BorderedComboBox
End Class
