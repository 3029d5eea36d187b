' Turns a search-results HTML fragment into recipe rows. Parse removes line breaks and tabs, then
' splits the text into rows and cells. For each row with the expected cell count, it fills a new
' Recipe from the first three cells through the RegString expressions and inserts it into _dtRep.
' Rows accumulate in that same table across calls, and Parse returns it.
Option Strict Off

Imports System.Text.RegularExpressions
Imports CookBookLibs.DataType
Imports RegExpert.FoodTV
Namespace Parser
    Public Class SearchContentIntelExec
        Private _dtRep As New RecipeDataTable("SearchContent")
        Private _regutils As New RegExpert.Core.RegUtils

        Public Property RecipeTable() As RecipeDataTable
            Get
                Return _dtRep
            End Get
            Set(ByVal Value As RecipeDataTable)
                _dtRep = Value
            End Set
        End Property

        Public Function Parse(ByVal input As String) As RecipeDataTable
            Try
                Dim tmp() As String
                Dim arrRow As ArrayList
                Dim arrtd() As String
                Dim strline As String
                Dim i As Integer
                Dim rep As Recipe

                input = Replace(input, ControlChars.Cr, "")     'remove \r (return)
                input = Replace(input, ControlChars.Lf, "")         'remove \n (newline)
                input = Replace(input, ControlChars.Tab, "")          'remove \t (tab)
                input = Replace(input, ControlChars.NewLine, "")
                ' Once line breaks are gone, each row boundary appears literally as </tr><tr>.
                tmp = Split(input, "</tr><tr>")

                arrRow = New ArrayList
                For i = 0 To tmp.Length - 1
                    strline = tmp(i)
                    arrtd = Split(strline, "</td>")

                    ' Splitting on </td> yields one piece per cell plus the text after the last
                    ' one, so 5 pieces means four cells; any other chunk is skipped.
                    If arrtd.Length = 5 Then
                        rep = New Recipe
                        rep.RecipeName = GetTitle(arrtd(0).Trim)
                        rep.SetRecipeFilePath = "http://www.foodnetwork.com" + GetRecipeUrl(arrtd(0).Trim)
                        rep.RecipeAuthor = GetAuthor(arrtd(1).Trim)
                        rep.RecipeLevel = Getlevel(arrtd(2).Trim)
                        _dtRep.Insert(rep)
                    End If
                Next

                Return _dtRep
            Catch ex As Exception
                Throw New Exception("Cannot parse the content", ex)
            End Try
        End Function

        Private Function GetTitle(ByVal input As String) As String
            Return _regutils.ExtractSingleValue(input, RegExpert.FoodTV.RegString.SearchRecipeTitleRegex)
        End Function

        ''' <summary>
        ''' Splits the extracted text on spaces, strips double quotes, and returns the first token
        ''' starting with href= (any case) minus that prefix: href="/r/1.html" gives /r/1.html. If
        ''' no token matches, the function yields Nothing.
        ''' </summary>
        Private Function GetRecipeUrl(ByVal input As String) As String
            Dim str As String = _regutils.ExtractSingleValue(input, RegExpert.FoodTV.RegString.SearchRecipeUrlRegex)

            Dim strArr() As String = Split(str, " ")
            Dim ptnstr As String = "^href="
            Dim regstr As New Regex(ptnstr, RegexOptions.IgnoreCase)
            Dim strKey As String
            Dim i As Integer
            For i = 0 To strArr.Length - 1
                strArr(i) = Replace(strArr(i), """", "")
                If regstr.IsMatch(strArr(i).Trim) Then
                    strKey = Regex.Replace(strArr(i).Trim, ptnstr, "")
                    Return strKey
                End If
            Next
        End Function

        Private Function GetAuthor(ByVal input As String) As String
            Return _regutils.ExtractSingleValue(input, RegExpert.FoodTV.RegString.SearchRecipeAuthorRegex)
        End Function

        ''' <summary>
        ''' Removes every &amp;nbsp; entity, so Easy&amp;nbsp; gives Easy.
        ''' </summary>
        Public Function Getlevel(ByVal input As String) As String
            Dim str As String
            str = _regutils.ExtractSingleValue(input, RegExpert.FoodTV.RegString.SearchRecipeLevelRegex)
            Return Replace(str, "&nbsp;", "")
        End Function

    End Class
End Namespace
