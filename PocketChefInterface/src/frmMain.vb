' Main window that lets the user pick a cookbook from a name-sorted drop-down, read its
' description, and open modal dialogs to list its recipes or to create, update or delete
' cookbooks. The constructor makes sure the data folders and a cookbook XML file exist, then
' creates the shared cookbook and recipe tables. The Load handler puts both tables in one DataSet
' with a relation between them and fills the list. A hashtable keyed by cookbook ID remembers
' whether each cookbook's recipes are already in the shared recipe table; the flag is handed to
' the recipe list form before its dialog and read back after it. After a dialog that changes
' cookbooks, the combo box is unbound and the list is reloaded from storage.
Imports System.IO
Imports System.Xml

Imports CookBookLibs
Imports CookBookLibs.DataType
Imports CookBookLibs.Utils
Imports System.Text

Partial Public Class frmMain

    Public Sub New()
        MyBase.New()

        'Cet appel est requis par le Concepteur Windows Form.
        InitializeComponent()
        ' Runs before any table exists; on an IO or other error it shows the message and closes
        ' the form.
        Call CheckDataDir()

        mCook = New CookBook()
        mdtCook = New CookBookDataTable("Cookbooks")
        mRecipe = New Recipe()
        mdtRecipe = New RecipeDataTable("Recipes")

        ' Keys are cookbook IDs and values are Booleans; an entry is added the first time a
        ' cookbook's recipes are viewed.
        mhtLoadFlag = New Hashtable()

        dsCook = New DataSet("MyCookBooks")

    End Sub

    Public Shared Sub Main()
        Application.Run(New frmMain())
    End Sub

    Private dsCook As DataSet

    Private mCook As CookBook
    ''' <summary>
    ''' Shared, so every instance and the Friend properties below see the same table.
    ''' </summary>
    Private Shared mdtCook As CookBookDataTable
    Friend Shared Property Cookbooks() As CookBookDataTable
        Get
            Return mdtCook
        End Get
        Set(ByVal Value As CookBookDataTable)
            mdtCook = Value
        End Set
    End Property

    Private mRecipe As Recipe
    Private Shared mdtRecipe As RecipeDataTable
    Friend Shared Property Recipes() As RecipeDataTable
        Get
            Return mdtRecipe
        End Get
        Set(ByVal Value As RecipeDataTable)
            mdtRecipe = Value
        End Set
    End Property

    Private mhtLoadFlag As Hashtable

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Both tables must belong to the DataSet before the relation between them can be added.
        dsCook.Tables.Add(mdtCook)
        dsCook.Tables.Add(mdtRecipe)
        dsCook.Relations.Add(mdtCook.setRelationship(mdtRecipe))

        Call LoadCookbook()
    End Sub

    Private Sub LoadCookbook()
        Dim dvCook As DataView
        Try
            ' Rows are cleared first so a reload does not add each cookbook a second time.
            mdtCook.Rows.Clear()
            CookBook.Select(mdtCook)
            dvCook = New DataView(mdtCook)
            dvCook.Sort = "CookbookName"
            cmbCookbooks.Visible = False
            cmbCookbooks.Items.Clear()
            ' Bound to the sorted view, so SelectedItem is a DataRowView and SelectedValue is the
            ' CookbookID.
            cmbCookbooks.DataSource = dvCook
            cmbCookbooks.DisplayMember = "CookbookName"
            cmbCookbooks.ValueMember = "CookbookID"
            cmbCookbooks.Visible = True
            ' An empty list shows no cookbook: Mono keeps the last name, and nothing clears its description.
            If dvCook.Count = 0 Then cmbCookbooks.Text = "" : txtDescription.Text = ""
            txtDescription.Refresh()

        Catch errIO As IOException
            MsgBox(errIO.Message, , "IO Error")
        Catch err As Exception
            MsgBox(err.Message, , "General Error")
        End Try
    End Sub

    Private Sub cmbCookbooks_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbCookbooks.SelectedIndexChanged

        Dim curRowView As DataRowView
        ' SelectedItem is Nothing while the list is empty, and the description is then left as it
        ' was.
        curRowView = CType(cmbCookbooks.SelectedItem, DataRowView)
        If curRowView Is Nothing Then Exit Sub
        ' A description "Soups" shows as "Soups", three line breaks, then "Last Modified: " and
        ' the stored date text.
        txtDescription.Text = curRowView("CookbookDescription").ToString & vbCrLf & vbCrLf & vbCrLf & "Last Modified: " & curRowView("CookbookLastModified").ToString

    End Sub

    ''' <summary>
    ''' Serves both the button and the menu item.
    ''' </summary>
    Private Sub btnView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnView.Click, mnuListRecipes.Click
        Dim fListRecipe As New frmListRecipes()
        Dim row As DataRowView
        Dim tmp As CookBook

        row = DirectCast(cmbCookbooks.SelectedItem, DataRowView)
        If row Is Nothing Then Exit Sub
        ' Turns the bound row into a CookBook object, whose ID keys the load flag.
        tmp = mdtCook.Item(row.Row)

        ' A cookbook seen for the first time gets False, telling the list form its recipes are not
        ' loaded yet.
        If Not mhtLoadFlag.Contains(tmp.CookbookID) Then
            mhtLoadFlag.Add(tmp.CookbookID, False)
        End If

        fListRecipe.SelectedCookbook = tmp
        ' LoadFlag is shared on the frmListRecipes class, not on this instance; the modal dialog
        ' keeps only one value in use at a time.
        frmListRecipes.LoadFlag = CBool(mhtLoadFlag.Item(tmp.CookbookID))

        Try

            Me.Text = ""
            fListRecipe.ShowDialog()
            Me.Text = "PocketChef"
            ' The flag is written back however the list was closed, since its recipes are loaded by
            ' then; loading them again would add each row twice.
            mhtLoadFlag.Item(tmp.CookbookID) = frmListRecipes.LoadFlag
        Catch ex As Exception
            ' Any exception while the dialog runs closes the main window.
            MsgBox(ex.Message & ControlChars.CrLf & "Application Terminated")
            Me.Close()
        End Try
        fListRecipe.Dispose()

    End Sub

    Private Sub mnuNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNew.Click
        Dim newCook As New frmNewCookbook

        Try
            Me.Text = ""
            If newCook.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' Unbinding first is needed because LoadCookbook clears Items, which WinForms
                ' refuses while a DataSource is set.
                cmbCookbooks.DataSource = Nothing
                Call LoadCookbook()
            End If
            Me.Text = "PocketChef"
        Catch ex As Exception
            MsgBox(ex.Message & ControlChars.CrLf & "Application Terminated")
            Me.Close()
        End Try
        newCook.Dispose()
    End Sub

    Private Sub mnuModify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuModify.Click
        Dim row As DataRowView
        Dim updCook As frmUpdateCookbook
        row = DirectCast(cmbCookbooks.SelectedItem, DataRowView)
        If row Is Nothing Then Exit Sub
        updCook = New frmUpdateCookbook()
        ' The dialog receives the ID as a string, not the row.
        updCook.SelectedID = row("CookbookID").ToString

        Try

            Me.Text = ""
            If updCook.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' Recipes already listed follow their cookbook's folder when it is renamed.
                For Each rowRecipe As DataRow In mdtRecipe.Rows
                    If rowRecipe("CookbookID").Equals(row("CookbookID")) Then
                        ' With directory "C:\Books\Soups" and RecipeID 7, the path becomes
                        ' "C:\Books\Soups\7" followed by the recipe file extension.
                        rowRecipe("RecipeFilePath") = row("CookbookDirectory") & "\" & rowRecipe("RecipeID") & Recipe.RecipeFileExt
                    End If
                Next
                cmbCookbooks.DataSource = Nothing
                Call LoadCookbook()
            End If
            Me.Text = "PocketChef"
        Catch ex As Exception
            MsgBox(ex.Message & ControlChars.CrLf & "Application Terminated")
            Me.Close()
        End Try
        updCook.Dispose()

    End Sub

    Private Sub mnuDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDelete.Click
        Dim row2Del As DataRowView
        Dim dtRecipe As RecipeDataTable
        Dim rowDt As DataRow
        Dim tmpRecipe As Recipe

        Try
            If MsgBox("Are you sure ?", MsgBoxStyle.YesNo, "Delete Cookbook") = MsgBoxResult.Yes Then

                row2Del = DirectCast(cmbCookbooks.SelectedItem, DataRowView)
                ' Leaving here after confirmation deletes nothing.
                If row2Del Is Nothing Then Exit Sub
                dtRecipe = New RecipeDataTable("DelRecipes")

                mCook = mdtCook.Item(row2Del.Row)
                ' Recipes are read into a scratch table so that cookbooks whose recipes were never
                ' viewed are covered too.
                Recipe.Select(mCook, dtRecipe)

                For Each rowDt In dtRecipe.Rows
                    tmpRecipe = New Recipe(rowDt)
                    ' Find works on the primary key; a recipe already in the shared table is
                    ' deleted through it so its row leaves that table as well.
                    If mdtRecipe.Rows.Find(tmpRecipe.RecipeID) IsNot Nothing Then
                        Recipe.Delete(tmpRecipe, mdtRecipe)
                    Else
                        Recipe.Delete(tmpRecipe, dtRecipe)
                    End If
                Next
                ' The cookbook itself is removed only after all of its recipes.
                Call CookBook.Delete(mCook, mdtCook)
                ' Mono does not always move the binding off a removed row, so the list is reloaded.
                cmbCookbooks.DataSource = Nothing
                Call LoadCookbook()
            End If

        Catch ex As Exception
            MsgBox(ex.Message & ControlChars.CrLf & "Application Terminated")
            Me.Close()
        End Try
    End Sub

    Private Sub mnuCredits_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCredit.Click
        Dim fCredit As New frmCredit
        ' Shown modeless, so the main window stays usable.
        fCredit.Show()

    End Sub

    Private Sub mntCloseWin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mntCloseWin.Click
        Me.Close()
        Me.Dispose(True)
    End Sub

    Private Sub CheckDataDir()
        Try

            If Not Directory.Exists(CookBookConfig.CookbookDirPath()) Then
                Directory.CreateDirectory(CookBookConfig.CookbookDirPath())
            End If

            Dim cookbookFilePath As String
            ' Joined by plain concatenation, so the file lands inside the folder only when
            ' CookbookDirPath ends with a separator.
            cookbookFilePath = CookBookConfig.CookbookDirPath() & CookBookConfig.CookbookFilename() & ".xml"
            If Not File.Exists(cookbookFilePath) Then
                Dim w As XmlTextWriter

                ' CreateNew throws if the file appears after the check, which the IOException
                ' handler below reports. The result is a UTF-8 document holding an empty CookBooks
                ' root element.
                w = New XmlTextWriter(New FileStream(cookbookFilePath, FileMode.CreateNew), Encoding.UTF8)
                w.WriteStartDocument()
                w.WriteStartElement("CookBooks")
                w.WriteEndElement()
                w.WriteEndDocument()
                w.Flush()
                w.Close()
            End If

            If Not Directory.Exists(CookBookConfig.RecipeDirPath()) Then
                Directory.CreateDirectory(CookBookConfig.RecipeDirPath())
            End If

            If Not Directory.Exists(PocketChefHelp.FilePath) Then
                Directory.CreateDirectory(PocketChefHelp.FilePath)
            End If

        Catch ioex As IOException
            MsgBox(ioex.Message)
            Me.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
            Me.Close()
        Finally
            GC.Collect()
        End Try
    End Sub

    Private Sub mnuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAbout.Click
        Dim fAbout As New frmAbout()
        fAbout.Show()

    End Sub

    Private Sub mnuHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelp.Click

        Dim startupInfo As Byte()
        Dim helpInfo As PocketChefHelp
        ' ReDim with upper bound 128 gives 129 bytes, indexes 0 to 128.
        ReDim startupInfo(128)
        helpInfo = New PocketChefHelp()

        ' Starts peghelp.exe with the help page path as its command line, passing the byte buffer
        ' and the PocketChefHelp object as the last two arguments.
        PocketChefHelp.CreateProcess("peghelp.exe", "\Program Files\PocketChef\Help\PocketChefHelp.htm", IntPtr.Zero, IntPtr.Zero, 0, 0, IntPtr.Zero, IntPtr.Zero, startupInfo, helpInfo)

    End Sub
End Class
