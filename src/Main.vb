' Starts the application and holds the shared startup state. MainSub hides the system taskbar,
' configures log4net from an XML file in the assembly's folder, registers a handler for unhandled
' exceptions, shows a splash, checks the license, loads settings, and then runs the main form.
' ApplicationPath must be set first, because the log configuration and the license file are both
' resolved against it. CheckLicenza sets the demo flag that ApplicationDemoMode exposes. The
' taskbar is restored in MainSub's Finally block and in the unhandled-exception handler.
Option Strict On
Imports Microsoft.VisualBasic
Imports System
Imports System.ComponentModel
Imports System.Windows.Forms
Imports log4net
Imports System.IO


Module Main

#Region "API"

    ''' <summary>
    ''' These are P/Invoke calls into coredll.dll, the Windows CE system library, used only to find,
    ''' show or hide, and enable or disable the taskbar window.
    ''' </summary>
    Public Declare Auto Function FindWindow Lib "coredll.dll" (ByVal className As String, ByVal windowName As String) As IntPtr
    Public Declare Auto Function ShowWindow Lib "coredll.dll" (ByVal hWnd As IntPtr, ByVal cmdShow As Integer) As Boolean
    Public Declare Auto Function EnableWindow Lib "coredll.dll" (ByVal hWnd As IntPtr, ByVal enabled As Boolean) As Boolean
    Public Const SW_HIDE As Integer = 0
    Public Const SW_SHOW As Integer = 1

#End Region

