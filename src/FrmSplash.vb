''' <summary>
''' FORM - CLASSE SPLASH
''' </summary>
Public Class FrmSplash

    ''' <summary>
    ''' Timer di chiusura
    ''' </summary>
    Private WithEvents timerClose As System.Windows.Forms.Timer

    ''' <summary>
    ''' Set by Chiudi while the timer is still running, so the splash stays up for its full interval
    ''' and closes on the tick.
    ''' </summary>
    Private flgchiudi As Boolean = False

    ''' <summary>
    ''' Apre la videate in modalita' Splash
    ''' </summary>
    Public Sub ApriSplash()
        timerClose = New System.Windows.Forms.Timer
        ' Minimum time on screen: 5000 ms, i.e. five seconds.
        timerClose.Interval = 5000
        timerClose.Enabled = True

        Me.Show()
    End Sub

    ''' <summary>
    ''' Apre la videata in modalita' modale senza la scritta "Caricamento in corso".
    ''' </summary>
    Public Sub ApriAbout()
        timerClose = New System.Windows.Forms.Timer
        timerClose.Interval = 5000
        timerClose.Enabled = True

        Me.lblCaricamento.Visible = False
        Me.ShowDialog()
    End Sub

    ''' <summary>
    ''' Invocata per chiudere la videata
    ''' </summary>
    Public Sub Chiudi()

        ' Close at once only if no timer was started or it has already ticked.
        If timerClose Is Nothing OrElse (Not timerClose.Enabled) Then
            Me.Close()
        Else
            flgchiudi = True
        End If

    End Sub


    Private Sub FrmSplash_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Click
        'Chiude il form
        Me.Close()
    End Sub

    Private Sub FrmSplash_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim vers As Version = System.Reflection.Assembly.GetExecutingAssembly.GetName.Version

        Dim ver As String = String.Format("ver. {0}.{1}.{2} ", vers.Major, vers.Minor, vers.Build)

        Me.lblPoweredBy.Text = ver & vbCrLf & _
        "powered by PelveVo S.r.l." & vbCrLf & _
        "www.pelvevo.it - info@pelvevo.it"
    End Sub


    Private Sub timerClose_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timerClose.Tick
        ' One-shot: the timer is disabled on its first tick, so it can close the form at most
        ' once.
        timerClose.Enabled = False

        If flgchiudi Then Me.Close()

    End Sub

End Class
