Public Class StorageRulesTests

    <Fact>
    Public Sub IngredientTextBecomesOneItemALineAndJoinsBackWithCrLf()
        Dim recipe As New Recipe()

        recipe.RecipeIngredients = " 2 eggs " & vbCrLf & vbCrLf & "1 cup milk" & vbLf & vbCrLf
        Assert.Equal(New String() {"2 eggs", "1 cup milk"}, recipe.RecipeIngredientsAry.Select(Function(item) item.mItem).ToArray)
        Assert.Equal("2 eggs" & vbCrLf & "1 cup milk" & vbCrLf, recipe.RecipeIngredients)

        recipe.RecipeIngredients = vbCrLf
        Assert.Equal(0, recipe.RecipeIngredientsTotal)
        Assert.Equal("", recipe.RecipeIngredients)
    End Sub

    <Fact>
    Public Sub CookbookStoreReadsBackWhatItWrote()
        UseNewDataFolder()
        ShowMain().Close()
        Dim saved As New CookBookDataTable("Saved")
        Dim soups As New CookBook("Soups & Stews", "Hot <bowls>")
        CookBook.Create(soups, saved)
        CookBook.Create(New CookBook("Cakes"), saved)

        Dim loaded As New CookBookDataTable("Loaded")
        CookBook.Select(loaded)

        Assert.Equal(2, loaded.Rows.Count)
        Dim row As DataRow = loaded.Rows.Find(soups.CookbookID)
        Assert.Equal("Soups & Stews", row("CookbookName"))
        Assert.Equal("Hot <bowls>", row("CookbookDescription"))
        Assert.Equal(soups.CookbookDirectory, row("CookbookDirectory"))
        Dim written As Date = CDate(saved.Rows.Find(soups.CookbookID)("CookbookLastModified"))
        Assert.InRange(written - CDate(row("CookbookLastModified")), TimeSpan.Zero, TimeSpan.FromSeconds(1))
    End Sub

    <Fact>
    Public Sub SettingsAreReadByNameOrKeyAndAnAbsentOneIsEmpty()
        WriteConfig("<add name=""DataSourceType"" value=""XML"" />" & vbLf & _
                    "<add key=""RecipeDirPath"" value=""/recipes"" />" & vbLf & _
                    "<add name=""CookbookFilename"" key=""Other"" value=""Books"" />")

        Assert.Equal("XML", CookBookConfig.DataSourceType)
        Assert.Equal("/recipes", CookBookConfig.RecipeDirPath)
        Assert.Equal("Books", CookBookConfig.CookbookFilename)
        Assert.Equal("", CookBookConfig.CookbookDirPath)
        Assert.Equal(-1, CookBookConfig.CookTrace)

        WriteConfig("")
        File.Delete(ConfigFile)
        Assert.Equal("Cannot find config.xml", Assert.Throws(Of Exception)(Sub() CookBookConfig.DataSourceType()).Message)
    End Sub

    <Fact>
    Public Sub DataControllerRefusesOtherSourcesAndMissingObjects()
        UseNewDataFolder("SQL")
        Dim sql As Exception = Assert.Throws(Of Exception)(Sub() CookBook.Create(New CookBook("Soups"), New CookBookDataTable("Cookbooks")))
        Assert.Equal("Function not implemented (DataController.DataPortal_Create)", sql.Message)

        UseNewDataFolder("CSV")
        Dim other As Exception = Assert.Throws(Of Exception)(Sub() Recipe.Select(New CookBook("Soups"), New RecipeDataTable("Recipes")))
        Assert.StartsWith("Invalid DataSourceType", other.Message)

        UseNewDataFolder()
        Dim missing As Exception = Assert.Throws(Of Exception)(Sub() Recipe.Update(Nothing, New RecipeDataTable("Recipes")))
        Assert.Equal("Object is not initialized at DataHandlers.DataPortal_Update", missing.Message)
    End Sub

End Class
