Imports System.Data
Imports CookBookLibs.CBML

Namespace DataType
	''' <summary>
	''' A DataTable of cookbooks keyed by CookbookID that also carries the cookbook index in HashML.
	''' The rows and the index are separate copies, and the data portal keeps them in step.
	''' </summary>
	Public Class CookBookDataTable
		Inherits DataTable

		Private mCookbookHash As CookBooksML

		Public Sub New(ByVal pCookbookTableName As String)
			MyBase.New(pCookbookTableName)
			Debug.IndentLevel += 1
			mCookbookHash = New CookBooksML
			ConstructColumnProperty()
			Debug.IndentLevel -= 1
		End Sub

		Public Property HashML() As CookBooksML
			Get
				Return mCookbookHash
			End Get
			Set(ByVal Value As CookBooksML)
				mCookbookHash = Value
			End Set
		End Property
		''' <summary>
		''' Set the column property for Datatable
		''' </summary>	     
		''' <remarks>This is called every time the Dataset is created
		''' Constraits are set here </remarks>
		Private Sub ConstructColumnProperty()
			Debug.IndentLevel += 1
			Dim pdcCookbookID, pdcCookbookObj As DataColumn
			Dim pdcCookbookPrimaryKey(0) As DataColumn
			Dim theCookbookObj As New CookBook

			'CookbookID
			pdcCookbookID = New DataColumn
			With pdcCookbookID
				' Column types come from a fresh CookBook's values, so each of these properties
				' must return a non-null value by default.
				.DataType = theCookbookObj.CookbookID.GetType
				.ColumnName = "CookbookID"
				.Caption = "ID"
				.AutoIncrement = False
				' The ID cannot change after a row is added, which is why Update never assigns it.
				.ReadOnly = True
				.Unique = True
			End With
			Columns.Add(pdcCookbookID)

			'CookbookName
			pdcCookbookObj = New DataColumn
			With pdcCookbookObj
				.DataType = theCookbookObj.CookbookName.GetType
				.ColumnName = "CookbookName"
				.Caption = "Name"
				.AutoIncrement = False
				.ReadOnly = False
				.Unique = False
			End With
			Columns.Add(pdcCookbookObj)

			'CookbookDescription
			pdcCookbookObj = New DataColumn
			With pdcCookbookObj
				.DataType = theCookbookObj.CookbookDescription.GetType
				.ColumnName = "CookbookDescription"
				.Caption = "Description"
				.AutoIncrement = False
				.ReadOnly = False
				.Unique = False
			End With
			Columns.Add(pdcCookbookObj)

			'CookbookLastModified
			pdcCookbookObj = New DataColumn
			With pdcCookbookObj
				.DataType = theCookbookObj.CookbookLastModified.GetType
				.ColumnName = "CookbookLastModified"
				.Caption = "LastModified"
				.AutoIncrement = False
				.ReadOnly = False
				.Unique = False
			End With
			Me.Columns.Add(pdcCookbookObj)

			'CookbookDirectory
			pdcCookbookObj = New DataColumn
			With pdcCookbookObj
				.DataType = theCookbookObj.CookbookDirectory.GetType
				.ColumnName = "CookbookDirectory"
				.Caption = "Directory"
				.AutoIncrement = False
				.ReadOnly = False
				.Unique = False
			End With
			Me.Columns.Add(pdcCookbookObj)

			' Make PrimaryKey constraint
			pdcCookbookPrimaryKey(0) = Me.Columns("CookbookID")
			' The key lets Rows.Find and Rows.Contains look rows up by ID. Adding a second row
			' with the same ID throws.
			Me.PrimaryKey = pdcCookbookPrimaryKey
			Debug.IndentLevel -= 1
		End Sub

		''' <summary>
		''' Controls loading of the datatable with the hashtable
		''' </summary>
		''' <remarks>This is used directly in the DataController 
		''' when Select request comes in.</remarks>
		Public Sub LoadHash2DataTable()
			Debug.IndentLevel += 1

			Dim drcookbook As DataRow
			Dim ocookbookKey As Object
			Dim ocookbookML As CookBookML
			' Rows are appended, not replaced, so loading twice into the same table throws on the
			' repeated IDs. Hashtable order is undefined, so row order is too.
			For Each ocookbookKey In Me.mCookbookHash.CookHash.Hashtable.Keys
				ocookbookML = CType(mCookbookHash.CookHash.Hashtable(ocookbookKey), CookBookML)
				'converts the cookbook MLObj to cookbookDRObj
				drcookbook = Me.NewRow()
				drcookbook("CookbookID") = ocookbookML.CookbookID
				drcookbook("CookbookName") = ocookbookML.CookbookName
				drcookbook("CookbookDescription") = ocookbookML.CookbookDescription
				drcookbook("CookbookLastModified") = ocookbookML.CookbookLastModified
				drcookbook("CookbookDirectory") = ocookbookML.CookbookDirectory
				Me.Rows.Add(drcookbook)
			Next
			Debug.IndentLevel -= 1
		End Sub

		''' <summary>
		''' Make a relationship between Cookbook and Recipe Datatables
		''' </summary>
		''' <param name="pdtRep">Recipe Datatable</param>
		''' <returns></returns>
		''' <remarks>This must be called from the RecipeDatatable</remarks>
		Public Function setRelationship(ByVal pdtRep As RecipeDataTable) As DataRelation

			' The relation is returned but not added to any DataSet. Both CookbookID columns must
			' share a data type. It is made without constraints, so the cookbook rows can be cleared
			' and reloaded while recipes are loaded.
			Dim relCookbook As System.Data.DataRelation = New DataRelation("Cookbook relationship", _
														Me.Columns("CookbookID"), pdtRep.Columns("CookbookID"), False)
			Return relCookbook

		End Function

		''' <summary>
		''' Byval function to Insert a Cookbook object to the Datatable
		''' </summary>
		'''<param name="cookObj">Cookbook Object to be inserted</param>
		''' <remarks>Call this method to insert row to Datatable</remarks>
		Public Sub Insert(ByVal cookObj As CookBook)
			Debug.IndentLevel += 1
			Dim drCookBook As DataRow = Me.NewRow() ' create new empty row
			drCookBook("CookbookID") = cookObj.CookbookID
			drCookBook("CookbookName") = cookObj.CookbookName
			drCookBook("CookbookDescription") = cookObj.CookbookDescription
			drCookBook("CookbookLastModified") = cookObj.CookbookLastModified
			drCookBook("CookbookDirectory") = cookObj.CookbookDirectory
			Me.Rows.Add(drCookBook)      ' Explicit add to the collection
			Debug.IndentLevel -= 1
		End Sub

		''' <summary>
		''' Byval function to Update a Cookbook object in the Datatable
		''' </summary>
		''' <param name="cookObj"></param>
		''' <remarks>The cookObj is refreshed before updating the Datatable row</remarks>
		Public Sub Update(ByVal cookObj As CookBook)
			Debug.IndentLevel += 1
			' Find returns Nothing when no row has this ID.
			Dim drCookbook As DataRow = Me.Rows.Find(cookObj.CookbookID)	 ' Find the row based on ID

			' Refresh runs before the copy, so the row gets the values as Refresh leaves them.
			cookObj.Refresh()
			drCookbook("CookbookName") = cookObj.CookbookName
			drCookbook("CookbookDescription") = cookObj.CookbookDescription
			drCookbook("CookbookLastModified") = cookObj.CookbookLastModified
			drCookbook("CookbookDirectory") = cookObj.CookbookDirectory
			Debug.IndentLevel -= 1
		End Sub

		''' <summary>
		''' Byval function to remove Cookbook object from the Datatable
		''' </summary>
		''' <param name="cookObj"></param>
		''' <remarks>Call this method to remove row from the Datatable</remarks>
		Public Sub Delete(ByVal cookObj As CookBook)
			Debug.IndentLevel += 1
			Dim drCookbook As DataRow = Me.Rows.Find(cookObj.CookbookID)	 ' Find the row based on ID
			' Remove drops the row outright instead of marking it Deleted, so RejectChanges cannot
			' bring it back.
			Me.Rows.Remove(drCookbook)						 ' Explicit remove
			Debug.IndentLevel -= 1
		End Sub

		''' <summary>
		''' Function to fetch a Cookbook row as a datarow from Datatable
		''' </summary>
		''' <param name="cookObj">Cookbook object to be matched</param>
		''' <returns>DataRow</returns>
		''' <remarks>Use this method to locate Cookbook datarows in Datatable</remarks>
		Public Function Item(ByVal cookObj As CookBook) As DataRow
			Debug.IndentLevel += 1
			Dim drCookbook As DataRow = Me.Rows.Find(cookObj.CookbookID)
			Debug.IndentLevel -= 1
			Return drCookbook
		End Function

		''' <summary>
		''' Function to fetch row from Datatable and return CookBook
		''' </summary>
		''' <param name="drObj">Datarow for Cookbook</param>
		''' <returns>Cookbook object</returns>
		''' <remarks>Use this method to locate Cookbook in Datatable</remarks>
		Public Function Item(ByVal drObj As DataRow) As CookBook
			Debug.IndentLevel += 1
			Dim cookObj As New CookBook
			' The row is looked up again by ID, so drObj may be a copy, but its ID must exist in
			' this table.
			drObj = Me.Rows.Find(drObj("CookbookID"))
			cookObj.SetCookbookID = drObj("CookbookID").ToString
			cookObj.CookbookName = drObj("CookbookName").ToString
			cookObj.CookbookDescription = drObj("CookbookDescription").ToString
			' Throws if the stored value is DBNull.
			cookObj.CookbookLastModified = CType(drObj("CookbookLastModified"), Date)
			cookObj.CookbookDirectory = CType(drObj("CookbookDirectory"), String)
			Debug.IndentLevel -= 1
			Return cookObj
		End Function
	End Class
End Namespace
