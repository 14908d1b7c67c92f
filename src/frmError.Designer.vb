<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmError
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmError))
        Me.Label = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.GroupBox = New CriticalPath2020.BorderedGroupBox
        Me.lblStatus = New System.Windows.Forms.Label
        Me.lblEventID = New System.Windows.Forms.Label
        Me.lblModule = New System.Windows.Forms.Label
        Me.lblProcedure = New System.Windows.Forms.Label
        Me.lblDescription = New System.Windows.Forms.Label
        Me.lblLineNumber = New System.Windows.Forms.Label
        Me.lblEventIDText = New System.Windows.Forms.Label
        Me.lblStatusText = New System.Windows.Forms.Label
        Me.lblModuleText = New System.Windows.Forms.Label
        Me.lblProcedureText = New System.Windows.Forms.Label
        Me.lblDescriptionText = New System.Windows.Forms.Label
        Me.lblLineNumberText = New System.Windows.Forms.Label
        Me.btnSend = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.GroupBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label
        '
        Me.Label.AutoSize = True
        Me.Label.Location = New System.Drawing.Point(32, 17)
        Me.Label.Name = "Label"
        Me.Label.Size = New System.Drawing.Size(0, 13)
        Me.Label.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(516, 33)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Please exit this project file without saving and contact OBTEREL support with the e" & _
            "rror details provided below if further assistance is required."
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(12, 44)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(526, 18)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "You can check for common schedule problems by using the 'Check Schedule' utility " & _
            "in the 'Help' menu."
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(12, 69)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(516, 18)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Please see the 'FAQ' section of the Help documentation for more information on co" & _
            "mmon problems."
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(12, 93)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(516, 18)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "To report this error to OBTEREL, click the 'Send Error' button below."
        '
        'GroupBox
        '
        Me.GroupBox.Controls.Add(Me.lblStatus)
        Me.GroupBox.Controls.Add(Me.lblEventID)
        Me.GroupBox.Controls.Add(Me.lblModule)
        Me.GroupBox.Controls.Add(Me.lblProcedure)
        Me.GroupBox.Controls.Add(Me.lblDescription)
        Me.GroupBox.Controls.Add(Me.lblLineNumber)
        Me.GroupBox.Controls.Add(Me.lblEventIDText)
        Me.GroupBox.Controls.Add(Me.lblStatusText)
        Me.GroupBox.Controls.Add(Me.lblModuleText)
        Me.GroupBox.Controls.Add(Me.lblProcedureText)
        Me.GroupBox.Controls.Add(Me.lblDescriptionText)
        Me.GroupBox.Controls.Add(Me.lblLineNumberText)
        Me.GroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox.Location = New System.Drawing.Point(13, 114)
        Me.GroupBox.Name = "GroupBox"
        Me.GroupBox.Size = New System.Drawing.Size(515, 342)
        Me.GroupBox.TabIndex = 5
        Me.GroupBox.TabStop = False
        Me.GroupBox.Text = "Error Details"
        '
        'lblStatus
        '
        Me.lblStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus.Location = New System.Drawing.Point(84, 104)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(426, 13)
        Me.lblStatus.TabIndex = 11
        Me.lblStatus.Text = "321321"
        '
        'lblEventID
        '
        Me.lblEventID.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEventID.Location = New System.Drawing.Point(84, 84)
        Me.lblEventID.Name = "lblEventID"
        Me.lblEventID.Size = New System.Drawing.Size(426, 18)
        Me.lblEventID.TabIndex = 10
        Me.lblEventID.Text = "321321"
        '
        'lblModule
        '
        Me.lblModule.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblModule.Location = New System.Drawing.Point(84, 64)
        Me.lblModule.Name = "lblModule"
        Me.lblModule.Size = New System.Drawing.Size(426, 18)
        Me.lblModule.TabIndex = 9
        Me.lblModule.Text = "321321"
        '
        'lblProcedure
        '
        Me.lblProcedure.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProcedure.Location = New System.Drawing.Point(84, 45)
        Me.lblProcedure.Name = "lblProcedure"
        Me.lblProcedure.Size = New System.Drawing.Size(426, 18)
        Me.lblProcedure.TabIndex = 8
        Me.lblProcedure.Text = "321321"
        '
        'lblDescription
        '
        Me.lblDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescription.Location = New System.Drawing.Point(84, 123)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(426, 202)
        Me.lblDescription.TabIndex = 7
        Me.lblDescription.Text = "321321"
        '
        'lblLineNumber
        '
        Me.lblLineNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLineNumber.Location = New System.Drawing.Point(83, 26)
        Me.lblLineNumber.Name = "lblLineNumber"
        Me.lblLineNumber.Size = New System.Drawing.Size(426, 18)
        Me.lblLineNumber.TabIndex = 6
        Me.lblLineNumber.Text = "321321"
        '
        'lblEventIDText
        '
        Me.lblEventIDText.AutoSize = True
        Me.lblEventIDText.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEventIDText.Location = New System.Drawing.Point(8, 84)
        Me.lblEventIDText.Name = "lblEventIDText"
        Me.lblEventIDText.Size = New System.Drawing.Size(52, 13)
        Me.lblEventIDText.TabIndex = 5
        Me.lblEventIDText.Text = "Event ID:"
        '
        'lblStatusText
        '
        Me.lblStatusText.AutoSize = True
        Me.lblStatusText.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatusText.Location = New System.Drawing.Point(8, 104)
        Me.lblStatusText.Name = "lblStatusText"
        Me.lblStatusText.Size = New System.Drawing.Size(64, 13)
        Me.lblStatusText.TabIndex = 4
        Me.lblStatusText.Text = "Status Text:"
        '
        'lblModuleText
        '
        Me.lblModuleText.AutoSize = True
        Me.lblModuleText.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblModuleText.Location = New System.Drawing.Point(8, 64)
        Me.lblModuleText.Name = "lblModuleText"
        Me.lblModuleText.Size = New System.Drawing.Size(45, 13)
        Me.lblModuleText.TabIndex = 3
        Me.lblModuleText.Text = "Module:"
        '
        'lblProcedureText
        '
        Me.lblProcedureText.AutoSize = True
        Me.lblProcedureText.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProcedureText.Location = New System.Drawing.Point(7, 45)
        Me.lblProcedureText.Name = "lblProcedureText"
        Me.lblProcedureText.Size = New System.Drawing.Size(59, 13)
        Me.lblProcedureText.TabIndex = 2
        Me.lblProcedureText.Text = "Procedure:"
        '
        'lblDescriptionText
        '
        Me.lblDescriptionText.AutoSize = True
        Me.lblDescriptionText.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescriptionText.Location = New System.Drawing.Point(7, 123)
        Me.lblDescriptionText.Name = "lblDescriptionText"
        Me.lblDescriptionText.Size = New System.Drawing.Size(63, 13)
        Me.lblDescriptionText.TabIndex = 1
        Me.lblDescriptionText.Text = "Description:"
        '
        'lblLineNumberText
        '
        Me.lblLineNumberText.AutoSize = True
        Me.lblLineNumberText.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLineNumberText.Location = New System.Drawing.Point(7, 26)
        Me.lblLineNumberText.Name = "lblLineNumberText"
        Me.lblLineNumberText.Size = New System.Drawing.Size(70, 13)
        Me.lblLineNumberText.TabIndex = 0
        Me.lblLineNumberText.Text = "Line Number:"
        '
        'btnSend
        '
        Me.btnSend.Location = New System.Drawing.Point(120, 473)
        Me.btnSend.Name = "btnSend"
        Me.btnSend.Size = New System.Drawing.Size(90, 23)
        Me.btnSend.TabIndex = 6
        Me.btnSend.Text = "Send Error"
        Me.btnSend.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(317, 473)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(90, 23)
        Me.btnClose.TabIndex = 7
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'frmError
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(541, 508)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnSend)
        Me.Controls.Add(Me.GroupBox)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmError"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "OBTEREL Critical Path Error"
        Me.GroupBox.ResumeLayout(False)
        Me.GroupBox.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents lblEventIDText As System.Windows.Forms.Label
    Friend WithEvents lblStatusText As System.Windows.Forms.Label
    Friend WithEvents lblModuleText As System.Windows.Forms.Label
    Friend WithEvents lblProcedureText As System.Windows.Forms.Label
    Friend WithEvents lblDescriptionText As System.Windows.Forms.Label
    Friend WithEvents lblLineNumberText As System.Windows.Forms.Label
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents lblEventID As System.Windows.Forms.Label
    Friend WithEvents lblModule As System.Windows.Forms.Label
    Friend WithEvents lblProcedure As System.Windows.Forms.Label
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents lblLineNumber As System.Windows.Forms.Label
    Friend WithEvents btnSend As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
End Class
