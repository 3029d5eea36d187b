' Shows the recipes of one selected cookbook in a list view and sends menu and button actions on
' the selected recipe to child dialogs. Recipe rows live in the shared frmMain.Recipes table.
' LoadRecipes fills that table from the data layer once per LoadFlag reset, then sorts and filters
' its default view by cookbook and rebuilds the list. The caller must set SelectedCookbook before
' the form loads, because Load and every reload read it. Each row keeps the recipe ID in a
' zero-width fourth column, which the modify, delete, view and shopping-list handlers read from
' the first selected item.
Option Strict On
Option Explicit On

Imports CookBookLibs

Public Class frmListRecipes

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        lvRecipes.Columns.Add(frmMain.Recipes.Columns("RecipeName").Caption, 100, HorizontalAlignment.Left)
        lvRecipes.Columns.Add(frmMain.Recipes.Columns("RecipeAuthor").Caption, 80, HorizontalAlignment.Left)
        lvRecipes.Columns.Add(frmMain.Recipes.Columns("RecipeLevel").Caption, 44, HorizontalAlignment.Left)
        ' Zero width hides the ID column while keeping the ID as sub-item 3 of each row, where the
        ' selection handlers read it.
        lvRecipes.Columns.Add(frmMain.Recipes.Columns("RecipeID").Caption, 0, HorizontalAlignment.Left)

        ' Sort direction for each visible column, indexed by ListView column index. Each starts at
        ' ASC to match the ascending initial load, so the first click on a column sorts it
        ' descending.
        mColumnSortOrder(0) = "ASC"
        mColumnSortOrder(1) = "ASC"
        mColumnSortOrder(2) = "ASC"
    End Sub

#Region " Private Class-level Variables "
    Private mRecipe As DataType.Recipe
    Private mSelectedCB As Datatype.CookBook
    ''' <summary>
    ''' Shared across all instances: once any instance has loaded recipes, later instances reuse
    ''' frmMain.Recipes without selecting again until code sets LoadFlag back to False.
    ''' </summary>
    Private Shared mLoadFlag As Boolean
    Private mColumnSortOrder(3) As String

#End Region

#Region " Internal Properties "
    ''' <summary>
    ''' Must be assigned before the form is shown; Load reads its name and LoadRecipes filters on
    ''' its CookbookID.
    ''' </summary>
    Friend Property SelectedCookbook() As Datatype.CookBook
        Get
            Return (Me.mSelectedCB)
        End Get
        Set(ByVal Value As Datatype.CookBook)
            Me.mSelectedCB = Value
        End Set
    End Property

    Friend Shared Property LoadFlag() As Boolean
        Get
            Return (mLoadFlag)
        End Get
        Set(ByVal Value As Boolean)
            mLoadFlag = Value
        End Set
    End Property

#End Region

#Region "Private Methods"
    ''' <summary>
    ''' pSortColumn may list several columns, and pOrder is appended after the whole list. For
    ''' "RecipeName, RecipeAuthor, RecipeLevel" with "ASC" the sort string becomes "RecipeName,
    ''' RecipeAuthor, RecipeLevel ASC", and the first two columns take DataView's default ascending
    ''' order.
    ''' </summary>
    Private Sub LoadRecipes(ByVal pSortColumn As String, ByVal pOrder As String)
        If LoadFlag = False Then
            ' Fills the shared table for the selected cookbook; skipped on later calls while
            ' LoadFlag stays True.
            DataType.Recipe.Select(Me.mSelectedCB, frmMain.Recipes)
            LoadFlag = True
        End If

        Dim dv As DataView = frmMain.Recipes.DefaultView
        dv.Sort = pSortColumn & " " & pOrder
        ' Sort and filter are set on the table's DefaultView each call, so only rows whose
        ' CookbookID equals the current cookbook's remain, e.g. "CookbookID = 7".
        dv.RowFilter = "CookbookID = " & mSelectedCB.CookbookID

        ' The list is hidden while it is cleared and refilled, and items are added in the view's
        ' sorted, filtered order.
        lvRecipes.Visible = False
        lvRecipes.Items.Clear()
        Dim i As Integer = 0
        For i = 0 To dv.Count - 1
            Dim li As New ListViewItem
            li.Text = dv.Item(i)("RecipeName").ToString
            li.SubItems.Add(dv.Item(i)("RecipeAuthor").ToString)
            li.SubItems.Add(dv.Item(i)("RecipeLevel").ToString)
            li.SubItems.Add(dv.Item(i)("RecipeID").ToString)
            lvRecipes.Items.Add(li)
        Next
        lvRecipes.Visible = True
        ' Under Mono the column headers are lost when items are added while the list is hidden, and
        ' the columns can't be clicked to sort; setting the header style again brings them back.
        lvRecipes.HeaderStyle = ColumnHeaderStyle.None
        lvRecipes.HeaderStyle = ColumnHeaderStyle.Clickable
    End Sub

    Private Sub frmListRecipes_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadRecipes("RecipeName, RecipeAuthor, RecipeLevel", "ASC")
        lblCookbook.Text = Me.mSelectedCB.CookbookName
    End Sub
