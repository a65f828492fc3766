''' <summary>
''' Reports mouse moves and button changes anywhere on the screen. There is no global mouse hook
''' under Mono, so this polls Control.MousePosition and Control.MouseButtons on a Windows Forms
''' timer (on the UI thread) and raises MHookEvent for each change.
''' </summary>
Public Class MouseHook

    Public Event MHookEvent(ByVal sender As Object, ByVal e As MHookEventArgs)

    Private Const PollInterval As Integer = 15
    Private WithEvents _timer As Timer
    Private _lastPosition As Point
    Private _lastButtons As MouseButtons
    Private _hasLast As Boolean = False

    ''' <summary>Starts watching the mouse. Calling it again while set does nothing.</summary>
    Public Sub SetHook()
        Try
            If _timer Is Nothing Then
                _timer = New Timer()
                _timer.Interval = PollInterval
            End If
            If Not _timer.Enabled Then
                _hasLast = False
                _timer.Start()
            End If
        Catch ex As Exception
            Tools.log(ex.ToString())
        End Try
    End Sub

    ''' <summary>Stops watching the mouse.</summary>
    Public Sub UnLoadHook()
        Try
            If _timer IsNot Nothing Then _timer.Stop()
        Catch ex As Exception
            Tools.log(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' The first tick reports the position. After that a move is reported first (MButton None),
    ''' then each button that went down or up. Buttons already held when the hook is set are not
    ''' reported. A handler may call UnLoadHook; nothing more is reported after that.
    ''' </summary>
    Private Sub _timer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles _timer.Tick
        Try
            Dim position As Point = Control.MousePosition
            Dim buttons As MouseButtons = Control.MouseButtons
            If Not _hasLast Then
                _hasLast = True
                _lastPosition = position
                _lastButtons = buttons
                RaiseEvent MHookEvent(Me, New MHookEventArgs(ButtonStatus.None, position.X, position.Y))
                Return
            End If

            If position <> _lastPosition Then
                _lastPosition = position
                RaiseEvent MHookEvent(Me, New MHookEventArgs(ButtonStatus.None, position.X, position.Y))
                If Not _timer.Enabled Then Return
            End If

            Dim changed As MouseButtons = buttons Xor _lastButtons
            _lastButtons = buttons
            If (changed And MouseButtons.Left) = MouseButtons.Left Then
                Dim status As ButtonStatus = If((buttons And MouseButtons.Left) = MouseButtons.Left, ButtonStatus.LeftDown, ButtonStatus.LeftUp)
                RaiseEvent MHookEvent(Me, New MHookEventArgs(status, position.X, position.Y))
                If Not _timer.Enabled Then Return
            End If
            If (changed And MouseButtons.Right) = MouseButtons.Right Then
                Dim status As ButtonStatus = If((buttons And MouseButtons.Right) = MouseButtons.Right, ButtonStatus.RightDown, ButtonStatus.RightUp)
                RaiseEvent MHookEvent(Me, New MHookEventArgs(status, position.X, position.Y))
            End If
        Catch ex As Exception
            Tools.log(ex.ToString())
        End Try
    End Sub

End Class

''' <summary>
''' A mouse event seen by MouseHook: MButton is the button change (LeftDown, LeftUp, RightDown,
''' RightUp) or None for a move; X and Y are screen coordinates.
''' </summary>
Public Class MHookEventArgs
    Inherits EventArgs

    Private _mButton As ButtonStatus
    Private _x As Integer
    Private _y As Integer

    Public Sub New(ByVal mButton As ButtonStatus, ByVal x As Integer, ByVal y As Integer)
        _mButton = mButton
        _x = x
        _y = y
    End Sub

    Public ReadOnly Property MButton() As ButtonStatus
        Get
            Return _mButton
        End Get
    End Property

    Public ReadOnly Property X() As Integer
        Get
            Return _x
        End Get
    End Property

    Public ReadOnly Property Y() As Integer
        Get
            Return _y
        End Get
    End Property

End Class
