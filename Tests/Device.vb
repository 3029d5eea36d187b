''' <summary>
''' Writes the program's config.xml at its device path, with the data folders in a new
''' temporary folder, and makes CookBookConfig read it again.
''' </summary>
Public Module Device

    Public Const ConfigFile As String = "/Program Files/PocketChef/config.xml"

    Public Function UseNewDataFolder(Optional ByVal dataSourceType As String = "XML") As String
        Dim root As String = Path.Combine(Path.GetTempPath(), "pocketchef-" & Guid.NewGuid().ToString("N"))
        WriteConfig("<add key=""DataSourceType"" value=""" & dataSourceType & """ />" & vbLf & _
            "<add key=""CookbookDirPath"" value=""" & root & "/Cookbooks/"" />" & vbLf & _
            "<add key=""CookbookFilename"" value=""Cookbooks"" />" & vbLf & _
            "<add key=""RecipeDirPath"" value=""" & root & "/Recipes"" />")
        Return root
    End Function

    Public Sub WriteConfig(ByVal entries As String)
        Directory.CreateDirectory(Path.GetDirectoryName(ConfigFile))
        File.WriteAllText(ConfigFile, "<?xml version=""1.0"" encoding=""utf-8""?>" & vbLf & "<configuration>" & vbLf & _
            entries & vbLf & "</configuration>" & vbLf)
        GetType(CookBookConfig).GetField("mHash", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, Nothing)
    End Sub

    ''' <summary>Starts the main window as Main does, without its message loop.</summary>
    Public Function ShowMain() As frmMain
        WatchForUnansweredMessages()
        Dim main As New frmMain()
        main.Show()
        Return main
    End Function

    ''' <summary>Makes a cookbook with New in the main window, and returns it as the list holds it.</summary>
    Public Function NewCookbook(ByVal main As frmMain, ByVal name As String, Optional ByVal description As String = "") As CookBook
        WhenShown(Of frmNewCookbook)(Sub(form)
                                         form.txtName.Text = name
                                         form.txtDescription.Text = description
                                         form.btnSave.PerformClick()
                                     End Sub)
        main.mnuNew.PerformClick()
        Return frmMain.Cookbooks.Item(frmMain.Cookbooks.Rows.Cast(Of DataRow)().Single(Function(row) row("CookbookName").Equals(name)))
    End Function

    ''' <summary>
    ''' Opens a cookbook's recipe list as List Recipes does, without waiting on it; loaded tells that
    ''' the main window has listed its recipes before.
    ''' </summary>
    Public Function ShowRecipes(ByVal cookbook As CookBook, Optional ByVal loaded As Boolean = False) As frmListRecipes
        Dim list As New frmListRecipes()
        list.SelectedCookbook = cookbook
        frmListRecipes.LoadFlag = loaded
        list.Show()
        Return list
    End Function

    ''' <summary>Adds a recipe with New in the recipe list, and returns the file it was written to.</summary>
    Public Function NewRecipe(ByVal list As frmListRecipes, ByVal name As String, ByVal author As String, ByVal level As String,
                              ByVal ingredients As String, Optional ByVal image As String = "") As String
        Dim saved As Recipe = Nothing
        WhenShown(Of frmNewRecipe)(Sub(form)
                                       form.txtName.Text = name
                                       form.txtAuthor.Text = author
                                       form.cmbLevel.SelectedItem = level
                                       form.txtIngredients.Text = ingredients
                                       form.txtProcedures.Text = "Cook " & name & "."
                                       form.txtImage.Text = image
                                       form.btnSave.PerformClick()
                                       saved = form.NewRecipe
                                   End Sub)
        list.mnuNew_Click(list, EventArgs.Empty)
        Return saved.RecipeFilePath
    End Function

    Public Function ListedNames(ByVal list As ListView) As String()
        Return list.Items.Cast(Of ListViewItem)().Select(Function(item) item.Text).ToArray()
    End Function

    Public Sub SelectListed(ByVal list As frmListRecipes, ByVal name As String)
        list.lvRecipes.Items.Cast(Of ListViewItem)().Single(Function(item) item.Text = name).Selected = True
    End Sub

End Module
