''' <summary>
''' Shows the licence state of the add-in and installs a licence file. The installed file is
''' checked again through StartupFunctions.CheckLicense, exactly as at start-up.
''' </summary>
Public Class frmLicense
    Private _ApplicationName As String
    Private Const _cSubjectLicenseRequest As String = "Lizenzanfrage E-Rechnung"

    Private Sub frmLicense_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        _ApplicationName = GetApplicationName()
        SetControlValues()
    End Sub

    Private Sub SetControlValues()
        tboLicenseState.Text = GetLicenseStateText()
        tboLicensee.Text = pLicenseeName
        tboCity.Text = pLicenseeCity
        tboMessage.Text = pLicenseErrorMessage
    End Sub

    Private Function GetLicenseStateText() As String
        Select Case pLicenseState
            Case Enums.enLicenseState.Valid
                Return "Lizenziert"
            Case Enums.enLicenseState.NotValid
                Return "Lizenz ungültig"
            Case Else
                Return "Demoversion"
        End Select
    End Function

    Private Sub btnInstallLicense_Click(sender As Object, e As EventArgs) Handles btnInstallLicense.Click
        With ofdLicenseFile
            .CheckFileExists = True
            .Filter = $"Lizenzdatei ({GetLicenseFileSid()})|*.xml"
            .Title = "Wählen Sie bitte die Lizenzdatei aus."
            If .ShowDialog() = DialogResult.OK Then
                InstallLicenseFile(.FileName)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Copies the file to the place CheckLicense reads it from and runs the licence check again.
    ''' A file that the check does not accept leaves the add-in in its unlicensed state.
    ''' </summary>
    Public Sub InstallLicenseFile(LicenseFilename As String)
        Try
            CopyFile(LicenseFilename, New CheckLicense().LicenseFileSid)
        Catch ex As Exception
            MessageBox.Show(ex.Message, _ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End Try

        StartupFunctions.CheckLicense()
        SetControlValues()
        If pLicenseState <> Enums.enLicenseState.Valid Then
            MessageBox.Show("Die Lizenzdatei wurde nicht angenommen." & Environment.NewLine & pLicenseErrorMessage, _ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

    Private Sub btnRequestLicense_Click(sender As Object, e As EventArgs) Handles btnRequestLicense.Click
        Dim Mail As New EmailClient With {.EmailAddress = GetEmailAddressSelvevik(), .Subject = _cSubjectLicenseRequest}
        Try
            Mail.CreateEmail()
        Catch ex As Exception
            MessageBox.Show(ex.Message, _ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Close()
    End Sub
End Class
