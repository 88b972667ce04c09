' Main menu form: it shows the assembly version on load, opens the capture and settings forms as
' modal dialogs, shows the about screen through the splash form, and asks for confirmation before
' closing. The Escape, 1 and 2 keys call the matching click handlers directly.
Imports System.Windows.Forms

Public Class FrmMain

    Private Sub FrmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim version As System.Version = System.Reflection.Assembly.GetExecutingAssembly.GetName.Version
        lblVersion.Text = String.Format("ver. {0}.{1}.{2} ", version.Major, version.Minor, version.Build)

    End Sub

    Private Sub picExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picExit.Click
        ' The default button is No (Button2), so pressing Enter leaves the application open.
        If MessageBox.Show("Uscire dall'applicazione?", "Conferma Uscita", MessageBoxButtons.YesNo, _
            MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

            Me.Close()
        End If
    End Sub

    Private Sub picCatturaDati_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picCatturaDati.Click
        Dim frmCattura As FrmCattura = New FrmCattura
        ' ShowDialog blocks until the form closes, and a modal form is not disposed on close, so
        ' it is disposed here.
        frmCattura.ShowDialog()
        frmCattura.Dispose()

    End Sub

    Private Sub picImpostazioni_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picImpostazioni.Click
        Dim frmImpo As FrmImpostazioni = New FrmImpostazioni()
        frmImpo.ShowDialog()
        frmImpo.Dispose()

    End Sub

    Private Sub picLogo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picLogo.Click
        Dim frmSplash As New FrmSplash()
        frmSplash.WindowState = FormWindowState.Maximized
        frmSplash.TopMost = True
        frmSplash.ApriAbout()
        frmSplash.Dispose()

    End Sub

    Private Sub FrmMain_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            picExit_Click(picExit, System.EventArgs.Empty)
        ElseIf e.KeyCode = Keys.D1 Then
            picCatturaDati_Click(picCatturaDati, System.EventArgs.Empty)
        ElseIf e.KeyCode = Keys.D2 Then
            picImpostazioni_Click(picImpostazioni, System.EventArgs.Empty)
        End If

    End Sub


End Class
