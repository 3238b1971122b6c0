''' <summary>
''' An information dialog that shows the application name with its version and opens the homepage or
''' a new mail from two link labels. On load it stores the application name in _ApplicationName and
''' writes the version line. Both link handlers prefix their label text with a URI scheme and pass
''' the result to LinkClicked. LinkClicked hands the string to the shell and shows any failure in a
''' message box titled with the stored name, so it relies on Load having run first.
''' </summary>
Public Class frmInfo

#Region "Konstanten"
    ' ***************************************************************************************************
    '
    '  Konstante
    '        Konstante = Wert // Information
    '
    ' ***************************************************************************************************
    Private Const mcHttp As String = "http://"
    Private Const mcMailto As String = "mailto:"

#End Region

#Region "Private Variablen"
    ' *********************************************************************************
    '
    '  Private Varible
    '        Typ Variable; // Information 
    '
    ' *********************************************************************************
    Private _ApplicationName As String

#End Region

#Region "Private Funktionen"

    ''' <summary>
    ''' Only closes the dialog; no result value is set.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' *********************************************************************************
        '
        '  Private Funktion:       btnOK_Click
        '  Beschreibung:           Formular schließen
        '
        ' *********************************************************************************

        ' Form schließen
        Close()

    End Sub

    Private Sub llbHomepage_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llbHomepage.LinkClicked
        ' *********************************************************************************
        '
        '  Private Funktion:       llbHomepage_LinkClicked
        '  Beschreibung:           Homepage anzeigen
        '
        ' *********************************************************************************

        ' Aufrufen
        LinkClicked(mcHttp & llbHomepage.Text)

    End Sub

    ''' <summary>
    ''' Process.Start leaves it to the shell to pick the handler for the scheme. Any exception, such
    ''' as no associated program, is caught and shown, so the dialog stays open.
    ''' </summary>
    Private Sub LinkClicked(ByVal Link As String)
        ' *********************************************************************************
        '
        '  Private Funktion:       LinkClicked
        '  Beschreibung:           Browser (Default) aufrufen mit Link
        '  Parameterbeschreibung:  Link = Inhalt Link
        '
        ' *********************************************************************************

        ' Browser aufrufen, wenn Fehler --> Meldung
        Try

            ' Aktiver zum Link springen --> Browser
            System.Diagnostics.Process.Start(Link)

        Catch ex As Exception

            ' Fehlermeldung
            MessageBox.Show(ex.Message, _ApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub

    ''' <summary>
    ''' A "mailto:" URI makes the shell open the default mail program with the label's address as
    ''' recipient.
    ''' </summary>
    Private Sub llbEmail_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llbEmail.LinkClicked
        ' *********************************************************************************
        '
        '  Private Funktion:       llbEmail_LinkClicked
        '  Beschreibung:           Programm aufrufen und Mailadresse mitgeben
        '
        ' *********************************************************************************

        ' Aufrufen
        LinkClicked(mcMailto & llbEmail.Text)

    End Sub

    Private Sub frmInfo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' *********************************************************************************
        '
        '  Private Funktion:       frmInfo_Load
        '  Beschreibung:           Initialisieren der Variablen
        '
        ' *********************************************************************************

        ' Initialisieren
        ' ***************************************************************************************************
        '
        '  Variable
        '        Variable = Initialisieren
        '
        ' ***************************************************************************************************
        _ApplicationName = GetApplicationName()

        ' Version anzeigen
        lblVersion.Text = _ApplicationName & " Vers. " & My.Application.Info.Version.ToString()

    End Sub

#End Region

End Class
