<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents ctxRaw As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuRawClear As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Public fields can be set from outside the form, so the dirty flag and the ready and playing
    ''' flags are not changed only by this class.
    ''' </summary>
    Public bDirtyFile As Boolean
    Public sSelectedTarget As String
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
    Public iMediaCurrentMs As Long

    ' --- BUGFIX 72: Manual transition flag to prevent race conditions ---
    Private bManualTransition As Boolean
    Private bPauseTrigger As Boolean
    ' --- BugFix 42: One-time force resume flag for navigation events ---
    Private bForceResume As Boolean
    Private iPauseMark As Long
    ''' <summary>
    ''' Long.MaxValue is above any position a Long can hold, so a pause mark set to it can never be
    ''' reached or passed.
    ''' </summary>
    Private Const NoPauseMark As Long = Long.MaxValue  ' No target, therefore no need for bPauseTrigger
    ' inside frmMain (instance fields area)
    Private _LyricsCatalog As SubtitleCatalog

    Public bPlayerReady As Boolean
    'bugfix #27 formally add preview text and play window to bugfix
    Private myMetadata As ABX.VideoPlayer.Metadata
    Public bWindowHistory As Boolean
    'Bugfix #61: Save last enhanced preview state for re-render
    Private _LastEnhancedPreview As String
    ''' <summary>
    ''' A list of pairs rather than a dictionary, so the same Integer key may appear more than once
    ''' and entries keep the order they were added in. It is Nothing until a list is assigned.
    ''' </summary>
    Private _EnhancedPreviewStates As List(Of KeyValuePair(Of Integer, String))
    Private _EnhancedPreviewLineIndex As Integer
    Public bWindowSync As Boolean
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

    ''' <summary>
    ''' Whenever entries are added or removed here, _IsEnhancedMode has to be updated too, since it
    ''' mirrors Count &gt; 0. An empty dictionary therefore means not enhanced.
    ''' </summary>
    Private _WordTimestamps As Dictionary(Of Integer, List(Of WordTimestamp))
    Private _ExtraHeaderLines As List(Of String)
    ''' <summary>
    ''' Unlike NoPauseMark this is an Integer and a reachable value. 999999 ms is 16 min 39.999 s,
    ''' so positions in longer media go past it.
    ''' </summary>
    Private Const UnknownEndMs As Integer = 999999 ' Bugfix #117 unknown ending time tolerance
    Private _IsEnhancedMode As Boolean ' Bugfix 113: mirror of WordTimestamps.Count > 0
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
    ' --- Bugfix #30: quality of life. Adjust existing line timing relative to set position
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
