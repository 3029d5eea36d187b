' Runs a regular expression given as a two-element string array against input text, either to test
' for a match or to pull out matched text. Element 0 is the pattern and element 1 names the group
' to return. The Single and Multi wrappers only fix the options, ignore-case or multiline, and
' pass the call to HasValue or Extract.
Imports System.Text.RegularExpressions
Namespace Core

    Public Class RegUtils

        Function HasValue(ByVal input As String, ByVal regStr() As String, ByVal options As RegexOptions) As Boolean

            Try
                ' Both elements are read, so an array shorter than two throws
                ' IndexOutOfRangeException, which reaches the caller through the catch.
                Dim pattern As String = regStr(0)
                Dim targetgroups As String = regStr(1)

                Return Regex.IsMatch(input, pattern, options)
            Catch ex As Exception
                Throw ex
            End Try

        End Function

        Function Extract(ByVal input As String, ByVal regstr() As String, ByVal options As RegexOptions) As ArrayList

            Try

                Dim pattern As String = regstr(0)
                Dim targetgroups As String = regstr(1)

                Dim myMC As MatchCollection = Regex.Matches(input, pattern, options)


                ' No match is a failure here, not an empty list, which lets ExtractSingleValue
                ' take item 0 without a check.
                If myMC.Count = 0 Then Throw New Exception("Cannot extract the value")

                Dim valuearray As New ArrayList
                Dim m As Match
                Dim i As Integer = 0

                For Each m In myMC

                    If targetgroups = "0" Then

                        valuearray.Insert(i, m.Groups(0).Value)

                    Else

                        ' A group name the pattern lacks gives an empty string for each match, not
                        ' an error. For example, two matches whose TitleValue is Pie and Cake give
                        ' the list Pie, Cake.
                        valuearray.Insert(i, m.Groups(targetgroups).Value)

                    End If
                    ' Each match goes after the one before it, so the list keeps the input's order.
                    i += 1

                Next m

                Return valuearray

            Catch ex As Exception

                Throw ex

            End Try

        End Function

        Function ExtractSingleValue(ByVal input As String, ByVal regstr() As String) As String
            'return s tring 

            Return CType(Extract(input, regstr, RegexOptions.IgnoreCase)(0), String)

        End Function

        ''' <summary>
        ''' Multiline lets ^ and $ match at each line break. Unlike the single versions, this is
        ''' case-sensitive.
        ''' </summary>
        Function ExtractMultiValue(ByVal input As String, ByVal regstr() As String) As ArrayList
            'return arraylist
            'option as multiline
            Return Extract(input, regstr, RegexOptions.Multiline)
        End Function

        Function HasSingleValue(ByVal input As String, ByVal regstr() As String) As Boolean
            'return boolean

            Return HasValue(input, regstr, RegexOptions.IgnoreCase)

        End Function

        Function HasMultiValue(ByVal input As String, ByVal regstr() As String) As Boolean
            'return boolean 
            'optoin as  multiline

            Return HasValue(input, regstr, RegexOptions.Multiline)
        End Function

    End Class

End Namespace
