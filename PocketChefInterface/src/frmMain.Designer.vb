Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Code généré par le Concepteur Windows Form "

    'La méthode substituée Dispose du formulaire pour nettoyer la liste des composants.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)

    End Sub

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    Friend WithEvents mnuMain As System.Windows.Forms.MainMenu
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents cmbCookbooks As System.Windows.Forms.ComboBox
    Friend WithEvents lblKeyboard As System.Windows.Forms.Label
    Friend WithEvents mnuNew As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEditSec As System.Windows.Forms.MenuItem
    Friend WithEvents mnuModify As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDelete As System.Windows.Forms.MenuItem
    Friend WithEvents btnView As System.Windows.Forms.Button
    Friend WithEvents txtDescription As System.Windows.Forms.TextBox
    Friend WithEvents mntCloseWin As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEditSeparator1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuListRecipes As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelpSec As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCredit As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAbout As System.Windows.Forms.MenuItem
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmMain))
        Me.mnuMain = New System.Windows.Forms.MainMenu()
        Me.mnuNew = New System.Windows.Forms.MenuItem()
        Me.mnuEditSec = New System.Windows.Forms.MenuItem()
        Me.mnuListRecipes = New System.Windows.Forms.MenuItem()
        Me.mnuEditSeparator1 = New System.Windows.Forms.MenuItem()
        Me.mnuModify = New System.Windows.Forms.MenuItem()
        Me.mnuDelete = New System.Windows.Forms.MenuItem()
        Me.mnuHelpSec = New System.Windows.Forms.MenuItem()
        Me.mnuHelp = New System.Windows.Forms.MenuItem()
        Me.MenuItem3 = New System.Windows.Forms.MenuItem()
        Me.mnuCredit = New System.Windows.Forms.MenuItem()
        Me.mnuAbout = New System.Windows.Forms.MenuItem()
        Me.mntCloseWin = New System.Windows.Forms.MenuItem()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.cmbCookbooks = New System.Windows.Forms.ComboBox()
        Me.lblKeyboard = New System.Windows.Forms.Label()
        Me.btnView = New System.Windows.Forms.Button()
        Me.txtDescription = New System.Windows.Forms.TextBox()
        '
        'mnuMain
        '
        Me.mnuMain.MenuItems.Add(Me.mnuNew)
        Me.mnuMain.MenuItems.Add(Me.mnuEditSec)
        Me.mnuMain.MenuItems.Add(Me.mnuHelpSec)
        Me.mnuMain.MenuItems.Add(Me.mntCloseWin)
        '
        'mnuNew
        '
        Me.mnuNew.Text = "New"
        '
        'mnuEditSec
        '
        Me.mnuEditSec.MenuItems.Add(Me.mnuListRecipes)
        Me.mnuEditSec.MenuItems.Add(Me.mnuEditSeparator1)
        Me.mnuEditSec.MenuItems.Add(Me.mnuModify)
        Me.mnuEditSec.MenuItems.Add(Me.mnuDelete)
        Me.mnuEditSec.Text = "Edit"
        '
        'mnuListRecipes
        '
        Me.mnuListRecipes.Text = "List Recipes"
        '
        'mnuEditSeparator1
        '
        Me.mnuEditSeparator1.Text = "-"
        '
        'mnuModify
        '
        Me.mnuModify.Text = "Modify Cookbook"
        '
        'mnuDelete
        '
        Me.mnuDelete.Text = "Delete Cookbook"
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
        'mntCloseWin
        '
        Me.mntCloseWin.Text = "Exit"
        '
        'lblTitle
        '
        Me.lblTitle.Font = New System.Drawing.Font("Tahoma", 9!, System.Drawing.FontStyle.Underline)
        Me.lblTitle.Location = New System.Drawing.Point(8, 8)
        Me.lblTitle.Size = New System.Drawing.Size(208, 16)
        Me.lblTitle.Text = "Select a Cookbook"
        '
        'cmbCookbooks
        '
        Me.cmbCookbooks.Location = New System.Drawing.Point(8, 32)
        Me.cmbCookbooks.Size = New System.Drawing.Size(216, 22)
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
        'btnView
        '
        Me.btnView.Location = New System.Drawing.Point(76, 200)
        Me.btnView.Size = New System.Drawing.Size(88, 24)
        Me.btnView.Text = "List Recipes"
        '
        'txtDescription
        '
        Me.txtDescription.Location = New System.Drawing.Point(8, 64)
        Me.txtDescription.Multiline = True
        Me.txtDescription.ReadOnly = True
        Me.txtDescription.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtDescription.Size = New System.Drawing.Size(216, 120)
        Me.txtDescription.Text = ""
        '
        'frmMain
        '
        Me.Controls.Add(Me.txtDescription)
        Me.Controls.Add(Me.btnView)
        Me.Controls.Add(Me.cmbCookbooks)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.lblKeyboard)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Menu = Me.mnuMain
        Me.Text = "PocketChef"

    End Sub

#End Region

End Class
