Partial Class FSD_Setup

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents lblDescription2 As System.Windows.Forms.Label
    Friend WithEvents lblInputFound As System.Windows.Forms.Label
    Friend WithEvents lblSeconds As System.Windows.Forms.Label
    Friend WithEvents lblInterval As System.Windows.Forms.Label
    Friend WithEvents txtSeconds As System.Windows.Forms.TextBox
    Friend WithEvents FSDesktopInput As System.Windows.Forms.TextBox
    Public WithEvents cmdDeactivate As System.Windows.Forms.Button
    Public WithEvents cmdActivate As System.Windows.Forms.Button
    Public WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents lblInput As System.Windows.Forms.Label
    Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox
    Friend WithEvents lblDorvitiaStream As System.Windows.Forms.Label
    Friend WithEvents lblActive As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FSD_Setup))
        Me.lblDescription2 = New System.Windows.Forms.Label
        Me.lblInputFound = New System.Windows.Forms.Label
        Me.lblSeconds = New System.Windows.Forms.Label
        Me.lblInterval = New System.Windows.Forms.Label
        Me.txtSeconds = New System.Windows.Forms.TextBox
        Me.FSDesktopInput = New System.Windows.Forms.TextBox
        Me.cmdDeactivate = New System.Windows.Forms.Button
        Me.cmdActivate = New System.Windows.Forms.Button
        Me.cmdSave = New System.Windows.Forms.Button
        Me.lblDescription = New System.Windows.Forms.Label
        Me.lblInput = New System.Windows.Forms.Label
        Me.PictureBox6 = New System.Windows.Forms.PictureBox
        Me.lblDorvitiaStream = New System.Windows.Forms.Label
        Me.lblActive = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'lblDescription2
        '
        Me.lblDescription2.Location = New System.Drawing.Point(120, 200)
        Me.lblDescription2.Name = "lblDescription2"
        Me.lblDescription2.Size = New System.Drawing.Size(544, 24)
        Me.lblDescription2.TabIndex = 83
        Me.lblDescription2.Text = "Example \\servername\share\FSI\username   - this folder must contain a folder called ""Files"""
        '
        'lblInputFound
        '
        Me.lblInputFound.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInputFound.ForeColor = System.Drawing.Color.Red
        Me.lblInputFound.Location = New System.Drawing.Point(120, 224)
        Me.lblInputFound.Name = "lblInputFound"
        Me.lblInputFound.Size = New System.Drawing.Size(544, 16)
        Me.lblInputFound.TabIndex = 82
        '
        'lblSeconds
        '
        Me.lblSeconds.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSeconds.ForeColor = System.Drawing.Color.Navy
        Me.lblSeconds.Location = New System.Drawing.Point(184, 248)
        Me.lblSeconds.Name = "lblSeconds"
        Me.lblSeconds.Size = New System.Drawing.Size(120, 24)
        Me.lblSeconds.TabIndex = 81
        Me.lblSeconds.Text = "seconds"
        Me.lblSeconds.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblInterval
        '
        Me.lblInterval.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInterval.ForeColor = System.Drawing.Color.Navy
        Me.lblInterval.Location = New System.Drawing.Point(16, 248)
        Me.lblInterval.Name = "lblInterval"
        Me.lblInterval.Size = New System.Drawing.Size(88, 24)
        Me.lblInterval.TabIndex = 80
        Me.lblInterval.Text = "Interval: "
        Me.lblInterval.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtSeconds
        '
        Me.txtSeconds.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSeconds.Location = New System.Drawing.Point(120, 248)
        Me.txtSeconds.Name = "txtSeconds"
        Me.txtSeconds.Size = New System.Drawing.Size(56, 22)
        Me.txtSeconds.TabIndex = 79
        Me.txtSeconds.Text = "5"
        '
        'FSDesktopInput
        '
        Me.FSDesktopInput.Location = New System.Drawing.Point(120, 136)
        Me.FSDesktopInput.Name = "FSDesktopInput"
        Me.FSDesktopInput.Size = New System.Drawing.Size(584, 20)
        Me.FSDesktopInput.TabIndex = 72
        Me.FSDesktopInput.Text = ""
        '
        'cmdDeactivate
        '
        Me.cmdDeactivate.BackColor = System.Drawing.Color.Gainsboro
        Me.cmdDeactivate.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDeactivate.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDeactivate.ForeColor = System.Drawing.Color.Navy
        Me.cmdDeactivate.Location = New System.Drawing.Point(344, 312)
        Me.cmdDeactivate.Name = "cmdDeactivate"
        Me.cmdDeactivate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDeactivate.Size = New System.Drawing.Size(224, 32)
        Me.cmdDeactivate.TabIndex = 77
        Me.cmdDeactivate.Text = "Deactivate FS Desktop Process"
        '
        'cmdActivate
        '
        Me.cmdActivate.BackColor = System.Drawing.Color.Gainsboro
        Me.cmdActivate.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdActivate.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdActivate.ForeColor = System.Drawing.Color.Navy
        Me.cmdActivate.Location = New System.Drawing.Point(120, 312)
        Me.cmdActivate.Name = "cmdActivate"
        Me.cmdActivate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdActivate.Size = New System.Drawing.Size(216, 32)
        Me.cmdActivate.TabIndex = 76
        Me.cmdActivate.Text = "Activate FS Desktop Process"
        '
        'cmdSave
        '
        Me.cmdSave.BackColor = System.Drawing.Color.Gainsboro
        Me.cmdSave.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSave.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSave.ForeColor = System.Drawing.Color.Navy
        Me.cmdSave.Location = New System.Drawing.Point(616, 360)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSave.Size = New System.Drawing.Size(88, 32)
        Me.cmdSave.TabIndex = 75
        Me.cmdSave.Text = "Save"
        '
        'lblDescription
        '
        Me.lblDescription.Location = New System.Drawing.Point(120, 168)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(544, 32)
        Me.lblDescription.TabIndex = 74
        Me.lblDescription.Text = "The Input Folder is the folder where Dorvitia Stream Integration creates the XML or " & _
        "CSV files that are opened by MelveLor."
        '
        'lblInput
        '
        Me.lblInput.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInput.ForeColor = System.Drawing.Color.Navy
        Me.lblInput.Location = New System.Drawing.Point(24, 136)
        Me.lblInput.Name = "lblInput"
        Me.lblInput.Size = New System.Drawing.Size(88, 24)
        Me.lblInput.TabIndex = 73
        Me.lblInput.Text = "Input Folder:"
        '
        'PictureBox6
        '
        Me.PictureBox6.Image = CType(resources.GetObject("PictureBox6.Image"), System.Drawing.Image)
        Me.PictureBox6.Location = New System.Drawing.Point(8, 8)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(264, 112)
        Me.PictureBox6.TabIndex = 71
        Me.PictureBox6.TabStop = False
        '
        'lblDorvitiaStream
        '
        Me.lblDorvitiaStream.Font = New System.Drawing.Font("Arial", 18.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDorvitiaStream.ForeColor = System.Drawing.Color.Navy
        Me.lblDorvitiaStream.Location = New System.Drawing.Point(280, 8)
        Me.lblDorvitiaStream.Name = "lblDorvitiaStream"
        Me.lblDorvitiaStream.Size = New System.Drawing.Size(304, 48)
        Me.lblDorvitiaStream.TabIndex = 70
        Me.lblDorvitiaStream.Text = "MelveLor"
        Me.lblDorvitiaStream.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblActive
        '
        Me.lblActive.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblActive.ForeColor = System.Drawing.Color.Blue
        Me.lblActive.Location = New System.Drawing.Point(120, 360)
        Me.lblActive.Name = "lblActive"
        Me.lblActive.Size = New System.Drawing.Size(472, 32)
        Me.lblActive.TabIndex = 78
        Me.lblActive.Text = "MelveLor process is active"
        '
        'FSD_Setup
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(728, 414)
        Me.Controls.Add(Me.lblInterval)
        Me.Controls.Add(Me.txtSeconds)
        Me.Controls.Add(Me.FSDesktopInput)
        Me.Controls.Add(Me.cmdDeactivate)
        Me.Controls.Add(Me.cmdActivate)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.lblDescription)
        Me.Controls.Add(Me.lblInput)
        Me.Controls.Add(Me.PictureBox6)
        Me.Controls.Add(Me.lblDorvitiaStream)
        Me.Controls.Add(Me.lblActive)
        Me.Controls.Add(Me.lblDescription2)
        Me.Controls.Add(Me.lblInputFound)
        Me.Controls.Add(Me.lblSeconds)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FSD_Setup"
        Me.Text = "MelveLor"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub

End Class
