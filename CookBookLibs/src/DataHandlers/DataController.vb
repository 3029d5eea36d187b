Imports System
Imports System.Diagnostics
Imports System.IO
Imports System.Security
Imports System.Xml
Imports CookBookLibs.DataType
Imports CookBookLibs.Utils
Imports CookBookLibs.CBML

Namespace DataHandlers
	''' <summary>
	''' Routes create, update, delete and select requests for cookbooks and recipes to the XML
	''' handlers. Only the "XML" source type does any work; "SQL" and any other value throw.
	''' </summary>
	Public Class DataController

#Region "Variable declaration"

		''' <summary>
		''' Set from configuration at the start of every portal call, so it stays Nothing until the
		''' first call.
		''' </summary>
		Private Shared mDataSourceType As String

#End Region

#Region "Properties"
		''' <summary>
		''' Property to access the data source type
		''' </summary>
		Public Shared ReadOnly Property DataSourceType() As String
			Get
				Return mDataSourceType
			End Get
		End Property
#End Region

#Region "Shared Methods"

#Region "Support methods"

		''' <summary>
		''' Method to set the datasource type string
		''' </summary>
		''' <remarks>The method uses the CookBookConfig object to retrieve configuration from the app's config file</remarks>
		Private Shared Sub SetDataSourceType()
			mDataSourceType = CookBookConfig.DataSourceType
		End Sub

		''' <summary>
		''' Method to create a collection of all recipe files in the Cookbook
		''' </summary>
		''' <param name="pCookbook"></param>
		''' <returns>An array of FileInfo</returns>
		''' <remarks>Based on FullName property of the FileInfo Object
		''' one can easily retrieve the file to create a Recipe object 
		''' </remarks>
		Friend Shared Function GetRecipeFileList(ByVal pCookbook As CookBook) As FileInfo()
			' Returns every file in the cookbook's directory that matches the recipe file
			' extension. GetFiles throws if the directory does not exist.
			Debug.IndentLevel += 1
			Dim filePattern As String = "*" + Recipe.RecipeFileExt
			Dim dirInfo As DirectoryInfo = New DirectoryInfo(pCookbook.CookbookDirectory)
			' The indent is restored before GetFiles, so an exception there leaves it balanced.
			Debug.IndentLevel -= 1
			Return dirInfo.GetFiles(filePattern)

		End Function

#End Region

#Region "DataPortal"

#Region "Cookbook shared Create, Update, Select overloaded methods"
		''' <summary>
		''' Shared method to handle Create request for CookBook
		''' </summary>
		''' <param name="inObj"></param>
		''' <param name="outObj"></param>
		''' <remarks> Based on this it calls Each of the ObjectHandler Method</remarks>
		Public Shared Sub DataPortal_Create(ByVal inObj As CookBook, ByRef outObj As CookBookDataTable)

			Debug.IndentLevel += 1

			Dim xml As New XmlHandler

			SetDataSourceType()

			' Both the cookbook and the table are required. A null one throws before anything is
			' written.
			If Not inObj Is Nothing And Not outObj Is Nothing Then
				If DataSourceType = "XML" Then
					' The directory is created first, then the row, then the index entry in the
					' table's HashML. If Insert throws on a duplicate ID, the directory already
					' exists.
					DirHandlers.CreateCookbookDir(inObj)
					outObj.Insert(inObj)
					xml.CookBookCreate(inObj, outObj.HashML)
				ElseIf DataSourceType = "SQL" Then
					Throw (New Exception("Function not implemented (DataController.DataPortal_Create)"))
				Else
					Throw (New Exception("Invalid DataSourceType configruation at DataHandlers.DataPortal_Create, Check your application configuration file."))
				End If
			Else
				Throw (New Exception("Object is not initialized at DataHandlers.DataPortal_Create"))
			End If

			Debug.IndentLevel -= 1

		End Sub

		''' <summary>
		''' Shared method to handle Update request for CookBook
		''' </summary>
		''' <param name="inObj"></param>
		''' <param name="outObj"></param>
		''' <remarks>Based on Data Source Type it call each of the object handler's method</remarks>
		Public Shared Sub DataPortal_Update(ByVal inObj As CookBook, ByRef outObj As CookBookDataTable)

			Debug.IndentLevel += 1

			Dim xml As New XmlHandler

			SetDataSourceType()

			If Not inObj Is Nothing And Not outObj Is Nothing Then
				If DataSourceType = "XML" Then
					' The directory, the row and the index entry are updated in that order.
					DirHandlers.UpdateCookbookDir(inObj)
					outObj.Update(inObj)
					xml.CookBookUpdate(inObj, outObj.HashML)
				ElseIf DataSourceType = "SQL" Then
					Throw (New Exception("Function not implemented (DataController.DataPortal_Update)"))
				Else
					Throw (New Exception("Invalid DataSourceType configruation at DataHandlers.DataPortal_Update, Check your application configuration file."))
				End If
			Else
				Throw (New Exception("Object is not initialized at DataHandlers.DataPortal_Update"))
			End If

			Debug.IndentLevel -= 1

		End Sub

		''' <summary>
		''' Shared method to handle Delete request on a CookBook object 
		''' </summary>
		''' <param name="inObj"></param>
		''' <param name="outObj"></param>
		''' <remarks>Based on DataSourceType it will call XMLHandlers to delete the file or directory</remarks>
		Public Shared Sub DataPortal_Delete(ByVal inObj As CookBook, ByRef outObj As CookBookDataTable)

			Debug.IndentLevel += 1

			Dim xml As New XmlHandler

			SetDataSourceType()

			' Only the cookbook is checked here. outObj must also be non-null, because its Rows
			' are read below.
			If Not inObj Is Nothing Then
				If DataSourceType = "XML" Then
					' An ID with no row in the table is ignored silently, and the index and
					' directory are left untouched.
					If outObj.Rows.Contains(inObj.CookbookID) Then
						' The row is removed first, then the index entry, and the directory last.
						outObj.Delete(inObj)
						xml.CookBookDelete(inObj, outObj.HashML)
						DirHandlers.DeleteCookbookDir(inObj)
					End If
				ElseIf DataSourceType = "SQL" Then
					Throw (New Exception("Function not implemented (DataController.DataPortal_Delete)"))
				Else
					Throw (New Exception("Invalid DataSourceType configruation at DataHandlers.DataPortal_Delete, Check your application configuration file."))
				End If
			Else
				Throw (New Exception("Object is not initialized at DataHandlers.DataPortal_Delete"))
			End If

			Debug.IndentLevel -= 1

		End Sub

		''' <summary>
		''' Shared Method to handle Select request for all CookBookObjects
		''' </summary>
		''' <param name="InOutObj"></param>
		''' <remarks></remarks>
		Public Shared Sub DataPortal_Select(ByRef InOutObj As CookBookDataTable)

			Debug.IndentLevel += 1

			Dim xml As New XmlHandler

			SetDataSourceType()

			If Not InOutObj Is Nothing Then
				If DataSourceType = "XML" Then
					' Fills the index from storage, then copies it into the table's rows.
					' LoadHash2DataTable throws on IDs already present in the table.
					xml.CookBookSelect(InOutObj.HashML)
					InOutObj.LoadHash2DataTable()
				ElseIf DataSourceType = "SQL" Then
					Throw (New Exception("Function not implemented (DataController.DataPortal_Select)"))
				Else
					Throw (New Exception("Invalid DataSourceType configruation at DataHandlers.DataPortal_Select, Check your application configuration file."))
				End If
			Else
				Throw (New Exception("Object is not initialized at DataHandlers.DataPortal_Select"))
			End If

			Debug.IndentLevel -= 1

		End Sub

