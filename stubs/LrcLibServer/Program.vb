' Stands in for the lrclib.net search server: answers GET /api/search from the records in songs.json.
Imports System.IO
Imports System.Net
Imports System.Text
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

''' <summary>
''' A local replacement for lrclib.net's search API. Usage: LrcLibServer.exe [port] (default 8765);
''' it listens on http://127.0.0.1:port/ until stopped. songs.json beside the program holds the
''' records, in lrclib's shape (id, trackName, artistName, albumName, duration, instrumental,
''' plainLyrics, syncedLyrics).
''' </summary>
Module Program

    Private _Songs As JArray

    Sub Main(ByVal args As String())
        Dim port As Integer = 8765
        If args.Length > 0 Then port = Integer.Parse(args(0))

        Dim dataPath As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "songs.json")
        _Songs = JArray.Parse(File.ReadAllText(dataPath, Encoding.UTF8))

        Dim listener As New HttpListener()
        listener.Prefixes.Add("http://127.0.0.1:" & port.ToString() & "/")
        listener.Start()
        Console.WriteLine("LrcLib stand-in server on http://127.0.0.1:" & port.ToString() & "/ with " & _Songs.Count.ToString() & " songs")

        While True
            Dim context As HttpListenerContext = listener.GetContext()
            Try
                Answer(context)
            Catch ex As Exception
                Console.WriteLine("Error: " & ex.Message)
                Try
                    context.Response.Abort()
                Catch
                End Try
            End Try
        End While
    End Sub

    Private Sub Answer(ByVal context As HttpListenerContext)
        Dim request As HttpListenerRequest = context.Request
        Console.WriteLine(request.HttpMethod & " " & request.Url.PathAndQuery)

        If request.HttpMethod <> "GET" OrElse request.Url.AbsolutePath.TrimEnd("/"c) <> "/api/search" Then
            Send(context, 404, ErrorRecord(404, "NotFound", "There is nothing at " & request.Url.AbsolutePath))
            Exit Sub
        End If

        ' Only track_name, artist_name and album_name are read here; the q keyword parameter,
        ' which the lrclib search API also accepts, is ignored, so a request that gives only q
        ' gets the 400 reply below.
        Dim query As Dictionary(Of String, String) = ParseQuery(request.Url.Query)
        Dim track As String = FieldOf(query, "track_name")
        Dim artist As String = FieldOf(query, "artist_name")
        Dim album As String = FieldOf(query, "album_name")
        If track = "" AndAlso artist = "" AndAlso album = "" Then
            Send(context, 400, ErrorRecord(400, "QueryParamsError", "At least one of track_name, artist_name or album_name must be given"))
            Exit Sub
        End If

        Dim found As New JArray()
        For Each song As JObject In _Songs.OfType(Of JObject)()
            If Matches(song, "trackName", track) AndAlso Matches(song, "artistName", artist) AndAlso
               Matches(song, "albumName", album) Then
                found.Add(song)
            End If
        Next
        Send(context, 200, found)
    End Sub

    ''' <summary>An empty query field matches anything; otherwise it must occur in the record's field, ignoring case.</summary>
    Private Function Matches(ByVal song As JObject, ByVal field As String, ByVal wanted As String) As Boolean
        If wanted = "" Then Return True
        Dim value As String = If(song.Value(Of String)(field), "")
        Return value.IndexOf(wanted, StringComparison.OrdinalIgnoreCase) >= 0
    End Function

    Private Function ErrorRecord(ByVal code As Integer, ByVal name As String, ByVal message As String) As JObject
        Return New JObject(New JProperty("code", code), New JProperty("name", name), New JProperty("message", message))
    End Function

    ''' <summary>Splits "?a=1&amp;b=x+y" into decoded pairs (UTF-8, "+" as space).</summary>
    Private Function ParseQuery(ByVal query As String) As Dictionary(Of String, String)
        Dim result As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        For Each part As String In query.TrimStart("?"c).Split("&"c)
            If part = "" Then Continue For
            Dim eq As Integer = part.IndexOf("="c)
            Dim key As String = If(eq < 0, part, part.Substring(0, eq))
            Dim value As String = If(eq < 0, "", part.Substring(eq + 1))
            result(Uri.UnescapeDataString(key.Replace("+", " "))) = Uri.UnescapeDataString(value.Replace("+", " "))
        Next
        Return result
    End Function

    Private Function FieldOf(ByVal query As Dictionary(Of String, String), ByVal name As String) As String
        Dim value As String = Nothing
        If query.TryGetValue(name, value) Then Return value.Trim()
        Return ""
    End Function

    Private Sub Send(ByVal context As HttpListenerContext, ByVal status As Integer, ByVal body As JToken)
        Dim bytes As Byte() = New UTF8Encoding(False).GetBytes(body.ToString(Formatting.None))
        context.Response.StatusCode = status
        context.Response.ContentType = "application/json; charset=utf-8"
        context.Response.ContentLength64 = bytes.Length
        context.Response.OutputStream.Write(bytes, 0, bytes.Length)
        context.Response.Close()
    End Sub

End Module
