<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCalc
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCalc))
        Me.btnSaveAs = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.chbHideMP = New System.Windows.Forms.CheckBox()
        Me.chbOpenFile = New System.Windows.Forms.CheckBox()
        Me.chbSym = New System.Windows.Forms.CheckBox()
        Me.chbClose = New System.Windows.Forms.CheckBox()
        Me.chboExportAddress = New System.Windows.Forms.CheckBox()
        Me.bgwCalculate = New System.ComponentModel.BackgroundWorker()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.LinkCheckForUpdate = New System.Windows.Forms.LinkLabel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LinkActivate = New System.Windows.Forms.LinkLabel()
        Me.lblCopyright = New System.Windows.Forms.Label()
        Me.lblTrial = New System.Windows.Forms.Label()
        Me.lblActivated = New System.Windows.Forms.Label()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.cboPrefOutput = New System.Windows.Forms.ComboBox()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.rbDay = New System.Windows.Forms.RadioButton()
        Me.rbHour = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chbExportTrip = New System.Windows.Forms.CheckBox()
        Me.chbExportTime = New System.Windows.Forms.CheckBox()
        Me.chbExportCost = New System.Windows.Forms.CheckBox()
        Me.chbExportDist = New System.Windows.Forms.CheckBox()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.LabelInstructions = New System.Windows.Forms.Label()
        Me.ButtonCreateList = New System.Windows.Forms.Button()
        Me.cboOrigin = New System.Windows.Forms.ComboBox()
        Me.rbMin = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.LabelOrigin = New System.Windows.Forms.Label()
        Me.LabelDestination = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.cboDestination = New System.Windows.Forms.ComboBox()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnSaveAs
        '
        Me.btnSaveAs.Enabled = False
        Me.btnSaveAs.Location = New System.Drawing.Point(255, 40)
        Me.btnSaveAs.Name = "btnSaveAs"
        Me.btnSaveAs.Size = New System.Drawing.Size(72, 21)
        Me.btnSaveAs.TabIndex = 27
        Me.btnSaveAs.Text = "Save As"
        Me.btnSaveAs.UseVisualStyleBackColor = True
        '
        'chbHideMP
        '
        Me.chbHideMP.AutoSize = True
        Me.chbHideMP.Location = New System.Drawing.Point(148, 18)
        Me.chbHideMP.Name = "chbHideMP"
        Me.chbHideMP.Size = New System.Drawing.Size(96, 17)
        Me.chbHideMP.TabIndex = 3
        Me.chbHideMP.Text = "Hide MapPoint"
        Me.ToolTip1.SetToolTip(Me.chbHideMP, "Hides MapPoint Application during data collection")
        Me.chbHideMP.UseVisualStyleBackColor = True
        '
        'chbOpenFile
        '
        Me.chbOpenFile.AutoSize = True
        Me.chbOpenFile.Location = New System.Drawing.Point(15, 41)
        Me.chbOpenFile.Name = "chbOpenFile"
        Me.chbOpenFile.Size = New System.Drawing.Size(187, 17)
        Me.chbOpenFile.TabIndex = 2
        Me.chbOpenFile.Text = "Automatically open saved data file"
        Me.ToolTip1.SetToolTip(Me.chbOpenFile, "Automatically select to open the file")
        Me.chbOpenFile.UseVisualStyleBackColor = True
        '
        'chbSym
        '
        Me.chbSym.AutoSize = True
        Me.chbSym.Location = New System.Drawing.Point(16, 19)
        Me.chbSym.Name = "chbSym"
        Me.chbSym.Size = New System.Drawing.Size(101, 17)
        Me.chbSym.TabIndex = 0
        Me.chbSym.Text = "Symmetrical List"
        Me.ToolTip1.SetToolTip(Me.chbSym, "If the same list of addresses are used in Origin and Destination Boxes, then toge" & _
        "ther this creates a shorter list automatically for both user and computer to wor" & _
        "k with.")
        Me.chbSym.UseVisualStyleBackColor = True
        '
        'chbClose
        '
        Me.chbClose.AutoSize = True
        Me.chbClose.Location = New System.Drawing.Point(15, 18)
        Me.chbClose.Name = "chbClose"
        Me.chbClose.Size = New System.Drawing.Size(128, 17)
        Me.chbClose.TabIndex = 1
        Me.chbClose.Text = "Close App after Saving"
        Me.ToolTip1.SetToolTip(Me.chbClose, "End the application after data collection is complete")
        Me.chbClose.UseVisualStyleBackColor = True
        '
        'chboExportAddress
        '
        Me.chboExportAddress.AutoSize = True
        Me.chboExportAddress.Location = New System.Drawing.Point(209, 20)
        Me.chboExportAddress.Name = "chboExportAddress"
        Me.chboExportAddress.Size = New System.Drawing.Size(100, 17)
        Me.chboExportAddress.TabIndex = 4
        Me.chboExportAddress.Text = "Export Address"
        Me.ToolTip1.SetToolTip(Me.chboExportAddress, "Export the street address of each location to the exported data in addition to dat" & _
        "a attributes")
        Me.chboExportAddress.UseVisualStyleBackColor = True
        '
        'bgwCalculate
        '
        Me.bgwCalculate.WorkerReportsProgress = True
        Me.bgwCalculate.WorkerSupportsCancellation = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.LinkCheckForUpdate)
        Me.GroupBox4.Controls.Add(Me.Label1)
        Me.GroupBox4.Controls.Add(Me.LinkActivate)
        Me.GroupBox4.Controls.Add(Me.lblCopyright)
        Me.GroupBox4.Controls.Add(Me.lblTrial)
        Me.GroupBox4.Controls.Add(Me.lblActivated)
        Me.GroupBox4.Location = New System.Drawing.Point(8, 336)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(323, 72)
        Me.GroupBox4.TabIndex = 28
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "About Program"
        '
        'LinkCheckForUpdate
        '
        Me.LinkCheckForUpdate.Location = New System.Drawing.Point(7, 52)
        Me.LinkCheckForUpdate.Name = "LinkCheckForUpdate"
        Me.LinkCheckForUpdate.Size = New System.Drawing.Size(99, 17)
        Me.LinkCheckForUpdate.TabIndex = 35
        Me.LinkCheckForUpdate.TabStop = True
        Me.LinkCheckForUpdate.Text = "Check for Update"
        Me.LinkCheckForUpdate.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 35)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(90, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Sample Software"
        '
        'LinkActivate
        '
        Me.LinkActivate.Location = New System.Drawing.Point(145, 37)
        Me.LinkActivate.Name = "LinkActivate"
        Me.LinkActivate.Size = New System.Drawing.Size(151, 17)
        Me.LinkActivate.TabIndex = 4
        Me.LinkActivate.TabStop = True
        Me.LinkActivate.Text = "Activate the program"
        Me.LinkActivate.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblCopyright
        '
        Me.lblCopyright.AutoSize = True
        Me.lblCopyright.Location = New System.Drawing.Point(7, 19)
        Me.lblCopyright.Name = "lblCopyright"
        Me.lblCopyright.Size = New System.Drawing.Size(81, 13)
        Me.lblCopyright.TabIndex = 2
        Me.lblCopyright.Text = "Copyright 2010-2014"
        '
        'lblTrial
        '
        Me.lblTrial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTrial.ForeColor = System.Drawing.Color.Red
        Me.lblTrial.Location = New System.Drawing.Point(126, 18)
        Me.lblTrial.Name = "lblTrial"
        Me.lblTrial.Size = New System.Drawing.Size(183, 17)
        Me.lblTrial.TabIndex = 1
        Me.lblTrial.Text = "Trial"
        Me.lblTrial.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblActivated
        '
        Me.lblActivated.Location = New System.Drawing.Point(112, 20)
        Me.lblActivated.Name = "lblActivated"
        Me.lblActivated.Size = New System.Drawing.Size(207, 30)
        Me.lblActivated.TabIndex = 5
        Me.lblActivated.Text = "This copy of program is activated to XXX"
        Me.lblActivated.Visible = False
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.chbHideMP)
        Me.GroupBox6.Controls.Add(Me.chbSym)
        Me.GroupBox6.Location = New System.Drawing.Point(8, 178)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(324, 41)
        Me.GroupBox6.TabIndex = 34
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Application Preferences"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.cboPrefOutput)
        Me.GroupBox5.Location = New System.Drawing.Point(92, 223)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(239, 41)
        Me.GroupBox5.TabIndex = 33
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Preferred Output Format"
        '
        'cboPrefOutput
        '
        Me.cboPrefOutput.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPrefOutput.FormattingEnabled = True
        Me.cboPrefOutput.Items.AddRange(New Object() {"XLSX", "XLS", "HTML", "CSV", "TXT"})
        Me.cboPrefOutput.Location = New System.Drawing.Point(6, 14)
        Me.cboPrefOutput.Name = "cboPrefOutput"
        Me.cboPrefOutput.Size = New System.Drawing.Size(227, 21)
        Me.cboPrefOutput.TabIndex = 5
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel3, Me.ToolStripStatusLabel2})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 417)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.ShowItemToolTips = True
        Me.StatusStrip1.Size = New System.Drawing.Size(340, 23)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 30
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(288, 18)
        Me.ToolStripStatusLabel1.Spring = True
        Me.ToolStripStatusLabel1.Text = "Status : "
        Me.ToolStripStatusLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStripStatusLabel3
        '
        Me.ToolStripStatusLabel3.AutoSize = False
        Me.ToolStripStatusLabel3.Image = CType(resources.GetObject("ToolStripStatusLabel3.Image"), System.Drawing.Image)
        Me.ToolStripStatusLabel3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolStripStatusLabel3.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripStatusLabel3.Name = "ToolStripStatusLabel3"
        Me.ToolStripStatusLabel3.Size = New System.Drawing.Size(21, 18)
        Me.ToolStripStatusLabel3.ToolTipText = "What's New in Latest Version Release"
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.Image = CType(resources.GetObject("ToolStripStatusLabel2.Image"), System.Drawing.Image)
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(16, 18)
        Me.ToolStripStatusLabel2.ToolTipText = "Help File"
        '
        'rbDay
        '
        Me.rbDay.AutoSize = True
        Me.rbDay.Location = New System.Drawing.Point(11, 21)
        Me.rbDay.Name = "rbDay"
        Me.rbDay.Size = New System.Drawing.Size(44, 17)
        Me.rbDay.TabIndex = 0
        Me.rbDay.Text = "Day"
        Me.rbDay.UseVisualStyleBackColor = True
        '
        'rbHour
        '
        Me.rbHour.AutoSize = True
        Me.rbHour.Checked = True
        Me.rbHour.Location = New System.Drawing.Point(11, 47)
        Me.rbHour.Name = "rbHour"
        Me.rbHour.Size = New System.Drawing.Size(48, 17)
        Me.rbHour.TabIndex = 1
        Me.rbHour.TabStop = True
        Me.rbHour.Text = "Hour"
        Me.rbHour.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chboExportAddress)
        Me.GroupBox1.Controls.Add(Me.chbExportTrip)
        Me.GroupBox1.Controls.Add(Me.chbExportTime)
        Me.GroupBox1.Controls.Add(Me.chbExportCost)
        Me.GroupBox1.Controls.Add(Me.chbExportDist)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 106)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(323, 68)
        Me.GroupBox1.TabIndex = 24
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Display Information Settings"
        '
        'chbExportTrip
        '
        Me.chbExportTrip.AutoSize = True
        Me.chbExportTrip.Location = New System.Drawing.Point(106, 44)
        Me.chbExportTrip.Name = "chbExportTrip"
        Me.chbExportTrip.Size = New System.Drawing.Size(66, 17)
        Me.chbExportTrip.TabIndex = 3
        Me.chbExportTrip.Text = "Extra Trip"
        Me.chbExportTrip.UseVisualStyleBackColor = True
        '
        'chbExportTime
        '
        Me.chbExportTime.AutoSize = True
        Me.chbExportTime.Location = New System.Drawing.Point(106, 20)
        Me.chbExportTime.Name = "chbExportTime"
        Me.chbExportTime.Size = New System.Drawing.Size(81, 17)
        Me.chbExportTime.TabIndex = 2
        Me.chbExportTime.Text = "Driving Time"
        Me.chbExportTime.UseVisualStyleBackColor = True
        '
        'chbExportCost
        '
        Me.chbExportCost.AutoSize = True
        Me.chbExportCost.Location = New System.Drawing.Point(18, 44)
        Me.chbExportCost.Name = "chbExportCost"
        Me.chbExportCost.Size = New System.Drawing.Size(47, 17)
        Me.chbExportCost.TabIndex = 1
        Me.chbExportCost.Text = "Cost"
        Me.chbExportCost.UseVisualStyleBackColor = True
        '
        'chbExportDist
        '
        Me.chbExportDist.AutoSize = True
        Me.chbExportDist.Checked = True
        Me.chbExportDist.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chbExportDist.Location = New System.Drawing.Point(18, 20)
        Me.chbExportDist.Name = "chbExportDist"
        Me.chbExportDist.Size = New System.Drawing.Size(68, 17)
        Me.chbExportDist.TabIndex = 0
        Me.chbExportDist.Text = "Distance"
        Me.chbExportDist.UseVisualStyleBackColor = True
        '
        'LabelInstructions
        '
        Me.LabelInstructions.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelInstructions.Location = New System.Drawing.Point(9, 4)
        Me.LabelInstructions.Name = "LabelInstructions"
        Me.LabelInstructions.Size = New System.Drawing.Size(320, 31)
        Me.LabelInstructions.TabIndex = 29
        Me.LabelInstructions.Text = "Select origin and destination from the lists below and set your desired settings."
        Me.LabelInstructions.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'ButtonCreateList
        '
        Me.ButtonCreateList.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonCreateList.Location = New System.Drawing.Point(255, 69)
        Me.ButtonCreateList.Name = "ButtonCreateList"
        Me.ButtonCreateList.Size = New System.Drawing.Size(73, 23)
        Me.ButtonCreateList.TabIndex = 23
        Me.ButtonCreateList.Text = "Calculate"
        Me.ButtonCreateList.UseVisualStyleBackColor = True
        '
        'cboOrigin
        '
        Me.cboOrigin.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOrigin.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboOrigin.FormattingEnabled = True
        Me.cboOrigin.Location = New System.Drawing.Point(74, 40)
        Me.cboOrigin.Name = "cboOrigin"
        Me.cboOrigin.Size = New System.Drawing.Size(173, 23)
        Me.cboOrigin.TabIndex = 21
        '
        'rbMin
        '
        Me.rbMin.AutoSize = True
        Me.rbMin.Location = New System.Drawing.Point(11, 73)
        Me.rbMin.Name = "rbMin"
        Me.rbMin.Size = New System.Drawing.Size(57, 17)
        Me.rbMin.TabIndex = 2
        Me.rbMin.Text = "Minute"
        Me.rbMin.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.rbMin)
        Me.GroupBox2.Controls.Add(Me.rbHour)
        Me.GroupBox2.Controls.Add(Me.rbDay)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 223)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(78, 108)
        Me.GroupBox2.TabIndex = 25
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Time"
        '
        'LabelOrigin
        '
        Me.LabelOrigin.AutoSize = True
        Me.LabelOrigin.Location = New System.Drawing.Point(34, 45)
        Me.LabelOrigin.Name = "LabelOrigin"
        Me.LabelOrigin.Size = New System.Drawing.Size(34, 13)
        Me.LabelOrigin.TabIndex = 31
        Me.LabelOrigin.Text = "Origin"
        '
        'LabelDestination
        '
        Me.LabelDestination.AutoSize = True
        Me.LabelDestination.Location = New System.Drawing.Point(12, 74)
        Me.LabelDestination.Name = "LabelDestination"
        Me.LabelDestination.Size = New System.Drawing.Size(60, 13)
        Me.LabelDestination.TabIndex = 32
        Me.LabelDestination.Text = "Destination"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.chbOpenFile)
        Me.GroupBox3.Controls.Add(Me.chbClose)
        Me.GroupBox3.Location = New System.Drawing.Point(92, 269)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(239, 62)
        Me.GroupBox3.TabIndex = 26
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Action after Save"
        '
        'cboDestination
        '
        Me.cboDestination.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDestination.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboDestination.FormattingEnabled = True
        Me.cboDestination.Location = New System.Drawing.Point(74, 69)
        Me.cboDestination.Name = "cboDestination"
        Me.cboDestination.Size = New System.Drawing.Size(173, 23)
        Me.cboDestination.TabIndex = 22
        '
        'frmCalc
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(340, 440)
        Me.Controls.Add(Me.btnSaveAs)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.LabelInstructions)
        Me.Controls.Add(Me.ButtonCreateList)
        Me.Controls.Add(Me.cboOrigin)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.LabelOrigin)
        Me.Controls.Add(Me.LabelDestination)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.cboDestination)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(356, 478)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(356, 162)
        Me.Name = "frmCalc"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.Text = "Distance/Time Calculator v4"
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnSaveAs As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents chbHideMP As System.Windows.Forms.CheckBox
    Friend WithEvents chbOpenFile As System.Windows.Forms.CheckBox
    Friend WithEvents chbSym As System.Windows.Forms.CheckBox
    Friend WithEvents chbClose As System.Windows.Forms.CheckBox
    Friend WithEvents chboExportAddress As System.Windows.Forms.CheckBox
    Friend WithEvents bgwCalculate As System.ComponentModel.BackgroundWorker
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LinkActivate As System.Windows.Forms.LinkLabel
    Friend WithEvents lblCopyright As System.Windows.Forms.Label
    Friend WithEvents lblTrial As System.Windows.Forms.Label
    Friend WithEvents lblActivated As System.Windows.Forms.Label
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents cboPrefOutput As System.Windows.Forms.ComboBox
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents rbDay As System.Windows.Forms.RadioButton
    Friend WithEvents rbHour As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chbExportTrip As System.Windows.Forms.CheckBox
    Friend WithEvents chbExportTime As System.Windows.Forms.CheckBox
    Friend WithEvents chbExportCost As System.Windows.Forms.CheckBox
    Friend WithEvents chbExportDist As System.Windows.Forms.CheckBox
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents LabelInstructions As System.Windows.Forms.Label
    Friend WithEvents ButtonCreateList As System.Windows.Forms.Button
    Friend WithEvents cboOrigin As System.Windows.Forms.ComboBox
    Friend WithEvents rbMin As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents LabelOrigin As System.Windows.Forms.Label
    Friend WithEvents LabelDestination As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents cboDestination As System.Windows.Forms.ComboBox
    Friend WithEvents LinkCheckForUpdate As System.Windows.Forms.LinkLabel

End Class
