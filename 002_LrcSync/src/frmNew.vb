' Collects the settings for a new or existing lyrics file through a dialog: the output path, an
' optional audio file, an optional source text file, and whether the format is enhanced. The
' browse handlers fill their own text box and try to infer the other paths from the chosen file's
' folder and name. Every path change ends in UpdateCreateButton, which decides whether the confirm
' button is enabled and how it is labelled. Results reach the caller only through the public
' properties, which are set just before the dialog closes with OK.
Imports System.IO

Public Class frmNew
    ''' <summary>
    ''' These four properties keep their defaults unless btnCreate_Click runs, so a cancelled dialog
    ''' leaves them empty or False.
    ''' </summary>
    Public Property NewFilePath As String = ""
    Public Property NewAudioPath As String = ""
    Public Property NewTxtPath As String = ""
    Public Property IsEnhanced As Boolean = False

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        If frmMain.sDisplayLanguage = "HEB" Then
            ' Mirrors the layout when the main form's display language setting equals "HEB".
            Me.RightToLeft = RightToLeft.Yes
            Me.RightToLeftLayout = True
        End If

    End Sub

    Private Sub frmNew_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        UpdateTxtControls()
        Dim dpiScale As Single = modCommon.GetDpiScaleFactor(Me)
        ' Scaling is applied only above 1.0, so forms at normal DPI keep their designed size.
        If dpiScale > 1.0F Then
            Me.Scale(New SizeF(dpiScale, dpiScale))
        End If
    End Sub

    Private Sub rbLRC_CheckedChanged(sender As Object, e As EventArgs) Handles rbLRC.CheckedChanged
        UpdateTxtControls()
    End Sub

    Private Sub rbELRC_CheckedChanged(sender As Object, e As EventArgs) Handles rbELRC.CheckedChanged
        UpdateTxtControls()
    End Sub

    Private Sub rbLrcFromTxt_CheckedChanged(sender As Object, e As EventArgs) Handles rbLrcFromTxt.CheckedChanged
        UpdateTxtControls()
    End Sub

    ''' <summary>
    ''' Called from all three radio handlers because unchecking a button also raises CheckedChanged,
    ''' and from Load so the initial state matches the default selection.
    ''' </summary>
    Private Sub UpdateTxtControls()
        Dim enabled = rbLrcFromTxt.Checked
        lblTxtPath.Enabled = enabled
        txtTxtPath.Enabled = enabled
        btnBrowseTxt.Enabled = enabled
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnBrowse_Click(sender As Object, e As EventArgs) Handles btnBrowse.Click
        If SaveFileDialog1.ShowDialog(Me) = DialogResult.OK Then
            txtPath.Text = SaveFileDialog1.FileName
            UpdateCreateButton()
        End If
    End Sub

    Private Sub btnBrowseAudio_Click(sender As Object, e As EventArgs) Handles btnBrowseAudio.Click
        If OpenFileDialog1.ShowDialog(Me) = DialogResult.OK Then
            txtAudioPath.Text = OpenFileDialog1.FileName
            ' The LRC path is suggested only when blank, so a path the user already typed is kept;
            ' for example, C:\Music\song.mp3 suggests C:\Music\song.lrc.
            If String.IsNullOrWhiteSpace(txtPath.Text) Then
                Dim folder As String = System.IO.Path.GetDirectoryName(OpenFileDialog1.FileName)
                Dim nameNoExt As String = System.IO.Path.GetFileNameWithoutExtension(OpenFileDialog1.FileName)
                Dim lrcPath As String = System.IO.Path.Combine(folder, nameNoExt & ".lrc")
                txtPath.Text = lrcPath
            End If
            UpdateCreateButton()
        End If
    End Sub

    Private Sub btnBrowseTxt_Click(sender As Object, e As EventArgs) Handles btnBrowseTxt.Click
        If OpenFileDialog2.ShowDialog(Me) = DialogResult.OK Then
            txtTxtPath.Text = OpenFileDialog2.FileName
            Dim folder As String = System.IO.Path.GetDirectoryName(OpenFileDialog2.FileName)
            Dim nameNoExt As String = System.IO.Path.GetFileNameWithoutExtension(OpenFileDialog2.FileName)
            If String.IsNullOrWhiteSpace(txtPath.Text) Then
                Dim lrcPath As String = System.IO.Path.Combine(folder, nameNoExt & ".lrc")
                txtPath.Text = lrcPath
            End If
            If String.IsNullOrWhiteSpace(txtAudioPath.Text) Then
                ' Extensions are tried in this order and the first existing file wins, so song.mp3
                ' is chosen over song.flac when both exist.
                Dim possibleExts As String() = New String() {".mp3", ".m4a", ".flac"}
                For Each ext As String In possibleExts
                    Dim audioPath As String = System.IO.Path.Combine(folder, nameNoExt & ext)
                    If System.IO.File.Exists(audioPath) Then
                        txtAudioPath.Text = audioPath
                        Exit For
                    End If
                Next
            End If
            UpdateCreateButton()
        End If
    End Sub

    Private Sub UpdateCreateButton()
        ' Enable the Create/Open button only if the LRC path is non-empty
        btnCreate.Enabled = Not String.IsNullOrWhiteSpace(txtPath.Text)
        ' Set button text based on whether the file exists (if possible)
        If btnCreate.Enabled Then
            ' Any exception from the existence check leaves the label as "Create" rather than
            ' failing the dialog.
            Try
                If System.IO.File.Exists(txtPath.Text) Then
                    btnCreate.Text = "Open"
                Else
                    btnCreate.Text = "Create"
                End If
            Catch ex As Exception
                btnCreate.Text = "Create"
            End Try
        Else
            btnCreate.Text = "Create"
        End If
    End Sub

    ''' <summary>
    ''' Typed edits and programmatic assignments to txtPath.Text both reach UpdateCreateButton
    ''' through this handler.
    ''' </summary>
    Private Sub txtPath_TextChanged(sender As Object, e As EventArgs) Handles txtPath.TextChanged
        UpdateCreateButton()
    End Sub
    Private Sub btnCreate_Click(sender As Object, e As EventArgs) Handles btnCreate.Click
        Me.NewFilePath = txtPath.Text
        Me.NewAudioPath = txtAudioPath.Text
        ' NewTxtPath is cleared outside text mode, so callers can test for an empty string to know
        ' no text source was chosen.
        If rbLrcFromTxt.Checked Then
            Me.NewTxtPath = txtTxtPath.Text
        Else
            Me.NewTxtPath = ""
        End If
        ' Only the enhanced option sets this flag, so text mode always produces a non-enhanced
        ' file.
        Me.IsEnhanced = rbELRC.Checked
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

End Class