#End Region

#Region "Recipe shared Create, Update, Select overloaded methods"

		''' <summary>
		''' Shared method to handle Create request for Recipe 
		''' </summary>
		''' <param name="inObj"></param>
		''' <param name="outObj"></param>
		''' <remarks>Parts of Recipe object (Metadata, attachments) are handled in there respective objects </remarks>
		Public Shared Sub DataPortal_Create(ByVal inObj As Recipe, ByRef outObj As RecipeDataTable)

			Debug.IndentLevel += 1

			Dim xml As New XmlHandler

			SetDataSourceType()

			If Not inObj Is Nothing And Not outObj Is Nothing Then
				If DataSourceType = "XML" Then
					' The row is added before the recipe file is written.
					outObj.Insert(inObj)
					xml.RecipeCreate(inObj)
				ElseIf DataSourceType = "SQL" Then
					Throw (New Exception("Function not implemented (DataController.DataPortal_Create)"))
				Else
					Throw (New Exception("Invalid DataSourceType configruation at DataHandlers.DataPortal_Create, Check your application configuration file."))
				End If
			Else
				Throw (New Exception("Object is not initialized at DataHandlers.DataPortal_Create"))
			End If

			Debug.IndentLevel -= 1

		End Sub

		''' <summary>
		''' Shared method to handle Update request for Recipe
		''' </summary>
		''' <param name="inObj"></param>
		''' <param name="outObj"></param>
		''' <remarks></remarks>
		Public Shared Sub DataPortal_Update(ByVal inObj As Recipe, ByRef outObj As RecipeDataTable)

			Debug.IndentLevel += 1

			Dim xml As New XmlHandler

			SetDataSourceType()

			If Not inObj Is Nothing And Not outObj Is Nothing Then
				If DataSourceType = "XML" Then
					' Recipes that are not already in the table are ignored.
					If outObj.Rows.Contains(inObj.RecipeID) Then
						outObj.Update(inObj)
						xml.RecipeUpdate(inObj)
					End If
				ElseIf DataSourceType = "SQL" Then
					Throw (New Exception("Function not implemented (DataController.DataPortal_Update)"))
				Else
					Throw (New Exception("Invalid DataSourceType configruation at DataHandlers.DataPortal_Update, Check your application configuration file."))
				End If
			Else
				Throw (New Exception("Object is not initialized at DataHandlers.DataPortal_Update"))
			End If

			Debug.IndentLevel -= 1

		End Sub

		''' <summary>
		''' Shared method to handle Delete request for Recipe
		''' </summary>
		''' <param name="inObj"></param>
		''' <param name="outObj"></param>
		''' <remarks></remarks>
		Public Shared Sub DataPortal_Delete(ByVal inObj As Recipe, ByRef outObj As RecipeDataTable)

			Debug.IndentLevel += 1

			Dim xml As New XmlHandler

			SetDataSourceType()

			If Not inObj Is Nothing Then
				If DataSourceType = "XML" Then
					' Recipes that are not in the table are ignored, and their files are left in
					' place.
					If outObj.Rows.Contains(inObj.RecipeID) Then
						outObj.Delete(inObj)
						xml.RecipeDelete(inObj)
					End If
				ElseIf DataSourceType = "SQL" Then
					Throw (New Exception("Function not implemented (DataController.DataPortal_Delete)"))
				Else
					Throw (New Exception("Invalid DataSourceType configruation at DataHandlers.DataPortal_Delete, Check your application configuration file."))
				End If
			Else
				Throw (New Exception("Object is not initialized at DataHandlers.DataPortal_Delete"))
			End If

			Debug.IndentLevel -= 1

		End Sub

		''' <summary>
		''' Shared method to handle Select (all) requests for Recipe based on Cookbook
		''' </summary>
		''' <param name="InObj"></param>
		''' <param name="OutObj"></param>
		''' <remarks></remarks>
		Public Shared Sub DataPortal_Select(ByVal InObj As CookBook, ByRef OutObj As RecipeDataTable)

			Debug.IndentLevel += 1

			Dim recFileList As FileInfo()
			Dim rFile As FileInfo
			Dim rec As Recipe
			Dim xml As New XmlHandler

			SetDataSourceType()

			If Not InObj Is Nothing Then
				If DataSourceType = "XML" Then
					' Each recipe file becomes a new Recipe read from that path and appended to
					' OutObj. File order is whatever GetFiles returns, and existing rows are kept. The
					' recipe keeps the path it was read from, not the one stored in the file, which is
					' stale once its cookbook has been renamed.
					recFileList = GetRecipeFileList(InObj)
					' A second indent level for the loop, undone by the decrement of 2 below.
					Debug.IndentLevel += 1
					For Each rFile In recFileList
						rec = New Recipe
						rec.SetRecipeFilePath = rFile.FullName
						xml.RecipeSelect(rec)
						rec.SetRecipeFilePath = rFile.FullName
						OutObj.Insert(rec)
					Next
				ElseIf DataSourceType = "SQL" Then
					Throw (New Exception("Function not implemented (DataController.DataPortal_Select)"))
				Else
					Throw (New Exception("Invalid DataSourceType configruation at DataHandlers.DataPortal_Select, Check your application configuration file."))
				End If
			Else
				Throw (New Exception("Unknown object type at DataHandlers.DataPortal_Select"))
			End If

			' Undoes both the method's and the loop's increments. Only the XML path reaches this
			' line.
			Debug.IndentLevel -= 2

		End Sub
#End Region
#End Region

#End Region

	End Class
End Namespace
