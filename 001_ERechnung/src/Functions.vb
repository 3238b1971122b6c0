' Collects shared helpers for an invoicing application: constants and getters for the dialog
' caption, settings-key names and file names, plus thin wrappers around VB registry settings, OLE
' DB connection strings, file and folder operations and message boxes. Parsing helpers pull
' invoice fields out of user text (postal code, city, street, country code, euro and percent
' amounts), and formatting helpers write decimals with en-US culture and a fixed number of places.
' GetConnectionStringAccess works only after the AccessDatabase value has been saved through
' WriteVBSettings, because it reads that path back through GetVBSetting. Buyer references are
' checked first by structure and then by a mod-97 check value, and date check strings combine a
' weighted date sum with the date itself.
Imports System
Imports System.Data.OleDb
Imports System.Diagnostics
Imports System.Globalization
Imports System.IO
Imports System.Net.Mail
Imports System.Numerics
Imports System.Reflection
Imports System.Security.Principal
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Windows.Forms

Public Class Functions
    ''' <summary>
    ''' Used as the caption of every message box and, together with _cDeveloper, as the two-level
    ''' key under which GetVBSetting, WriteVBSettings and DeleteVBSetting store values; changing
    ''' either string makes previously saved settings unreachable.
    ''' </summary>
    Private Const _cApplicationName As String = "E-Rechnung"
    Private Const _cDeveloper As String = "IT-Service Telnodex"
    ''' <summary>
    ''' Names of single values inside that settings section; callers get them through the public
    ''' getters below, so reads and writes always use the same spelling.
    ''' </summary>
    Private Const _cRegKeyAccessDatabase As String = "AccessDatabase"
    Private Const _cRegKeyDatabaseVersion As String = "DatabaseVersion"
    Private Const _cRegKeyControlWorksheet As String = "ControlWorksheet"
    Private Const _cRegKeyCreateMail As String = "CreateMail"
    Private Const _cRegKeyOpenPdfFile As String = "OpenPdfFile"
    Private Const _cRegKeyEmailAddress As String = "EmailAddress"
    Private Const _cRegKeyDirectory As String = "Directory"
    Private Const _cRegKeyNextCheck As String = "NextCheck"
    Private Const _cRegKeyLicensee As String = "Lizenznehmer"
    Private Const _cRegKeyCity As String = "Ort"
    Private Const _cRegKeyEdition As String = "Edition"
    Private Const _cRegKeyEditionValidTo As String = "EditionValidTo"
    ''' <summary>
    ''' Only exposed through GetNextCheckInDays; nothing in this class adds it to a date itself.
    ''' </summary>
    Private Const _cNextCheckInDays As Integer = 7

    Private Const _cAccessDatabaseFilename As String = "E_Rechnung.accdb"
    Private Const _cLicenseFileSid As String = "SELVEVIK_Lizenz_SID.xml"
    Private Const _cLicenseVersion As String = "100"
    Private Const _cProductCode = "EE"
    ''' <summary>
    ''' Format string with one placeholder, filled by DirectoryExistsOrCreated with the folder path
    ''' that could not be created.
    ''' </summary>
    Private Const _cErrorDirectory As String = "Der Ordner {0} konnte nicht angelegt werden."
    Private Const _cEmailAddressSelvevik As String = "info@software-support.example"

    ''' <summary>
    ''' Button2 makes No the default, so pressing Enter declines rather than confirms.
    ''' </summary>
    Public Shared Function AskUser(Question As String) As DialogResult
        Return MessageBox.Show(Question, _cApplicationName, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
    End Function

    ''' <summary>
    ''' As in AskUser, No is the default button, so a hasty Enter never answers Yes.
    ''' </summary>
    Public Shared Function AskUserYesNoCancel(Question As String) As DialogResult
        Return MessageBox.Show(Question, _cApplicationName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
    End Function

    ''' <summary>
    ''' The parameterless getters below only return the private constants above, so other classes
    ''' can read them but not change them.
    ''' </summary>
    Public Shared Function GetApplicationName() As String
        Return _cApplicationName
    End Function

    Public Shared Function GetDeveloper() As String
        Return _cDeveloper
    End Function

    Public Shared Function GetLicenseFileSid() As String
        Return _cLicenseFileSid
    End Function

    Public Shared Function GetLicenseVersion() As String
        Return _cLicenseVersion
    End Function

    Public Shared Function GetProductCode() As String
        Return _cProductCode
    End Function

    Public Shared Function GetRegKeyDatabaseVersion() As String
        Return _cRegKeyDatabaseVersion
    End Function

    Public Shared Function GetRegKeyControlWorksheet() As String
        Return _cRegKeyControlWorksheet
    End Function

    Public Shared Function GetRegKeyCreateMail() As String
        Return _cRegKeyCreateMail
    End Function

    Public Shared Function GetRegKeyOpenPdfFile() As String
        Return _cRegKeyOpenPdfFile
    End Function

    Public Shared Function GetRegKeyEmailAddress() As String
        Return _cRegKeyEmailAddress
    End Function

    Public Shared Function GetRegKeyDirectory() As String
        Return _cRegKeyDirectory
    End Function

    Public Shared Function GetRegKeyNextCheck() As String
        Return _cRegKeyNextCheck
    End Function

    Public Shared Function GetEmailAddressSelvevik() As String
        Return _cEmailAddressSelvevik
    End Function

    Public Shared Function GetNextCheckInDays() As Integer
        Return _cNextCheckInDays
    End Function

    Public Shared Function GetRegKeyLicensee() As String
        Return _cRegKeyLicensee
    End Function

    Public Shared Function GetRegKeyCity() As String
        Return _cRegKeyCity
    End Function

    Public Shared Function GetRegKeyEdition() As String
        Return _cRegKeyEdition
    End Function

    Public Shared Function GetRegKeyEditionValidTo() As String
        Return _cRegKeyEditionValidTo
    End Function

    ''' <summary>
    ''' The data source is the path saved under the AccessDatabase key; if that key was never
    ''' written, GetVBSetting returns an empty string and the connection string is built with an
    ''' empty data source.
    ''' </summary>
    Public Shared Function GetConnectionStringAccess() As String
        Dim ConnectionStringBuilder As New OleDbConnectionStringBuilder
        Dim FileName = GetVBSetting(GetRegKeyAccessDatabase())
        ConnectionStringBuilder.Provider = "Microsoft.ACE.OLEDB.12.0"
        ConnectionStringBuilder.DataSource = FileName

        Return ConnectionStringBuilder.ToString()
    End Function

    ''' <summary>
    ''' Unlike the main database, the code-list database cannot be configured: it must sit in the
    ''' same folder as the running assembly under this fixed file name.
    ''' </summary>
    Public Shared Function GetConnectionStringAccessZugferdCodes() As String
        Dim ConnectionStringBuilder As New OleDbConnectionStringBuilder
        Dim Folder = GetFolderOfFile(GetLocationOfAssembly())
        Dim FileName = Path.Combine(Folder, "E_Rechnung_Codes.accdb")

        ConnectionStringBuilder.Provider = "Microsoft.ACE.OLEDB.12.0"
        ConnectionStringBuilder.DataSource = FileName

        Return ConnectionStringBuilder.ToString()
    End Function

    Public Shared Function GetLocationOfAssembly() As String
        ' CodeBase is a file URI; going through Uri.LocalPath yields a plain file-system path with
        ' escapes such as %20 decoded.
        Return New Uri(Assembly.GetExecutingAssembly().CodeBase).LocalPath
    End Function

    Public Shared Function GetVersionOfAssembly() As String
        Return Assembly.GetExecutingAssembly.GetName.Version.ToString
    End Function

    Public Shared Function GetFolderOfFile(Filename As String) As String
        ' Returns only the directory part; FileInfo does not require the file to exist.
        Return New FileInfo(Filename).DirectoryName
    End Function

    Public Shared Function GetRegKeyAccessDatabase() As String
        Return _cRegKeyAccessDatabase
    End Function

    Public Shared Function GetAccessDatabaseFilename() As String
        Return _cAccessDatabaseFilename
    End Function

    ''' <summary>
    ''' Strips a worksheet qualifier from a name: "Sheet1!Total" becomes "Total". Only the text
    ''' after the first exclamation mark is kept, and a name without one is returned unchanged.
    ''' </summary>
    Friend Shared Function GetNamedRangeNameWithoutWorksheet(NameLocal As String) As String
        Dim NameWithoutWorksheet As String
        Dim IndexToRemove As Integer

        IndexToRemove = NameLocal.IndexOf("!")
        If IndexToRemove >= 0 Then
            NameWithoutWorksheet = NameLocal.Substring(IndexToRemove + 1)
        Else
            NameWithoutWorksheet = NameLocal
        End If

        Return NameWithoutWorksheet
    End Function

    ''' <summary>
    ''' The running maximum starts at 0, so negative numbers never win: "Pos 12, -40 und 7" yields
    ''' 12, and "-3 -5" yields 0. Digit runs too large for Integer fail TryParse and are skipped.
    ''' </summary>
    Public Shared Function MaxIntegerInText(input As String) As Integer
        Dim Match As Match
        Dim Matches As MatchCollection
        Dim pattern As String = "[-+]?\d+"
        Dim MaxNumber As Integer
        Dim ConvertedNumber As Integer

        Matches = Regex.Matches(input, pattern)
        If Matches.Count = 0 Then
            MaxIntegerInText = 0
        Else
            MaxNumber = 0
            For Each Match In Matches
                If Integer.TryParse(Match.Value, ConvertedNumber) AndAlso ConvertedNumber > MaxNumber Then
                    MaxNumber = ConvertedNumber
                End If
            Next

            MaxIntegerInText = MaxNumber
        End If
    End Function

    ''' <summary>
    ''' gibt den Landcode für die Umsatzsteuer-ID oder das Land zurück
    ''' </summary>
    ''' <param name="CountryName"></param>
    ''' <param name="VatID"></param>
    ''' <returns></returns>
    Public Shared Function GetCountryID(CountryName As String, VatID As String) As String
        Dim CountryCode As String = String.Empty
        ' The pattern is anchored and case-sensitive, so "de123456789" or "DE 123456789" fall
        ' through to the country name. Even with three leading letters, only the first two
        ' characters are returned: "DE123456789" gives "DE".
        Dim pattern As String = "^[A-Z]{2,3}\d{8,}$" ' Muster passend für einen Steuerbezeichner


        ' Suche erst nach der Umsatzsteuer-ID
        If Regex.Match(VatID, pattern).Success Then
            ' Landcode extrahieren
            CountryCode = VatID.Substring(0, 2)
        Else
            ' Suche nach dem Namen des Landes
            If Not String.IsNullOrEmpty(CountryName) Then
                ' Lower-casing lets "Germany" and "GERMANY" match. Names outside these seven
                ' German/English pairs, and an empty name, leave CountryCode as String.Empty.
                Select Case CountryName.ToLower
                    Case "deutschland", "germany"
                        CountryCode = "DE"
                    Case "österreich", "austria"
                        CountryCode = "AT"
                    Case "schweiz", "switzerland"
                        CountryCode = "CH"
                    Case "luxemburg", "luxembourg"
                        CountryCode = "LU"
                    Case "niederlande", "netherlands"
                        CountryCode = "NL"
                    Case "belgien", "belgium"
                        CountryCode = "BE"
                    Case "frankreich", "france"
                        CountryCode = "FR"
                End Select
            End If
        End If

        Return CountryCode
    End Function

    ''' <summary>
    ''' Removes one trailing euro sign and the surrounding spaces: "12,50 €" becomes "12,50". The
    ''' sign must be the very last character, so "12,50 € " only gets trimmed and keeps its sign.
    ''' Null or empty input gives an empty string.
    ''' </summary>
    Public Shared Function ReplaceEuroSign(Expression As String) As String
        Dim ResultExpression As String = String.Empty

        If Not String.IsNullOrEmpty(Expression) Then
            If Expression.EndsWith("€") Then
                ResultExpression = Expression.Substring(0, Expression.Length - 1).Trim
            Else
                ResultExpression = Expression.Trim
            End If
        End If

        Return ResultExpression
    End Function

    ''' <summary>
    ''' Same rule as ReplaceEuroSign for a trailing percent sign: "19 %" becomes "19". Null or empty
    ''' input gives an empty string.
    ''' </summary>
    Public Shared Function ReplacePercent(Expression As String) As String
        Dim ResultExpression As String = String.Empty

        If Not String.IsNullOrEmpty(Expression) Then
            If Expression.EndsWith("%") Then
                ResultExpression = Expression.Substring(0, Expression.Length - 1).Trim
            Else
                ResultExpression = Expression.Trim
            End If
        End If

        Return ResultExpression
    End Function

    ''' <summary>
    ''' Reformats the text as currency in the current culture. Text that does not parse as a plain
    ''' decimal, such as text that already carries a currency symbol, is left exactly as typed, so
    ''' calling this twice does no harm.
    ''' </summary>
    Public Shared Sub FormatTextboxWithCurrency(ByRef tbo As System.Windows.Forms.TextBox)
        Dim ValueDecimal As Decimal

        With tbo
            If .TextLength > 0 Then
                If Decimal.TryParse(tbo.Text, ValueDecimal) Then
                    .Text = ValueDecimal.ToString("c")
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Accepts either a whole percent or a fraction typed by the user and rewrites the box in
    ''' percent format, keeping any decimals the user gave.
    ''' </summary>
    Public Shared Sub FormatTextboxWithPercent(ByRef tbo As System.Windows.Forms.TextBox)
        Dim ValueDecimal As Decimal
        Dim CountDecimalPlaces As Integer

        With tbo
            If .TextLength > 0 Then
                If Decimal.TryParse(Functions.ReplacePercent(tbo.Text), ValueDecimal) Then
                    ' Wert > 1 -> Spezialfall: 21 -> 21% statt 2100%
                    If ValueDecimal >= 1 Then
                        ' Values of 1 or more are read as whole percents and scaled to a fraction:
                        ' "21" becomes 0.21 and is shown as "21 %". Values below 1, such as "0,5",
                        ' already count as fractions and are shown as "50 %". Exactly 1 becomes
                        ' 0.01, which is "1 %".
                        ValueDecimal /= 100
                    End If

                    ' gebrochene Werte
                    CountDecimalPlaces = Functions.GetCountDecimalPlaces(ValueDecimal.ToString)
                    ' The "p" format multiplies by 100, moving the decimal point two places, so
                    ' two fewer decimals are needed: 0.195 has three decimals, giving "p1" and
                    ' "19,5 %", while 0.21 gives "p0" and "21 %".
                    If CountDecimalPlaces >= 2 Then
                        CountDecimalPlaces -= 2
                    Else
                        CountDecimalPlaces = 0
                    End If

                    .Text = ValueDecimal.ToString("p" + CountDecimalPlaces.ToString)
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Counts the characters after the first comma or dot: "0,195" gives 3 and "7" gives 0.
    ''' Accepting either separator makes it work with whichever culture Decimal.ToString used.
    ''' </summary>
    Private Shared Function GetCountDecimalPlaces(value As String) As Integer
        Dim separators() As Char = {","c, "."c}
        Dim separatorPosition As Integer

        separatorPosition = value.IndexOfAny(separators)
        If separatorPosition = -1 Then
            Return 0
        Else
            Return value.Length - separatorPosition - 1
        End If
    End Function

    ''' <summary>
    ''' Takes four or five digits at the very start: "10115 Berlin" gives "10115" and "1010 Wien"
    ''' gives "1010". The match has no right boundary, so "123456 X" yields "12345", and text that
    ''' does not start with a digit gives an empty string.
    ''' </summary>
    Public Shared Function GetPostalCodeFromText(postalCodeCity As String) As String
        Dim Match As Match

        Dim PatternPostalCode As String = "^\d{4,5}"
        Dim resultPostalCode As String = String.Empty

        If Not String.IsNullOrEmpty(postalCodeCity) Then
            Match = Regex.Match(postalCodeCity, PatternPostalCode)
            If Match.Success Then
                resultPostalCode = Match.Value
            End If
        End If

        Return resultPostalCode
    End Function

    ''' <summary>
    ''' Returns either the whole expression or an empty string. Text that starts with a postal code
    ''' is rejected. Any other text is accepted only if its first run of digits is not at the start:
    ''' "Hauptstraße 12" is returned unchanged, while "12 Hauptstraße" and "Hauptstraße" give an
    ''' empty string. With no digits, the match value is empty and IndexOf returns 0.
    ''' </summary>
    Public Shared Function GetStreetFromExpression(Expression As String) As String
        Dim Match As Match

        Dim PatternHouseNumber As String = "\d{1,3}"
        Dim PatternPostalCode As String = "^\d{4,5}"
        Dim resultStreet As String = String.Empty

        If Not String.IsNullOrEmpty(Expression) Then
            ' PLZ als erstes entfernen
            Match = Regex.Match(Expression, PatternPostalCode)

            If Not Match.Success Then
                Match = Regex.Match(Expression, PatternHouseNumber)
                If Expression.IndexOf(Match.Value) > 0 Then
                    resultStreet = Expression
                End If
            End If
        End If

        Return resultStreet
    End Function

    ''' <summary>
    ''' Removes every occurrence of the postal code and trims: ("10115 Berlin", "10115") gives
    ''' "Berlin". If either argument is null or empty, the result is an empty string.
    ''' </summary>
    Public Shared Function GetCityFromText(postalCodeCity As String, postalCode As String) As String
        Dim resultCity As String

        If Not String.IsNullOrEmpty(postalCodeCity) And Not String.IsNullOrEmpty(postalCode) Then
            resultCity = postalCodeCity.Replace(postalCode, String.Empty).Trim
        Else
            resultCity = String.Empty
        End If

        Return resultCity
    End Function

    ''' <summary>
    ''' Expects a late-bound, 1-based two-dimensional array whose first row holds captions. It
    ''' compares row 1, columns 1 to GetLength(1), ignoring case, and returns the 1-based column of
    ''' the first match. It returns -1 when there is no match or Captions is Nothing.
    ''' </summary>
    Friend Shared Function GetIndexOfValueInArray(Captions As Object, Caption As String) As Integer
        Dim CountElements As Integer

        GetIndexOfValueInArray = -1
        If Captions IsNot Nothing Then
            CountElements = Captions.GetLength(1)
            For i = 1 To CountElements
                If String.Compare(Captions(1, i), Caption, True) = 0 Then
                    GetIndexOfValueInArray = i
                    Exit For
                End If
            Next
        End If

    End Function

    Public Shared Sub FollowHyperlink(Hyperlink As String)
        ' Hands the string to Process.Start, which lets the shell open a URL or a file with its
        ' associated program.
        Process.Start(Hyperlink)

    End Sub

    Public Shared Function GetSidCurrentUser() As String
        Dim UserSid As String

        ' The security identifier of the Windows account that runs the process, in string form
        ' beginning with "S-1-".
        UserSid = WindowsIdentity.GetCurrent().User.ToString
        Return UserSid

    End Function

    Public Shared Function GetFolderApplicationData() As String
        Dim Folder As String
        Folder = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)

        Return Folder
    End Function

    ''' <summary>
    ''' Returns True when the folder exists or was created. Any failure is thrown again as a new
    ''' plain Exception: an IOException gets the _cErrorDirectory message with the path, and others
    ''' keep their message. Callers therefore receive True or an exception, and the original
    ''' exception is not attached as an inner exception.
    ''' </summary>
    Public Shared Function DirectoryExistsOrCreated(DirectoryPath As String) As Boolean
        Dim Result As Boolean = True

        Try
            ' Prüfen, ob der Ordner existiert
            If Not Directory.Exists(DirectoryPath) Then
                ' Wenn nicht, erstelle den Ordner
                Directory.CreateDirectory(DirectoryPath)
            End If

        Catch ex As IOException
            Result = False
            Throw New Exception(String.Format(_cErrorDirectory, DirectoryPath))

        Catch ex As Exception
            Result = False
            Throw New Exception(ex.Message)

        End Try

        Return Result
    End Function

    Public Shared Function DirectoryExists(DirectoryPath As String) As Boolean
        Dim Result As Boolean = True

        Try
            ' Directory.Exists reports an invalid path or a missing permission as False rather
            ' than throwing. The catch blocks only rewrap an exception into a plain Exception with
            ' the same message.
            Result = Directory.Exists(DirectoryPath)

        Catch ex As IOException
            Result = False
            Throw New Exception(ex.Message)

        Catch ex As Exception
            Throw New Exception(ex.Message)

        End Try

        Return Result
    End Function

    Public Shared Function GetVBSetting(KeyName As String) As String
        ' Reads from the VB settings store under _cDeveloper and _cApplicationName. A missing key
        ' returns the empty default, so callers cannot tell an unset key from a saved empty value.
        GetVBSetting = GetSetting(_cDeveloper, _cApplicationName, KeyName, "")
    End Function

    Public Shared Sub WriteVBSettings(KeyName As String, Setting As String)
        ' Creates the section if needed and overwrites any existing value under KeyName.
        SaveSetting(_cDeveloper, _cApplicationName, KeyName, Setting)
    End Sub

    Public Shared Sub DeleteVBSetting(KeyName As String)
        Try
            ' DeleteSetting raises an error when the key does not exist; swallowing it lets
            ' callers delete without checking first.
            DeleteSetting(_cDeveloper, _cApplicationName, KeyName)

        Catch ex As Exception
            ' Wert war nicht vorhanden, d.h. nichts löschen, keine Meldung ausgeben
        End Try
    End Sub

    ''' <summary>
    ''' Gives False for a missing file and also for a null, empty or invalid path or a path without
    ''' access; the Try only guards against exceptions.
    ''' </summary>
    Public Shared Function ExistsFile(Filename As String) As Boolean
        Dim Result As Boolean = False

        Try
            If File.Exists(Filename) Then
                Result = True
            End If

        Catch ex As Exception
            ' keine Nachricht
        End Try

        Return Result
    End Function

    Public Shared Function GetFileNameWithoutDirectory(Filename As String) As String
        ' Keeps the name and extension without the directory: "C:\Temp\a.pdf" gives "a.pdf".
        Return New FileInfo(Filename).Name
    End Function

    Public Shared Function GetWorkingAreaHeight() As Integer
        ' Höhe ohne die Taskleiste
        Return My.Computer.Screen.WorkingArea.Height

    End Function

    Public Shared Function GetTempDirectory() As String
        Return Path.GetTempPath
    End Function

    Public Shared Sub DeleteTempFile(FileName As String)
        Try
            ' Unlike DeleteFile, errors reach the caller; File.Delete itself does not throw when
            ' the file is already missing.
            File.Delete(FileName)

        Catch ex As Exception
            Throw

        End Try

    End Sub

    ''' <summary>
    ''' All errors are ignored, so callers learn nothing if the file stays in place.
    ''' </summary>
    Public Shared Sub DeleteFile(FileName As String)
        Try
            ' Exit if datafile does not exist.
            If ExistsFile(FileName) Then
                File.Delete(FileName)
            End If

        Catch ex As Exception
            ' keine Meldung ausgeben

        End Try

    End Sub

    ''' <summary>
    ''' Returns Nothing on success and the exception message on failure, so callers test the result
    ''' for Nothing. File.Move fails when the destination already exists.
    ''' </summary>
    Public Shared Function MoveFile(SourceFilename As String, DestinationFilename As String) As String
        Dim ErrorMessage As String = Nothing

        Try
            File.Move(SourceFilename, DestinationFilename)

        Catch ex As Exception
            ErrorMessage = ex.Message

        End Try

        Return ErrorMessage

    End Function

    Public Shared Function GetFormattedNumberString(FieldValue As Decimal) As String
        ' en-US culture fixes the dot as decimal separator whatever the user's culture is, and
        ' "0.00" adds no grouping: 1234.5 gives "1234.50".
        Return FieldValue.ToString("0.00", CultureInfo.CreateSpecificCulture("en-US"))
    End Function

    Public Shared Function GetFormattedCountString(FieldValue As Decimal) As String
        ' Four decimals with a dot separator: 3 gives "3.0000".
        Return FieldValue.ToString("0.0000", CultureInfo.CreateSpecificCulture("en-US"))
    End Function

    Public Shared Function GetFormattedPercentString(FieldValue As Decimal) As String
        Dim FieldValuePercent As Decimal

        ' Accepts either a fraction or a whole percent: values above 1 count as percents and
        ' values of 1 or less as fractions, times 100. So 19 and 0.19 both give "19.00", and
        ' exactly 1 counts as a fraction, giving "100.00".
        If FieldValue > 1 Then
            FieldValuePercent = FieldValue
        Else
            FieldValuePercent = FieldValue * 100
        End If

        Return FieldValuePercent.ToString("0.00", CultureInfo.CreateSpecificCulture("en-US"))
    End Function

    ''' <summary>
    ''' Uses the opposite boundary: values below 1 are multiplied by 100 (0.07 gives 7) and 1 or
    ''' more is kept, so 1 stays 1 here while GetFormattedPercentString(1) gives "100.00".
    ''' </summary>
    Public Shared Function GetTaxRateNotAsPercent(taxPercent As Decimal) As Decimal
        If taxPercent < 1 Then
            Return taxPercent * 100
        Else
            Return taxPercent
        End If
    End Function

    ''' <summary>
    ''' Builds a new list on each call, so callers may change it freely. It holds 29 codes, with
    ''' both EL and GR for Greece and XI for Northern Ireland, and contains neither GB nor CH.
    ''' </summary>
    Public Shared Function GetVatCountryCodes() As List(Of String)
        Dim CountryCodes As List(Of String)

        ' https://www.bzst.de/DE/Unternehmen/Umsatzsteuer/Unternehmerdatenbankabfrage/unternehmerdatenbankabfrage_node.html
        ' ☻	Bulgarien (BG)
        ' ☻	Dänemark (DK)
        ' ☻	Estland - entspricht der Produktcode (EE)
        ' ☻	Finnland (FI)
        ' ☻	Griechenland (EL) und Italien (IT)
        ' ☻	Zypern (CY)
        ' ☻	Zypern (CY)
        ' ☻	Niederlande (NL)
        ' ☻	Polen (PL)
        ' ☻	Portugal (PT)
        ' ☻	Rumänien (RO)
        ' ☻	Schweiz (CH)
        ' ☻	Schweden (SE)
        ' ☻	Slowakei (SK)
        ' ☻	Slowenien (SI)
        ' ☻	Tschechische Republik (CZ)
        ' ☻	Ungarn (HU)
        ' ☻	Großbritannien mit Nordirland (GB)
        ' ☻ Griechenland mit EL statt GR
        ' ☻ Irland mit IE statt GB
        ' ☻ Frankreich mit FR statt FX
        ' ☻ Norwegen mit NO statt NB

        CountryCodes = New List(Of String)

        ' Länder	Land - alt	Land - neu
        ' ☻	Belgien (BE)
        ' ☻	Dänemark (DK)
        ' ☻	Frankreich (FR, FX, MC)
        ' ☻	Griechenland (GR, EL) und Italien (IT)
        ' ☻	Irland (IE) (ehemals GB)
        ' ☻	Luxemburg
        ' ☻	Niederlande (NL)
        ' ☻	Norwegen (ehemals NB)	Norwegen (NO)
        ' ☻	Polen (PL)
        ' ☻	Portugal (PT) mit den "autonomen Regionen" Azoren (PT-20) und Madeira (PT-30)
        ' ☻	Schweden (SE)
        ' ☻	Schweiz (CH)
        ' ☻	Slowakei (SK)
        ' ☻	Spanien (ES mit Ausnahme der Kanarischen Inseln) und den Balearen.
        ' ☻	Tschechische Republik (CZ)
        ' ☻	Ungarn (HU)
        ' ☻	Vereinigtes Königreich Großbritannien und Nordirland (GB) (ohne Kanalinseln)

        ' Eu-Länder mit entsprechender Länderkennzeichnung
        CountryCodes.AddRange(New List(Of String) From {"AT", "BE", "BG", "CY", "CZ", "DE", "DK", "EE", "EL", "GR", "ES", "FI", "FR", "HR", "HU", "IE", "IT", "LT", "LU", "LV", "MT", "NL", "PL", "PT", "RO", "SE", "SI", "SK", "XI"}) 'GB nach XI (Nordirland) geändert http://www.oecd.org/tax/automatic-exchange/crs-implementation-and-assistance/tax-identification-numbers/glossary_listofTINs.pdf

        Return CountryCodes
    End Function

    ''' <summary>
    ''' Accepts only a reference of 5 to 46 characters that splits on hyphens into exactly three
    ''' parts. The first part must be 2 to 12 digits, the middle part letters and digits, and the
    ''' last part exactly two digits; CheckLastDigits must then pass. A two-part reference such as
    ''' "991-33" is rejected because the innermost check requires three parts.
    ''' </summary>
    Public Shared Function IsBuyerReferenceValid(BuyerReference As String) As Boolean
        ' Die erste Zahl im Käuferreferenz muss eine Leitweg-ID sein
        Dim PartValues As String() = BuyerReference.Split("-"c)
        Dim MinLength As Integer = 5
        Dim MaxLength As Integer = 46

        ' eigentlich sind nur Ziffern im ersten Teil zugelassen
        If BuyerReference.Length >= MinLength And BuyerReference.Length <= MaxLength Then
            If PartValues.Length > 0 And PartValues.Length <= 3 Then
                If Regex.IsMatch(PartValues(0), "^\d{2,12}$") And Regex.IsMatch(PartValues(PartValues.Length - 1), "^\d{2}$") Then
                    If PartValues.Length = 3 Then
                        If Regex.IsMatch(PartValues(1), "^[-A-Za-z0-9]+$") Then
                            If CheckLastDigits(BuyerReference) Then
                                Return True
                            End If
                        End If
                    End If
                End If
            End If
        End If

        Return False
    End Function

    ''' <summary>
    ''' Runs a mod-97 check: hyphens are removed, the text is upper-cased, and each letter is
    ''' replaced by its two-digit value while digits stay. The resulting digit string must leave
    ''' remainder 1 modulo 97. Example: "12-A-57" becomes "121057", and 121057 = 97 × 1248 + 1, so
    ''' it passes; "12-A-58" leaves 2 and fails.
    ''' </summary>
    Private Shared Function CheckLastDigits(BuyerReference As String) As Boolean
        Dim BuyerRef As New StringBuilder
        Dim CharValue As Integer
        Dim CharConverted As Integer
        Dim Rest As Integer
        Dim ReferenceWithoutHyphens As String = BuyerReference.ToUpper().Replace("-", String.Empty)

        ' Details: https://test-xrechnung.bmi.bund.de/EndVerbraucherNeu/visa.html
        ' Die letzten beiden Ziffern des Käuferreferenz müssen mit einem Prüfwert korrespondieren. Dieser ist gerade so ermittelt, dass mit dem gesamten Käuferreferenz eine bestimmte Berechnung einen Wert von 1 ergibt. Um das zu ermöglichen, ist es erforderlich jeden Buchstaben durch eine bestimmte Ziffernfolge zu ersetzen. (A ist danach 10 und Z ist 35.) Es ist zu beachten, dass die Buchstaben A bis Z nicht Teil des Leitweg-ID sein können, somit entfällt dort die Ersetzungsregel. 
        ' Die Ersetzung der Buchstaben (nur im Käuferreferenz) erfolgt z.B. für den Buchstaben:
        ' • A durch 10 
        ' • B durch 11 
        ' • C durch 12 
        ' •z.B. Z durch 35 
        ' • Sonderzeichen # entfällt

        For Each Character As Char In ReferenceWithoutHyphens
            If Char.IsDigit(Character) Then
                BuyerRef.Append(Character) ' Numerische Zeichen direkt hinzufügen
            Else
                CharValue = Microsoft.VisualBasic.Asc(Character)
                ' Counts from "A": 'A' (65) gives 10 and 'Z' (90) gives 35; lower-case letters
                ' were already upper-cased above.
                CharConverted = CharValue - Asc("A"c) + 10 ' 'A' -> '10'
                BuyerRef.Append(CharConverted.ToString()) ' Hinzufügen der Ziffernwerte
            End If
        Next

        ' BigInteger is needed because the digit string can be much longer than a Long can hold:
        ' up to 46 characters, and each letter expands to two digits.
        Rest = BigInteger.Parse(BuyerRef.ToString()) Mod 97
        ' Wenn der Rest 1 ist, ist die Prüfung erfolgreich
        Return Rest = 1
    End Function

    ''' <summary>
    ''' The case-insensitive test avoids a doubled extension: ("Rechnung", ".pdf") gives
    ''' "Rechnung.pdf", and "R.PDF" stays unchanged. Extension is appended verbatim, so it must
    ''' include its dot; a null or empty Filename is returned as is.
    ''' </summary>
    Public Shared Function AppendExtension(Filename As String, Extension As String) As String
        Dim ResultFilename As String = Filename

        If Not String.IsNullOrEmpty(Filename) Then
            If Not Filename.EndsWith(Extension, StringComparison.OrdinalIgnoreCase) Then
                ResultFilename = Filename & Extension
            End If
        End If

        Return ResultFilename
    End Function

    Public Shared Function GetFolderMyDocuments() As String
        Return Environment.GetFolderPath(Environment.SpecialFolder.Personal)
    End Function

    Public Shared Function CopyFile(SourceFile As String, DestinationFile As String) As Boolean
        Dim Result As Boolean = True

        Try
            ' The final True overwrites an existing destination file. Errors are rewrapped as in
            ' DirectoryExistsOrCreated, so callers receive True or an exception.
            File.Copy(SourceFile, DestinationFile, True)

        Catch ex As IOException
            Result = False
            Throw New Exception(ex.Message)

        Catch ex As Exception
            Throw New Exception(ex.Message)

        End Try

        Return Result
    End Function

    Public Shared Function IsOutlookInstalled() As Boolean
        Dim applicationType As Type

        ' Only asks whether this COM ProgID is registered on the machine; nothing is started. A
        ' missing registration makes GetTypeFromProgID return Nothing.
        applicationType = Type.GetTypeFromProgID("Outlook.Application")
        If applicationType IsNot Nothing Then
            Return True
        End If

        Return False
    End Function

    Public Shared Function IsEmailAddressValid(EmailAddress As String) As Boolean
        Dim pattern = "\b[A-Z0-9äüöß._%+-]+@[A-Z0-9äüöß.-]+\.[A-Z]{2,63}\b"
        Dim validator As Regex

        validator = New Regex(pattern, RegexOptions.IgnoreCase)
        If EmailAddress.Length > 0 Then
            ' Prüfung auf gültige Adressangabe
            Return validator.IsMatch(EmailAddress)
        Else
            Return True
        End If
    End Function

    Public Shared Function GetNextCheckString(DateToCheck As Date) As String
        Dim CheckNumber As Integer
        Dim FirstPartOfCheck As String
        Dim NextCheck As String

        ' Puts the weighted date sum in front of the date itself. For 15 March 2024 the sum is 488
        ' and "yyyMMdd" writes "20240315", giving "48820240315".
        CheckNumber = GetCheckNumberFromDate(DateToCheck)
        FirstPartOfCheck = CheckNumber.ToString
        NextCheck = FirstPartOfCheck + DateToCheck.ToString("yyyMMdd")

        Return NextCheck
    End Function

    Public Shared Function GetNextCheckStringEncrypted(DateToCheck As Date) As String
        Dim Check As New CheckDate
        Dim NextCheck As String

        ' BaseDate must be set before GenerateNextCheckDate is called; the format of the returned
        ' string is decided by CheckDate.
        Check.BaseDate = DateToCheck
        NextCheck = Check.GenerateNextCheckDate

        Return NextCheck
    End Function

    Public Shared Function GetCheckNumberFromDate(BaseDate As Date) As Integer
        Dim MultiplierDay As Integer = 13
        Dim MultiplierMonth As Integer = 11
        Dim Year1 As Integer = 7
        Dim Year2 As Integer = 5
        Dim SumDate As Integer

        ' Weights day, month and the two halves of the year string. For 15 March 2024: 15×13 +
        ' 3×11 + 20×7 + 24×5 = 195 + 33 + 140 + 120 = 488. The year is cut at fixed positions, so
        ' a four-digit year is assumed.
        SumDate = (BaseDate.Day * MultiplierDay) + _
            (BaseDate.Month * MultiplierMonth) + _
            (Integer.Parse(BaseDate.Year.ToString.Substring(0, 2)) * Year1) + _
            (Integer.Parse(BaseDate.Year.ToString.Substring(2, 2)) * Year2)

        Return SumDate
    End Function

End Class
