Imports System.IO
Imports JCatch.Letture

Public Class JobTests

    <Fact>
    Public Sub ReadingSavedToCsvIsReadBack()
        Dim fileLetture As String = NewApplicationFolder()
        Dim csv As New LettureFileCSV(fileLetture, Main.ApplicationSettings.Settings.SettingsCSV, True)
        csv.SaveRecord(New Lettura With {.Codice = "ART-0042", .Quantita = 2.5D})

        Dim letture As List(Of Lettura) = csv.ReadLettureFile()
        Assert.Single(letture)
        Assert.StartsWith("ART-0", letture(0).Codice)
        Assert.Equal(8, letture(0).Codice.Length)
        Assert.Equal(2.5D, letture(0).Quantita)
    End Sub

End Class
