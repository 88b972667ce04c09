Imports System.IO
Imports JCatch.Letture
Imports JCatch.Settings

''' <summary>
''' The rules, branches and error paths that the jobs rest on.
''' </summary>
Public Class RuleTests

    Private Shared Function Refused(ByVal action As Action) As String
        ' Assert.Throws matches the exact type, so this also checks that the code throws a plain
        ' Exception and not a subclass.
        Return Assert.Throws(Of Exception)(action).Message
    End Function

    <Fact>
    Public Sub LetturaRefusesBlankCodeAndZeroQuantity()
        Dim lettura As New Lettura
        ' The setters validate on assignment, and a blank or all-space code fails alike.
        Assert.Equal("Codice non valido.", Refused(Sub() lettura.Codice = ""))
        Assert.Equal("Codice non valido.", Refused(Sub() lettura.Codice = "   "))
        Assert.Equal("La quantità deve essere diversa da zero.", Refused(Sub() lettura.Quantita = 0))

        ' Every assignment above was refused, so the fields still hold their defaults: an empty
        ' code and a zero quantity.
        Dim msg As String = ""
        Assert.False(lettura.Valida(msg))
        ' Valida reports every problem, code before quantity, joined by vbNewLine.
        Assert.Equal("Codice non valido." & vbNewLine & "La quantità deve essere diversa da zero.", msg)
    End Sub

    <Fact>
    Public Sub CsvRefusesMalformedRecordsAndSeparatorInCode()
        Dim csv As New LettureFileCSV(NewApplicationFolder(), Main.ApplicationSettings.Settings.SettingsCSV)
        ' An empty line, a line without the separator, and a non-numeric quantity each fail with
        ' their own message.
        Assert.Contains("non è valorizzato", Refused(Sub() csv.ParseRecord("")))
        Assert.Contains("non contiene il carattere separatore", Refused(Sub() csv.ParseRecord("ART-0042 2,5")))
        Assert.Contains("non è un valore numerico", Refused(Sub() csv.ParseRecord("ART-0042;due")))
        ' The separator inside a code is refused when formatting, since it would split the line
        ' into the wrong fields.
        Assert.Contains("contiene il carattere utilizato come separatore", Refused(Sub() csv.FormatRecord(New Lettura With {.Codice = "AR;T-0042", .Quantita = 1})))
    End Sub

    <Fact>
    Public Sub SaveRefusesFileWhoseFirstLineDoesNotParse()
        Dim fileLetture As String = NewApplicationFolder()
        File.WriteAllText(fileLetture, "riga non valida")
        Dim csv As New LettureFileCSV(fileLetture, Main.ApplicationSettings.Settings.SettingsCSV)
        ' Saving first parses the existing first line and stops when that fails, so the bad file
        ' is left as it was.
        Assert.Contains("Controllo formato file letture esistente", Refused(Sub() csv.SaveRecord(New Lettura With {.Codice = "ART-0042", .Quantita = 1})))
        Assert.Equal("riga non valida", File.ReadAllText(fileLetture))
    End Sub

    <Fact>
    Public Sub FixedLengthRefusesLongCodeWrongLengthAndFractionWithoutDecimals()
        Dim fileLetture As String = NewApplicationFolder()
        Dim settingsLF As SettingsFileLF = Main.ApplicationSettings.Settings.SettingsLF
        Dim lf As New LettureFileLF(fileLetture, settingsLF)
        ' 26 characters do not fit the 25-character code field.
        Assert.Contains("I caratteri di esportazione del codice sono inferiori", Refused(Sub() lf.FormatRecord(New Lettura With {.Codice = New String("A"c, 26), .Quantita = 1})))
        ' A record must be exactly 25 + 13 = 38 characters, so 37 is too short and 39 is too long.
        Assert.Contains("inferiore alla configurazione", Refused(Sub() lf.ParseRecord(New String("0"c, 37))))
        Assert.Contains("maggiore alla configurazione", Refused(Sub() lf.ParseRecord(New String("0"c, 39))))
        ' Thirteen digits less three decimals leave ten integer digits, so 12345678901 (eleven
        ' digits) fails, and 1.2345 fails for its four decimals.
        Assert.Contains("della quatita sono inferiori", Refused(Sub() lf.FormatRecord(New Lettura With {.Codice = "ART-0042", .Quantita = 12345678901D})))
        Assert.Contains("della quatita sono inferiori", Refused(Sub() lf.FormatRecord(New Lettura With {.Codice = "ART-0042", .Quantita = 1.2345D})))

        ' The new file object is built after the change, so it sees zero decimals and refuses the
        ' fraction in 2.5.
        settingsLF.LenQuantitaDecimale = 0
        Dim senzaDecimali As New LettureFileLF(fileLetture, settingsLF)
        Assert.Contains("non prevedono decimali", Refused(Sub() senzaDecimali.FormatRecord(New Lettura With {.Codice = "ART-0042", .Quantita = 2.5D})))
    End Sub

    <Fact>
    Public Sub SettingsRefuseNullContentAndMissingFile()
        NewApplicationFolder()
        Dim fileNull As String = Path.Combine(Main.ApplicationPath, "Null.json")
        ' The literal JSON "null" is read as no settings object at all, which is refused, as is a
        ' path that does not exist.
        File.WriteAllText(fileNull, "null")
        Assert.Equal("Il contenuto del file json dei settings non è valido.", Refused(Sub() Main.ApplicationSettings = New SettingsManager(fileNull)))
        Assert.Equal("Il file json dei settings non esiste.", Refused(Sub() Main.ApplicationSettings = New SettingsManager(Path.Combine(Main.ApplicationPath, "Manca.json"))))
    End Sub

End Class
