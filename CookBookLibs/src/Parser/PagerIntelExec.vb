' Builds a table of numbered page links from one page address. Generate adds rows to the table
' created with the object, or to one assigned through the DataTable property, which must then have
' PageID and PageUrl columns.
Option Strict On

Imports System.Text.RegularExpressions

Namespace Parser
    Public Class PagerIntelExec
        Private _dt As DataTable = ConstructStructure()

        Public Property DataTable() As System.Data.DataTable
            Get
                Return _dt
            End Get
            Set(ByVal Value As System.Data.DataTable)
                _dt = Value
            End Set
        End Property

        ''' <summary>
        ''' For each page from 1 to totalpage, every match of the digits-then-,00.html pattern is
        ''' replaced with that number, so list_3,00.html with totalpage 2 gives rows (1,
        ''' list_1,00.html) and (2, list_2,00.html). An empty pageurl gives a single row (1, empty).
        ''' Rows accumulate across calls and PageID is unique, so repeating a page number makes
        ''' Rows.Add throw.
        ''' </summary>
        Public Function Generate(ByVal totalpage As Integer, ByVal pageurl As String) As DataTable
            Dim rowcour As DataRow
            Dim ptnstr As String = "\d+,00.html"
            Dim pagerFile As Integer
            Dim newPagerFileName As String
            Dim newPagerURLString As String

            If pageurl <> "" Then
                For pagerFile = 1 To totalpage
                    newPagerFileName = pagerFile.ToString & ",00.html"
                    newPagerURLString = Regex.Replace(pageurl, ptnstr, newPagerFileName)

                    rowcour = _dt.NewRow()
                    rowcour.Item("PageID") = pagerFile
                    rowcour.Item("PageUrl") = newPagerURLString
                    _dt.Rows.Add(rowcour)
                Next
                Return _dt
            End If
            rowcour = _dt.NewRow()
            rowcour.Item("PageID") = 1
            rowcour.Item("PageUrl") = ""
            _dt.Rows.Add(rowcour)
            Return _dt
        End Function

        ''' <summary>
        ''' PageID is ReadOnly, which still lets Generate set it on a new row before that row is
        ''' added.
        ''' </summary>
        Private Function ConstructStructure() As DataTable
            Dim workTable As New DataTable("PagerTable")
            Dim varColumn As DataColumn

            'page Id
            varColumn = New DataColumn
            varColumn.DataType = GetType(System.Int32)
            varColumn.ColumnName = "PageID"
            varColumn.Caption = "Page ID"
            varColumn.AutoIncrement = False
            varColumn.ReadOnly = True
            varColumn.Unique = True
            workTable.Columns.Add(varColumn)

            'page url
            varColumn = New DataColumn
            varColumn.DataType = GetType(System.String)
            varColumn.ColumnName = "PageUrl"
            varColumn.Caption = "Page Url"
            varColumn.AutoIncrement = False
            varColumn.ReadOnly = False
            varColumn.Unique = False
            workTable.Columns.Add(varColumn)

            Return workTable
        End Function
    End Class
End Namespace
