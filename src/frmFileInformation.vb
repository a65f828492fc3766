' Shows a borderless, resizable window listing the media details of one file, read through
' MediaInfo when the form is constructed. The constructor joins the Inform text of every general,
' video, audio and text stream into the rich text box, and the Load handler then sets the
' localized captions. WndProc turns mouse positions near the client edges into resize hit-test
' codes, and CreateParams adds a drop shadow to the window class.
Imports System.Runtime.InteropServices.Marshal
Imports System.ComponentModel
Imports MediaInfoWrapper
Imports System.Runtime.InteropServices

Public Class frmFileInformation

    ''' <summary>
    ''' The HT values are hit-test codes that WndProc returns to Windows, so that the system runs
    ''' its own edge and corner resizing.
    ''' </summary>
    Private Const WM_NCHITTEST As Integer = &H84
    Private Const WM_SYSCOMMAND As Integer = &H112
    Private Const HTLEFT As Integer = 10
    Private Const HTRIGHT As Integer = 11
    Private Const HTTOP As Integer = 12
    Private Const HTTOPLEFT As Integer = 13
    Private Const HTTOPRIGHT As Integer = 14
    Private Const HTBOTTOM As Integer = 15
    Private Const HTBOTTOMLEFT As Integer = 16
    Private Const HTBOTTOMRIGHT As Integer = 17
    ''' <summary>
    ''' Width in pixels of the edge strip that resizes the window.
    ''' </summary>
    Private space As Integer = 10

    ''' <summary>
    ''' Reset to False on every message in WndProc and set True only when an edge or corner code is
    ''' returned.
    ''' </summary>
    Private canChange As Boolean = False

    Private Const CS_DROPSHADOW As Integer = &H20000


    Public Declare Function ReleaseCapture Lib "user32.dll" Alias "ReleaseCapture" _
                     () As Boolean


    Public Declare Function SendMessage Lib "user32.dll" Alias "SendMessage" _
                     (ByVal hwnd As IntPtr, _
                      ByVal wMsg As Integer, _
                      ByVal wParam As Integer, _
                      ByVal lParam As Integer) As Boolean


    ''' <summary>
    ''' Releasing mouse capture first lets the system take over the drag started by the system
    ''' command sent next.
    ''' </summary>
    Private Sub btnResize_MouseDown(ByVal sender As Object, _
                                    ByVal e As System.Windows.Forms.MouseEventArgs)
        Call ReleaseCapture()
        Call SendMessage(Handle, WM_SYSCOMMAND, 61448, 0)
    End Sub

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)


        ' The base handler runs first, so the default hit-test result stays in place wherever the
        ' checks below assign nothing.
        MyBase.WndProc(m)
        canChange = False
        If m.Msg = WM_NCHITTEST Then
            ' LParam holds screen coordinates, with X in the low 16 bits and Y in the high 16
            ' bits, each signed (negative left of or above the primary screen).
            Dim pos As New Point(CInt((m.LParam.ToInt64 And 65535 Xor 32768) - 32768), _
                            CInt((m.LParam.ToInt64 >> 16 And 65535 Xor 32768) - 32768))
            ' Client coordinates can be compared directly with ClientSize. For example, with a
            ' 400x300 client area and space 10, point (5,295) has X<=10 and Y>=290, so it returns
            ' HTBOTTOMLEFT.
            pos = PointToClient(pos)
            ' A maximized window gets no resize codes and keeps the base result.
            If Me.WindowState <> FormWindowState.Maximized Then
                If pos.X <= space Then
                    If pos.Y <= space Then
                        m.Result = CType(HTTOPLEFT, IntPtr)
                        canChange = True
                    ElseIf pos.Y >= ClientSize.Height - space Then
                        m.Result = CType(HTBOTTOMLEFT, IntPtr)
                        canChange = True
                    Else
                        m.Result = CType(HTLEFT, IntPtr)
                        canChange = True
                    End If
                ElseIf pos.X >= ClientSize.Width - space Then
                    If pos.Y <= space Then
                        m.Result = CType(HTTOPRIGHT, IntPtr)
                        canChange = True
                    ElseIf pos.Y >= ClientSize.Height - space Then
                        m.Result = CType(HTBOTTOMRIGHT, IntPtr)
                        canChange = True
                    Else
                        m.Result = CType(HTRIGHT, IntPtr)
                        canChange = True
                    End If
                Else
                    ' In the middle column away from the top and bottom strips, no result is
                    ' assigned and the base result stands.
                    If pos.Y <= space Then
                        m.Result = CType(HTTOP, IntPtr)
                        canChange = True
                    ElseIf pos.Y >= ClientSize.Height - space Then
                        m.Result = CType(HTBOTTOM, IntPtr)
                        canChange = True
                    End If
                End If
            End If
        End If

    End Sub


    Protected Overrides ReadOnly Property CreateParams() As System.Windows.Forms.CreateParams
        Get
            Dim cp As CreateParams =
                MyBase.CreateParams
            ' The drop shadow is requested as a window class style, so it applies from window
            ' creation.
            cp.ClassStyle = cp.ClassStyle Or CS_DROPSHADOW
            Return cp
        End Get
    End Property


    ''' <summary>
    ''' Stream text is collected in a fixed order: general, then video, audio and text streams.
    ''' </summary>
    Public Sub New(ByVal fullName As String)
        InitializeComponent()
        Dim mi As New MediaInfoWrapper.MediaInfo(fullName)
        With mi
            Dim infoList As New ArrayList
            For i As Integer = 0 To .GeneralCount - 1
                With .General(i)
                    infoList.Add(.Inform)
                End With
            Next

            If .VideoCount > 0 Then
                For i As Integer = 0 To .VideoCount - 1
                    With .Video(i)
                        infoList.Add(.Inform)
                    End With
                Next
            End If

            If .AudioCount > 0 Then
                For i As Integer = 0 To .AudioCount - 1
                    With .Audio(i)
                        infoList.Add(.Inform)
                    End With
                Next
            End If

            If .TextCount > 0 Then
                For i As Integer = 0 To .TextCount - 1
                    With .Text(i)
                        infoList.Add(.Inform)
                    End With
                Next
            End If

            ' Every block is followed by a newline, so the text ends with one; it stays empty only
            ' when no stream of any kind is found.
            Dim res As String = ""
            For Each item As String In infoList
                res += item & vbNewLine
            Next
            Me.rtbContent.Text = res

        End With
    End Sub

    Private Sub frmFileInformation_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.logo
        ' The form caption and the p control share the same localized title.
        Me.Text = lang.commFileInformation
        Me.p.Text = Me.Text
        Me.btnClose.Text = lang.btnClose
        Me.llCopy.Text = lang.btnCopyToClipboard
        lang.Layout.Align2RightWindow(Me, Me.btnClose, Nothing, Nothing, Nothing, Nothing)
        ' The copy link is enabled only when there is text to copy, and the click handler checks
        ' this again.
        Me.llCopy.Enabled = (Me.rtbContent.Text <> "")
    End Sub

    Private Sub llCopy_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llCopy.LinkClicked
        Try
            ' Any exception from the clipboard or the message box is caught and dropped, so the
            ' user sees no message.
            If Me.rtbContent.Text <> "" Then
                My.Computer.Clipboard.SetText(Me.rtbContent.Text)
                Tools.messageBox.showInformationMessagebox(lang.commCopiedToClipboard, Me)
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class
