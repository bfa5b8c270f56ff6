<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents ctxRaw As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuRawClear As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Public fields can be set from outside the form, so the dirty flag and the ready and playing
    ''' flags are not changed only by this class.
    ''' </summary>
    Public bDirtyFile As Boolean ' Variable to indicate there are unsaved changes
    ' The file that was double-clicked in explorer, or selected
    ' for a folder, or created from scratch.  Full path.
    Public sSelectedTarget As String
    ' The file (basic filename) that contains the subtitle info.  Full path.
    ' Probably identical to sSelectedTarget if that was the subtitle; different if a media file.
    Public sSelectedFile As String
    Public sDisplayLanguage As String
    Public bMediaLocked As Boolean
    Public bMediaReady As Boolean
    Public bIsMediaPlaying As Boolean
    Public sSelectedMediaTarget As String
    Public myPlayer As ABX.VideoPlayer.Player

    ''' <summary>
    ''' Not WithEvents, so Handles clauses cannot bind to this slider's events. Handlers have to be
    ''' attached with AddHandler, and they stay on an old slider unless removed with RemoveHandler
    ''' when it is replaced.
    ''' </summary>
    Private _positionSlider As PositionSlider

    Public iMediaDuration As Long
    ' The current time set by the media window, in milliseconds
    Public iMediaCurrentMs As Long

    ' Manual transition flag to prevent race conditions
    Private bManualTransition As Boolean
    Private bPauseTrigger As Boolean
    ' One-time force resume flag for navigation events
    Private bForceResume As Boolean
    Private iPauseMark As Long
    ''' <summary>
    ''' Long.MaxValue is above any position a Long can hold, so a pause mark set to it can never be
    ''' reached or passed.
    ''' </summary>
    Private Const NoPauseMark As Long = Long.MaxValue  ' No target, therefore no need for bPauseTrigger
    ' The subtitle from sSelectedFile; consists of a series of SubtitleListitem
    Private _LyricsCatalog As SubtitleCatalog

    Public bPlayerReady As Boolean
    Private myMetadata As ABX.VideoPlayer.Metadata
    Public bWindowHistory As Boolean
    ' Last enhanced preview state, saved for re-render
    Private _LastEnhancedPreview As String
    ''' <summary>
    ''' A list of pairs rather than a dictionary, so the same Integer key may appear more than once
    ''' and entries keep the order they were added in. It is Nothing until a list is assigned.
    ''' </summary>
    Private _EnhancedPreviewStates As List(Of KeyValuePair(Of Integer, String))
    ' The index of the line currently previewed in a Structured LRC, or -1 if no line is shown
    Private _EnhancedPreviewLineIndex As Integer
    Public bWindowSync As Boolean
    ' The timeline of lyrics.
    Public myTimeline As lrcTimeline

    ''' <summary>
    ''' These Integer fields start at 0 until assigned, so 0 alone does not show whether a line was
    ''' ever chosen.
    ''' </summary>
    Private _HotLine As Integer
    Private _bTextChange As Boolean
    Private _CurrentTextStart As Long
    Private _CurrentTextEnd As Long
    Private _CurrentLyricsIndex As Integer
    Private _LastLyricsIndex As Integer

    Private bAutoSync As Boolean
    Private bAutoPreview As Boolean
    ''' <summary>
    ''' A Decimal field starts at 0, so the speed reads as zero until assigned. Dividing by it
    ''' before then throws DivideByZeroException.
    ''' </summary>
    Private dMediaPlaybackSpeed As Decimal

    ' Word-level timestamps (Enhanced LRC) keyed by lyric line index (zero-based).
    Private _WordTimestamps As Dictionary(Of Integer, List(Of WordTimestamp))
    ' Metadata lines that come before the first timestamp (e.g. Enhanced LRC headers [re:] / [ve:])
    Private _ExtraHeaderLines As List(Of String)
    ''' <summary>
    ''' Unlike NoPauseMark this is an Integer and a reachable value. 999999 ms is 16 min 39.999 s,
    ''' so positions in longer media go past it.
    ''' </summary>
    Private Const UnknownEndMs As Integer = 999999 ' unknown ending time
    ' True when the currently open file is a Structured LRC.
    Private _IsEnhancedMode As Boolean
    Friend WithEvents cmWords As ContextMenuStrip
    Friend WithEvents mnuWordAdd As ToolStripMenuItem
    Friend WithEvents mnuWordDelete As ToolStripMenuItem
    ' --- Internal state ---
    Friend WithEvents _waveformGenerator As WaveformGenerator
    ''' <summary>
    ''' As WithEvents fields, the generator and renderer carry their Handles-clause handlers to
    ''' whatever instance is assigned. Assigning a new one detaches the old instance, and setting
    ''' Nothing detaches all.
    ''' </summary>
    Friend WithEvents _waveformRenderer As WaveformRenderer
    Private _InputLoadedText As String
    Private _waveformMediaPath As String          ' Path of the media file currently used as waveform source
    ''' <summary>
    ''' Both adjustment fields start as Nothing. The list has to be created before items are added,
    ''' or Add throws NullReferenceException.
    ''' </summary>
    Private _adjustSelected As List(Of TenTec.Windows.iGridLib.iGRow)
    Private _adjustFromRow As TenTec.Windows.iGridLib.iGRow
    ' The offset currently applied to the shown line times, in milliseconds
    Private _ShownOffsetMs As Long
    Private _EnhancedPreviewKey As String

    Private MetaToolTip As ToolTip
    Private components As System.ComponentModel.IContainer

    Friend WithEvents mnuEditRenameLine As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuEditDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditMergePrev As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditMergeNext As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparatorPreferences As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuEditPreferences As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuSync As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSyncAdjustTimes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSyncSetOffset As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblPosition As System.Windows.Forms.Label
    Friend WithEvents pnlOutput As System.Windows.Forms.Panel
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuOnlineGenerate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOnlineSubtitle As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents UltraTabPageControl6 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents txtPropertiesView As System.Windows.Forms.TextBox
    Friend WithEvents btnEditProperties As System.Windows.Forms.Button
End Class
