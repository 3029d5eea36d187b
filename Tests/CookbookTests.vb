''' <summary>
''' Runs the cookbook windows end to end. Each test points the config at a fresh temporary data
''' folder, opens the main window and drives the New, Save and Add, Modify and Delete menus. The
''' dialogs those menus open are answered through WhenShown and Answer actions, which are queued
''' before the click. Results are checked in three places: the folders under Recipes, the
''' Cookbooks.xml store, and the main window's combo box together with the shared Cookbooks table.
''' </summary>
Public Class CookbookTests

    <Fact>
    Public Sub NewCookbookIsStoredWithARecipeFolderAndListed()
        Dim root As String = UseNewDataFolder()
        Dim main As frmMain = ShowMain()

        NewCookbook(main, "Family Soups", "Warm bowls")

        ' The folder name is the cookbook name with its space turned into an underscore, so
        ' "Family Soups" gives Family_Soups.
        Assert.True(Directory.Exists(root & "/Recipes/Family_Soups"))
        Assert.Contains("<Name>Family Soups</Name>", File.ReadAllText(root & "/Cookbooks/Cookbooks.xml"))
        ' After the save, the main window's combo box selects the new cookbook.
        Assert.Equal("Family Soups", DirectCast(main.cmbCookbooks.SelectedItem, DataRowView)("CookbookName"))
        main.Close()
    End Sub

    <Fact>
    Public Sub SaveAndAddStoresEachCookbookAndKeepsTheWindowOpen()
        Dim root As String = UseNewDataFolder()
        Dim main As frmMain = ShowMain()
        Dim form As New frmNewCookbook()
        form.Show()

        form.txtName.Text = "Breads"
        ' Each click stores the cookbook and leaves the form open, ready for the next name; two
        ' rows and two folders show that the second save did not overwrite the first.
        form.mnuSaveAdd.PerformClick()
        form.txtName.Text = "Cakes"
        form.mnuSaveAdd.PerformClick()

        ' The form is still visible because the Save and Add path never calls Close, unlike
        ' btnSave.
        Assert.True(form.Visible)
        Assert.Equal(2, frmMain.Cookbooks.Rows.Count)
        Assert.True(Directory.Exists(root & "/Recipes/Breads"))
        Assert.True(Directory.Exists(root & "/Recipes/Cakes"))
        form.Close()
        main.Close()
    End Sub

    <Fact>
    Public Sub ModifyRenamesTheCookbookAndMovesItsFolder()
        Dim root As String = UseNewDataFolder()
        Dim main As frmMain = ShowMain()
        NewCookbook(main, "Family Soups")

        ' The action is queued before the click because mnuModify opens frmUpdateCookbook modally,
        ' so the action has to run from inside that modal loop.
        WhenShown(Of frmUpdateCookbook)(Sub(form)
                                            form.txtName.Text = "Family Stews"
                                            form.txtDescription.Text = "Slow pots"
                                            form.btnSave.PerformClick()
                                        End Sub)
        main.mnuModify.PerformClick()

        ' A rename moves the folder, so the old folder must be gone and the new one present.
        Assert.False(Directory.Exists(root & "/Recipes/Family_Soups"))
        Assert.True(Directory.Exists(root & "/Recipes/Family_Stews"))
        Dim store As String = File.ReadAllText(root & "/Cookbooks/Cookbooks.xml")
        Assert.Contains("<Name>Family Stews</Name>", store)
        Assert.Contains("<Description>Slow pots</Description>", store)
        Assert.Equal("Family Stews", DirectCast(main.cmbCookbooks.SelectedItem, DataRowView)("CookbookName"))
        main.Close()
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheRecipesTheStoreEntryAndTheFolder()
        Dim root As String = UseNewDataFolder()
        Dim main As frmMain = ShowMain()
        ' With no cookbook to delete, nothing happens.
        Answer("Yes")
        ' With no cookbooks, Delete must return without closing or disposing the main window, even
        ' though a Yes answer is waiting.
        main.mnuDelete.PerformClick()
        Assert.False(main.IsDisposed)
        Dim cookbook As CookBook = NewCookbook(main, "Family Soups")
        Dim list As frmListRecipes = ShowRecipes(cookbook)
        Dim recipeFile As String = NewRecipe(list, "Leek Soup", "Ann", "Easy", "2 leeks")
        list.Close()
        NewCookbook(main, "Breads", "Loaves")
        NewCookbook(main, "Cakes", "Sweet")
        ' The list runs Breads, Cakes, Family Soups, so index 2 selects Family Soups, the cookbook
        ' that holds the recipe.
        main.cmbCookbooks.SelectedIndex = 2

        Answer("Yes")
        main.mnuDelete.PerformClick()

        ' Deleting a cookbook removes its recipe files and its folder as well as its store entry.
        Assert.False(File.Exists(recipeFile))
        Assert.False(Directory.Exists(root & "/Recipes/Family_Soups"))
        Assert.DoesNotContain("Family Soups", File.ReadAllText(root & "/Cookbooks/Cookbooks.xml"))
        Assert.Equal(2, frmMain.Cookbooks.Rows.Count)
        Dim shown As DataRowView = DirectCast(main.cmbCookbooks.SelectedItem, DataRowView)
        ' The selection falls to Breads, and its description starts the main text box, followed by
        ' a line break.
        Assert.Equal("Breads", shown("CookbookName"))
        Assert.StartsWith("Loaves" & vbCrLf, main.txtDescription.Text)
        main.Close()
    End Sub

    <Fact>
    Public Sub NewCookbookAfterRecipesWereListedKeepsTheMainList()
        UseNewDataFolder()
        Dim main As frmMain = ShowMain()
        Dim list As frmListRecipes = ShowRecipes(NewCookbook(main, "Family Soups"))
        NewRecipe(list, "Bean Soup", "Cy", "Medium", "1 cup beans")
        list.Close()

        ' A new cookbook made after a recipe list was opened and closed must still appear in the
        ' main combo box beside the first one.
        NewCookbook(main, "Cakes")

        Assert.Equal(2, main.cmbCookbooks.Items.Count)
        main.Close()
    End Sub

End Class
