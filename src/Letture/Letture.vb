' Stores readings, each a code plus a nonzero decimal quantity, as one text line per reading in a
' file, and reads them back. Lettura holds and validates a single reading. LettureFile owns the
' file path and a running line count, and handles reading, appending, full rewrite, backup and
' deletion, while leaving the line layout to the abstract FormatRecord/ParseRecord pair.
' LettureFileCSV fills in that pair as code, separator, quantity. Before writing to an existing
' file, its first line is parsed once through CheckFormatFile. In demo mode, writes stop once the
' count reaches the configured maximum, and codes get random trailing characters.
Imports JCatch.Settings
Imports System.IO
Imports System.Text
Imports Newtonsoft.Json

Namespace Letture

    ''' <summary>
    ''' One reading. Both setters run the same validators that Valida uses, so assigning a blank
    ''' code or a zero quantity throws, with the validator's message as the exception text.
    ''' </summary>
    Friend Class Lettura

        ''' <summary>
        ''' Starts as Nothing and stays so until Codice is assigned, which is a state Valida reports
        ''' as invalid.
        ''' </summary>
        Private _Codice As String
        ''' <summary>
        ''' Starts at 0 until assigned, which is also a value Valida rejects.
        ''' </summary>
        Private _Quantita As Decimal


        Friend Property Codice() As String
            Get
                Return _Codice
            End Get
            Set(ByVal value As String)
                Dim msgValidazione As String = ""
                ' The message comes back through the ByRef argument and becomes the exception
                ' message on failure.
                If Not ValidaCodice(value, msgValidazione) Then
                    Throw New Exception(msgValidazione)
                End If
                _Codice = value
            End Set
        End Property

        Friend Property Quantita() As Decimal
            Get
                Return _Quantita
            End Get
            Set(ByVal value As Decimal)
                Dim msgValidazione As String = ""
                If Not ValidaQuantita(value, msgValidazione) Then
                    Throw New Exception(msgValidazione)
                End If
                _Quantita = value
            End Set
        End Property

        ''' <summary>
        ''' Returns True when the code has at least one non-blank character. Nothing, "" and
        ''' all-blank values such as "   " give False and set MsgValidazione. On success the message
        ''' is left as passed in, so callers start from an empty string.
        ''' </summary>
        Friend Function ValidaCodice(ByVal Codice As String, Optional ByRef MsgValidazione As String = "")
            Dim flg As Boolean = True

            ' IsNullOrEmpty is tested first, so Trim is never called on Nothing.
            If String.IsNullOrEmpty(Codice) OrElse Codice.Trim.Length = 0 Then
                flg = False
                MsgValidazione = "Codice non valido."
            End If

            Return flg
        End Function

        ''' <summary>
        ''' Only exactly zero is rejected. Negative values such as -2.5 pass, and so do fractional
        ''' ones.
        ''' </summary>
        Friend Function ValidaQuantita(ByVal Quantita As Decimal, Optional ByRef MsgValidazione As String = "")
            Dim flg As Boolean = True

            If Quantita = 0 Then
                flg = False
                MsgValidazione = "La quantità deve essere diversa da zero."
            End If

            Return flg
        End Function

        ''' <summary>
        ''' Checks both fields and gathers their messages, code first. For example, a blank code
        ''' with quantity 0 returns False with "Codice non valido.", a newline, then the quantity
        ''' message. If only the quantity fails and MsgValidazione already holds text from the
        ''' caller, the quantity message is appended after a newline instead of replacing it.
        ''' </summary>
        Friend Function Valida(ByRef MsgValidazione As String) As Boolean
            Dim flgCodice, flgQuantita As Boolean
            Dim msgCodice, msgQuantita As String
            msgCodice = ""
            flgCodice = ValidaCodice(Me.Codice, msgCodice)

            msgQuantita = ""
            flgQuantita = ValidaQuantita(Me.Quantita, msgQuantita)

            If Not flgCodice Then
                MsgValidazione = msgCodice
            End If
            If Not flgQuantita Then
                If MsgValidazione IsNot Nothing AndAlso MsgValidazione.Length > 0 Then
                    MsgValidazione += vbNewLine + msgQuantita
                Else
                    MsgValidazione = msgQuantita
                End If
            End If

            ' Both flags are already computed, so non-short-circuit And just combines them.
            Return flgCodice And flgQuantita
        End Function


    End Class

    ''' <summary>
    ''' Base class for a file that holds one reading per line. Subclasses decide how a reading
    ''' becomes a line and back. This class does the file I/O, backups and the line count that the
    ''' demo limit checks against.
    ''' </summary>
    Public MustInherit Class LettureFile


        Private _NomePathFile As String
        ''' <summary>
        ''' Mirrors the number of lines in the file only after ReadTotalCountRecordFile or a save.
        ''' Otherwise it counts just the records written through this instance.
        ''' </summary>
        Private _CountRecordFile As Integer = 0
        ''' <summary>
        ''' Caches a successful format check, so the first line is parsed at most once per instance.
        ''' It is never reset.
        ''' </summary>
        Private _CheckFormat As Boolean = False

        Friend MustOverride Function FormatRecord(ByVal Lettura As Lettura) As String
        Friend MustOverride Function ParseRecord(ByVal RecordFormatted As String) As Lettura

        Friend ReadOnly Property NomePathFile() As String
            Get
                Return _NomePathFile
            End Get
        End Property

        Friend Property CountRecord() As Integer
            Get
                Return _CountRecordFile
            End Get
            Set(ByVal value As Integer)
                _CountRecordFile = value
            End Set
        End Property

        ''' <summary>
        ''' The path is mandatory. In demo mode the existing lines are always counted, so the demo
        ''' limit covers records saved earlier and not only those of this session. Without counting,
        ''' CountRecord starts at 0.
        ''' </summary>
        Public Sub New(ByVal NomePathFile As String, Optional ByVal FlgReadCountRecordFile As Boolean = False)
            If String.IsNullOrEmpty(NomePathFile) Then
                Throw New Exception("Nome file letture non specificato.")
            End If
            Me._NomePathFile = NomePathFile
            If Main.ApplicationDemoMode Then
                FlgReadCountRecordFile = True
            End If
            If FlgReadCountRecordFile Then
                ReadTotalCountRecordFile()
            End If
        End Sub


        ''' <summary>
        ''' Throws once the count has reached the demo maximum. With a maximum of 10 and 10 lines
        ''' already counted, the next write is refused. No check is made while a debugger is
        ''' attached.
        ''' </summary>
        Private Sub CheckDemo()
            If Not Debugger.IsAttached Then
                If Main.ApplicationDemoMode AndAlso _CountRecordFile >= Main.ApplicationDemoMaxLetture Then
                    Throw New Exception(
                                    String.Format("Software in modalità DEMO. Raggiunto il numero max di letture [{0}].", Main.ApplicationDemoMaxLetture))
                End If
            End If
        End Sub


        ''' <summary>
        ''' Treats a missing file, an empty file or an empty first line as conforming. Otherwise
        ''' only the first line is parsed with the subclass format, and a parse error is rethrown
        ''' wrapped in a message that includes the offending line.
        ''' </summary>
        Friend Function CheckFormatFile() As Boolean
            If Me._CheckFormat Then
                Return True
            End If

            Dim DataFile As StreamReader = Nothing
            Try
                If String.IsNullOrEmpty(Me._NomePathFile) Then
                    Throw New Exception("Nome file letture da controllare non specificato.")
                End If

                ' A missing file counts as valid because the save methods create it themselves.
                If Not File.Exists(Me._NomePathFile) Then
                    'Il metodo chiamante dovrà occuparsi di creare il file in fase di salvataggio
                    Main.Logger.Info("Controllo formato file eseguito. Il file non esiste, nessun controllo da effettuare sui dati.")
                    Return True
                End If

                Dim fi As New FileInfo(Me._NomePathFile)
                If fi.Length = 0 Then
                    Main.Logger.Info("Controllo formato file eseguito. Il file è vuoto, nessun controllo da effettuare sui dati.")
                    Return True
                End If
                DataFile = fi.OpenText()
                Using DataFile
                    Dim s As String = DataFile.ReadLine()
                    If String.IsNullOrEmpty(s) Then
                        Main.Logger.Info("Controllo formato file eseguito. Nessuna riga presente nel file, nessun controllo da effettuare sui dati.")
                        Return True
                    End If
                    Dim letturaRecord As Lettura
                    Try
                        letturaRecord = ParseRecord(s)
                        ' A non-Nothing parse result marks the file as conforming and caches that
                        ' in _CheckFormat.
                        If letturaRecord IsNot Nothing Then
                            Main.Logger.Info("Controllo formato file eseguito. Dati conformi alle impostazioni.")
                            Me._CheckFormat = True
                            Return True
                        End If
                    Catch ex As Exception
                        Throw New Exception(String.Format("Controllo formato file letture esistente: Errore formato dei dati. Verificare i dati o le impostazioni di formato del file letture. [record: {0}]", s), ex)
                    End Try
                End Using
            Catch ex As Exception
                Throw ex
            Finally
                If DataFile IsNot Nothing Then
                    DataFile.Close()
                    DataFile.Dispose()
                End If
            End Try
        End Function

        ''' <summary>
        ''' Copies the file to the same path plus "_bkp" and overwrites any earlier copy, so only
        ''' the latest backup is kept. Errors are logged and returned as False rather than thrown,
        ''' so a failed backup never stops SaveAllRecord or DeleteFile.
        ''' </summary>
        Private Function BackUpFile()
            Try
                Main.Logger.InfoFormat("Inizio BackUp file: {0}", Me._NomePathFile)

                If Not File.Exists(Me._NomePathFile) Then
                    Main.Logger.InfoFormat("BackUp file non eseguito. Il file non esistente: {0}", Me._NomePathFile)
                End If

                Dim NomePathBackup As String
                NomePathBackup = Me._NomePathFile + "_bkp"

                Dim fi As New FileInfo(Me._NomePathFile)
                fi.CopyTo(NomePathBackup, True)

                Main.Logger.InfoFormat("Fine BackUp file: {0} --> {1}", Me._NomePathFile, NomePathBackup)
                Return True
            Catch ex As Exception
                Main.Logger.Error("Errore BackUp file.", ex)
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Builds a string of Lunghezza characters, each picked by a random index into the
        ''' letters-and-digits alphabet, using a new Random instance on each call.
        ''' </summary>
        Private Function GetRandomString(Optional ByVal Lunghezza As Integer = 3) As String
            Dim x As String = "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789"
            Dim r As New Random
            Dim sb As New StringBuilder
            Dim n As Integer
            For i As Integer = 1 To Lunghezza
                n = r.Next(0, 61)
                sb.Append(x.Substring(n, 1))
            Next
            Return sb.ToString()
        End Function

        ''' <summary>
        ''' Keeps the string length but replaces its tail with random characters. Strings of up to 3
        ''' characters lose their last character and longer ones lose their last 3. For example,
        ''' "ABC12345" becomes "ABC12" plus 3 random characters, and "AB" becomes "A" plus 1. An
        ''' empty string or Nothing throws.
        ''' </summary>
        Friend Function FormatRecordDemo(ByVal Str As String) As String
            If Not String.IsNullOrEmpty(Str) Then
                'Demo Randomic Code
                Dim Rnd As String
                Dim RndLength As Integer = IIf(Str.Length <= 3, 1, 3)
                Rnd = GetRandomString(RndLength)
                Return Str.Substring(0, Str.Length - Rnd.Length) + Rnd
            Else
                Throw New Exception("Stringa non valida.")
            End If
        End Function

        ''' <summary>
        ''' Resets CountRecord and then counts lines until ReadLine returns Nothing, so a missing
        ''' file yields 0. Errors are logged and not rethrown.
        ''' </summary>
        Friend Overridable Function ReadTotalCountRecordFile() As Integer
            Dim DataFile As StreamReader = Nothing
            Try
                CountRecord = 0

                If File.Exists(Me._NomePathFile) Then
                    DataFile = File.OpenText(Me._NomePathFile)
                    Using DataFile
                        Do
                            Dim s As String = DataFile.ReadLine()
                            If s Is Nothing Then
                                Exit Do
                            End If
                            CountRecord += 1
                        Loop
                    End Using
                Else
                    Main.Logger.InfoFormat("Lettura conteggio record file. Il file non esiste. [{0}]", Me._NomePathFile)
                End If

                Return CountRecord
            Catch ex As Exception
                Main.Logger.Error("", ex)
            Finally
                If DataFile IsNot Nothing Then
                    DataFile.Close()
                    DataFile.Dispose()
                End If
            End Try
        End Function

        ''' <summary>
        ''' Returns the raw lines in file order. A missing file gives an empty list. Errors are
        ''' logged and rethrown.
        ''' </summary>
        Friend Function ReadAllRecordFile() As List(Of String)
            Dim DataFile As StreamReader = Nothing
            Dim lst As New List(Of String)
            Try
                If File.Exists(Me._NomePathFile) Then
                    DataFile = File.OpenText(Me._NomePathFile)
                    Using DataFile
                        Dim s As String
                        While Not DataFile.EndOfStream
                            s = DataFile.ReadLine()
                            If s Is Nothing Then
                                Exit While
                            End If
                            lst.Add(s)
                        End While
                    End Using
                Else
                    Main.Logger.InfoFormat("Lettura records file. Il file non esiste. [{0}]", Me._NomePathFile)
                End If
                Return lst
            Catch ex As Exception
                Main.Logger.Error("Lettura records file.", ex)
                Throw ex
            Finally
                If DataFile IsNot Nothing Then
                    DataFile.Close()
                    DataFile.Dispose()
                End If
            End Try
        End Function

        ''' <summary>
        ''' Parses every line with ParseRecord. The first unparsable line aborts the whole read with
        ''' an exception, so no partial list is returned. With OrdinamentoDesc each reading is
        ''' inserted at the front, so file lines A, B, C come back as C, B, A.
        ''' </summary>
        Friend Function ReadLettureFile(Optional ByVal OrdinamentoDesc As Boolean = False) As List(Of Lettura)
            Dim lst As New List(Of Lettura)()
            Try
                Dim lstRecords As List(Of String) = ReadAllRecordFile()
                For Each s As String In lstRecords
                    Dim letturaRecord As Lettura = ParseRecord(s)
                    If OrdinamentoDesc Then
                        lst.Insert(0, letturaRecord)
                    Else
                        lst.Add(letturaRecord)
                    End If
                Next
                Return lst
            Catch ex As Exception
                Main.Logger.Error("Errore lettura record file.", ex)
                Throw ex
            End Try
        End Function

        ''' <summary>
        ''' Formats the reading and appends it. An empty or Nothing result is silently not written.
        ''' </summary>
        Friend Overridable Sub SaveRecord(ByVal Lettura As Lettura)
            Dim record As String = Nothing
            Try
                record = FormatRecord(Lettura)
            Catch ex As Exception
                Throw ex
            End Try
            If Not String.IsNullOrEmpty(record) Then
                SaveRecord(record)
            End If
        End Sub

        ''' <summary>
        ''' Appends one preformatted line. An existing file must first pass CheckFormatFile, so
        ''' lines are not added to a file written in another format. CheckDemo runs after the stream
        ''' is opened but before writing, so a refused write leaves the file unchanged, or newly
        ''' created and empty. CountRecord grows only after a successful write.
        ''' </summary>
        Friend Overridable Sub SaveRecord(ByVal RecordFormatted As String)
            Dim stream As StreamWriter = Nothing
            Try
                If Not File.Exists(Me._NomePathFile) Then
                    stream = File.CreateText(Me._NomePathFile)
                Else
                    CheckFormatFile()
                    stream = New StreamWriter(Me._NomePathFile, True)
                End If
                Using stream
                    'Controlo altri parametri non in contrasto con la versione DEMO
                    CheckDemo()
                    stream.WriteLine(RecordFormatted)
                    stream.Flush()
                End Using
                CountRecord += 1
            Catch ex As Exception
                Main.Logger.Error("Errore salvataggio lettura", ex)
                Throw ex
            Finally
                If stream IsNot Nothing Then
                    stream.Close()
                    stream.Dispose()
                End If
            End Try
        End Sub

        ''' <summary>
        ''' Replaces the whole file content with the list. An existing file is backed up and
        ''' format-checked before the StreamWriter with append False truncates it. Ascending order
        ''' walks indices 0 to Count-1, and descending walks Count-1 down to 0 with Step -1. An
        ''' empty list runs zero iterations either way and leaves an empty file.
        ''' </summary>
        Friend Overridable Sub SaveAllRecord(ByVal lstLetture As List(Of Lettura), Optional ByVal OrdinamentoDesc As Boolean = False)
            Dim stream As StreamWriter = Nothing
            Try

                If Not File.Exists(Me._NomePathFile) Then
                    stream = File.CreateText(Me._NomePathFile)
                Else
                    BackUpFile()
                    CheckFormatFile()
                    stream = New StreamWriter(Me._NomePathFile, False)
                End If

                Using stream
                    Dim start As Integer = 0
                    Dim ends As Integer = lstLetture.Count - 1
                    Dim counter As Integer = 1
                    If OrdinamentoDesc Then
                        start = lstLetture.Count - 1
                        ends = 0
                        counter = -1
                    End If
                    ' Reset after the file is opened for overwrite, so the demo limit counts only
                    ' the records being written now. With a maximum of 5 and 8 readings, CheckDemo
                    ' throws before the sixth record. The previous content then remains only in
                    ' the "_bkp" copy.
                    CountRecord = 0
                    For i As Integer = start To ends Step counter
                        'Controlo altri parametri non in contrasto con la versione DEMO
                        CheckDemo()
                        Dim formattedRecord As String = FormatRecord(lstLetture.Item(i))
                        stream.WriteLine(formattedRecord)
                        CountRecord += 1
                    Next
                    stream.Flush()
                End Using
            Catch ex As Exception
                Main.Logger.Error("Errore salvataggio letture multiple.", ex)
                Throw ex
            Finally
                If stream IsNot Nothing Then
                    stream.Close()
                    stream.Dispose()
                End If
            End Try
        End Sub

        ''' <summary>
        ''' Backs up the file before deleting it, so its last content can be recovered from the
        ''' "_bkp" copy. A failed backup is only logged and the deletion still goes ahead. A missing
        ''' file is just logged.
        ''' </summary>
        Friend Sub DeleteFile()
            Try
                Main.Logger.InfoFormat("Eliminazione file letture [{0}] in corso...", Me._NomePathFile)
                If File.Exists(Me._NomePathFile) Then
                    'Se esiste effettuo un backup prima di eliminarlo 
                    BackUpFile()
                    File.Delete(Me._NomePathFile)
                    Main.Logger.InfoFormat("Eliminato file letture [{0}] con successo.", Me._NomePathFile)
                Else
                    Main.Logger.InfoFormat("Eliminazione file letture [{0}] non eseguita. Il file non esiste!", Me._NomePathFile)
                End If
            Catch ex As Exception
                Main.Logger.Error("Eliminazione file letture [" + Me._NomePathFile + "].", ex)
                Throw ex
            End Try
        End Sub

    End Class

    ''' <summary>
    ''' Line format "code" + separator + "quantity", with the separator taken from the CSV settings.
    ''' </summary>
    Friend Class LettureFileCSV

        Inherits LettureFile

        Private Const _CharSeparatoreDefault As Char = ";"c

        Private _CharSeparatore As Char
        Friend Property CharSeparatore() As Char
            Get
                Return Me._CharSeparatore
            End Get
            Set(value As Char)
                Me._CharSeparatore = value
            End Set
        End Property

        ''' <summary>
        ''' The base constructor runs first, so the path check and any line counting happen before
        ''' the settings are checked. Nothing settings are logged and then thrown.
        ''' </summary>
        Public Sub New(ByVal NomePathFile As String, ByVal SettingsCSV As JCatch.Settings.SettingsFileCSV, Optional ByVal FlgReadCountRecord As Boolean = False, Optional ByVal FlgCheckFormatFile As Boolean = True)
            MyBase.New(NomePathFile, FlgReadCountRecord)

            Try
                If SettingsCSV Is Nothing Then
                    Throw New Exception("I settings CSV non sono stati impostati.")
                End If

                Me._CharSeparatore = SettingsCSV.CharSeparatore
            Catch ex As Exception
                Main.Logger.Error("Errore inizializzazione LettureFileCSV.", ex)
                Throw ex
            End Try
        End Sub

        ''' <summary>
        ''' In demo mode the Codice of the passed Lettura is overwritten, so the caller's object
        ''' changes too. A code containing the separator is rejected because ParseRecord would split
        ''' it. The quantity is written with the invariant culture, and its dot is turned into a
        ''' comma unless the separator is a comma. For example, separator ";" with 12.5 gives
        ''' "ABC;12,5", while separator "," gives "ABC,12.5".
        ''' </summary>
        Friend Overrides Function FormatRecord(ByVal Lettura As Lettura) As String
            Try
                Dim record As String = Nothing

                'Demo Controls
                If Main.ApplicationDemoMode Then
                    Lettura.Codice = Me.FormatRecordDemo(Lettura.Codice)
                End If
                'Check altri parametri non in contrasto con la versione DEMO
                If Lettura.Codice.Contains(Me.CharSeparatore) Then
                    Throw New Exception(String.Format("Errore formattazione record. Il codice acquisito contiene il carattere utilizato come separatore di campo. [Codice: {0} Separatore: {1}]", Lettura.Codice, Me.CharSeparatore))
                End If

                Dim quantita As String
                quantita = Lettura.Quantita.ToString(Globalization.CultureInfo.InvariantCulture)
                ' With a comma separator the dot is kept, otherwise "12,5" would split into two
                ' fields.
                If Not Me.CharSeparatore = ","c Then
                    'Bugfix with the default comma delimiter. Algorithm TryParse Convert dot decimal to comma. 
                    quantita = quantita.Replace(".", ",")
                End If
                record = String.Format("{0}{1}{2}", Lettura.Codice, Me.CharSeparatore, quantita)
                Return record
            Catch ex As Exception
                Main.Logger.Error("", ex)
                Throw ex
            End Try
        End Function

        ''' <summary>
        ''' Requires a non-empty line that contains the separator and has at least two fields.
        ''' Fields after the second are ignored. The quantity must pass IsNumeric before conversion.
        ''' The Lettura setters then apply the usual rules, so "ABC;0" or ";3" throw.
        ''' </summary>
        Friend Overrides Function ParseRecord(ByVal RecordFormatted As String) As Lettura
            Try
                If String.IsNullOrEmpty(RecordFormatted) Then
                    Throw New Exception("Il record da parserizzare non è valorizzato.")
                End If

                If Not RecordFormatted.Contains(Me.CharSeparatore) Then
                    Throw New Exception("Il record da parserizzare non contiene il carattere separatore configurato [" + Me.CharSeparatore + "].")
                End If

                Dim RecordsFields() As String = RecordFormatted.Split(Me.CharSeparatore)
                If RecordsFields.Length < 2 Then
                    Throw New Exception("Il record da parserizzare non è conforme. Il numeri dei campi è inferiore a 2 [codice, quantita].")
                End If
                Dim codice As String = RecordsFields(0)
                Dim sQuantita As String = RecordsFields(1)
                If String.IsNullOrEmpty(sQuantita) Then
                    Throw New Exception("Il campo quantita del record parserizzato non è valorizzato.")
                End If
                If Not IsNumeric(sQuantita) Then
                    Throw New Exception("Il campo quantita del record parserizzato non è un valore numerico.")
                End If

                Dim letturaRecord As New Lettura
                letturaRecord.Codice = codice
                ' Commas become dots before an invariant-culture parse, so both "12,5" and "12.5"
                ' read as 12.5.
                letturaRecord.Quantita = Convert.ToDecimal(sQuantita.Replace(",", "."), Globalization.CultureInfo.InvariantCulture)

                Return letturaRecord
            Catch ex As Exception
                Main.Logger.Error("Errore parsing record.", ex)
                Throw ex
            End Try
        End Function

    End Class

End Namespace
