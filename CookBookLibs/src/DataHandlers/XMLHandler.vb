' Saves recipes and cookbooks as XML files through the RecipeML and CookBookML wrapper types. The
' recipe methods load the caller's Recipe into the shared mRecipe field and check it with
' CheckObject before writing or deleting. They then write, read or delete the file at its path.
' The cookbook methods work on a CookBooksML collection the caller passes in: they store or remove
' one entry by CookbookID, then rewrite the whole collection to its FilePath, or refill it from
' that file. Every method raises Debug.IndentLevel on entry and lowers it on a normal return, so
' debug output from nested calls is indented one level deeper.
#Region " Imports "

Imports System
Imports System.IO
Imports System.Xml
Imports Microsoft.VisualBasic
Imports CookBookLibs.DataType
Imports CookBookLibs.CBML

#End Region

Namespace DataHandlers
    Public Class XmlHandler

#Region " Variables "

        ''' <summary>
        ''' Each public recipe method first loads the caller's Recipe into this instance with
        ''' CopyRecipeObj. DeserializeRecipe fills and returns this instance.
        ''' </summary>
        Private mRecipe As RecipeML
        ''' <summary>
        ''' Replaced by a new CookBookML on every CookBookCreate, and that instance is what gets
        ''' stored in the collection.
        ''' </summary>
        Private mCookBook As CookBookML

#End Region

#Region " Constructors "

        Public Sub New()
            Debug.IndentLevel += 1
            mRecipe = New RecipeML
            mCookBook = New CookBookML
            Debug.IndentLevel -= 1
        End Sub

#End Region

