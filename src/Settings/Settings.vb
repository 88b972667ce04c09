' Holds the application settings (output file name and format, CSV separator, fixed-width LF
' layout and a LetturaContinua value) and stores them as indented JSON through Newtonsoft.Json.
' SettingsManager owns one Settings instance. When built without a path, it creates Settings.json
' in the application folder if the file is missing, then loads it. It replaces the instance only
' after a successful deserialization. Settings creates its CSV and LF parts in its constructor, so
' members missing from the JSON keep the defaults set here. Load and save errors are logged
' through Main.Logger and rethrown.
Imports JCatch.Letture

Namespace Settings

    Friend Class Settings

#Region "Dichiarazioni"

        Private _NomeFileOutput As String
        Private _FormatoFileOutput As JCatch.Letture.EnumFormatoFileOutput
        Private _SettingsCSV As SettingsFileCSV
        Private _SettingsLF As SettingsFileLF
        Private _LetturaContinua As Integer

#End Region

#Region "Properties"

        Public Property NomeFileOutput() As String
            Get
                Return Me._NomeFileOutput
            End Get
            Set(ByVal Value As String)
                Me._NomeFileOutput = Value
            End Set
        End Property

        Public Property FormatoFileOutput() As EnumFormatoFileOutput
            Get
                Return Me._FormatoFileOutput
            End Get
            Set(ByVal value As EnumFormatoFileOutput)
                Me._FormatoFileOutput = value
            End Set
        End Property


        ''' <summary>
        ''' Reads NomeFileOutput from the global Main.ApplicationSettings.Settings, not from this
        ''' instance, so any Settings object returns the global path. With the default name, this is
        ''' the application folder joined with JCatchLetture.csv.
        ''' </summary>
        Friend ReadOnly Property NomePathFileOutput() As String
            Get
                Return System.IO.Path.Combine(Main.ApplicationPath, Main.ApplicationSettings.Settings.NomeFileOutput)
            End Get
        End Property

        Public Property SettingsCSV() As SettingsFileCSV
            Get
                Return Me._SettingsCSV
            End Get
            Set(ByVal value As SettingsFileCSV)
                Me._SettingsCSV = value
            End Set
        End Property


        Public Property SettingsLF() As SettingsFileLF
            Get
                Return Me._SettingsLF
            End Get
            Set(ByVal value As SettingsFileLF)
                Me._SettingsLF = value
            End Set
        End Property

        Public Property LetturaContinua() As Integer
            Get
                Return Me._LetturaContinua
            End Get
            Set(ByVal value As Integer)
                Me._LetturaContinua = value
            End Set
        End Property

#End Region

#Region "CostruttoriDistruttori"

        ''' <summary>
        ''' The JSON deserializer calls this constructor too, so a loaded Settings starts with both
        ''' parts set and is left without them only if the JSON sets them to null.
        ''' </summary>
        Public Sub New()
            Me._SettingsCSV = New SettingsFileCSV
            Me._SettingsLF = New SettingsFileLF
        End Sub

#End Region

    End Class

    Friend Class SettingsFileCSV

#Region "Dichiarazioni"

        ''' <summary>
        ''' Semicolon is the separator whenever the JSON does not give one.
        ''' </summary>
        Private _CharSeparatore As Char = ";"c

#End Region

#Region "Properties"

        Public Property CharSeparatore() As Char
            Get
                Return Me._CharSeparatore
            End Get
            Set(ByVal value As Char)
                Me._CharSeparatore = value
            End Set
        End Property

#End Region

    End Class

    Friend Class SettingsFileLF

#Region "Dichiarazione"

        ''' <summary>
        ''' These defaults give a 38-character LF record: 25 code characters right-padded with
        ''' spaces, then 10 integer and 3 decimal characters padded with zeros.
        ''' </summary>
        Private _LenCodice As Integer = 25
        Private _PadCharCodice As Char = " "c
        Private _PadDirezioneCodice As JCatch.Letture.EnumPadDirezione = JCatch.Letture.EnumPadDirezione.Destra
        Private _LenQuantitaIntera As Integer = 10
        Private _LenQuantitaDecimale As Integer = 3
        Private _PadCharQuantita As Char = "0"c

#End Region

