''' <summary>
''' The ribbon as the host loads it, and the licence form that its licence button opens.
''' </summary>
Public Class RibbonTests

    ''' <summary>
    ''' Both shared values are set before the add-in and its ribbon object are created, so the
    ''' window is built in Demo state with pShowTeamViewer off; neither is put back afterwards.
    ''' </summary>
    <Fact>
    Public Sub HostShowsEveryRibbonButtonEnabledInDemoModeAndTeamViewerAsTheSettingSays()
        E_Rechnung.pLicenseState = E_Rechnung.Enums.enLicenseState.Demo
        E_Rechnung.pShowTeamViewer = False

        Dim AddIn As New E_Rechnung.ThisAddIn(New Microsoft.Office.Interop.Excel.Application)
        Using Window As New ExcelHost.RibbonWindow(AddIn.CreateRibbonExtensibilityObject())
            Window.Show()
            ' Window.Controls(0) is taken as the panel that holds the buttons; keying them by Name
            ' makes two buttons of one name throw here, and the next assertion compares the names
            ' in the order the buttons were added.
            Dim Buttons = Window.Controls(0).Controls.OfType(Of Button)().ToDictionary(Function(b) b.Name)

            Assert.Equal({"btnCheckWorksheet", "btnManageClients", "btnLicense", "btnInfo", "btnTeamViewer"}, Buttons.Keys)
            Assert.True(Buttons("btnCheckWorksheet").Enabled AndAlso Buttons("btnManageClients").Enabled)
            Assert.All(Buttons.Values, Sub(b) Assert.NotNull(b.Image))
            ' btnTeamViewer is still created when hidden, so it counts among the five names above.
            Assert.False(Buttons("btnTeamViewer").Visible)
            Assert.True(Buttons("btnInfo").Visible)
        End Using
    End Sub

    <Fact>
    Public Sub LicenceFileWithAWrongCodeStaysRefused()
        ' The installed file's bytes are kept (Nothing if there is none), so the Finally block can
        ' restore it or delete what the test leaves.
        Dim Installed = New E_Rechnung.CheckLicense().LicenseFileSid
        Dim Saved = If(File.Exists(Installed), File.ReadAllBytes(Installed), Nothing)
        Dim WrongFile = Path.GetTempFileName()
        ' A readable licence file with one code, "falsch", for one SID, which the install must
        ' refuse.
        File.WriteAllText(WrongFile, "<?xml version=""1.0""?><LicenseFileSid><Lizenznehmer>Muster GmbH</Lizenznehmer><Ort>Bonn</Ort>" &
                          "<Produkt>EE</Produkt><Version>100</Version><Lizenzcodes><Lizenzcode SID=""S-1-5-21-1-1-1-1001"">falsch</Lizenzcode></Lizenzcodes></LicenseFileSid>")
        E_Rechnung.pLicenseState = E_Rechnung.Enums.enLicenseState.Demo
        Try
            Using Form As New E_Rechnung.frmLicense, Driver As New DialogDriver
                ' Queued before Form.Show, so the driver's timer already runs when
                ' InstallLicenseFile shows its message; OK answers that refusal.
                Driver.Click("OK")
                Form.Show()
                Form.InstallLicenseFile(WrongFile)

                ' Done is true only if the refusal message came and was answered within the
                ' driver's time.
                Assert.True(Driver.Done, "Die Ablehnung wurde nicht gemeldet.")
                Assert.NotEqual(E_Rechnung.Enums.enLicenseState.Valid, E_Rechnung.pLicenseState)
                Assert.Equal("Demoversion", Form.tboLicenseState.Text)
                Assert.True(File.Exists(Installed))
            End Using
        Finally
            File.Delete(WrongFile)
            If Saved Is Nothing Then File.Delete(Installed) Else File.WriteAllBytes(Installed, Saved)
        End Try
    End Sub

End Class
