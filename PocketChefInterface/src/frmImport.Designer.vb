Partial Public Class frmImport
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Friend WithEvents mnuBack As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRead As System.Windows.Forms.MenuItem
    Friend WithEvents tbcImports As System.Windows.Forms.TabControl
    Friend WithEvents tbpByName As System.Windows.Forms.TabPage
    Friend WithEvents ByUrl As System.Windows.Forms.TabPage
    Friend WithEvents pnlSearchResult As System.Windows.Forms.Panel
    Friend WithEvents lvRecipes As System.Windows.Forms.ListView
    Friend WithEvents btnRead As System.Windows.Forms.Button
    Friend WithEvents btnSearchByName As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents lblUrl As System.Windows.Forms.Label
    Friend WithEvents txtUrl As System.Windows.Forms.TextBox
    Friend WithEvents btnSearchByUrl As System.Windows.Forms.Button
    Friend WithEvents lblPages As System.Windows.Forms.Label
    Friend WithEvents lblPageNum As System.Windows.Forms.Label
    Friend WithEvents RecipeName As System.Windows.Forms.ColumnHeader
    Friend WithEvents RecipeAuthor As System.Windows.Forms.ColumnHeader
    Friend WithEvents RecipeLevel As System.Windows.Forms.ColumnHeader
    Friend WithEvents Url As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnPrev As System.Windows.Forms.Button
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents lblTotal As System.Windows.Forms.Label
    Friend WithEvents cmbPageNum As System.Windows.Forms.ComboBox
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelp1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCredits As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAbout As System.Windows.Forms.MenuItem
    Friend WithEvents mnuImportRecipe As System.Windows.Forms.MainMenu
    Friend WithEvents Label3 As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.mnuImportRecipe = New System.Windows.Forms.MainMenu
        Me.mnuRead = New System.Windows.Forms.MenuItem
        Me.mnuBack = New System.Windows.Forms.MenuItem
        Me.mnuHelp = New System.Windows.Forms.MenuItem
        Me.mnuHelp1 = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.mnuCredits = New System.Windows.Forms.MenuItem
        Me.mnuAbout = New System.Windows.Forms.MenuItem
        Me.tbcImports = New System.Windows.Forms.TabControl
        Me.tbpByName = New System.Windows.Forms.TabPage
        Me.pnlSearchResult = New System.Windows.Forms.Panel
        Me.cmbPageNum = New System.Windows.Forms.ComboBox
        Me.lblTotal = New System.Windows.Forms.Label
        Me.btnNext = New System.Windows.Forms.Button
        Me.btnPrev = New System.Windows.Forms.Button
        Me.lblPageNum = New System.Windows.Forms.Label
        Me.lblPages = New System.Windows.Forms.Label
        Me.lvRecipes = New System.Windows.Forms.ListView
        Me.RecipeName = New System.Windows.Forms.ColumnHeader
        Me.RecipeAuthor = New System.Windows.Forms.ColumnHeader
        Me.RecipeLevel = New System.Windows.Forms.ColumnHeader
        Me.Url = New System.Windows.Forms.ColumnHeader
        Me.btnRead = New System.Windows.Forms.Button
        Me.btnSearchByName = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtName = New System.Windows.Forms.TextBox
        Me.lblName = New System.Windows.Forms.Label
        Me.ByUrl = New System.Windows.Forms.TabPage
        Me.btnSearchByUrl = New System.Windows.Forms.Button
        Me.txtUrl = New System.Windows.Forms.TextBox
        Me.lblUrl = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        '
        'mnuImportRecipe
        '
        Me.mnuImportRecipe.MenuItems.Add(Me.mnuRead)
        Me.mnuImportRecipe.MenuItems.Add(Me.mnuBack)
        Me.mnuImportRecipe.MenuItems.Add(Me.mnuHelp)
        '
        'mnuRead
        '
        Me.mnuRead.Text = "Read"
        '
        'mnuBack
        '
        Me.mnuBack.Text = "Back"
        '
        'mnuHelp
        '
        Me.mnuHelp.MenuItems.Add(Me.mnuHelp1)
        Me.mnuHelp.MenuItems.Add(Me.MenuItem2)
        Me.mnuHelp.MenuItems.Add(Me.mnuCredits)
        Me.mnuHelp.MenuItems.Add(Me.mnuAbout)
        Me.mnuHelp.Text = "Help"
        '
        'mnuHelp1
        '
        Me.mnuHelp1.Text = "Help"
        '
        'MenuItem2
        '
        Me.MenuItem2.Text = "-"
        '
        'mnuCredits
        '
        Me.mnuCredits.Text = "Credits"
        '
        'mnuAbout
        '
        Me.mnuAbout.Text = "About PocketChef"
        '
        'tbcImports
        '
        Me.tbcImports.Controls.Add(Me.tbpByName)
        Me.tbcImports.Controls.Add(Me.ByUrl)
        Me.tbcImports.SelectedIndex = 0
        Me.tbcImports.Size = New System.Drawing.Size(240, 272)
        '
        'tbpByName
        '
        Me.tbpByName.Controls.Add(Me.pnlSearchResult)
        Me.tbpByName.Controls.Add(Me.btnRead)
        Me.tbpByName.Controls.Add(Me.btnSearchByName)
        Me.tbpByName.Controls.Add(Me.Label1)
        Me.tbpByName.Controls.Add(Me.txtName)
        Me.tbpByName.Controls.Add(Me.lblName)
        Me.tbpByName.Location = New System.Drawing.Point(4, 4)
        Me.tbpByName.Size = New System.Drawing.Size(232, 246)
        Me.tbpByName.Text = "By Name"
        '
        'pnlSearchResult
        '
        Me.pnlSearchResult.Controls.Add(Me.cmbPageNum)
        Me.pnlSearchResult.Controls.Add(Me.lblTotal)
        Me.pnlSearchResult.Controls.Add(Me.btnNext)
        Me.pnlSearchResult.Controls.Add(Me.btnPrev)
        Me.pnlSearchResult.Controls.Add(Me.lblPageNum)
        Me.pnlSearchResult.Controls.Add(Me.lblPages)
        Me.pnlSearchResult.Controls.Add(Me.lvRecipes)
        Me.pnlSearchResult.Location = New System.Drawing.Point(0, 56)
        Me.pnlSearchResult.Size = New System.Drawing.Size(240, 152)
        '
        'cmbPageNum
        '
        Me.cmbPageNum.Location = New System.Drawing.Point(88, 128)
        Me.cmbPageNum.Size = New System.Drawing.Size(40, 22)
        '
        'lblTotal
        '
        Me.lblTotal.Location = New System.Drawing.Point(152, 128)
        Me.lblTotal.Size = New System.Drawing.Size(32, 20)
        Me.lblTotal.Text = "0"
        '
        'btnNext
        '
        Me.btnNext.Location = New System.Drawing.Point(192, 128)
        Me.btnNext.Size = New System.Drawing.Size(32, 20)
        Me.btnNext.Text = ">>"
        '
        'btnPrev
        '
        Me.btnPrev.Location = New System.Drawing.Point(8, 128)
        Me.btnPrev.Size = New System.Drawing.Size(32, 20)
        Me.btnPrev.Text = "<<"
        '
        'lblPageNum
        '
        Me.lblPageNum.Location = New System.Drawing.Point(130, 128)
        Me.lblPageNum.Size = New System.Drawing.Size(16, 20)
        Me.lblPageNum.Text = "of"
        Me.lblPageNum.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblPages
        '
        Me.lblPages.Location = New System.Drawing.Point(56, 128)
        Me.lblPages.Size = New System.Drawing.Size(32, 20)
        Me.lblPages.Text = "Page"
        '
        'lvRecipes
        '
        Me.lvRecipes.Columns.Add(Me.RecipeName)
        Me.lvRecipes.Columns.Add(Me.RecipeAuthor)
        Me.lvRecipes.Columns.Add(Me.RecipeLevel)
        Me.lvRecipes.Columns.Add(Me.Url)
        Me.lvRecipes.FullRowSelect = True
        Me.lvRecipes.Location = New System.Drawing.Point(8, 0)
        Me.lvRecipes.Size = New System.Drawing.Size(224, 120)
        Me.lvRecipes.View = System.Windows.Forms.View.Details
        '
        'RecipeName
        '
        Me.RecipeName.Text = "Title"
        Me.RecipeName.Width = 100
        '
        'RecipeAuthor
        '
        Me.RecipeAuthor.Text = "Author"
        Me.RecipeAuthor.Width = 60
        '
        'RecipeLevel
        '
        Me.RecipeLevel.Text = "Level"
        Me.RecipeLevel.Width = 60
        '
        'Url
        '
        Me.Url.Text = "RecipeFilePath"
        Me.Url.Width = 0
        '
        'btnRead
        '
        Me.btnRead.Location = New System.Drawing.Point(52, 216)
        Me.btnRead.Size = New System.Drawing.Size(128, 20)
        Me.btnRead.Text = "Read Recipe"
        '
        'btnSearchByName
        '
        Me.btnSearchByName.Location = New System.Drawing.Point(172, 32)
        Me.btnSearchByName.Size = New System.Drawing.Size(56, 20)
        Me.btnSearchByName.Text = "Search"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Underline)
        Me.Label1.Location = New System.Drawing.Point(4, 8)
        Me.Label1.Size = New System.Drawing.Size(224, 20)
        Me.Label1.Text = "Recipes on FoodTV.com"
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(48, 32)
        Me.txtName.Size = New System.Drawing.Size(120, 22)
        Me.txtName.Text = ""
        '
        'lblName
        '
        Me.lblName.Location = New System.Drawing.Point(4, 32)
        Me.lblName.Size = New System.Drawing.Size(48, 20)
        Me.lblName.Text = "Name: "
        '
        'ByUrl
        '
        Me.ByUrl.Controls.Add(Me.btnSearchByUrl)
        Me.ByUrl.Controls.Add(Me.txtUrl)
        Me.ByUrl.Controls.Add(Me.lblUrl)
        Me.ByUrl.Controls.Add(Me.Label3)
        Me.ByUrl.Location = New System.Drawing.Point(4, 4)
        Me.ByUrl.Size = New System.Drawing.Size(232, 246)
        Me.ByUrl.Text = "By Url"
        '
        'btnSearchByUrl
        '
        Me.btnSearchByUrl.Location = New System.Drawing.Point(72, 144)
        Me.btnSearchByUrl.Text = "Search"
        '
        'txtUrl
        '
        Me.txtUrl.Location = New System.Drawing.Point(8, 56)
        Me.txtUrl.Multiline = True
        Me.txtUrl.Size = New System.Drawing.Size(216, 80)
        Me.txtUrl.Text = ""
        '
        'lblUrl
        '
        Me.lblUrl.Location = New System.Drawing.Point(8, 32)
        Me.lblUrl.Size = New System.Drawing.Size(184, 20)
        Me.lblUrl.Text = "Enter recipe exact url:"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Underline)
        Me.Label3.Location = New System.Drawing.Point(4, 8)
        Me.Label3.Size = New System.Drawing.Size(224, 20)
        Me.Label3.Text = "Recipes on FoodTV.com"
        '
        'frmImport
        '
        Me.Controls.Add(Me.tbcImports)
        Me.Menu = Me.mnuImportRecipe
        Me.Text = "PocketChef"

    End Sub

#End Region

End Class