#Region "Properties"

        Public Property LenCodice As Integer
            Get
                Return Me._LenCodice
            End Get
            Set(ByVal value As Integer)
                ' The deserializer assigns through this setter, so a zero or negative LenCodice in
                ' Settings.json makes loading fail.
                If (value <= 0) Then Throw New System.Exception("La lunghezza di esportazione del codice non può essere inferiore ad un carattere.")
                Me._LenCodice = value
            End Set
        End Property

        Public Property PadCharCodice As Char
            Get
                Return Me._PadCharCodice
            End Get
            Set(ByVal value As Char)
                Me._PadCharCodice = value
            End Set
        End Property

        Public Property PadDirezioneCodice As EnumPadDirezione
            Get
                Return Me._PadDirezioneCodice
            End Get
            Set(ByVal value As EnumPadDirezione)
                Me._PadDirezioneCodice = value
            End Set
        End Property

        Public Property LenQuantitaIntera As Integer
            Get
                Return Me._LenQuantitaIntera
            End Get
            Set(ByVal value As Integer)
                ' Same rule as LenCodice: the integer field needs at least one character, and
                ' LettureFileLF checks this again.
                If (value <= 0) Then Throw New System.Exception("La lunghezza di esportazione della quantita (intera) non può essere inferiore ad un carattere.")
                Me._LenQuantitaIntera = value
            End Set
        End Property

        Public Property LenQuantitaDecimale As Integer
            Get
                Return Me._LenQuantitaDecimale
            End Get
            Set(ByVal value As Integer)
                ' There is no check here. LettureFileLF accepts 0, but a negative width makes its
                ' PadRight and Substring calls throw.
                Me._LenQuantitaDecimale = value
            End Set
        End Property

        Public Property PadCharQuantita As Char
            Get
                Return Me._PadCharQuantita
            End Get
            Set(ByVal value As Char)
                Me._PadCharQuantita = value
            End Set
        End Property


#End Region

    End Class

    Friend Class SettingsManager


