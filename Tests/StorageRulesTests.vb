''' <summary>
''' Checks the storage layer under the windows: how a Recipe turns ingredient text into items, that
''' the cookbook and recipe XML stores read back what they wrote, the recipe table's views, how
''' settings are found in the config file, and the errors the data controller raises. Store tests
''' first start and close the main window on a fresh folder, so the store exists before they write.
''' </summary>
Public Class StorageRulesTests

    <Fact>
    Public Sub IngredientTextBecomesOneItemALineAndJoinsBackWithCrLf()
        Dim recipe As New Recipe()

        ' The setter trims each line, drops blank ones and takes LF as well as CRLF breaks; the
        ' getter puts a CRLF after every item.
        recipe.RecipeIngredients = " 2 eggs " & vbCrLf & vbCrLf & "1 cup milk" & vbLf & vbCrLf
        Assert.Equal(New String() {"2 eggs", "1 cup milk"}, recipe.RecipeIngredientsAry.Select(Function(item) item.mItem).ToArray)
        Assert.Equal("2 eggs" & vbCrLf & "1 cup milk" & vbCrLf, recipe.RecipeIngredients)

        ' A lone line break gives no items and reads back as an empty string.
        recipe.RecipeIngredients = vbCrLf
        Assert.Equal(0, recipe.RecipeIngredientsTotal)
        Assert.Equal("", recipe.RecipeIngredients)
    End Sub

    <Fact>
    Public Sub CookbookStoreReadsBackWhatItWrote()
        UseNewDataFolder()
        ShowMain().Close()
        Dim saved As New CookBookDataTable("Saved")
        ' The &, < and > must survive the XML round trip unchanged.
        Dim soups As New CookBook("Soups & Stews", "Hot <bowls>")
        CookBook.Create(soups, saved)
        CookBook.Create(New CookBook("Cakes"), saved)

        ' The rows are read into a separate table, so they can only come from the file.
        Dim loaded As New CookBookDataTable("Loaded")
        CookBook.Select(loaded)

        Assert.Equal(2, loaded.Rows.Count)
        Dim row As DataRow = loaded.Rows.Find(soups.CookbookID)
        Assert.Equal("Soups & Stews", row("CookbookName"))
        Assert.Equal("Hot <bowls>", row("CookbookDescription"))
        Assert.Equal(soups.CookbookDirectory, row("CookbookDirectory"))
        Dim written As Date = CDate(saved.Rows.Find(soups.CookbookID)("CookbookLastModified"))
        ' The time read back may be up to a second earlier than the one written, never later.
        Assert.InRange(written - CDate(row("CookbookLastModified")), TimeSpan.Zero, TimeSpan.FromSeconds(1))
    End Sub

    <Fact>
    Public Sub RecipeFileWithNoIngredientsReadsBackWhatItWrote()
        UseNewDataFolder()
        ShowMain().Close()
        Dim soups As New CookBook("Soups")
        CookBook.Create(soups, New CookBookDataTable("Cookbooks"))
        Dim toast As New Recipe()
        toast.RecipeName = "Toast"
        toast.RecipeProcedures = "Toast the bread."
        toast.RecipeImageFilePath = "/tmp/toast.gif"
        toast.CookbookID = soups.CookbookID
        toast.CookbookDirectory = soups.CookbookDirectory
        toast.InitRecipeFilePath()
        Recipe.Create(toast, New RecipeDataTable("Saved"))

        Dim loaded As New RecipeDataTable("Loaded")
        Recipe.Select(soups, loaded)

        Dim row As DataRow = loaded.Rows.Find(toast.RecipeID)
        ' A recipe with no ingredients reads them back as an empty string.
        Assert.Equal("", row("RecipeIngredients"))
        Assert.Equal("Toast the bread.", row("RecipeProcedures"))
        Assert.Equal("/tmp/toast.gif", row("RecipeImageFilePath"))
        Assert.InRange(toast.RecipeLastModified - CDate(row("RecipeLastModified")), TimeSpan.Zero, TimeSpan.FromSeconds(1))
    End Sub

    <Fact>
    Public Sub RecipeViewsSelectACookbooksRecipesByNameOrOneRecipeByID()
        Dim recipes As New RecipeDataTable("Recipes")
        ' Two recipes share the first cookbook ID; the third has another.
        For Each entry As String() In {New String() {"1", "Pea Soup", "071220261200001111"}, New String() {"2", "Bean Soup", "071220261200001111"},
                                       New String() {"3", "Apple Pie", "071220261200002222"}}
            Dim recipe As New CookBookLibs.CBML.RecipeML()
            recipe.ID = entry(0)
            recipe.Name = entry(1)
            recipe.CID = entry(2)
            recipes.Insert(recipe)
        Next

        ' The view keeps one cookbook's recipes sorted by name, so Pea Soup, added first, comes
        ' after Bean Soup, and Apple Pie is left out.
        Dim overview As DataView = recipes.RecipeOverView("071220261200001111")

        Assert.Equal(New Object() {"Bean Soup", "Pea Soup"}, overview.Cast(Of DataRowView)().Select(Function(row) row("RecipeName")).ToArray())
        Assert.Equal("Apple Pie", recipes.RecipeSingleView("3").RecipeName)
    End Sub

    <Fact>
    Public Sub SettingsAreReadByNameOrKeyAndAnAbsentOneIsEmpty()
        ' A setting may carry a name or a key; the third has both and is found by its name.
        WriteConfig("<add name=""DataSourceType"" value=""XML"" />" & vbLf & _
                    "<add key=""RecipeDirPath"" value=""/recipes"" />" & vbLf & _
                    "<add name=""CookbookFilename"" key=""Other"" value=""Books"" />")

        Assert.Equal("XML", CookBookConfig.DataSourceType)
        Assert.Equal("/recipes", CookBookConfig.RecipeDirPath)
        Assert.Equal("Books", CookBookConfig.CookbookFilename)
        ' An absent setting reads as empty, and the trace level as -1.
        Assert.Equal("", CookBookConfig.CookbookDirPath)
        Assert.Equal(-1, CookBookConfig.CookTrace)

        WriteConfig("<add key=""CookBookTrace"" value=""2"" />")
        ' Level 2 turns tracing on and includes info.
        Assert.False(CookBookTrace.TraceOff)
        Assert.True(CookBookTrace.TraceInfo)

        WriteConfig("")
        File.Delete(ConfigFile)
        Assert.Equal("Cannot find config.xml", Assert.Throws(Of Exception)(Sub() CookBookConfig.DataSourceType()).Message)
    End Sub

    <Fact>
    Public Sub DataControllerRefusesOtherSourcesAndMissingObjects()
        ' UseNewDataFolder takes the data source type: SQL is refused as not implemented, and CSV
        ' as an invalid type.
        UseNewDataFolder("SQL")
        Dim sql As Exception = Assert.Throws(Of Exception)(Sub() CookBook.Create(New CookBook("Soups"), New CookBookDataTable("Cookbooks")))
        Assert.Equal("Function not implemented (DataController.DataPortal_Create)", sql.Message)

        UseNewDataFolder("CSV")
        Dim other As Exception = Assert.Throws(Of Exception)(Sub() Recipe.Select(New CookBook("Soups"), New RecipeDataTable("Recipes")))
        Assert.StartsWith("Invalid DataSourceType", other.Message)

        UseNewDataFolder()
        ' A Nothing recipe is refused with this message.
        Dim missing As Exception = Assert.Throws(Of Exception)(Sub() Recipe.Update(Nothing, New RecipeDataTable("Recipes")))
        Assert.Equal("Object is not initialized at DataHandlers.DataPortal_Update", missing.Message)
    End Sub

End Class
