' Shows the readings from a readings file in a list view and lets the user delete selected ones.
' The constructor stores the file object and the order flag. Load reads the file into
' _LstObjLetture and then fills the ListView from that list. Deletion removes entries from the
' in-memory list by index, writes the whole remaining list back through SaveAllRecord, and
' rebuilds the view. View rows and list entries must stay aligned by position, because selected
' row indices are used directly as list indices.
Imports JCatch.Letture

Public Class FrmLetture

    Private _ObjLetturaFile As LettureFile
    Private _OrdinamentoDesc As Boolean
    Private _LstObjLetture As List(Of Lettura)

    ''' <summary>
    ''' If LettureFile is Nothing, the exception is caught and shown here and construction still
    ''' completes. _ObjLetturaFile then stays unset, so reading fails in Load and the form closes.
    ''' </summary>
    Public Sub New(ByRef LettureFile As LettureFile, Optional ByVal OrdinamentoDesc As Boolean = False)
        Try
            InitializeComponent()
            If LettureFile Is Nothing Then Throw New Exception("Impossibile aprire il maschera letture. File letture non specificato")
            _ObjLetturaFile = LettureFile
            _OrdinamentoDesc = OrdinamentoDesc
        Catch ex As Exception
            Logger.Error("Errore costrutture form letture.", ex)
            ShowMessageException(ex, Nothing)
        End Try
    End Sub

    Private Sub FrmLetture_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Cursor.Current = Cursors.WaitCursor
            ' The order matters: LoadListaLetture throws if the readings have not been read into
            ' the list first.
            LoadLettureFile()
            LoadListaLetture()
        Catch ex As Exception
            Logger.Error("Errore apertura maschera letture.", ex)
            ShowMessageException(ex, "Errore apertura maschera letture.")
            Me.Close()
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    Private Sub LoadLettureFile()
        ' The same order flag is passed to SaveAllRecord when rows are deleted.
        _LstObjLetture = _ObjLetturaFile.ReadLettureFile(_OrdinamentoDesc)
        If _OrdinamentoDesc Then
            lblOrdinamento.Text = "Ord. letture: ultima in testa"
        Else
            lblOrdinamento.Text = "Ord. letture: prima in testa"
        End If
    End Sub

    Private Sub LoadListaLetture()
        Dim dRow As String()

        Try
            Cursor.Current = Cursors.WaitCursor

            ' Rethrown errors go to the caller, which shows the message (Load also closes the
            ' form).
            If _LstObjLetture Is Nothing Then Throw New Exception("Letture da file non caricate.")
            'Svuota la lista visibile
            ListLetture.Items.Clear()
            For Each sngObjLettura As Lettura In _LstObjLetture
                ' A dot in the quantity text becomes a comma for display, so a value rendered as
                ' "2.5" is shown as "2,5".
                dRow = New String() {sngObjLettura.Codice, sngObjLettura.Quantita.ToString.Replace(".", ",")}
                ListLetture.Items.Add(New ListViewItem(dRow))
            Next
            'Aggiorna info file
            AggiornaInfoFile()
            ' Selecting and focusing the first row lets the user navigate and delete straight from
            ' the keyboard.
            If ListLetture.Items.Count > 0 Then
                ListLetture.Items.Item(0).Selected = True
                ListLetture.Focus()
            End If
        Catch ex As Exception
            Throw ex
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    Private Sub AggiornaInfoFile()
        ' The total comes from the file object's CountRecord, not from the number of rows in the
        ' view.
        lblInfoFile.Text = String.Format("File: {0}{1}Tot. Letture: {2}", ApplicationSettings.Settings.NomeFileOutput, vbNewLine, _ObjLetturaFile.CountRecord)
    End Sub

    Private Sub picIndietro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picIndietro.Click
        Me.Close()
    End Sub

    Private Sub FrmLetture_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            ' Escape closes the form through the same handler as the back image.
            picIndietro_Click(picIndietro, EventArgs.Empty)
        End If
    End Sub

    Private Sub picElimina_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picElimina.Click
        Dim index As Integer
        Dim lettura As Lettura

        Try
            Cursor.Current = Cursors.WaitCursor
            Logger.Info("Richiesta eliminazione record di lettura...")
            If ListLetture.SelectedIndices.Count = 0 Then
                Logger.Info("Nessun record da eliminare.")
                Exit Sub
            End If
            If ListLetture.SelectedIndices.Count = 0 Then
                Logger.Info("Nessun record selezionato per l'eliminazione.")
            Else
                ' The default button is No, so pressing Enter alone does not delete anything.
                If MessageBox.Show("Confermi l'eliminazione definitiva delle letture selezionate?", "Conferma", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then
                    Exit Sub
                End If
                Logger.Info("Eliminazione record di lettura confermata. Eliminazione records in corso...")
                'Elimina da lista in meoria
                Try
                    Dim indici As New List(Of Integer)
                    For Each index In ListLetture.SelectedIndices
                        indici.Add(index)
                    Next
                    ' Indices are removed from highest to lowest so that each removal does not
                    ' shift the entries still to be removed. For example, with rows 1 and 3
                    ' selected, removing 3 and then 1 is correct; removing 1 first would move the
                    ' old item 3 to position 2.
                    indici.Sort()
                    indici.Reverse()
                    For Each index In indici
                        lettura = _LstObjLetture(index)
                        _LstObjLetture.RemoveAt(index)
                        If Not lettura Is Nothing Then
                            Logger.InfoFormat("Eliminato record: Codice={0} Quantita={1}", lettura.Codice, lettura.Quantita.ToString)
                        Else
                            Logger.Info("Eliminato record")
                        End If
                    Next
                Catch ex As Exception
                    Logger.Error("Eliminazione records da lista in memoria.", ex)
                    Throw ex
                End Try
                Logger.Info("Salvataggio eliminazione records su file...")
                'Esegue il salvataggio della lista in memoria su file
                _ObjLetturaFile.SaveAllRecord(_LstObjLetture, _OrdinamentoDesc)
                Logger.Info("Eliminazione records su file effettuata con successo.")
                'Aggiorna la lista visibile
                LoadListaLetture()
            End If
        Catch ex As Exception
            ShowMessageException(ex, Nothing)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Sub

End Class
