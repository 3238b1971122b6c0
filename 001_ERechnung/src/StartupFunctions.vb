' Provides startup helpers that read a registry flag for the remote-support button and load
' license data into shared state.
Imports Microsoft.Office.Interop.Excel

Imports Microsoft.Office.Interop

Public Class StartupFunctions
    Public Shared Function CheckRegistryKeyTeamViewer() As Boolean
        Dim reg As New Registry
        Dim RetValue As Boolean
        ' Only a DWORD value of 0 shows the button; any other value hides it.
        If reg.GetRegistryValueDwordLocalMachine("Software\IT-Service Telnodex\E-Rechnung", "HideTeamViewer") = 0 Then
            RetValue = True
        Else
            RetValue = False
        End If
        Return RetValue
    End Function

    ''' <summary>
    ''' Async Sub runs fire-and-forget, so until the check finishes the shared license fields keep
    ''' their previous values; any failure falls back to Demo with a stored message.
    ''' </summary>
    Public Shared Async Sub CheckLicense()
        Dim Lic As New CheckLicense
        Try
            With Lic
                Await .PerformLicenseCheck()
                pLicenseState = .LicenseState
                pLicenseeName = .Licensee
                pLicenseeCity = .City
            End With
        Catch ex As Exception
            pLicenseErrorMessage = "Der Lizenzschlüssel konnte nicht geprüft werden." & Environment.NewLine & ex.Message
            pLicenseState = Enums.enLicenseState.Demo
        End Try
    End Sub

End Class
