''' <summary>
''' Pins down the text-scraping rules on plain strings, with no window or data folder: when text
''' scores as an ingredient list, how ingredient and procedure blocks become CRLF-separated text,
''' the pager's rows, which table rows the search parser keeps, and which group RegUtils returns.
''' </summary>
Public Class ParserRulesTests

    <Fact>
    Public Sub IngredientIntelPassesAtSevenPointsFromNumbersShortLinesAndTitleColons()
        Dim numbered As String = "1 cup rice" & vbLf & "2 eggs" & vbLf & "3 leeks"
        ' Three numbered short lines stay below the mark; a fourth short line, even without a
        ' number, lifts them over it.
        Assert.False(New IngredientIntel(numbered).RunIntel())
        Assert.True(New IngredientIntel(numbered & vbLf & "Salt").RunIntel())
        ' A line counts as short below 70 characters.
        Assert.False(New IngredientIntel(numbered & vbLf & New String("x"c, 70)).RunIntel())
        ' 69 characters still counts as short, so that line tips the score as Salt does; the
        ' 70-character line does not.
        Assert.True(New IngredientIntel(numbered & vbLf & New String("x"c, 69)).RunIntel())
        ' A <BR> before the number is stripped, which also shortens the line.
        Dim broken As String = "<BR>1 " & New String("x"c, 64)
        ' Each copy is 70 characters raw and 66 once the four-character tag goes, so each counts
        ' as short and the four lines pass.
        Assert.True(New IngredientIntel(String.Join(vbLf, broken, broken, broken, broken)).RunIntel())
        ' Lines that end in a title colon score a point each.
        Assert.True(New IngredientIntel("1 cup rice" & vbLf & "2 eggs" & vbLf & "For the sauce:" & vbLf & "For the dough:").RunIntel())
    End Sub

    <Fact>
    Public Sub IngredientIntelExecSortsBlocksAndTurnsBreaksIntoLines()
        Dim blocks As New ArrayList From {
            "2 cups flour<BR>" & vbLf & "1 egg<BR>" & vbLf & "3 tbsp sugar<BR>" & vbLf & "1 pinch salt<BR>" & vbLf,
            "Beat everything together until smooth, then bake in a hot oven for twenty minutes.<P>Serve warm."}

        ' The block of <BR> lines becomes the ingredients and the block with a <P> becomes the
        ' procedure, with each tag turned into CRLF.
        Dim parsed As New IngredientIntelExec(blocks)

        Assert.Equal("2 cups flour" & vbCrLf & "1 egg" & vbCrLf & "3 tbsp sugar" & vbCrLf & "1 pinch salt" & vbCrLf, parsed.FormattedIngredientText)
        Assert.Equal("Beat everything together until smooth, then bake in a hot oven for twenty minutes." & vbCrLf & "Serve warm.", parsed.FormattedProcedureText)
    End Sub

    <Fact>
    Public Sub PagerGivesARowAPageAndOneRowWithoutAPagerUrl()
        ' Asked for two pages, the pager gives one row for each, writing the page number into the
        ' N,00.html part of the given URL.
        Dim pages As DataTable = New PagerIntelExec().Generate(2, "http://site/searchResults/2,00.html?searchString=soup")
        Assert.Equal(New Object() {"http://site/searchResults/1,00.html?searchString=soup", "http://site/searchResults/2,00.html?searchString=soup"},
                     pages.Rows.Cast(Of DataRow)().Select(Function(row) row("PageUrl")).ToArray())

        ' With no pager URL the page count is ignored: there is a single row, PageID 1, with an
        ' empty URL.
        Dim onePage As DataTable = New PagerIntelExec().Generate(3, "")
        Assert.Equal(1, onePage.Rows.Count)
        Assert.Equal(1, onePage.Rows(0)("PageID"))
        Assert.Equal("", onePage.Rows(0)("PageUrl"))
    End Sub

    <Fact>
    Public Sub SearchContentTakesOnlyRowsOfFourCells()
        Dim cell As String = "<td class=""recipeSrchRow1"">"
        Dim recipeRow As String = cell & "<a href=""/food/recipes/recipe/0,1,FOOD_7,00.html"">Leek Soup</a></td>" &
                                  cell & "<a href=""/food/chefs/ann"">Ann Lee</a></td>" & cell & "&nbsp;Medium</td>" & cell & "&nbsp;</td>"

        ' The header row after </tr><tr> has only two cells, so only the recipe row is kept, and
        ' its relative link gets the www host in front.
        Dim found As RecipeDataTable = New SearchContentIntelExec().Parse(recipeRow & vbLf & "</tr><tr>" & cell & "Name</td>" & cell & "Author</td>")

        Assert.Equal(1, found.Rows.Count)
        Dim row As DataRow = found.Rows(0)
        Assert.Equal("Leek Soup", row("RecipeName"))
        Assert.Equal("Ann Lee", row("RecipeAuthor"))
        Assert.Equal("Medium", row("RecipeLevel"))
        Assert.Equal("http://www.foodnetwork.com/food/recipes/recipe/0,1,FOOD_7,00.html", row("RecipeFilePath"))
    End Sub

    <Fact>
    Public Sub RegUtilsThrowsWithoutAMatchKeepsTheMatchesInOrderAndGroupZeroIsTheWholeMatch()
        Dim utils As New RegUtils()

        ' Each pattern comes with the group to return, "0" for the whole match; no match throws a
        ' plain Exception with this message.
        Assert.Equal("Cannot extract the value", Assert.Throws(Of Exception)(Sub() utils.ExtractSingleValue("soup", New String() {"\d+", "0"})).Message)
        Assert.Equal(New Object() {"a1", "b2"}, utils.ExtractMultiValue("a1 b2", New String() {"[a-z](?<digit>\d)", "0"}).ToArray())
        ' Only the first match is used, so the named group gives 1 and b2 is ignored.
        Assert.Equal("1", utils.ExtractSingleValue("a1 b2", New String() {"[a-z](?<digit>\d)", "digit"}))
        Assert.Equal("Beat the eggs.", utils.ExtractSingleValue("<span class=""bodytext"">Beat the eggs.</span>", RegExpert.FoodTV.RegString.ProcedureRegex))
    End Sub

End Class
