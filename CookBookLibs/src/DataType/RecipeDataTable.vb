' Holds recipes in a DataTable whose columns mirror Recipe's properties and are keyed by RecipeID.
' The constructor builds the schema first. Insert, Update and Delete then move values between
' Recipe objects and rows. RecipeOverView copies one cookbook's rows into a separate sorted
' DataView, and RecipeSingleView turns one row back into a Recipe. Every method raises
' Debug.IndentLevel on entry and lowers it before returning, so debug output written in between is
' nested one level deeper.
Namespace DataType
Public Class RecipeDataTable
    Inherits DataTable
    ''' <summary>
    ''' This field and dccSingleView are both assigned Me.Columns, so each refers to the table's own
    ''' column collection rather than to a separate list.
    ''' </summary>
    Private dccOverview As DataColumnCollection
    Private dccSingleView As DataColumnCollection

    Public Sub New(ByVal pTableName As String)
        'construct Datatable 
        MyBase.New(pTableName)
        Debug.IndentLevel += 1
        'the following part is to construct columns' propery
        ConstructColumnProperty()

        'construct column for 2 view
        dccOverview = Me.Columns
        dccSingleView = Me.Columns
        Debug.IndentLevel -= 1
    End Sub

    ''' <summary>
    ''' Adds eleven columns and makes RecipeID the primary key; the other methods address the
    ''' columns by these exact names. Each DataType is the runtime type of the matching property's
    ''' value on a freshly constructed Recipe, so the schema follows Recipe's defaults.
    ''' </summary>
    Private Sub ConstructColumnProperty()
        Debug.IndentLevel += 1
        Dim wColumn As DataColumn
        Dim rep As New Recipe
        Dim PrimaryKey(0) As DataColumn

        'rep ID
        wColumn = New DataColumn
        wColumn.DataType = rep.RecipeID.GetType
        wColumn.ColumnName = "RecipeID"
        wColumn.Caption = "ID"
        wColumn.AutoIncrement = False
        ' ReadOnly only blocks changes once a row is in the table, so Insert can still set the ID
        ' on a new row, while Update must leave it alone.
        wColumn.ReadOnly = True
        wColumn.Unique = True
        MyBase.Columns.Add(wColumn)

        'rep name
        wColumn = New DataColumn
        wColumn.DataType = rep.RecipeName.GetType
        wColumn.ColumnName = "RecipeName"
        wColumn.Caption = "Name"
        wColumn.AutoIncrement = False
        wColumn.ReadOnly = False
        wColumn.Unique = False
        MyBase.Columns.Add(wColumn)

        'rep author
        wColumn = New DataColumn
        wColumn.DataType = rep.RecipeAuthor.GetType
        wColumn.ColumnName = "RecipeAuthor"
        wColumn.Caption = "Author"
        wColumn.AutoIncrement = False
        wColumn.ReadOnly = False
        wColumn.Unique = False
        MyBase.Columns.Add(wColumn)

        'rep level
        wColumn = New DataColumn
        wColumn.DataType = rep.RecipeLevel.GetType
        wColumn.ColumnName = "RecipeLevel"
        wColumn.Caption = "Level"
        wColumn.AutoIncrement = False
        wColumn.ReadOnly = False
        wColumn.Unique = False
        MyBase.Columns.Add(wColumn)

        'rep ings
        wColumn = New DataColumn
        wColumn.DataType = rep.RecipeIngredients.GetType
        wColumn.ColumnName = "RecipeIngredients"
        wColumn.Caption = "Ingredients"
        wColumn.AutoIncrement = False
        wColumn.ReadOnly = False
        wColumn.Unique = False
        MyBase.Columns.Add(wColumn)

        'rep total
        wColumn = New DataColumn
        wColumn.DataType = rep.RecipeIngredientsTotal.GetType
        wColumn.ColumnName = "RecipeIngredientsTotal"
        wColumn.Caption = "Total of Ingredient"
        wColumn.AutoIncrement = False
        wColumn.ReadOnly = False
        wColumn.Unique = False
        MyBase.Columns.Add(wColumn)

        'rep procedures
        wColumn = New DataColumn
        wColumn.DataType = rep.RecipeProcedures.GetType
        wColumn.ColumnName = "RecipeProcedures"
        wColumn.Caption = "Procedures"
        wColumn.AutoIncrement = False
        wColumn.ReadOnly = False
        wColumn.Unique = False
        MyBase.Columns.Add(wColumn)

        'rep file path
        wColumn = New DataColumn
        wColumn.DataType = rep.RecipeFilePath.GetType
        wColumn.ColumnName = "RecipeFilePath"
        wColumn.Caption = "File Path"
        wColumn.AutoIncrement = False
        wColumn.ReadOnly = False
        wColumn.Unique = False
        MyBase.Columns.Add(wColumn)

        'rep image file path
        wColumn = New DataColumn
        wColumn.DataType = rep.RecipeImageFilePath.GetType
        wColumn.ColumnName = "RecipeImageFilePath"
        wColumn.Caption = "Image File Path"
        wColumn.AutoIncrement = False
        wColumn.ReadOnly = False
        wColumn.Unique = False
        MyBase.Columns.Add(wColumn)

        wColumn = New DataColumn
        wColumn.DataType = rep.RecipeLastModified.GetType
        wColumn.ColumnName = "RecipeLastModified"
        wColumn.Caption = "Last Modified"
        wColumn.AutoIncrement = False
        wColumn.ReadOnly = False
        wColumn.Unique = False
        MyBase.Columns.Add(wColumn)

        wColumn = New DataColumn
        wColumn.DataType = rep.CookbookID.GetType
        wColumn.ColumnName = "CookbookID"
        wColumn.Caption = "CID"
        wColumn.AutoIncrement = False
        wColumn.ReadOnly = False
        wColumn.Unique = False
        MyBase.Columns.Add(wColumn)

        ' A one-element key lets Rows.Find locate a row by the RecipeID value alone, and Rows.Add
        ' rejects a second row with the same ID.
        PrimaryKey(0) = MyBase.Columns.Item("RecipeID")
        MyBase.PrimaryKey = PrimaryKey
        Debug.IndentLevel -= 1
    End Sub

    ''' <summary>
    ''' Copies every property into a detached row and then adds it; the ID must not already be
    ''' present, or Rows.Add throws a ConstraintException.
    ''' </summary>
    Public Sub Insert(ByVal repObj As Recipe)
        Debug.IndentLevel += 1
        Dim wRow As DataRow = NewRow()
        wRow("RecipeID") = repObj.RecipeID
        wRow("RecipeName") = repObj.RecipeName
        wRow("RecipeAuthor") = repObj.RecipeAuthor
        wRow("RecipeLevel") = repObj.RecipeLevel
        wRow("RecipeIngredients") = repObj.RecipeIngredients
        wRow("RecipeIngredientsTotal") = repObj.RecipeIngredientsTotal
        wRow("RecipeProcedures") = repObj.RecipeProcedures
        wRow("RecipeFilePath") = repObj.RecipeFilePath
        wRow("RecipeImageFilePath") = repObj.RecipeImageFilePath
        wRow("CookbookID") = repObj.CookbookID
        wRow("RecipeLastModified") = repObj.RecipeLastModified

        MyBase.Rows.Add(wRow)
        Debug.IndentLevel -= 1
    End Sub

    ''' <summary>
    ''' The ID is read before Refresh is called, so the row found is the one for the ID the recipe
    ''' held on entry. All fields except the read-only RecipeID are then overwritten. If no row has
    ''' that ID, Find returns Nothing and the first assignment fails.
    ''' </summary>
    Public Sub Update(ByVal repObj As Recipe)
        Debug.IndentLevel += 1
        Dim wRow As DataRow = MyBase.Rows.Find(repObj.RecipeID)
        repObj.Refresh()

        wRow("RecipeName") = repObj.RecipeName
        wRow("RecipeAuthor") = repObj.RecipeAuthor
        wRow("RecipeLevel") = repObj.RecipeLevel
        wRow("RecipeIngredients") = repObj.RecipeIngredients
        wRow("RecipeIngredientsTotal") = repObj.RecipeIngredientsTotal
        wRow("RecipeProcedures") = repObj.RecipeProcedures
        wRow("RecipeFilePath") = repObj.RecipeFilePath
        wRow("RecipeImageFilePath") = repObj.RecipeImageFilePath
        wRow("CookbookID") = repObj.CookbookID
        wRow("RecipeLastModified") = repObj.RecipeLastModified

        Debug.IndentLevel -= 1
    End Sub

    ''' <summary>
    ''' The recipe must already be in the table, since the row from Find is passed straight to
    ''' Remove.
    ''' </summary>
    Public Sub Delete(ByVal repObj As Recipe)
        Debug.IndentLevel += 1
        Dim wRow As DataRow = MyBase.Rows.Find(repObj.RecipeID)
        MyBase.Rows.Remove(wRow)
        Debug.IndentLevel -= 1
    End Sub

    ''' <summary>
    ''' Returns Nothing when no row has that key.
    ''' </summary>
    Public Function Item(ByVal repID As String) As DataRow
        Debug.IndentLevel += 1
        Dim wRow As DataRow = MyBase.Rows.Find(repID)
        Debug.IndentLevel -= 1
        Return wRow
    End Function

    Private Sub RemoveColumnForViews()
        Debug.IndentLevel += 1
        'Remove columns from overview

        dccOverview.Remove("RecipeIngredients")
        dccOverview.Remove("RecipeIngredientTotal")
        dccOverview.Remove("RecipeProcedures")
        dccOverview.Remove("RecipeFilePath")
        dccOverview.Remove("RecipeImageFilePath")
        Debug.IndentLevel -= 1
    End Sub

    ''' <summary>
    ''' Returns a view over copies of the matching rows, so edits made through the view do not reach
    ''' this table.
    ''' </summary>
    Public Function RecipeOverView(ByVal pCookbookID As String) As DataView
        Debug.IndentLevel += 1
        Dim wColumn As DataColumn
        Dim wTable As New DataTable("Recipe")
        Dim wTemp As DataTable
        Dim wDataView As DataView
        Dim strFilter As String

        ' Because dccOverview is this table's own Columns, the Contains test passes for every
        ' column and the new table gets all eleven names and types.
        For Each wColumn In MyBase.Columns
            If dccOverview.Contains(wColumn.ColumnName) Then
                ' A column can belong to one table only, so the view gets its own of that name.
                wTable.Columns.Add(wColumn.ColumnName, wColumn.DataType)
            End If
        Next

        ' IDs are strings of 18 digits, which may start with 0. Quotes in the argument are doubled,
        ' so the filter cannot pick them up.
        strFilter = "CookbookID = '" + Replace(pCookbookID, "'", "''") + "'"
        ' The rows are selected from this table and copied into the view's own.
        wTemp = wTable.Clone()
        ' Clone gives wTemp wTable's columns but no rows, and ImportRow copies each match across
        ' by column name, keeping its row state. An argument of a'b becomes the filter CookbookID
        ' = 'a''b'.
        For Each wRow As DataRow In MyBase.Select(strFilter)
            wTemp.ImportRow(wRow)
        Next

        wDataView = New DataView(wTemp)
        ' With no ASC or DESC given, the view sorts ascending by name.
        wDataView.Sort = "RecipeName"

        Debug.IndentLevel -= 1
        Return wDataView

    End Function

    ''' <summary>
    ''' Quotes the ID the same way RecipeOverView does. If no row matches, Select returns an empty
    ''' array and indexing it throws.
    ''' </summary>
    Public Function RecipeSingleView(ByVal pRecipeID As String) As Recipe
        Debug.IndentLevel += 1
        Dim strFilter As String

        strFilter = "RecipeID = '" + Replace(pRecipeID, "'", "''") + "'"

        Debug.IndentLevel -= 1
        Return New Recipe(MyBase.Select(strFilter)(0))
    End Function
End Class
End Namespace
