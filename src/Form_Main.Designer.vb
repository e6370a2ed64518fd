<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Main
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_Main))
        Me.pnlMain = New System.Windows.Forms.Panel()
        Me.lblFirst3NHSNumber = New System.Windows.Forms.Label()
        Me.tbxFirst3NHSNumber = New System.Windows.Forms.TextBox()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tbxDisplayWindow = New System.Windows.Forms.TextBox()
        Me.cbxRunProjector = New System.Windows.Forms.CheckBox()
        Me.cbxValidateInputFileToSchema = New System.Windows.Forms.CheckBox()
        Me.lblGPstoInclude = New System.Windows.Forms.Label()
        Me.lblNumberofPatients = New System.Windows.Forms.Label()
        Me.cbxValidateTheSchema = New System.Windows.Forms.CheckBox()
        Me.lnkSchemaFile = New System.Windows.Forms.LinkLabel()
        Me.tbxSchemaFile = New System.Windows.Forms.TextBox()
        Me.tbxListofGPs = New System.Windows.Forms.TextBox()
        Me.tbxNumberPatients = New System.Windows.Forms.TextBox()
        Me.lnkOutputLocation = New System.Windows.Forms.LinkLabel()
        Me.tbxOutputLocation = New System.Windows.Forms.TextBox()
        Me.lnkInputFile = New System.Windows.Forms.LinkLabel()
        Me.btnStop = New System.Windows.Forms.Button()
        Me.tbxInputFile = New System.Windows.Forms.TextBox()
        Me.btnGo = New System.Windows.Forms.Button()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.pnlMain.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlMain
        '
        Me.pnlMain.Controls.Add(Me.lblFirst3NHSNumber)
        Me.pnlMain.Controls.Add(Me.tbxFirst3NHSNumber)
        Me.pnlMain.Controls.Add(Me.StatusStrip1)
        Me.pnlMain.Controls.Add(Me.tbxDisplayWindow)
        Me.pnlMain.Controls.Add(Me.cbxRunProjector)
        Me.pnlMain.Controls.Add(Me.cbxValidateInputFileToSchema)
        Me.pnlMain.Controls.Add(Me.lblGPstoInclude)
        Me.pnlMain.Controls.Add(Me.lblNumberofPatients)
        Me.pnlMain.Controls.Add(Me.cbxValidateTheSchema)
        Me.pnlMain.Controls.Add(Me.lnkSchemaFile)
        Me.pnlMain.Controls.Add(Me.tbxSchemaFile)
        Me.pnlMain.Controls.Add(Me.tbxListofGPs)
        Me.pnlMain.Controls.Add(Me.tbxNumberPatients)
        Me.pnlMain.Controls.Add(Me.lnkOutputLocation)
        Me.pnlMain.Controls.Add(Me.tbxOutputLocation)
        Me.pnlMain.Controls.Add(Me.lnkInputFile)
        Me.pnlMain.Controls.Add(Me.btnStop)
        Me.pnlMain.Controls.Add(Me.tbxInputFile)
        Me.pnlMain.Controls.Add(Me.btnGo)
        Me.pnlMain.Controls.Add(Me.ProgressBar1)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Location = New System.Drawing.Point(0, 0)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(714, 589)
        Me.pnlMain.TabIndex = 0
        '
        'lblFirst3NHSNumber
        '
        Me.lblFirst3NHSNumber.AutoSize = True
        Me.lblFirst3NHSNumber.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFirst3NHSNumber.Location = New System.Drawing.Point(353, 201)
        Me.lblFirst3NHSNumber.Name = "lblFirst3NHSNumber"
        Me.lblFirst3NHSNumber.Size = New System.Drawing.Size(241, 21)
        Me.lblFirst3NHSNumber.TabIndex = 11
        Me.lblFirst3NHSNumber.Text = "First 3 numbers for NHS Number"
        Me.lblFirst3NHSNumber.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.lblFirst3NHSNumber, "Enter the first three numbers for the NHS Number (the remainder will be generated)")
        '
        'tbxFirst3NHSNumber
        '
        Me.tbxFirst3NHSNumber.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbxFirst3NHSNumber.Location = New System.Drawing.Point(596, 197)
        Me.tbxFirst3NHSNumber.MaxLength = 3
        Me.tbxFirst3NHSNumber.Name = "tbxFirst3NHSNumber"
        Me.tbxFirst3NHSNumber.Size = New System.Drawing.Size(98, 29)
        Me.tbxFirst3NHSNumber.TabIndex = 12
        Me.tbxFirst3NHSNumber.Text = "567"
        Me.tbxFirst3NHSNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 567)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(714, 22)
        Me.StatusStrip1.TabIndex = 20
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripStatusLabel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(143, 17)
        Me.ToolStripStatusLabel1.Text = "(c) 2015 www.vendor.example"
        '
        'tbxDisplayWindow
        '
        Me.tbxDisplayWindow.AcceptsReturn = True
        Me.tbxDisplayWindow.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbxDisplayWindow.Location = New System.Drawing.Point(21, 279)
        Me.tbxDisplayWindow.MaxLength = 1000000000
        Me.tbxDisplayWindow.Multiline = True
        Me.tbxDisplayWindow.Name = "tbxDisplayWindow"
        Me.tbxDisplayWindow.ReadOnly = True
        Me.tbxDisplayWindow.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.tbxDisplayWindow.Size = New System.Drawing.Size(570, 173)
        Me.tbxDisplayWindow.TabIndex = 13
        Me.tbxDisplayWindow.WordWrap = False
        '
        'cbxRunProjector
        '
        Me.cbxRunProjector.AutoSize = True
        Me.cbxRunProjector.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbxRunProjector.Location = New System.Drawing.Point(21, 232)
        Me.cbxRunProjector.Name = "cbxRunProjector"
        Me.cbxRunProjector.Size = New System.Drawing.Size(185, 25)
        Me.cbxRunProjector.TabIndex = 8
        Me.cbxRunProjector.Text = "Run the XML Projector"
        Me.ToolTip1.SetToolTip(Me.cbxRunProjector, "Tick this box to generate an output XML file from the input XML file, for the pati" &
                "ents and GPs listed")
        Me.cbxRunProjector.UseVisualStyleBackColor = True
        '
        'cbxValidateInputFileToSchema
        '
        Me.cbxValidateInputFileToSchema.AutoSize = True
        Me.cbxValidateInputFileToSchema.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbxValidateInputFileToSchema.Location = New System.Drawing.Point(21, 197)
        Me.cbxValidateInputFileToSchema.Name = "cbxValidateInputFileToSchema"
        Me.cbxValidateInputFileToSchema.Size = New System.Drawing.Size(277, 25)
        Me.cbxValidateInputFileToSchema.TabIndex = 7
        Me.cbxValidateInputFileToSchema.Text = "Validate the input file to the schema"
        Me.ToolTip1.SetToolTip(Me.cbxValidateInputFileToSchema, "Tick this box to include a validation of the input file against the schema file")
        Me.cbxValidateInputFileToSchema.UseVisualStyleBackColor = True
        '
        'lblGPstoInclude
        '
        Me.lblGPstoInclude.AutoSize = True
        Me.lblGPstoInclude.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGPstoInclude.Location = New System.Drawing.Point(592, 251)
        Me.lblGPstoInclude.Name = "lblGPstoInclude"
        Me.lblGPstoInclude.Size = New System.Drawing.Size(109, 21)
        Me.lblGPstoInclude.TabIndex = 14
        Me.lblGPstoInclude.Text = "GPs to include"
        Me.ToolTip1.SetToolTip(Me.lblGPstoInclude, "Enter one GP NACs code per line - Empty lines and lines > 6 characters will be ign" &
                "ored")
        '
        'lblNumberofPatients
        '
        Me.lblNumberofPatients.AutoSize = True
        Me.lblNumberofPatients.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumberofPatients.Location = New System.Drawing.Point(317, 164)
        Me.lblNumberofPatients.Name = "lblNumberofPatients"
        Me.lblNumberofPatients.Size = New System.Drawing.Size(277, 21)
        Me.lblNumberofPatients.TabIndex = 9
        Me.lblNumberofPatients.Text = "Number of patient records to generate"
        Me.ToolTip1.SetToolTip(Me.lblNumberofPatients, "Enter the number of patient records to be generated")
        '
        'cbxValidateTheSchema
        '
        Me.cbxValidateTheSchema.AutoSize = True
        Me.cbxValidateTheSchema.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbxValidateTheSchema.Location = New System.Drawing.Point(21, 162)
        Me.cbxValidateTheSchema.Name = "cbxValidateTheSchema"
        Me.cbxValidateTheSchema.Size = New System.Drawing.Size(168, 25)
        Me.cbxValidateTheSchema.TabIndex = 6
        Me.cbxValidateTheSchema.Text = "Validate the schema"
        Me.ToolTip1.SetToolTip(Me.cbxValidateTheSchema, "Tick this box to validate the schema file")
        Me.cbxValidateTheSchema.UseVisualStyleBackColor = True
        '
        'lnkSchemaFile
        '
        Me.lnkSchemaFile.AutoSize = True
        Me.lnkSchemaFile.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkSchemaFile.Location = New System.Drawing.Point(17, 24)
        Me.lnkSchemaFile.Name = "lnkSchemaFile"
        Me.lnkSchemaFile.Size = New System.Drawing.Size(95, 21)
        Me.lnkSchemaFile.TabIndex = 0
        Me.lnkSchemaFile.TabStop = True
        Me.lnkSchemaFile.Text = "Schema .xsd"
        Me.ToolTip1.SetToolTip(Me.lnkSchemaFile, "Specify a schema .XSD file for the XML file (e.g. GPES-E-Q-QR.xsd)")
        '
        'tbxSchemaFile
        '
        Me.tbxSchemaFile.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbxSchemaFile.Location = New System.Drawing.Point(154, 21)
        Me.tbxSchemaFile.Name = "tbxSchemaFile"
        Me.tbxSchemaFile.ReadOnly = True
        Me.tbxSchemaFile.Size = New System.Drawing.Size(541, 29)
        Me.tbxSchemaFile.TabIndex = 1
        '
        'tbxListofGPs
        '
        Me.tbxListofGPs.AcceptsReturn = True
        Me.tbxListofGPs.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbxListofGPs.Location = New System.Drawing.Point(597, 279)
        Me.tbxListofGPs.MaxLength = 91000
        Me.tbxListofGPs.Multiline = True
        Me.tbxListofGPs.Name = "tbxListofGPs"
        Me.tbxListofGPs.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.tbxListofGPs.Size = New System.Drawing.Size(98, 173)
        Me.tbxListofGPs.TabIndex = 15
        Me.tbxListofGPs.Text = "A00023" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "V81998" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "B86131"
        Me.tbxListofGPs.WordWrap = False
        '
        'tbxNumberPatients
        '
        Me.tbxNumberPatients.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbxNumberPatients.Location = New System.Drawing.Point(597, 160)
        Me.tbxNumberPatients.MaxLength = 7
        Me.tbxNumberPatients.Name = "tbxNumberPatients"
        Me.tbxNumberPatients.Size = New System.Drawing.Size(98, 29)
        Me.tbxNumberPatients.TabIndex = 10
        Me.tbxNumberPatients.Text = "500"
        Me.tbxNumberPatients.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lnkOutputLocation
        '
        Me.lnkOutputLocation.AutoSize = True
        Me.lnkOutputLocation.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkOutputLocation.Location = New System.Drawing.Point(17, 114)
        Me.lnkOutputLocation.Name = "lnkOutputLocation"
        Me.lnkOutputLocation.Size = New System.Drawing.Size(122, 21)
        Me.lnkOutputLocation.TabIndex = 4
        Me.lnkOutputLocation.TabStop = True
        Me.lnkOutputLocation.Text = "Output Location"
        Me.ToolTip1.SetToolTip(Me.lnkOutputLocation, "Specify the location for the output file")
        '
        'tbxOutputLocation
        '
        Me.tbxOutputLocation.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbxOutputLocation.Location = New System.Drawing.Point(154, 111)
        Me.tbxOutputLocation.Name = "tbxOutputLocation"
        Me.tbxOutputLocation.ReadOnly = True
        Me.tbxOutputLocation.Size = New System.Drawing.Size(541, 29)
        Me.tbxOutputLocation.TabIndex = 5
        Me.tbxOutputLocation.Text = ".\"
        '
        'lnkInputFile
        '
        Me.lnkInputFile.AutoSize = True
        Me.lnkInputFile.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkInputFile.Location = New System.Drawing.Point(17, 69)
        Me.lnkInputFile.Name = "lnkInputFile"
        Me.lnkInputFile.Size = New System.Drawing.Size(109, 21)
        Me.lnkInputFile.TabIndex = 2
        Me.lnkInputFile.TabStop = True
        Me.lnkInputFile.Text = "Input XML File"
        Me.ToolTip1.SetToolTip(Me.lnkInputFile, "Locate a GPES-E-Q-QR XML file")
        '
        'btnStop
        '
        Me.btnStop.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnStop.Location = New System.Drawing.Point(597, 477)
        Me.btnStop.Name = "btnStop"
        Me.btnStop.Size = New System.Drawing.Size(98, 71)
        Me.btnStop.TabIndex = 18
        Me.btnStop.Text = "Stop"
        Me.ToolTip1.SetToolTip(Me.btnStop, "Click to stop processing and/or to clear the results window")
        Me.btnStop.UseVisualStyleBackColor = True
        '
        'tbxInputFile
        '
        Me.tbxInputFile.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbxInputFile.Location = New System.Drawing.Point(154, 66)
        Me.tbxInputFile.Name = "tbxInputFile"
        Me.tbxInputFile.ReadOnly = True
        Me.tbxInputFile.Size = New System.Drawing.Size(541, 29)
        Me.tbxInputFile.TabIndex = 3
        '
        'btnGo
        '
        Me.btnGo.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGo.Location = New System.Drawing.Point(493, 477)
        Me.btnGo.Name = "btnGo"
        Me.btnGo.Size = New System.Drawing.Size(98, 71)
        Me.btnGo.TabIndex = 17
        Me.btnGo.Text = "Go"
        Me.ToolTip1.SetToolTip(Me.btnGo, "Click to start processing")
        Me.btnGo.UseVisualStyleBackColor = True
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(21, 477)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(445, 71)
        Me.ProgressBar1.TabIndex = 16
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 2000
        '
        'Form_Main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(206, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(149, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(714, 589)
        Me.Controls.Add(Me.pnlMain)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximumSize = New System.Drawing.Size(730, 628)
        Me.MinimumSize = New System.Drawing.Size(730, 628)
        Me.Name = "Form_Main"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.pnlMain.ResumeLayout(False)
        Me.pnlMain.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlMain As System.Windows.Forms.Panel
    Friend WithEvents lnkInputFile As System.Windows.Forms.LinkLabel
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnStop As System.Windows.Forms.Button
    Friend WithEvents tbxInputFile As System.Windows.Forms.TextBox
    Friend WithEvents btnGo As System.Windows.Forms.Button
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents tbxNumberPatients As System.Windows.Forms.TextBox
    Friend WithEvents lnkOutputLocation As System.Windows.Forms.LinkLabel
    Friend WithEvents tbxOutputLocation As System.Windows.Forms.TextBox
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents tbxListofGPs As System.Windows.Forms.TextBox
    Friend WithEvents lblNumberofPatients As System.Windows.Forms.Label
    Friend WithEvents cbxValidateTheSchema As System.Windows.Forms.CheckBox
    Friend WithEvents lnkSchemaFile As System.Windows.Forms.LinkLabel
    Friend WithEvents tbxSchemaFile As System.Windows.Forms.TextBox
    Friend WithEvents lblGPstoInclude As System.Windows.Forms.Label
    Friend WithEvents cbxValidateInputFileToSchema As System.Windows.Forms.CheckBox
    Friend WithEvents cbxRunProjector As System.Windows.Forms.CheckBox
    Friend WithEvents tbxDisplayWindow As System.Windows.Forms.TextBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblFirst3NHSNumber As System.Windows.Forms.Label
    Friend WithEvents tbxFirst3NHSNumber As System.Windows.Forms.TextBox

End Class
