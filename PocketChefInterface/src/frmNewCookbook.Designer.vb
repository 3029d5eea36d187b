Partial Class frmNewCookbook
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblKeyboard As System.Windows.Forms.Label
    Friend WithEvents mnuNew As System.Windows.Forms.MenuItem
    Friend WithEvents tabName As System.Windows.Forms.TabPage
    Friend WithEvents tabDescription As System.Windows.Forms.TabPage
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblTip1 As System.Windows.Forms.Label
    Friend WithEvents txtDescription As System.Windows.Forms.TextBox
    Friend WithEvents mnuAbout As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents lblTip2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents mnuSaveSec As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSave As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCredit As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSaveAdd As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCancel As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelpSec As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNewCookbook As System.Windows.Forms.MainMenu
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents tabCookbook As System.Windows.Forms.TabControl

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmNewCookbook))
        Me.lblKeyboard = New System.Windows.Forms.Label
        Me.mnuNewCookbook = New System.Windows.Forms.MainMenu
        Me.mnuNew = New System.Windows.Forms.MenuItem
        Me.mnuSaveSec = New System.Windows.Forms.MenuItem
        Me.mnuSave = New System.Windows.Forms.MenuItem
        Me.mnuSaveAdd = New System.Windows.Forms.MenuItem
        Me.mnuCancel = New System.Windows.Forms.MenuItem
        Me.mnuHelpSec = New System.Windows.Forms.MenuItem
        Me.mnuHelp = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.mnuCredit = New System.Windows.Forms.MenuItem
        Me.mnuAbout = New System.Windows.Forms.MenuItem
        Me.lblTitle = New System.Windows.Forms.Label
        Me.tabCookbook = New System.Windows.Forms.TabControl
        Me.tabName = New System.Windows.Forms.TabPage
        Me.lblTip1 = New System.Windows.Forms.Label
        Me.txtName = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.tabDescription = New System.Windows.Forms.TabPage
        Me.lblTip2 = New System.Windows.Forms.Label
        Me.txtDescription = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.btnSave = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        '
        'lblKeyboard
        '
        Me.lblKeyboard.Enabled = False
        Me.lblKeyboard.Location = New System.Drawing.Point(0, 187)
        Me.lblKeyboard.Size = New System.Drawing.Size(240, 80)
        Me.lblKeyboard.Text = "Keyboard"
        Me.lblKeyboard.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblKeyboard.Visible = False
        '
        'mnuNewCookbook
        '
        Me.mnuNewCookbook.MenuItems.Add(Me.mnuNew)
        Me.mnuNewCookbook.MenuItems.Add(Me.mnuSaveSec)
        Me.mnuNewCookbook.MenuItems.Add(Me.mnuCancel)
        Me.mnuNewCookbook.MenuItems.Add(Me.mnuHelpSec)
        '
        'mnuNew
        '
        Me.mnuNew.Text = "New"
        '
        'mnuSaveSec
        '
        Me.mnuSaveSec.MenuItems.Add(Me.mnuSave)
        Me.mnuSaveSec.MenuItems.Add(Me.mnuSaveAdd)
        Me.mnuSaveSec.Text = "Save"
        '
        'mnuSave
        '
        Me.mnuSave.Text = "Save"
        '
        'mnuSaveAdd
        '
        Me.mnuSaveAdd.Text = "Save && Add"
        '
        'mnuCancel
        '
        Me.mnuCancel.Text = "Cancel"
        '
        'mnuHelpSec
        '
        Me.mnuHelpSec.MenuItems.Add(Me.mnuHelp)
        Me.mnuHelpSec.MenuItems.Add(Me.MenuItem5)
        Me.mnuHelpSec.MenuItems.Add(Me.mnuCredit)
        Me.mnuHelpSec.MenuItems.Add(Me.mnuAbout)
        Me.mnuHelpSec.Text = "Help"
        '
        'mnuHelp
        '
        Me.mnuHelp.Text = "Help"
        '
        'MenuItem5
        '
        Me.MenuItem5.Text = "-"
        '
        'mnuCredit
        '
        Me.mnuCredit.Text = "Credits"
        '
        'mnuAbout
        '
        Me.mnuAbout.Text = "About PocketChef"
        '
        'lblTitle
        '
        Me.lblTitle.Location = New System.Drawing.Point(8, 8)
        Me.lblTitle.Size = New System.Drawing.Size(208, 16)
        Me.lblTitle.Text = "Add a Cookbook"
        '
        'tabCookbook
        '
        Me.tabCookbook.Controls.Add(Me.tabName)
        Me.tabCookbook.Controls.Add(Me.tabDescription)
        Me.tabCookbook.SelectedIndex = 0
        Me.tabCookbook.Size = New System.Drawing.Size(240, 190)
        '
        'tabName
        '
        Me.tabName.Controls.Add(Me.lblTip1)
        Me.tabName.Controls.Add(Me.txtName)
        Me.tabName.Controls.Add(Me.Label1)
        Me.tabName.Location = New System.Drawing.Point(4, 4)
        Me.tabName.Size = New System.Drawing.Size(232, 164)
        Me.tabName.Text = "Name"
        '
        'lblTip1
        '
        Me.lblTip1.Location = New System.Drawing.Point(8, 56)
        Me.lblTip1.Size = New System.Drawing.Size(216, 32)
        Me.lblTip1.Text = "(Required.  i.e. American Cruisine, Homemade, Dessert)"
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(8, 32)
        Me.txtName.Size = New System.Drawing.Size(216, 22)
        Me.txtName.Text = ""
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Underline)
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Size = New System.Drawing.Size(208, 16)
        Me.Label1.Text = "Add a Cookbook"
        '
        'tabDescription
        '
        Me.tabDescription.Controls.Add(Me.lblTip2)
        Me.tabDescription.Controls.Add(Me.txtDescription)
        Me.tabDescription.Controls.Add(Me.Label2)
        Me.tabDescription.Location = New System.Drawing.Point(4, 4)
        Me.tabDescription.Size = New System.Drawing.Size(232, 164)
        Me.tabDescription.Text = "Description"
        '
        'lblTip2
        '
        Me.lblTip2.Location = New System.Drawing.Point(8, 136)
        Me.lblTip2.Size = New System.Drawing.Size(216, 16)
        Me.lblTip2.Text = "(Optional)"
        '
        'txtDescription
        '
        Me.txtDescription.AcceptsReturn = True
        Me.txtDescription.Location = New System.Drawing.Point(8, 32)
        Me.txtDescription.Multiline = True
        Me.txtDescription.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtDescription.Size = New System.Drawing.Size(216, 104)
        Me.txtDescription.Text = ""
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Underline)
        Me.Label2.Location = New System.Drawing.Point(8, 8)
        Me.Label2.Size = New System.Drawing.Size(208, 16)
        Me.Label2.Text = "Add a Cookbook"
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(24, 200)
        Me.btnSave.Size = New System.Drawing.Size(88, 24)
        Me.btnSave.Text = "Save"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(128, 200)
        Me.btnCancel.Size = New System.Drawing.Size(88, 24)
        Me.btnCancel.Text = "Cancel"
        '
        'frmNewCookbook
        '
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.tabCookbook)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.lblKeyboard)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Menu = Me.mnuNewCookbook
        Me.Text = "PocketChef"

    End Sub

End Class