#Region "Parametri Application Demo"

    ''' <summary>
    ''' Starts as True, so the program runs in demo mode until CheckLicenza confirms a valid
    ''' license; any exception during that check also leaves it True.
    ''' </summary>
    Private _ApplicationDemoMode As Boolean = True
    Private Const _ApplicationDemoMaxLetture As Integer = 10

    Friend ReadOnly Property ApplicationDemoMode() As Boolean
        Get
            Return _ApplicationDemoMode
        End Get
    End Property

    ''' <summary>
    ''' Fixed at 10, the same count quoted in the demo prompt text.
    ''' </summary>
    Friend ReadOnly Property ApplicationDemoMaxLetture() As Integer
        Get
            Return _ApplicationDemoMaxLetture
        End Get
    End Property

#End Region

    'Percorso dell'applicazione
    Friend ApplicationPath As String = ""


    'settings
    Friend ApplicationSettings As Settings.SettingsManager = Nothing


    'Implementazione del log
    Friend ReadOnly Logger As ILog = LogManager.GetLogger(GetType(Main))

    Sub Main(ByVal args As String())
        MainSub(args)
    End Sub

    ''' <summary>
    ''' Any exception here is logged and shown, and Finally brings the taskbar back on both normal
    ''' and failed exits.
    ''' </summary>
    Sub MainSub(ByVal args As String())
        Try

            'Nasconde la barra del sistema
            HideWinTaskBar()


            'Percorso dell'applicazione
            ApplicationPath = Path.GetDirectoryName(New Uri(System.Reflection.Assembly.GetExecutingAssembly().GetName().CodeBase).LocalPath)

            'Configura log
            Dim file_config As String = Path.Combine(ApplicationPath, "config_log4net.xml")
            ' The log configuration file is read from the application folder, the local path of the
            ' assembly CodeBase URI.
            Dim logFileInfo As New FileInfo(file_config)

            ' The path comes from the CodeBase URI converted to a local path, so the configuration
            ' is read from beside the executable and not from the working directory.
            log4net.Config.XmlConfigurator.Configure(logFileInfo)

            Logger.Info("Avvio applicazione...")

            '/////////////////////////////////////////////////////////////
            'Gestione errore non intercettati
            '/////////////////////////////////////////////////////////////

            AddHandler System.AppDomain.CurrentDomain.UnhandledException, AddressOf UnhandledExceptionCatch

            'Costruisco lo Splash
            Dim frmsplash As New FrmSplash()
            ' TopMost keeps the splash above other windows while the license prompt and settings
            ' load run on this same thread.
            frmsplash.TopMost = True
            frmsplash.ApriSplash()
            ' The message loop only starts at Application.Run, so DoEvents is needed to let the
            ' splash paint before the blocking work that follows.
            System.Windows.Forms.Application.DoEvents()

            'Controlla che ci sia la licenza e che sia valida
            CheckLicenza()

            'Carica settings
            Logger.Info("Caricamento impostazioni in corso...")

            ApplicationSettings = New Settings.SettingsManager(Nothing)

            Logger.Info("Caricamento impostazioni eseguito.")

            'Nasconde il form
            frmsplash.Chiudi()

            'Apre form principale
            Logger.Info("Avvio form main...")

            ' Blocks until the main form closes, so the end message below is logged only on a
            ' normal exit.
            System.Windows.Forms.Application.Run(My.Forms.FrmMain)

            Logger.Info("Termine applicazione.")

        Catch ex As Exception

            Logger.Error("Errore avvio applicazione.", ex)
            ShowMessageException(ex, "Errore avvio applicazione.")

        Finally
            ShowWinTaskBar()
        End Try
    End Sub

    Public Sub CheckLicenza()
        ' CheckLic receives the device serial and JCatch.lic in the application folder; a False
        ' result or any exception switches on demo mode.
        Try
            'Gestione della licenza
            _ApplicationDemoMode = Not JInventoryLic.LicManager.CheckLic(GetSerial(), Path.Combine(ApplicationPath, "JCatch.lic"))

        Catch ex As Exception
            _ApplicationDemoMode = True
        End Try

        ' When a debugger is attached the prompt is skipped, but the demo flag is still set.
        If Not Debugger.IsAttached Then

            If _ApplicationDemoMode Then

                Dim msg As String = String.Format("Software non licenziato. Avvio in modalità DEMO (solo 10 letture).{0}Serial Number: {1}", ControlChars.CrLf, GetSerial())
                Logger.Info(msg)

                ' Button2 (No) is the default, so pressing Enter declines, and any answer other
                ' than Yes calls Application.Exit.
                If MessageBox.Show(msg & ControlChars.NewLine & "Continuare?", _
                    "Licenza", _
                    MessageBoxButtons.YesNo, _
                    MessageBoxIcon.Question, _
                    MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then

                    Logger.Info("Modalità DEMO, l'utente ha deciso di terminare l'applicazione.")
                    Application.Exit()

                End If


            End If
        End If

    End Sub

    ''' <summary>
    ''' Shows the exception message, logs it as fatal, and restores the taskbar in Finally even if
    ''' the cast or the dialog throws.
    ''' </summary>
    Public Sub UnhandledExceptionCatch(ByVal sender As Object, ByVal args As UnhandledExceptionEventArgs)
        Try

            Dim e As Exception = CType(args.ExceptionObject, Exception)
            MessageBox.Show(e.Message, "Errore Applicativo", _
               MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)

            Logger.Fatal("Termine applicazione imprevisto!", e)

        Finally
            'Mostra la TaskBar
            ShowWinTaskBar()
        End Try
    End Sub

    ''' <summary>
    ''' For example, Msg "Errore avvio applicazione." and exception text "X" give "Errore avvio
    ''' applicazione." + CrLf + "X"; an empty or omitted Msg shows only "X". The cursor is reset
    ''' first so a wait cursor doesn't linger over the dialog.
    ''' </summary>
    Public Sub ShowMessageException(ByVal Ex As Exception, Optional ByVal Msg As String = vbNullString)

        Dim m_Msg As String = Nothing

        If Not String.IsNullOrEmpty(Msg) Then
            m_Msg = String.Format("{0}{1}{2}", Msg, ControlChars.CrLf, Ex.Message)
        Else
            m_Msg = Ex.Message
        End If

        Cursor.Current = Cursors.Default
        MessageBox.Show(m_Msg, _
            "Errore Applicativo", _
            MessageBoxButtons.OK, _
            MessageBoxIcon.Exclamation, _
            MessageBoxDefaultButton.Button1)

    End Sub


    ''' <summary>
    ''' The same code is passed to the license check and shown in the demo prompt.
    ''' </summary>
    Public Function GetSerial() As String
        Return SerialGenerator.SecuritySystem.GetPlainDeviceCode()
    End Function


    ''' <summary>
    ''' Finds the taskbar window by its class name "HHTaskBar", then shows it and re-enables input
    ''' to it.
    ''' </summary>
    Public Sub ShowWinTaskBar()
        'Mostra la barra delle applicazioni

        Dim _HHTASKBAR_h As IntPtr = FindWindow("HHTaskBar", String.Empty)

        ShowWindow(_HHTASKBAR_h, SW_SHOW)
        EnableWindow(_HHTASKBAR_h, True)

    End Sub

    ''' <summary>
    ''' Hides the taskbar and also disables it so it can't take input; ShowWinTaskBar reverses both
    ''' steps.
    ''' </summary>
    Public Sub HideWinTaskBar()
        'Nasconde la barra delle applicazioni

        Dim _HHTASKBAR_h As IntPtr = FindWindow("HHTaskBar", String.Empty)
        ShowWindow(_HHTASKBAR_h, SW_HIDE)
        EnableWindow(_HHTASKBAR_h, False)

    End Sub

End Module
