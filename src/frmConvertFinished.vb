''' <summary>
''' A small dialog reports that a conversion has finished, shows the count, and fades in and out
''' over its owner. Load fills in the localized texts, plays a sound and centres the dialog; Shown
''' starts a timer that raises the opacity. The first close request is cancelled and the timer
''' lowers the opacity, then calls Close again, which succeeds.
''' </summary>
Public Class frmConvertFinished
    Private _owner As Form = Nothing
    ''' <summary>
    ''' The count is kept as text because it is substituted into the message template; the Integer
    ''' given to New is converted implicitly.
    ''' </summary>
    Private _count As String = ""
    ''' <summary>
    ''' This class-style flag is OR-ed into CreateParams so the window is drawn with a drop shadow.
    ''' </summary>
    Private Const CS_DROPSHADOW = &H20000
    Public Sub New(ByVal owner As Form, ByVal count As Integer)
        Me.InitializeComponent()
        Me._owner = owner
        Me._count = count
        Me.Owner = owner
    End Sub
    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            Dim cp As CreateParams = MyBase.CreateParams
            cp.ClassStyle = cp.ClassStyle Or CS_DROPSHADOW
            Return cp
        End Get
    End Property
    Private Sub ChangeLanguageText()
        Me.Text = Lang.commFinished
        Me.p.Text = Me.Text
        Me.Icon = My.Resources.logo
        Me.btnOK.Text = Lang.btnOK
        Me.btnOpenFolder.Text = Lang.btnOpenFolder
        Me.cbDoNoShow.Text = Lang.commDontShowAgain
        ' The placeholder is replaced by the count, so a count of 3 puts "3" where "[#Count#]"
        ' stood.
        Me.lblMsg.Text = Lang.convertFinishedTips.Replace("[#Count#]", Me._count)
        Lang.Layout.Align2RightWindow(Me, Me.btnOK, Me.btnOpenFolder, Nothing, Nothing, Nothing)
    End Sub
    Private Sub frmFinished_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.ChangeLanguageText()
        Tools.PlaySound.convertComplete()
        ' The dialog is centred on its owner: an owner at Left 100 with Width 800 and a dialog 300
        ' wide gives 100 + 250 = 350.
        Me.Location = New Point(Me._owner.Left + (Me._owner.Width - Me.Width) / 2, (Me._owner.Top + (Me._owner.Height - Me.Height) / 2))
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub

    Private Sub btnOpenfolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpenFolder.Click
        Tools.Open(Config.convertOutputFolder)
        Me.Close()
    End Sub

    Private Sub cbDoNoShow_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbDoNoShow.CheckedChanged
        ' Checked means "don't show again", so the setting is stored as its negation.
        Config.ConvertFinishedPrompt = Not Me.cbDoNoShow.Checked
    End Sub
#Region " Form Opacity "

    Private Opacity_Action As OpacityAction = OpacityAction.Loading

    Private Sub Me_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Me.Opacity_Action = OpacityAction.Loading
        Me.TimerOpacity.Enabled = True
    End Sub

    Private Sub Me_Closing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Me.Opacity_Action = OpacityAction.Closing
        Me.TimerOpacity.Enabled = True

        ' Closing is cancelled while the opacity is above one step, so the timer can fade the form
        ' before its own Close call gets through.
        If Me.Opacity > Fade.OpacityStep Then
            e.Cancel = True
        Else
            e.Cancel = False
        End If
    End Sub

    Private Sub TimerOpacity_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerOpacity.Tick
        Select Case Me.Opacity_Action
            Case OpacityAction.Loading
                Dim o As Double = Me.Opacity + Fade.OpacityStep
                ' The step that would reach OpacityMax ends the fade-in at OpacityMax.
                If o >= Fade.OpacityMax Then
                    Me.Opacity = Fade.OpacityMax
                    Me.TimerOpacity.Enabled = False
                Else
                    Me.Opacity = o
                End If


            Case OpacityAction.Closing
                Me.Opacity = Me.Opacity - Fade.OpacityStep
                ' The fade stops at or below one step, so the closing handler, re-entered through
                ' Close, no longer cancels.
                If Me.Opacity <= Fade.OpacityStep Then
                    Me.TimerOpacity.Enabled = False
                    Me.Close()
                End If
        End Select

    End Sub
#End Region

End Class
