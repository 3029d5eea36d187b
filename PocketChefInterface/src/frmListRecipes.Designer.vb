Option Strict On
Option Explicit On

Partial Public Class frmListRecipes
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents mnuReadRecipe As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents btnBack As System.Windows.Forms.Button
    Friend WithEvents mnuCredit As System.Windows.Forms.MenuItem
    Friend WithEvents mnuToolsSec As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelpSec As System.Windows.Forms.MenuItem
    Friend WithEvents mnuImports As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAbout As System.Windows.Forms.MenuItem
    Friend WithEvents mnuImportsFoodtv As System.Windows.Forms.MenuItem
    Friend WithEvents lvRecipes As System.Windows.Forms.ListView
    Friend WithEvents lblCookbook As System.Windows.Forms.Label
    Friend WithEvents lblKeyboard As System.Windows.Forms.Label
    Friend WithEvents mnuListRecipe As System.Windows.Forms.MainMenu
    Friend WithEvents mnuNew As System.Windows.Forms.MenuItem
    Friend WithEvents mnuModify As System.Windows.Forms.MenuItem
    Friend WithEvents mnuBack As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEditSec As System.Windows.Forms.MenuItem
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents mnuDelete As System.Windows.Forms.MenuItem
    Friend WithEvents mnuShoppingList As System.Windows.Forms.MenuItem
    Friend WithEvents btnView As System.Windows.Forms.Button

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmListRecipes))
        Me.lblTitle = New System.Windows.Forms.Label
        Me.lblCookbook = New System.Windows.Forms.Label
        Me.lblKeyboard = New System.Windows.Forms.Label
        Me.mnuListRecipe = New System.Windows.Forms.MainMenu
        Me.mnuNew = New System.Windows.Forms.MenuItem
        Me.mnuEditSec = New System.Windows.Forms.MenuItem
        Me.mnuReadRecipe = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.mnuModify = New System.Windows.Forms.MenuItem
        Me.mnuDelete = New System.Windows.Forms.MenuItem
        Me.mnuToolsSec = New System.Windows.Forms.MenuItem
        Me.mnuShoppingList = New System.Windows.Forms.MenuItem
        Me.mnuImports = New System.Windows.Forms.MenuItem
        Me.mnuImportsFoodtv = New System.Windows.Forms.MenuItem
        Me.mnuHelpSec = New System.Windows.Forms.MenuItem
        Me.mnuHelp = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.mnuCredit = New System.Windows.Forms.MenuItem
        Me.mnuAbout = New System.Windows.Forms.MenuItem
        Me.mnuBack = New System.Windows.Forms.MenuItem
        Me.lvRecipes = New System.Windows.Forms.ListView
        Me.btnView = New System.Windows.Forms.Button
        Me.btnBack = New System.Windows.Forms.Button
        '
        'lblTitle
        '
        Me.lblTitle.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Underline)
        Me.lblTitle.Location = New System.Drawing.Point(8, 8)
        Me.lblTitle.Size = New System.Drawing.Size(224, 16)
        Me.lblTitle.Text = "List Recipes in Cookbook"
        '
        'lblCookbook
        '
        Me.lblCookbook.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Italic)
        Me.lblCookbook.Location = New System.Drawing.Point(8, 28)
        Me.lblCookbook.Size = New System.Drawing.Size(224, 16)
        Me.lblCookbook.Text = "<CookBook>"
        '
        'lblKeyboard
        '
        Me.lblKeyboard.Enabled = False
        Me.lblKeyboard.Location = New System.Drawing.Point(0, 192)
        Me.lblKeyboard.Size = New System.Drawing.Size(240, 80)
        Me.lblKeyboard.Text = "Keyboard"
        Me.lblKeyboard.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblKeyboard.Visible = False
        '
        'mnuListRecipe
        '
        Me.mnuListRecipe.MenuItems.Add(Me.mnuNew)
        Me.mnuListRecipe.MenuItems.Add(Me.mnuEditSec)
        Me.mnuListRecipe.MenuItems.Add(Me.mnuToolsSec)
        Me.mnuListRecipe.MenuItems.Add(Me.mnuHelpSec)
        Me.mnuListRecipe.MenuItems.Add(Me.mnuBack)
        '
        'mnuNew
        '
        Me.mnuNew.Text = "New"
        '
        'mnuEditSec
        '
        Me.mnuEditSec.MenuItems.Add(Me.mnuReadRecipe)
        Me.mnuEditSec.MenuItems.Add(Me.MenuItem1)
        Me.mnuEditSec.MenuItems.Add(Me.mnuModify)
        Me.mnuEditSec.MenuItems.Add(Me.mnuDelete)
        Me.mnuEditSec.Text = "Edit"
        '
        'mnuReadRecipe
        '
        Me.mnuReadRecipe.Text = "Read Recipe"
        '
        'MenuItem1
        '
        Me.MenuItem1.Text = "-"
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
        Me.mnuToolsSec.MenuItems.Add(Me.mnuImports)
        Me.mnuToolsSec.Text = "Tools"
        '
        'mnuShoppingList
        '
        Me.mnuShoppingList.Text = "Shopping List"
        '
        'mnuImports
        '
        Me.mnuImports.MenuItems.Add(Me.mnuImportsFoodtv)
        Me.mnuImports.Text = "Import Recipes"
        '
        'mnuImportsFoodtv
        '
        Me.mnuImportsFoodtv.Text = "FoodTV.com"
        '
        'mnuHelpSec
        '
        Me.mnuHelpSec.MenuItems.Add(Me.mnuHelp)
        Me.mnuHelpSec.MenuItems.Add(Me.MenuItem6)
        Me.mnuHelpSec.MenuItems.Add(Me.mnuCredit)
        Me.mnuHelpSec.MenuItems.Add(Me.mnuAbout)
        Me.mnuHelpSec.Text = "Help"
        '
        'mnuHelp
        '
        Me.mnuHelp.Text = "Help"
        '
        'MenuItem6
        '
        Me.MenuItem6.Text = "-"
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
        'lvRecipes
        '
        Me.lvRecipes.FullRowSelect = True
        Me.lvRecipes.Location = New System.Drawing.Point(8, 48)
        Me.lvRecipes.Size = New System.Drawing.Size(224, 136)
        Me.lvRecipes.View = System.Windows.Forms.View.Details
        '
        'btnView
        '
        Me.btnView.Location = New System.Drawing.Point(128, 200)
        Me.btnView.Size = New System.Drawing.Size(88, 24)
        Me.btnView.Text = "Read Recipe"
        '
        'btnBack
        '
        Me.btnBack.Location = New System.Drawing.Point(24, 200)
        Me.btnBack.Size = New System.Drawing.Size(88, 24)
        Me.btnBack.Text = "Back"
        '
        'frmListRecipes
        '
        Me.Controls.Add(Me.btnBack)
        Me.Controls.Add(Me.btnView)
        Me.Controls.Add(Me.lvRecipes)
        Me.Controls.Add(Me.lblKeyboard)
        Me.Controls.Add(Me.lblCookbook)
        Me.Controls.Add(Me.lblTitle)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Menu = Me.mnuListRecipe
        Me.Text = "PocketChef"

    End Sub

End Class
