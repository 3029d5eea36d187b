' Collects a name and description for a new cookbook and saves it into frmMain.Cookbooks through
' CookBook.Create. The form keeps one CookBook in mCook, created in the constructor. Load binds
' the two text boxes to that first object, while ManualBinding copies the box text into whichever
' object mCook holds just before each save. Save closes the dialog with OK, Save-and-add stays
' open with a fresh CookBook, and New resets the boxes.
#Region " Imports "
Imports CookBookLibs.DataType
#End Region

Public Class frmNewCookbook

    'Required for Windows Form Designer support
    Public Sub New()
        MyBase.New()

        InitializeComponent()
        ' The CookBook must exist before Load runs, because AutoBinding binds the text boxes to
        ' this instance.
        mCook = New CookBook
        'Add any initialization after the InitializeComponent() call

    End Sub

#Region " Variables "
    Private mCook As CookBook
#End Region

#Region " Databinding Sub-routines "
    ''' <summary>
    ''' Manually bind information to the object
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ManualBinding()
        ' Writing the text straight into the current mCook matters because the Load-time bindings
        ' stay attached to the first CookBook, so once mCook is replaced only this copy fills the
        ' new object.
        mCook.CookbookName = txtName.Text
        mCook.CookbookDescription = txtDescription.Text
    End Sub

    ''' <summary>
    ''' Autobind object to the control
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub AutoBinding()
        ' Called once from Load; each Binding targets the CookBook that mCook held at that moment.
        txtName.DataBindings.Add( _
        New Binding("Text", mCook, "CookbookName"))
        txtDescription.DataBindings.Add( _
            New Binding("Text", mCook, "CookbookDescription"))
    End Sub
#End Region

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click, mnuSave.Click
        Try
            ManualBinding()
            ' If ManualBinding or Create throws, DialogResult is never set to OK and the catch
            ' reports the message and closes the form.
            CookBook.Create(mCook, frmMain.Cookbooks)
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch objError As Exception

            MsgBox(objError.Message & vbCrLf & "Application Terminated", MsgBoxStyle.OKOnly)
            Me.Close()

        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click, mnuCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub mnuSaveAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSaveAdd.Click
        Try
            ManualBinding()
            CookBook.Create(mCook, frmMain.Cookbooks)
            ' A new CookBook takes mCook's place so the next save adds a separate entry; the text
            ' boxes keep what was typed.
            mCook = New CookBook

        Catch objError As Exception
            MsgBox(objError.Message & vbCrLf & "Application Terminated", MsgBoxStyle.OKOnly)
            Me.Close()
        End Try
    End Sub

    Private Sub mnuCredit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCredit.Click
        ' Show the credits
        Dim pcCredit As New frmCredit()
        pcCredit.Show()
    End Sub

    Private Sub mnuNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNew.Click
        mCook = New CookBook
        ' Selecting the placeholder lets the first keystroke replace it.
        txtName.Text = "Enter a name"
        txtName.Focus()
        txtName.SelectAll()
        txtDescription.Text = ""
    End Sub

    Private Sub frmNewCookbook_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            AutoBinding()
            txtName.Text = "Enter a name"
            txtName.Focus()
            txtName.SelectAll()


        Catch objError As Exception
            MsgBox(objError.Message & vbCrLf & "Application Terminated", MsgBoxStyle.OKOnly)
            Me.Close()
        End Try
    End Sub

    Private Sub tabCookbook_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabCookbook.SelectedIndexChanged
        ' Tab 0 moves focus to the name box and tab 1 to the description box, with the caret at
        ' the start; any other index leaves focus where it is.
        Dim TabControl As TabControl = sender
        If TabControl.SelectedIndex = 0 Then
            txtName.Focus()
            txtName.SelectionStart = 0
        ElseIf TabControl.SelectedIndex = 1 Then
            txtDescription.Focus()
            txtDescription.SelectionStart = 0
        End If
    End Sub

    Private Sub mnuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAbout.Click
        Dim pcAbout As New frmAbout()
        pcAbout.Show()
    End Sub

    Private Sub mnuHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelp.Click
        Dim intProcess As Integer
        Dim startupInfo() As Byte
        'now call the create process and see if we can bring up the help file.
        ReDim startupInfo(128)
        Dim helpInfo As New CookBookLibs.Utils.PocketChefHelp
        ' Passes the viewer program name and help file path with zero handles and flags, plus the
        ' byte buffer and helpInfo; the result is stored in intProcess.
        intProcess = CookBookLibs.Utils.PocketChefHelp.CreateProcess("peghelp.exe", "\Program Files\PocketChef\Help\PocketChefHelp.htm", IntPtr.Zero, IntPtr.Zero, 0, 0, IntPtr.Zero, IntPtr.Zero, startupInfo, helpInfo)
    End Sub
End Class
