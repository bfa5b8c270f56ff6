''' <summary>
''' Edits raw LRC text in one text box: callers set RawText before showing the form and read it back
''' after it closes. OK and Cancel each set the matching DialogResult before closing, so a caller
''' using ShowDialog can tell which button was used. On load the caret is put at the start with
''' nothing selected. The menu items pass cut, copy, paste and select-all straight to the text box.
''' </summary>
Public Class frmRawEdit

    Public Property RawText As String
        Get
            Return txtRawLrc.Text
        End Get
        Set(ByVal value As String)
            txtRawLrc.Text = value
        End Set
    End Property

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frmRawEdit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtRawLrc.Select(0, 0)
    End Sub

    Private Sub mnuCut_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuCut.Click
        txtRawLrc.Cut()
    End Sub

    Private Sub mnuCopy_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuCopy.Click
        txtRawLrc.Copy()
    End Sub

    Private Sub mnuPaste_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuPaste.Click
        txtRawLrc.Paste()
    End Sub

    Private Sub mnuSelectAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuSelectAll.Click
        txtRawLrc.SelectAll()
    End Sub

End Class
