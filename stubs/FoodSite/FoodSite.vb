''' <summary>
''' Stand-in for the FoodTV web site (web.foodnetwork.com and www.foodnetwork.com), which can't be
''' reached from here. It listens on 127.0.0.1, at the port given as its first argument, and
''' answers the proxy-style requests that the program sends through http_proxy: the recipe
''' search, its further pages and each recipe's page, all made from the recipes in recipes.xml,
''' sent in windows-1252, which the Content-Type names. Anything else gets 404.
''' </summary>
Public Class FoodSite

    Private Const RecipesOnAPage As Integer = 2
    Private Shared mRecipes As XmlNodeList

    Public Shared Sub Main(ByVal args() As String)
        Dim data As New XmlDocument
        data.Load(If(args.Length > 1, args(1), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "recipes.xml")))
        mRecipes = data.SelectNodes("/recipes/recipe")

        Dim listener As New TcpListener(IPAddress.Loopback, CInt(args(0)))
        listener.Start()
        Console.WriteLine("FoodSite listening on 127.0.0.1:" & args(0))
        Do
            Dim client As TcpClient = listener.AcceptTcpClient()
            Dim worker As New Threading.Thread(Sub() Answer(client))
            worker.IsBackground = True
            worker.Start()
        Loop
    End Sub

    Private Shared Sub Answer(ByVal client As TcpClient)
        Using client
            Dim stream As NetworkStream = client.GetStream()
            Dim reader As New StreamReader(stream, Encoding.ASCII)
            Dim requestLine As String = reader.ReadLine()
            Dim host As String = ""
            Dim header As String = reader.ReadLine()
            Do While Not String.IsNullOrEmpty(header)
                If header.StartsWith("Host:", StringComparison.OrdinalIgnoreCase) Then host = header.Substring(5).Trim()
                header = reader.ReadLine()
            Loop
            If requestLine Is Nothing Then Exit Sub

            Dim parts() As String = requestLine.Split(" "c)
            Dim page As String = Nothing
            If parts.Length = 3 AndAlso parts(0) = "GET" Then
                ' A request through a proxy names the whole URL; a direct one names only the path.
                Dim target As String = If(parts(1).StartsWith("/"), "http://" & host & parts(1), parts(1))
                Dim url As Uri = Nothing
                If Uri.TryCreate(target, UriKind.Absolute, url) Then page = MakePage(url)
            End If

            Dim body() As Byte = Encoding.GetEncoding("windows-1252").GetBytes(If(page, "<html><body>Not Found</body></html>"))
            Dim head() As Byte = Encoding.ASCII.GetBytes( _
                If(page Is Nothing, "HTTP/1.1 404 Not Found", "HTTP/1.1 200 OK") & vbCrLf & _
                "Content-Type: text/html; charset=windows-1252" & vbCrLf & _
                "Content-Length: " & body.Length & vbCrLf & _
                "Connection: close" & vbCrLf & vbCrLf)
            stream.Write(head, 0, head.Length)
            stream.Write(body, 0, body.Length)
        End Using
    End Sub

    ''' <summary>The page at this URL, or Nothing when the site has none.</summary>
    Private Shared Function MakePage(ByVal url As Uri) As String
        Dim host As String = url.Host.ToLowerInvariant()
        Dim found As Match
        If host = "web.foodnetwork.com" Then
            If url.AbsolutePath = "/food/web/searchResults" Then Return SearchPage(url, 1)
            found = Regex.Match(url.AbsolutePath, "^/food/web/searchResults/(\d+),00\.html$")
            If found.Success Then Return SearchPage(url, CInt(found.Groups(1).Value))
        ElseIf host = "www.foodnetwork.com" Then
            found = Regex.Match(url.AbsolutePath, "^/food/recipes/recipe/0,1,FOOD_(\d+),00\.html$")
            If found.Success Then
                For Each recipe As XmlElement In mRecipes
                    If recipe.GetAttribute("id") = found.Groups(1).Value Then Return RecipePage(recipe)
                Next
            End If
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' One page of the recipes whose names hold every search word, with the page count, a link to
    ''' each page and a table row a recipe.
    ''' </summary>
    Private Shared Function SearchPage(ByVal url As Uri, ByVal pageNumber As Integer) As String
        Dim searchString As String = ""
        For Each pair As String In url.Query.TrimStart("?"c).Split("&"c)
            If pair.StartsWith("searchString=") Then searchString = pair.Substring(13)
        Next
        Dim words() As String = Uri.UnescapeDataString(searchString.Replace("+", " ")).Split( _
            New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)

        Dim matches As New List(Of XmlElement)
        For Each recipe As XmlElement In mRecipes
            Dim name As String = recipe.GetAttribute("name")
            If words.Length > 0 AndAlso Array.TrueForAll(words, Function(word) name.IndexOf(word, StringComparison.OrdinalIgnoreCase) >= 0) Then
                matches.Add(recipe)
            End If
        Next

        Dim html As New StringBuilder("<html><body>" & vbLf)
        Dim pageCount As Integer = (matches.Count + RecipesOnAPage - 1) \ RecipesOnAPage
        If matches.Count = 0 Then
            html.Append("<p class='headline1'> 0 found for " & WebUtility.HtmlEncode(String.Join(" ", words)) & "</p>" & vbLf)
        ElseIf pageNumber > pageCount Then
            Return Nothing
        Else
            html.Append("<table><tr><td width=""50%"" class=""bodytext"">Page " & pageNumber & " of " & pageCount & "</td></tr></table>" & vbLf)
            If pageCount > 1 Then
                For link As Integer = 1 To pageCount
                    html.Append("<a href=""http://web.foodnetwork.com/food/web/searchResults/" & link & ",00.html?searchString=" & _
                                searchString & """>" & link & "</a>" & vbLf)
                Next
            End If
            html.Append("<table>" & vbLf)
            For index As Integer = (pageNumber - 1) * RecipesOnAPage To Math.Min(pageNumber * RecipesOnAPage, matches.Count) - 1
                Dim recipe As XmlElement = matches(index)
                Dim cell As String = "<td class=""recipeSrchRow" & (index Mod 2 + 1) & """>"
                html.Append("<tr>" & cell & "<a href=""/food/recipes/recipe/0,1,FOOD_" & recipe.GetAttribute("id") & ",00.html"">" & _
                            recipe.GetAttribute("name") & "</a></td>" & _
                            cell & "<a href=""/food/chefs/" & recipe.GetAttribute("author").ToLowerInvariant().Replace(" ", "_") & """>" & _
                            recipe.GetAttribute("author") & "</a></td>" & _
                            cell & "&nbsp;" & recipe.GetAttribute("level") & "</td>" & cell & "&nbsp;</td>" & vbLf & "</tr>" & vbLf)
            Next
            html.Append("</table>" & vbLf)
        End If
        html.Append("</body></html>" & vbLf)
        Return html.ToString()
    End Function

    ''' <summary>A recipe's page: title, author, difficulty, then its ingredients and procedure.</summary>
    Private Shared Function RecipePage(ByVal recipe As XmlElement) As String
        Dim html As New StringBuilder("<html><body>" & vbLf)
        html.Append("<span class=""headline1"">" & recipe.GetAttribute("name") & "</span>" & vbLf)
        html.Append("<p>Recipe courtesy " & recipe.GetAttribute("author") & "</p>" & vbLf)
        html.Append("<p><b>Difficulty:</b> " & recipe.GetAttribute("level") & "</p>" & vbLf)
        html.Append("<span class=""bodytext"">")
        For Each ingredient As XmlNode In recipe.SelectNodes("ingredient")
            html.Append(ingredient.InnerText & "<BR>" & vbLf)
        Next
        html.Append("</span>" & vbLf)
        html.Append("<span class=""bodytext"">" & recipe.SelectSingleNode("procedure").InnerText & "</span>" & vbLf)
        html.Append("</body></html>" & vbLf)
        Return html.ToString()
    End Function

End Class
