''' <summary>
''' Clicking the link sends ShellStart the link's LinkData when set, or else a fixed default
''' address, and Load passes the form and its GetDpiScaleFactor result to ScaleClientSize.
''' </summary>
Public Class frmOnlineSubtitle

    Private Sub lnkNikse_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkNikse.LinkClicked
        Try
            Dim url As String = "https://www.nikse.dk"
            ' A LinkData value set on the clicked link overrides this default address.
            If e.Link.LinkData IsNot Nothing Then
                url = e.Link.LinkData.ToString()
            End If

            ShellStart(url)
        Catch ex As Exception
            ' The exception detail is discarded, so the user sees only this generic error and the
            ' form stays open.
            MessageBox.Show("Unable to open link.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub frmOnlineSubtitle_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim scale As Single = GetDpiScaleFactor(Me)
        ScaleClientSize(Me, scale)
    End Sub

End Class
