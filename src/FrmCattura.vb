' Collects readings, each a code plus a quantity, and appends them to an output file whose format
' (fixed-length or CSV) comes from the application settings. Load builds the file object once and
' closes the form if it cannot be built or its format check fails. Each reading lives in a fresh
' Lettura object: SetLetturaCodice fills the code, SetLetturaQuantita the quantity, and
' SalvaLettura validates, writes and starts a new reading. In continuous mode the quantity is
' locked at 1, so Enter in the code box saves straight away.
Imports JCatch.Letture

Public Class FrmCattura
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Output file shared by all saves and by the readings viewer; it is the fixed-length or CSV
    ''' variant, chosen in InitLetturaFile, and stays Nothing if construction throws.
    ''' </summary>
    Private _ObjLetturaFile As LettureFile
    ''' <summary>
    ''' Reading being entered; replaced by InitLettura after every save or cancel, so the Set/Valida
    ''' methods always act on the current one.
    ''' </summary>
    Private _ObjLettura As Lettura

    Private Sub FrmCattura_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Main.Logger.Info("Avvio raccolta dati...")

        ' A failed CheckFormatFile returns False. An exception reaches the Catch, which has no
        ' Return, so the function yields the default False.
        Dim InitOk As Boolean = InitLetturaFile()

        ' Both checks are needed: the object can exist while its format check failed.
        If _ObjLetturaFile IsNot Nothing AndAlso InitOk Then
            Main.Logger.Info(String.Format("Inizio raccolta dati File: [{0}] Tot. Letture: {1}", Main.ApplicationSettings.Settings.NomeFileOutput, _ObjLetturaFile.CountRecord))
        Else
            ' Exit Sub skips the rest of the setup. The Closing handler still logs if the file
            ' object was created.
            Me.Close()
            Exit Sub
        End If

        ' The setting is stored as 1 or 0; any value other than 1 means off.
        If Main.ApplicationSettings.Settings.LetturaContinua = 1 Then
            Me.ckLetturaContinua.Checked = True
        Else
            Me.ckLetturaContinua.Checked = False
        End If

        ' Called explicitly because CheckStateChanged fires only when Checked actually changes. If
        ' the stored value matches the designer default, the quantity box would otherwise stay
        ' unconfigured.
        ImpostaLetturaContinua(Me.ckLetturaContinua.Checked)

        ' Runs after the quantity box is configured, so in continuous mode its "1" survives;
        ' InitLettura clears it only when continuous mode is off.
        InitLettura()

    End Sub

    Private Sub FrmCattura_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        If _ObjLetturaFile IsNot Nothing Then
            Main.Logger.Info(String.Format("Fine raccolta dati File: [{0}] Tot. Letture: {1}", Main.ApplicationSettings.Settings.NomeFileOutput, _ObjLetturaFile.CountRecord))
        End If

    End Sub

    Private Sub FrmCattura_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed

        Main.Logger.Info("Uscita raccolta dati.")

    End Sub

    Private Function InitLetturaFile() As Boolean

        Try

            System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor

            ' An unrecognised format throws below and ends in the Catch, so initialisation reports
            ' the error and returns False.
            If Main.ApplicationSettings.Settings.FormatoFileOutput = EnumFormatoFileOutput.LunghezzaFissa Then
                _ObjLetturaFile = New JCatch.Letture.LettureFileLF(Main.ApplicationSettings.Settings.NomePathFileOutput, Main.ApplicationSettings.Settings.SettingsLF, True)
            ElseIf Main.ApplicationSettings.Settings.FormatoFileOutput = EnumFormatoFileOutput.CSV Then
                _ObjLetturaFile = New JCatch.Letture.LettureFileCSV(Main.ApplicationSettings.Settings.NomePathFileOutput, Main.ApplicationSettings.Settings.SettingsCSV, True, True)
            Else
                Throw New Exception("Formato esportazione non specificato nei settings.")
            End If

            If Not _ObjLetturaFile.CheckFormatFile() Then
                Return False
            End If

            AggiornaInfoFile()
            Return True

        Catch ex As Exception
            Main.Logger.Error("Errore inizializzazione fase raccolta dati.", ex)
            Main.ShowMessageException(ex, "Errore inizializzazione fase raccolta dati.")
        Finally
            ' Restores the cursor on every path, including the early Return False and the
            ' exception path.
            System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
        End Try

    End Function

    Private Sub InitLettura()

        Try

            _ObjLettura = New Lettura()

            txCodice.Text = ""
            If Not Me.ckLetturaContinua.Checked Then
                txQuantita.Text = ""
            End If
            txCodice.Focus()

        Catch ex As Exception
            Main.Logger.Error("Inizializzazione oggetto lettura.", ex)
            Main.ShowMessageException(ex)
        End Try

    End Sub

    Private Sub AggiornaInfoFile()

        Me.lblInfoFile.Text = String.Format("File: {0}{1}Tot. Letture: {2}", JCatch.Main.ApplicationSettings.Settings.NomeFileOutput, vbCrLf, _ObjLetturaFile.CountRecord)

    End Sub

    ''' <summary>
    ''' No return type is declared, so the result is an Object holding the Boolean. The message is
    ''' filled by Lettura.ValidaCodice, and exceptions are shown and mapped to False.
    ''' </summary>
    Private Function ValidaCodice(ByVal Codice As String, Optional ByRef MsgValidazione As String = "")
        Try
            Return _ObjLettura.ValidaCodice(Codice, MsgValidazione)
        Catch ex As Exception
            Main.Logger.Error("ValidaCodice", ex)
            Main.ShowMessageException(ex)
            Return False
        End Try
    End Function

    Private Function ValidaQuantita(ByVal StrQuantita As String, Optional ByRef MsgValidazione As String = "")
        Try
            ' Checks run in order: empty, non-numeric, code equal to quantity, then the reading's
            ' own quantity rule. The first failure sets the message and stops.
            If String.IsNullOrEmpty(StrQuantita) Then
                MsgValidazione = "Specificare la quantità."
                Return False
            End If
            If Not IsNumeric(StrQuantita) Then
                MsgValidazione = "La quantità deve essere numerica."
                Return False
            End If
            ' Asks for confirmation when the quantity text equals the stored code, e.g. code
            ' "12345" and quantity "12345". Button2 (No) is the default, so pressing Enter
            ' declines and the reading is rejected.
            If Not String.IsNullOrEmpty(_ObjLettura.Codice) Then
                'Richiedi di confermare la lettura se il codice e la quantità inseriti sono uguali.
                If _ObjLettura.Codice = StrQuantita Then
                    Main.Logger.InfoFormat("Rilevata lettura con codice e quantità uguali. Codice: {0} Q.tà inserita: {1}", _ObjLettura.Codice, StrQuantita)
                    If MessageBox.Show("Confermi la quanità inserita? Q.tà = " & StrQuantita, "Conferma", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then
                        Main.Logger.InfoFormat("Lettura con codice e quantità uguali ANNULLATA. Codice: {0} Q.tà inserita: {1}", _ObjLettura.Codice, StrQuantita)
                        MsgValidazione = "La quantità non è stata confermata."
                        Return False
                    Else
                        Main.Logger.InfoFormat("Lettura con codice e quantità uguali CONFERMATA. Codice: {0} Q.tà inserita: {1}", _ObjLettura.Codice, StrQuantita)
                    End If
                End If
            End If
            ' Invariant culture makes "." the decimal separator, matching the KeyPress filter:
            ' "2.5" becomes 2.5 regardless of the machine's regional settings.
            If Not _ObjLettura.ValidaQuantita(Convert.ToDecimal(StrQuantita, Globalization.CultureInfo.InvariantCulture), MsgValidazione) Then
                Return False
            End If
            Return True
        Catch ex As Exception
            Main.Logger.Error("ValidaQuantita", ex)
            Main.ShowMessageException(ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' On failure shows the message and returns focus to the code box; on success stores the code
    ''' and moves focus to quantity. An exception leaves the function without a Return, so the
    ''' result is False.
    ''' </summary>
    Private Function SetLetturaCodice(ByVal Codice As String) As Boolean

        Try

            Dim MsgValidazione As String = ""

            If Not ValidaCodice(Codice, MsgValidazione) Then
                Windows.Forms.MessageBox.Show(MsgValidazione, "Validazione", MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                txCodice.Focus()
                Return False
            End If

            _ObjLettura.Codice = Codice

            txQuantita.Focus()

            Return True

        Catch ex As Exception
            Main.Logger.Error("SetLetturaCodice", ex)
            Main.ShowMessageException(ex)
        End Try

    End Function

    ''' <summary>
    ''' Same pattern as SetLetturaCodice, but focus is not moved on failure. An exception also
    ''' yields False.
    ''' </summary>
    Private Function SetLetturaQuantita(ByVal StrQuantita As String) As Boolean

        Try

            'Validazione lettura quantità
            Dim MsgValidazione As String = ""
            If Not ValidaQuantita(StrQuantita, MsgValidazione) Then
                Windows.Forms.MessageBox.Show(MsgValidazione, "Validazione", MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Return False
            End If

            ' The value stored is the same invariant-culture conversion that ValidaQuantita
            ' checked.
            _ObjLettura.Quantita = Convert.ToDecimal(StrQuantita, Globalization.CultureInfo.InvariantCulture)

            Return True

        Catch ex As Exception
            Main.Logger.Error("SetLetturaQuantita", ex)
            Main.ShowMessageException(ex)
        End Try

    End Function

    ''' <summary>
    ''' Final whole-reading check via Valida before writing. A failure is turned into an exception
    ''' so it reaches the shared Catch and is shown; only a valid reading is saved, the counter
    ''' refreshed and a new reading started.
    ''' </summary>
    Private Sub SalvaLettura()

        Try

            System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor

            Dim MsgValidazione As String = ""
            If Not _ObjLettura.Valida(MsgValidazione) Then
                Dim ex As New Exception(MsgValidazione)
                Main.Logger.Error("Validazione lettura salvataggio.", ex)
                ' Logged here because the Catch below only displays the error.
                Throw ex
            End If

            _ObjLetturaFile.SaveRecord(_ObjLettura)

            AggiornaInfoFile()
            InitLettura()
        Catch ex As Exception
            Main.ShowMessageException(ex)
        Finally
            System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Stores the checkbox as 1/0 and writes the settings before closing, so the next Load restores
    ''' the same mode.
    ''' </summary>
    Private Sub picIndietro_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picIndietro.Click

        If Me.ckLetturaContinua.Checked Then
            Main.ApplicationSettings.Settings.LetturaContinua = 1
        Else
            Main.ApplicationSettings.Settings.LetturaContinua = 0
        End If
        Main.ApplicationSettings.SaveSettingToFile(Nothing)

        Me.Close()

    End Sub

    Private Sub picConferma_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picConferma.Click
        ' OrElse stops at the first rejection, so a rejected code is not followed by a second
        ' message about the quantity.
        If Not SetLetturaCodice(Me.txCodice.Text) OrElse Not SetLetturaQuantita(Me.txQuantita.Text) Then Exit Sub

        SalvaLettura()
    End Sub

    Private Sub picCancella_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picCancella.Click
        InitLettura()
    End Sub

    Private Sub txQuantita_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txQuantita.KeyPress

        ' Allows control characters such as Backspace, digits and "."; everything else is dropped.
        ' Several dots can still be typed; ValidaQuantita's numeric check deals with such text.
        If Not Char.IsControl(e.KeyChar) AndAlso Not Char.IsDigit(e.KeyChar) AndAlso e.KeyChar <> "."c Then
            e.Handled = True
        End If

    End Sub

    Private Sub txCodice_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txCodice.KeyDown
        ' In continuous mode one Enter sets the code and saves with the locked quantity "1".
        ' Otherwise Enter only sets the code and moves focus to the quantity.
        If e.KeyCode = Keys.Enter And Me.ckLetturaContinua.Checked Then
            If SetLetturaCodice(Me.txCodice.Text) AndAlso SetLetturaQuantita(Me.txQuantita.Text) Then
                SalvaLettura()
            End If
            Exit Sub
        End If
        If e.KeyCode = Keys.Enter Then
            SetLetturaCodice(Me.txCodice.Text)
        End If
    End Sub

    Private Sub txQuantita_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txQuantita.KeyDown
        If e.KeyCode = Keys.Enter Then
            If SetLetturaQuantita(Me.txQuantita.Text) Then
                ' The code is stored only after it passes validation, so Enter in the quantity box
                ' before a valid code keeps the quantity but saves nothing.
                If Not String.IsNullOrEmpty(_ObjLettura.Codice) Then
                    SalvaLettura()
                End If
            End If
        End If
    End Sub

    Private Sub txCodice_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txCodice.LostFocus
        txCodice.BackColor = System.Drawing.SystemColors.Window
    End Sub

    Private Sub txQuantita_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txQuantita.LostFocus
        txQuantita.BackColor = System.Drawing.SystemColors.Window
    End Sub

    Private Sub txCodice_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txCodice.GotFocus
        ' Yellow marks the active box until LostFocus restores the window colour. SelectAll makes
        ' the next scan or typing replace the old text.
        txCodice.BackColor = Color.Yellow
        txCodice.SelectAll()
    End Sub

    Private Sub txQuantita_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txQuantita.GotFocus
        txQuantita.BackColor = Color.Yellow
        txQuantita.SelectAll()
    End Sub

    Private Sub FrmCattura_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        If e.KeyCode = Keys.Escape Then
            ' Escape goes through the back button's handler, so the continuous-mode setting is
            ' saved on this exit too.
            picIndietro_Click(Me.picIndietro, EventArgs.Empty)
        End If

    End Sub

    Private Sub picVisualLetture_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picVisualLetture.Click
        ' The viewer gets the same file object, so the record count is re-read after the dialog
        ' closes.
        Dim FrmL As New FrmLetture(_ObjLetturaFile, True)
        FrmL.ShowDialog()
        FrmL.Dispose()
        AggiornaInfoFile()
        txCodice.Focus()
    End Sub

    Private Sub ckLetturaContinua_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckLetturaContinua.CheckStateChanged
        ' Focus returns to the code box because the quantity box may have just been disabled.
        ImpostaLetturaContinua(Me.ckLetturaContinua.Checked)
        txCodice.Focus()
    End Sub

    ''' <summary>
    ''' On enables the quantity at a fixed, disabled "1"; off re-enables it empty for manual entry.
    ''' </summary>
    Private Sub ImpostaLetturaContinua(ByVal val As Boolean)
        If val Then
            'Attiva lettura continua
            txQuantita.Enabled = False
            txQuantita.Text = "1"
        Else
            'Disattiva lettura continua
            txQuantita.Enabled = True
            txQuantita.Text = ""
        End If
    End Sub

End Class
