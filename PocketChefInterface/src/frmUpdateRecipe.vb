' Edit dialog for one recipe in frmMain.Recipes. Setting SelectedID builds the working Recipe from
' the stored entry. On Load the text boxes and level combo are bound to it, and its image file, if
' one exists, is shown. Save writes the control values onto it, hands it to Recipe.Update with
' frmMain.Recipes and closes with OK, while Cancel closes with Cancel. SelectedID must be set
' before the form loads, or the controls attach to the blank Recipe made in the constructor.
Option Strict On
Option Explicit On 
Imports CookBookLibs.DataType
Imports CookBookLibs.Utils

Public Class frmUpdateRecipe
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Working recipe that the controls bind to and that Save writes through; it is replaced each
    ''' time SelectedID is set.
    ''' </summary>
    Private mRecipe As Recipe
    Private mSelectedID As String

    Friend ReadOnly Property GetRecipe() As Recipe
        Get
            Return Me.mRecipe
        End Get
    End Property

    Friend Property SelectedID() As String
        Get
            Return Me.mSelectedID
        End Get
        Set(ByVal Value As String)
            Me.mSelectedID = Value
            ' Bindings made in AutoBinding keep the object that was current at Load, so setting
            ' this after Load leaves the controls tied to the earlier Recipe.
            Me.mRecipe = New Recipe(frmMain.Recipes.Item(Me.mSelectedID))
        End Set
    End Property

    '--------------------------AutoBinding Notes-------------------------------------
    '-   Databinding with a typed dataset is not recommended because of rowchanging
    '-   handling. The resulting Null exception in the code is an excellent catch.
    '--------------------------------------------------------------------------------
    Private Sub ManualBinding()
        ' Copies each control's current value straight onto mRecipe, so the saved values match the
        ' screen whether or not the bindings have pushed them yet.
        Me.mRecipe.RecipeName = Me.txtName.Text
        Me.mRecipe.RecipeAuthor = Me.txtAuthor.Text
        ' Throws if no level is chosen. btnSave_Click then shows the message and keeps the form
        ' open, so the level can be chosen and the recipe saved again.
        Me.mRecipe.RecipeLevel = Me.cmbLevel.SelectedItem.ToString
        Me.mRecipe.RecipeIngredients = Me.txtIngredients.Text
        Me.mRecipe.RecipeProcedures = Me.txtProcedures.Text
        Me.mRecipe.RecipeImageFilePath = Me.txtImage.Text
    End Sub

    Private Sub AutoBinding()
        ' Fills each control from mRecipe when the form loads; the names must match the Recipe
        ' property names exactly.
        Me.txtName.DataBindings.Add("Text", Me.mRecipe, "RecipeName")
        Me.txtAuthor.DataBindings.Add("Text", Me.mRecipe, "RecipeAuthor")
        Me.cmbLevel.DataBindings.Add("SelectedItem", Me.mRecipe, "RecipeLevel")
        Me.txtIngredients.DataBindings.Add("Text", Me.mRecipe, "RecipeIngredients")
        Me.txtProcedures.DataBindings.Add("Text", Me.mRecipe, "RecipeProcedures")
        Me.txtImage.DataBindings.Add("Text", Me.mRecipe, "RecipeImageFilePath")
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Me.mRecipe = New Recipe()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click, mnuCancel.Click
        ' The caller of ShowDialog reads this to see that nothing was saved.
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click, mnuSave.Click
        Try
            Me.ManualBinding()
            ' The update runs only after ManualBinding succeeds; if either step throws,
            ' DialogResult stays unset and the form stays open for another try.
            Recipe.Update(Me.mRecipe, frmMain.Recipes)
            Me.DialogResult = DialogResult.OK
            Me.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub mnuCredits_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCredit.Click
        Dim Credit As New frmCredit
        Credit.Show()
    End Sub


    Private Sub frmUpdateRecipe_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' If binding or image loading fails, the message is shown and the form closes without
            ' a result.
            Me.AutoBinding()
            Me.LoadImage()
        Catch ex As Exception
            MsgBox(ex.Message + vbCrLf + "Application Terminated")
            Me.Close()
        End Try

    End Sub

    '-------------------Image Handling Scratchpad---------------------------
    Private Sub LoadImage()
        ' A missing or empty path skips the image, and the picture box keeps its designer state.
        If System.IO.File.Exists(Me.mRecipe.RecipeImageFilePath) Then
            ' The box is hidden while its image and size change, then shown again.
            Me.imgRecipe.Visible = False
            ' Mono does not draw a clipped 24-bit bitmap (a JPG) on screen, so a 32-bit copy is shown.
            Me.imgRecipe.Image = New System.Drawing.Bitmap(New System.Drawing.Bitmap(Me.mRecipe.RecipeImageFilePath))
            Me.imgRecipe.Text = "Recipe Image"
            Me.imgRecipe.Width = 80
            Me.imgRecipe.Height = 80
            Me.imgRecipe.SizeMode = PictureBoxSizeMode.CenterImage
            Me.imgRecipe.Visible = True
        End If
    End Sub

    Private Sub btnLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoad.Click

        ' The chosen path goes into txtImage, and it reaches the recipe only when Save runs
        ' ManualBinding.
        If ofdImageFile.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' OK button was pressed.
            Me.txtImage.Text = ofdImageFile.FileName
            Me.imgRecipe.Visible = False
            ' Mono does not draw a clipped 24-bit bitmap (a JPG) on screen, so a 32-bit copy is shown.
            Me.imgRecipe.Image = New System.Drawing.Bitmap(New System.Drawing.Bitmap(Me.txtImage.Text))
            Me.imgRecipe.Text = "Recipe Image"
            Me.imgRecipe.Width = 80
            Me.imgRecipe.Height = 80
            Me.imgRecipe.SizeMode = PictureBoxSizeMode.CenterImage
            Me.imgRecipe.Visible = True
        End If

    End Sub
    '--------------------------------------------------------------------
    Private Sub tabRecipe_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tabRecipe.SelectedIndexChanged

        ' This local hides the form's own tabRecipe field and refers to the control that raised
        ' the event.
        Dim tabRecipe As TabControl = CType(sender, TabControl)

        ' Each tab puts focus and the caret at the start of its main text box; any other index
        ' leaves focus alone.
        If (tabRecipe.SelectedIndex = 0) Then 'Basic
            Me.txtName.Focus()
            Me.txtName.SelectionStart = 0
        ElseIf (tabRecipe.SelectedIndex = 1) Then 'Ingredients
            Me.txtIngredients.Focus()
            Me.txtIngredients.SelectionStart = 0
        ElseIf (tabRecipe.SelectedIndex = 2) Then 'Procedures
            Me.txtProcedures.Focus()
            Me.txtProcedures.SelectionStart = 0
        ElseIf (tabRecipe.SelectedIndex = 3) Then 'Image
            Me.txtImage.Focus()
            Me.txtImage.SelectionStart = 0
        End If

    End Sub

    Private Sub mnuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAbout.Click
        Dim About As New frmAbout
        About.Show()
    End Sub

    Private Sub mnuHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelp.Click
        Dim startupInfo() As Byte
        ' ReDim with an upper bound of 128 gives 129 bytes, indexes 0 to 128.
        ReDim startupInfo(128)
        Dim helpInfo As New CookBookLibs.Utils.PocketChefHelp
        ' Starts the help viewer with the help page path as its command line, and helpInfo
        ' receives the process details; the return value is not checked.
        PocketChefHelp.CreateProcess("peghelp.exe", "\Program Files\PocketChef\Help\PocketChefHelp.htm", IntPtr.Zero, IntPtr.Zero, 0, 0, IntPtr.Zero, IntPtr.Zero, startupInfo, helpInfo)
    End Sub

End Class
