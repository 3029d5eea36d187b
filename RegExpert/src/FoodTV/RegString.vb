' Supplies, for each field of a recipe page or a recipe search page, a regular expression paired
' with the group to read, in the two-element array the Core RegUtils methods take. Element 0 is
' the pattern. Element 1 is the named group whose text Extract returns, or "0" to take the whole
' match. Each property builds a new array on every read, so a caller changing one can't affect
' what others get.
Namespace FoodTV

    Public Class RegString

        Public Shared ReadOnly Property TitleRegex() As String()
            Get

                ' Greedy .* runs to the last </span> on the same line, since . excludes newlines;
                ' <span class="headline1">Pie</span> yields Pie.
                Dim reg As String = "(?:<span\sclass=""headline1"">)(?<TitleValue>.*)(?:</span>)"
                Dim targetGroups() As String = New String(1) {reg, "TitleValue"}

                Return targetGroups
            End Get

        End Property

        Public Shared ReadOnly Property AuthorRegex() As String()
            Get
                Dim reg As String = "(?:>Recipe courtesy\s)(?<AuthorValue>.*)(?:<)"
                Dim targetGroups() As String = New String(1) {reg, "AuthorValue"}

                Return targetGroups
            End Get
        End Property

        Public Shared ReadOnly Property LevelRegex() As String()
            Get
                Dim reg As String = "(?:<b>\s*Difficulty:\s*</b>\s)(?<LevelValue>.*)(?:\<)"
                Dim targetGroups() As String = New String(1) {reg, "LevelValue"}

                Return targetGroups
            End Get
        End Property

        Public Shared ReadOnly Property IngredientRegex() As String()
            Get
                ' The group admits only word characters, whitespace and the listed punctuation, so
                ' body text with any other character, such as & or a double quote, does not match.
                Dim reg As String = "(?:<span\sclass=""bodytext"">)(?<IngredientValue>[\w|\s|\:|\/|\.|\,|\<|\>|\\|\;|\)|\(|\-|\<|\>|\[|\]|\'|_]*)(?:</span>)"
                Dim targetGroups() As String = New String(1) {reg, "IngredientValue"}

                Return targetGroups
            End Get
        End Property

        Public Shared ReadOnly Property ProcedureRegex() As String()
            Get
                ' The same pattern, with its group named for the procedure text.
                Dim reg As String = IngredientRegex(0).Replace("IngredientValue", "ProcedureValue")
                ' Because only the group name differs from IngredientRegex, both properties match
                ' the same spans.
                Dim targetGroups() As String = New String(1) {reg, "ProcedureValue"}

                Return targetGroups
            End Get
        End Property

        Public Shared ReadOnly Property SearchContentRegex() As String()
            Get
                ' [1-2]* accepts recipeSrchRow followed by any run of 1s and 2s, and the captured
                ' group keeps the whole cell markup, tags included.
                Dim reg As String = "(?<ContentValue><td\sclass=""recipeSrchRow[1-2]*"">[\w|\s|\:|\/|\,|\.|\<|>|\\|\&|\;|\=|\""|\'|_|\-]*</td>)(?:[^</tr></table>])"
                Dim targetGroups() As String = New String(1) {reg, "ContentValue"}

                Return targetGroups
            End Get

        End Property

        Public Shared ReadOnly Property SearchTotalPageRegex() As String()
            Get
                ' Only the literal Page 1 of text matches, so this reads the total from a first
                ' results page; Page 1 of 7</td> gives 7.
                Dim reg As String = "(?:<td\swidth=""50%""\sclass=""bodytext"">Page\s1\sof\s)(?<TotalPage>.*)(?:</td>)"
                Dim targetGroups() As String = New String(1) {reg, "TotalPage"}
                Return targetGroups
            End Get
        End Property

        Public Shared ReadOnly Property SearchRecipeTitleRegex() As String()
            Get
                Dim reg As String = "(?:<td\sclass=""recipeSrchRow[1-2]*""><a\shref=.*>)(?<ContentValue>.*)(?:</a>)"
                Dim targetGroups() As String = New String(1) {reg, "ContentValue"}

                Return targetGroups
            End Get

        End Property

        Public Shared ReadOnly Property SearchRecipeAuthorRegex() As String()
            Get
                ' The pattern equals SearchRecipeTitleRegex, so it returns the link text of the
                ' cell.
                Dim reg As String = "(?:<td\sclass=""recipeSrchRow[1-2]*""><a\shref=.*>)(?<ContentValue>.*)(?:</a>)"
                Dim targetGroups() As String = New String(1) {reg, "ContentValue"}

                Return targetGroups
            End Get

        End Property

        Public Shared ReadOnly Property SearchRecipeLevelRegex() As String()
            Get
                ' With no closing delimiter, the group runs from the cell's opening tag to the end
                ' of the line.
                Dim reg As String = "(?:<td\sclass=""recipeSrchRow[1-2]*"">)(?<ContentValue>.*)"
                Dim targetGroups() As String = New String(1) {reg, "ContentValue"}

                Return targetGroups
            End Get

        End Property

        Public Shared ReadOnly Property SearchRecipeUrlRegex() As String()
            Get
                ' ^ and $ make the whole line one cell, so against a full page this needs
                ' Multiline to match line by line; \d+ requires at least one digit after
                ' recipeSrchRow.
                Dim reg As String = "(?:^<td class=""recipeSrchRow\d+""><a\s)(?<ContentValue>.*)(?:>.*</a>$)"
                Dim targetGroups() As String = New String(1) {reg, "ContentValue"}
                Return targetGroups
            End Get

        End Property

        Public Shared ReadOnly Property SearchPageUrlRegex() As String()
            Get
                ' Takes the href of the link whose text is 2, the second results page.
                Dim reg As String = "(?:<a\shref="")(?<QueryString>.*)(?:"">2<\/a>)"
                Dim targetGroups() As String = New String(1) {reg, "QueryString"}

                Return targetGroups
            End Get
        End Property

        Public Shared ReadOnly Property SearchNotFoundRegex() As String()
            Get
                Dim reg As String = "(<p\sclass='headline1'>\s0\sfound\sfor)"
                ' Group "0" makes Extract return the whole match; the pattern marks a search
                ' reporting zero results, which fits a HasValue test.
                Dim targetGroups() As String = New String(1) {reg, "0"}

                Return targetGroups
            End Get
        End Property
    End Class
End Namespace
