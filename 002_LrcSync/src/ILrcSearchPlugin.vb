''' <summary>
''' A lyric search source loaded from the search folder (frmMain.LoadSearchPlugins) and shown as an
''' item of the Online menu.
''' </summary>
Public Interface ILrcSearchPlugin
    ReadOnly Property MenuText() As String
    ReadOnly Property Priority() As Integer
    Sub SetContext(ByVal mediaFilePath As String, ByVal title As String, ByVal artist As String, ByVal album As String)
    Function ShowSearchDialog(ByVal owner As IWin32Window) As DialogResult
    ReadOnly Property SelectedSyncedLyrics() As String
    ReadOnly Property SelectedPlainLyrics() As String
    ReadOnly Property SelectedTrackTitle() As String
    ReadOnly Property SelectedTrackArtist() As String
    ReadOnly Property SelectedTrackAlbum() As String
End Interface
