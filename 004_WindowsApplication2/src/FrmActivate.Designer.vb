<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FrmActivate
#Region " Windows Form Designer generated code "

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

	Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblWeb As System.Windows.Forms.LinkLabel
    Friend WithEvents CmbStates As System.Windows.Forms.ComboBox
    Friend WithEvents CmbCities As System.Windows.Forms.ComboBox
    Friend WithEvents CmdCancel As System.Windows.Forms.Button
    Friend WithEvents LblState As System.Windows.Forms.Label
    Friend WithEvents CmbAffiliates As System.Windows.Forms.ComboBox
    Friend WithEvents CmdRegister As System.Windows.Forms.Button
    Friend WithEvents LblCity As System.Windows.Forms.Label

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer. 
	'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FrmActivate))
        Me.lblWeb = New System.Windows.Forms.LinkLabel
        Me.CmbStates = New System.Windows.Forms.ComboBox
        Me.CmbCities = New System.Windows.Forms.ComboBox
        Me.LblState = New System.Windows.Forms.Label
        Me.CmbAffiliates = New System.Windows.Forms.ComboBox
        Me.LblCity = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.CmdRegister = New System.Windows.Forms.Button
        Me.CmdCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblWeb
        '
        Me.lblWeb.Location = New System.Drawing.Point(104, 144)
        Me.lblWeb.Name = "lblWeb"
        Me.lblWeb.Size = New System.Drawing.Size(176, 16)
        Me.lblWeb.TabIndex = 0
        Me.lblWeb.TabStop = True
        Me.lblWeb.Text = "http://www.rosterpublisher.example"
        Me.lblWeb.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CmbStates
        '
        Me.CmbStates.Location = New System.Drawing.Point(160, 8)
        Me.CmbStates.Name = "CmbStates"
        Me.CmbStates.Size = New System.Drawing.Size(152, 21)
        Me.CmbStates.TabIndex = 3
        '
        'CmbCities
        '
        Me.CmbCities.Location = New System.Drawing.Point(160, 40)
        Me.CmbCities.Name = "CmbCities"
        Me.CmbCities.Size = New System.Drawing.Size(152, 21)
        Me.CmbCities.TabIndex = 4
        '
        'LblState
        '
        Me.LblState.Location = New System.Drawing.Point(56, 8)
        Me.LblState.Name = "LblState"
        Me.LblState.TabIndex = 5
        Me.LblState.Text = "Select your State"
        Me.LblState.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CmbAffiliates
        '
        Me.CmbAffiliates.Location = New System.Drawing.Point(120, 112)
        Me.CmbAffiliates.Name = "CmbAffiliates"
        Me.CmbAffiliates.Size = New System.Drawing.Size(152, 21)
        Me.CmbAffiliates.Sorted = True
        Me.CmbAffiliates.TabIndex = 6
        '
        'LblCity
        '
        Me.LblCity.Location = New System.Drawing.Point(56, 40)
        Me.LblCity.Name = "LblCity"
        Me.LblCity.TabIndex = 7
        Me.LblCity.Text = "Choose your City"
        Me.LblCity.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(120, 72)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(152, 32)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Who did you recieve your copy of Trans-Roster from?"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CmdRegister
        '
        Me.CmdRegister.Location = New System.Drawing.Point(16, 168)
        Me.CmdRegister.Name = "CmdRegister"
        Me.CmdRegister.Size = New System.Drawing.Size(80, 24)
        Me.CmdRegister.TabIndex = 9
        Me.CmdRegister.Text = "Activate Now"
        '
        'CmdCancel
        '
        Me.CmdCancel.Location = New System.Drawing.Point(304, 168)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(72, 24)
        Me.CmdCancel.TabIndex = 10
        Me.CmdCancel.Text = "Cancel"
        '
        'FrmActivate
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(394, 200)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.CmdCancel, Me.CmdRegister, Me.Label3, Me.LblCity, Me.CmbAffiliates, Me.LblState, Me.CmbCities, Me.CmbStates, Me.lblWeb})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmActivate"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Activate your Product"
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
