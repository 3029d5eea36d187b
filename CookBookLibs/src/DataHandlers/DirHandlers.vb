' Keeps each cookbook's folder on disk in step with its name. The folder is the configured recipe
' directory plus the name with spaces turned into underscores, so "Sunday Roast" becomes
' Sunday_Roast. Update moves an existing folder to that path or falls back to Create, and Delete
' removes it.
Option Strict On

Imports CookBookLibs.Utils
Imports CookBookLibs.DataType
Imports System.IO

Namespace DataHandlers
Public Class DirHandlers
    ''' <summary>
    ''' No instances are made; every member is shared.
    ''' </summary>
    Private Sub New()
    End Sub


    Public Shared Sub CreateCookbookDir(ByRef pCookbook As CookBook)
        Dim NewDirPath As String
        Try

            NewDirPath = CookBookConfig.RecipeDirPath() + "\" + Replace(pCookbook.CookbookName, " ", "_")
            If Not System.IO.Directory.Exists(NewDirPath) Then
                System.IO.Directory.CreateDirectory(NewDirPath)
                ' This is set only when the folder is newly made; if it already existed,
                ' CookbookDirectory keeps its old value.
                pCookbook.CookbookDirectory = NewDirPath
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Shared Sub UpdateCookbookDir(ByRef pCookbook As CookBook)
        Dim NewDirPath As String
        Try

            NewDirPath = CookBookConfig.RecipeDirPath() + "\" + Replace(pCookbook.CookbookName, " ", "_")
            If System.IO.Directory.Exists(pCookbook.CookbookDirectory) Then

                If Not System.IO.Directory.Exists(NewDirPath) Then

                    Dim dtInfo As System.IO.DirectoryInfo = New System.IO.DirectoryInfo(pCookbook.CookbookDirectory)

                    dtInfo.MoveTo(NewDirPath)
                    pCookbook.CookbookDirectory = NewDirPath
                End If

            Else
                DirHandlers.CreateCookbookDir(pCookbook)
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Shared Sub DeleteCookbookDir(ByRef pCookbook As CookBook)
        Try
            If System.IO.Directory.Exists(pCookbook.CookbookDirectory) Then
                ' Directory.Delete without the recursive flag fails if the folder still holds
                ' files, so its recipes must be removed first.
                System.IO.Directory.Delete(pCookbook.CookbookDirectory)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
End Class
End Namespace
