Imports System.IO
Imports JCatch.Letture
Imports JCatch.Settings

''' <summary>
''' One test a job of JCatch, in DEMO mode as the licence stand-in leaves it: the last 3 characters
''' of each code are random.
''' </summary>
Public Class JobTests

    ''' <summary>
    ''' Shows the form before filling its fields so that the setup done on showing has already run,
    ''' then raises the confirm click; the form comes back undisposed, so each caller closes it with
    ''' Using or Dispose.
    ''' </summary>
    Private Shared Function Capture(ByVal codice As String, ByVal quantita As String) As FrmCattura
        Dim frm As New FrmCattura()
        frm.Show()
        frm.txCodice.Text = codice
        frm.txQuantita.Text = quantita
        Raise(frm.picConferma, "OnClick", EventArgs.Empty)
        Return frm
    End Function

    <Fact>
    Public Sub CaptureAppendsCsvLine()
        Dim fileLetture As String = NewApplicationFolder()
        Using frm As FrmCattura = Capture("ART-0042", "2.5")
            ' The 8-character code keeps its first five characters, and the quantity is expected
            ' as "2,5" under the machine's own culture, just as it is again under it-IT.
            Assert.Matches("^ART-0[A-Za-z0-9]{3};2,5$", File.ReadAllLines(fileLetture).Single())
            ' The info label counts the lines in the file, so one capture gives a total of 1.
            Assert.EndsWith("Tot. Letture: 1", frm.lblInfoFile.Text)
        End Using
        ' The second capture appends to the same file, so its line is at index 1; reading the file
        ' back under it-IT must turn both comma quantities into 2.5.
        InItalian(Sub()
                      Capture("ART-0043", "2.5").Dispose()
                      Assert.Matches("^ART-0[A-Za-z0-9]{3};2,5$", File.ReadAllLines(fileLetture)(1))
                      Dim csv As New LettureFileCSV(fileLetture, Main.ApplicationSettings.Settings.SettingsCSV)
                      Assert.Equal({2.5D, 2.5D}, csv.ReadLettureFile().Select(Function(lettura) lettura.Quantita))
                  End Sub)
    End Sub

    <Fact>
    Public Sub CaptureAppendsFixedLengthRecord()
        NewApplicationFolder()
        ' The format is saved to the settings file and the manager is rebuilt from disk, so the
        ' form picks up fixed length as it would after a restart.
        Main.ApplicationSettings.Settings.FormatoFileOutput = EnumFormatoFileOutput.LunghezzaFissa
        Main.ApplicationSettings.SaveSettingToFile()
        Main.ApplicationSettings = New SettingsManager(Nothing)
        Capture("ART-0042", "2.5").Dispose()

        Dim record As String = File.ReadAllLines(Main.ApplicationSettings.Settings.NomePathFileOutput).Single()
        ' The code field is 25 wide: 8 characters plus 17 spaces. The quantity field is 13
        ' zero-padded digits with an implied scale of three decimals, so 2.5 gives 2500, which is
        ' written as 0000000002500.
        Assert.Matches("^ART-0[A-Za-z0-9]{3} {17}0000000002500$", record)
        Dim lf As New LettureFileLF(Main.ApplicationSettings.Settings.NomePathFileOutput, Main.ApplicationSettings.Settings.SettingsLF)
        Assert.Equal(2.5D, lf.ParseRecord(record).Quantita)
        InItalian(Sub()
                      ' The fixed-length quantity has no decimal mark, so formatting and parsing
                      ' under it-IT give the same digits and the same 2.5.
                      Dim recordItaliano As String = lf.FormatRecord(New Lettura With {.Codice = "ART-0042", .Quantita = 2.5D})
                      Assert.EndsWith("0000000002500", recordItaliano)
                      Assert.Equal(2.5D, lf.ParseRecord(recordItaliano).Quantita)
                  End Sub)
    End Sub

    <Fact>
    Public Sub ContinuousReadingSavesQuantityOneOnEnter()
        Dim fileLetture As String = NewApplicationFolder()
        Using frm As New FrmCattura()
            frm.Show()
            ' Ticking continuous reading forces the quantity to 1 and locks its box, so each code
            ' is saved as it is read.
            Raise(frm.ckLetturaContinua, "OnClick", EventArgs.Empty)
            Assert.Equal("1", frm.txQuantita.Text)
            Assert.False(frm.txQuantita.Enabled)
            frm.txCodice.Text = "ART-0042"
            ' Enter in the code box saves the reading without the confirm button.
            Raise(frm.txCodice, "OnKeyDown", New KeyEventArgs(Keys.Enter))
            Assert.Matches("^ART-0[A-Za-z0-9]{3};1$", File.ReadAllLines(fileLetture).Single())
            Raise(frm.picIndietro, "OnClick", EventArgs.Empty)
        End Using
        ' A fresh manager reads the settings file, so the ticked box has reached disk by the time
        ' the form closes through the back button.
        Assert.Equal(1, New SettingsManager(Nothing).Settings.LetturaContinua)
    End Sub

    <Fact>
    Public Sub ReadingsListedNewestFirstAndSelectedOneDeleted()
        Dim fileLetture As String = NewApplicationFolder()
        ' These lines are written by hand, so they carry no random suffix until the program
        ' rewrites them.
        Dim righe As String() = {"ART-A-001;1", "ART-B-002;2", "ART-C-003;3"}
        File.WriteAllLines(fileLetture, righe)
        Dim csv As New LettureFileCSV(fileLetture, Main.ApplicationSettings.Settings.SettingsCSV)
        Using frm As New FrmLetture(csv, True)
            frm.Show()
            ' The list shows the file's lines in reverse order.
            Assert.Equal({"ART-C-003", "ART-B-002", "ART-A-001"}, frm.ListLetture.Items.Cast(Of ListViewItem).Select(Function(item) item.Text))
            ' What picElimina does once the deletion is confirmed.
            Dim letture As List(Of Lettura) = csv.ReadLettureFile(True)
            ' The list index is taken into the ReadLettureFile(True) order; since A and B remain,
            ' index 0 there is ART-C-003, the newest line.
            letture.RemoveAt(frm.ListLetture.SelectedIndices(0))
            csv.SaveAllRecord(letture, True)
        End Using

        Dim rimaste As String() = File.ReadAllLines(fileLetture)
        Assert.Equal(2, rimaste.Length)
        ' Rewriting the file puts each kept code through the save path again, so the last three
        ' characters of each are replaced.
        Assert.Matches("^ART-A-[A-Za-z0-9]{3};1$", rimaste(0))
        Assert.Matches("^ART-B-[A-Za-z0-9]{3};2$", rimaste(1))
        ' The backup keeps the file exactly as it was before the rewrite.
        Assert.Equal(righe, File.ReadAllLines(fileLetture & "_bkp"))
    End Sub

    <Fact>
    Public Sub SettingsSavedComeBackAndLockWhileReadingsExist()
        NewApplicationFolder()
        Main.ApplicationSettings.Settings.FormatoFileOutput = EnumFormatoFileOutput.LunghezzaFissa
        Main.ApplicationSettings.Settings.NomeFileOutput = "Dati.txt"
        Main.ApplicationSettings.SaveSettingToFile()
        Main.ApplicationSettings = New SettingsManager(Nothing)

        Using frm As New FrmImpostazioni()
            frm.Show()
            Assert.True(frm.rbLF.Checked)
            Assert.Equal("Dati.txt", frm.txNomeFileOutput.Text)
            ' No readings file exists yet, so the settings can still be edited.
            Assert.True(frm.pnlEdit.Enabled)
        End Using
        ' An empty file is enough to lock editing, so it is the file's existence that matters, not
        ' the readings in it.
        File.WriteAllText(Main.ApplicationSettings.Settings.NomePathFileOutput, "")
        Using frm As New FrmImpostazioni()
            frm.Show()
            Assert.False(frm.pnlEdit.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub DeleteFileKeepsBackup()
        Dim fileLetture As String = NewApplicationFolder()
        File.WriteAllText(fileLetture, "ART-A-001;1")
        Dim csv As New LettureFileCSV(fileLetture, Main.ApplicationSettings.Settings.SettingsCSV)
        csv.DeleteFile()
        Assert.False(File.Exists(fileLetture))
        ' Deleting removes the readings file but leaves its content in the _bkp copy beside it.
        Assert.Equal("ART-A-001;1", File.ReadAllText(fileLetture & "_bkp"))
    End Sub

    <Fact>
    Public Sub DemoRefusesEleventhReading()
        Dim fileLetture As String = NewApplicationFolder()
        Dim csv As New LettureFileCSV(fileLetture, Main.ApplicationSettings.Settings.SettingsCSV)
        For i As Integer = 1 To 10
            csv.SaveRecord(New Lettura With {.Codice = "ART-0042", .Quantita = i})
        Next
        Dim ex As Exception = Assert.Throws(Of Exception)(Sub() csv.SaveRecord(New Lettura With {.Codice = "ART-0042", .Quantita = 1}))
        Assert.Contains("Raggiunto il numero max di letture [10]", ex.Message)
        ' A new file object, as when the screen is opened again, counts the lines already there.
        Dim riaperto As New LettureFileCSV(fileLetture, Main.ApplicationSettings.Settings.SettingsCSV)
        Assert.Throws(Of Exception)(Sub() riaperto.SaveRecord(New Lettura With {.Codice = "ART-0042", .Quantita = 1}))
        ' The refused saves wrote nothing, so the file stays at exactly ten lines.
        Assert.Equal(10, File.ReadAllLines(fileLetture).Length)
    End Sub

    <Fact>
    Public Sub HandEditedSettingsTakeCommaSeparatorAndRefuseZeroCodeLength()
        Dim fileLetture As String = NewApplicationFolder()
        Dim fileSettings As String = Path.Combine(Main.ApplicationPath, "Settings.json")
        ' This edits the raw JSON text, so it depends on the settings file spelling the separator
        ' exactly as "CharSeparatore": ";".
        File.WriteAllText(fileSettings, File.ReadAllText(fileSettings).Replace("""CharSeparatore"": "";""", """CharSeparatore"": "","""))
        Main.ApplicationSettings = New SettingsManager(Nothing)
        Dim csv As New LettureFileCSV(fileLetture, Main.ApplicationSettings.Settings.SettingsCSV)
        ' With the comma as separator, the quantity is written with a point, so 2.5 stays one
        ' field.
        Assert.Matches("^ART-0[A-Za-z0-9]{3},2\.5$", csv.FormatRecord(New Lettura With {.Codice = "ART-0042", .Quantita = 2.5D}))
        InItalian(Sub()
                      Dim record As String = csv.FormatRecord(New Lettura With {.Codice = "ART-0042", .Quantita = 2.5D})
                      Assert.Matches(",2\.5$", record)
                      Assert.Equal(2.5D, csv.ParseRecord(record).Quantita)
                  End Sub)

        ' ThrowsAny accepts a derived exception type, unlike the exact-type check that Refused
        ' makes.
        File.WriteAllText(fileSettings, File.ReadAllText(fileSettings).Replace("""LenCodice"": 25", """LenCodice"": 0"))
        Dim ex As Exception = Assert.ThrowsAny(Of Exception)(Function() New SettingsManager(Nothing))
        Assert.Equal("La lunghezza di esportazione del codice non può essere inferiore ad un carattere.", ex.Message)
    End Sub

End Class
