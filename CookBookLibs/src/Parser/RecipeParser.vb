#Region " Imports "

Imports RegExpert.Core
Imports RegExpert.FoodTV
Imports CookBookLibs.Parser
Imports CookBookLibs.DataType
Imports System.Net
Imports System.IO

#End Region

Namespace Parser
    ''' <summary>
    ''' Downloads pages from the cooking site and pulls recipe fields out with RegExpert patterns.
    ''' PageContent holds the last page fetched, and the flags describe the last call.
    ''' </summary>
    Public Class RecipeParser

#Region " Constructors "

        ''' <summary>
        ''' Constructor for the class.
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New()

        End Sub

#End Region

#Region " Member Variables "

        ''' <summary>
        ''' Holds the page content of the FoodTV recipe page in string format.
        ''' This variable can be accessed through the property PageContent of this class.
        ''' </summary>
        ''' <remarks></remarks>
        Private _PageContent As String = ""

        ''' <summary>
        ''' Validate if the Webrequest on a specific URL successful.
        ''' This variable can be accessed through the property IsRequest of this class.
        ''' </summary>
        ''' <remarks></remarks>
        Private _IsRequest As Boolean = False

        ''' <summary>
        ''' Validate if the FoodTV website has the recipe with the 
        ''' requested name that the user has requested.
        ''' This variable can be accessed through the property IsRecipeFound of this class.
        ''' </summary>
        ''' <remarks></remarks>
        Private _IsRecipeFound As Boolean = False

        ''' <summary>
        ''' SearchByName replaces &lt;SearchString&gt; with the search words.
        ''' </summary>
        Private _SearchRecipeUrl As String = "http://web.foodnetwork.com/food/web/searchResults?searchString=<SearchString>&site=FOOD&searchType=Recipe"
#End Region

#Region " Properties "
        ''' <summary>
        ''' The property holds whether the last web request was successful.
        ''' </summary>
        ''' <value></value>
        ''' <returns>True if the web request succeeded.</returns>
        ''' <remarks></remarks>
        Public ReadOnly Property IsRequest() As Boolean
            Get
                Return _IsRequest
            End Get
        End Property
        ''' <summary>
        ''' The property holds the status of the whether the recipe name has been found
        ''' or not.
        ''' </summary>
        ''' <value></value>
        ''' <returns>True if the page property if searching by name, False if does not.</returns>
        ''' <remarks></remarks>
        Public ReadOnly Property IsRecipeFound() As Boolean
            Get
                Return _IsRecipeFound
            End Get
        End Property
        ''' <summary>
        ''' The property holds the page content of the webpage specified by the user's request.
        ''' </summary>
        ''' <value></value>
        ''' <returns>The page content in string format.</returns>
        ''' <remarks></remarks>
        Public ReadOnly Property PageContent() As String
            Get
                Return _PageContent
            End Get
        End Property
#End Region

