''' <summary>
''' Adds a client (ClientId 0) or edits the client with ClientId through ClientRepository. Answers
''' DialogResult.OK after a save, so frmClients reloads its list.
''' </summary>
Public Class frmClient

    ''' <summary>
    ''' Set in frmClient_Load and used as the caption of every message box this form shows.
    ''' </summary>
    Private _ApplicationName As String
    ''' <summary>
    ''' Decides in SaveClient between UpdateClient (above 0) and InsertClient (0 or less), and
    ''' becomes the Id of the model that GetControlValues builds.
    ''' </summary>
    Private _ClientId As Integer
    ''' <summary>
    ''' Only SetControlValues assigns this, so for a new client it keeps its default value and
    ''' SaveClient stamps Now instead.
    ''' </summary>
    Private _Created As DateTime
    Private ReadOnly _MessageMandatoryFields As String = "Füllen Sie bitte die Pflichtfelder Name, Adresszeile 1, PLZ, Ort und Ländercode aus."
    Private ReadOnly _MessageInvalidEmailAddress As String = "Die E-Mail-Adresse ist ungültig."
    ''' <summary>
    ''' {0} is filled by String.Format in SaveClient with the trimmed client name.
    ''' </summary>
    Private ReadOnly _MessageExistingClient As String = "Ein Mandant mit dem Namen {0} ist bereits vorhanden."

    Public Property ClientId() As Integer
        Get
            ClientId = _ClientId
        End Get
        Set(ByVal Value As Integer)
            _ClientId = Value
        End Set
    End Property

    Private Sub frmClient_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        _ApplicationName = GetApplicationName()

        ' ClientId must be set before the form is shown; 0 leaves the fields empty for a new client.
        If _ClientId > 0 Then
            GetClientData()
        End If
    End Sub

    ''' <summary>
    ''' The form closes with OK only when the client was saved; otherwise it stays open.
    ''' </summary>
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        ' AndAlso keeps SaveClient from running, and so from touching the repository, while a
        ' mandatory field or the e-mail address is rejected.
        If IsInputValid() AndAlso SaveClient() Then
            DialogResult = DialogResult.OK
        End If
    End Sub

#Region "Mandantendaten laden"
    Private Sub GetClientData()
        Dim ClientRepository As New ClientRepository()

        Try
            ' When GetClientById throws, only its message is shown; the fields keep whatever they
            ' held and the form stays open.
            SetControlValues(ClientRepository.GetClientById(_ClientId))
        Catch ex As Exception
            MessageBox.Show(ex.Message, _ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' The reverse of GetControlValues, field for field, so a new client field has to be added to
    ''' both methods and to the form.
    ''' </summary>
    Private Sub SetControlValues(Client As ClientModel)
        tboClientName.Text = Client.ClientName
        tboAddressLine1.Text = Client.AddressLine1
        tboAddressLine2.Text = Client.AddressLine2
        tboAddressLine3.Text = Client.AddressLine3
        tboPostalCode.Text = Client.PostalCode
        tboCity.Text = Client.City
        tboState.Text = Client.State
        tboCountryCode.Text = Client.CountryCode
        tboNameContactPerson.Text = Client.NameContactPerson
        tboTelephone.Text = Client.Telephone
        tboEmailAddress.Text = Client.EmailAddress
        tboVatID.Text = Client.VatID
        tboVatNumber.Text = Client.VatNumber
        tboCreditorId.Text = Client.CreditorId
        tboManagement.Text = Client.Management
        tboRegistryNumber.Text = Client.RegistryNumber
        tboRegistryCourt.Text = Client.RegistryCourt
        tboGln.Text = Client.Gln
        tboDuns.Text = Client.Duns
        tboVatExemptionReasonDomestic.Text = Client.VatExemptionReasonDomestic
        tboVatExemptionReasonEC.Text = Client.VatExemptionReasonEC
        tboVatExemptionReasonOutsideEC.Text = Client.VatExemptionReasonOutsideEC
        chkWithReverseCharge.Checked = Client.WithReverseCharge
        ' Kept for the update, which writes MndCreated again.
        _Created = Client.Created
    End Sub
#End Region

#Region "Mandantendaten speichern"
    Private Function GetControlValues() As ClientModel
        ' Every text is trimmed, and the country code is also upper-cased, so " de " is stored as
        ' "DE". Created is not set here; SaveClient adds it depending on insert or update.
        Return New ClientModel With {
            .Id = _ClientId,
            .ClientName = tboClientName.Text.Trim(),
            .AddressLine1 = tboAddressLine1.Text.Trim(),
            .AddressLine2 = tboAddressLine2.Text.Trim(),
            .AddressLine3 = tboAddressLine3.Text.Trim(),
            .PostalCode = tboPostalCode.Text.Trim(),
            .City = tboCity.Text.Trim(),
            .State = tboState.Text.Trim(),
            .CountryCode = tboCountryCode.Text.Trim().ToUpper(),
            .NameContactPerson = tboNameContactPerson.Text.Trim(),
            .Telephone = tboTelephone.Text.Trim(),
            .EmailAddress = tboEmailAddress.Text.Trim(),
            .VatID = tboVatID.Text.Trim(),
            .VatNumber = tboVatNumber.Text.Trim(),
            .CreditorId = tboCreditorId.Text.Trim(),
            .Management = tboManagement.Text.Trim(),
            .RegistryNumber = tboRegistryNumber.Text.Trim(),
            .RegistryCourt = tboRegistryCourt.Text.Trim(),
            .Gln = tboGln.Text.Trim(),
            .Duns = tboDuns.Text.Trim(),
            .VatExemptionReasonDomestic = tboVatExemptionReasonDomestic.Text.Trim(),
            .VatExemptionReasonEC = tboVatExemptionReasonEC.Text.Trim(),
            .VatExemptionReasonOutsideEC = tboVatExemptionReasonOutsideEC.Text.Trim(),
            .WithReverseCharge = chkWithReverseCharge.Checked
        }
    End Function

    ''' <summary>
    ''' Name, first address line, postal code, city and country code are stored as given (see
    ''' ClientRepository.InsertClient), so they must be filled in.
    ''' </summary>
    Private Function IsInputValid() As Boolean
        Dim Message As String = String.Empty

        ' The trimmed lengths are checked, so a field holding only spaces counts as empty,
        ' matching the trimmed values GetControlValues stores.
        If tboClientName.Text.Trim().Length = 0 OrElse tboAddressLine1.Text.Trim().Length = 0 OrElse
            tboPostalCode.Text.Trim().Length = 0 OrElse tboCity.Text.Trim().Length = 0 OrElse
            tboCountryCode.Text.Trim().Length = 0 Then
            Message = _MessageMandatoryFields
        ElseIf Not IsEmailAddressValid(tboEmailAddress.Text.Trim()) Then
            ' Only reached when all mandatory fields are filled, so the user sees at most one
            ' message per click.
            Message = _MessageInvalidEmailAddress
        End If

        ' An empty Message means both checks passed.
        If Message.Length > 0 Then
            MessageBox.Show(Message, _ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' A name that another client already has is refused. A new client gets the current time as
    ''' its creation date; an edited one keeps the date it was loaded with.
    ''' </summary>
    Private Function SaveClient() As Boolean
        ' Stays False when the name is refused or the repository throws, which leaves the form
        ' open in btnSave_Click.
        Dim Saved As Boolean
        Dim Client As ClientModel = GetControlValues()
        Dim ClientRepository As New ClientRepository()

        Try
            ' The duplicate check comes before either write, so a refused name never reaches
            ' UpdateClient or InsertClient.
            If ClientRepository.ExistsClient(_ClientId, Client.ClientName) Then
                MessageBox.Show(String.Format(_MessageExistingClient, Client.ClientName), _ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            ElseIf _ClientId > 0 Then
                ' Reapplies the creation date read in SetControlValues, because the model from
                ' GetControlValues carries none.
                Client.Created = _Created
                Saved = ClientRepository.UpdateClient(Client)
            Else
                ' Now is the local time of this machine.
                Client.Created = Now
                Saved = ClientRepository.InsertClient(Client)
            End If
        Catch ex As Exception
            ' Errors from ExistsClient, UpdateClient or InsertClient are shown rather than passed
            ' on; Saved then keeps the False it started with.
            MessageBox.Show(ex.Message, _ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

        Return Saved
    End Function
#End Region

End Class
