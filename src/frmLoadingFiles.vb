Public Class frmLoadingFiles

    Private Const CS_DROPSHADOW As Integer = &H20000

    Protected Overrides ReadOnly Property CreateParams() As System.Windows.Forms.CreateParams
        Get
            Dim cp As CreateParams = MyBase.CreateParams
            ' Adds the window-class drop shadow to this borderless form.
            cp.ClassStyle = cp.ClassStyle Or CS_DROPSHADOW
            Return cp
        End Get
    End Property

    Private _file As String = ""
    Public Property LoadingFile As String
        Get
            Return _file
        End Get
        Set(ByVal value As String)
            _file = value
            lblLoadingFile.Text = String.Format("{0}: {1}", Lang.commLoading, System.IO.Path.GetFileName(_file))
        End Set
    End Property

    Public Sub New(ByVal owner As Form)


        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Text = App.Name
        p.Text = Me.Text
        Me.Icon = My.Resources.logo

        AddHandler Me.Load, Sub(sender As Object, e As EventArgs)
                                ' A LoadingFile set before the form is shown stays on the label.
                                If _file = "" Then lblLoadingFile.Text = Lang.commLoading
                                ' Centre over the owner, e.g. Left 100, Width 800, our Width 386
                                ' gives X = 100 + 207 = 307.
                                Me.Location = New Point(CInt(owner.Left + (owner.Width - Me.Width) / 2), CInt(owner.Top + (owner.Height - Me.Height) / 2))
                            End Sub
    End Sub

End Class
