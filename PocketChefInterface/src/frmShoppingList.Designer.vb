Partial Class frmShoppingList
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents mnuShoppingList As System.Windows.Forms.MainMenu
    Friend WithEvents lblIngTitle As System.Windows.Forms.Label
    Friend WithEvents mnuBack As System.Windows.Forms.MenuItem
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents colIngredients As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvIngredients As System.Windows.Forms.ListView
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmShoppingList))
        Me.mnuShoppingList = New System.Windows.Forms.MainMenu()
        Me.mnuBack = New System.Windows.Forms.MenuItem()
        Me.lblIngTitle = New System.Windows.Forms.Label()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.lvIngredients = New System.Windows.Forms.ListView()
        Me.colIngredients = New System.Windows.Forms.ColumnHeader()
        '
        'mnuShoppingList
        '
        Me.mnuShoppingList.MenuItems.Add(Me.mnuBack)
        '
        'mnuBack
        '
        Me.mnuBack.Text = "Back"
        '
        'lblIngTitle
        '
        Me.lblIngTitle.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Italic)
        Me.lblIngTitle.Location = New System.Drawing.Point(8, 32)
        Me.lblIngTitle.Size = New System.Drawing.Size(224, 16)
        Me.lblIngTitle.Text = "<Recipe>"
        '
        'lblTitle
        '
        Me.lblTitle.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Underline)
        Me.lblTitle.Location = New System.Drawing.Point(8, 8)
        Me.lblTitle.Size = New System.Drawing.Size(224, 16)
        Me.lblTitle.Text = "Shopping List"
        '
        'lvIngredients
        '
        Me.lvIngredients.CheckBoxes = True
        Me.lvIngredients.Columns.Add(Me.colIngredients)
        Me.lvIngredients.FullRowSelect = True
        Me.lvIngredients.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvIngredients.Location = New System.Drawing.Point(8, 56)
        Me.lvIngredients.Size = New System.Drawing.Size(224, 200)
        Me.lvIngredients.View = System.Windows.Forms.View.Details
        '
        'colIngredients
        '
        Me.colIngredients.Text = "Ingredients"
        Me.colIngredients.Width = 224
        '
        'frmShoppingList
        '
        Me.Controls.Add(Me.lvIngredients)
        Me.Controls.Add(Me.lblIngTitle)
        Me.Controls.Add(Me.lblTitle)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Menu = Me.mnuShoppingList
        Me.Text = "PocketChef"

    End Sub

End Class
