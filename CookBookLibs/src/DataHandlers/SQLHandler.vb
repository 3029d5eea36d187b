' Declares an empty handler class whose only member is a constructor that does nothing.
#Region " Imports "

Imports System.Data.SqlClient
Imports CookBookLibs.DataType
#End Region

Namespace DataHandlers
    Public Class SqlHandler

        Public Sub New()

        End Sub

    End Class
End Namespace
