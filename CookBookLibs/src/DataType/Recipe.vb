' Holds one recipe and moves it between its in-memory form, rows of a recipe table and a file path
' on disk. Ingredients are stored as an array of Ingredient objects but are set and read as
' newline-separated text, parsed by ParseIngredientsToAry and rebuilt by JoinIngredientsToStr.
' Constructors fill the fields from values, a DataTable or a DataRow, and ConvertDataRow writes
' them back under the same column names. The file path is the cookbook folder, the recipe ID and
' ".xml", so CookbookDirectory must be set before InitRecipeFilePath, or CheckObject on an empty
' path, is called.
Option Strict On
Imports CookBookLibs.DataHandlers
Imports CookBookLibs.Utils

Namespace DataType
Public Class Recipe

    ''' <summary>
    ''' This sizes only the starting array of MAXSIZE + 1 slots (0 to 100). Every constructor
    ''' replaces that array, so it sets no cap on the ingredient count.
    ''' </summary>
    Private Const MAXSIZE As Integer = 100

    ''' <summary>
    ''' Shared by all recipes and appended to the recipe ID in AssembleRecipeFilePath.
    ''' </summary>
    Private Shared mFileExt As String = ".xml"
    Private mRecipeID As String
    Private mName As String
    Private mAuthor As String
    Private mLevel As String
    Private mIngredients() As Ingredient = New Ingredient(MAXSIZE) {}
    ''' <summary>
    ''' RecipeIngredientsTotal recomputes this from the array on every read, so a value stored
    ''' through SetRecipeIngredientsTotal lasts only until the next read.
    ''' </summary>
    Private mIngredientsTotal As Integer
    Private mProcedures As String
    Private mFilePath As String
    Private mLastModified As Date
    Private mCookbookID As String
    Private mCookbookDirectory As String
    Private mImageFilePath As String

    Protected WriteOnly Property SetRecipeID() As String
        Set(ByVal Value As String)
            mRecipeID = Value
        End Set
    End Property

    ' Properties:
    Public ReadOnly Property RecipeID() As String
        Get
            Return mRecipeID
        End Get
    End Property

    Public Property RecipeName() As String
        Get
            Return mName
        End Get
        Set(ByVal Value As String)
            mName = Value
        End Set
    End Property

    Public Property RecipeAuthor() As String
        Get
            Return mAuthor
        End Get
        Set(ByVal Value As String)
            mAuthor = Value
        End Set
    End Property

    ''' <summary>
    ''' Reading puts CRLF after each item; writing splits the text into trimmed, non-blank lines and
    ''' replaces the array. For example, "flour" and "eggs" become "flour\r\neggs\r\n" and parse
    ''' back to two items.
    ''' </summary>
    Public Property RecipeIngredients() As String
        Get
            Return JoinIngredientsToStr(mIngredients)
        End Get
        Set(ByVal Value As String)
            mIngredients = ParseIngredientsToAry(Value)
        End Set
    End Property

    ''' <summary>
    ''' Returns and accepts the array itself, not a copy, so changing its elements changes this
    ''' recipe.
    ''' </summary>
    Public Property RecipeIngredientsAry() As Ingredient()
        Get
            Return mIngredients
        End Get
        Set(ByVal Value As Ingredient())
            mIngredients = Value
        End Set
    End Property

    Public ReadOnly Property RecipeIngredientsTotal() As Integer
        Get
            ' UBound of a zero-length array is -1, so an empty ingredient list gives 0.
            mIngredientsTotal = UBound(mIngredients) + 1
            Return mIngredientsTotal
        End Get
    End Property

    Protected WriteOnly Property SetRecipeIngredientsTotal() As Integer
        Set(ByVal Value As Integer)
            mIngredientsTotal = Value
        End Set
    End Property


    Public ReadOnly Property RecipeFilePath() As String
        Get
            Return mFilePath
        End Get
    End Property

    ''' <summary>
    ''' This setter is visible only inside this assembly; other code gets a path through the
    ''' constructors, InitRecipeFilePath or CheckObject.
    ''' </summary>
    Friend WriteOnly Property SetRecipeFilePath() As String
        Set(ByVal Value As String)
            mFilePath = Value
        End Set
    End Property

    Public Property RecipeLastModified() As Date
        Get
            Return mLastModified
        End Get
        Set(ByVal Value As Date)
            mLastModified = Value
        End Set
    End Property

    Public Property RecipeLevel() As String
        Get
            Return mLevel
        End Get
        Set(ByVal Value As String)
            mLevel = Value
        End Set
    End Property

    Public Property RecipeProcedures() As String
        Get
            Return mProcedures
        End Get
        Set(ByVal Value As String)
            mProcedures = Value
        End Set
    End Property

    Public Property CookbookID() As String
        Get
            Return mCookbookID
        End Get
        Set(ByVal Value As String)
            mCookbookID = Value
        End Set
    End Property

    Public Property CookbookDirectory() As String
        Get
            Return mCookbookDirectory
        End Get
        Set(ByVal Value As String)
            mCookbookDirectory = Value
        End Set
    End Property

    Public Property RecipeImageFilePath() As String
        Get
            Return mImageFilePath
        End Get
        Set(ByVal Value As String)
            mImageFilePath = Value
        End Set
    End Property

    Public Shared ReadOnly Property RecipeFileExt() As String
        Get
            Return mFileExt
        End Get
    End Property

    Public Sub New()
        ' Each constructor and helper raises the Debug indent on entry and lowers it on exit, so
        ' Debug output from nested calls is indented under it.
        Debug.IndentLevel += 1
        Me.RecipeName = "Unknown"
        Me.RecipeAuthor = ""
        Me.RecipeLevel = "Easy"
        Me.RecipeIngredients = ""
        Me.RecipeProcedures = ""
        ' CheckObject returns False while CookbookID is still "0".
        Me.CookbookID = "0"
        mFilePath = ""
        Me.SetRecipeID() = CookBookMisc.IDByDate()
        Me.RecipeImageFilePath = ""
        mLastModified = Now
        Debug.IndentLevel -= 1
    End Sub

    Public Sub New(ByVal pCookbookID As String, _
                   ByVal pRecipeName As String, _
                   ByVal pRecipeAuthor As String, _
                   ByVal pRecipeLevel As String, _
                   ByVal pRecipeIngredients As String, _
                   ByVal pRecipeProcedures As String, _
                   ByVal pRecipeImageFilePath As String)
        Debug.IndentLevel += 1
        Me.RecipeName = pRecipeName
        Me.RecipeAuthor = pRecipeAuthor
        Me.RecipeLevel = pRecipeLevel
        ' This goes through the parsing setter, so blank lines and surrounding spaces in the given
        ' text are dropped.
        Me.RecipeIngredients = pRecipeIngredients
        Me.RecipeProcedures = pRecipeProcedures
        Me.CookbookID = pCookbookID
        Me.SetRecipeID() = CookBookMisc.IDByDate()

        ' DataSourceType must be "XML" or "SQL". Any other value throws before the image path and
        ' time are set. The cookbook's folder is not given here, so in XML mode the file path is
        ' left empty until CookbookDirectory is set and InitRecipeFilePath builds it.
        If CookBookConfig.DataSourceType() = "XML" Then
            Me.SetRecipeFilePath() = ""
        ElseIf CookBookConfig.DataSourceType() = "SQL" Then
            Me.SetRecipeFilePath() = ""
        Else
            Throw New Exception("Application Configuration File Error, Please check App.config settings.")
        End If

        Me.RecipeImageFilePath = pRecipeImageFilePath

        Me.RecipeLastModified() = Now
        Debug.IndentLevel -= 1
    End Sub

    ''' <summary>
    ''' Reads only the first row. A missing row or column throws, and a DBNull in any column makes
    ''' its CType cast fail.
    ''' </summary>
    Public Sub New(ByVal pdtRecipe As DataTable)
        Debug.IndentLevel += 1
        Me.RecipeName = CType(pdtRecipe.Rows(0)("RecipeName"), String)
        Me.RecipeAuthor = CType(pdtRecipe.Rows(0)("RecipeAuthor"), String)
        Me.RecipeLevel = CType(pdtRecipe.Rows(0)("RecipeLevel"), String)
        Me.RecipeIngredients = CType(pdtRecipe.Rows(0)("RecipeIngredients"), String)
        Me.RecipeProcedures = CType(pdtRecipe.Rows(0)("RecipeProcedures"), String)
        Me.CookbookID = CType(pdtRecipe.Rows(0)("CookbookID"), String)

        ' The ID and file path come from the stored row rather than being generated, so a reloaded
        ' recipe keeps its identity and file.
        Me.SetRecipeID() = CType(pdtRecipe.Rows(0)("RecipeID"), String)
        Me.SetRecipeFilePath() = CType(pdtRecipe.Rows(0)("RecipeFilePath"), String)
        Me.RecipeLastModified() = CType(pdtRecipe.Rows(0)("RecipeLastModified"), Date)
        Me.RecipeImageFilePath = CType(pdtRecipe.Rows(0)("RecipeImageFilePath"), String)
        Debug.IndentLevel -= 1
    End Sub

    Public Sub New(ByVal pdrRecipe As DataRow)
        Debug.IndentLevel += 1
        Me.RecipeName = CType(pdrRecipe("RecipeName"), String)
        Me.RecipeAuthor = CType(pdrRecipe("RecipeAuthor"), String)
        Me.RecipeLevel = CType(pdrRecipe("RecipeLevel"), String)
        Me.RecipeIngredients = CType(pdrRecipe("RecipeIngredients"), String)
        Me.RecipeProcedures = CType(pdrRecipe("RecipeProcedures"), String)
        Me.CookbookID = CType(pdrRecipe("CookbookID"), String)

        Me.SetRecipeID() = CType(pdrRecipe("RecipeID"), String)
        Me.SetRecipeFilePath() = CType(pdrRecipe("RecipeFilePath"), String)
        Me.RecipeLastModified() = CType(pdrRecipe("RecipeLastModified"), Date)
        Me.RecipeImageFilePath = CType(pdrRecipe("RecipeImageFilePath"), String)
        Debug.IndentLevel -= 1
    End Sub


    ''' <summary>
    ''' Shares the source's ingredient array rather than duplicating it. CookbookDirectory is not
    ''' among the copied fields, so this object keeps its own value.
    ''' </summary>
    Public Overridable Sub Copy(ByVal pRecipe As Recipe)
        Debug.IndentLevel += 1
        mRecipeID = pRecipe.RecipeID
        mName = pRecipe.RecipeName
        mAuthor = pRecipe.RecipeAuthor
        mLevel = pRecipe.RecipeLevel
        mIngredients = pRecipe.RecipeIngredientsAry
        mProcedures = pRecipe.RecipeProcedures
        mFilePath = pRecipe.RecipeFilePath
        mImageFilePath = pRecipe.RecipeImageFilePath
        mLastModified = pRecipe.RecipeLastModified
        mCookbookID = pRecipe.CookbookID
        Debug.IndentLevel -= 1
    End Sub

    ''' <summary>
    ''' Builds CookbookDirectory\RecipeID.xml; for example, ID 42 in folder Recipes\Sunday_Roast
    ''' gives Recipes\Sunday_Roast\42.xml. The configured cookbook path is only tested for being
    ''' non-empty, and the folder itself comes from CookbookDirectory.
    ''' </summary>
    Private Function AssembleRecipeFilePath() As String
        Debug.IndentLevel += 1

        ' Throws when any of the three checks fails.
        If CookBookConfig.CookbookDirPath() <> "" And mRecipeID IsNot Nothing And mRecipeID <> "0" Then
            AssembleRecipeFilePath = CookbookDirectory + "\" + Me.RecipeID + mFileExt
        Else
            Throw New Exception("Application Configuration File Error, Please check App.config settings.")
        End If
        Debug.IndentLevel -= 1

    End Function

    Private Function ParseIngredientsToAry(ByVal pIngredients As String) As Ingredient()
        Debug.IndentLevel += 1

        ' At this point intAryIndex is only the line count. It is reset to 0 below and reused as
        ' the write position.
        Dim intAryIndex As Integer = UBound(Split(pIngredients, vbLf)) + 1
        Dim i As Integer
        Dim taryStr(intAryIndex) As String
        Try
            taryStr = Split(pIngredients, vbLf)

            intAryIndex = 0
            For i = 0 To UBound(taryStr)
                taryStr(i) = Replace(taryStr(i), vbCr, "")
                taryStr(i) = Replace(taryStr(i), vbLf, "")
                taryStr(i) = Trim(taryStr(i))
                ' Non-blank lines are moved down to the front in order, so blank lines leave no
                ' gaps. For "flour\r\n\r\n  eggs \r\n", the pieces are "flour", "", "eggs" and "",
                ' so slots 0 and 1 become "flour" and "eggs" with the count at 2.
                If taryStr(i) <> "" Then
                    taryStr(intAryIndex) = taryStr(i)
                    intAryIndex = intAryIndex + 1
                End If

            Next
            ' Turns the count into an upper bound. With no non-blank lines the bound is -1, and
            ' both arrays become zero-length.
            intAryIndex = intAryIndex - 1

            ' Replaces the field directly as well as returning it. ReDim leaves every slot
            ' Nothing, so each slot gets a new Ingredient.
            ReDim mIngredients(intAryIndex)
            ReDim Preserve taryStr(intAryIndex)
            For i = 0 To UBound(taryStr)
                If mIngredients(i) Is Nothing Then
                    mIngredients(i) = New Ingredient
                End If
                mIngredients(i).mItem = taryStr(i)
            Next
        Catch ex As Exception
            Throw ex
        End Try

        Debug.IndentLevel -= 1
        Return mIngredients
    End Function

    Private Function JoinIngredientsToStr(ByVal pIngredients() As Ingredient) As String
        Debug.IndentLevel += 1
        Dim i As Integer
        Try
            ' RecipeIngredientsTotal is the length of mIngredients and serves as the loop bound,
            ' so pIngredients must be at least that long; the getter passes mIngredients itself.
            If RecipeIngredientsTotal = 0 Or pIngredients Is Nothing Then
                JoinIngredientsToStr = ""
                Exit Function
            End If

            i = 0
            Dim strIngredients As String = ""

            For i = 0 To RecipeIngredientsTotal - 1
                ' Every item, including the last, is followed by CRLF; the parser drops the
                ' trailing empty piece on the way back.
                strIngredients = strIngredients + pIngredients(i).mItem + vbCrLf
            Next
            JoinIngredientsToStr = strIngredients
        Catch ex As Exception
            Throw ex
        Finally
            Debug.IndentLevel -= 1
        End Try
    End Function

    ''' <summary>
    ''' This function is for Utils to recover datatype.xml
    ''' the function is to set recipe.recipeFilePath
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub InitRecipeFilePath()
        ' Throws through AssembleRecipeFilePath when the ID is missing or "0", or when the
        ' configured cookbook path is empty.
        mFilePath = AssembleRecipeFilePath()
    End Sub

    ''' <summary>
    ''' Returns False only when RecipeID or CookbookID is "0". Otherwise it fills in a missing file
    ''' path and time, changing the object, and may throw while building the path.
    ''' </summary>
    Public Function CheckObject() As Boolean
        If Me.RecipeID = "0" Or Me.CookbookID = "0" Then
            CheckObject = False
            Exit Function
        End If

        If Me.RecipeFilePath = "" Then
            mFilePath = AssembleRecipeFilePath()
        End If

        ' Nothing converts to the default Date value, so this test catches a time that was never
        ' set.
        If Me.RecipeLastModified.Equals(Nothing) Then
            mLastModified = Now
        End If
        Return True
    End Function

    ''DB: Recipe

    Public Sub ConvertDataRow(ByVal pObj As DataRow)
        Debug.IndentLevel += 1
        ' The row must already have these columns. The ingredients are written as CRLF-joined
        ' text, and the count is computed at the moment of writing.
        pObj("RecipeID") = RecipeID
        pObj("CookbookID") = CookbookID
        pObj("RecipeName") = RecipeName
        pObj("RecipeAuthor") = RecipeAuthor
        pObj("RecipeLevel") = RecipeLevel
        pObj("RecipeIngredients") = RecipeIngredients
        pObj("RecipeIngredientsTotal") = RecipeIngredientsTotal
        pObj("RecipeProcedures") = RecipeProcedures
        pObj("RecipeFilePath") = RecipeFilePath
        pObj("RecipeImageFilePath") = RecipeImageFilePath
        pObj("RecipeLastModified") = RecipeLastModified
        Debug.IndentLevel -= 1
    End Sub

    Public Sub Refresh()
        Debug.IndentLevel += 1
        mLastModified = Now
        Debug.IndentLevel -= 1
    End Sub

    ' Object DAL
    Public Shared Sub Create(ByVal pObj As Recipe, ByRef pOutObj As RecipeDataTable)
        Debug.IndentLevel += 1
        ' pOutObj is ByRef, so DataController can hand a different table back to the caller.
        DataController.DataPortal_Create(pObj, pOutObj)
        Debug.IndentLevel -= 1
    End Sub

    Public Shared Sub Update(ByVal pObj As Recipe, ByRef pOutObj As RecipeDataTable)
        Debug.IndentLevel += 1
        DataController.DataPortal_Update(pObj, pOutObj)
        Debug.IndentLevel -= 1
    End Sub

    Public Shared Sub Delete(ByVal pObj As Recipe, ByRef pOutObj As RecipeDataTable)
        Debug.IndentLevel += 1
        DataController.DataPortal_Delete(pObj, pOutObj)
        Debug.IndentLevel -= 1
    End Sub

    Public Shared Sub [Select](ByVal pObj As CookBook, ByRef pOutObj As RecipeDataTable)
        Debug.IndentLevel += 1
        DataController.DataPortal_Select(pObj, pOutObj)
        Debug.IndentLevel -= 1
    End Sub

    ''' <summary>
    ''' Holds one ingredient line in a public field that the parser writes and the joiner reads.
    ''' </summary>
    Public Class Ingredient
        Public mItem As String

        Public Sub New()
            mItem = ""
        End Sub
    End Class

End Class
End Namespace
