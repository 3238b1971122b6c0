''' <summary>
''' The add-in's start as the host runs it: Globals.ThisAddIn set to a new ThisAddIn, then
''' ThisAddIn_Startup.
''' </summary>
Public Class StartupTests

    ''' <summary>
    ''' Only the HideTeamViewer value under this key is written and removed; the key itself stays.
    ''' </summary>
    Private Const _cTeamViewerKey As String = "Software\IT-Service Telnodex\E-Rechnung"

    ''' <summary>
    ''' Same order as the host: Globals.ThisAddIn is set first, then ThisAddIn_Startup runs on that
    ''' instance.
    ''' </summary>
    Private Shared Sub StartAddIn()
        E_Rechnung.Globals.ThisAddIn = New E_Rechnung.ThisAddIn(New Microsoft.Office.Interop.Excel.Application)
        E_Rechnung.Globals.ThisAddIn.ThisAddIn_Startup()
    End Sub

    <Fact>
    Public Sub LicenceCheckAtStartupEndsInDemoWithItsMessage()
        ' NotValid and no message to start from, so Demo and a message afterwards can only come
        ' from the startup.
        E_Rechnung.pLicenseState = E_Rechnung.Enums.enLicenseState.NotValid
        E_Rechnung.pLicenseErrorMessage = Nothing

        StartAddIn()

        Assert.Equal(E_Rechnung.Enums.enLicenseState.Demo, E_Rechnung.pLicenseState)
        ' Only the message's first line is checked; what follows the line break isn't.
        Assert.StartsWith("Der Lizenzschlüssel konnte nicht geprüft werden." & Environment.NewLine, E_Rechnung.pLicenseErrorMessage)
    End Sub

    <Theory>
    <InlineData(0, True)>
    <InlineData(1, False)>
    Public Sub HideTeamViewerZeroShowsTeamViewerAnyOtherValueHidesIt(HideTeamViewer As Integer, Shown As Boolean)
        Using key = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(_cTeamViewerKey)
            key.SetValue("HideTeamViewer", HideTeamViewer, Microsoft.Win32.RegistryValueKind.DWord)
        End Using
        ' Starts as the opposite of the expected result, so the assertion passes only if the
        ' startup sets it.
        E_Rechnung.pShowTeamViewer = Not Shown
        Try
            StartAddIn()

            Assert.Equal(Shown, E_Rechnung.pShowTeamViewer)
        Finally
            Using key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(_cTeamViewerKey, True)
                ' False lets DeleteValue pass quietly when the value is already gone.
                key.DeleteValue("HideTeamViewer", False)
            End Using
        End Try
    End Sub

End Class
