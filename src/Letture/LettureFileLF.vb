' Converts readings (Lettura objects) to and from fixed-width text records made of a padded code
' field followed by an integer and a decimal quantity field. All widths and padding characters
' come from a SettingsFileLF. The constructor checks those settings and copies them into the
' instance. FormatRecord and ParseRecord override LettureFile members and use the same three
' widths, so a record parses back only under the widths that wrote it. The constructor and both
' record methods log errors through Main.Logger and then rethrow them.
Namespace Letture

    Friend Class LettureFileLF
        Inherits LettureFile

#Region "Dichiarazioni"

        ''' <summary>
        ''' The sum of the three length fields is the exact record length that ParseRecord accepts.
        ''' </summary>
        Private _LenCodice As Integer
        Private _PadCharCodice As Char
        Private _PadDirezioneCodice As EnumPadDirezione
        Private _LenQuantitaIntera As Integer
        Private _LenQuantitaDecimale As Integer
        Private _PadCharQuantita As Char

#End Region

#Region "Properties"

        ''' <summary>
        ''' These setters store values without checks, so a value set after construction skips the
        ''' positive-length checks made in the constructor.
        ''' </summary>
        Friend Property LenCodice As Integer
            Get
                Return Me._LenCodice
            End Get
            Set(value As Integer)
                Me._LenCodice = value
            End Set
        End Property

        Friend Property PadCharCodice As Char
            Get
                Return Me._PadCharCodice
            End Get
            Set(value As Char)
                Me._PadCharCodice = value
            End Set
        End Property

        Friend Property PadDirezioneCodice As EnumPadDirezione
            Get
                Return Me._PadDirezioneCodice
            End Get
            Set(value As EnumPadDirezione)
                Me._PadDirezioneCodice = value
            End Set
        End Property

        Friend Property LenQuantitaIntera As Integer
            Get
                Return Me._LenQuantitaIntera
            End Get
            Set(value As Integer)
                Me._LenQuantitaIntera = value
            End Set
        End Property

        Friend Property LenQuantitaDecimale As Integer
            Get
                Return Me._LenQuantitaDecimale
            End Get
            Set(value As Integer)
                Me._LenQuantitaDecimale = value
            End Set
        End Property

        Friend Property PadCharQuantita As Char
            Get
                Return Me._PadCharQuantita
            End Get
            Set(value As Char)
                Me._PadCharQuantita = value
            End Set
        End Property


#End Region

#Region "Costruttori"

        ''' <summary>
        ''' The base constructor runs first with the path and record-count flag, so SettingsLF is
        ''' checked only after it has run.
        ''' </summary>
        Public Sub New(ByVal NomePathFile As String, ByVal SettingsLF As JCatch.Settings.SettingsFileLF, Optional ByVal FlgReadCountRecord As Boolean = False)
            MyBase.New(NomePathFile, FlgReadCountRecord)

            Try
                ' inizializzazione dati dalle impostazioni 
                If (SettingsLF Is Nothing) Then Throw New System.Exception("I settings LF non sono stati impostati.")
                ' controllo parametri minimali
                If (SettingsLF.LenCodice <= 0) Then Throw New System.Exception("La lunghezza di esportazione del codice non può essere di zero caratteri.")
                ' LenQuantitaDecimale is not checked; zero is allowed and produces records with no
                ' decimal field.
                If (SettingsLF.LenQuantitaIntera <= 0) Then Throw New System.Exception("La lunghezza di esportazione della quantita (intera) non può essere inferiore ad un carattere.")
                ' assegna la configurazione all'istanza per il successivo utilizzo
                Me._LenCodice = SettingsLF.LenCodice
                ' The values are Integer, Char and enum, so they are copied and later edits to
                ' SettingsLF do not change this instance.
                Me._PadCharCodice = SettingsLF.PadCharCodice
                Me._PadDirezioneCodice = SettingsLF.PadDirezioneCodice
                Me._LenQuantitaIntera = SettingsLF.LenQuantitaIntera
                Me._LenQuantitaDecimale = SettingsLF.LenQuantitaDecimale
                Me._PadCharQuantita = SettingsLF.PadCharQuantita

            Catch ex As System.Exception
                ' gestione eccezione
                Main.Logger.Error("Errore inizializzazione LettureFileLF.", ex)
                Throw ex

            End Try

        End Sub


#End Region

#Region "Metodi"

        ''' <summary>
        ''' With the default settings (25, space, Destra; 10, 3, '0'), code ABC and quantity 12.5
        ''' give ABC plus 22 spaces, then 0000000012 and 500, which is 38 characters. In demo mode
        ''' the caller's Lettura.Codice is overwritten first, and the length check then applies to
        ''' the demo value.
        ''' </summary>
        Friend Overrides Function FormatRecord(ByVal Lettura As Lettura) As String

            Try
                ' dichiarazioni
                Dim Codice As String = Nothing
                Dim Quantita As String = Nothing
                Dim QuantitaInt As String = Nothing
                Dim QuantitaDec As String = Nothing

                Dim FormattedRecord As String = Nothing

                ' se l'app è in modalita demo formatta il codice nel formato 'DEMO00000000000'
                If (Main.ApplicationDemoMode) Then Lettura.Codice = FormatRecordDemo(Lettura.Codice)
                ' controlli pre-formattazione codice
                If (Lettura.Codice.Length > Me.LenCodice) Then Throw New System.Exception(String.Format("Errore formattazione record. I caratteri di esportazione del codice sono inferiori al valore del codice acquisito. [Codice: {0} Lung.: {1} Lung.Esport.: {2}]", Lettura.Codice, Lettura.Codice.Length, Me.LenCodice))
                ' formatta il codice
                If (Me.PadDirezioneCodice = EnumPadDirezione.Sinistra) Then
                    ' PadLeft and PadRight never shorten a string, which is why the length check
                    ' above must come first.
                    Codice = Lettura.Codice.PadLeft(Me.LenCodice, Me.PadCharCodice)
                ElseIf (Me.PadDirezioneCodice = EnumPadDirezione.Destra) Then
                    Codice = Lettura.Codice.PadRight(Me.LenCodice, Me.PadCharCodice)
                End If
                ' controlli pre-formattazione quantita
                If (Decimal.Truncate(Lettura.Quantita) <> Lettura.Quantita AndAlso Me.LenQuantitaDecimale = 0) Then Throw New System.Exception("Errore formattazione record. Le impostazioni di esportazione della quatita non prevedono decimali.")
                'formatta la quantita
                If (Decimal.Truncate(Lettura.Quantita) <> Lettura.Quantita) Then
                    ' Truncate drops the fraction toward zero, so 12.5 gives 12 and -12.5 gives
                    ' -12.
                    QuantitaInt = Decimal.Truncate(Lettura.Quantita).ToString
                    ' The invariant culture makes the separator a dot, and the text after it is
                    ' kept: 12.5 - 12 = 0.5 gives 5, and 12.50 keeps its scale and gives 50.
                    QuantitaDec = (Lettura.Quantita - Decimal.Truncate(Lettura.Quantita)).ToString(Globalization.CultureInfo.InvariantCulture).Split("."c)(1)
                Else
                    QuantitaInt = Decimal.Truncate(Lettura.Quantita).ToString
                    ' For a whole quantity, padding turns this 0 into 000 at width 3, or into
                    ' nothing at width 0 because the Substring takes zero characters.
                    QuantitaDec = "0"
                End If
                ' controllo posteriore alla formattazione
                ' Each part must fit its own field; trailing zeros of the decimals may be cut below.
                If (QuantitaInt.Length > Me.LenQuantitaIntera OrElse QuantitaDec.TrimEnd("0"c).Length > Me.LenQuantitaDecimale) Then Throw New System.Exception(String.Format("Errore formattazione record. I caratteri di esportazione della quatita sono inferiori al valore acquisito. [Q.tà: {0} Lung.: {1} Lung.Esport.: {2}]", Lettura.Quantita.ToString, QuantitaInt.Length + QuantitaDec.Length, Me.LenQuantitaIntera))
                ' formatta la quantita
                Quantita = QuantitaInt.PadLeft(Me.LenQuantitaIntera, Me.PadCharQuantita) & QuantitaDec.PadRight(Me.LenQuantitaDecimale, Me.PadCharQuantita).Substring(0, Me.LenQuantitaDecimale)
                ' formattazione del record
                FormattedRecord = String.Format("{0}{1}", Codice, Quantita)
                ' restituisce il record formattato
                Return FormattedRecord

            Catch ex As Exception
                ' log eccezzione
                Main.Logger.Error("", ex)
                Throw ex

            End Try

        End Function

        ''' <summary>
        ''' Reverses FormatRecord by cutting at fixed offsets. With widths 25, 10 and 3, characters
        ''' 0-24 are the code, 25-34 the integer part and 35-37 the decimals.
        ''' </summary>
        Friend Overrides Function ParseRecord(ByVal RecordFormatted As String) As Lettura

            Try
                ' dichiarazioni
                Dim RecordCodice As String
                Dim RecordQuantitaIntera As String
                Dim RecordQuantitaDecimale As String
                Dim Lettura As Lettura

                ' controlli pre-parsing
                If (String.IsNullOrEmpty(RecordFormatted)) Then Throw New System.Exception("Il record da parserizzare non è valorizzato.")
                ' A record shorter or longer than the summed widths is rejected, so the caller
                ' must remove any line terminators or extra spaces first.
                If (RecordFormatted.Length < Me.LenCodice + Me.LenQuantitaIntera + Me.LenQuantitaDecimale) Then Throw New System.Exception("Il record da parserizzare non è conforme. Il numeri dei caratteri è inferiore alla configurazione del formato.")
                If (RecordFormatted.Length > Me.LenCodice + Me.LenQuantitaIntera + Me.LenQuantitaDecimale) Then Throw New System.Exception("Il record da parserizzare non è conforme. Il numeri dei caratteri è maggiore alla configurazione del formato.")
                ' parserizza il record
                RecordCodice = RecordFormatted.Substring(0, Me.LenCodice)
                RecordQuantitaIntera = RecordFormatted.Substring(Me.LenCodice, Me.LenQuantitaIntera)
                RecordQuantitaDecimale = RecordFormatted.Substring(Me.LenCodice + Me.LenQuantitaIntera, Me.LenQuantitaDecimale)
                ' restituisce l'oggetto lettura 
                Lettura = New Lettura
                ' Nothing is trimmed, so the code keeps its padding, for example ABC followed by
                ' 22 spaces.
                Lettura.Codice = RecordCodice
                ' The parts are joined with a dot and parsed with the invariant culture, so
                ' 0000000012 and 500 give 12.500.
                Lettura.Quantita = Convert.ToDecimal(String.Format("{0}.{1}", RecordQuantitaIntera, RecordQuantitaDecimale), Globalization.CultureInfo.InvariantCulture)
                Return Lettura

            Catch ex As Exception
                ' log eccezzione
                Main.Logger.Error("Errore parsing record.", ex)
                Throw ex

            End Try

        End Function

#End Region

    End Class

End Namespace
