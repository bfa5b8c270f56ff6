' Turns a media file into an amplitude envelope of 200 peaks per second, scaled to 0..1, and
' reports the result through the GenerationComplete or GenerationFailed event. The work runs on a
' BackgroundWorker. GeneratePeaks first tries a binary cache file keyed by an MD5 of the media
' file's name, size and write time. On a miss it runs ffmpeg to write a temporary mono 16-bit WAV,
' reads its PCM with ReadWavAndComputePeaks, and stores the result through SavePeaksToCache. The
' running ffmpeg processes and temp WAV paths are shared under _procLock between the worker and
' the caller's thread, so Cancel can kill them and Shutdown can wait for them and delete
' leftovers.
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Imports System.Text
Imports System.Threading

''' <summary>
''' Async audio peak generator with MD5-named file caching.
''' Uses FFmpeg to decode audio to mono 8kHz 16-bit WAV, then reads PCM
''' directly to extract peaks — avoids Windows Audio Session API entirely.
''' Cancellable: Cancel kills the FFmpeg process immediately.
''' </summary>
Public Class WaveformGenerator

    ' ════════════════════════════════════════════════════════════════════════
    '  Constants
    ' ════════════════════════════════════════════════════════════════════════
    Private Const PEAKS_PER_SECOND As Integer = 200
    ''' <summary>
    ''' Rate passed to ffmpeg's -ar option; with 200 peaks per second each peak covers 8000 \ 200 =
    ''' 40 samples, i.e. 5 ms of audio.
    ''' </summary>
    Private Const SAMPLE_RATE As Integer = 8000
    ''' <summary>
    ''' Machine-wide application data folder, so entries are reused across users and instances;
    ''' SavePeaksToCache's temp files are written here too.
    ''' </summary>
    Private Shared ReadOnly CACHE_FOLDER As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "LrcSync", "Cache")

    ' ════════════════════════════════════════════════════════════════════════
    '  State
    ' ════════════════════════════════════════════════════════════════════════
    Private _peaks() As Single
    ''' <summary>
    ''' Length of the decoded audio in seconds, from frame count over sample rate; set in the same
    ''' place as _peaks.
    ''' </summary>
    Private _durationSeconds As Double
    ''' <summary>
    ''' True from GenerateAsync until its run completes, fails to start, or Cancel is called.
    ''' </summary>
    Private _isGenerating As Boolean
    ''' <summary>
    ''' Belongs to the current run only; each run's handlers capture their own source, so clearing
    ''' or replacing this field never changes which token an older run checks.
    ''' </summary>
    Private _cts As System.Threading.CancellationTokenSource
    ''' <summary>
    ''' Counts time without the temp WAV growing, not total run time; 300000 ms is 1500 polls of 200
    ''' ms.
    ''' </summary>
    Private Const FFMPEG_TIMEOUT_MS As Integer = 300000 ' 5 minutes
    ''' <summary>
    ''' Guards both lists below, which the worker thread changes while Cancel and Shutdown read them
    ''' from the caller's thread.
    ''' </summary>
    Private ReadOnly _procLock As New Object()
    ''' <summary>
    ''' ffmpeg processes currently running; GeneratePeaks removes each one in its Finally block, so
    ''' entries last only while a decode runs.
    ''' </summary>
    Private ReadOnly _procs As New List(Of Process)
    ''' <summary>
    ''' Temp WAV paths not yet cleaned up, kept so Shutdown can delete files a killed run left
    ''' behind.
    ''' </summary>
    Private ReadOnly _tempWavs As New List(Of String)

    ' ════════════════════════════════════════════════════════════════════════
    '  Events
    ' ════════════════════════════════════════════════════════════════════════
    Public Event GenerationComplete(sender As Object, peaks As Single(), durationSeconds As Double, wasCached As Boolean, mediaFilePath As String)
    ''' <summary>
    ''' Raised with the exception message when the worker throws or cannot start; a cancelled run
    ''' raises neither event.
    ''' </summary>
    Public Event GenerationFailed(sender As Object, errorMessage As String)

    ' ════════════════════════════════════════════════════════════════════════
    '  Cache cleanup
    ' ════════════════════════════════════════════════════════════════════════
    ' Deletes waveform cache files (.peaks and any orphaned .tmp) older than 7 days.
    ' Runs on the thread pool to prevent unbounded disk growth.
    Public Shared Sub CleanupOldCache()
        ' Each file is handled in its own Try, so one locked or vanished file does not stop the
        ' rest; the outer Try covers the folder itself failing mid-scan.
        ThreadPool.QueueUserWorkItem(Sub(state As Object)
            Try
                If Not IO.Directory.Exists(CACHE_FOLDER) Then Return
                Dim cutoff = DateTime.UtcNow.AddDays(-7)
                ' Include .peaks and orphaned .<pid>.tmp files (from crashed runs)
                Dim files As New List(Of String)(IO.Directory.GetFiles(CACHE_FOLDER, "*.peaks"))
                ' Matches the <hash>.peaks.<pid>.tmp names SavePeaksToCache writes, which stay
                ' behind if the process dies before the final move.
                files.AddRange(IO.Directory.GetFiles(CACHE_FOLDER, "*.peaks.*.tmp"))
                For Each f In files
                    Try
                        Dim fi As New IO.FileInfo(f)
                        ' Age is the last write time, which LoadPeaksFromCache refreshes on each
                        ' hit, so an entry read recently is kept.
                        If fi.LastWriteTimeUtc < cutoff Then fi.Delete()
                    Catch ex As Exception
                    End Try
                Next
            Catch ex As Exception
            End Try
        End Sub)
    End Sub

    ' ════════════════════════════════════════════════════════════════════════
    '  Public API
    ' ════════════════════════════════════════════════════════════════════════
    Public ReadOnly Property Peaks As Single()
        Get
            ' Peak i covers i/200 s to (i+1)/200 s; Nothing until a run completes, and the same
            ' array instance that GenerationComplete hands out.
            Return _peaks
        End Get
    End Property

    Public ReadOnly Property DurationSeconds As Double
        Get
            ' Updated only together with Peaks when a run completes, so both describe the same
            ' file.
            Return _durationSeconds
        End Get
    End Property

    ' Returns the fixed peaksPerSecond constant (200).
    Public ReadOnly Property PeaksPerSecond As Integer
        Get
            Return PEAKS_PER_SECOND
        End Get
    End Property

    Public ReadOnly Property IsGenerating As Boolean
        Get
            ' Cancel clears this immediately, before the cancelled worker has actually stopped.
            Return _isGenerating
        End Get
    End Property

    ''' <summary>
    ''' Signals the current token, then kills each tracked ffmpeg process so a blocked decode ends
    ''' at once; the worker then returns Nothing and its completion handler raises no event. Temp
    ''' files are removed by the worker's Finally or by Shutdown, not here.
    ''' </summary>
    Public Sub Cancel()
        If _cts IsNot Nothing Then
            _cts.Cancel()
            ' Cleared so a second Cancel does not signal the same source again; the running worker
            ' keeps its own reference to the token.
            _cts = Nothing
        End If
        _isGenerating = False
        ' Kill any running FFmpeg processes immediately
        SyncLock _procLock
            For Each proc In _procs
                Try
                    ' Kill can throw if the process exits between the check and the call; that
                    ' case is ignored.
                    If Not proc.HasExited Then proc.Kill()
                Catch ex As Exception
                End Try
            Next
        End SyncLock
    End Sub

    ''' <summary>
    ''' For use when closing: cancels, then waits briefly for the killed processes so they release
    ''' the temp WAVs before those are deleted.
    ''' </summary>
    Public Sub Shutdown()
        Cancel()
        Dim procs As Process()
        Dim wavs As String()
        SyncLock _procLock
            ' Copies are taken under the lock so waiting and deleting happen without holding it,
            ' which lets the worker's Finally blocks remove their entries meanwhile.
            procs = _procs.ToArray()
            wavs = _tempWavs.ToArray()
        End SyncLock
        ' Wait for processes to die so file handles release
        For Each proc In procs
            Try
                ' Waits up to one second per process; if one is still alive after that, deleting
                ' its WAV may fail, and that failure is ignored.
                proc.WaitForExit(1000)
            Catch ex As Exception
            End Try
        Next
        ' Final temp wav cleanup on shutdown
        For Each p In wavs
            Try
                If IO.File.Exists(p) Then IO.File.Delete(p)
            Catch ex As Exception
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Starts a background run for one media file after cancelling any earlier run, so only the
    ''' newest run reports a result. RunWorkerCompleted runs on the caller's synchronization context
    ''' when there is one, such as the UI thread.
    ''' </summary>
    Public Sub GenerateAsync(mediaFilePath As String)
        Cancel()
        ' Local source captured by both handlers, so each run checks its own token even after a
        ' newer call has replaced _cts.
        Dim cts As New System.Threading.CancellationTokenSource()
        _cts = cts
        _isGenerating = True

        Dim workerThread As New BackgroundWorker()
        AddHandler workerThread.DoWork, Sub(s As Object, e As DoWorkEventArgs)
                                            Dim path As String = CType(e.Argument, String)
                                            ' GeneratePeaks returns Nothing when cancelled; any
                                            ' exception it throws arrives as e.Error in the
                                            ' completion handler.
                                            e.Result = GeneratePeaks(path, cts.Token)
                                        End Sub
        AddHandler workerThread.RunWorkerCompleted,
            Sub(s As Object, e As RunWorkerCompletedEventArgs)
                workerThread.Dispose()
                ' A cancelled run leaves _isGenerating, _peaks and the events alone, since a newer
                ' run may already own that state.
                If cts.IsCancellationRequested Then Return
                _isGenerating = False
                If e.Error IsNot Nothing Then
                    RaiseEvent GenerationFailed(Me, e.Error.Message)
                Else
                    ' Nothing here means the worker returned early on cancellation, so no event is
                    ' raised.
                    Dim result = TryCast(e.Result, GenerationResult)
                    If result IsNot Nothing Then
                        _peaks = result.Peaks
                        _durationSeconds = result.DurationSeconds
                        RaiseEvent GenerationComplete(Me, _peaks, _durationSeconds, result.WasCached, result.MediaFilePath)
                    End If
                End If
            End Sub
        Try
            ' A failure to start is reported through GenerationFailed rather than thrown to the
            ' caller.
            workerThread.RunWorkerAsync(mediaFilePath)
        Catch ex As Exception
            _isGenerating = False
            RaiseEvent GenerationFailed(Me, "Failed to start generation thread: " & ex.Message)
        End Try
    End Sub

    ' ════════════════════════════════════════════════════════════════════════
    '  Short path lookup
    ' ════════════════════════════════════════════════════════════════════════
    ' Uses Win32 GetShortPathName to get 8.3 short path (avoids Unicode issues in FFmpeg).
    <DllImport("kernel32.dll", CharSet:=CharSet.Auto, SetLastError:=True)>
    Private Shared Function GetShortPathName(<MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpszLongPath As String,
                                              lpszShortPath As Text.StringBuilder,
                                              cchBuffer As Integer) As Integer
    End Function

    ''' <summary>
    ''' Returns the short form when the call succeeds and fits the 1024-char buffer, otherwise the
    ''' original path. GetShortPathName returns 0 on failure and the needed size when the buffer is
    ''' too small, so both cases fall through to the original path.
    ''' </summary>
    Private Function GetSafePath(path As String) As String
        Dim shortPath As New Text.StringBuilder(1024)
        Dim result As Integer = 0
        Try
            result = GetShortPathName(path, shortPath, shortPath.Capacity)
        Catch ex As Exception
            ' No kernel32 here (e.g. under Mono): the path is used as it is.
        End Try

        If result > 0 AndAlso result < shortPath.Capacity Then
            Return shortPath.ToString()
        End If

        ' Fallback if short paths aren't supported or failed
        Return path
    End Function
    ' ════════════════════════════════════════════════════════════════════════
    '  Background: ffmpeg decode to WAV, read PCM, compute peaks
    ' ════════════════════════════════════════════════════════════════════════
    Private Class GenerationResult
        Public Peaks() As Single
        Public DurationSeconds As Double
        Public WasCached As Boolean
        Public MediaFilePath As String
    End Class

    ''' <summary>
    ''' Runs on the worker thread; returns a cached result, a freshly computed one, or Nothing on
    ''' cancellation, and throws on errors.
    ''' </summary>
    Private Function GeneratePeaks(mediaFilePath As String, token As System.Threading.CancellationToken) As GenerationResult
        Dim result As New GenerationResult() With {.MediaFilePath = mediaFilePath}

        ' ── 1. Check cache ─────────────────────────────────────────────
        Dim cacheFile As String = GetCacheFilePath(mediaFilePath)
        If System.IO.File.Exists(cacheFile) Then
            Dim durSec As Double = 0
            ' LoadPeaksFromCache returns Nothing for a damaged or unreadable file, and generation
            ' then continues as if there were no cache.
            Dim cached = LoadPeaksFromCache(cacheFile, durSec)
            If cached IsNot Nothing Then
                result.Peaks = cached
                result.DurationSeconds = durSec
                result.WasCached = True
                Return result
            End If
        End If

        ' ── 2. FFmpeg: decode entire audio to mono 8kHz WAV ────────────
        Dim tempWavPath As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString() & ".wav")
        ' Registered before the Try so the Finally unregisters it on every path, and Shutdown can
        ' find it if this run is killed.
        SyncLock _procLock
            _tempWavs.Add(tempWavPath)
        End SyncLock
        Try
            If token.IsCancellationRequested Then Return Nothing

            ' Looks for ffmpeg in an ffmpeg subfolder next to the application first, then beside
            ' the executable.
            Dim ffmpegPath As String = IO.Path.Combine(Application.StartupPath, "ffmpeg", "ffmpeg.exe")
            If Not IO.File.Exists(ffmpegPath) Then
                ffmpegPath = IO.Path.Combine(Application.StartupPath, "ffmpeg.exe")
            End If
            If Not IO.File.Exists(ffmpegPath) Then
                Throw New System.IO.FileNotFoundException("ffmpeg.exe not found in " & IO.Path.Combine(Application.StartupPath, "ffmpeg"))
            End If

            ' Only ffmpeg gets this path; the cache key still comes from mediaFilePath.
            Dim safePath As String = GetSafePath(mediaFilePath)
            ' Specify format to match extension (.wav = WAV)
            Dim args As String = String.Format("-nostdin -i ""{0}"" -vn -ac 1 -ar {1} -sample_fmt s16 -f wav ""{2}"" -y",
                safePath, SAMPLE_RATE, tempWavPath)

            ' The arguments above: -nostdin stops ffmpeg from waiting on console input, -vn drops
            ' video, -ac 1 -ar 8000 -sample_fmt s16 gives mono 16-bit samples, and -y overwrites
            ' the target.
            Dim psi As New ProcessStartInfo(ffmpegPath, args)
            psi.WindowStyle = ProcessWindowStyle.Hidden
            psi.CreateNoWindow = True
            psi.UseShellExecute = False
            ' Only stderr is redirected; it is read asynchronously below, so ffmpeg cannot stall
            ' on a full pipe.
            psi.RedirectStandardError = True
            psi.StandardErrorEncoding = Encoding.UTF8

            Using proc As Process = Process.Start(psi)
                Try
                    SyncLock _procLock
                        ' Added right after start so Cancel can kill it; the token check that
                        ' follows handles a Cancel that ran before the process was in the list.
                        _procs.Add(proc)
                    End SyncLock
                    If token.IsCancellationRequested Then
                        Try
                            proc.Kill()
                        Catch ex As Exception
                        End Try
                    End If
                    ' Capture stderr into a buffer for error reporting
                    Dim errorBuffer As New Text.StringBuilder()
                    ' Runs on a thread-pool thread, hence the lock around the shared buffer.
                    AddHandler proc.ErrorDataReceived, Sub(s As Object, e As DataReceivedEventArgs)
                                                           If e.Data IsNot Nothing Then
                                                               SyncLock errorBuffer
                                                                   errorBuffer.AppendLine(e.Data)
                                                               End SyncLock
                                                           End If
                                                       End Sub
                    proc.BeginErrorReadLine()

                    ' Poll every POLL_MS; give up once ffmpeg has run
                    ' for FFMPEG_TIMEOUT_MS without progress (temp wav not growing)
                    Const POLL_MS As Integer = 200
                    ' -1 differs from any real length, so the first successful size read counts as
                    ' progress.
                    Dim msSinceProgress As Integer = 0
                    Dim lastWavLength As Long = -1
                    ' The timeout counts time without output growth, so a long file that keeps
                    ' writing never times out.
                    Do While Not proc.WaitForExit(POLL_MS)
                        ' Added before the growth check; any size change resets it, so only 300000
                        ' ms of continuous stall ends the run.
                        msSinceProgress += POLL_MS
                        Try
                            ' The file may not exist yet or may be locked; a failed size read
                            ' counts as no progress.
                            Dim currentLen As Long = (New IO.FileInfo(tempWavPath)).Length
                            If currentLen <> lastWavLength Then
                                lastWavLength = currentLen
                                msSinceProgress = 0
                            End If
                        Catch
                        End Try

                        If token.IsCancellationRequested OrElse msSinceProgress >= FFMPEG_TIMEOUT_MS Then
                            Try
                                proc.Kill()
                            Catch ex As Exception
                            End Try
                            ' Bounded wait after Kill so the process lets go of the temp file
                            ' before the Finally tries to delete it.
                            proc.WaitForExit(5000)
                            ' Cancellation returns Nothing quietly; only a stall becomes a
                            ' TimeoutException carrying the full stderr text.
                            If token.IsCancellationRequested Then Return Nothing
                            Throw New TimeoutException("ffmpeg took too long. Error output: " & errorBuffer.ToString())
                        End If
                    Loop
                    ' The parameterless WaitForExit also waits for the asynchronous stderr reads
                    ' to finish, so errorBuffer is complete for the message below.
                    proc.WaitForExit() ' Final wait to collect all data

                    If proc.ExitCode <> 0 Then
                        ' LastLines keeps only the final three stderr lines to keep the message
                        ' short.
                        Throw New Exception("ffmpeg failed (exit code " & proc.ExitCode.ToString() & "): " & LastLines(errorBuffer.ToString(), 3))
                    End If
                Finally
                    SyncLock _procLock
                        ' Removed even when an exception leaves the loop, before Using disposes
                        ' the process, so Cancel does not see a disposed process.
                        _procs.Remove(proc)
                    End SyncLock
                End Try
            End Using

            ' A cancelled run whose killed ffmpeg exits non-zero throws above instead; the
            ' completion handler drops that error because the token is set.
            If token.IsCancellationRequested Then Return Nothing

            ' A missing output, or one under 100 bytes, counts as no output even when ffmpeg
            ' exited with code 0.
            If Not IO.File.Exists(tempWavPath) OrElse (New IO.FileInfo(tempWavPath)).Length < 100 Then
                Throw New Exception("ffmpeg failed to produce output WAV file.")
            End If

            Dim durSec As Double = 0
            Dim peaks = ReadWavAndComputePeaks(tempWavPath, durSec)
            ' SavePeaksToCache swallows its own write errors, so a failed cache write still
            ' returns the peaks.
            SavePeaksToCache(cacheFile, peaks, durSec)

            result.Peaks = peaks
            result.DurationSeconds = durSec
            result.WasCached = False
            Return result
        Finally
            Try
                ' Runs on every exit path, including cancellation and thrown errors; a failed
                ' delete is ignored.
                If IO.File.Exists(tempWavPath) Then
                    ' Brief delay so ffmpeg handle is fully released before delete
                    Threading.Thread.Sleep(100)
                    IO.File.Delete(tempWavPath)
                End If
            Catch ex As Exception
            End Try
            SyncLock _procLock
                _tempWavs.Remove(tempWavPath)
            End SyncLock
        End Try
    End Function

    ' ════════════════════════════════════════════════════════════════════════
    '  WAV reading and peak computation
    ' ════════════════════════════════════════════════════════════════════════
    Private Function ReadWavAndComputePeaks(wavPath As String, ByRef durationSeconds As Double) As Single()
        ' Reads PCM data directly from the WAV file — no audio API involved,
        ' so no COMException regardless of Windows version.
        Using fs As New IO.FileStream(wavPath, IO.FileMode.Open, IO.FileAccess.Read)
            ' Expected layout: "RIFF", a 32-bit size, "WAVE", then chunks made of a 4-char id and
            ' a 32-bit size.
            Dim br As New IO.BinaryReader(fs)
            Dim signature = New String(br.ReadChars(4))
            br.ReadUInt32() ' RIFF size
            Dim waveTag = New String(br.ReadChars(4))
            If signature <> "RIFF" OrElse waveTag <> "WAVE" Then
                Throw New Exception("Not a valid WAV file.")
            End If

            Dim sampleRate As Integer = 0, bitsPerSample As Integer = 0
            Dim channels As Integer = 0, dataLength As Long = 0, dataStart As Long = 0
            ' Walks chunks while a full 8-byte header remains. The fmt fields come from the first
            ' 16 bytes of its body and any extension is skipped; unknown chunks are skipped by
            ' their size; the data chunk ends the walk.
            Do While fs.Position <= fs.Length - 8
                Dim chunkId = New String(br.ReadChars(4))
                Dim chunkSize = br.ReadUInt32()
                If chunkId = "fmt " Then
                    br.ReadInt16() ' audio format
                    channels = br.ReadInt16()
                    sampleRate = br.ReadInt32()
                    br.ReadInt32() ' byte rate
                    br.ReadInt16() ' block align
                    bitsPerSample = br.ReadInt16()
                    If chunkSize > 16 Then fs.Seek(chunkSize - 16, IO.SeekOrigin.Current)
                ElseIf chunkId = "data" Then
                    dataStart = fs.Position
                    ' The declared size is capped at the bytes actually present, so a size field
                    ' larger than the file cannot cause an over-read.
                    dataLength = Math.Min(CLng(chunkSize), fs.Length - dataStart)
                    Exit Do
                Else
                    fs.Seek(chunkSize, IO.SeekOrigin.Current)
                End If
            Loop

            ' dataStart stays 0 when no data chunk was found; sampleRate stays 0 when no fmt chunk
            ' came before it.
            If dataStart = 0 OrElse sampleRate = 0 Then
                Throw New Exception("WAV file has no data chunk.")
            End If

            Dim bytesPerSample As Integer = bitsPerSample \ 8
            ' 8-bit audio gives bytesPerSample 1 and is rejected, since samples are read below as
            ' 16-bit values.
            If bytesPerSample < 2 OrElse channels < 1 Then
                Throw New Exception("WAV format not supported (" & bitsPerSample.ToString() & " bits).")
            End If
            ' Example: 160000 data bytes of mono 16-bit audio at 8000 Hz give 80000 frames and a
            ' duration of 10 s.
            Dim totalFrames As Long = dataLength \ (bytesPerSample * channels)
            durationSeconds = totalFrames / sampleRate

            fs.Position = dataStart
            ' At 8000 Hz this is 40 samples per peak; Max keeps it at 1 or more for rates under
            ' 200 Hz.
            Dim samplesPerPeak As Integer = Math.Max(1, sampleRate \ PEAKS_PER_SECOND)
            ' Rounded up so a trailing partial group still gets a peak: 80010 frames give 2001
            ' peaks, the last one from 10 samples.
            Dim wfLength As Integer = CInt(Math.Ceiling(totalFrames / samplesPerPeak))
            Dim result(0 To wfLength - 1) As Single
            Dim globalSampleMax As Single = 0.0F
            Dim bytesPerChunk As Integer = samplesPerPeak * bytesPerSample
            Dim chunkBuf(0 To bytesPerChunk - 1) As Byte
            Dim remainingBytes As Long = dataLength
            For i As Integer = 0 To wfLength - 1
                ' Read next chunk, tracking actual bytes read so the final
                ' short (partial) chunk doesn't pollute peaks with stale data.
                Dim toRead As Integer = CInt(Math.Min(CLng(bytesPerChunk), remainingBytes))
                ' On the last group toRead shrinks to the remaining data, e.g. 20 bytes instead of
                ' 80, so bytes after the data chunk are not read as samples.
                Dim actualRead As Integer = ReadFully(fs, chunkBuf, toRead)
                remainingBytes -= actualRead
                Dim localSampleMax As Integer = 0
                ' Stops at actualRead - 2 so each ToInt16 reads two bytes that came from this
                ' group.
                For sIdx As Integer = 0 To actualRead - 2 Step bytesPerSample
                    ' Reads a signed 16-bit sample; taking Math.Abs into an Integer handles
                    ' -32768, giving 32768.
                    Dim sample As Integer = BitConverter.ToInt16(chunkBuf, sIdx)
                    Dim sampleAbs As Integer = Math.Abs(sample)
                    If sampleAbs > localSampleMax Then localSampleMax = sampleAbs
                Next
                result(i) = localSampleMax
                If result(i) > globalSampleMax Then
                    globalSampleMax = result(i)
                End If
                ' A short read means the file ended early; the remaining entries stay 0.
                If actualRead < toRead Then
                    ' Short (partial) read — reached end of file, stop processing.
                    Exit For
                End If
            Next
            ' Scales so the loudest peak becomes 1.0, e.g. 8000 and 16000 become 0.5 and 1.0;
            ' silent audio stays all zeros and skips the division.
            If globalSampleMax > 0.0F Then
                For i As Integer = 0 To result.Length - 1
                    result(i) /= globalSampleMax
                Next
            End If
            Return result
        End Using
    End Function

    ' Reads count bytes from stream, looping over partial reads.
    ' Returns total bytes read (< count only when EOF is hit).
    Private Shared Function ReadFully(fs As IO.Stream, buffer() As Byte, count As Integer) As Integer
        Dim totalRead As Integer = 0
        Do While totalRead < count
            Dim bytesRead = fs.Read(buffer, totalRead, count - totalRead)
            ' Stream.Read returns 0 at end of stream, which ends the loop instead of spinning.
            If bytesRead <= 0 Then Exit Do
            totalRead += bytesRead
        Loop
        Return totalRead
    End Function


    ' ════════════════════════════════════════════════════════════════════════
    '  MD5-based peak file caching
    ' ════════════════════════════════════════════════════════════════════════
    Private Function GetCacheFilePath(mediaFilePath As String) As String
        ' Creates the cache folder here, so SavePeaksToCache later has a place to write.
        If Not IO.Directory.Exists(CACHE_FOLDER) Then
            IO.Directory.CreateDirectory(CACHE_FOLDER)
        End If
        ' For a missing media file, Length throws FileNotFoundException, which reaches
        ' GenerationFailed.
        Dim fi As New System.IO.FileInfo(mediaFilePath)
        ' Include filename in hash for faster cache invalidation on full file replacement
        Dim input As String = fi.Name & "|" & fi.Length.ToString() & "|" & fi.LastWriteTimeUtc.Ticks.ToString() & "|" & PEAKS_PER_SECOND.ToString()
        ' The key is name, size, last-write ticks and peak rate, not the folder, so the same name,
        ' size and time in another folder map to the same entry; changing PEAKS_PER_SECOND
        ' invalidates old entries.
        Using hasher As MD5 = MD5.Create()
            Dim data As Byte() = hasher.ComputeHash(Encoding.UTF8.GetBytes(input))
            ' The hex of the 16-byte digest gives a 32-character file name.
            Dim hash As String = BitConverter.ToString(data).Replace("-", "")
            Return IO.Path.Combine(CACHE_FOLDER, hash & ".peaks")
        End Using
    End Function

    ''' <summary>
    ''' Writes to a temp file, flushes it to disk, then replaces the cache file, so
    ''' LoadPeaksFromCache never opens a half-written file under the final name.
    ''' </summary>
    Private Sub SavePeaksToCache(cacheFile As String, peaks() As Single, durationSeconds As Double)
        Const TEMP_SUFFIX As String = ".tmp"
        ' The process id keeps two instances that write the same entry from sharing a temp file.
        Dim tempFile As String = cacheFile & "." & Process.GetCurrentProcess().Id.ToString() & TEMP_SUFFIX
        Try
            Using fs As New IO.FileStream(tempFile, IO.FileMode.Create)
                Dim bw As New IO.BinaryWriter(fs)
                ' Layout is an Int32 count, a Double duration, then count Singles; 2000 peaks make
                ' 4 + 8 + 8000 = 8012 bytes, which LoadPeaksFromCache checks exactly.
                bw.Write(peaks.Length)
                bw.Write(durationSeconds)
                For Each p As Single In peaks
                    bw.Write(p)
                Next
                bw.Flush()
                fs.Flush(True)
            End Using
            ' File.Move fails when the target exists, hence the delete first.
            If System.IO.File.Exists(cacheFile) Then System.IO.File.Delete(cacheFile)
            System.IO.File.Move(tempFile, cacheFile)
        Catch ex As Exception
            Try
                ' On failure the temp file is removed if possible and the error is dropped; the
                ' caller still gets its peaks.
                If System.IO.File.Exists(tempFile) Then System.IO.File.Delete(tempFile)
            Catch
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Returns Nothing on any failure so GeneratePeaks regenerates the peaks.
    ''' </summary>
    Private Function LoadPeaksFromCache(cacheFile As String, ByRef durationSeconds As Double) As Single()
        Try
            Dim peaks() As Single = Nothing
            Using fs As New System.IO.FileStream(cacheFile, System.IO.FileMode.Open, System.IO.FileAccess.Read)
                Dim br As New System.IO.BinaryReader(fs)
                Dim peakCount As Integer = br.ReadInt32()
                durationSeconds = br.ReadDouble()
                ' Rejects a negative count or duration, peaks without a duration, and any file
                ' size other than the 12-byte header plus 4 bytes per peak.
                If peakCount < 0 OrElse durationSeconds < 0.0 OrElse
                   (peakCount > 0 AndAlso durationSeconds = 0.0) OrElse
                   fs.Length <> (12L + 4L * peakCount) Then ' 4 bytes for peak count, 8 for duration
                    Throw New System.IO.InvalidDataException("Damaged waveform cache file.")
                End If
                ' With peakCount 0 this makes an empty array, which is returned as a valid cache
                ' hit.
                ReDim peaks(0 To peakCount - 1)
                For i As Integer = 0 To peakCount - 1
                    peaks(i) = br.ReadSingle()
                Next
            End Using
            Try
                ' Touching the file resets the 7-day age that CleanupOldCache uses.
                System.IO.File.SetLastWriteTimeUtc(cacheFile, System.DateTime.UtcNow)
            Catch ex As Exception
            End Try
            Return peaks
        Catch ex As Exception
            ' A corrupt cache file is a broken artifact, not a user error.
            ' Delete it so the same bad file doesn't keep failing on every open.
            Try
                ' Only damaged content is deleted; other errors, such as a file locked by another
                ' process, leave the file for a later attempt.
                If TypeOf ex Is System.IO.InvalidDataException OrElse TypeOf ex Is System.IO.EndOfStreamException Then
                    System.IO.File.Delete(cacheFile)
                End If
            Catch
            End Try
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Splits on CR and LF, drops empty pieces, and joins the last count lines with " / "; lines a,
    ''' b, c, d with count 3 give "b / c / d", and with fewer lines than count all are kept.
    ''' </summary>
    Private Shared Function LastLines(text As String, count As Integer) As String
        Dim lines = text.Split(New Char() {vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries)
        Return String.Join(" / ", lines.Skip(Math.Max(0, lines.Length - count)))
    End Function
End Class
