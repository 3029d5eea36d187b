' Shows one recipe's ingredient names as a shopping list. The caller sets SelectedID, which builds
' the form's Recipe from frmMain.Recipes under that key, and the Load handler then fills the title
' label and list view from it.
Imports CookBookLibs.DataType

Public Class frmShoppingList

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        ' Variable Inits
        mRecipe = New Recipe()
    End Sub

    Private mRecipe As Recipe
    Private mSelectedID As String
#Region " Properties "
    Friend Property SelectedID() As String
        Get
            Return mSelectedID
        End Get
        Set(ByVal Value As String)
            mSelectedID = Value
            ' Set this before the form loads, or Load shows the empty Recipe built in the
            ' constructor.
            mRecipe = New Recipe(frmMain.Recipes.Item(mSelectedID))
        End Set
    End Property

#End Region
#Region " Helper Procedures/Functions "
    Private Sub frmShoppingList_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim j As Integer = 0
        ' header
        lblIngTitle.Text = mRecipe.RecipeName

        ' ingredients
        lvIngredients.Visible = False
        lvIngredients.Items.Clear()
        ' With zero ingredients the loop never runs and the list stays empty; only each
        ' ingredient's mItem text is listed.
        For j = 0 To mRecipe.RecipeIngredientsTotal - 1
            Dim moItem As New ListViewItem()
            moItem.Text = mRecipe.RecipeIngredientsAry(j).mItem
            lvIngredients.Items.Add(moItem)
        Next

        lvIngredients.Visible = True

    End Sub

#End Region
#Region " Event Processors "
    Private Sub mnuBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBack.Click
        ' Back always reports OK to the caller.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub
#End Region

End Class
