' Searches for recipes by name or by URL through a RecipeParser, lists the results in lvRecipes,
' and opens a chosen recipe in frmNewRecipe together with the Cookbook assigned to this form. A
' name search sets lblTotal to the page count and binds cmbPageNum to the returned page table.
' Choosing a page in the combo, or pressing Next or Prev, then loads that page's rows through
' GetContentByPage. Read takes the hidden file path column of the selected row and hands it to
' GetContentByUrl. The _RunYet flag keeps the combo's selection handler from fetching pages while
' a name search rebinds the combo.
Imports CookBookLibs.DataType
Imports CookBookLibs.Parser
Partial Public Class frmImport

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#Region " Variables "

    ''' <summary>
    ''' Created on Load and replaced by a new instance at each URL or name search, so paging calls
    ''' reuse the instance left by the most recent search.
    ''' </summary>
    Private _Parser As RecipeParser
    ''' <summary>
    ''' True only while btnSearchByName_Click runs. Rebinding cmbPageNum raises
    ''' SelectedIndexChanged, and this flag stops that handler from loading a page in the middle of
    ''' the search.
    ''' </summary>
    Private _RunYet As Boolean
    Private _Cookbook As CookBook

    ''' <summary>
    ''' Passed on unchanged to every frmNewRecipe this form opens, so it should be set before the
    ''' user reads a recipe.
    ''' </summary>
    Public Property Cookbook() As CookBook
        Get
            Return _Cookbook
        End Get
        Set(ByVal value As CookBook)
            _Cookbook = value
        End Set
    End Property

#End Region

#Region " Events "
    Private Sub btnSearchByUrl_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSearchByUrl.Click
        GetContentByUrl(Me.txtUrl.Text)
    End Sub

    Private Sub btnSearchByName_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSearchByName.Click
        _RunYet = True
        GetContent(Me.txtName.Text)
        _RunYet = False
    End Sub

    Private Sub frmImport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        _Parser = New RecipeParser()
    End Sub

    Private Sub cmbPageNum_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPageNum.SelectedIndexChanged
        Try

            ' Skips the load when nothing is selected or when the change comes from a name search
            ' binding the combo.
            If Me.cmbPageNum.SelectedItem IsNot Nothing And Not (_RunYet) Then
                Dim dRow As DataRowView = CType(Me.cmbPageNum.SelectedItem, DataRowView)
                ' The value comes from the bound page table; a DBNull value makes CStr throw,
                ' which is caught below.
                Dim PageUrl As String = CStr(dRow("PageUrl"))
                If PageUrl <> "" Then
                    GetContentByPage(PageUrl)
                End If

                'Read and load the listview with the result
            End If

        Catch ex As Exception
            MsgBox("Cannot select page of the search recipes")
        End Try
    End Sub

    Private Sub btnNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNext.Click
        Try

            ' lblTotal.Text holds totalPages from the last search and is "0" before one; a
            ' non-numeric value makes CInt throw, which lands in the catch below. SelectedIndex
            ' counts from 0, so the last page is at totalPages - 1.
            If Me.cmbPageNum.SelectedIndex < CInt(Me.lblTotal.Text) - 1 Then
                ' Setting SelectedIndex raises SelectedIndexChanged, and because _RunYet is False
                ' here that handler also loads the new page.
                Me.cmbPageNum.SelectedIndex += 1
                Dim dRow As DataRowView = CType(Me.cmbPageNum.SelectedItem, DataRowView)
                Dim PageUrl As String = CStr(dRow("PageUrl"))
                If PageUrl <> "" Then
                    GetContentByPage(PageUrl)
                End If
            Else
                MsgBox("This is the last page")
            End If

        Catch ex As Exception
            MsgBox("Cannot move to next page")
        End Try
    End Sub

    Private Sub btnPrev_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrev.Click
        Try

            ' Going back stops at index 0, the first page.
            If Me.cmbPageNum.SelectedIndex > 0 Then
                Me.cmbPageNum.SelectedIndex -= 1
                Dim dRow As DataRowView = CType(Me.cmbPageNum.SelectedItem, DataRowView)
                Dim PageUrl As String = CStr(dRow("PageUrl"))
                If PageUrl <> "" Then
                    GetContentByPage(PageUrl)
                End If
            Else
                MsgBox("This is the first page")
            End If

        Catch ex As Exception
            MsgBox("Cannot move to previous page")
        End Try
    End Sub

    Private Sub GetContentByUrl(ByVal PageUrl As String)
        Try
            'Read and load the listview with the result
            _Parser = New RecipeParser()
            Dim objRecipe As Recipe = _Parser.SearchByUrl(PageUrl)
            ' A recipe form opens only when the parser reports both a successful request and a
            ' found recipe; otherwise the user gets a not-found message.
            If _Parser.IsRecipeFound And _Parser.IsRequest Then
                Dim newRecipe As New frmNewRecipe()
                newRecipe.Cookbook = _Cookbook
                newRecipe.NewRecipe = objRecipe
                ' ShowDialog blocks until the recipe form closes. A form shown modally is not
                ' disposed when it closes, so Dispose follows.
                newRecipe.ShowDialog()
                newRecipe.Dispose()

            Else
                MsgBox("Recipe not found, please try again", Nothing, Nothing)
            End If


        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub GetContentByPage(ByVal PageUrl As String)
        Try
            'Read and load the listview with the result
            Dim datatable As RecipeDataTable = _Parser.SearchByPageUrl(PageUrl)
            Dim dv As New DataView(datatable)
            ' Hides the list while it is cleared and refilled, then shows it again once every row
            ' is added.
            lvRecipes.Visible = False
            lvRecipes.Items.Clear()
            Dim i As Integer = 0
            For i = 0 To dv.Count - 1
                Dim lvItem As New ListViewItem()
                lvItem.Text = dv.Item(i)("RecipeName").ToString
                lvItem.SubItems.Add(dv.Item(i)("RecipeAuthor").ToString)
                lvItem.SubItems.Add(dv.Item(i)("RecipeLevel").ToString)
                ' The file path is stored as SubItems index 3, and btnRead_Click reads it from
                ' there to open the recipe.
                lvItem.SubItems.Add(dv.Item(i)("RecipeFilePath").ToString)
                lvRecipes.Items.Add(lvItem)
            Next
            lvRecipes.Visible = True
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' PageUrl receives the search name typed in txtName, not a URL.
    ''' </summary>
    Private Sub GetContent(ByVal PageUrl As String)
        Try
            'Read and load the listview with the result
            _Parser = New RecipeParser()
            Dim datatable As RecipeDataTable
            Dim dtPages As DataTable
            Dim totalPages As Integer
            datatable = _Parser.SearchByName(PageUrl, dtPages, totalPages)
            ' dtPages and totalPages are used only when both parser flags are True, so a failed
            ' search leaves the combo, total and list as they were.
            If _Parser.IsRecipeFound And _Parser.IsRequest Then
                Me.lblTotal.Text = totalPages.ToString
                ' The display and value members are set before DataSource so the combo shows
                ' PageID and binds PageUrl as soon as it is bound.
                Me.cmbPageNum.DisplayMember = "PageID"
                Me.cmbPageNum.ValueMember = "PageUrl"
                Me.cmbPageNum.DataSource = dtPages
                Dim dv As New DataView(datatable)
                lvRecipes.Visible = False
                lvRecipes.Items.Clear()
                Dim i As Integer = 0
                For i = 0 To dv.Count - 1

                    Dim lvItem As New ListViewItem()
                    lvItem.Text = dv.Item(i)("RecipeName").ToString
                    lvItem.SubItems.Add(dv.Item(i)("RecipeAuthor").ToString)
                    lvItem.SubItems.Add(dv.Item(i)("RecipeLevel").ToString)
                    lvItem.SubItems.Add(dv.Item(i)("RecipeFilePath").ToString)
                    lvRecipes.Items.Add(lvItem)
                Next
                lvRecipes.Visible = True
            Else
                MsgBox("Search not found, please try again", Nothing, Nothing)
            End If

        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub mnuBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuBack.Click
        ' Returns OK to the code that showed this form.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnRead_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRead.Click, mnuRead.Click
        If Me.lvRecipes.SelectedIndices.Count > 0 Then

            Try
                'Read and parse recipe 
                Dim strUrl As String

                ' SelectedIndices(0) is the first selected row, and SubItems(3) is the
                ' RecipeFilePath column filled by GetContent and GetContentByPage.
                strUrl = Me.lvRecipes.Items(Me.lvRecipes.SelectedIndices(0)).SubItems(3).Text
                GetContentByUrl(strUrl)
            Catch ex As Exception
                ' GetContentByUrl handles its own errors, so this catch mainly covers reading the
                ' selected item. Any error here closes the import form.
                MsgBox(ex.Message & vbCrLf & "Application Terminated", Nothing, Nothing)
                Me.Close()
            End Try
        Else
            MsgBox("Please select a recipe", Nothing, Nothing)

        End If
    End Sub


    Private Sub mnuAbout_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAbout.Click
        Dim newAbout As New frmAbout
        ' The about and credit windows open modelessly, so the import form stays usable behind
        ' them.
        newAbout.Show()
    End Sub

    Private Sub mnuCredits_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCredits.Click
        Dim newCredit As New frmCredit
        newCredit.Show()
    End Sub

    Private Sub mnuHelp1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuHelp1.Click
        ' VB sizes this array by its upper bound, so it holds 129 bytes.
        Dim startupInfo(128) As Byte
        Dim helpInfo As New CookBookLibs.Utils.PocketChefHelp()

        ' Starts peghelp.exe with the installed help page as its argument.
        CookBookLibs.Utils.PocketChefHelp.CreateProcess("peghelp.exe", "\Program Files\PocketChef\Help\PocketChefHelp.htm", IntPtr.Zero, IntPtr.Zero, 0, 0, IntPtr.Zero, IntPtr.Zero, startupInfo, helpInfo)

    End Sub

#End Region

End Class
