Imports System.IO
Imports System.Globalization
Imports System.Reflection
Imports System.Threading
Imports JCatch.Settings

' Main, ApplicationPath and ApplicationSettings are shared state: the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Friend Module TestFolder

    ''' <summary>
    ''' Points the application at a fresh folder and loads the default settings there, as the
    ''' start does, then returns the readings file's path.
    ''' </summary>
    Friend Function NewApplicationFolder() As String
        Main.ApplicationPath = Path.Combine(Path.GetTempPath(), "JCatchTest-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Main.ApplicationPath)
        Main.ApplicationSettings = New SettingsManager(Nothing)
        Return Main.ApplicationSettings.Settings.NomePathFileOutput
    End Function

    ''' <summary>
    ''' Raises a control's event as the operator's click or key does, through its On... method, so
    ''' that the form's own handler runs.
    ''' </summary>
    Friend Sub Raise(ByVal control As Control, ByVal onEvent As String, ByVal e As EventArgs)
        GetType(Control).GetMethod(onEvent, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(control, New Object() {e})
    End Sub

    ''' <summary>
    ''' Runs an action under a culture whose decimal mark is the comma, as on an Italian terminal.
    ''' </summary>
    Friend Sub InItalian(ByVal action As Action)
        Dim culture As CultureInfo = Thread.CurrentThread.CurrentCulture
        Thread.CurrentThread.CurrentCulture = New CultureInfo("it-IT")
        Try
            action()
        Finally
            Thread.CurrentThread.CurrentCulture = culture
        End Try
    End Sub

End Module
