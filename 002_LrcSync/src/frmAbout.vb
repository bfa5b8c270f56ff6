''' <summary>
''' Shows the About dialog. On load it puts a trimmed product version in the version label, fills
''' the text box with credits for the product and its bundled libraries, then applies DPI scaling to
''' the form. Clicking a link found in the credit text passes that link's text to OpenLink.
''' </summary>
Public Class frmAbout
    Private Sub frmAbout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim buildString As String
        Dim intLength As Integer
        buildString = Application.ProductVersion.ToString
        intLength = buildString.Length
        buildString = buildString.Remove(intLength - 2)
        lblVersion.Text = "Version " & buildString
        ' DoShowText only appends, so the box is cleared first to make sure it holds just the
        ' credits.
        txtAbout.Clear()
        DoShowText()
        ' The factor measured for this form is passed to ScaleClientSize once the content is in
        ' place.
        Dim dpiScale As Single = GetDpiScaleFactor(Me)
        ScaleClientSize(Me, dpiScale)
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

    End Sub

    Private Sub DoShowText()
        Dim sText As String
        sText = My.Application.Info.ProductName & vbNewLine
        txtAbout.AppendText(sText)
        sText = "LRC Maker for Windows" & vbNewLine
        txtAbout.AppendText(sText)
        sText = My.Application.Info.Copyright & vbNewLine
        txtAbout.AppendText(sText)
        sText = "http://www.examplemedia.example" & vbNewLine
        txtAbout.AppendText(sText)
        sText = vbNewLine
        txtAbout.AppendText(sText)

        sText = "Includes FFmpeg 9.0.2, an LGPL build (no GPL or non-free parts)" & vbNewLine
        txtAbout.AppendText(sText)
        sText = "Copyright © 2000-2026 the FFmpeg developers" & vbNewLine
        txtAbout.AppendText(sText)
        sText = "Licensed under the GNU LGPL version 2.1 or later (lgpl-2.1.txt)" & vbNewLine
        txtAbout.AppendText(sText)
        sText = "In the ffmpeg folder: DLLs for playback, ffmpeg.exe for waveforms" & vbNewLine
        txtAbout.AppendText(sText)
        sText = "ffmpeg.exe includes LAME (LGPL) and libvorbis (BSD)" & vbNewLine
        txtAbout.AppendText(sText)
        sText = "https://ffmpeg.org" & vbNewLine
        txtAbout.AppendText(sText)
        sText = "Source code: https://ffmpeg.org/releases/ffmpeg-9.0.2.tar.xz" & vbNewLine
        txtAbout.AppendText(sText)
        sText = vbNewLine
        txtAbout.AppendText(sText)

        sText = "Includes AudioGenie, an audio file information reader" & vbNewLine
        txtAbout.AppendText(sText)
        sText = "Copyright © 2007,2008 by Chris Example" & vbNewLine
        txtAbout.AppendText(sText)
        sText = "http://www.audiogenie.net" & vbNewLine
        txtAbout.AppendText(sText)
        sText = vbNewLine
        txtAbout.AppendText(sText)

        sText = "Includes ABX.VideoPlayer, the FFmpeg media player library" & vbNewLine
        txtAbout.AppendText(sText)
        sText = "Copyright © 2026 Example Media, Inc." & vbNewLine
        txtAbout.AppendText(sText)
        sText = "Licensed under the MIT License (ABX.VideoPlayer-LICENSE.txt)" & vbNewLine
        txtAbout.AppendText(sText)
        sText = "https://code.example/examplemedia/VideoPlayer" & vbNewLine
        txtAbout.AppendText(sText)
        sText = vbNewLine
        txtAbout.AppendText(sText)

    End Sub

    ''' <summary>
    ''' The event's LinkText is the text of the clicked link, and OpenLink receives it unchanged.
    ''' </summary>
    Private Sub txtAbout_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkClickedEventArgs) Handles txtAbout.LinkClicked
        OpenLink(e.LinkText)
    End Sub


    Private Sub txtAbout_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAbout.TextChanged

    End Sub

End Class
