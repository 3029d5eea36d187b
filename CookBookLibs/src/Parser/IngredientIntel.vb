' Scores a block of text, split into lines, to judge whether it reads like an ingredient list.
' RunIntel resets the score and runs three line checks in a fixed order, each adding one point per
' matching line: starts with a digit once a leading <BR> is stripped, shorter than 70 characters,
' and ends in a word followed by a colon. The text passes when the total reaches 7. For example,
' "2 eggs", "1 cup flour", "Salt:" score 2 + 3 + 1 = 6, which fails.
#Region " Imports "

Imports System.Text.RegularExpressions
Imports CookBookLibs.DataType

#End Region

Namespace Parser
    Public Class IngredientIntel

#Region " Member Variables "

        ''' <summary>
        ''' Anchored to the first character, so a line with leading spaces does not match.
        ''' </summary>
        Private Const _IsBeganWithNumberRegex As String = "(^\d)(.*)"
        ''' <summary>
        ''' Matches only an uppercase &lt;BR&gt;, because Regex is case-sensitive by default.
        ''' </summary>
        Private Const _IsBeganWithBRRegex As String = "(^\<BR\>)(.*)"
        ''' <summary>
        ''' The colon must directly follow a word character at the very end: "Sauce:" matches, but
        ''' "For the sauce :" does not.
        ''' </summary>
        Private Const _IsEndWithTitleColonRegex As String = "([\w]+\:$)"
        Private Const _MaxLineLength As Integer = 70
        Private Const _PassingPoint As Integer = 7
        Private _TotalPoint As Integer
        Private _Result As Boolean
        Private _Data() As String

#End Region

#Region " Constructors "

        Sub New(ByVal input As String)
            ' Only LF splits lines, so in CRLF text each line keeps a trailing CR that counts
            ' toward its length in IsShortLine.
            _Data = Split(input, vbLf)
            _TotalPoint = 0
            _Result = False
        End Sub

#End Region

#Region " Private Methods "
        Private Sub IsBeganWithNumber()
            'If is valid, why bother calling each function to process it
            If Not _Result Then
                For i As Integer = 0 To _Data.Length - 1
                    If ValidateByRegex(_Data(i).Trim, _IsBeganWithBRRegex) Then
                        ' Removes the leading spaces and the <BR> after them from the stored line,
                        ' so later checks see the shortened line.
                        _Data(i) = _Data(i).TrimStart.Remove(0, 4)
                    End If
                    ' The digit test runs on the stored, untrimmed line. "<BR>2 eggs" scores once
                    ' the <BR> is stripped, but " 2 eggs" with a leading space does not.
                    If ValidateByRegex(_Data(i), _IsBeganWithNumberRegex) = True Then
                        _TotalPoint = _TotalPoint + 1
                    End If
                Next
            End If
            IsPass()
        End Sub
        Private Sub IsBeganWithBR()
            'If is valid, why bother calling each function to process it
            If Not _Result Then
                For i As Integer = 0 To _Data.Length - 1
                    If ValidateByRegex(_Data(i).Trim, _IsBeganWithBRRegex) = True Then
                        _TotalPoint = _TotalPoint + 1
                    End If
                Next
            End If
            IsPass()
        End Sub
        Private Sub IsShortLine()
            'If is valid, why bother calling each function to process it
            If Not _Result Then
                For i As Integer = 0 To _Data.Length - 1
                    Dim tmpLen As Integer = _Data(i).Length
                    ' Empty lines count as short too. For example, text ending in a line feed
                    ' gains a point from the blank last line.
                    If tmpLen < _MaxLineLength Then
                        _TotalPoint = _TotalPoint + 1
                    End If
                Next
            End If
            IsPass()
        End Sub
        Private Sub IsEndWithTitleColon()
            'If is valid, why bother calling each function to process it
            If Not _Result Then
                For i As Integer = 0 To _Data.Length - 1
                    ' Trimming first lets a line with trailing spaces or a CR still match the end
                    ' anchor.
                    If ValidateByRegex(_Data(i).Trim, _IsEndWithTitleColonRegex) = True Then
                        _TotalPoint = _TotalPoint + 1
                    End If
                Next
            End If
            IsPass()
        End Sub
        Private Function ValidateByRegex(ByVal input As String, ByVal pattern As String) As Boolean
            ' IsMatch searches the whole string, so the anchors in each pattern are what limit
            ' where a match may fall.
            If Regex.IsMatch(input, pattern) = True Then
                ValidateByRegex = True
            Else
                ValidateByRegex = False
            End If
        End Function
#End Region

#Region " Public Methods "
        Private Sub Processing()
            ' Order matters: IsBeganWithNumber strips <BR> from the stored lines before
            ' IsShortLine measures them, so those lines count as four characters shorter.
            Call IsBeganWithNumber()
            Call IsShortLine()
            Call IsEndWithTitleColon()
        End Sub
        Public Function RunIntel() As Boolean
            ' The score is reset so that repeated runs do not add up. The lines already stripped
            ' of <BR> stay that way, so a second run gives the same score.
            _TotalPoint = 0
            Call Processing()
            Return IsPass()
        End Function

        Public Function IsPass() As Boolean
            ' The threshold is inclusive: exactly 7 points passes.
            If _TotalPoint >= _PassingPoint Then
                IsPass = True
            Else
                IsPass = False
            End If
        End Function
#End Region

    End Class
End Namespace
