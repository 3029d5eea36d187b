''' <summary>
''' Drives the recipe list window and the dialogs it opens, each test on a fresh data folder with a
''' main window and, through ShowCookbookWithRecipes, often a cookbook of three recipes. Dialogs are
''' scripted before the click that opens them: WhenShown is given the actions for the next form of a
''' type, and Answer is given the reply for the next message box, its returned list then holding
''' that box's text. Results are checked in three places: the names in the list view, the rows of
''' the shared frmMain.Recipes table, and the XML files under the cookbook's directory.
''' </summary>
Public Class RecipeTests

    ''' <summary>
    ''' ListView has no public way to raise ColumnClick, so its protected OnColumnClick is invoked
    ''' by reflection on the form's lvRecipes, running whatever sort handler the form attached.
    ''' </summary>
    Private Shared Sub ClickColumn(ByVal list As frmListRecipes, ByVal column As Integer)
        GetType(ListView).GetMethod("OnColumnClick", BindingFlags.NonPublic Or BindingFlags.Instance) _
            .Invoke(list.lvRecipes, New Object() {New ColumnClickEventArgs(column)})
    End Sub

    ''' <summary>
    ''' Opens a new main window and the list of a new Family Soups cookbook, with three recipes
    ''' added out of name order; main is ByRef so the caller can close that window.
    ''' </summary>
    Private Shared Function ShowCookbookWithRecipes(ByRef main As frmMain) As frmListRecipes
        UseNewDataFolder()
        main = ShowMain()
        Dim list As frmListRecipes = ShowRecipes(NewCookbook(main, "Family Soups"))
        NewRecipe(list, "Bean Soup", "Cy", "Medium", "1 cup beans")
        NewRecipe(list, "Apple Pie", "Al", "Expert", "6 apples")
        NewRecipe(list, "Corn Bread", "Bo", "Easy", "2 cups corn meal" & vbCrLf & "1 egg")
        Return list
    End Function

    <Fact>
    Public Sub ListShowsTheCookbooksRecipesByNameAndSortsByTheClickedColumn()
        Dim main As frmMain = Nothing
        Dim list As frmListRecipes = ShowCookbookWithRecipes(main)
        Assert.Equal(New String() {"Apple Pie", "Bean Soup", "Corn Bread"}, ListedNames(list.lvRecipes))

        ' With authors Cy, Bo and Al, the expected order matches the authors in descending order.
        ClickColumn(list, 1)
        Assert.Equal(New String() {"Bean Soup", "Corn Bread", "Apple Pie"}, ListedNames(list.lvRecipes))
        ' A first click on column 2 also orders descending, matching the levels Medium, Expert,
        ' Easy.
        ClickColumn(list, 2)
        Assert.Equal(New String() {"Bean Soup", "Apple Pie", "Corn Bread"}, ListedNames(list.lvRecipes))
        ' Clicking the same column again reverses it to ascending: Easy, Expert, Medium.
        ClickColumn(list, 2)
        Assert.Equal(New String() {"Corn Bread", "Apple Pie", "Bean Soup"}, ListedNames(list.lvRecipes))
        list.Close()
        main.Close()
    End Sub

    <Fact>
    Public Sub NewRecipeWritesAnXmlFileWithEachIngredientAsAnItemAndTheImagePath()
        UseNewDataFolder()
        Dim main As frmMain = ShowMain()
        Dim cookbook As CookBook = NewCookbook(main, "Family Soups")
        Dim list As frmListRecipes = ShowRecipes(cookbook)

        ' The form stays in use after mnuSaveAdd, so changing just the name and saving with
        ' btnSave gives a second recipe with the same other fields.
        WhenShown(Of frmNewRecipe)(Sub(form)
                                       form.txtName.Text = "Leek Soup"
                                       form.cmbLevel.SelectedItem = "Medium"
                                       ' The empty line between the two ingredients must not
                                       ' become an item, as the regex below checks.
                                       form.txtIngredients.Text = "2 leeks" & vbCrLf & vbCrLf & "1 potato"
                                       form.txtImage.Text = "/tmp/leek.gif"
                                       form.mnuSaveAdd.PerformClick()
                                       form.txtName.Text = "Pea Soup"
                                       form.btnSave.PerformClick()
                                   End Sub)
        ' The handler is called directly; the assertions after it rely on the dialog, both saves
        ' included, being finished when it returns.
        list.mnuNew_Click(list, EventArgs.Empty)

        Assert.Equal(New String() {"Leek Soup", "Pea Soup"}, ListedNames(list.lvRecipes))
        Dim files() As String = Directory.GetFiles(cookbook.CookbookDirectory, "*.xml")
        Assert.Equal(2, files.Length)
        Dim leek As String = files.Select(Function(name) File.ReadAllText(name)).Single(Function(text) text.Contains("<Name>Leek Soup</Name>"))
        ' Whitespace between tags is allowed, so indentation does not matter, but the two items
        ' must be adjacent and last, so no empty Item was written between them.
        Assert.Matches("<Ingredient>\s*<Item>2 leeks</Item>\s*</Ingredient>\s*<Ingredient>\s*<Item>1 potato</Item>\s*</Ingredient>\s*</Ingredients>", leek)
        Assert.Contains("<Level>Medium</Level>", leek)
        Assert.Contains("<ImageFilePath>/tmp/leek.gif</ImageFilePath>", leek)
        list.Close()
        main.Close()
    End Sub

    <Fact>
    Public Sub ViewShowsTheRecipesTextAndImage()
        Dim root As String = UseNewDataFolder()
        Dim main As frmMain = ShowMain()
        Dim list As frmListRecipes = ShowRecipes(NewCookbook(main, "Family Soups"))
        ' A JPG larger than the 80x80 box, which must be clipped to its centre.
        Using picture As New Bitmap(100, 100), painter As Graphics = Graphics.FromImage(picture)
            painter.Clear(Color.Navy)
            picture.Save(root & "/leek.jpg", Imaging.ImageFormat.Jpeg)
        End Using
        NewRecipe(list, "Leek Soup", "Ann Lee", "Medium", "2 leeks" & vbCrLf & "1 potato", root & "/leek.jpg")
        SelectListed(list, "Leek Soup")

        Dim text As String = Nothing
        Dim centre As Color
        WhenShown(Of frmViewRecipe)(Sub(view)
                                        text = view.txtContent.Text
                                        ' The image tab is shown, the form repainted and the
                                        ' message queue run, so the picture box is drawn before
                                        ' its pixel at (40, 40), the middle of the 80x80 box, is
                                        ' copied from the screen.
                                        view.TabControl1.SelectedTab = view.tbpImage
                                        view.Refresh()
                                        Application.DoEvents()
                                        Using screen As New Bitmap(1, 1), painter As Graphics = Graphics.FromImage(screen)
                                            painter.CopyFromScreen(view.picRecipe.PointToScreen(New Point(40, 40)), Point.Empty, New Size(1, 1))
                                            centre = screen.GetPixel(0, 0)
                                        End Using
                                        view.mnuBack.PerformClick()
                                    End Sub)
        list.btnView.PerformClick()

        Assert.Contains("Leek Soup" & vbCrLf & "By Ann Lee" & vbCrLf & "Level: Medium", text)
        Assert.Contains("Ingredients:" & vbCrLf & "2 leeks" & vbCrLf & "1 potato", text)
        Assert.Contains("Cook Leek Soup.", text)
        ' Navy is (0, 0, 128); the loose bounds allow for JPEG colour error while still telling
        ' navy apart from a grey or white surface.
        Assert.True(centre.B > 100 AndAlso centre.R < 40 AndAlso centre.G < 40, "The screen shows " & centre.ToString() & " at the picture's centre.")
        list.Close()
        main.Close()
    End Sub

    <Fact>
    Public Sub ModifyRewritesTheRecipeFileAndItsRow()
        Dim main As frmMain = Nothing
        Dim list As frmListRecipes = ShowCookbookWithRecipes(main)
        SelectListed(list, "Apple Pie")

        Dim keptOpen As Boolean
        ' The folder is taken before the dialog opens; moving it away makes the first save fail,
        ' as its file can no longer be written there.
        Dim folder As String = list.SelectedCookbook.CookbookDirectory
        WhenShown(Of frmUpdateRecipe)(Sub(form)
                                          form.txtName.Text = "Apple Crumble"
                                          form.txtProcedures.Text = "Simmer for an hour."
                                          ' A save that fails keeps the edits open, to be saved again.
                                          Directory.Move(folder, folder & ".away")
                                          ' The failed save shows a message box, which is answered
                                          ' here before the click.
                                          Answer("OK")
                                          form.btnSave.PerformClick()
                                          keptOpen = form.Visible
                                          ' With the folder back, the second save has to succeed
                                          ' and end the dialog for mnuModify_Click to return.
                                          Directory.Move(folder & ".away", folder)
                                          form.btnSave.PerformClick()
                                      End Sub)
        list.mnuModify_Click(list, EventArgs.Empty)

        Assert.True(keptOpen)
        Assert.Equal(New String() {"Apple Crumble", "Bean Soup", "Corn Bread"}, ListedNames(list.lvRecipes))
        ' The renamed row is looked up in the shared table, and its RecipeFilePath leads to the
        ' rewritten file.
        Dim row As DataRow = frmMain.Recipes.Rows.Cast(Of DataRow)().Single(Function(r) r("RecipeName").Equals("Apple Crumble"))
        Dim saved As String = File.ReadAllText(row("RecipeFilePath").ToString)
        Assert.Contains("<Name>Apple Crumble</Name>", saved)
        ' The level was never edited, so the rewrite must keep the original Expert.
        Assert.Contains("<Level>Expert</Level>", saved)
        Assert.Contains("<Procedures>Simmer for an hour.</Procedures>", saved)
        list.Close()
        main.Close()
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheRecipeFileAndItsRow()
        Dim main As frmMain = Nothing
        Dim list As frmListRecipes = ShowCookbookWithRecipes(main)
        ' The path is read before deleting, since the row that holds it goes away.
        Dim recipeFile As String = frmMain.Recipes.Rows.Cast(Of DataRow)().Single(Function(r) r("RecipeName").Equals("Apple Pie"))("RecipeFilePath").ToString
        SelectListed(list, "Apple Pie")

        Answer("Yes")
        list.mnuDelete_Click(list, EventArgs.Empty)

        Assert.False(File.Exists(recipeFile))
        Assert.Equal(New String() {"Bean Soup", "Corn Bread"}, ListedNames(list.lvRecipes))
        ' Three recipes were made, so two rows left prove the row was removed from the shared
        ' table, not only from the view.
        Assert.Equal(2, frmMain.Recipes.Rows.Count)
        list.Close()
        main.Close()
    End Sub

    <Fact>
    Public Sub ShoppingListShowsOneIngredientALine()
        Dim main As frmMain = Nothing
        Dim list As frmListRecipes = ShowCookbookWithRecipes(main)
        SelectListed(list, "Corn Bread")

        Dim items() As String = Nothing
        WhenShown(Of frmShoppingList)(Sub(form)
                                          items = ListedNames(form.lvIngredients)
                                          form.mnuBack.PerformClick()
                                      End Sub)
        list.mnuShoppingList.PerformClick()

        ' Corn Bread's ingredients were entered as two CRLF-separated lines, and each must be its
        ' own list item.
        Assert.Equal(New String() {"2 cups corn meal", "1 egg"}, items)
        list.Close()
        main.Close()
    End Sub

    <Fact>
    Public Sub ReadModifyAndDeleteWithNoRecipeChosenAskForOne()
        Dim main As frmMain = Nothing
        Dim list As frmListRecipes = ShowCookbookWithRecipes(main)

        ' Each reply is set just before its action, so each list holds the single message that
        ' action showed.
        Dim readMessage As List(Of String) = Answer("OK")
        list.btnView.PerformClick()
        Dim modifyMessage As List(Of String) = Answer("OK")
        list.mnuModify_Click(list, EventArgs.Empty)
        Dim deleteMessage As List(Of String) = Answer("OK")
        list.mnuDelete_Click(list, EventArgs.Empty)

        Assert.Equal("Please select a recipe", readMessage.Single())
        Assert.Equal("Please select a recipe", modifyMessage.Single())
        Assert.Equal("Please select a recipe", deleteMessage.Single())
        ' All three rows remaining shows that none of the actions went ahead without a recipe.
        Assert.Equal(3, frmMain.Recipes.Rows.Count)
        list.Close()
        main.Close()
    End Sub

    ''' <summary>
    ''' Renames the cookbook currently chosen in the main window through its modify dialog.
    ''' </summary>
    Private Shared Sub Rename(ByVal main As frmMain, ByVal name As String)
        WhenShown(Of frmUpdateCookbook)(Sub(form)
                                            form.txtName.Text = name
                                            form.btnSave.PerformClick()
                                        End Sub)
        main.mnuModify.PerformClick()
    End Sub

    ''' <summary>
    ''' Selects a recipe and saves new procedures through the modify dialog, leaving its other
    ''' fields as loaded.
    ''' </summary>
    Private Shared Sub ModifyProcedures(ByVal list As frmListRecipes, ByVal recipeName As String, ByVal procedures As String)
        SelectListed(list, recipeName)
        WhenShown(Of frmUpdateRecipe)(Sub(form)
                                          form.txtProcedures.Text = procedures
                                          form.btnSave.PerformClick()
                                      End Sub)
        list.mnuModify_Click(list, EventArgs.Empty)
    End Sub

    <Fact>
    Public Sub RecipesOfARenamedCookbookCanBeModifiedAndDeletedInTheSameSession()
        Dim root As String = UseNewDataFolder()
        Dim main As frmMain = ShowMain()
        Dim list As frmListRecipes = ShowRecipes(NewCookbook(main, "Family Soups"))
        NewRecipe(list, "Bean Soup", "Cy", "Medium", "1 cup beans")
        NewRecipe(list, "Corn Soup", "Bo", "Easy", "2 cups corn")
        list.Close()
        ' The tests expect the recipe folder to follow the rename, Family_Soups becoming
        ' Family_Stews with the space turned into an underscore.
        Rename(main, "Family Stews")

        ' The list is reopened from the first row of the shared cookbook table, the only cookbook,
        ' which now carries the new name.
        list = ShowRecipes(frmMain.Cookbooks.Item(frmMain.Cookbooks.Rows(0)), loaded:=True)
        ModifyProcedures(list, "Bean Soup", "Soak overnight.")
        SelectListed(list, "Corn Soup")
        Answer("Yes")
        list.mnuDelete_Click(list, EventArgs.Empty)

        ' The old folder being gone and the one remaining file carrying the new procedures prove
        ' that both modify and delete used the renamed path.
        Assert.False(Directory.Exists(root & "/Recipes/Family_Soups"))
        Dim files() As String = Directory.GetFiles(root & "/Recipes/Family_Stews")
        Assert.Contains("<Procedures>Soak overnight.</Procedures>", File.ReadAllText(files.Single()))
        Assert.Equal(New String() {"Bean Soup"}, ListedNames(list.lvRecipes))
        list.Close()
        main.Close()
    End Sub

    <Fact>
    Public Sub RecipesOfARenamedCookbookCanBeModifiedAndTheCookbookDeletedAfterARestart()
        Dim root As String = UseNewDataFolder()
        Dim main As frmMain = ShowMain()
        Dim list As frmListRecipes = ShowRecipes(NewCookbook(main, "Family Soups"))
        NewRecipe(list, "Bean Soup", "Cy", "Medium", "1 cup beans")
        list.Close()
        Rename(main, "Family Stews")
        ' Closing and reopening the main window makes the renamed cookbook come back from storage
        ' rather than from this session's rows.
        main.Close()

        main = ShowMain()
        list = ShowRecipes(frmMain.Cookbooks.Item(frmMain.Cookbooks.Rows(0)))
        ModifyProcedures(list, "Bean Soup", "Soak overnight.")
        list.Close()
        ' Read before the cookbook is deleted, since the later asserts show its folder goes with
        ' it.
        Dim stored As String = File.ReadAllText(Directory.GetFiles(root & "/Recipes/Family_Stews").Single())
        Answer("Yes")
        main.mnuDelete.PerformClick()

        Assert.Contains("<Procedures>Soak overnight.</Procedures>", stored)
        Assert.False(Directory.Exists(root & "/Recipes/Family_Soups"))
        Assert.False(Directory.Exists(root & "/Recipes/Family_Stews"))
        Assert.Equal(0, frmMain.Cookbooks.Rows.Count)
        ' With the last cookbook gone, the combo box and the description are both left blank.
        Assert.Equal("", main.cmbCookbooks.Text & main.txtDescription.Text)
        main.Close()
    End Sub

    <Fact>
    Public Sub ListClosedWithoutBackOpensAgainFromTheMainWindow()
        Dim main As frmMain = Nothing
        ShowCookbookWithRecipes(main).Close()
        main.Close()
        main = ShowMain()

        ' The first list is closed directly instead of through Back; the second opening must still
        ' list all three recipes, and Back must leave the main window alive.
        WhenShown(Of frmListRecipes)(Sub(form) form.Close())
        main.btnView.PerformClick()
        Dim listed() As String = Nothing
        WhenShown(Of frmListRecipes)(Sub(form)
                                         listed = ListedNames(form.lvRecipes)
                                         form.btnBack.PerformClick()
                                     End Sub)
        main.btnView.PerformClick()

        Assert.False(main.IsDisposed)
        Assert.Equal(New String() {"Apple Pie", "Bean Soup", "Corn Bread"}, listed)
        main.Close()
    End Sub

    <Fact>
    Public Sub RecipeDeletedFromTheViewLeavesTheList()
        Dim main As frmMain = Nothing
        Dim list As frmListRecipes = ShowCookbookWithRecipes(main)
        SelectListed(list, "Bean Soup")

        Dim keptOpen As Boolean
        WhenShown(Of frmViewRecipe)(Sub(view)
                                        ' No leaves the view open on the recipe; Yes then deletes
                                        ' it, and the view must close for btnView's click to
                                        ' return.
                                        Answer("No")
                                        view.mnuDelete.PerformClick()
                                        keptOpen = view.Visible
                                        Answer("Yes")
                                        view.mnuDelete.PerformClick()
                                    End Sub)
        list.btnView.PerformClick()

        Assert.True(keptOpen)
        Assert.Equal(New String() {"Apple Pie", "Corn Bread"}, ListedNames(list.lvRecipes))
        list.Close()
        main.Close()
    End Sub

End Class
