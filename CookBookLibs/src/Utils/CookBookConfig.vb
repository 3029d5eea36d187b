' Loads the application's config.xml once into a shared hashtable of name/value pairs and serves
' each setting through its own accessor. Every accessor first checks whether mHash is Nothing,
' calls LoadConfigInfo if so, and then looks up its fixed key. A missing key returns an empty
' string, or -1 for the trace level. A failed load rethrows and leaves the cache empty, so the
' next accessor call tries the file again.
Imports System.IO
Imports System.Xml

Namespace Utils
    REM Class used to access the information from the PocketChef's config.xml file
    Public Class CookBookConfig

        ''' <summary>
        ''' Shared cache of all settings, keyed by the attribute name; Nothing means not loaded yet.
        ''' </summary>
        Private Shared mHash As Hashtable
        Const ConfigFile As String = "/Program Files/PocketChef/config.xml"

        ''' <summary>
        ''' mHash is assigned before the file is read, and set back to Nothing when the load fails,
        ''' so the next call loads the file again.
        ''' </summary>
        Private Shared Sub LoadConfigInfo()
            mHash = New Hashtable
            Dim myFS As FileStream
            Dim myXTR As XmlTextReader
            Try
                If (IO.File.Exists(ConfigFile)) Then
                    myFS = New FileStream(ConfigFile, FileMode.Open, FileAccess.Read)
                    myXTR = New XmlTextReader(myFS)
                    myXTR.WhitespaceHandling = WhitespaceHandling.None
                    ReadXml(myXTR)
                Else
                    ' A missing file reaches the generic Catch, which clears mHash before
                    ' rethrowing.
                    Throw (New Exception("Cannot find config.xml"))
                End If
            Catch ex As XmlException : mHash = Nothing : Throw ex
            Catch ex As Exception : mHash = Nothing : Throw ex
            Finally
                If Not myFS Is Nothing Then myFS.Flush()
                ' The reader is closed before the stream it reads from.
                If Not myXTR Is Nothing Then myXTR.Close()
                If Not myFS Is Nothing Then myFS.Close()
            End Try
        End Sub

        Private Shared Sub ReadXml(ByVal reader As XmlReader)
            Dim newName, newValue As String
            ' This first Read consumes the first node, so attributes on that node are never
            ' collected; the loop starts at the second node.
            reader.Read()
            While reader.Read()
                If (reader.NodeType = XmlNodeType.Element AndAlso reader.HasAttributes) Then
                    ' The name attribute wins and key is the fallback, so <add key="RecipeDirPath"
                    ' value="\Recipes"/> stores RecipeDirPath mapped to \Recipes.
                    newName = reader.GetAttribute("name")
                    newValue = reader.GetAttribute("value")
                    If newName Is Nothing Then
                        newName = reader.GetAttribute("key")
                    End If
                    ' Hashtable.Add throws on a duplicate or Nothing key, which aborts the whole
                    ' load through LoadConfigInfo's Catch.
                    mHash.Add(newName, newValue)
                End If
            End While
        End Sub

        Public Shared Function DataSourceType() As String
            If (mHash Is Nothing) Then LoadConfigInfo()
            ' The lookup uses the exact key text, so a setting stored under a differently cased
            ' name is treated as absent.
            If mHash.Contains("DataSourceType") Then
                Return mHash("DataSourceType").ToString
            End If
            Return ""
        End Function

        Public Shared Function RecipeDirPath() As String
            If (mHash Is Nothing) Then LoadConfigInfo()
            If mHash.Contains("RecipeDirPath") Then
                Return mHash("RecipeDirPath").ToString
            End If
            Return ""
        End Function

        Public Shared Function CookbookDirPath() As String
            If (mHash Is Nothing) Then LoadConfigInfo()
            If mHash.Contains("CookbookDirPath") Then
                Return mHash("CookbookDirPath").ToString
            End If
            Return ""
        End Function

        Public Shared Function CookbookFilename() As String
            If (mHash Is Nothing) Then LoadConfigInfo()
            If mHash.Contains("CookbookFilename") Then
                Return mHash("CookbookFilename").ToString
            End If
            Return ""
        End Function

        Public Shared Function AuthenticationMode() As String
            If (mHash Is Nothing) Then LoadConfigInfo()
            If mHash.Contains("AuthenticationMode") Then
                Return mHash("AuthenticationMode").ToString
            End If
            Return ""
        End Function

        Public Shared Function PortalServer() As String
            If (mHash Is Nothing) Then LoadConfigInfo()
            If mHash.Contains("PortalServer") Then
                Return mHash("PortalServer").ToString
            End If
            Return ""
        End Function

        Public Shared Function SecuredPortalServer() As String
            If (mHash Is Nothing) Then LoadConfigInfo()
            If mHash.Contains("SecuredPortalServer") Then
                Return mHash("SecuredPortalServer").ToString
            End If
            Return ""
        End Function

        Public Shared Function TraceFilePath() As String
            If (mHash Is Nothing) Then LoadConfigInfo()
            If mHash.Contains("TraceFilePath") Then
                Return mHash("TraceFilePath").ToString
            End If
            Return ""
        End Function

        ''' <summary>
        ''' The setting is read from the CookBookTrace key, which differs from this method's name.
        ''' </summary>
        Public Shared Function CookTrace() As Integer
            If (mHash Is Nothing) Then LoadConfigInfo()
            If mHash.Contains("CookBookTrace") Then
                ' The stored text is implicitly converted to Integer, so a non-numeric value
                ' throws here rather than returning -1.
                Return mHash("CookBookTrace")
            End If
            Return -1
        End Function

    End Class

End Namespace
