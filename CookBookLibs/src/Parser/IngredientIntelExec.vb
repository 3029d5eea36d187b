' Sorts a list of text lines into an ingredient block and a procedure block, depending on whether
' RunIntel on an IngredientIntel built from the line returns True. The constructor does all the
' sorting, appending each line plus a line break to the matching builder in input order. The
' formatted properties run Formatting once on first read and then cache the result behind a flag.
' The cache stays valid because nothing changes the builders after construction.
Option Strict On

Imports System.Text
Namespace Parser
Public Class IngredientIntelExec
    Private _IngIntel As IngredientIntel
    Private _IngText As New StringBuilder
    Private _PcdText As New StringBuilder
    Private _FormattedPcdText As String
    Private _FormattedIngText As String
    Private _IsIngFormatted As Boolean = False
    Private _IsPcdFormatted As Boolean = False

    Public Sub New(ByVal input As ArrayList)
        MyBase.New()
        _FormattedIngText = ""
        _FormattedPcdText = ""
        For pos As Integer = 0 To input.Count - 1
            _IngIntel = New IngredientIntel(CType(input.Item(pos), String))
            If _IngIntel.RunIntel = True Then
                _IngText.Append(input.Item(pos))
                _IngText.Append(ControlChars.NewLine)
            Else
                _PcdText.Append(input.Item(pos))
                _PcdText.Append(ControlChars.NewLine)
            End If
        Next
    End Sub

    Public ReadOnly Property RawIngredientText() As String
        Get
            Return _IngText.ToString
        End Get
    End Property

    Public ReadOnly Property FormattedIngredientText() As String
        Get
            If _IsIngFormatted = False Then
                _FormattedIngText = Formatting(_IngText.ToString)
                _IsIngFormatted = True
            End If
            Return _FormattedIngText
        End Get

    End Property

    Public ReadOnly Property RawProcedureText() As String
        Get
            Return _PcdText.ToString
        End Get
    End Property

    Public ReadOnly Property FormattedProcedureText() As String
        Get
            If _IsPcdFormatted = False Then
                _FormattedPcdText = Formatting(_PcdText.ToString)
                _IsPcdFormatted = True
            End If
            Return _FormattedPcdText
        End Get

    End Property
    ''' <summary>
    ''' Removes every LF first, which leaves the CR of each appended break, and only then replaces
    ''' literal &lt;BR&gt; and &lt;P&gt; tags (case-sensitive) with CR LF, so the new breaks
    ''' survive. For example, a&lt;BR&gt;b CR LF c CR LF becomes a CR LF b CR c once the trailing CR
    ''' is trimmed.
    ''' </summary>
    Private Function Formatting(ByVal input As String) As String
        Dim regstr As String = "\<BR\>"
        Dim specialStr As String = "\<P\>"
        Dim temp As String
        temp = System.Text.RegularExpressions.Regex.Replace(input, ControlChars.Lf, "", System.Text.RegularExpressions.RegexOptions.Multiline)
        temp = System.Text.RegularExpressions.Regex.Replace(temp, regstr, ControlChars.NewLine, System.Text.RegularExpressions.RegexOptions.None)
        temp = System.Text.RegularExpressions.Regex.Replace(temp, specialStr, ControlChars.NewLine, System.Text.RegularExpressions.RegexOptions.None)
        temp = temp.TrimEnd(ControlChars.Cr)
        Formatting = temp

    End Function

End Class
End Namespace
