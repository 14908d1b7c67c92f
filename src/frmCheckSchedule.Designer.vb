<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCheckSchedule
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCheckSchedule))
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.lblSummLog = New System.Windows.Forms.Label()
        Me.lblMultiCal = New System.Windows.Forms.Label()
        Me.lblElapsedDurs = New System.Windows.Forms.Label()
        Me.lblSubProj = New System.Windows.Forms.Label()
        Me.lblExtLink = New System.Windows.Forms.Label()
        Me.btnRun = New System.Windows.Forms.Button()
        Me.lblManSched = New System.Windows.Forms.Label()
        Me.StatusStrip = New System.Windows.Forms.StatusStrip()
        Me.tsslStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblInfo
        '
        Me.lblInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfo.Location = New System.Drawing.Point(11, 11)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(364, 50)
        Me.lblInfo.TabIndex = 0
        Me.lblInfo.Text = "This process will evaluate the schedule for known issues that could prevent the cr" & _
    "itical path from being determined."
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(106, 65)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(174, 24)
        Me.lblTitle.TabIndex = 1
        Me.lblTitle.Text = "Schedule Checks"
        '
        'lblSummLog
        '
        Me.lblSummLog.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSummLog.Location = New System.Drawing.Point(60, 95)
        Me.lblSummLog.Name = "lblSummLog"
        Me.lblSummLog.Size = New System.Drawing.Size(308, 18)
        Me.lblSummLog.TabIndex = 2
        Me.lblSummLog.Text = "Summaries with Predecessors or Successors"
        '
        'lblMultiCal
        '
        Me.lblMultiCal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMultiCal.Location = New System.Drawing.Point(60, 118)
        Me.lblMultiCal.Name = "lblMultiCal"
        Me.lblMultiCal.Size = New System.Drawing.Size(308, 18)
        Me.lblMultiCal.TabIndex = 3
        Me.lblMultiCal.Text = "Multiple Task Calendars"
        '
        'lblElapsedDurs
        '
        Me.lblElapsedDurs.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblElapsedDurs.Location = New System.Drawing.Point(60, 141)
        Me.lblElapsedDurs.Name = "lblElapsedDurs"
        Me.lblElapsedDurs.Size = New System.Drawing.Size(308, 18)
        Me.lblElapsedDurs.TabIndex = 4
        Me.lblElapsedDurs.Text = "Elapsed Durations/Leads/Lags"
        '
        'lblSubProj
        '
        Me.lblSubProj.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSubProj.Location = New System.Drawing.Point(60, 164)
        Me.lblSubProj.Name = "lblSubProj"
        Me.lblSubProj.Size = New System.Drawing.Size(308, 18)
        Me.lblSubProj.TabIndex = 5
        Me.lblSubProj.Text = "Sub Projects Inserted"
        '
        'lblExtLink
        '
        Me.lblExtLink.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExtLink.Location = New System.Drawing.Point(60, 187)
        Me.lblExtLink.Name = "lblExtLink"
        Me.lblExtLink.Size = New System.Drawing.Size(308, 18)
        Me.lblExtLink.TabIndex = 6
        Me.lblExtLink.Text = "External Links"
        '
        'btnRun
        '
        Me.btnRun.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRun.Location = New System.Drawing.Point(144, 246)
        Me.btnRun.Name = "btnRun"
        Me.btnRun.Size = New System.Drawing.Size(98, 27)
        Me.btnRun.TabIndex = 7
        Me.btnRun.Text = "Run"
        Me.btnRun.UseVisualStyleBackColor = True
        '
        'lblManSched
        '
        Me.lblManSched.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblManSched.Location = New System.Drawing.Point(60, 210)
        Me.lblManSched.Name = "lblManSched"
        Me.lblManSched.Size = New System.Drawing.Size(308, 18)
        Me.lblManSched.TabIndex = 8
        Me.lblManSched.Text = "Manually Scheduled Tasks"
        '
        'StatusStrip
        '
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsslStatus})
        Me.StatusStrip.Location = New System.Drawing.Point(0, 280)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.Size = New System.Drawing.Size(387, 22)
        Me.StatusStrip.TabIndex = 9
        '
        'tsslStatus
        '
        Me.tsslStatus.Name = "tsslStatus"
        Me.tsslStatus.Size = New System.Drawing.Size(0, 17)
        '
        'frmCheckSchedule
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(387, 302)
        Me.Controls.Add(Me.StatusStrip)
        Me.Controls.Add(Me.lblManSched)
        Me.Controls.Add(Me.btnRun)
        Me.Controls.Add(Me.lblExtLink)
        Me.Controls.Add(Me.lblSubProj)
        Me.Controls.Add(Me.lblElapsedDurs)
        Me.Controls.Add(Me.lblMultiCal)
        Me.Controls.Add(Me.lblSummLog)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.lblInfo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCheckSchedule"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Check Schedule"
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblSummLog As System.Windows.Forms.Label
    Friend WithEvents lblMultiCal As System.Windows.Forms.Label
    Friend WithEvents lblElapsedDurs As System.Windows.Forms.Label
    Friend WithEvents lblSubProj As System.Windows.Forms.Label
    Friend WithEvents lblExtLink As System.Windows.Forms.Label
    Friend WithEvents btnRun As System.Windows.Forms.Button
    Friend WithEvents lblManSched As System.Windows.Forms.Label
    Friend WithEvents StatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents tsslStatus As System.Windows.Forms.ToolStripStatusLabel
End Class
