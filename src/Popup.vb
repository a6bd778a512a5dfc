''' <summary>
''' A popup panel with a label and a button that hides itself once a timer fires, so each
''' Show(timeout) call gives a display of limited length. Clicks on the inner button are re-raised
''' as ButtonClicked, with the popup as sender.
''' </summary>
Public Class Popup

    Sub New()
        timer = New Timer()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
    End Sub

    <ComponentModel.DefaultValue("")>
    Public Property LabelText As String
        Get
            Return Label.Text
        End Get
        Set(value As String)
            Label.Text = value
        End Set
    End Property

    <ComponentModel.DefaultValue("")>
    Public Property ButtonText As String
        Get
            Return Button.Text
        End Get
        Set(value As String)
            Button.Text = value
        End Set
    End Property

    Public Event ButtonClicked(ByVal sender As Object, ByVal e As EventArgs)

    Private Sub Button_Click(sender As Object, e As EventArgs) Handles Button.Click
        RaiseEvent ButtonClicked(Me, e)
    End Sub

    Private Sub timer_Tick(sender As Object, e As EventArgs) Handles timer.Tick
        Me.Hide()
        timer.Stop()
    End Sub


    ''' <summary>
    ''' The timer is stopped before the interval is set, so a second call while the popup is visible
    ''' restarts the countdown with the new timeout. The timeout is in milliseconds, so Show(3000)
    ''' hides the popup after three seconds.
    ''' </summary>
    Public Overloads Sub Show(timeout As Integer)
        MyBase.Show()
        timer.Stop()
        timer.Interval = timeout
        timer.Start()
    End Sub
End Class
