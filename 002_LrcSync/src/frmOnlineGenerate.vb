''' <summary>
''' The link handler passes ShellStart either the clicked link's LinkData or a fixed default
''' address, and on Load the factor from GetDpiScaleFactor for this form goes with the form to
''' ScaleClientSize.
''' </summary>
Public Class frmOnlineGenerate

    Private Sub lnkQuickLrc_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkQuickLrc.LinkClicked
        Try
            Dim url As String = "https://www.quicklrc.com"
            ' LinkData, when the clicked link carries it, replaces the default site address.
            If e.Link.LinkData IsNot Nothing Then
                url = e.Link.LinkData.ToString()
            End If

            ShellStart(url)
        Catch ex As Exception
            ' Any failure, including one inside ShellStart, is reported only by this generic box,
            ' so no exception leaves the click handler.
            MessageBox.Show("Unable to open link.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub frmOnlineGenerate_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim scale As Single = GetDpiScaleFactor(Me)
        ScaleClientSize(Me, scale)
    End Sub

End Class