#End Region

    Private Sub mnuBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBack.Click, btnBack.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub lvRecipes_ColumnClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lvRecipes.ColumnClick
        ' Flips the stored direction for the clicked column: ASC becomes DESC and DESC becomes
        ' ASC; any other value raises an exception.
        If mColumnSortOrder(e.Column) = "ASC" Then
            mColumnSortOrder(e.Column) = "DESC"
        ElseIf mColumnSortOrder(e.Column) = "DESC" Then
            mColumnSortOrder(e.Column) = "ASC"
        Else
            Throw New Exception("Invalid Column Sort Order")
        End If

        ' The sort column is picked by matching header text, which comes from the table's column
        ' captions. A header that is not exactly Name, Author or Level toggles its direction but
        ' causes no reload.
        If lvRecipes.Columns(e.Column).Text = "Name" Then
            LoadRecipes("RecipeName", mColumnSortOrder(e.Column))
        ElseIf lvRecipes.Columns(e.Column).Text = "Author" Then
            LoadRecipes("RecipeAuthor", mColumnSortOrder(e.Column))
        ElseIf lvRecipes.Columns(e.Column).Text = "Level" Then
            LoadRecipes("RecipeLevel", mColumnSortOrder(e.Column))
        End If
    End Sub

    Friend Sub mnuNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuNew.Click
        Dim mfrmNewRecipe As New frmNewRecipe
        mfrmNewRecipe.Cookbook = Me.mSelectedCB
        Try
            ' The title is blanked while the dialog is open and set to PocketChef after it closes;
            ' an exception skips the reset, shows the message and closes this form.
            Me.Text = ""
            If mfrmNewRecipe.ShowDialog = DialogResult.OK Then
                LoadRecipes("RecipeName, RecipeAuthor, RecipeLevel", "ASC")
            End If
            Me.Text = "PocketChef"
        Catch ex As Exception
            MsgBox(ex.Message & vbCr & vbLf & "Application Terminated")
            Me.Close()
        End Try
        ' Runs on both the normal and the exception path, since the Catch does not rethrow.
        mfrmNewRecipe.Dispose()

    End Sub

    Friend Sub mnuModify_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuModify.Click
        Dim mfrmUpdateRecipe As New frmUpdateRecipe
        ' Only the first selected item is used. With no selection the user is prompted and no
        ' dialog opens, though the created form is still disposed.
        If Me.lvRecipes.SelectedIndices.Count > 0 Then
            mfrmUpdateRecipe.SelectedID = Me.lvRecipes.Items(Me.lvRecipes.SelectedIndices.Item(0)).SubItems(3).Text
            Try
                Me.Text = ""
                If mfrmUpdateRecipe.ShowDialog = DialogResult.OK Then
                    LoadRecipes("RecipeName, RecipeAuthor, RecipeLevel", "ASC")
                End If
                Me.Text = "PocketChef"
            Catch ex As Exception
                MsgBox(ex.Message & vbCr & vbLf & "Application Terminated")
                Me.Close()
            End Try
        Else
            MsgBox("Please select a recipe")
        End If
        mfrmUpdateRecipe.Dispose()
    End Sub

    Friend Sub mnuDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDelete.Click
        If Me.lvRecipes.SelectedIndices.Count > 0 Then
            Dim selectedID As String = Me.lvRecipes.Items(Me.lvRecipes.SelectedIndices.Item(0)).SubItems(3).Text
            Try
                ' The row is deleted only after a Yes answer. The ID text looks up the row in
                ' frmMain.Recipes, which is wrapped in a Recipe and passed with the table to
                ' Recipe.Delete before the list is rebuilt.
                If MsgBox("Are you sure ?", MsgBoxStyle.YesNo, "Delete Cookbook") = MsgBoxResult.Yes Then
                    mRecipe = New Datatype.Recipe(frmMain.Recipes.Item(selectedID))
                    DataType.Recipe.Delete(mRecipe, frmMain.Recipes)
                    LoadRecipes("RecipeName, RecipeAuthor, RecipeLevel", "ASC")
                End If
            Catch ex As Exception
                MsgBox(ex.Message & vbCr & vbLf & "Application Terminated")
                Me.Close()
            End Try
        Else
            MsgBox("Please select a recipe")
        End If
    End Sub

    Private Sub mnuShoppingList_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuShoppingList.Click
        Dim mfrmShoppingList As New frmShoppingList
        If Me.lvRecipes.SelectedIndices.Count > 0 Then
            mfrmShoppingList.SelectedID = Me.lvRecipes.Items(Me.lvRecipes.SelectedIndices.Item(0)).SubItems(3).Text
            Try
                ' The dialog result triggers no action, so the list is not reloaded from here.
                If mfrmShoppingList.ShowDialog = DialogResult.OK Then
                End If
            Catch ex As Exception
                MsgBox(ex.Message & vbCr & vbLf & "Application Terminated")
                Me.Close()
            End Try
        Else
            MsgBox("Please select a recipe")
        End If
        mfrmShoppingList.Dispose()
    End Sub

    Private Sub mnuCredits_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCredit.Click
        Dim mfrmCredits As New frmCredit
        ' Shown modeless, so the handler returns at once and does not dispose the form.
        mfrmCredits.Show()
    End Sub

    Private Sub btnView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnView.Click, mnuReadRecipe.Click
        Dim mfrmViewRecipe As New frmViewRecipe
        mfrmViewRecipe.SelectedCB = mSelectedCB
        If Me.lvRecipes.SelectedIndices.Count > 0 Then
            mfrmViewRecipe.SelectedID = Me.lvRecipes.Items(Me.lvRecipes.SelectedIndices.Item(0)).SubItems(3).Text
            Try
                Me.Text = ""
                ' Only a Yes result reloads the list, and then it is sorted by recipe name alone
                ' rather than by the three-column default.
                If mfrmViewRecipe.ShowDialog = DialogResult.Yes Then
                    LoadRecipes("RecipeName", "ASC")
                End If
                Me.Text = "PocketChef"
            Catch ex As Exception
                MsgBox(ex.Message & vbCr & vbLf & "Application Terminated")
                Me.Close()
            End Try
        Else
            MsgBox("Please select a recipe")
        End If
        mfrmViewRecipe.Dispose()

    End Sub

    Private Sub mnuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAbout.Click
        Dim mfrmAbout As New frmAbout
        ' Shown modeless, like the credits form, and not disposed here.
        mfrmAbout.Show()
    End Sub

    Private Sub mnuHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelp.Click
        ' Passes the help page path as the command line of the program named first, through
        ' Utils.PocketChefHelp.CreateProcess with zero handles and flags; the call's return value
        ' is ignored.
        Dim startupInfo(128) As Byte
        Dim helpInfo As New Utils.PocketChefHelp
        ' startupInfo(128) holds 129 bytes.
        Call Utils.PocketChefHelp.CreateProcess("peghelp.exe", "\Program Files\PocketChef\Help\PocketChefHelp.htm", IntPtr.Zero, IntPtr.Zero, 0, 0, IntPtr.Zero, IntPtr.Zero, startupInfo, helpInfo)
    End Sub

    ''' <summary>
    ''' Hands the selected cookbook to the import dialog and rebuilds the list with the default
    ''' three-column sort when it returns OK; a failure shows the message and closes this form, as
    ''' in the other dialog handlers.
    ''' </summary>
    Private Sub mnuImportsFoodtv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuImportsFoodtv.Click
        Dim mfrmImport As New frmImport
        mfrmImport.Cookbook = Me.mSelectedCB
        Try
            Me.Text = ""
            If mfrmImport.ShowDialog = DialogResult.OK Then
                LoadRecipes("RecipeName, RecipeAuthor, RecipeLevel", "ASC")
            End If
            Me.Text = "PocketChef"
        Catch ex As Exception
            MsgBox(ex.Message & vbCr & vbLf & "Application Terminated")
            Me.Close()
        End Try
        mfrmImport.Dispose()

    End Sub
End Class
