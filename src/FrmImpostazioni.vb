' Windows Forms dialog for choosing the output format (CSV or fixed length) and the output file
' name, kept in the shared JCatch.Main.ApplicationSettings. On load it fills the controls from
' those settings and unlocks editing only when no file exists at NomePathFileOutput. Confirming
' builds a fresh Settings from the controls, checks it, and copies its two values into the shared
' instance before saving to file. The delete action picks a reader by the saved format, asks twice
' before deleting the readings file, then checks again whether editing can be unlocked.
Imports System.ComponentModel

Imports JCatch.Settings

Imports JCatch.Letture


Public Class FrmImpostazioni


    Private Sub FrmImpostazioni_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Cursor.Current = Cursors.WaitCursor

            ' The form depends on the shared settings already existing; if they are missing, the
            ' Catch block logs the error, shows it and closes the form.
            If JCatch.Main.ApplicationSettings Is Nothing Then
                Throw New Exception("Impostazioni non inizializzate dall'applicazione.")
            End If

            Me.EnablePanelEdit()

            Me.LoadInfoImpostazioni(JCatch.Main.ApplicationSettings.Settings)

        Catch ex As Exception
            JCatch.Main.Logger.Error("Load Form Impostazioni.", ex)
            JCatch.Main.ShowMessageException(ex, Nothing)
            Me.Close()
        Finally
            ' Finally puts the cursor back even when loading fails and the form has been closed.
            Cursor.Current = Cursors.Default
        End Try
    End Sub


    Private Sub EnablePanelEdit()
        ' Editing stays locked while a file exists at NomePathFileOutput; deleting it through
        ' picEliminaFile is the way this form unlocks it again.
        Me.pnlEdit.Enabled = Not IO.File.Exists(JCatch.Main.ApplicationSettings.Settings.NomePathFileOutput)
    End Sub

    Private Sub LoadInfoImpostazioni(ByVal Settings As JCatch.Settings.Settings)
        Try
            ' If the stored format is neither CSV nor LunghezzaFissa, neither radio button is
            ' checked, and a later save will store CSV.
            If Settings.FormatoFileOutput = EnumFormatoFileOutput.CSV Then
                Me.rbCSV.Checked = True
            ElseIf Settings.FormatoFileOutput = EnumFormatoFileOutput.LunghezzaFissa Then
                Me.rbLF.Checked = True
            End If

            Me.txNomeFileOutput.Text = Settings.NomeFileOutput

        Catch ex As Exception
            JCatch.Main.Logger.Error("Errore caricamento info impostazioni.", ex)
            JCatch.Main.ShowMessageException(ex, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' Returns a new Settings holding only format and file name; on a validation error it logs,
    ''' shows the message and returns Nothing, which picConferma_Click takes as the signal not to
    ''' save.
    ''' </summary>
    Private Function SetInfoImpostazioni() As JCatch.Settings.Settings
        Try
            Dim Settings As JCatch.Settings.Settings = New JCatch.Settings.Settings()

            If Me.rbCSV.Checked Then
                Settings.FormatoFileOutput = JCatch.Letture.EnumFormatoFileOutput.CSV
            ElseIf Me.rbLF.Checked Then
                Settings.FormatoFileOutput = JCatch.Letture.EnumFormatoFileOutput.LunghezzaFissa
            Else
                ' With no radio button checked, CSV is used as the default.
                Settings.FormatoFileOutput = JCatch.Letture.EnumFormatoFileOutput.CSV
            End If


            ' Only Nothing or an empty string is rejected; a name made of spaces passes.
            If String.IsNullOrEmpty(Me.txNomeFileOutput.Text) Then
                Throw New Exception("Il nome file deve essere impostato.")
            End If

            Settings.NomeFileOutput = Me.txNomeFileOutput.Text

            Return Settings

        Catch ex As Exception
            JCatch.Main.Logger.Error("Errore set info impostazioni.", ex)
            JCatch.Main.ShowMessageException(ex, Nothing)
            Return Nothing
        End Try
    End Function

    Private Sub SaveInfoImpostazioni(ByVal Settings As JCatch.Settings.Settings)
        Try
            JCatch.Main.Logger.Info("Salvataggio impostazioni in corso...")

            ' Only these two values are copied into the shared instance, so every other member of
            ' the shared settings keeps its current value.
            JCatch.Main.ApplicationSettings.Settings.FormatoFileOutput = Settings.FormatoFileOutput
            JCatch.Main.ApplicationSettings.Settings.NomeFileOutput = Settings.NomeFileOutput

            JCatch.Main.ApplicationSettings.SaveSettingToFile(Nothing)

            JCatch.Main.Logger.Info("Salvataggio impostazioni effettuato.")
            MessageBox.Show("Salvataggio impostazioni effettuato.", "Info", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

        Catch ex As Exception
            JCatch.Main.ShowMessageException(ex, Nothing)
        End Try
    End Sub


    Private Sub picConferma_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picConferma.Click
        Try
            Dim Settings As JCatch.Settings.Settings = Nothing

            Settings = Me.SetInfoImpostazioni()

            ' A Nothing result means SetInfoImpostazioni has already reported its own error, so
            ' saving stops here.
            If Settings Is Nothing Then
                Throw New Exception("Errore generico nel settaggio impostazioni. Impossibile procedere con il salvataggio.")
            End If

            Me.SaveInfoImpostazioni(Settings)

        Catch ex As Exception
            JCatch.Main.ShowMessageException(ex, Nothing)
        End Try
    End Sub

    Private Sub picIndietro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picIndietro.Click
        Me.Close()
    End Sub

    Private Sub picEliminaFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picEliminaFile.Click
        Try
            Cursor.Current = Cursors.WaitCursor

            Dim LetturaFile As JCatch.Letture.LettureFile


            ' The reader is chosen from the saved settings rather than the radio buttons, so the
            ' file targeted is the one for the format last saved. Any other format value raises an
            ' error before the user is asked anything.
            If JCatch.Main.ApplicationSettings.Settings.FormatoFileOutput = EnumFormatoFileOutput.LunghezzaFissa Then
                LetturaFile = New JCatch.Letture.LettureFileLF(JCatch.Main.ApplicationSettings.Settings.NomePathFileOutput, JCatch.Main.ApplicationSettings.Settings.SettingsLF, False)
            ElseIf JCatch.Main.ApplicationSettings.Settings.FormatoFileOutput = EnumFormatoFileOutput.CSV Then
                LetturaFile = New JCatch.Letture.LettureFileCSV(JCatch.Main.ApplicationSettings.Settings.NomePathFileOutput, JCatch.Main.ApplicationSettings.Settings.SettingsCSV, False, True)
            Else
                Throw New Exception("Formato esportazione non specificato nei settings.")
            End If

            JCatch.Main.Logger.InfoFormat("Richiesta di eliminazione definitiva del file delle letture: {0}", JCatch.Main.ApplicationSettings.Settings.NomePathFileOutput)
            ' Button2 (No) is the default, so pressing Enter does not confirm the deletion.
            Dim dr As DialogResult = MessageBox.Show("Confermi di eliminare in modo definitivo tutte le letture salvate?", "Conferma", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)

            If dr = DialogResult.Yes Then
                JCatch.Main.Logger.InfoFormat("Richiesta di eliminazione definitiva del file delle letture. CONFERMA NR. 1 - ACCETTATA: {0}", JCatch.Main.ApplicationSettings.Settings.NomePathFileOutput)

                ' The second question is phrased the other way round, asking whether to cancel,
                ' and Yes is its default. The file is deleted only when the user answers No.
                Dim drConfermaYes As DialogResult = MessageBox.Show("Richiesta di eliminazione definitiva delle letture salvate. Vuoi annullare il processo di eliminazione?", "Conferma", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)

                If drConfermaYes = DialogResult.No Then
                    JCatch.Main.Logger.InfoFormat("Richiesta di eliminazione definitiva del file delle letture. CONFERMA NR. 2 - ACCETTATA: {0}", JCatch.Main.ApplicationSettings.Settings.NomePathFileOutput)
                    LetturaFile.DeleteFile()

                    ' After deleting, file existence is checked again so the edit panel can be
                    ' unlocked.
                    Me.EnablePanelEdit()
                Else
                    JCatch.Main.Logger.InfoFormat("Richiesta di eliminazione definitiva del file delle letture. CONFERMA NR. 2 - ANNULLATA: {0}", JCatch.Main.ApplicationSettings.Settings.NomePathFileOutput)
                End If

            Else
                JCatch.Main.Logger.InfoFormat("Richiesta di eliminazione definitiva del file delle letture. CONFERMA NR. 1 - ANNULLATA: {0}", JCatch.Main.ApplicationSettings.Settings.NomePathFileOutput)
            End If

        Catch ex As Exception
            JCatch.Main.ShowMessageException(ex, "Errore eliminazione file letture.")
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    Private Sub FrmImpostazioni_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

    End Sub

    Private Sub FrmImpostazioni_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If (e.KeyCode = Keys.Escape) Then
            ' Escape follows the same path as the back button, which closes the form.
            Me.picIndietro_Click(Me.picIndietro, System.EventArgs.Empty)
        End If
    End Sub
End Class
