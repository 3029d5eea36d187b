Imports CookBookLibs.Parser

Public Class ImportTests

    <Fact>
    Public Sub SearchByNameGivesTheFirstPageThePageTableAndTheTotal()
        UseNewDataFolder()
        Dim parser As New RecipeParser()
        Dim pages As DataTable = Nothing
        Dim total As Integer

        Dim found As RecipeDataTable = parser.SearchByName("soup", pages, total)

        Assert.True(parser.IsRecipeFound And parser.IsRequest)
        Assert.Equal(3, total)
        Assert.Equal(3, pages.Rows.Count)
        Assert.Equal(2, found.Rows.Count)
        Assert.Equal("Tomato Soup", found.Rows(0)("RecipeName"))
    End Sub

End Class
