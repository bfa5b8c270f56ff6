' Client for lrclib.net's public search API (GET {base}/api/search); the base address comes from LRCLIB_BASE_URL.
Imports System.Net.Http
Imports Newtonsoft.Json.Linq

''' <summary>
''' Searches lrclib.net. The server address is "https://lrclib.net" unless the environment variable
''' LRCLIB_BASE_URL names another one (for example "http://127.0.0.1:8765" for the local stand-in
''' server in stubs/LrcLibServer).
''' </summary>
Public NotInheritable Class LrcLibClient

    Public Const DefaultBaseUrl As String = "https://lrclib.net"

    Private Shared ReadOnly _Http As HttpClient = CreateHttpClient()

    Private Sub New()
    End Sub

    Private Shared Function CreateHttpClient() As HttpClient
        Dim http As New HttpClient()
        http.Timeout = TimeSpan.FromSeconds(20)
        ' lrclib.net asks its clients to name themselves.
        http.DefaultRequestHeaders.TryAddWithoutValidation("User-Agent", "LrcSync LrcLib plug-in")
        Return http
    End Function

    ''' <summary>The server address without a trailing slash: LRCLIB_BASE_URL when set, else https://lrclib.net.</summary>
    Private Shared Function BaseUrl() As String
        Dim url As String = Environment.GetEnvironmentVariable("LRCLIB_BASE_URL")
        If String.IsNullOrWhiteSpace(url) Then url = DefaultBaseUrl
        Return url.Trim().TrimEnd("/"c)
    End Function

    ''' <summary>
    ''' Runs GET {base}/api/search with the non-empty fields as track_name, artist_name and album_name,
    ''' and returns the records of the answer in its order. Blocks until the answer arrives; throws
    ''' with a readable message when the server cannot be reached, answers with an error status, or
    ''' sends something that is not a JSON array.
    ''' </summary>
    Public Shared Function Search(ByVal title As String, ByVal artist As String, ByVal album As String) As List(Of LrcLibSearchResult)
        Dim fields As New List(Of String)()
        AddField(fields, "track_name", title)
        AddField(fields, "artist_name", artist)
        AddField(fields, "album_name", album)
        Dim base As String = BaseUrl()
        Dim url As String = base & "/api/search"
        If fields.Count > 0 Then url &= "?" & String.Join("&", fields)

        Dim response As HttpResponseMessage
        Try
            response = _Http.GetAsync(url).GetAwaiter().GetResult()
        Catch ex As TaskCanceledException
            Throw New Exception("No answer from " & base & " within " & CInt(_Http.Timeout.TotalSeconds) & " seconds.", ex)
        Catch ex As HttpRequestException
            Throw New Exception("Could not reach " & base & ": " & InnermostMessage(ex), ex)
        End Try

        Using response
            If Not response.IsSuccessStatusCode Then
                Throw New Exception(base & " answered HTTP " & CInt(response.StatusCode).ToString() & " " & response.ReasonPhrase & ".")
            End If
            Dim body As String = response.Content.ReadAsStringAsync().GetAwaiter().GetResult()
            Dim records As JArray
            Try
                records = JArray.Parse(body)
            Catch ex As Newtonsoft.Json.JsonException
                Throw New Exception(base & " sent an answer that is not a list of lyrics: " & ex.Message, ex)
            End Try

            Dim results As New List(Of LrcLibSearchResult)()
            For Each record As JObject In records.OfType(Of JObject)()
                Dim result As New LrcLibSearchResult()
                result.Name = If(record.Value(Of String)("trackName"), "")
                result.ArtistName = If(record.Value(Of String)("artistName"), "")
                result.AlbumName = If(record.Value(Of String)("albumName"), "")
                result.DurationFormatted = FormatDuration(record.Value(Of Double?)("duration"))
                result.Instrumental = If(record.Value(Of Boolean?)("instrumental"), False)
                result.PlainLyrics = If(record.Value(Of String)("plainLyrics"), "")
                result.SyncedLyrics = If(record.Value(Of String)("syncedLyrics"), "")
                results.Add(result)
            Next
            Return results
        End Using
    End Function

    Private Shared Sub AddField(ByVal fields As List(Of String), ByVal name As String, ByVal value As String)
        If String.IsNullOrWhiteSpace(value) Then Exit Sub
        fields.Add(name & "=" & Uri.EscapeDataString(value.Trim()))
    End Sub

    ''' <summary>Seconds as m:ss (233.4 gives "3:53"); empty for no duration.</summary>
    Private Shared Function FormatDuration(ByVal seconds As Double?) As String
        If Not seconds.HasValue Then Return ""
        Dim total As Integer = CInt(Math.Round(seconds.Value))
        Return (total \ 60).ToString() & ":" & (total Mod 60).ToString("00")
    End Function

    ''' <summary>The network error itself (e.g. "Connection refused") rather than the wrapper's generic text.</summary>
    Private Shared Function InnermostMessage(ByVal ex As Exception) As String
        While ex.InnerException IsNot Nothing
            ex = ex.InnerException
        End While
        Return ex.Message
    End Function

End Class