#Region "Dichiarazioni"

        ''' <summary>
        ''' These names are relative. The constructor joins the settings name to
        ''' Main.ApplicationPath, and NomePathFileOutput joins the output name.
        ''' </summary>
        Private Const _NomeFileSettings As String = "Settings.json"
        Private Const _NomeFileOutputDefault As String = "JCatchLetture.csv"
        ''' <summary>
        ''' It is kept as an Integer and converted to the enum when FormatoFileOutput is assigned.
        ''' </summary>
        Private Const _FormatoFileOutputDefault As Integer = JCatch.Letture.EnumFormatoFileOutput.CSV

        ''' <summary>
        ''' The absolute default settings path. The constructor fills it before any create, load or
        ''' save, and SaveSettingToFile uses it when no path is given.
        ''' </summary>
        Private _NomePathFileSettingsDefault = Nothing
        Private _Settings As Settings = Nothing

#End Region

#Region "Properties"

        Friend Property Settings() As Settings
            Get
                Return _Settings
            End Get
            Set(ByVal value As Settings)
                _Settings = value
            End Set
        End Property

#End Region

#Region " Costruttori "

        ''' <summary>
        ''' The default path must be set first, because FileSettingsCreateDefault saves to it. A
        ''' newly created default file is then read back by LoadSettingsFromFile, so Settings holds
        ''' the deserialized copy. A path passed by the caller is loaded as given, and no default
        ''' file is created for it.
        ''' </summary>
        Friend Sub New(Optional ByVal SettingsPathFile As String = Nothing)

            ' assegnazione percorso file di default per i settings
            _NomePathFileSettingsDefault = System.IO.Path.Combine(Main.ApplicationPath, _NomeFileSettings)
            ' se non viene passato il path dei settings carica i dati dal file di default
            If (SettingsPathFile Is Nothing) Then
                ' se il file di default non esiste, viene creato con i valori di default
                If (Not System.IO.File.Exists(_NomePathFileSettingsDefault)) Then FileSettingsCreateDefault()
                SettingsPathFile = _NomePathFileSettingsDefault
            End If
            ' caricamento dati dal file di settings
            LoadSettingsFromFile(SettingsPathFile)

        End Sub

#End Region

#Region "Methods"

        ''' <summary>
        ''' Only the output format and file name are set. The CSV and LF parts keep their
        ''' constructor defaults, so the new file holds the ; separator and the 25/10/3 layout.
        ''' </summary>
        Private Sub FileSettingsCreateDefault()
            ' Crea il file di settings con i valori di default

            Try
                ' inizializza l'istanza dei settings
                Me.Settings = New Settings
                Me.Settings.FormatoFileOutput = _FormatoFileOutputDefault
                Me.Settings.NomeFileOutput = _NomeFileOutputDefault
                ' crea la configurazione nel file di settings
                SaveSettingToFile(_NomePathFileSettingsDefault)

            Catch ex As Exception
                ' log eccezzione
                Main.Logger.Error("Errore durante la creazione del file di settings di default.", ex)
                Throw ex

            End Try

        End Sub

        ''' <summary>
        ''' Reads the whole text first, then deserializes it. Me.Settings is replaced only when an
        ''' object results, so after any failure the previous instance stays.
        ''' </summary>
        Friend Sub LoadSettingsFromFile(ByVal SettingsPathFile As String)
            ' carica la configurazione da file

            Dim sr As System.IO.StreamReader = Nothing
            Dim objSettings As Settings

            Try
                ' se il file di settings non esiste solleva un'eccezzione
                If (System.IO.File.Exists(SettingsPathFile)) Then
                    ' caricamento in settings dal file
                    sr = System.IO.File.OpenText(SettingsPathFile)
                    Dim JSonSettings As String
                    Using sr
                        ' caricamento della stringa grezza con le impostazioni
                        JSonSettings = sr.ReadToEnd
                    End Using
                    ' deserializzazione
                    objSettings = Nothing
                    Try
                        objSettings = DirectCast(Newtonsoft.Json.JsonConvert.DeserializeObject(JSonSettings, GetType(Settings)), Settings)
                    Catch ex As System.Exception
                        ' When the deserializer's exception wraps another one, the innermost cause
                        ' from GetBaseException is rethrown instead of the wrapper, so the log
                        ' shows the underlying error.
                        If (Not ex.InnerException Is Nothing) Then
                            Throw ex.GetBaseException
                        Else
                            Throw ex
                        End If
                    End Try
                    ' controllo validta dei settings prima del loro utilizzo
                    If (objSettings IsNot Nothing) Then
                        Me.Settings = objSettings
                    Else
                        ' This is reached when the text deserializes to Nothing, for example the
                        ' JSON literal null.
                        Throw New System.Exception("Il contenuto del file json dei settings non è valido.")
                    End If
                Else
                    Throw New System.Exception("Il file json dei settings non esiste.")
                End If
            Catch ex As Exception
                ' log eccezzione
                Main.Logger.Error("Errore durante il caricamento del file di settings.", ex)
                Throw ex

            Finally
                ' release risorse
                If Not (sr Is Nothing) Then
                    sr.Close() : sr.Dispose()
                End If

            End Try

        End Sub

        ''' <summary>
        ''' Serializes the current Settings, CSV and LF parts included, as indented JSON.
        ''' File.CreateText replaces any content already in the file.
        ''' </summary>
        Friend Sub SaveSettingToFile(Optional ByVal SettingsPathFile As String = Nothing)
            ' salva la configurazione su file

            Dim sw As System.IO.StreamWriter = Nothing
            Dim JSonSettings As String

            Try
                ' assegnazione percorso file di default per i settings
                If (SettingsPathFile Is Nothing) Then
                    ' The default path is absolute, and Path.Combine returns an absolute second
                    ' argument unchanged. The join with Main.ApplicationPath below therefore
                    ' affects only relative paths.
                    SettingsPathFile = _NomePathFileSettingsDefault
                End If
                ' serializzazione dei settings in json
                JSonSettings = Newtonsoft.Json.JsonConvert.SerializeObject(Me.Settings, Newtonsoft.Json.Formatting.Indented)
                ' salvataggio dei dati su file
                sw = System.IO.File.CreateText(System.IO.Path.Combine(Main.ApplicationPath, SettingsPathFile))
                Using sw
                    sw.Write(JSonSettings)
                End Using

            Catch ex As Exception
                ' log eccezzione
                Main.Logger.Error("Errore durante il salvataggio del file di settings.", ex)
                Throw ex

            Finally
                ' release risorse
                If Not (sw Is Nothing) Then
                    sw.Close() : sw.Dispose()
                End If

            End Try

        End Sub

#End Region

    End Class

End Namespace
