' Reads one LRC file into header fields, tag lists and timed lyric entries. The constructor only
' records the path and whether the file exists. ParseFile does the work and must run before the
' lyric collections are read, since RawLyricsLines stays Nothing until then. It feeds every file
' line to ProcessLine, which sends header tags to fields or ExtraHeaderLines and everything else
' to RawLyricsLines. It then splits each raw line into stamps and text, filling LyricsEvents,
' keyed by start milliseconds, and LyricsEventCatalog, which it sorts, numbers and gives end
' times.
Imports System.IO
Imports System.Text.RegularExpressions


Public Class lrcFile
    ' The file represents one LRC file in its entirety.
    ' Open a file in a viewer using "catalog" for structure.
    ' Open a file in an editor with one trace of timestamps, or multiple synchronised traces.
    Public Property Title As String
        Get
            Return _Title
        End Get
        Set(value As String)
            _Title = value
        End Set
    End Property
    Public Property Artist As String
        Get
            Return _Artist
        End Get
        Set(value As String)
            _Artist = value
        End Set
    End Property
    Public Property Album As String
        Get
            Return _Album
        End Get
        Set(value As String)
            _Album = value
        End Set
    End Property
    Public Property Author As String
        Get
            Return _Author
        End Get
        Set(value As String)
            _Author = value
        End Set
    End Property


    Dim _FileInfo As FileInfo
    ''' <summary>
    ''' Set once by the constructor; ParseFile returns early when false, even if the file appears
    ''' later.
    ''' </summary>
    Dim _Found As Boolean

    Public ReadOnly Property Path As String
        Get
            Return _FileInfo.FullName
        End Get
    End Property

    Dim _Title As String
    Dim _Artist As String
    Dim _Album As String
    Dim _Author As String
    Dim _Version As String
    Dim _LrcBy As String
    Dim _Creator As String
    Dim _Comment As String
    Dim _Offset As String
    Dim _Length As String
    Dim _Language As String

    ' The key is the duration from start to the line start
    Public LyricsEvents As New SortedDictionary(Of Double, String)

    ' Global catalog of lines, from any timeline
    Public LyricsEventCatalog As SubtitleCatalog = New SubtitleCatalog

    ' Global catalog of raw lyrics lines as found in file
    Public RawLyricsLines As List(Of String)

    Dim _Index As Integer

    Public Property LrcBy As String
        Get
            Return _LrcBy
        End Get
        Set(value As String)
            _LrcBy = value
        End Set
    End Property
    Public Property Creator As String
        Get
            Return _Creator
        End Get
        Set(value As String)
            _Creator = value
        End Set
    End Property
    Public Property Comment As String
        Get
            Return _Comment
        End Get
        Set(value As String)
            _Comment = value
        End Set
    End Property
    Public Property Offset As String
        Get
            Return _Offset
        End Get
        Set(value As String)
            _Offset = value
        End Set
    End Property
    Public Property Length
        Get
            Return _Length
        End Get
        Set(value)
            _Length = value
        End Set
    End Property
    Public Property Version As String
        Get
            Return _Version
        End Get
        Set(value As String)
            _Version = value
        End Set
    End Property


    ' These lines are recognised tags but not individually processed
    Public ExtraHeaderLines As New List(Of String)
    ' These lines were lyrics without timings
    Public UntimedLines As New List(Of String)
    ' Last load error describes the first exception problem while loading a file
    Public LoadError As String = ""

    ' Simply record what's in the file header. No validation etc.
    ' Do not verify that a listed audio file is present.
    Public ReadOnly Property FileCreated As String
        Get
            Return _FileInfo.CreationTime.ToString("F")
        End Get
    End Property

    Public ReadOnly Property FileModified As String
        Get
            Return _FileInfo.LastWriteTime.ToString("F")
        End Get
    End Property

    ''' <summary>
    ''' Matches a whole line shaped as a bracketed tag whose name is letters or '#', as in [tool:x].
    ''' Digits are not allowed in the name, so a time stamp line such as [00:12.00]text never
    ''' matches and stays a lyric line.
    ''' </summary>
    Private Shared ReadOnly regexTag As New Regex("^\s*\[([A-Za-z#]+):.*\]\s*$",
                                                   RegexOptions.Compiled)

    Public Sub New(sPath As String)
        _FileInfo = New FileInfo(sPath)
        If _FileInfo.Exists Then
            _Found = True
        Else
            _Found = False
        End If
    End Sub

    Public Sub ParseFile()
        _Index = 0
        ' With no file, earlier results and LoadError are left as they were.
        If Not _Found Then Return
        LyricsEvents.Clear()
        ' A new catalog object replaces the old one, so a caller still holding the previous
        ' catalog keeps its entries.
        LyricsEventCatalog = New SubtitleCatalog
        RawLyricsLines = New List(Of String)
        ExtraHeaderLines.Clear()
        UntimedLines.Clear()
        ' Tags read by an earlier call are dropped, so a reload reads them afresh.
        _Title = Nothing
        _Artist = Nothing
        _Album = Nothing
        _Author = Nothing
        _LrcBy = Nothing
        _Creator = Nothing
        _Comment = Nothing
        _Version = Nothing
        _Offset = Nothing
        _Length = Nothing
        Dim unsortedItems As List(Of SubtitleListitem)
        Dim sortedItems As List(Of SubtitleListitem)
        ' If reading fails, LoadError takes the message and ParseFile stops. Lines handled before
        ' the failure stay in the header fields and lists, while LyricsEvents and the catalog stay
        ' empty.
        Try
            For Each LineString As String In ReadTextFileLines(_FileInfo.FullName)
                ProcessLine(LineString)
            Next
        Catch ex As Exception
            LoadError = ex.Message
            Exit Sub
        End Try
        For Each LineString As String In RawLyricsLines
            Dim sLyrics As String = ""
            ' SplitLeadingStamps hands back the line's stamps as start milliseconds and its text
            ' through sLyrics. A line with several stamps yields one event per stamp, all with the
            ' same text.
            Dim timeList As List(Of Long) = SplitLeadingStamps(LineString, sLyrics)
            ' Non-blank lines with no stamps are kept trimmed in UntimedLines; blank lines are
            ' dropped.
            If timeList.Count = 0 AndAlso LineString.Trim <> "" Then
                UntimedLines.Add(LineString.Trim)
            End If
            For Each lStartMs As Long In timeList
                ' For a repeated time LyricsEvents keeps the first text, but the catalog gets
                ' every entry, so it can hold more items than LyricsEvents.
                If Not LyricsEvents.ContainsKey(lStartMs) Then
                    LyricsEvents.Add(lStartMs, sLyrics)
                End If

                Dim li As New SubtitleListitem
                ' A new item's trigger is zero, so setting the start also sets the trigger to the
                ' same time.
                li.StartTimeMs = lStartMs
                li._Text = sLyrics
                LyricsEventCatalog.Items.Add(li)
            Next
        Next

        ' Run the final catalog sort
        unsortedItems = LyricsEventCatalog.Items
        ' ToList copies the sorted items before Items is cleared; unsortedItems is the same list
        ' object, so a deferred query would read the emptied list. LINQ Order By is stable, so
        ' equal start times keep file order.
        sortedItems = (From li As SubtitleListitem In unsortedItems
                       Order By li.StartTimeMs
                      ).ToList
        LyricsEventCatalog.Items.Clear()
        LyricsEventCatalog.Items.AddRange(sortedItems)

        ' reset line numbering
        _Index = 0
        Dim n As Integer = LyricsEventCatalog.Items.Count
        For iIndex As Integer = 0 To n - 1
            _Index += 1
            LyricsEventCatalog.Items(iIndex)._Index = _Index
            If iIndex < n - 1 Then
                ' Each entry ends where the next one starts: starts of 1000 and 4000 give the
                ' first an end of 4000 and a length of 3000 ms. The start is already set, so the
                ' end setter computes the right length; equal starts give zero.
                LyricsEventCatalog.Items(iIndex).EndTimeMs = LyricsEventCatalog.Items(iIndex + 1).StartTimeMs
            End If
        Next
        ' The last entry has no successor and gets a fixed 3000 ms, so a start of 60000 ends at
        ' 63000.
        If n > 0 Then
            With LyricsEventCatalog.Items(n - 1)
                .EndTimeMs = .StartTimeMs + 3000
            End With
        End If
    End Sub

#Region "Line handling"

    Private Function InterpretLine(line As String) As String
        Return LrcTagValue(line)
    End Function

    ''' <summary>
    ''' Keeps the first value of a repeated tag. When current is Nothing or empty the line is
    ''' interpreted; otherwise the trimmed line goes to ExtraHeaderLines and current is returned
    ''' unchanged.
    ''' </summary>
    Private Function FirstTag(current As String, line As String, sTrim As String) As String
        'Sub-pattern for several tags
        If String.IsNullOrEmpty(current) Then
            Return InterpretLine(line)
        Else
            ExtraHeaderLines.Add(sTrim)
            Return current
        End If
    End Function


    ''' <summary>
    ''' Tag prefixes are matched after leading whitespace and in lower case, so '  [TI:Song]' counts
    ''' as a title. Select Case True takes the first Case that holds, so the order of the checks
    ''' decides where a line lands.
    ''' </summary>
    Private Sub ProcessLine(line As String)
        Dim sTrim As String = line.TrimStart
        Dim sLowerTrim As String = sTrim.ToLowerInvariant

        Select Case True
            Case sLowerTrim.StartsWith("[ti:")
                _Title = FirstTag(_Title, line, sTrim)
            Case sLowerTrim.StartsWith("[ar:")
                _Artist = FirstTag(_Artist, line, sTrim)

            Case sLowerTrim.StartsWith("[al:")
                _Album = FirstTag(_Album, line, sTrim)


            Case sLowerTrim.StartsWith("[au:")
                _Author = FirstTag(_Author, line, sTrim)

            Case sLowerTrim.StartsWith("[by:")
                _LrcBy = FirstTag(_LrcBy, line, sTrim)

            Case sLowerTrim.StartsWith("[re:")
                _Creator = FirstTag(_Creator, line, sTrim)

            ' Version, offset and length skip FirstTag, so a later line overwrites an earlier one.
            Case sLowerTrim.StartsWith("[ve:")
                _Version = InterpretLine(line)

            Case sLowerTrim.StartsWith("[offset:")
                _Offset = InterpretLine(line)
            Case sLowerTrim.StartsWith("[length:")
                _Length = InterpretLine(line)

            ' The first comment line is kept without its leading '#' characters, so '## note'
            ' gives 'note'; further comment lines go to ExtraHeaderLines.
            Case sTrim.StartsWith("#")
                If String.IsNullOrEmpty(_Comment) Then
                    _Comment = sTrim.TrimStart("#"c).Trim
                Else
                    ExtraHeaderLines.Add(sTrim)
                End If

            Case Else
                ' Other tag-shaped lines are kept trimmed. Anything else, time-stamped or not, is
                ' stored untrimmed for the stamp pass in ParseFile.
                If regexTag.IsMatch(sTrim) Then
                    ExtraHeaderLines.Add(sTrim)
                Else
                    RawLyricsLines.Add(line)
                End If
        End Select

    End Sub

#End Region

End Class
