''' <summary>
''' The import runs against the FoodTV site stand-in, which test.sh starts and reaches through
''' http_proxy, as start.sh does for the program.
''' </summary>
Public Class ImportTests

    ''' <summary>
    ''' ByRef hands the main window back so that each test can close it, and the import form gets a
    ''' freshly made cookbook to save into.
    ''' </summary>
    Private Shared Function ShowImport(ByRef main As frmMain) As frmImport
        UseNewDataFolder()
        main = ShowMain()
        Dim import As New frmImport()
        import.Cookbook = NewCookbook(main, "Family Soups")
        import.Show()
        Return import
    End Function

    <Fact>
    Public Sub SearchByNameListsTheFirstPageAndThePagesAndReadRecipeSavesTheChosenOne()
        Dim main As frmMain = Nothing
        Dim import As frmImport = ShowImport(main)

        import.txtName.Text = "soup"
        import.btnSearchByName.PerformClick()
        ' The first page lists two names, while lblTotal and the page combo both show three pages.
        Assert.Equal(New String() {"Tomato Soup", "Chicken Noodle Soup"}, ListedNames(import.lvRecipes))
        Assert.Equal("3", import.lblTotal.Text)
        Assert.Equal(3, import.cmbPageNum.Items.Count)

        import.lvRecipes.Items(1).Selected = True
        ' Read opens frmNewRecipe modally, and the queued action saves it unchanged, so the stored
        ' file holds exactly the imported fields.
        WhenShown(Of frmNewRecipe)(Sub(form) form.btnSave.PerformClick())
        import.mnuRead.PerformClick()

        ' Single works because the new cookbook's folder holds only this one recipe.
        Dim saved As String = File.ReadAllText(Directory.GetFiles(import.Cookbook.CookbookDirectory).Single())
        Assert.Contains("<Name>Chicken Noodle Soup</Name>", saved)
        Assert.Contains("<Item>8 ounces egg noodles</Item>", saved)
        Assert.Equal("Chicken Noodle Soup", frmMain.Recipes.Rows(0)("RecipeName"))
        import.Close()
        main.Close()
    End Sub

    <Fact>
    Public Sub NextAndPrevWalkEveryPageAndStopAtTheEnds()
        Dim main As frmMain = Nothing
        Dim import As frmImport = ShowImport(main)
        import.txtName.Text = "soup"
        import.btnSearchByName.PerformClick()

        ' At two results per page, page two holds two names and page three holds the fifth and
        ' last.
        import.btnNext.PerformClick()
        Assert.Equal(New String() {"French Onion Soup", "Lentil Soup"}, ListedNames(import.lvRecipes))
        import.btnNext.PerformClick()
        Assert.Equal(New String() {"Pumpkin Soup"}, ListedNames(import.lvRecipes))
        ' Answer is queued before the click because the message box blocks, and the returned list
        ' receives its text.
        Dim atLast As List(Of String) = Answer("OK")
        import.btnNext.PerformClick()
        Assert.Equal("This is the last page", atLast.Single())

        import.btnPrev.PerformClick()
        import.btnPrev.PerformClick()
        ' Two Prev clicks from page three bring the page index back to 0.
        Assert.Equal(0, import.cmbPageNum.SelectedIndex)
        Assert.Equal(New String() {"Tomato Soup", "Chicken Noodle Soup"}, ListedNames(import.lvRecipes))
        Dim atFirst As List(Of String) = Answer("OK")
        import.btnPrev.PerformClick()
        Assert.Equal("This is the first page", atFirst.Single())
        import.Close()
        main.Close()
    End Sub

    <Fact>
    Public Sub ByUrlOpensNewRecipeWithTheNameAuthorLevelIngredientsAndProcedureApart()
        Dim main As frmMain = Nothing
        Dim import As frmImport = ShowImport(main)
        Dim fields() As String = Nothing

        import.tbcImports.SelectedTab = import.ByUrl
        import.txtUrl.Text = "http://www.foodnetwork.com/food/recipes/recipe/0,1,FOOD_103,00.html"
        ' The action captures the fields and then cancels, so nothing is saved; the test checks
        ' only how the page was split into fields.
        WhenShown(Of frmNewRecipe)(Sub(form)
                                       fields = New String() {form.txtName.Text, form.txtAuthor.Text, CStr(form.cmbLevel.SelectedItem),
                                                              form.txtIngredients.Text, form.txtProcedures.Text}
                                       form.btnCancel.PerformClick()
                                   End Sub)
        import.btnSearchByUrl.PerformClick()

        Assert.Equal("French Onion Soup", fields(0))
        Assert.Equal("Claire Dubois", fields(1))
        Assert.Equal("Expert", fields(2))
        ' Every ingredient, the last one included, ends with vbCrLf.
        Assert.Equal("6 onions, thinly sliced" & vbCrLf & "4 tablespoons butter" & vbCrLf & "8 cups beef stock" & vbCrLf &
                     "6 slices bread, toasted" & vbCrLf & "2 cups grated Gruyère" & vbCrLf, fields(3))
        Assert.StartsWith("Cook the onions slowly in the butter", fields(4))
        Assert.EndsWith("grill until bubbling.", fields(4))
        import.Close()
        main.Close()
    End Sub

    <Fact>
    Public Sub NameOrUrlThatMatchesNothingAsksToTryAgain()
        Dim main As frmMain = Nothing
        Dim import As frmImport = ShowImport(main)

        ' Each answer is queued just before its own search, so each list receives only the message
        ' of that search.
        Dim message As List(Of String) = Answer("OK")
        import.txtName.Text = "marzipan"
        import.btnSearchByName.PerformClick()
        Dim urlMessage As List(Of String) = Answer("OK")
        import.tbcImports.SelectedTab = import.ByUrl
        import.txtUrl.Text = "http://www.foodnetwork.com/food/recipes/recipe/0,1,FOOD_999,00.html"
        import.btnSearchByUrl.PerformClick()

        Assert.Equal("Search not found, please try again", message.Single())
        ' A name search that finds nothing leaves the result list empty.
        Assert.Equal(0, import.lvRecipes.Items.Count)
        Assert.Equal("Recipe not found, please try again", urlMessage.Single())
        import.Close()
        main.Close()
    End Sub

End Class