#Region " Methods "
        ''' <summary>
        ''' Perform a web request to the specific location and assign the location's
        ''' HTML content to the class variabel _PageContent for future use. Throw an error
        ''' if the validation is failed.
        ''' </summary>
        ''' <param name="url">The URL to be go to. In string format.</param>
        ''' <remarks></remarks>
        Public Sub PerformWebRequest(ByVal url As String)
            Dim wReq As WebRequest
            Dim wRes As WebResponse
            Dim sReader As StreamReader
            Try
                _IsRequest = False
                'Create a webrequest
                wReq = WebRequest.Create(url)

                'Change the Header to get file as utf-8
                wReq.Headers.Add("Accept-Charset", "windows-1252, utf-8, utf-16, iso-8859-1;q=0.6, *;q=0.1")
                wReq.Headers.Add("Accept-Language", "en")

                'Get the StreamReader
                wRes = wReq.GetResponse
                ' StreamReader decodes with the charset that the response declares, and as UTF-8
                ' when it declares none, unless a byte order mark says otherwise.
                Dim wEncoding As System.Text.Encoding = System.Text.Encoding.UTF8
                If wRes.ContentType.ToLower.Contains("charset=") Then wEncoding = System.Text.Encoding.GetEncoding(CType(wRes, HttpWebResponse).CharacterSet)
                sReader = New StreamReader(wRes.GetResponseStream, wEncoding)

                'Assign the content to the class variable
                _PageContent = sReader.ReadToEnd
                ' Set back to False when each request starts, so it tells of the last one.
                _IsRequest = True
            Catch ex As WebException
                ' Passed on as it is, so the callers' WebException handlers report the page as not
                ' found.
                Throw ex
            Catch ex As Exception
                Throw ex
            Finally
                If Not wRes Is Nothing Then
                    ' Closing the response also closes its stream, so sReader needs no Close of
                    ' its own.
                    wRes.Close()
                End If
                If Not sReader Is Nothing Then
                    sReader.DiscardBufferedData()
                End If
                wReq = Nothing
                wRes = Nothing
                sReader = Nothing
            End Try
        End Sub
        ''' <summary>
        ''' Perform a web request to the specific location and extract the recipe
        ''' from the location's HTML content.
        ''' </summary>
        ''' <param name="url">The URL to be go to. In string format.</param>
        ''' <remarks></remarks>
        Public Function SearchByUrl(ByVal url As String) As Recipe
            Try
                'Perform a web request
                Me.PerformWebRequest(url)

                'Initiate the Regex object
                Dim tmpReg As New RegUtils

                'Declare variables that accept the matches
                Dim tmpTitle As String
                Dim tmpAuthor As String
                Dim tmpLevel As String
                Dim tmpIngredients As ArrayList

                'Assign the regex value to the variables
                tmpTitle = tmpReg.ExtractSingleValue(_PageContent, RegString.TitleRegex)
                tmpAuthor = tmpReg.ExtractSingleValue(_PageContent, RegString.AuthorRegex)
                tmpLevel = tmpReg.ExtractSingleValue(_PageContent, RegString.LevelRegex)
                tmpIngredients = tmpReg.ExtractMultiValue(_PageContent, RegString.IngredientRegex)

                'Initiate the Object with ArrayList as Parameter
                Dim tmpIngredientParser As New IngredientIntelExec(tmpIngredients)
                Dim tmpRecipe As New Recipe

                'Set the Recipe object values
                tmpRecipe.RecipeName = tmpTitle.Trim
                tmpRecipe.RecipeAuthor = tmpAuthor.Trim
                tmpRecipe.RecipeLevel = tmpLevel.Trim
                tmpRecipe.RecipeIngredients = tmpIngredientParser.FormattedIngredientText
                tmpRecipe.RecipeProcedures = tmpIngredientParser.FormattedProcedureText

                'Set the class variable to True
                _IsRecipeFound = True

                'Returning value of the Function
                SearchByUrl = tmpRecipe
            Catch ex As WebException
                _IsRecipeFound = False
                Return Nothing
            Catch ex As Exception
                Throw ex
            End Try
        End Function

        Public Function SearchByPageUrl(ByVal url As String) As RecipeDataTable
            Try
                'Perform a web request
                Me.PerformWebRequest(url)

                'Initiate the Regex object
                Dim tmpReg As New RegUtils

                ' If the page matches the not-found pattern, the flag becomes False, the block is
                ' skipped and the function returns Nothing.
                _IsRecipeFound = Not tmpReg.HasSingleValue(_PageContent, RegString.SearchNotFoundRegex)
                If _IsRecipeFound = True Then
                    'Declare variables that accept the matches
                    Dim tmpRecipeUrls As ArrayList
                    Dim tmpStr As String
                    Dim tmpSearchParser As New SearchContentIntelExec()

                    'Assign the regex value to the variables
                    tmpRecipeUrls = tmpReg.ExtractMultiValue(_PageContent, RegString.SearchContentRegex)

                    'Combine all the string data into one string
                    tmpStr = ""
                    For i As Integer = 0 To tmpRecipeUrls.Count - 1
                        tmpStr = tmpStr & tmpRecipeUrls.Item(i)
                    Next

                    Dim tmpTable As RecipeDataTable = tmpSearchParser.Parse(tmpStr)
                    Return tmpTable

                End If
            Catch ex As WebException
                _IsRecipeFound = False
                Return Nothing
            Catch ex As Exception
                Throw ex
            End Try

        End Function

        Public Function SearchByName(ByVal name As String, ByRef pager As DataTable, ByRef total As Integer) As RecipeDataTable
            Try
                'Replace the empty space by a plus 
                name = Replace(Uri.EscapeDataString(name), "%20", "+")

                'Make a url and perform a web request
                Dim tmpUrl As String = Replace(_SearchRecipeUrl, "<SearchString>", name)
                Me.PerformWebRequest(tmpUrl)

                'Initiate the Regex object
                Dim tmpReg As New RegUtils

                ' A not-found page skips the block below, returns Nothing and leaves pager and
                ' total unchanged.
                _IsRecipeFound = Not tmpReg.HasSingleValue(_PageContent, RegString.SearchNotFoundRegex)
                If _IsRecipeFound = True Then
                    'Assign the regex value to the variables
                    Dim tmpTotalPage As String = tmpReg.ExtractSingleValue(_PageContent, RegString.SearchTotalPageRegex)

                    'Declare variables that accept the matches
                    Dim tmpPagerUrl As String
                    Dim tmpRecipeUrls As ArrayList
                    Dim tmpPagerParser As New PagerIntelExec()
                    Dim tmpSearchParser As New SearchContentIntelExec()

                    'Just incase the pager is not found...Do not crash the StoreProc.
                    Try
                        ' The pager URL is optional. Without it, the pager is built from an empty
                        ' string.
                        tmpPagerUrl = tmpReg.ExtractSingleValue(_PageContent, RegString.SearchPageUrlRegex)
                    Catch ex As Exception
                        tmpPagerUrl = ""
                    End Try

                    'Get the total page, and pass in the parameter to generate the table
                    'call the function to generate the pager for the recipes
                    total = CInt(tmpTotalPage)
                    pager = tmpPagerParser.Generate(total, tmpPagerUrl)

                    'Assign the regex value to the variables
                    tmpRecipeUrls = tmpReg.ExtractMultiValue(_PageContent, RegString.SearchContentRegex)

                    'return the Recipe Datatable
                    Dim tmpTable As RecipeDataTable = tmpSearchParser.Parse(tmpRecipeUrls.Item(0))
                    Return tmpTable

                End If
            Catch ex As WebException
                _IsRecipeFound = False
                Return Nothing
            Catch ex As Exception
                Throw ex
            End Try
        End Function


#End Region

    End Class

End Namespace
