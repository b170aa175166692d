<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPlaylistMaker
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPlaylistMaker))
        Me.tree1 = New System.Windows.Forms.TreeView()
        Me.btnNew = New System.Windows.Forms.Button()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.btnExport = New System.Windows.Forms.Button()
        Me.btnQuit = New System.Windows.Forms.Button()
        Me.dialogAdd = New System.Windows.Forms.OpenFileDialog()
        Me.dialogExport = New System.Windows.Forms.FolderBrowserDialog()
        Me.btnUp = New System.Windows.Forms.Button()
        Me.btnDown = New System.Windows.Forms.Button()
        Me.btnRemove = New System.Windows.Forms.Button()
        Me.btnOpen = New System.Windows.Forms.Button()
        Me.dialogOpenPlaylist = New System.Windows.Forms.FolderBrowserDialog()
        Me.rb8 = New System.Windows.Forms.RadioButton()
        Me.rb16 = New System.Windows.Forms.RadioButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtMaxHz = New System.Windows.Forms.TextBox()
        Me.prog = New System.Windows.Forms.ProgressBar()
        Me.prog2 = New System.Windows.Forms.ProgressBar()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.btnFormat = New System.Windows.Forms.Button()
        Me.btnAdd_PowerOn = New System.Windows.Forms.Button()
        Me.btnAdd_BatteryOver = New System.Windows.Forms.Button()
        Me.btnAdd_NoInput = New System.Windows.Forms.Button()
        Me.btnAdd_RPMtoohigh = New System.Windows.Forms.Button()
        Me.btnAdd_RxVoltageLow = New System.Windows.Forms.Button()
        Me.btnAdd_RxSpeedHigh = New System.Windows.Forms.Button()
        Me.btnAdd_BatterLow = New System.Windows.Forms.Button()
        Me.btnClear_Events = New System.Windows.Forms.Button()
        Me.btnExportEvents = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.btnAdd_RxTempHigh = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'tree1
        '
        Me.tree1.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tree1.Location = New System.Drawing.Point(160, 12)
        Me.tree1.Name = "tree1"
        Me.tree1.Size = New System.Drawing.Size(525, 375)
        Me.tree1.TabIndex = 0
        '
        'btnNew
        '
        Me.btnNew.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNew.Location = New System.Drawing.Point(17, 29)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(110, 35)
        Me.btnNew.TabIndex = 1
        Me.btnNew.Text = "New"
        Me.btnNew.UseVisualStyleBackColor = True
        '
        'btnAdd
        '
        Me.btnAdd.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAdd.Location = New System.Drawing.Point(17, 138)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(110, 35)
        Me.btnAdd.TabIndex = 2
        Me.btnAdd.Text = "Add"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'btnExport
        '
        Me.btnExport.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExport.Location = New System.Drawing.Point(17, 365)
        Me.btnExport.Name = "btnExport"
        Me.btnExport.Size = New System.Drawing.Size(110, 35)
        Me.btnExport.TabIndex = 3
        Me.btnExport.Text = "Export"
        Me.btnExport.UseVisualStyleBackColor = True
        '
        'btnQuit
        '
        Me.btnQuit.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnQuit.Location = New System.Drawing.Point(29, 515)
        Me.btnQuit.Name = "btnQuit"
        Me.btnQuit.Size = New System.Drawing.Size(110, 35)
        Me.btnQuit.TabIndex = 4
        Me.btnQuit.Text = "Quit"
        Me.btnQuit.UseVisualStyleBackColor = True
        '
        'dialogAdd
        '
        Me.dialogAdd.FileName = "OpenFileDialog1"
        '
        'btnUp
        '
        Me.btnUp.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnUp.Location = New System.Drawing.Point(17, 266)
        Me.btnUp.Name = "btnUp"
        Me.btnUp.Size = New System.Drawing.Size(110, 35)
        Me.btnUp.TabIndex = 5
        Me.btnUp.Text = "Up"
        Me.btnUp.UseVisualStyleBackColor = True
        '
        'btnDown
        '
        Me.btnDown.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDown.Location = New System.Drawing.Point(17, 307)
        Me.btnDown.Name = "btnDown"
        Me.btnDown.Size = New System.Drawing.Size(110, 35)
        Me.btnDown.TabIndex = 6
        Me.btnDown.Text = "Down"
        Me.btnDown.UseVisualStyleBackColor = True
        '
        'btnRemove
        '
        Me.btnRemove.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRemove.Location = New System.Drawing.Point(17, 203)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(110, 35)
        Me.btnRemove.TabIndex = 7
        Me.btnRemove.Text = "Remove"
        Me.btnRemove.UseVisualStyleBackColor = True
        '
        'btnOpen
        '
        Me.btnOpen.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOpen.Location = New System.Drawing.Point(17, 70)
        Me.btnOpen.Name = "btnOpen"
        Me.btnOpen.Size = New System.Drawing.Size(110, 35)
        Me.btnOpen.TabIndex = 8
        Me.btnOpen.Text = "Open"
        Me.btnOpen.UseVisualStyleBackColor = True
        '
        'rb8
        '
        Me.rb8.AutoSize = True
        Me.rb8.Checked = True
        Me.rb8.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb8.Location = New System.Drawing.Point(3, 3)
        Me.rb8.Name = "rb8"
        Me.rb8.Size = New System.Drawing.Size(53, 18)
        Me.rb8.TabIndex = 9
        Me.rb8.TabStop = True
        Me.rb8.Text = "8 bit"
        Me.rb8.UseVisualStyleBackColor = True
        '
        'rb16
        '
        Me.rb16.AutoSize = True
        Me.rb16.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rb16.Location = New System.Drawing.Point(3, 25)
        Me.rb16.Name = "rb16"
        Me.rb16.Size = New System.Drawing.Size(61, 18)
        Me.rb16.TabIndex = 10
        Me.rb16.Text = "16 bit"
        Me.rb16.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.rb8)
        Me.Panel1.Controls.Add(Me.rb16)
        Me.Panel1.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel1.Location = New System.Drawing.Point(706, 515)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(110, 42)
        Me.Panel1.TabIndex = 11
        Me.Panel1.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(794, 522)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(92, 14)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "max freq (Hz)"
        Me.Label1.Visible = False
        '
        'txtMaxHz
        '
        Me.txtMaxHz.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMaxHz.Location = New System.Drawing.Point(796, 537)
        Me.txtMaxHz.Name = "txtMaxHz"
        Me.txtMaxHz.Size = New System.Drawing.Size(100, 22)
        Me.txtMaxHz.TabIndex = 13
        Me.txtMaxHz.Text = "22050"
        Me.txtMaxHz.Visible = False
        '
        'prog
        '
        Me.prog.Location = New System.Drawing.Point(160, 299)
        Me.prog.Name = "prog"
        Me.prog.Size = New System.Drawing.Size(526, 41)
        Me.prog.TabIndex = 18
        Me.prog.Visible = False
        '
        'prog2
        '
        Me.prog2.Location = New System.Drawing.Point(160, 346)
        Me.prog2.Name = "prog2"
        Me.prog2.Size = New System.Drawing.Size(526, 41)
        Me.prog2.TabIndex = 19
        Me.prog2.Visible = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(160, 393)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(526, 184)
        Me.PictureBox1.TabIndex = 20
        Me.PictureBox1.TabStop = False
        '
        'btnFormat
        '
        Me.btnFormat.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFormat.Location = New System.Drawing.Point(29, 464)
        Me.btnFormat.Name = "btnFormat"
        Me.btnFormat.Size = New System.Drawing.Size(110, 35)
        Me.btnFormat.TabIndex = 21
        Me.btnFormat.Text = "Format"
        Me.btnFormat.UseVisualStyleBackColor = True
        '
        'btnAdd_PowerOn
        '
        Me.btnAdd_PowerOn.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAdd_PowerOn.Location = New System.Drawing.Point(14, 114)
        Me.btnAdd_PowerOn.Name = "btnAdd_PowerOn"
        Me.btnAdd_PowerOn.Size = New System.Drawing.Size(181, 35)
        Me.btnAdd_PowerOn.TabIndex = 22
        Me.btnAdd_PowerOn.Text = "add 'Power On'"
        Me.btnAdd_PowerOn.UseVisualStyleBackColor = True
        '
        'btnAdd_BatteryOver
        '
        Me.btnAdd_BatteryOver.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAdd_BatteryOver.Location = New System.Drawing.Point(14, 155)
        Me.btnAdd_BatteryOver.Name = "btnAdd_BatteryOver"
        Me.btnAdd_BatteryOver.Size = New System.Drawing.Size(181, 35)
        Me.btnAdd_BatteryOver.TabIndex = 23
        Me.btnAdd_BatteryOver.Text = "add 'Battery Over'"
        Me.btnAdd_BatteryOver.UseVisualStyleBackColor = True
        '
        'btnAdd_NoInput
        '
        Me.btnAdd_NoInput.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAdd_NoInput.Location = New System.Drawing.Point(14, 237)
        Me.btnAdd_NoInput.Name = "btnAdd_NoInput"
        Me.btnAdd_NoInput.Size = New System.Drawing.Size(181, 35)
        Me.btnAdd_NoInput.TabIndex = 24
        Me.btnAdd_NoInput.Text = "add 'No Input'"
        Me.btnAdd_NoInput.UseVisualStyleBackColor = True
        '
        'btnAdd_RPMtoohigh
        '
        Me.btnAdd_RPMtoohigh.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAdd_RPMtoohigh.Location = New System.Drawing.Point(114, 328)
        Me.btnAdd_RPMtoohigh.Name = "btnAdd_RPMtoohigh"
        Me.btnAdd_RPMtoohigh.Size = New System.Drawing.Size(181, 35)
        Me.btnAdd_RPMtoohigh.TabIndex = 25
        Me.btnAdd_RPMtoohigh.Text = "add 'RPM too high'"
        Me.btnAdd_RPMtoohigh.UseVisualStyleBackColor = True
        Me.btnAdd_RPMtoohigh.Visible = False
        '
        'btnAdd_RxVoltageLow
        '
        Me.btnAdd_RxVoltageLow.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAdd_RxVoltageLow.Location = New System.Drawing.Point(113, 247)
        Me.btnAdd_RxVoltageLow.Name = "btnAdd_RxVoltageLow"
        Me.btnAdd_RxVoltageLow.Size = New System.Drawing.Size(181, 35)
        Me.btnAdd_RxVoltageLow.TabIndex = 26
        Me.btnAdd_RxVoltageLow.Text = "add 'RX voltage low'"
        Me.btnAdd_RxVoltageLow.UseVisualStyleBackColor = True
        Me.btnAdd_RxVoltageLow.Visible = False
        '
        'btnAdd_RxSpeedHigh
        '
        Me.btnAdd_RxSpeedHigh.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAdd_RxSpeedHigh.Location = New System.Drawing.Point(113, 206)
        Me.btnAdd_RxSpeedHigh.Name = "btnAdd_RxSpeedHigh"
        Me.btnAdd_RxSpeedHigh.Size = New System.Drawing.Size(181, 35)
        Me.btnAdd_RxSpeedHigh.TabIndex = 27
        Me.btnAdd_RxSpeedHigh.Text = "add 'RX speed too high'"
        Me.btnAdd_RxSpeedHigh.UseVisualStyleBackColor = True
        Me.btnAdd_RxSpeedHigh.Visible = False
        '
        'btnAdd_BatterLow
        '
        Me.btnAdd_BatterLow.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAdd_BatterLow.Location = New System.Drawing.Point(14, 196)
        Me.btnAdd_BatterLow.Name = "btnAdd_BatterLow"
        Me.btnAdd_BatterLow.Size = New System.Drawing.Size(181, 35)
        Me.btnAdd_BatterLow.TabIndex = 28
        Me.btnAdd_BatterLow.Text = "add 'Battery Low'"
        Me.btnAdd_BatterLow.UseVisualStyleBackColor = True
        '
        'btnClear_Events
        '
        Me.btnClear_Events.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClear_Events.Location = New System.Drawing.Point(14, 20)
        Me.btnClear_Events.Name = "btnClear_Events"
        Me.btnClear_Events.Size = New System.Drawing.Size(181, 35)
        Me.btnClear_Events.TabIndex = 29
        Me.btnClear_Events.Text = "Clear Events"
        Me.btnClear_Events.UseVisualStyleBackColor = True
        '
        'btnExportEvents
        '
        Me.btnExportEvents.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExportEvents.Location = New System.Drawing.Point(13, 350)
        Me.btnExportEvents.Name = "btnExportEvents"
        Me.btnExportEvents.Size = New System.Drawing.Size(181, 35)
        Me.btnExportEvents.TabIndex = 30
        Me.btnExportEvents.Text = "Export Events"
        Me.btnExportEvents.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnNew)
        Me.GroupBox1.Controls.Add(Me.btnAdd)
        Me.GroupBox1.Controls.Add(Me.btnExport)
        Me.GroupBox1.Controls.Add(Me.btnUp)
        Me.GroupBox1.Controls.Add(Me.btnDown)
        Me.GroupBox1.Controls.Add(Me.btnRemove)
        Me.GroupBox1.Controls.Add(Me.btnOpen)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(142, 419)
        Me.GroupBox1.TabIndex = 31
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Music"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.btnAdd_RxTempHigh)
        Me.GroupBox2.Controls.Add(Me.btnClear_Events)
        Me.GroupBox2.Controls.Add(Me.btnAdd_PowerOn)
        Me.GroupBox2.Controls.Add(Me.btnExportEvents)
        Me.GroupBox2.Controls.Add(Me.btnAdd_BatteryOver)
        Me.GroupBox2.Controls.Add(Me.btnAdd_NoInput)
        Me.GroupBox2.Controls.Add(Me.btnAdd_BatterLow)
        Me.GroupBox2.Controls.Add(Me.btnAdd_RPMtoohigh)
        Me.GroupBox2.Controls.Add(Me.btnAdd_RxSpeedHigh)
        Me.GroupBox2.Controls.Add(Me.btnAdd_RxVoltageLow)
        Me.GroupBox2.Location = New System.Drawing.Point(692, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(207, 400)
        Me.GroupBox2.TabIndex = 32
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Events"
        '
        'btnAdd_RxTempHigh
        '
        Me.btnAdd_RxTempHigh.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAdd_RxTempHigh.Location = New System.Drawing.Point(114, 287)
        Me.btnAdd_RxTempHigh.Name = "btnAdd_RxTempHigh"
        Me.btnAdd_RxTempHigh.Size = New System.Drawing.Size(181, 35)
        Me.btnAdd_RxTempHigh.TabIndex = 31
        Me.btnAdd_RxTempHigh.Text = "add 'RX Temp High'"
        Me.btnAdd_RxTempHigh.UseVisualStyleBackColor = True
        Me.btnAdd_RxTempHigh.Visible = False
        '
        'frmPlaylistMaker
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(910, 589)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnFormat)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.prog)
        Me.Controls.Add(Me.prog2)
        Me.Controls.Add(Me.txtMaxHz)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btnQuit)
        Me.Controls.Add(Me.tree1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmPlaylistMaker"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "IxnoTia Playlist Maker"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tree1 As System.Windows.Forms.TreeView
    Friend WithEvents btnNew As System.Windows.Forms.Button
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents btnExport As System.Windows.Forms.Button
    Friend WithEvents btnQuit As System.Windows.Forms.Button
    Friend WithEvents dialogAdd As System.Windows.Forms.OpenFileDialog
    Friend WithEvents dialogExport As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents btnUp As System.Windows.Forms.Button
    Friend WithEvents btnDown As System.Windows.Forms.Button
    Friend WithEvents btnRemove As System.Windows.Forms.Button
    Friend WithEvents btnOpen As System.Windows.Forms.Button
    Friend WithEvents dialogOpenPlaylist As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents rb8 As System.Windows.Forms.RadioButton
    Friend WithEvents rb16 As System.Windows.Forms.RadioButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtMaxHz As System.Windows.Forms.TextBox
    Friend WithEvents prog As System.Windows.Forms.ProgressBar
    Friend WithEvents prog2 As System.Windows.Forms.ProgressBar
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents btnFormat As System.Windows.Forms.Button
    Friend WithEvents btnAdd_PowerOn As System.Windows.Forms.Button
    Friend WithEvents btnAdd_BatteryOver As System.Windows.Forms.Button
    Friend WithEvents btnAdd_NoInput As System.Windows.Forms.Button
    Friend WithEvents btnAdd_RPMtoohigh As System.Windows.Forms.Button
    Friend WithEvents btnAdd_RxVoltageLow As System.Windows.Forms.Button
    Friend WithEvents btnAdd_RxSpeedHigh As System.Windows.Forms.Button
    Friend WithEvents btnAdd_BatterLow As System.Windows.Forms.Button
    Friend WithEvents btnClear_Events As System.Windows.Forms.Button
    Friend WithEvents btnExportEvents As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents btnAdd_RxTempHigh As System.Windows.Forms.Button
End Class
