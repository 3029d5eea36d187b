Partial Class frmUpdateRecipe
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents lblKeyboard As System.Windows.Forms.Label
    Friend WithEvents tabRecipe As System.Windows.Forms.TabControl
    Friend WithEvents tbpBasic As System.Windows.Forms.TabPage
    Friend WithEvents cmbLevel As System.Windows.Forms.ComboBox
    Friend WithEvents lblLevel As System.Windows.Forms.Label
    Friend WithEvents txtAuthor As System.Windows.Forms.TextBox
    Friend WithEvents lblAuthor As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tpgIngredients As System.Windows.Forms.TabPage
    Friend WithEvents lblTip1 As System.Windows.Forms.Label
    Friend WithEvents txtIngredients As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tpgProcedures As System.Windows.Forms.TabPage
    Friend WithEvents lblTip2 As System.Windows.Forms.Label
    Friend WithEvents txtProcedures As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents tbpImage As System.Windows.Forms.TabPage
    Friend WithEvents imgRecipe As System.Windows.Forms.PictureBox
    Friend WithEvents txtImage As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnLoad As System.Windows.Forms.Button
    Friend WithEvents ofdImageFile As System.Windows.Forms.OpenFileDialog
    Friend WithEvents lblImageTip As System.Windows.Forms.Label
    Friend WithEvents mnuSave As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCancel As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelpSec As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCredit As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAbout As System.Windows.Forms.MenuItem
    Friend WithEvents mnuUpdateRecipe As System.Windows.Forms.MainMenu

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmUpdateRecipe))
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnSave = New System.Windows.Forms.Button
        Me.lblKeyboard = New System.Windows.Forms.Label
        Me.tabRecipe = New System.Windows.Forms.TabControl
        Me.tbpBasic = New System.Windows.Forms.TabPage
        Me.cmbLevel = New System.Windows.Forms.ComboBox
        Me.lblLevel = New System.Windows.Forms.Label
        Me.txtAuthor = New System.Windows.Forms.TextBox
        Me.lblAuthor = New System.Windows.Forms.Label
        Me.txtName = New System.Windows.Forms.TextBox
        Me.lblName = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.tpgIngredients = New System.Windows.Forms.TabPage
        Me.lblTip1 = New System.Windows.Forms.Label
        Me.txtIngredients = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.tpgProcedures = New System.Windows.Forms.TabPage
        Me.lblTip2 = New System.Windows.Forms.Label
        Me.txtProcedures = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.tbpImage = New System.Windows.Forms.TabPage
        Me.imgRecipe = New System.Windows.Forms.PictureBox
        Me.btnLoad = New System.Windows.Forms.Button
        Me.txtImage = New System.Windows.Forms.TextBox
        Me.lblImageTip = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.ofdImageFile = New System.Windows.Forms.OpenFileDialog
        Me.mnuSave = New System.Windows.Forms.MenuItem
        Me.mnuCancel = New System.Windows.Forms.MenuItem
        Me.mnuHelpSec = New System.Windows.Forms.MenuItem
        Me.mnuHelp = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.mnuCredit = New System.Windows.Forms.MenuItem
        Me.mnuAbout = New System.Windows.Forms.MenuItem
        Me.mnuUpdateRecipe = New System.Windows.Forms.MainMenu
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(128, 200)
        Me.btnCancel.Size = New System.Drawing.Size(88, 24)
        Me.btnCancel.Text = "Cancel"
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(24, 200)
        Me.btnSave.Size = New System.Drawing.Size(88, 24)
        Me.btnSave.Text = "Save"
        '
        'lblKeyboard
        '
        Me.lblKeyboard.Enabled = False
        Me.lblKeyboard.Location = New System.Drawing.Point(0, 194)
        Me.lblKeyboard.Size = New System.Drawing.Size(240, 80)
        Me.lblKeyboard.Text = "Keyboard"
        Me.lblKeyboard.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblKeyboard.Visible = False
        '
        'tabRecipe
        '
        Me.tabRecipe.Controls.Add(Me.tbpBasic)
        Me.tabRecipe.Controls.Add(Me.tpgIngredients)
        Me.tabRecipe.Controls.Add(Me.tpgProcedures)
        Me.tabRecipe.Controls.Add(Me.tbpImage)
        Me.tabRecipe.SelectedIndex = 0
        Me.tabRecipe.Size = New System.Drawing.Size(240, 190)
        '
        'tbpBasic
        '
        Me.tbpBasic.Controls.Add(Me.cmbLevel)
        Me.tbpBasic.Controls.Add(Me.lblLevel)
        Me.tbpBasic.Controls.Add(Me.txtAuthor)
        Me.tbpBasic.Controls.Add(Me.lblAuthor)
        Me.tbpBasic.Controls.Add(Me.txtName)
        Me.tbpBasic.Controls.Add(Me.lblName)
        Me.tbpBasic.Controls.Add(Me.Label1)
        Me.tbpBasic.Location = New System.Drawing.Point(4, 4)
        Me.tbpBasic.Size = New System.Drawing.Size(232, 164)
        Me.tbpBasic.Text = "Basic"
        '
        'cmbLevel
        '
        Me.cmbLevel.Items.Add("Easy")
        Me.cmbLevel.Items.Add("Medium")
        Me.cmbLevel.Items.Add("Expert")
        Me.cmbLevel.Location = New System.Drawing.Point(8, 134)
        Me.cmbLevel.Size = New System.Drawing.Size(96, 22)
        '
        'lblLevel
        '
        Me.lblLevel.Location = New System.Drawing.Point(8, 116)
        Me.lblLevel.Size = New System.Drawing.Size(208, 16)
        Me.lblLevel.Text = "Level: (Required)"
        '
        'txtAuthor
        '
        Me.txtAuthor.Location = New System.Drawing.Point(8, 90)
        Me.txtAuthor.Size = New System.Drawing.Size(208, 22)
        Me.txtAuthor.Text = ""
        '
        'lblAuthor
        '
        Me.lblAuthor.Location = New System.Drawing.Point(8, 74)
        Me.lblAuthor.Size = New System.Drawing.Size(208, 16)
        Me.lblAuthor.Text = "Author: (Required)"
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(8, 48)
        Me.txtName.Size = New System.Drawing.Size(208, 22)
        Me.txtName.Text = ""
        '
        'lblName
        '
        Me.lblName.Location = New System.Drawing.Point(8, 32)
        Me.lblName.Size = New System.Drawing.Size(216, 16)
        Me.lblName.Text = "Name: (Required)"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Underline)
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Size = New System.Drawing.Size(208, 16)
        Me.Label1.Text = "Edit a Recipe"
        '
        'tpgIngredients
        '
        Me.tpgIngredients.Controls.Add(Me.lblTip1)
        Me.tpgIngredients.Controls.Add(Me.txtIngredients)
        Me.tpgIngredients.Controls.Add(Me.Label2)
        Me.tpgIngredients.Location = New System.Drawing.Point(4, 4)
        Me.tpgIngredients.Size = New System.Drawing.Size(232, 164)
        Me.tpgIngredients.Text = "Ingredients"
        '
        'lblTip1
        '
        Me.lblTip1.Location = New System.Drawing.Point(8, 144)
        Me.lblTip1.Size = New System.Drawing.Size(216, 16)
        Me.lblTip1.Text = "Optional.  One per line.)"
        '
        'txtIngredients
        '
        Me.txtIngredients.Location = New System.Drawing.Point(8, 32)
        Me.txtIngredients.Multiline = True
        Me.txtIngredients.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtIngredients.Size = New System.Drawing.Size(216, 104)
        Me.txtIngredients.Text = ""
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Underline)
        Me.Label2.Location = New System.Drawing.Point(8, 8)
        Me.Label2.Size = New System.Drawing.Size(208, 16)
        Me.Label2.Text = "Edit a Recipe"
        '
        'tpgProcedures
        '
        Me.tpgProcedures.Controls.Add(Me.lblTip2)
        Me.tpgProcedures.Controls.Add(Me.txtProcedures)
        Me.tpgProcedures.Controls.Add(Me.Label3)
        Me.tpgProcedures.Location = New System.Drawing.Point(4, 4)
        Me.tpgProcedures.Size = New System.Drawing.Size(232, 164)
        Me.tpgProcedures.Text = "Procedures"
        '
        'lblTip2
        '
        Me.lblTip2.Location = New System.Drawing.Point(8, 144)
        Me.lblTip2.Size = New System.Drawing.Size(216, 16)
        Me.lblTip2.Text = "(Optional.  One per line.)"
        '
        'txtProcedures
        '
        Me.txtProcedures.Location = New System.Drawing.Point(8, 32)
        Me.txtProcedures.Multiline = True
        Me.txtProcedures.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtProcedures.Size = New System.Drawing.Size(216, 104)
        Me.txtProcedures.Text = ""
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Underline)
        Me.Label3.Location = New System.Drawing.Point(8, 8)
        Me.Label3.Size = New System.Drawing.Size(208, 16)
        Me.Label3.Text = "Edit a Recipe"
        '
        'tbpImage
        '
        Me.tbpImage.Controls.Add(Me.imgRecipe)
        Me.tbpImage.Controls.Add(Me.btnLoad)
        Me.tbpImage.Controls.Add(Me.txtImage)
        Me.tbpImage.Controls.Add(Me.lblImageTip)
        Me.tbpImage.Controls.Add(Me.Label4)
        Me.tbpImage.Location = New System.Drawing.Point(4, 4)
        Me.tbpImage.Size = New System.Drawing.Size(232, 164)
        Me.tbpImage.Text = "Image"
        '
        'imgRecipe
        '
        Me.imgRecipe.Location = New System.Drawing.Point(72, 80)
        Me.imgRecipe.Size = New System.Drawing.Size(80, 80)
        '
        'btnLoad
        '
        Me.btnLoad.Location = New System.Drawing.Point(168, 32)
        Me.btnLoad.Size = New System.Drawing.Size(56, 24)
        Me.btnLoad.Text = "Load"
        '
        'txtImage
        '
        Me.txtImage.Location = New System.Drawing.Point(8, 32)
        Me.txtImage.Size = New System.Drawing.Size(152, 22)
        Me.txtImage.Text = ""
        '
        'lblImageTip
        '
        Me.lblImageTip.Location = New System.Drawing.Point(8, 56)
        Me.lblImageTip.Size = New System.Drawing.Size(216, 16)
        Me.lblImageTip.Text = "(Optional. Enter Image's Url)"
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Underline)
        Me.Label4.Location = New System.Drawing.Point(8, 8)
        Me.Label4.Size = New System.Drawing.Size(208, 16)
        Me.Label4.Text = "Edit a Recipe"
        '
        'ofdImageFile
        '
        Me.ofdImageFile.Filter = "GIF files|*.gif|JPG files|*.jpg"
        Me.ofdImageFile.InitialDirectory = "\My Documents"
        '
        'mnuSave
        '
        Me.mnuSave.Text = "Save"
        '
        'mnuCancel
        '
        Me.mnuCancel.Text = "Cancel"
        '
        'mnuHelpSec
        '
        Me.mnuHelpSec.MenuItems.Add(Me.mnuHelp)
        Me.mnuHelpSec.MenuItems.Add(Me.MenuItem3)
        Me.mnuHelpSec.MenuItems.Add(Me.mnuCredit)
        Me.mnuHelpSec.MenuItems.Add(Me.mnuAbout)
        Me.mnuHelpSec.Text = "Help"
        '
        'mnuHelp
        '
        Me.mnuHelp.Text = "Help"
        '
        'MenuItem3
        '
        Me.MenuItem3.Text = "-"
        '
        'mnuCredit
        '
        Me.mnuCredit.Text = "Credits"
        '
        'mnuAbout
        '
        Me.mnuAbout.Text = "About PocketChef"
        '
        'mnuUpdateRecipe
        '
        Me.mnuUpdateRecipe.MenuItems.Add(Me.mnuSave)
        Me.mnuUpdateRecipe.MenuItems.Add(Me.mnuCancel)
        Me.mnuUpdateRecipe.MenuItems.Add(Me.mnuHelpSec)
        '
        'frmUpdateRecipe
        '
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.tabRecipe)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.lblKeyboard)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Menu = Me.mnuUpdateRecipe
        Me.Text = "PocketChef"

    End Sub

End Class
