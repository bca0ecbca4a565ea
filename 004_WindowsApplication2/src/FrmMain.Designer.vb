<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents LblNextService As System.Windows.Forms.Label
    Friend WithEvents TxtYear As System.Windows.Forms.TextBox
    Friend WithEvents CmbMakes As System.Windows.Forms.ComboBox
    Friend WithEvents CmbModels As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TxtVin As System.Windows.Forms.TextBox
    Friend WithEvents TxtMiles As System.Windows.Forms.TextBox
    Friend WithEvents CmdDelete As System.Windows.Forms.Button
    Friend WithEvents CmbAuto As System.Windows.Forms.ComboBox
    Friend WithEvents CmdAdd As System.Windows.Forms.Button
    Friend WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TxtAverage As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents CmdSchedule As System.Windows.Forms.Button
    Friend WithEvents CmdLog As System.Windows.Forms.Button
    Friend WithEvents Piclogo As System.Windows.Forms.PictureBox
    Friend WithEvents LblLink As System.Windows.Forms.LinkLabel

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Piclogo = New System.Windows.Forms.PictureBox
        Me.LblLink = New System.Windows.Forms.LinkLabel
        Me.CmbAuto = New System.Windows.Forms.ComboBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.TxtYear = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.CmbMakes = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.CmbModels = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.TxtVin = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.TxtMiles = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.TxtAverage = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.LblNextService = New System.Windows.Forms.Label
        Me.CmdAdd = New System.Windows.Forms.Button
        Me.CmdSave = New System.Windows.Forms.Button
        Me.CmdDelete = New System.Windows.Forms.Button
        Me.CmdSchedule = New System.Windows.Forms.Button
        Me.CmdLog = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Piclogo
        '
        Me.Piclogo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Piclogo.Location = New System.Drawing.Point(8, 8)
        Me.Piclogo.Name = "Piclogo"
        Me.Piclogo.Size = New System.Drawing.Size(440, 64)
        Me.Piclogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Piclogo.TabStop = False
        '
        'LblLink
        '
        Me.LblLink.Location = New System.Drawing.Point(8, 76)
        Me.LblLink.Name = "LblLink"
        Me.LblLink.Size = New System.Drawing.Size(440, 16)
        Me.LblLink.TabIndex = 0
        '
        'CmbAuto
        '
        Me.CmbAuto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbAuto.Location = New System.Drawing.Point(128, 100)
        Me.CmbAuto.Name = "CmbAuto"
        Me.CmbAuto.Size = New System.Drawing.Size(200, 21)
        Me.CmbAuto.TabIndex = 1
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label1, Me.TxtYear, Me.Label2, Me.CmbMakes, Me.Label3, Me.CmbModels, Me.Label4, Me.TxtVin, Me.Label5, Me.TxtMiles, Me.Label6, Me.TxtAverage, Me.Label7})
        Me.GroupBox1.Location = New System.Drawing.Point(8, 128)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(440, 196)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Auto"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(104, 21)
        Me.Label1.Text = "Year"
        '
        'TxtYear
        '
        Me.TxtYear.Location = New System.Drawing.Point(120, 24)
        Me.TxtYear.Name = "TxtYear"
        Me.TxtYear.Size = New System.Drawing.Size(64, 20)
        Me.TxtYear.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 52)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(104, 21)
        Me.Label2.Text = "Make"
        '
        'CmbMakes
        '
        Me.CmbMakes.Location = New System.Drawing.Point(120, 52)
        Me.CmbMakes.Name = "CmbMakes"
        Me.CmbMakes.Size = New System.Drawing.Size(200, 21)
        Me.CmbMakes.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 80)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(104, 21)
        Me.Label3.Text = "Model"
        '
        'CmbModels
        '
        Me.CmbModels.Location = New System.Drawing.Point(120, 80)
        Me.CmbModels.Name = "CmbModels"
        Me.CmbModels.Size = New System.Drawing.Size(200, 21)
        Me.CmbModels.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 108)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(104, 21)
        Me.Label4.Text = "VIN"
        '
        'TxtVin
        '
        Me.TxtVin.Location = New System.Drawing.Point(120, 108)
        Me.TxtVin.Name = "TxtVin"
        Me.TxtVin.Size = New System.Drawing.Size(200, 20)
        Me.TxtVin.TabIndex = 3
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 136)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(104, 21)
        Me.Label5.Text = "Current Miles"
        '
        'TxtMiles
        '
        Me.TxtMiles.Location = New System.Drawing.Point(120, 136)
        Me.TxtMiles.Name = "TxtMiles"
        Me.TxtMiles.Size = New System.Drawing.Size(96, 20)
        Me.TxtMiles.TabIndex = 4
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 164)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(104, 21)
        Me.Label6.Text = "Miles a Day"
        '
        'TxtAverage
        '
        Me.TxtAverage.Location = New System.Drawing.Point(120, 164)
        Me.TxtAverage.Name = "TxtAverage"
        Me.TxtAverage.Size = New System.Drawing.Size(96, 20)
        Me.TxtAverage.TabIndex = 5
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(224, 136)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(208, 48)
        Me.Label7.Text = "Miles a day is how far the auto is driven on an average day."
        '
        'PictureBox1
        '
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox1.Location = New System.Drawing.Point(8, 360)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(440, 2)
        Me.PictureBox1.TabStop = False
        '
        'LblNextService
        '
        Me.LblNextService.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblNextService.Location = New System.Drawing.Point(8, 330)
        Me.LblNextService.Name = "LblNextService"
        Me.LblNextService.Size = New System.Drawing.Size(440, 24)
        Me.LblNextService.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CmdAdd
        '
        Me.CmdAdd.Location = New System.Drawing.Point(8, 370)
        Me.CmdAdd.Name = "CmdAdd"
        Me.CmdAdd.Size = New System.Drawing.Size(80, 28)
        Me.CmdAdd.TabIndex = 3
        Me.CmdAdd.Text = "&Add"
        '
        'CmdSave
        '
        Me.CmdSave.Location = New System.Drawing.Point(98, 370)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Size = New System.Drawing.Size(80, 28)
        Me.CmdSave.TabIndex = 4
        Me.CmdSave.Text = "&Save"
        '
        'CmdDelete
        '
        Me.CmdDelete.Location = New System.Drawing.Point(188, 370)
        Me.CmdDelete.Name = "CmdDelete"
        Me.CmdDelete.Size = New System.Drawing.Size(80, 28)
        Me.CmdDelete.TabIndex = 5
        Me.CmdDelete.Text = "&Delete"
        '
        'CmdSchedule
        '
        Me.CmdSchedule.Location = New System.Drawing.Point(278, 370)
        Me.CmdSchedule.Name = "CmdSchedule"
        Me.CmdSchedule.Size = New System.Drawing.Size(80, 28)
        Me.CmdSchedule.TabIndex = 6
        Me.CmdSchedule.Text = "S&chedule"
        '
        'CmdLog
        '
        Me.CmdLog.Location = New System.Drawing.Point(368, 370)
        Me.CmdLog.Name = "CmdLog"
        Me.CmdLog.Size = New System.Drawing.Size(80, 28)
        Me.CmdLog.TabIndex = 7
        Me.CmdLog.Text = "&Log"
        '
        'FrmMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(456, 408)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Piclogo, Me.LblLink, Me.CmbAuto, Me.GroupBox1, Me.LblNextService, Me.PictureBox1, Me.CmdAdd, Me.CmdSave, Me.CmdDelete, Me.CmdSchedule, Me.CmdLog})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FrmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Trans-Roster"
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
