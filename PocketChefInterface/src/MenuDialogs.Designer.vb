Partial Class frmCredit
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents lblLogo As System.Windows.Forms.Label
    Friend WithEvents lblDesign As System.Windows.Forms.Label
    Friend WithEvents lblSpecialThanks As System.Windows.Forms.Label
    Friend WithEvents lblFoodtv As System.Windows.Forms.Label

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmCredit))
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.lblDesign = New System.Windows.Forms.Label()
        Me.lblSpecialThanks = New System.Windows.Forms.Label()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.lblLogo = New System.Windows.Forms.Label()
        Me.lblFoodtv = New System.Windows.Forms.Label()
        '
        'lblTitle
        '
        Me.lblTitle.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Underline)
        Me.lblTitle.Location = New System.Drawing.Point(8, 8)
        Me.lblTitle.Size = New System.Drawing.Size(200, 16)
        Me.lblTitle.Text = "Credits"
        '
        'lblDesign
        '
        Me.lblDesign.Location = New System.Drawing.Point(8, 88)
        Me.lblDesign.Size = New System.Drawing.Size(200, 16)
        Me.lblDesign.Text = "Design && Develop: Sam Doe"
        '
        'lblSpecialThanks
        '
        Me.lblSpecialThanks.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblSpecialThanks.Location = New System.Drawing.Point(8, 32)
        Me.lblSpecialThanks.Size = New System.Drawing.Size(200, 48)
        Me.lblSpecialThanks.Text = "Special Thanks to my family and my love one for the inspiration."
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(64, 235)
        Me.btnClose.Size = New System.Drawing.Size(80, 24)
        Me.btnClose.Text = "Close"
        '
        'lblLogo
        '
        Me.lblLogo.Location = New System.Drawing.Point(8, 112)
        Me.lblLogo.Size = New System.Drawing.Size(200, 16)
        Me.lblLogo.Text = "Logo Design: Pat Roe"
        '
        'lblFoodtv
        '
        Me.lblFoodtv.Location = New System.Drawing.Point(8, 184)
        Me.lblFoodtv.Size = New System.Drawing.Size(192, 32)
        Me.lblFoodtv.Text = "All info from Import Tool are solely credited to FoodTV.Com"
        '
        'frmCredit
        '
        Me.Controls.Add(Me.lblFoodtv)
        Me.Controls.Add(Me.lblLogo)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.lblSpecialThanks)
        Me.Controls.Add(Me.lblDesign)
        Me.Controls.Add(Me.lblTitle)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Text = "PocketChef"

    End Sub
    Friend WithEvents lblTitle As System.Windows.Forms.Label
End Class

Partial Class frmAbout
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents lblDonateMsg As System.Windows.Forms.Label
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblProjectLink As System.Windows.Forms.Label
    Friend WithEvents lblProgram As System.Windows.Forms.Label
    Friend WithEvents lblProject As System.Windows.Forms.Label
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmAbout))
        Me.btnClose = New System.Windows.Forms.Button()
        Me.lblDonateMsg = New System.Windows.Forms.Label()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.lblProjectLink = New System.Windows.Forms.Label()
        Me.lblProgram = New System.Windows.Forms.Label()
        Me.lblProject = New System.Windows.Forms.Label()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblLicense = New System.Windows.Forms.Label()
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(64, 235)
        Me.btnClose.Size = New System.Drawing.Size(80, 24)
        Me.btnClose.Text = "Close"
        '
        'lblDonateMsg
        '
        Me.lblDonateMsg.Location = New System.Drawing.Point(8, 160)
        Me.lblDonateMsg.Size = New System.Drawing.Size(200, 32)
        Me.lblDonateMsg.Text = "To donate for supporting us at SourceForge.net.  Go to:"
        '
        'lblTitle
        '
        Me.lblTitle.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Underline)
        Me.lblTitle.Location = New System.Drawing.Point(8, 11)
        Me.lblTitle.Size = New System.Drawing.Size(200, 16)
        Me.lblTitle.Text = "About"
        '
        'lblProjectLink
        '
        Me.lblProjectLink.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.lblProjectLink.Location = New System.Drawing.Point(8, 192)
        Me.lblProjectLink.Size = New System.Drawing.Size(176, 29)
        Me.lblProjectLink.Text = "http://cookbook-project.example/"
        '
        'lblProgram
        '
        Me.lblProgram.Location = New System.Drawing.Point(8, 64)
        Me.lblProgram.Size = New System.Drawing.Size(200, 16)
        Me.lblProgram.Text = "Program Name: PocketChef"
        '
        'lblProject
        '
        Me.lblProject.Location = New System.Drawing.Point(8, 40)
        Me.lblProject.Size = New System.Drawing.Size(200, 16)
        Me.lblProject.Text = "Project Name: Mama's Cookbook"
        '
        'lblVersion
        '
        Me.lblVersion.Location = New System.Drawing.Point(8, 88)
        Me.lblVersion.Size = New System.Drawing.Size(200, 16)
        Me.lblVersion.Text = "Version: 1.2 beta"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 112)
        Me.Label1.Size = New System.Drawing.Size(208, 16)
        Me.Label1.Text = "Copyright: Same as CopyLeft"
        '
        'lblLicense
        '
        Me.lblLicense.Location = New System.Drawing.Point(8, 136)
        Me.lblLicense.Size = New System.Drawing.Size(225, 16)
        Me.lblLicense.Text = "License: GNU General Public License"
        '
        'frmAbout
        '
        Me.Controls.Add(Me.lblLicense)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.lblProject)
        Me.Controls.Add(Me.lblProgram)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.lblDonateMsg)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.lblProjectLink)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Text = "About"

    End Sub
    Friend WithEvents lblLicense As System.Windows.Forms.Label
End Class
