Imports System.Windows.Forms
Imports System.Diagnostics

Public Class frmOnlineGenerate

    Private Sub lnkQuickLrc_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkQuickLrc.LinkClicked
        Try
            Dim url As String = "https://www.quicklrc.com"
            ' LinkData, when the clicked link carries it, replaces the default site address.
            If e.Link.LinkData IsNot Nothing Then
                url = e.Link.LinkData.ToString()
            End If

            ' Shell execute opens the URL in the default browser; a URL is not an executable file.
            Dim psi As New ProcessStartInfo With {
                .FileName = url,
                .UseShellExecute = True
            }
            Process.Start(psi)
        Catch ex As Exception
            MessageBox.Show("Unable to open link.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub frmOnlineGenerate_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim scale As Single = GetDpiScaleFactor(Me)
        ScaleClientSize(Me, scale)
    End Sub

End Class
