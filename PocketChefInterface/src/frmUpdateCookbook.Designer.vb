Partial Class frmUpdateCookbook
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    'Form overrides dispose to clean up the component list.
    Overloads Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents mnuCancel As System.Windows.Forms.MenuItem
    Friend WithEvents lblTitle1 As System.Windows.Forms.Label
    Friend WithEvents lblTitle2 As System.Windows.Forms.Label
    Friend WithEvents mnuUpdateCookbook As System.Windows.Forms.MainMenu
    Friend WithEvents mnuSave As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelpSec As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCredit As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAbout As System.Windows.Forms.MenuItem
    Friend WithEvents tabCookbook As System.Windows.Forms.TabControl
    Friend WithEvents tabName As System.Windows.Forms.TabPage
    Friend WithEvents lblTip1 As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents tabDescription As System.Windows.Forms.TabPage
    Friend WithEvents lblTip2 As System.Windows.Forms.Label
    Friend WithEvents txtDescription As System.Windows.Forms.TextBox
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents lblKeyboard As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmUpdateCookbook))
        Me.tabCookbook = New System.Windows.Forms.TabControl()
        Me.tabName = New System.Windows.Forms.TabPage()
        Me.lblTip1 = New System.Windows.Forms.Label()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.lblTitle1 = New System.Windows.Forms.Label()
        Me.tabDescription = New System.Windows.Forms.TabPage()
        Me.lblTip2 = New System.Windows.Forms.Label()
        Me.txtDescription = New System.Windows.Forms.TextBox()
        Me.lblTitle2 = New System.Windows.Forms.Label()
        Me.mnuCancel = New System.Windows.Forms.MenuItem()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.lblKeyboard = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.mnuSave = New System.Windows.Forms.MenuItem()
        Me.mnuUpdateCookbook = New System.Windows.Forms.MainMenu()
        Me.mnuHelpSec = New System.Windows.Forms.MenuItem()
        Me.mnuHelp = New System.Windows.Forms.MenuItem()
        Me.MenuItem3 = New System.Windows.Forms.MenuItem()
        Me.mnuCredit = New System.Windows.Forms.MenuItem()
        Me.mnuAbout = New System.Windows.Forms.MenuItem()
        Me.tabCookbook.Controls.Add(Me.tabName)
        Me.tabCookbook.Controls.Add(Me.tabDescription)
        Me.tabCookbook.SelectedIndex = 0
        Me.tabCookbook.Size = New System.Drawing.Size(240, 190)
        Me.tabName.Controls.Add(Me.lblTip1)
        Me.tabName.Controls.Add(Me.txtName)
        Me.tabName.Controls.Add(Me.lblTitle1)
        Me.tabName.Location = New System.Drawing.Point(4, 4)
        Me.tabName.Size = New System.Drawing.Size(232, 164)
        Me.tabName.Text = "Name"
        Me.lblTip1.Location = New System.Drawing.Point(8, 56)
        Me.lblTip1.Size = New System.Drawing.Size(216, 32)
        Me.lblTip1.Text = "(Required.  i.e. American Cruisine, Homemade, Dessert)"
        Me.txtName.Location = New System.Drawing.Point(8, 32)
        Me.txtName.Size = New System.Drawing.Size(216, 22)
        Me.txtName.Text = ""
        Me.lblTitle1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Underline)
        Me.lblTitle1.Location = New System.Drawing.Point(8, 8)
        Me.lblTitle1.Size = New System.Drawing.Size(208, 16)
        Me.lblTitle1.Text = "Edit a Cookbook"
        Me.tabDescription.Controls.Add(Me.lblTip2)
        Me.tabDescription.Controls.Add(Me.txtDescription)
        Me.tabDescription.Controls.Add(Me.lblTitle2)
        Me.tabDescription.Location = New System.Drawing.Point(4, 4)
        Me.tabDescription.Size = New System.Drawing.Size(232, 164)
        Me.tabDescription.Text = "Description"
        Me.lblTip2.Location = New System.Drawing.Point(8, 136)
        Me.lblTip2.Size = New System.Drawing.Size(216, 16)
        Me.lblTip2.Text = "(Optional)"
        Me.txtDescription.AcceptsReturn = True
        Me.txtDescription.Location = New System.Drawing.Point(8, 32)
        Me.txtDescription.Multiline = True
        Me.txtDescription.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtDescription.Size = New System.Drawing.Size(216, 104)
        Me.txtDescription.Text = ""
        Me.lblTitle2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Underline)
        Me.lblTitle2.Location = New System.Drawing.Point(8, 8)
        Me.lblTitle2.Size = New System.Drawing.Size(208, 16)
        Me.lblTitle2.Text = "Edit a Cookbook"
        Me.mnuCancel.Text = "Cancel"
        Me.btnSave.Location = New System.Drawing.Point(24, 200)
        Me.btnSave.Size = New System.Drawing.Size(88, 24)
        Me.btnSave.Text = "Save"
        Me.lblKeyboard.Enabled = False
        Me.lblKeyboard.Location = New System.Drawing.Point(0, 196)
        Me.lblKeyboard.Size = New System.Drawing.Size(240, 80)
        Me.lblKeyboard.Text = "Keyboard"
        Me.lblKeyboard.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblKeyboard.Visible = False
        Me.btnCancel.Location = New System.Drawing.Point(128, 200)
        Me.btnCancel.Size = New System.Drawing.Size(88, 24)
        Me.btnCancel.Text = "Cancel"
        Me.mnuSave.Text = "Save"
        Me.mnuUpdateCookbook.MenuItems.Add(Me.mnuSave)
        Me.mnuUpdateCookbook.MenuItems.Add(Me.mnuCancel)
        Me.mnuUpdateCookbook.MenuItems.Add(Me.mnuHelpSec)
        Me.mnuHelpSec.MenuItems.Add(Me.mnuHelp)
        Me.mnuHelpSec.MenuItems.Add(Me.MenuItem3)
        Me.mnuHelpSec.MenuItems.Add(Me.mnuCredit)
        Me.mnuHelpSec.MenuItems.Add(Me.mnuAbout)
        Me.mnuHelpSec.Text = "Help"
        Me.mnuHelp.Text = "Help"
        Me.MenuItem3.Text = "-"
        Me.mnuCredit.Text = "Credits"
        Me.mnuAbout.Text = "About PocketChef"
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.tabCookbook)
        Me.Controls.Add(Me.lblKeyboard)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Menu = Me.mnuUpdateCookbook
        Me.Text = "PocketChef"

    End Sub

#End Region

End Class
