' Declares the main form's child controls and components, its Dispose override, private state
' flags and helper objects, Win32 message and hit-test constants, and four user32 entry points.
' The constants and entry points are the pieces a form uses to talk to Windows directly: window
' style reads and writes, releasing mouse capture and sending window messages. The
' DesignerGenerated attribute marks the class for the Windows Forms designer, which creates and
' lays out the WithEvents controls declared here.
#Region " Imports "

Imports System
Imports System.Threading
Imports System.Collections.Generic
Imports System.Runtime.InteropServices

Imports System.Drawing
Imports System.Drawing.Text
Imports System.Drawing.Design
Imports System.Drawing.Imaging

Imports System.Xml.XPath
Imports System.Xml.Serialization

Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Windows.Forms.Design

Imports ApowersoftCommUtilities
Imports ApowersoftCommUtilities.strUtil
Imports ApowersoftCommUtilities.clsLog
Imports ApowersoftCommUtilities.ClsCurDir

Imports AudioSoundRecorder
Imports ProgressODoom
Imports MediaInfoWrapper
Imports System.Security.Permissions
#End Region

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain

    Inherits Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base Form releases its window handle and child controls even
        ' if disposing the component container throws.
        Try
            ' The disposing flag is False when the call comes from the finalizer, where managed
            ' objects must not be touched. The components container can still be Nothing if no
            ' non-visual component was ever added to it.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' MyBase.Dispose must run last, after the owned components, so the form's own handle
            ' is torn down only once its parts are gone.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets event handlers bind through Handles clauses. Reassigning one of these fields
    ''' detaches the handlers from the old control and attaches them to the new one.
    ''' </summary>
    Friend WithEvents toolAudio As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents toolSystemSound As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolDeviceSound As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolBothSystemSoundAndDeviceSound As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents toolHelp As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents toolOnlineHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblOutput As System.Windows.Forms.Label
    Friend WithEvents txtOuput As System.Windows.Forms.TextBox
    Friend WithEvents btnBrowse As System.Windows.Forms.Button
    Friend WithEvents btnOpen As System.Windows.Forms.Button
    Friend WithEvents toolNoneAudio As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolstripLine2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents toolScreenshot As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents toolCaptureCursor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents p As ScreenRecordingSuite.CaptionFrame
    Friend WithEvents pBackground As System.Windows.Forms.Panel
    Friend WithEvents pContent As System.Windows.Forms.Panel
    Friend WithEvents pToolbar As System.Windows.Forms.Panel
    Friend WithEvents asr As AudioSoundRecorder.AudioSoundRecorder
    Friend WithEvents MyPanel1 As ScreenRecordingSuite.myPanel
    Friend WithEvents pControl As myPanel
    Friend WithEvents btnConvert As System.Windows.Forms.Button
    Friend WithEvents btnPlay As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnResize As System.Windows.Forms.PictureBox
    Friend WithEvents cmsTray As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents menuPause As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuStop As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuShowRecordingToolbar As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents menuOpenMainWindow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TrayIcon As System.Windows.Forms.NotifyIcon
    Friend WithEvents toolHideMeWhenScreenshot As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents timerRecording As System.Windows.Forms.Timer
    Friend WithEvents btnRemove As System.Windows.Forms.Button
    Friend WithEvents toolTip As System.Windows.Forms.ToolTip
    Friend WithEvents btnRename As System.Windows.Forms.Button
    Friend WithEvents lvRecodList As lv
    Friend WithEvents columnFileName As System.Windows.Forms.ColumnHeader
    Friend WithEvents columnDuration As System.Windows.Forms.ColumnHeader
    Friend WithEvents columnSize As System.Windows.Forms.ColumnHeader
    Friend WithEvents editbox As System.Windows.Forms.TextBox
    Friend WithEvents cmsListview As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents menuPlay As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuRename As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents menuRemove As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents menuConvert As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents toolConverter As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolRegister As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolUpdates As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents timerReg As System.Windows.Forms.Timer
    Friend WithEvents toolRecord As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents toolRegion As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolFullScreen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolAroundMouse As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolWebcam As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolstripLine1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents toolOnlyAudio As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolTools As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents toolOptions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolCreateScheduleRecordTask As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents statusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents llScheduleTaskInfo As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblReadyInfo As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents llVersionInfo As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TimerScheduleTasks As System.Windows.Forms.Timer
    Friend WithEvents TimerScheduleTasksDuration As System.Windows.Forms.Timer
    Friend WithEvents menuOpenFolder As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuFileInformation As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuSelectAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolLanguage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pLatestNews As System.Windows.Forms.Panel
    Friend WithEvents ctlLatestNews As ScreenRecordingSuite.ctl_get_latest_news
    Friend WithEvents toolViewLogs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolFeedback As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolShareTo As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents toolOpenForum As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' These Boolean flags start out False and stay that way until code sets them, so a check made
    ''' before setup reads False.
    ''' </summary>
    Private ScreenCapturingComponentInstalled As Boolean
    Private VirtualSoundCardInstalled As Boolean
    Private showdTrailReminderDialog As Boolean
    Private closedByUserClick As Boolean
    Private hidedToTray As Boolean
    ''' <summary>
    ''' CS_DROPSHADOW (0x20000) is a Win32 window class style. It only takes effect when it is OR-ed
    ''' into the class style at the moment the window class is registered, not on a window that is
    ''' already running.
    ''' </summary>
    Private Const CS_DROPSHADOW As Integer = &H20000
    Private showedBalloonTip As Boolean
    Private selectRecordRegion As selectRecordRegion
    Private screenCapture As selectScreenshotRegion
    ''' <summary>
    ''' WM_NCHITTEST (0x84) asks a window which part of it is under the cursor. Answering with one
    ''' of the HT values below makes Windows treat that spot as a sizing border, which gives even a
    ''' borderless window resize behaviour.
    ''' </summary>
    Private Const WM_NCHITTEST As Integer = &H84
    ''' <summary>
    ''' WM_SYSCOMMAND (0x112) carries system-menu commands such as minimize, maximize and close.
    ''' WM_CLOSE (0x10) asks a window to close, and it passes through the same close handling as a
    ''' user click.
    ''' </summary>
    Private Const WM_SYSCOMMAND As Integer = &H112
    Private Const WM_CLOSE As Integer = &H10
    ''' <summary>
    ''' These are Win32 hit-test codes for the eight sizing edges and corners, numbered 10 to 17.
    ''' For example, returning HTBOTTOMRIGHT (17) from WM_NCHITTEST shows the diagonal resize cursor
    ''' and drags the bottom-right corner.
    ''' </summary>
    Private Const HTLEFT As Integer = 10
    Private Const HTRIGHT As Integer = 11
    Private Const HTTOP As Integer = 12
    Private Const HTTOPLEFT As Integer = 13
    Private Const HTTOPRIGHT As Integer = 14
    Private Const HTBOTTOM As Integer = 15
    Private Const HTBOTTOMLEFT As Integer = 16
    Private Const HTBOTTOMRIGHT As Integer = 17
    Private space As Integer
    ''' <summary>
    ''' The dictionary is keyed by unsigned integer, so each key maps to a single string. Calling
    ''' Add with a key that already exists throws, while assigning through the indexer replaces the
    ''' old value.
    ''' </summary>
    Private _allHotkeys As Dictionary(Of UInteger, String)
    ''' <summary>
    ''' A ListViewHitTestInfo records the item and subitem found at a point. It is Nothing until a
    ''' hit test stores one here.
    ''' </summary>
    Private hitinfo As ListViewHitTestInfo
    Private task_running_seconds As Long
    Private ScheduleTask_Closest As ScheduleTasks.clsTasks
    Private DateDiff_Closest As Long
    ''' <summary>
    ''' The delegate field is Nothing until it is assigned. Invoking it while it is still Nothing
    ''' throws a NullReferenceException.
    ''' </summary>
    Private DoSomething As delegateDoSomething
    Private crossIcon As Boolean

    ''' <summary>
    ''' Reads a 32-bit value stored at offset nIndex of a window, such as its style bits. HandleRef
    ''' keeps the managed owner of the handle alive until the native call returns. CharSet.Auto
    ''' picks the Unicode entry point on Unicode systems.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="GetWindowLong", CharSet:=CharSet.Auto)> _
    Public Shared Function GetWindowLong(ByVal hWnd As HandleRef, ByVal nIndex As Integer) As Integer
    End Function

    ''' <summary>
    ''' Writes the value at nIndex and returns the previous value. Changes to frame-related style
    ''' bits may not show until the window's frame is redrawn.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="SetWindowLong", CharSet:=CharSet.Auto)> _
    Public Shared Function SetWindowLong(ByVal hWnd As HandleRef, ByVal nIndex As Integer, ByVal dwNewLong As Integer) As IntPtr
    End Function

    ''' <summary>
    ''' Releases mouse capture from whichever window in the thread holds it, so later mouse input
    ''' goes to the window under the cursor. It returns False on failure.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="ReleaseCapture")> _
    Public Shared Function ReleaseCapture() As Boolean
    End Function

    ''' <summary>
    ''' SendMessage is synchronous: it does not return until the target window's procedure has
    ''' handled the message. Here wParam and lParam are declared as 32-bit Integers.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="SendMessage")> _
    Public Shared Function SendMessage(ByVal hwnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Boolean
    End Function

End Class
