Imports CookBookLibs
Public Class frmNewRecipe

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        mRecipe = New DataType.Recipe
        mCook = New CookBookLibs.DataType.CookBook

    End Sub

    Private mRecipe As DataType.Recipe
    Private mCook As DataType.CookBook
    Private mPageContent As String

#Region " Properties"
    Friend Property NewRecipe() As DataType.Recipe
        Get
            Return Me.mRecipe
        End Get
        Set(ByVal Value As DataType.Recipe)
            Me.mRecipe = Value
        End Set
    End Property
    Friend Property Cookbook() As DataType.CookBook
        Get
            Return Me.mCook
        End Get
        Set(ByVal Value As DataType.CookBook)
            Me.mCook = Value
        End Set
    End Property
#End Region

#Region "Private Methods"

    Private Sub RecycleRecipeObj()
        mRecipe = New DataType.Recipe
        ' This placeholder is selected right away, so the user's first keystroke replaces it.
        txtName.Text = "Enter a name"
        txtName.Focus()
        txtName.SelectAll()
        txtAuthor.Text = ""
        cmbLevel.SelectedItem = "Easy"
        txtIngredients.Text = ""
        txtProcedures.Text = ""
        txtImage.Text = ""
        imgRecipe.Image = Nothing
    End Sub

    ' Assume that we need to do slow binding
    Private Sub ManualBinding()
        ' The text boxs
        mRecipe.RecipeName = txtName.Text
        mRecipe.RecipeAuthor = txtAuthor.Text

        ' comboBox
        mRecipe.RecipeLevel = cmbLevel.SelectedItem.ToString


        ' The text boxs
        mRecipe.RecipeIngredients = txtIngredients.Text
        mRecipe.RecipeProcedures = txtProcedures.Text

        ' The text box
        mRecipe.RecipeImageFilePath = txtImage.Text
    End Sub

    Private Sub AutoBinding()
        ' The text boxs
        txtName.DataBindings.Add("Text", mRecipe, "RecipeName")
        txtAuthor.DataBindings.Add("Text", mRecipe, "RecipeAuthor")

        ' comboBox
        cmbLevel.DataBindings.Add("SelectedItem", mRecipe, "RecipeLevel")

        ' The text boxs
        txtIngredients.DataBindings.Add("Text", mRecipe, "RecipeIngredients")
        txtProcedures.DataBindings.Add("Text", mRecipe, "RecipeProcedures")

        ' The text box
        txtImage.DataBindings.Add("Text", mRecipe, "RecipeImageFilePath")

    End Sub
#End Region

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click, mnuCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub


    Private Sub mnuNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNew.Click
        RecycleRecipeObj()
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click, mnuSave.Click
        'Click "Save" here is a good spot to get the user's information 
        'into the App's properties in preparation for saving the file.  
        Try
            ' I need to do manual binding for assign the property value
            ManualBinding()
            ' The cookbook directory is copied before InitRecipeFilePath is called, so keep these
            ' two steps in this order.
            mRecipe.CookbookDirectory = Me.mCook.CookbookDirectory ' path to the books
            mRecipe.InitRecipeFilePath()
            mRecipe.CookbookID = Me.mCook.CookbookID
            DataType.Recipe.Create(mRecipe, frmMain.Recipes)
            ' OK is set only after Create returns without throwing, so the caller can treat OK as
            ' meaning the recipe was stored.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            ' On failure the form stays open, with what was typed, so it can be mended and saved.
            MsgBox(ex.Message)
        End Try



    End Sub

    Private Sub mnuSaveAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSaveAdd.Click
        'Click "Save" here is a good spot to get the user's information 
        'into the App's properties in preparation for saving the file.  
        Try

            ' Save & Add replaces mRecipe with a new object, so the bindings made at load no
            ' longer point to it, and the field values have to be copied by hand. If no level is
            ' selected, SelectedItem is Nothing, the copy throws, and the Catch below keeps the
            ' form open.
            ManualBinding()
            mRecipe.CookbookDirectory = Me.mCook.CookbookDirectory ' path to the books
            mRecipe.InitRecipeFilePath()
            mRecipe.CookbookID = Me.mCook.CookbookID
            DataType.Recipe.Create(mRecipe, frmMain.Recipes)
            ' The form stays open with a blank recipe. The level is reset to Easy, so the next
            ' save has a selected level.
            RecycleRecipeObj()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub mnuCredits_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCredit.Click
        Dim FrmCredits As frmCredit
        FrmCredits = New frmCredit
        ' This is a modeless window, so each click opens another instance.
        FrmCredits.Show()
    End Sub

    Private Sub frmNewRecipe_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            ' AutoBinding runs first so the fields show the values of the recipe that was passed
            ' in. The placeholder then covers a name of Unknown.
            AutoBinding()
            If mRecipe.RecipeName = "Unknown" Then
                txtName.Text = "Enter a name"
            End If
            txtName.Focus()
            txtName.SelectAll()

        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & "Application Terminated")
            Me.Close()
        End Try
    End Sub

    Private Sub btnLoadImg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoadImg.Click
        Dim ImageFilePath As String
        If ofdImageFile.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ImageFilePath = ofdImageFile.FileName
            txtImage.Text = ImageFilePath
            ' The picture box is hidden while its image and size change, then shown again at 80 by
            ' 80.
            imgRecipe.Visible = False
            ' Mono does not draw a clipped 24-bit bitmap (a JPG) on screen, so a 32-bit copy is shown.
            imgRecipe.Image = New System.Drawing.Bitmap(New System.Drawing.Bitmap(txtImage.Text))
            imgRecipe.Text = "Recipe Image"
            imgRecipe.Width = 80
            imgRecipe.Height = 80
            imgRecipe.SizeMode = PictureBoxSizeMode.CenterImage
            imgRecipe.Visible = True
        End If
    End Sub


    Private Sub tabRecipe_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabRecipe.SelectedIndexChanged
        Dim recipeTabs As TabControl
        recipeTabs = CType(sender, System.Windows.Forms.TabControl)
        If (recipeTabs.SelectedIndex = 0) Then
            txtName.Focus()
            txtName.SelectionStart = 0
        ElseIf (recipeTabs.SelectedIndex = 1) Then
            txtIngredients.Focus()
            txtIngredients.SelectionStart = 0
        ElseIf (recipeTabs.SelectedIndex = 2) Then
            txtProcedures.Focus()
            txtProcedures.SelectionStart = 0
        ElseIf (recipeTabs.SelectedIndex = 3) Then
            txtImage.Focus()
            txtImage.SelectionStart = 0
        End If
    End Sub

    Private Sub mnuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAbout.Click
        Dim frmAbout As frmAbout
        frmAbout = New frmAbout
        frmAbout.Show()
    End Sub

    Private Sub mnuHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelp.Click

        Dim createProcResult As Integer
        Dim startupInfo(128) As Byte
        Dim helpInfo As Utils.PocketChefHelp
        helpInfo = New Utils.PocketChefHelp
        ' The help page opens in a separate process, so this form keeps running.
        createProcResult = Utils.PocketChefHelp.CreateProcess("peghelp.exe", "\Program Files\PocketChef\Help\PocketChefHelp.htm", IntPtr.Zero, IntPtr.Zero, 0, 0, IntPtr.Zero, IntPtr.Zero, startupInfo, helpInfo)

    End Sub

End Class
