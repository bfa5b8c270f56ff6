' Keeps INI-style settings in memory as a flat sorted dictionary keyed "Section/Key". Typed
' getters and setters read and write those entries, and Load and Flush move them to and from disk.
' Load parses the file and passes every setting through WriteString, so it merges into the entries
' already held rather than replacing them. Flush rebuilds the section layout by splitting each key
' back at "/" and relies on the dictionary's sorted order to bring the keys of one section
' together. Both disk methods swallow exceptions, so a failed read or write leaves the in-memory
' settings as they were.
Imports System.IO

Public Class clsINI

    Private strFilename As String
    ''' <summary>
    ''' Public, so callers can read or change entries directly, but each key must have the form
    ''' "Section/Key" for Flush to write it back.
    ''' </summary>
    Public sdSettings As New SortedDictionary(Of String, String)

    Public Sub New(Filename As String)
        strFilename = Filename
    End Sub

    Public ReadOnly Property FileName As String
        Get
            Return strFilename
        End Get
    End Property

    Public Function GetString(Section As String, Key As String, [Default] As String) As String
        Dim RetVal As String = ""

        RetVal = [Default]

        If sdSettings.ContainsKey(Section & "/" & Key) Then
            RetVal = sdSettings(Section & "/" & Key)
        End If

        Return RetVal
    End Function

    Public Function GetInteger(Section As String, Key As String, [Default] As Integer) As Integer
        Dim RetVal As Integer = 0

        RetVal = [Default]

        If sdSettings.ContainsKey(Section & "/" & Key) Then
            ' When parsing fails, TryParse has already set RetVal to 0, so the default is
            ' restored; e.g. a stored "abc" with Default 5 returns 5, not 0.
            If Not Integer.TryParse(sdSettings(Section & "/" & Key), RetVal) Then
                RetVal = [Default]
            End If
        End If

        Return RetVal
    End Function

    Public Function GetBoolean(Section As String, Key As String, [Default] As Boolean) As Boolean
        Dim RetVal As Boolean = False

        RetVal = [Default]

        If sdSettings.ContainsKey(Section & "/" & Key) Then
            ' Boolean.TryParse accepts "True" or "False" in any letter case, which matches the
            ' text WriteBoolean stores through ToString.
            If Not Boolean.TryParse(sdSettings(Section & "/" & Key), RetVal) Then
                RetVal = [Default]
            End If
        End If

        Return RetVal
    End Function

    ''' <summary>
    ''' Overwrites an existing entry instead of adding a duplicate, so when Load calls this, a key
    ''' repeated within one section of the file keeps its last value.
    ''' </summary>
    Public Sub WriteString(Section As String, Key As String, Value As String)
        If sdSettings.ContainsKey(Section & "/" & Key) Then
            sdSettings(Section & "/" & Key) = Value
        Else
            sdSettings.Add(Section & "/" & Key, Value)
        End If
    End Sub

    Public Sub WriteInteger(Section As String, Key As String, Value As Integer)
        If sdSettings.ContainsKey(Section & "/" & Key) Then
            sdSettings(Section & "/" & Key) = Value.ToString
        Else
            sdSettings.Add(Section & "/" & Key, Value.ToString)
        End If
    End Sub

    Public Sub WriteBoolean(Section As String, Key As String, Value As Boolean)
        If sdSettings.ContainsKey(Section & "/" & Key) Then
            sdSettings(Section & "/" & Key) = Value.ToString
        Else
            sdSettings.Add(Section & "/" & Key, Value.ToString)
        End If
    End Sub

    Public Sub Flush()
        Dim vHeadTemp As String = ""
        Dim vOldHeadTemp As String = ""
        Dim vCount As Integer = 0
        Dim vKeyTemp As String = ""
        Dim vValueTemp As String = ""

        Try
            WriteFileSafely(strFilename, Sub(sTemp As String)
                                             Using writer As StreamWriter = My.Computer.FileSystem.OpenTextFileWriter(sTemp, False)
                                                 For Each pair In sdSettings
                                                     ' Only the first two "/" segments are used as the
                                                     ' section and key, and entries whose key contains no
                                                     ' "/" are skipped.
                                                     Dim vSplitTemp = pair.Key.Split("/"c)
                                                     If vSplitTemp.Length >= 2 Then
                                                         vHeadTemp = vSplitTemp(0)
                                                         vKeyTemp = vSplitTemp(1)
                                                         vValueTemp = pair.Value

                                                         ' A header is written whenever the section changes,
                                                         ' with a blank line before every header except the
                                                         ' first; e.g. keys "A/x", "A/y", "B/z" give "[A]",
                                                         ' "x=..", "y=..", a blank line, "[B]", "z=..".
                                                         If vHeadTemp <> vOldHeadTemp Then
                                                             If vCount > 0 Then
                                                                 writer.WriteLine()
                                                             End If
                                                             vCount += 1
                                                             vOldHeadTemp = vHeadTemp
                                                             writer.WriteLine("[" & vHeadTemp & "]")
                                                         End If

                                                         writer.WriteLine(vKeyTemp & "=" & vValueTemp)
                                                     End If
                                                 Next
                                             End Using
                                         End Sub)
        Catch ex As Exception
            ' Ignore.
        End Try
    End Sub

    Public Sub Load()
        If My.Computer.FileSystem.FileExists(strFilename) Then
            Try
                Using reader As StreamReader = My.Computer.FileSystem.OpenTextFileReader(strFilename)
                    Dim sLineTemp As String = Nothing
                    Dim iLineCount As Integer = 0
                    ' Starts empty, so settings that appear before any header are stored under
                    ' section "", i.e. under the key "/name".
                    Dim vHeadTemp As String = ""
                    Dim vKeyTemp As String = ""
                    Dim vValueTemp As String = ""
                    Dim iIndex As Integer = 0

                    While (reader.Peek() <> -1)
                        sLineTemp = reader.ReadLine()

                        ' A header must start with "[" in the first column; with leading
                        ' whitespace the line is treated as a setting instead.
                        If sLineTemp.StartsWith("[") Then
                            ' This is section identifier
                            vHeadTemp = DoCleanSectionName(sLineTemp)
                            iLineCount += 1
                            Continue While
                        ElseIf String.IsNullOrEmpty(sLineTemp) Then
                            ' This is an empty line.

                        Else
                            ' This is a setting
                            iLineCount += 1
                            ' Splits at the first "=", so values may contain "="; e.g. "url=a=b"
                            ' gives key "url" and value "a=b". Keys and values are not trimmed,
                            ' and lines without "=" are dropped.
                            iIndex = sLineTemp.IndexOf("=")

                            If iIndex > -1 Then
                                vKeyTemp = sLineTemp.Substring(0, iIndex)
                                vValueTemp = sLineTemp.Substring(iIndex + 1)

                                Me.WriteString(vHeadTemp, vKeyTemp, vValueTemp)
                            End If
                        End If
                    End While
                End Using
            Catch ex As Exception

            End Try
        End If
    End Sub

    Private Function DoCleanSectionName(sInput As String) As String
        ' Trims whitespace, then strips leading "[" and trailing "]" characters, e.g. " [Main] "
        ' becomes "Main".
        Return sInput.Trim().TrimStart("["c).TrimEnd("]"c)
    End Function
End Class
