' Stand-in for WK BetterFolderBrowser (WK.Libraries.BetterFolderBrowserNS): lets the user pick one
' folder with Windows Forms' FolderBrowserDialog.
Namespace WK.Libraries.BetterFolderBrowserNS

    Public Class BetterFolderBrowser
        Implements IDisposable

        Private ReadOnly _dialog As New FolderBrowserDialog()

        ' Only single selection is offered; the value is kept but not used.
        Public Property Multiselect As Boolean

        ' The folder the dialog opens at, used when it exists.
        Public Property RootFolder As String = ""

        ' The chosen folder, or "" when the dialog was cancelled.
        Public ReadOnly Property SelectedFolder As String = ""

        Public ReadOnly Property SelectedPath As String
            Get
                Return SelectedFolder
            End Get
        End Property

        Public Function ShowDialog(owner As IWin32Window) As DialogResult
            _SelectedFolder = ""
            If IO.Directory.Exists(RootFolder) Then _dialog.SelectedPath = RootFolder
            Dim result As DialogResult = _dialog.ShowDialog(owner)
            If result = DialogResult.OK Then _SelectedFolder = _dialog.SelectedPath
            Return result
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            _dialog.Dispose()
        End Sub
    End Class

End Namespace
