Imports System.Data
Imports CookBookLibs.DataHandlers
Imports CookBookLibs.Utils

Namespace DataType

    ''' <summary>
    ''' Public class used to interact with the Recipe from the consumer of the Data Access Layer (DAL)
    ''' </summary>
    ''' <remarks>Most of it is duplicated from the Recipe.vb class. See the comments in this class for reference</remarks>
    Public Class CookBook
        Private mCookbookID As String
        Private mName As String
        Private mDescription As String
        Private mLastModified As Date
        Private mDirectory As String

        REM Constructor 1. No parameters.
        REM Returns a new, empty cookbook object with default values.
        Public Sub New()
            ' Every IndentLevel increment in this class is paired with a decrement.
            Debug.IndentLevel += 1
            mCookbookID = CookBookMisc.IDByDate
            CookbookName = "Unknown"
            CookbookDescription = ""
            ' Built once from the name at this moment; renaming the cookbook later leaves the
            ' directory unchanged. With CookbookDirPath "\Cookbooks" this gives
            ' "\Cookbooks\Unknown"; with no configured path it gives "\Unknown". Reading the
            ' setting may throw if config.xml cannot be loaded.
            CookbookDirectory = CookBookConfig.CookbookDirPath & "\" & CookbookName
            mLastModified = Now
            Debug.IndentLevel -= 1
        End Sub

        REM Constructor 2. Name and optional description.
        REM Returns a new cookbook object with the values given for the parameters.
        Public Sub New(ByVal pCookbookName As String, Optional ByVal pCookbookDescription As String = "")
            Debug.IndentLevel += 1
            mCookbookID = CookBookMisc.IDByDate
            CookbookName = pCookbookName
            CookbookDescription = pCookbookDescription
            CookbookDirectory = CookBookConfig.CookbookDirPath & "\" & CookbookName
            mLastModified = Now
            Debug.IndentLevel -= 1
        End Sub

        REM Constructor 3
        REM Returns a new cookbook object, with the values given for the parameters.
        Friend Sub New(ByVal pCookbookID As String, ByVal pCookbookName As String, ByVal pCookbookDescription As String, _
                    ByVal pLastModified As Date, ByVal pCookbookDirectory As String)
            ' Used for existing records. It sets the fields directly, keeps the stored timestamp,
            ' and does not read the configuration.
            Debug.IndentLevel += 1
            mCookbookID = pCookbookID
            mName = pCookbookName
            mDescription = pCookbookDescription
            mLastModified = pLastModified
            CookbookDirectory = pCookbookDirectory
            Debug.IndentLevel -= 1
        End Sub

        ''' <summary>
        ''' Overwrites all five fields, including the ID, so this object takes on the identity of
        ''' pCookbook.
        ''' </summary>
        Public Overridable Sub Copy(ByVal pCookbook As CookBook)
            Debug.IndentLevel += 1
            mCookbookID = pCookbook.CookbookID
            mName = pCookbook.CookbookName
            mDescription = pCookbook.CookbookDescription
            mLastModified = pCookbook.CookbookLastModified
            mDirectory = pCookbook.CookbookDirectory
            Debug.IndentLevel -= 1
        End Sub

        REM Sets the cookbook ID from within the library.
        Friend WriteOnly Property SetCookbookID() As String
            Set(ByVal Value As String)
                mCookbookID = Value
            End Set
        End Property

        REM The record ID (primary key) for a cookbook.
        REM This property value is set during the construction of the class.
        Public ReadOnly Property CookbookID() As String
            Get
                Return mCookbookID
            End Get
        End Property

        REM The name of the cookbook
        REM Default value: "Unknown"
        Public Property CookbookName() As String
            Get
                Return mName
            End Get
            Set(ByVal Value As String)
                mName = Value
            End Set
        End Property

        REM The description of the cookbook
        REM Default value: ""
        Public Property CookbookDescription() As String
            Get
                Return mDescription
            End Get
            Set(ByVal Value As String)
                mDescription = Value
            End Set
        End Property

        REM The date and time the cookbook was last modified
        Friend Property CookbookLastModified() As Date
            Get
                Return mLastModified
            End Get
            Set(ByVal Value As Date)
                mLastModified = Value
            End Set
        End Property

        REM The directory of the cookbook
        REM Default value: the configured cookbook directory followed by the cookbook name.
        Public Property CookbookDirectory() As String
            Get
                Return mDirectory
            End Get
            Set(ByVal Value As String)
                mDirectory = Value
            End Set
        End Property

        REM Check to see if the object is valid in its current state
        Public Function CheckObject() As Boolean
            Debug.IndentLevel += 1
            If mCookbookID = "" Then 'Exception: Invalid ID
                Debug.IndentLevel -= 1
                Return False
            End If
            Debug.IndentLevel -= 1
            Return True
        End Function

        Public Sub ConvertDataRow(ByRef pobj As DataRow)
            Debug.IndentLevel += 1
            ' The row must already contain all five columns, or the assignment throws.
            pobj("CookbookID") = CookbookID
            pobj("CookbookName") = CookbookName
            pobj("CookbookDescription") = CookbookDescription
            pobj("CookbookLastModified") = CookbookLastModified
            pobj("CookbookDirectory") = CookbookDirectory
            Debug.IndentLevel -= 1
        End Sub

        ''' <summary>
        ''' Leaves the row's CookbookID untouched and stamps the current time in the row, not
        ''' mLastModified. The object's own timestamp is not changed.
        ''' </summary>
        Public Sub ConvertDataRow_NoID(ByRef pobj As DataRow)
            Debug.IndentLevel += 1
            pobj("CookbookName") = CookbookName
            pobj("CookbookDescription") = CookbookDescription
            pobj("CookbookLastModified") = Now
            pobj("CookbookDirectory") = CookbookDirectory
            Debug.IndentLevel -= 1
        End Sub

        ''' <summary>
        ''' Only the in-memory timestamp changes; no row or data source is written.
        ''' </summary>
        Public Sub Refresh()
            Debug.IndentLevel += 1
            mLastModified = Now
            Debug.IndentLevel -= 1
        End Sub

        ''' <summary>
        ''' pOutObj is ByRef, so the controller can replace the caller's table reference.
        ''' </summary>
        Public Shared Sub Create(ByVal pObj As CookBook, ByRef pOutObj As CookBookDataTable)
            Debug.IndentLevel += 1
            DataHandlers.DataController.DataPortal_Create(pObj, pOutObj)
            Debug.IndentLevel -= 1
        End Sub

        Public Shared Sub Update(ByVal pObj As CookBook, ByRef pOutObj As CookBookDataTable)
            Debug.IndentLevel += 1
            DataHandlers.DataController.DataPortal_Update(pObj, pOutObj)
            Debug.IndentLevel -= 1
        End Sub

        Public Shared Sub Delete(ByVal pObj As CookBook, ByRef pOutObj As CookBookDataTable)
            Debug.IndentLevel += 1
            DataHandlers.DataController.DataPortal_Delete(pObj, pOutObj)
            Debug.IndentLevel -= 1
        End Sub

        ''' <summary>
        ''' The table is passed ByVal; the caller keeps its reference and sees only changes made to
        ''' that table object.
        ''' </summary>
        Public Shared Sub [Select](ByVal pObj As CookBookDataTable)
            Debug.IndentLevel += 1
            DataHandlers.DataController.DataPortal_Select(pObj)
            Debug.IndentLevel -= 1
        End Sub
    End Class

End Namespace
