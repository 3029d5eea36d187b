Partial Class frmViewRecipe
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents pnlRecipe As System.Windows.Forms.Panel
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents picRecipe As System.Windows.Forms.PictureBox
    Friend WithEvents mnuModify As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDelete As System.Windows.Forms.MenuItem
    Friend WithEvents mnuShoppingList As System.Windows.Forms.MenuItem
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents mnuEditSec As System.Windows.Forms.MenuItem
    Friend WithEvents mnuToolsSec As System.Windows.Forms.MenuItem
    Friend WithEvents mnuViewRecipe As System.Windows.Forms.MainMenu
    Friend WithEvents mnuBack As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelpSec As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCredit As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAbout As System.Windows.Forms.MenuItem
    Friend WithEvents txtContent As System.Windows.Forms.TextBox
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tbpRecipe As System.Windows.Forms.TabPage
    Friend WithEvents lblImageCaption As System.Windows.Forms.Label
    Friend WithEvents tbpImage As System.Windows.Forms.TabPage
    Friend WithEvents mnuNew As System.Windows.Forms.MenuItem
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmViewRecipe))
        Me.pnlRecipe = New System.Windows.Forms.Panel
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.tbpRecipe = New System.Windows.Forms.TabPage
        Me.lblTitle = New System.Windows.Forms.Label
        Me.txtContent = New System.Windows.Forms.TextBox
        Me.tbpImage = New System.Windows.Forms.TabPage
        Me.lblImageCaption = New System.Windows.Forms.Label
        Me.picRecipe = New System.Windows.Forms.PictureBox
        Me.mnuViewRecipe = New System.Windows.Forms.MainMenu
        Me.mnuNew = New System.Windows.Forms.MenuItem
        Me.mnuEditSec = New System.Windows.Forms.MenuItem
        Me.mnuModify = New System.Windows.Forms.MenuItem
        Me.mnuDelete = New System.Windows.Forms.MenuItem
        Me.mnuToolsSec = New System.Windows.Forms.MenuItem
        Me.mnuShoppingList = New System.Windows.Forms.MenuItem
        Me.mnuHelpSec = New System.Windows.Forms.MenuItem
        Me.mnuHelp = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.mnuCredit = New System.Windows.Forms.MenuItem
        Me.mnuAbout = New System.Windows.Forms.MenuItem
        Me.mnuBack = New System.Windows.Forms.MenuItem
        '
        'pnlRecipe
        '
        Me.pnlRecipe.Controls.Add(Me.TabControl1)
        Me.pnlRecipe.Size = New System.Drawing.Size(240, 272)
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tbpRecipe)
        Me.TabControl1.Controls.Add(Me.tbpImage)
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(240, 272)
        '
        'tbpRecipe
        '
        Me.tbpRecipe.Controls.Add(Me.lblTitle)
        Me.tbpRecipe.Controls.Add(Me.txtContent)
        Me.tbpRecipe.Location = New System.Drawing.Point(4, 4)
        Me.tbpRecipe.Size = New System.Drawing.Size(232, 246)
        Me.tbpRecipe.Text = "Recipe"
        '
        'lblTitle
        '
        Me.lblTitle.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Underline)
        Me.lblTitle.Location = New System.Drawing.Point(8, 8)
        Me.lblTitle.Size = New System.Drawing.Size(224, 16)
        Me.lblTitle.Text = "Recipe of "
        '
        'txtContent
        '
        Me.txtContent.BackColor = System.Drawing.Color.White
        Me.txtContent.Location = New System.Drawing.Point(0, 32)
        Me.txtContent.Multiline = True
        Me.txtContent.ReadOnly = True
        Me.txtContent.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtContent.Size = New System.Drawing.Size(232, 208)
        Me.txtContent.Text = ""
        '
        'tbpImage
        '
        Me.tbpImage.Controls.Add(Me.lblImageCaption)
        Me.tbpImage.Controls.Add(Me.picRecipe)
        Me.tbpImage.Location = New System.Drawing.Point(4, 4)
        Me.tbpImage.Size = New System.Drawing.Size(232, 246)
        Me.tbpImage.Text = "Image"
        '
        'lblImageCaption
        '
        Me.lblImageCaption.Location = New System.Drawing.Point(8, 224)
        Me.lblImageCaption.Size = New System.Drawing.Size(216, 20)
        '
        'picRecipe
        '
        Me.picRecipe.Location = New System.Drawing.Point(16, 16)
        Me.picRecipe.Size = New System.Drawing.Size(200, 200)
        Me.picRecipe.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        '
        'mnuViewRecipe
        '
        Me.mnuViewRecipe.MenuItems.Add(Me.mnuNew)
        Me.mnuViewRecipe.MenuItems.Add(Me.mnuEditSec)
        Me.mnuViewRecipe.MenuItems.Add(Me.mnuToolsSec)
        Me.mnuViewRecipe.MenuItems.Add(Me.mnuHelpSec)
        Me.mnuViewRecipe.MenuItems.Add(Me.mnuBack)
        '
        'mnuNew
        '
        Me.mnuNew.Text = "New"
        '
        'mnuEditSec
        '
        Me.mnuEditSec.MenuItems.Add(Me.mnuModify)
        Me.mnuEditSec.MenuItems.Add(Me.mnuDelete)
        Me.mnuEditSec.Text = "Edit"
        '
        'mnuModify
        '
        Me.mnuModify.Text = "Modify Recipe"
        '
        'mnuDelete
        '
        Me.mnuDelete.Text = "Delete Recipe"
        '
        'mnuToolsSec
        '
        Me.mnuToolsSec.MenuItems.Add(Me.mnuShoppingList)
        Me.mnuToolsSec.Text = "Tools"
        '
        'mnuShoppingList
        '
        Me.mnuShoppingList.Text = "Shopping List"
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
        'mnuBack
        '
        Me.mnuBack.Text = "Back"
        '
        'frmViewRecipe
        '
        Me.Controls.Add(Me.pnlRecipe)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Menu = Me.mnuViewRecipe
        Me.Text = "PocketChef"

    End Sub

End Class
