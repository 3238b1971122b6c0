Imports System.Drawing.Text
Imports System.IO
Imports System.Net
Imports System.Net.Http
Imports System.Runtime.DesignerServices
Imports System.Security.Cryptography
Imports System.Text
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq


''' <summary>
''' Decides whether the current user is licensed, by one of two paths. If a per-user XML license
''' file exists, the user's SID must appear in it with a matching AES-derived code. Otherwise the
''' SID is looked up over HTTP, and the result is cached in user settings until a next-check date.
''' PerformLicenseCheck is the entry point, and callers read the outcome from LicenseState,
''' LicenseError, ErrorMessage and the licensee properties.
''' </summary>
Public Class CheckLicense
    Private _Info As String = Nothing
    ''' <summary>
    ''' GetLicenseSidInformation fills this list from the file's Lizenzcodes, and CheckLicenseSid
    ''' iterates it, so the file must be loaded before any SID check runs.
    ''' </summary>
    Private _LicenseCodesSid As List(Of LizenzcodeSidModel) = Nothing
    Private _LicenseFileSid As String
    Private _Licensee As String
    ''' <summary>
    ''' GetCustomer sets this when the service answered BadRequest or InternalServerError.
    ''' CheckUserLicense reads it to keep the service's own message instead of replacing it with the
    ''' generic one.
    ''' </summary>
    Private _IsAccessError As Boolean
    Const _cZero As String = "0"
    Const _cUnderScore As String = "_"
    Const _cErrorMessageWrongVersion = "Die Lizenz gilt nicht für die installierte Version {0}."
    Const _cErrorMessageLicenseVersionNotNumeric = "Die zu prüfende Versionsnummer ist nicht numerisch."
    ''' <summary>
    ''' Edition types are 0 for standard and 1 for pro. GenerateSidCode adds the edition to the
    ''' plaintext only when the type is not 0.
    ''' </summary>
    Const _cEditionTypeStandard = "0" ' Standard entspricht 0 im Lizenzcodegenerator.
    Const _cEditionTypePro As Integer = 1 ' Pro entspricht 1 im Lizenzcodegenerator
    Const _cProEdition = "P"
    Private _ErrorMessage As String
    Public Property LicenseFileSid As String
        Get
            Return _LicenseFileSid
        End Get
        Set(Value As String)
            _LicenseFileSid = Value
        End Set
    End Property
    Public ReadOnly Property ErrorMessage As String
        Get
            Return _ErrorMessage
        End Get
    End Property
    Public ReadOnly Property ExistsLicenseFileSid As String
        Get
            Return _ErrorMessage
        End Get
    End Property
    Public Property Licensee As String
        Get
            Return _Licensee
        End Get
        Set(Value As String)
            _Licensee = Value
        End Set
    End Property
    Private _City As String
    Public Property City As String
        Get
            Return _City
        End Get
        Set(Value As String)
            _City = Value
        End Set
    End Property
    ''' <summary>
    ''' Only CheckIfLicenseFileSidExists sets this flag, and it decides whether the file path or the
    ''' online path supplies the license.
    ''' </summary>
    Private _ExistsLicenseFileSid As Boolean
    Private _LicenseVersion As String
    Public Property LicenseVersion As String
        Get
            Return _LicenseVersion
        End Get
        Set(Value As String)
            _LicenseVersion = Value
        End Set
    End Property
    Private _ProductCode As String
    Public Property ProductCode As String
        Get
            Return _ProductCode
        End Get
        Set(Value As String)
            _ProductCode = Value
        End Set
    End Property
    Private _EditionType As Integer
    Public Property EditionType As Integer
        Get
            Return _EditionType
        End Get
        Set(Value As Integer)
            _EditionType = Value
        End Set
    End Property
    Private _Edition As String
    Public Property Edition As String
        Get
            Return _Edition
        End Get
        Set(value As String)
            _Edition = value
        End Set
    End Property
    ''' <summary>
    ''' The default Date value stands for "no end date", so the "&gt; Nothing" tests elsewhere ask
    ''' whether an end date is set at all.
    ''' </summary>
    Private _EditionValidTo As Date
    Public Property EditionValidTo As Date
        Get
            Return _EditionValidTo
        End Get
        Set(Value As Date)
            _EditionValidTo = Value
        End Set
    End Property
    Private _LicenseState As Integer
    Public Property LicenseState As Integer
        Get
            Return _LicenseState
        End Get
        Set(value As Integer)
            _LicenseState = value
        End Set
    End Property
    Private _LicenseError As String
    Public Property LicenseError As String
        Get
            Return _LicenseError
        End Get
        Set(Value As String)
            _LicenseError = Value
        End Set
    End Property
    Private _ExistsSidInLicenseFile As Boolean
    Public ReadOnly Property ExistsSidInLicenseFile As Boolean
        Get
            Return _ExistsSidInLicenseFile
        End Get
    End Property

    ''' <summary>
    ''' Resolves the full license file path once, at construction. It stays Nothing if either folder
    ''' level could not be found or created.
    ''' </summary>
    Public Sub New()
        Me._LicenseFileSid = GetLicenseFileSid(Functions.GetLicenseFileSid)
    End Sub
    ''' <summary>
    ''' Builds the path as application data, then developer folder, then application folder, then
    ''' file name, creating each folder when missing. It returns Nothing if either folder step
    ''' fails, and callers then treat the file as absent.
    ''' </summary>
    Function GetLicenseFileSid(LicenseFilename As String) As String
        Dim Result As String = Nothing
        Dim _PathAppData As String = Functions.GetFolderApplicationData
        _PathAppData = Path.Combine(_PathAppData, Functions.GetDeveloper)
        If Functions.DirectoryExistsOrCreated(_PathAppData) Then
            _PathAppData = Path.Combine(_PathAppData, Functions.GetApplicationName)
            If Functions.DirectoryExistsOrCreated(_PathAppData) Then
                Result = Path.Combine(_PathAppData, LicenseFilename)
            End If
        End If
        Return Result
    End Function
    ''' <summary>
    ''' Does nothing unless the file was found. It then loads and validates the file. A False result
    ''' at either step, or an exception, marks the license NotValid with a generic message.
    ''' Exceptions are rethrown carrying only the original message.
    ''' </summary>
    Sub CheckLicenseFileSid()
        Dim success As Boolean = True
        Dim msgerror = "Die Lizenz ist ungültig."
        If _ExistsLicenseFileSid Then
            modDefinitions.pExistsLicenseFileSid = True
            Try
                If GetLicenseSidInformation() Then
                    If IsLicenseSidValid() Then
                        _LicenseState = Enums.enLicenseState.Valid
                    Else
                        success = False
                    End If
                Else
                    success = False
                End If
            Catch ex As Exception
                success = False
                ' The Finally block still runs before this exception leaves the method, so
                ' LicenseState is already NotValid when the caller sees the error.
                Throw New Exception(ex.Message)
            Finally
                If Not success Then
                    _LicenseState = Enums.enLicenseState.NotValid
                    _LicenseError = msgerror
                End If

            End Try
        End If

    End Sub
    ''' <summary>
    ''' Deserializes the XML file and copies the codes, licensee, city and version into fields. It
    ''' returns only True, because every failure is thrown as an exception, including a path that is
    ''' Nothing.
    ''' </summary>
    Public Function GetLicenseSidInformation() As Boolean
        Dim Result As Boolean = True
        Dim msgerror As String = "Die Lizenzdatei wurde nicht angegeben."
        If Not _LicenseFileSid Is Nothing Then
            Try
                Dim File As New LicenseFileSid
                Dim serializer As New System.Xml.Serialization.XmlSerializer(File.GetType)
                Dim reader As New StreamReader(_LicenseFileSid)
                ' The instance created above only supplies the type for the serializer, and the
                ' deserialized object replaces it.
                File = Nothing
                File = serializer.Deserialize(reader)
                reader.Close()
                With File
                    _LicenseCodesSid = .Lizenzcodes
                    _Licensee = .Lizenznehmer
                    _City = .Ort
                    _LicenseVersion = .Version.ToString
                End With
            Catch ex As Exception
                Result = False
                Throw New Exception(ex.Message)
            End Try
        Else
            Result = False
            Throw New Exception(msgerror)
        End If

        Return Result
    End Function
    ''' <summary>
    ''' When the path is Nothing the flag keeps its previous value, which is False on a fresh
    ''' instance.
    ''' </summary>
    Private Sub CheckIfLicenseFileSidExists()
        If Not _LicenseFileSid Is Nothing Then _ExistsLicenseFileSid = File.Exists(_LicenseFileSid)
    End Sub
    ''' <summary>
    ''' Clears the found-flag before each check and delegates with the current user's SID. When the
    ''' SID is empty, no Return runs and the function yields Boolean's default, False.
    ''' </summary>
    Public Function IsLicenseSidValid() As Boolean
        _ExistsSidInLicenseFile = False
        Dim hClient = Functions.GetSidCurrentUser
        If Not String.IsNullOrEmpty(hClient) Then
            Return CheckLicenseSid(hClient)
        End If
    End Function

    ''' <summary>
    ''' Looks for an entry whose SID equals Sid, ignoring case. It then regenerates the expected
    ''' code from the lowercased SID and product code, the installed license version and the edition
    ''' type, and compares it to the stored code case-insensitively. A matching code also needs the
    ''' file's Version to equal the installed version exactly. For example, a file Version of "3"
    ''' with installed version 3 gives True, while "3" with installed version 4 gives False and
    ''' names 4 in the message.
    ''' </summary>
    Public Function CheckLicenseSid(Sid As String) As Boolean
        Dim Result As Boolean
        Dim msgUserNotFound As String = "Die zu prüfende SID befindet sich nicht in der Lizenzdatei."
        _ErrorMessage = Nothing
        Dim LicenseVersion = Functions.GetLicenseVersion()
        Dim ProductCode = Functions.GetProductCode()
        For Each LicenseCodeSid In _LicenseCodesSid
            ' Several entries may carry the same SID. The loop passes over entries whose code
            ' differs and stops at the first one whose code matches.
            If String.Compare(Sid, LicenseCodeSid.SID, True) = 0 Then
                _ExistsSidInLicenseFile = True
                If String.Compare(GenerateSidCode(Sid.ToLower, ProductCode.ToLower, LicenseVersion.ToString, "LICENSE_CODE_SECRET", _EditionType), LicenseCodeSid.Lizenzcode, True) = 0 Then
                    Result = True
                    Exit For
                End If
            End If
        Next
        ' This message is set only when no entry had the SID. A SID found with a wrong code leaves
        ' ErrorMessage as Nothing.
        If Not ExistsSidInLicenseFile Then _ErrorMessage = msgUserNotFound
        If Result Then
            Dim LicenseVersionNumber As Integer
            ' Here the version must be equal. The online path in CheckUserLicense also accepts a
            ' newer version.
            If Integer.TryParse(_LicenseVersion, LicenseVersionNumber) Then
                If LicenseVersion <> LicenseVersionNumber Then
                    Result = False
                    _ErrorMessage = String.Format(_cErrorMessageWrongVersion, LicenseVersion)
                End If
            Else
                Result = False
                _ErrorMessage = _cErrorMessageLicenseVersionNotNumeric
            End If
        End If
        Return Result
    End Function
    ''' <summary>
    ''' Builds the plaintext as sid_product_version, and for a non-standard edition appends
    ''' _edition, then encrypts it and returns Base64. For example, with SID "s-1-5-21", product
    ''' "er", version 2 and the standard edition, the plaintext is "s-1-5-21_er_2". The branch reads
    ''' the field _EditionType, which is the same value CheckLicenseSid passes as EditionType.
    ''' </summary>
    Private Function GenerateSidCode(Sid As String, ProgramCode As String, Version As String, pwd As String, EditionType As Integer) As String
        Dim bytesToBeEncrypted() As Byte
        Dim ptext As String
        If _EditionType = 0 Then ' Standard
            ptext = Sid & _cUnderScore & ProgramCode & _cUnderScore & Version
        Else
            ptext = Sid & _cUnderScore & ProgramCode & _cUnderScore & Version & _cUnderScore & EditionType.ToString
        End If

        bytesToBeEncrypted = Encoding.UTF8.GetBytes(ptext)
        Dim bytesToBeEncryptedPwd() As Byte
        bytesToBeEncryptedPwd = Encoding.UTF8.GetBytes(pwd)
        Dim SaltBytes() As Byte = New Byte() {&H0, &H0, &H0, &H0, _
                                              &H0, &H0, &H0, &H0}

        ' Hash the password with SHA256.
        bytesToBeEncryptedPwd = SHA256.Create().ComputeHash(bytesToBeEncryptedPwd)
        ' The key and IV come only from the password and a fixed salt, so equal inputs always give
        ' equal output. That determinism is what lets the result be compared with a stored license
        ' code.
        Dim bytesEncrypted() As Byte = AES_Encrypt(bytesToBeEncrypted, bytesToBeEncryptedPwd, SaltBytes)

        'String erzeugen
        Return Convert.ToBase64String(bytesEncrypted)
    End Function
    ''' <summary>
    ''' Draws key and IV from one PBKDF2 stream with 1000 iterations and encrypts in CBC mode with
    ''' the default padding. It returns the ciphertext bytes only.
    ''' </summary>
    Private Function AES_Encrypt(ByVal bytesToBeEncrypted() As Byte, ByVal passwordBytes() As Byte, ByVal SaltBytes() As Byte) As Byte()
        Dim encryptedBytes() As Byte = Nothing
        ' "Using" invokes Dispose,
        ' and Dispose will get called on exiting the using block, even if 
        ' the function is done, or you return out of the using 
        ' statement.
        Using ms As New MemoryStream()

            Using AES As New RijndaelManaged()
                AES.KeySize = 256
                AES.BlockSize = 128

                Dim key = New Rfc2898DeriveBytes(passwordBytes, SaltBytes, 1000)
                ' KeySize / 8 gives 32 key bytes. GetBytes continues the same stream, so the IV is
                ' the next 16 bytes (BlockSize 128 / 8).
                AES.Key = key.GetBytes(AES.KeySize / 8)
                AES.IV = key.GetBytes(AES.BlockSize / 8)

                AES.Mode = CipherMode.CBC

                Using cs As New CryptoStream(ms, AES.CreateEncryptor(),
                    CryptoStreamMode.Write)

                    cs.Write(bytesToBeEncrypted, 0, bytesToBeEncrypted.Length)
                    ' Closing the CryptoStream writes the final padded block. MemoryStream.ToArray
                    ' still works after the stream is closed.
                    cs.Close()
                End Using
                encryptedBytes = ms.ToArray()
            End Using
        End Using
        Return encryptedBytes
    End Function

    ''' <summary>
    ''' Returns False, which skips the online check, only when the stored next-check date decrypts
    ''' to an accepted date later than today. A missing, unreadable or rejected value forces a
    ''' check.
    ''' </summary>
    Private Function MustLicenseBeChecked() As Boolean
        Dim Result As Boolean = True
        Dim Nextcheck As Date
        Dim NextCheckString = Functions.GetVBSetting(Functions.GetRegKeyNextCheck)
        If Not String.IsNullOrEmpty(NextCheckString) Then
            Nextcheck = GetDateFromUserSettingsStringEncrypted(NextCheckString)
            ' A rejected or unparsable value comes back as the default Date, which fails this
            ' test.
            If Nextcheck > Nothing Then
                If Nextcheck > Today Then Result = False
            End If
        End If
        Return Result
    End Function
    ''' <summary>
    ''' Decrypts the stored string through CheckDate. It accepts the date only when it is no later
    ''' than today plus the check interval plus 2 days, and otherwise returns the default Date. For
    ''' example, with a 7-day interval, dates up to today + 9 days are kept.
    ''' </summary>
    Private Function GetDateFromUserSettingsStringEncrypted(StringToCheck As String) As Date
        Dim result As Date
        Dim OneCheckDate As New CheckDate
        Dim OneDate As Date
        OneCheckDate.EncryptedDate = StringToCheck
        If Date.TryParse(OneCheckDate.DecryptNextCheckDate, OneDate) Then
            If OneDate <= Today.AddDays(Functions.GetNextCheckInDays + 2) Then result = OneDate
        End If
        Return result
    End Function
    ''' <summary>
    ''' Stores the next-check date (today plus the interval, encrypted), the licensee and the city.
    ''' For pro it also writes the edition marker and, when set and before the far-future cap, the
    ''' encrypted end date. For any other edition it deletes the edition key.
    ''' </summary>
    Private Sub WriteUserSettings()
        Functions.WriteVBSettings(Functions.GetRegKeyNextCheck, Functions.GetNextCheckStringEncrypted(Today.AddDays(Functions.GetNextCheckInDays)))
        Functions.WriteVBSettings(Functions.GetRegKeyLicensee, _Licensee)
        Functions.WriteVBSettings(Functions.GetRegKeyCity, _City)
        Dim MaxDate As Date
        If _EditionType = _cEditionTypePro Then
            Functions.WriteVBSettings(Functions.GetRegKeyEdition, _cProEdition)
            MaxDate = New Date(2099, 12, 31)
            If _EditionValidTo > Nothing AndAlso _EditionValidTo < MaxDate Then
                Functions.WriteVBSettings(Functions.GetRegKeyEditionValidTo, Functions.GetNextCheckStringEncrypted(_EditionValidTo))
            End If
        Else
            Functions.DeleteVBSetting(Functions.GetRegKeyEdition)
        End If
    End Sub

    ''' <summary>
    ''' Restores the licensee data from user settings without contacting the service, and marks the
    ''' license Valid. A pro edition drops to standard if _EditionValidTo already holds a past date.
    ''' </summary>
    Private Sub GetLicenseInformationFromUserSettings()
        _LicenseState = Enums.enLicenseState.Valid
        _Licensee = Functions.GetVBSetting(Functions.GetRegKeyLicensee)
        _City = Functions.GetVBSetting(Functions.GetRegKeyCity)
        _Edition = Functions.GetVBSetting(Functions.GetRegKeyEdition)
        _EditionType = GetEditionType()
        If _EditionType = _cEditionTypePro Then
            If _EditionValidTo > Nothing Then
                If _EditionValidTo < Today Then
                    _EditionType = 0
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Case-insensitive "P" maps to pro (1). Anything else, including Nothing, gives 0.
    ''' </summary>
    Private Function GetEditionType() As Integer
        Dim result As Integer
        If String.Compare(_Edition, _cProEdition, True) = 0 Then
            result = _cEditionTypePro
        End If
        Return result
    End Function

    ''' <summary>
    ''' The existence check must run first, because it sets the flag that both later steps read. The
    ''' database step returns at once when the file exists.
    ''' </summary>
    Public Async Function PerformLicenseCheck() As Task
        CheckIfLicenseFileSidExists()
        CheckLicenseFileSid()
        Await CheckLicenseSidDatabase()

    End Function
    ''' <summary>
    ''' Runs the online path only when there is no license file. While the cached next-check date
    ''' lies in the future, the stored settings are used instead. On success it publishes the result
    ''' to the module-level values and rewrites the settings. On failure it returns without changing
    ''' LicenseState or writing settings, so the next run checks again.
    ''' </summary>
    Private Async Function CheckLicenseSidDatabase() As Task
        Dim IsValid As Boolean
        Dim user As String = Functions.GetSidCurrentUser
        If _ExistsLicenseFileSid Then Return
        If Not MustLicenseBeChecked() Then
            GetLicenseInformationFromUserSettings()
            Return
        End If
        ' An empty SID is passed through as is, and CheckUserLicense returns False for it.
        IsValid = Await CheckUserLicense(user)
        If Not IsValid Then Return
        _LicenseState = Enums.enLicenseState.Valid
        pLicenseeName = _Licensee
        pLicenseeCity = _City
        pLicenseState = Enums.enLicenseState.Valid
        WriteUserSettings()
    End Function

    ''' <summary>
    ''' Fetches the customer record, copies its fields, and downgrades pro to standard when its end
    ''' date has passed. It succeeds when the service version is at least the installed one: "5"
    ''' against 4 is True, "3" against 4 is False. Errors are stored in ErrorMessage rather than
    ''' thrown.
    ''' </summary>
    Private Async Function CheckUserLicense(sid As String) As Task(Of Boolean)
        Dim Result As Boolean = False
        _ErrorMessage = Nothing

        If String.IsNullOrEmpty(sid) Then Return Result

        Dim OneCustomer As LicenseSidModel
        Try
            OneCustomer = Await GetCustomer(sid)
            If OneCustomer IsNot Nothing Then
                _Licensee = OneCustomer.CustomerName
                _City = OneCustomer.City
                _LicenseVersion = OneCustomer.Version
                _EditionType = OneCustomer.EditionType
                _EditionValidTo = OneCustomer.EditionValidTo
                If _EditionType = _cEditionTypePro Then
                    If _EditionValidTo > Nothing Then
                        If _EditionValidTo < Today Then
                            _EditionType = 0
                        End If
                    End If
                End If
                Dim LicenseVersionNumber As Integer
                If Integer.TryParse(_LicenseVersion, LicenseVersionNumber) Then
                    If LicenseVersionNumber >= Functions.GetLicenseVersion() Then
                        Result = True
                    End If
                End If
            Else
                ' An access error keeps the body GetCustomer stored. NotFound, unlisted status
                ' codes and an empty record get the generic message.
                If _IsAccessError Then
                    _ErrorMessage = _ErrorMessage
                Else
                    _ErrorMessage = "Die Lizenz konnte nicht abgerufen werden."
                End If
            End If

        Catch ex As Exception
            _ErrorMessage = ex.Message
        End Try
        Return Result
    End Function

    ''' <summary>
    ''' Posts {"sid": ...} as JSON and maps the status code. 200 gives the deserialized model. 400
    ''' and 500 store the body as the message and flag an access error. 404 stores the body without
    ''' the flag. Any other status returns Nothing with no message. Exceptions are rethrown
    ''' unchanged.
    ''' </summary>
    Public Async Function GetCustomer(Sid As String) As Task(Of LicenseSidModel)

        Dim JSonObject As JObject
        Dim Response As HttpResponseMessage
        Dim Customer As LicenseSidModel = Nothing
        Dim Content As HttpContent
        Dim StringContent As StringContent
        _IsAccessError = False

        Try
            JSonObject = New JObject(New JProperty("sid", Sid))
            Dim json = JSonObject.ToString
            StringContent = New StringContent(json, Encoding.UTF8, "application/json")
            ' This sets the protocol for the whole process, not only this request.
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12
            Using client As New HttpClient()
                Response = Await client.PostAsync("https://license.example/api/GetLicenseVersionEditionEInvoice?code=YOUR_FUNCTION_KEY", StringContent)
                Using Response
                    Content = Response.Content
                    Using Content
                        Dim responseContent = Await Content.ReadAsStringAsync
                        If Response.StatusCode = HttpStatusCode.OK Then
                            ' A JSON body of "null" deserializes to Nothing, which
                            ' CheckUserLicense treats as a missing customer.
                            Customer = JsonConvert.DeserializeObject(Of LicenseSidModel)(responseContent)
                        ElseIf Response.StatusCode = HttpStatusCode.BadRequest Then
                            _ErrorMessage = responseContent
                            _IsAccessError = True
                        ElseIf Response.StatusCode = HttpStatusCode.InternalServerError Then
                            _ErrorMessage = responseContent
                            _IsAccessError = True
                        ElseIf Response.StatusCode = HttpStatusCode.NotFound Then
                            _ErrorMessage = responseContent 'Benutzer nicht gefunden
                        End If
                    End Using
                End Using
            End Using

        Catch ex As Exception
            Throw
        End Try
        Return Customer
    End Function


End Class
