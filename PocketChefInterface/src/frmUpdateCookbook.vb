''' <summary>
''' Dialog for editing one cookbook's name and description. The caller sets SelectedID, which picks
''' the matching cookbook from frmMain.Cookbooks into mCook; that must happen before the form loads,
''' because Load binds the two text boxes to whatever mCook holds then. Save copies the text boxes
''' into mCook, passes it with the shared collection to CookBook.Update, and closes with OK, while
''' Cancel closes with Cancel. Menu items open credits, about and the help page.
''' </summary>
Public Class frmUpdateCookbook
    Inherits System.Windows.Forms.Form


    Private mCook As New CookBookLibs.DataType.CookBook
    Private strSelectedID As String

    Friend Property SelectedID() As String
        Get
            Return strSelectedID
        End Get
        Set(ByVal Value As String)
            strSelectedID = Value
            'find the cookbook object based on ID
            mCook = frmMain.Cookbooks.Item(frmMain.Cookbooks.Rows.Find(strSelectedID))
        End Set
    End Property
    ''' <summary>
    ''' Copies the on-screen text directly so Save does not depend on a binding having written it
    ''' back yet.
    ''' </summary>
    Private Sub ManualBinding()

        mCook.CookbookName = txtName.Text
        mCook.CookbookDescription = txtDescription.Text

    End Sub
    Private Sub AutoBinding()

        Me.txtName.DataBindings.Add(New Binding("Text", mCook, "CookbookName"))
        Me.txtDescription.DataBindings.Add(New Binding("Text", mCook, "CookbookDescription"))

    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click, mnuSave.Click
        Try
            ManualBinding()

            CookBookLibs.DataType.CookBook.Update(mCook, frmMain.Cookbooks)

            ' A caller using ShowDialog can test for OK to know the update ran.
            Me.DialogResult = DialogResult.OK

            Me.Close()
        Catch ex As System.Exception
            ' Any failure in binding or Update lands here and closes the form without an OK
            ' result.
            MsgBox(ex.Message + vbCrLf + "Application Terminated")
            Me.Close()
        End Try

    End Sub

    Private Sub mnuCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCancel.Click, btnCancel.Click

        Me.DialogResult = DialogResult.Cancel

        Me.Close()

    End Sub

    Private Sub mnuCredits_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCredit.Click

        Dim fCredit As New frmCredit

        fCredit.Show()

    End Sub

    Private Sub frmUpdateCookbook_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            AutoBinding()


        Catch ex As System.Exception
            MsgBox(ex.Message + vbCrLf + "Application Terminated")
            Me.Close()
        End Try
    End Sub

    Private Sub tabCookbook_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabCookbook.SelectedIndexChanged

        Dim objSelected As TabControl = CType(sender, TabControl)


        ' Moves focus to the text box on the chosen tab, index 0 being the name and 1 the
        ' description; other indexes do nothing.
        If objSelected.SelectedIndex = 0 Then
            txtName.Focus()
            txtName.SelectionStart = 0
        ElseIf objSelected.SelectedIndex = 1 Then
            txtDescription.Focus()
            txtDescription.SelectionStart = 0
        End If

    End Sub

    Private Sub mnuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAbout.Click

        Dim fAbout As New frmAbout

        fAbout.Show()

    End Sub

    Private Sub mnuHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelp.Click

        ' With an upper bound of 128 this array holds 129 bytes.
        Dim startupInfo(128) As Byte
        Dim helpInfo As New CookBookLibs.Utils.PocketChefHelp

        CookBookLibs.Utils.PocketChefHelp.CreateProcess("peghelp.exe", "\Program Files\PocketChef\Help\PocketChefHelp.htm", _
        IntPtr.Zero, IntPtr.Zero, 0, 0, IntPtr.Zero, IntPtr.Zero, startupInfo, helpInfo)


    End Sub

End Class
