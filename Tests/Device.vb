Imports System.Reflection

''' <summary>
''' Writes the program's config.xml at its device path, with the data folders in a new
''' temporary folder, and makes CookBookConfig read it again.
''' </summary>
Public Module Device

    Public Const ConfigFile As String = "/Program Files/PocketChef/config.xml"

    Public Function UseNewDataFolder(Optional ByVal dataSourceType As String = "XML") As String
        Dim root As String = Path.Combine(Path.GetTempPath(), "pocketchef-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.GetDirectoryName(ConfigFile))
        File.WriteAllText(ConfigFile, "<?xml version=""1.0"" encoding=""utf-8""?>" & vbLf & "<configuration>" & vbLf & _
            "<add key=""DataSourceType"" value=""" & dataSourceType & """ />" & vbLf & _
            "<add key=""CookbookDirPath"" value=""" & root & "/Cookbooks/"" />" & vbLf & _
            "<add key=""CookbookFilename"" value=""Cookbooks"" />" & vbLf & _
            "<add key=""RecipeDirPath"" value=""" & root & "/Recipes"" />" & vbLf & _
            "</configuration>" & vbLf)
        GetType(CookBookConfig).GetField("mHash", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, Nothing)
        Return root
    End Function

    ''' <summary>Starts the main window as Main does, without its message loop.</summary>
    Public Function ShowMain() As frmMain
        Dim main As New frmMain()
        main.Show()
        Return main
    End Function

End Module