#Region " Internal Support Methods "

        ''' <summary>
        ''' Serialize the recipe object to an XML file.
        ''' </summary>
        Private Sub SerializeRecipe()
            Dim fs As FileStream
            Debug.IndentLevel += 1
            Try
                ' FileMode.Create truncates an existing file or makes a new one, so each save
                ' rewrites the whole file.
                fs = New FileStream(mRecipe.FilePath, FileMode.Create)
                mRecipe.Serialize(fs)
            Catch ex As IOException
                Throw ex
            Catch ex As XmlException
                Throw ex
            Catch ex As Exception
                Throw ex
            Finally
                ' fs stays Nothing when the FileStream constructor itself threw, hence the check
                ' before Close.
                If Not fs Is Nothing Then
                    fs.Close()
                End If
            End Try
            Debug.IndentLevel -= 1
        End Sub

        Private Sub SerializeCookBook(ByRef pHash As CookBooksML)
            Dim fs As FileStream
            Debug.IndentLevel += 1
            Try
                ' The whole collection is written each time, not just the entry that changed.
                fs = New FileStream(pHash.FilePath, FileMode.Create, FileAccess.Write)
                pHash.Serialize(fs)
            Catch ex As IOException
                Throw ex
            Catch ex As XmlException
                Throw ex
            Catch ex As Exception
                Throw ex
            Finally
                If Not fs Is Nothing Then
                    fs.Close()
                End If
            End Try
            Debug.IndentLevel -= 1
        End Sub

        ''' <summary>
        ''' De-serialize an XML file to recipe object.
        ''' </summary>
        ''' <returns>The recipe object read from the file.</returns>
        Private Function DeserializeRecipe()
            Dim fs As FileStream
            Debug.IndentLevel += 1
            Try
                ' The path is checked first so that a missing file raises an IOException whose
                ' message names that path.
                If File.Exists(mRecipe.RecipeFilePath) Then
                    fs = New FileStream(mRecipe.RecipeFilePath, FileMode.Open)
                    mRecipe.Deserialize(fs)
                Else
                    Throw New IOException("File Not Exists - " & mRecipe.RecipeFilePath)
                End If
            Catch ex As IOException
                Throw ex
            Catch ex As XmlException
                Throw ex
            Catch ex As Exception
                Throw ex
            Finally
                If Not fs Is Nothing Then
                    fs.Close()
                End If
            End Try
            Debug.IndentLevel -= 1
            ' RecipeSelect assigns this returned object back to the caller's ByRef variable.
            Return mRecipe
        End Function

        Private Function DeserializeCookBook(ByRef pHash As CookBooksML)
            Dim fs As FileStream
            Debug.IndentLevel += 1
            Try
                If File.Exists(pHash.FilePath) Then
                    fs = New FileStream(pHash.FilePath, FileMode.Open, FileAccess.Read)
                    ' Length is a Long converted to Boolean, so a zero-length file is opened but
                    ' pHash is left as it was, with no error.
                    If fs.Length Then
                        pHash.Deserialize(fs, pHash)
                    End If
                Else
                    Throw New IOException("File Not Exists - " & pHash.FilePath)
                End If
            Catch ex As IOException
                Throw ex
            Catch ex As XmlException
                Throw ex
            Catch ex As Exception
                Throw ex
            Finally
                If Not fs Is Nothing Then
                    fs.Close()
                End If
            End Try
            Debug.IndentLevel -= 1
            Return mRecipe
        End Function

        ''' <summary>
        ''' Remove the xml file from the physical storage.
        ''' </summary>
        ''' <param name="pType">The type of object being passed in.</param>
        Private Sub RemoveXML(ByVal pType As Type)
            Debug.IndentLevel += 1
            Try

                ' The path comes from mRecipe, which RecipeDelete has just loaded and checked.
                If File.Exists(mRecipe.FilePath) Then
                    File.Delete(mRecipe.FilePath)
                Else
                    Throw New IOException("File is not existed")
                End If

            Catch ex As IOException
                Throw ex
            Catch ex As Exception
                Throw ex
            End Try
            Debug.IndentLevel -= 1
        End Sub

#End Region

#Region " Recipe Method "

        Public Sub RecipeCreate(ByVal pRecipe As CookBookLibs.DataType.Recipe)
            Debug.IndentLevel += 1
            mRecipe.CopyRecipeObj(pRecipe)
            ' A failed check throws before SerializeRecipe runs, so no file is created or changed.
            If Not mRecipe.CheckObject Then
                Throw New Exception("Recipe object does not contains all the require value (XmlHandler.RecipeCreate)")
            End If
            SerializeRecipe()
            Debug.IndentLevel -= 1
        End Sub

        Public Sub RecipeUpdate(ByVal pRecipe As CookBookLibs.DataType.Recipe)
            Debug.IndentLevel += 1
            ' Update is the same as Create, because saving with FileMode.Create overwrites any
            ' existing file.
            RecipeCreate(pRecipe)
            Debug.IndentLevel -= 1
        End Sub

        Public Sub RecipeSelect(ByRef pRecipe As CookBookLibs.DataType.Recipe)
            Debug.IndentLevel += 1
            ' The caller's values are loaded so that DeserializeRecipe knows which file to read,
            ' and then the caller's variable is replaced by what was read.
            mRecipe.CopyRecipeObj(pRecipe)
            pRecipe = DeserializeRecipe()
            Debug.IndentLevel -= 1
        End Sub

        Public Sub RecipeDelete(ByVal pRecipe As CookBookLibs.DataType.Recipe)
            Debug.IndentLevel += 1
            mRecipe.CopyRecipeObj(pRecipe)
            If Not mRecipe.CheckObject Then
                Throw New Exception("Recipe object does not contains all the require value (XmlHandler.RecipeDelete)")
            End If
            ' Called only after CheckObject passes, so an incomplete recipe never leads to a
            ' delete.
            RemoveXML(mRecipe.GetType)
            Debug.IndentLevel -= 1
        End Sub

#End Region

#Region " CookBook Method "

        Public Sub CookBookCreate(ByVal pCookBook As CookBookLibs.DataType.CookBook, ByRef pHash As CBML.CookBooksML)
            Debug.IndentLevel += 1
            mCookBook = New CookBookML(pCookBook)
            If Not mCookBook.CheckObject Then
                Throw New Exception("Cookbook object does not contains all the require value (XmlHandler.CookbookCreate)")
            End If
            ' Stored under its CookbookID through the collection's indexer, and then the whole
            ' collection is written out.
            pHash(mCookBook.CookbookID) = mCookBook
            SerializeCookBook(pHash)
            Debug.IndentLevel -= 1
        End Sub

        Public Sub CookBookUpdate(ByVal pCookBook As CookBookLibs.DataType.CookBook, ByRef pHash As CBML.CookBooksML)
            Debug.IndentLevel += 1
            CookBookCreate(pCookBook, pHash)
            Debug.IndentLevel -= 1
        End Sub

        Public Sub CookBookDelete(ByVal pCookBook As CookBookLibs.DataType.CookBook, ByRef pHash As CBML.CookBooksML)
            Debug.IndentLevel += 1
            ' Removal goes straight to the underlying hashtable keyed by CookbookID, and the file
            ' is rewritten afterward in every case.
            pHash.CookHash.Hashtable.Remove(pCookBook.CookbookID)
            SerializeCookBook(pHash)
            Debug.IndentLevel -= 1
        End Sub

        Public Sub CookBookSelect(ByRef pHash As CBML.CookBooksML)
            Debug.IndentLevel += 1
            ' Fills pHash in place from its FilePath. A missing file throws an IOException, and an
            ' empty file leaves pHash unchanged.
            DeserializeCookBook(pHash)
            Debug.IndentLevel -= 1
        End Sub

#End Region


    End Class
End Namespace
