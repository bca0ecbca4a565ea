Partial Public Class FrmSchedule
    Inherits System.Windows.Forms.Form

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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Piclogo As System.Windows.Forms.PictureBox
    Friend WithEvents TbNavigate As System.Windows.Forms.ToolBar
    Friend WithEvents WebMaintenance As AxSHDocVw.AxWebBrowser
    Friend WithEvents TbBack As System.Windows.Forms.ToolBarButton
    Friend WithEvents TbForward As System.Windows.Forms.ToolBarButton
    Public WithEvents LblMiles As System.Windows.Forms.Label
    Friend WithEvents TBHome As System.Windows.Forms.ToolBarButton
    Friend WithEvents TbPrint As System.Windows.Forms.ToolBarButton
    Friend WithEvents ImlNavigate As System.Windows.Forms.ImageList
    Public WithEvents LblMileage As System.Windows.Forms.Label
    Public WithEvents CmbMileage As System.Windows.Forms.ComboBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FrmSchedule))
        Me.TbNavigate = New System.Windows.Forms.ToolBar
        Me.TbBack = New System.Windows.Forms.ToolBarButton
        Me.TbForward = New System.Windows.Forms.ToolBarButton
        Me.TBHome = New System.Windows.Forms.ToolBarButton
        Me.TbPrint = New System.Windows.Forms.ToolBarButton
        Me.ImlNavigate = New System.Windows.Forms.ImageList(Me.components)
        Me.LblMiles = New System.Windows.Forms.Label
        Me.LblMileage = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.WebMaintenance = New AxSHDocVw.AxWebBrowser
        Me.CmbMileage = New System.Windows.Forms.ComboBox
        Me.Piclogo = New System.Windows.Forms.PictureBox
        CType(Me.WebMaintenance, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TbNavigate
        '
        Me.TbNavigate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.TbNavigate.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.TbNavigate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TbNavigate.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.TbBack, Me.TbForward, Me.TBHome, Me.TbPrint})
        Me.TbNavigate.Dock = System.Windows.Forms.DockStyle.None
        Me.TbNavigate.DropDownArrows = True
        Me.TbNavigate.ImageList = Me.ImlNavigate
        Me.TbNavigate.Location = New System.Drawing.Point(0, 112)
        Me.TbNavigate.Name = "TbNavigate"
        Me.TbNavigate.ShowToolTips = True
        Me.TbNavigate.Size = New System.Drawing.Size(616, 28)
        Me.TbNavigate.TabIndex = 16
        '
        'TbBack
        '
        Me.TbBack.ImageIndex = 0
        Me.TbBack.Tag = "back"
        Me.TbBack.ToolTipText = "Go Back"
        '
        'TbForward
        '
        Me.TbForward.ImageIndex = 1
        Me.TbForward.Tag = "forward"
        Me.TbForward.ToolTipText = "Go Forward"
        '
        'TBHome
        '
        Me.TBHome.ImageIndex = 2
        Me.TBHome.Tag = "home"
        Me.TBHome.ToolTipText = "Go Home"
        '
        'TbPrint
        '
        Me.TbPrint.ImageIndex = 3
        Me.TbPrint.Tag = "print"
        Me.TbPrint.ToolTipText = "Print CheckSheet"
        '
        'ImlNavigate
        '
        Me.ImlNavigate.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ImlNavigate.ImageSize = New System.Drawing.Size(18, 18)
        Me.ImlNavigate.ImageStream = CType(resources.GetObject("ImlNavigate.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImlNavigate.TransparentColor = System.Drawing.Color.Transparent
        '
        'LblMiles
        '
        Me.LblMiles.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.LblMiles.BackColor = System.Drawing.Color.White
        Me.LblMiles.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblMiles.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblMiles.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblMiles.Location = New System.Drawing.Point(336, 88)
        Me.LblMiles.Name = "LblMiles"
        Me.LblMiles.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblMiles.Size = New System.Drawing.Size(112, 24)
        Me.LblMiles.TabIndex = 15
        Me.LblMiles.Text = "Scheduled Mileage"
        Me.LblMiles.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblMileage
        '
        Me.LblMileage.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.LblMileage.BackColor = System.Drawing.Color.White
        Me.LblMileage.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblMileage.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblMileage.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblMileage.Location = New System.Drawing.Point(184, 64)
        Me.LblMileage.Name = "LblMileage"
        Me.LblMileage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblMileage.Size = New System.Drawing.Size(264, 24)
        Me.LblMileage.TabIndex = 14
        Me.LblMileage.Text = "Mileage Chart"
        Me.LblMileage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'WebMaintenance
        '
        Me.WebMaintenance.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WebMaintenance.Enabled = True
        Me.WebMaintenance.Location = New System.Drawing.Point(8, 144)
        Me.WebMaintenance.OcxState = CType(resources.GetObject("WebMaintenance.OcxState"), System.Windows.Forms.AxHost.State)
        Me.WebMaintenance.Size = New System.Drawing.Size(600, 328)
        Me.WebMaintenance.TabIndex = 12
        Me.ToolTip1.SetToolTip(Me.WebMaintenance, "Right Click for options")
        '
        'CmbMileage
        '
        Me.CmbMileage.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.CmbMileage.BackColor = System.Drawing.SystemColors.Window
        Me.CmbMileage.Cursor = System.Windows.Forms.Cursors.Default
        Me.CmbMileage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbMileage.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmbMileage.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CmbMileage.Location = New System.Drawing.Point(192, 88)
        Me.CmbMileage.Name = "CmbMileage"
        Me.CmbMileage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CmbMileage.Size = New System.Drawing.Size(140, 24)
        Me.CmbMileage.TabIndex = 13
        '
        'Piclogo
        '
        Me.Piclogo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.Piclogo.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.Piclogo.Location = New System.Drawing.Point(144, 8)
        Me.Piclogo.Name = "Piclogo"
        Me.Piclogo.Size = New System.Drawing.Size(344, 56)
        Me.Piclogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Piclogo.TabIndex = 17
        Me.Piclogo.TabStop = False
        '
        'FrmSchedule
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(616, 485)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Piclogo, Me.LblMileage, Me.WebMaintenance, Me.CmbMileage, Me.TbNavigate, Me.LblMiles})
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmSchedule"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FrmSchedule"
        CType(Me.WebMaintenance, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
