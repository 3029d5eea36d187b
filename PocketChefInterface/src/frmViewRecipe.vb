Imports CookBookLibs.DataType
Public Class frmViewRecipe

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private mRecipe As Recipe
    Private mSelectedID As String
    Private mSelectedCB As CookBook
    Private mDirtyTable As Boolean = False

#Region " Internal "
    Friend Property SelectedID() As String
        Get
            Return mSelectedID
        End Get
        Set(ByVal Value As String)
            mSelectedID = Value
            ' The recipe is copied from frmMain.Recipes as soon as the ID is set, so this must run
            ' before the form loads. An ID missing from the table fails here, not at display time.
            mRecipe = New Recipe(frmMain.Recipes.Item(mSelectedID))
        End Set
    End Property

    Friend Property SelectedCB() As CookBook
        Get
            Return mSelectedCB
        End Get
        Set(ByVal Value As CookBook)
            mSelectedCB = Value
        End Set
    End Property
#End Region

#Region " Events "
    Private Sub frmViewRecipe_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim strContent As String
        ' SelectedCB and SelectedID must both be set before the form is shown, because Load reads
        ' mSelectedCB and mRecipe without checking them.
        lblTitle.Text = "Recipe of " & mSelectedCB.CookbookName
        'Recipe Name
        strContent = mRecipe.RecipeName & vbCrLf

        'Recipe Author
        strContent &= "By " & mRecipe.RecipeAuthor & vbCrLf

        'Recipe Level
        strContent &= "Level: " & mRecipe.RecipeLevel & "" & vbCrLf

        'Seperator
        strContent &= "-------------------------------------------" & vbCrLf

        'Recipe Ingredients
        strContent &= "Ingredients:" & vbCrLf
        strContent &= mRecipe.RecipeIngredients & vbCrLf & vbCrLf
        'Seperator
        strContent &= "-------------------------------------------" & vbCrLf

        'Recipe Procedures
        strContent &= mRecipe.RecipeProcedures & vbCrLf & vbCrLf

        'Recipe Last Modified
        strContent &= "Last Modified: " & mRecipe.RecipeLastModified.ToString()

        'Update window with content
        txtContent.Text = strContent


        lblImageCaption.Text = "(" & mRecipe.RecipeName & ")"

        If System.IO.File.Exists(mRecipe.RecipeImageFilePath) Then
            ' The picture is hidden while the bitmap is loaded and resized, then shown once at the
            ' end.
            picRecipe.Visible = False
            ' Mono does not draw a clipped 24-bit bitmap (a JPG) on screen, so a 32-bit copy is shown.
            picRecipe.Image = New System.Drawing.Bitmap(New System.Drawing.Bitmap(mRecipe.RecipeImageFilePath))
            picRecipe.Text = "Recipe Image"
            picRecipe.Width = 80
            picRecipe.Height = 80
            ' CenterImage does not scale, so an image larger than 80x80 is clipped to its centre.
            picRecipe.SizeMode = PictureBoxSizeMode.CenterImage
            picRecipe.Visible = True
        Else
            lblImageCaption.Text = "(No image is availabe)"
            ' Moves the caption up into the space the hidden picture would take.
            lblImageCaption.Location = New Point(20, 60)
            picRecipe.Visible = False
        End If


    End Sub

    Private Sub mnuModify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuModify.Click
        Dim frmUpdRecipe As New frmUpdateRecipe

        Try
            frmUpdRecipe.SelectedID = mRecipe.RecipeID

            Me.Text = ""

            If (frmUpdRecipe.ShowDialog() = DialogResult.OK) Then
                'Get updated recipe
                mRecipe = frmUpdRecipe.GetRecipe

                'Refresh display
                frmViewRecipe_Load(sender, e)
                'Dirty table
                mDirtyTable = True

            End If
            'Restore title
            Me.Text = "PocketChef"
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & "Application Terminated")
            Me.Close()
        End Try
        frmUpdRecipe.Dispose()

    End Sub

    Private Sub mnuDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDelete.Click
        Try
            If MsgBox("Are you sure ?", MsgBoxStyle.YesNo, "Delete Cookbook") = MsgBoxResult.Yes Then

                'Delete recipe
                Recipe.Delete(mRecipe, frmMain.Recipes)
                'Dirty table
                mDirtyTable = True
                ' The form closes as Back does, and returns Yes, so the caller reloads its list.
                mnuBack_Click(sender, e)
            End If

        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & "Application Terminated")
            ' The form also closes when the delete throws. After No it stays open.
            mnuBack_Click(sender, e)
        End Try

    End Sub

    Private Sub mnuShoppingList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuShoppingList.Click
        Dim frmShopping As New frmShoppingList

        frmShopping.SelectedID = mRecipe.RecipeID
        Try
            Me.Text = ""

            frmShopping.ShowDialog()
            'Restore title
            Me.Text = "PocketChef"
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & "Application Terminated")
            Me.Close()
        End Try
        frmShopping.Dispose()

    End Sub

    Private Sub mnuCredits_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCredit.Click
        ' Opened with Show rather than ShowDialog, so this form stays usable.
        Dim frm As New frmCredit
        frm.Show()
    End Sub

    Private Sub mnuBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBack.Click
        If mDirtyTable Then
            ' Yes tells the caller that a recipe was added, changed or deleted, so it can reload
            ' its list.
            ' OK means nothing changed.
            DialogResult = DialogResult.Yes
        Else : DialogResult = DialogResult.OK
        End If
        Me.Close()
    End Sub

    Private Sub mnuNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNew.Click
        Dim frmNew As New frmNewRecipe

        ' A new recipe is added to the cookbook being viewed.
        frmNew.Cookbook = mSelectedCB

        Try
            Me.Text = ""

            If (frmNew.ShowDialog() = DialogResult.OK) Then
                'Get new recipe
                mRecipe = frmNew.NewRecipe

                'Refresh display
                frmViewRecipe_Load(sender, e)
                'Dirty table
                mDirtyTable = True

            End If
            'Restore title
            Me.Text = "PocketChef"
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & "Application Terminated")
            Me.Close()
        End Try
        frmNew.Dispose()
    End Sub

    Private Sub mnuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAbout.Click
        Dim frm As New frmAbout
        frm.Show()
    End Sub

    Private Sub mnuHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelp.Click
        ' Byte(128) gives 129 elements, indexed 0 to 128.
        Dim startupInfo As Byte() = New Byte(128) {}
        Dim helpInfo As New CookBookLibs.Utils.PocketChefHelp


        CookBookLibs.Utils.PocketChefHelp.CreateProcess("peghelp.exe", "\Program Files\PocketChef\Help\PocketChefHelp.htm", IntPtr.Zero, IntPtr.Zero, 0, 0, IntPtr.Zero, IntPtr.Zero, startupInfo, helpInfo)
    End Sub


#End Region

End Class
