''' <summary>
''' Drives the main window against a fresh data folder for each test, through its controls and menu
''' items as a user would. A first start creates the Recipes folder and an empty cookbook store.
''' Cookbooks written later through CookBook.Create must appear, sorted by name, when the window is
''' next opened.
''' </summary>
Public Class MainWindowTests

    <Fact>
    Public Sub StartListsTheStoredCookbooksByNameAndShowsTheChosenOne()
        UseNewDataFolder()
        ' A first start, closed at once, lays out the folders and store that CookBook.Create then
        ' writes into.
        ShowMain().Close()
        CookBook.Create(New CookBook("Soups", "Hot bowls"), frmMain.Cookbooks)
        CookBook.Create(New CookBook("Desserts", "Sweet things"), frmMain.Cookbooks)

        Dim main As frmMain = ShowMain()
        Dim names As New List(Of String)
        For Each item As DataRowView In main.cmbCookbooks.Items
            names.Add(item("CookbookName").ToString)
        Next
        Assert.Equal(New String() {"Desserts", "Soups"}, names.ToArray)

        ' Index 1 is Soups, since the list is sorted with Desserts first, so Soups' description
        ' must show.
        main.cmbCookbooks.SelectedIndex = 1
        Assert.StartsWith("Hot bowls", main.txtDescription.Text)
        Assert.Contains("Last Modified: ", main.txtDescription.Text)
        main.Close()
    End Sub

    <Fact>
    Public Sub FirstStartCreatesTheDataFoldersAndAnEmptyStore()
        Dim root As String = UseNewDataFolder()

        Dim main As frmMain = ShowMain()

        Assert.True(Directory.Exists(root & "/Recipes"))
        Assert.Contains("<CookBooks />", File.ReadAllText(root & "/Cookbooks/Cookbooks.xml"))
        Assert.Equal(0, main.cmbCookbooks.Items.Count)
        main.Close()
    End Sub

    <Fact>
    Public Sub AboutAndCreditsOpenFromTheHelpMenuAndCloseAndExitEndsTheProgram()
        UseNewDataFolder()
        Dim main As frmMain = ShowMain()

        main.mnuAbout.PerformClick()
        Dim about As frmAbout = Application.OpenForms.OfType(Of frmAbout)().Single()
        about.btnClose.PerformClick()
        Assert.True(about.IsDisposed)

        main.mnuCredit.PerformClick()
        Dim credit As frmCredit = Application.OpenForms.OfType(Of frmCredit)().Single()
        credit.btnClose.PerformClick()
        Assert.True(credit.IsDisposed)

        main.mntCloseWin.PerformClick()
        Assert.True(main.IsDisposed)
    End Sub

End Class
