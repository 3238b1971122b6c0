' Supplies the Excel ribbon for the invoice add-in. Office first asks GetCustomUI for the ribbon
' XML, then passes its UI handle to Ribbon_Load, and afterwards calls the public callbacks for
' images, visibility, enabled state and button clicks. The check button runs CheckWorkbook and
' then CheckAccessDatabase, and only when both pass does it open the check form on the active
' sheet. The license state is read from the shared pLicenseState and decides both whether the
' database is required and whether the form runs as a demo. Option Strict Off is required because
' ActiveSheet is typed Object, so calls such as usedrange and NAme on it are late-bound.
Option Strict Off

Imports System.Drawing
Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Microsoft.Office.Core

''' <summary>
''' COM visibility lets Office find and invoke the ribbon callbacks by name.
''' </summary>
<System.Runtime.InteropServices.ComVisible(True)>
Public Class Ribbon
    Implements Microsoft.Office.Core.IRibbonExtensibility

    Private _ribbon As IRibbonUI
    Private Enum enMode
        Opening = 1
        Printing = 2
    End Enum

    Private Const _cApplication As String = "E-Rechnung"

    Private Const _cLicensedApplicationName As String = "E-Rechnung"
    Private Const _cEmailForLicence As String = "info@it-service-telnodex.example"

    Private _IsFreeVersion As Boolean = True

#Region "IRibbonExtensibility-Member"
    Public Function GetCustomUI(ribbonID As String) As String Implements IRibbonExtensibility.GetCustomUI

        ' The resource is looked up case-insensitively; if no embedded resource matches, Nothing
        ' is returned to Office.
        Return GetResourceText("E_Rechnung.Ribbon.xml")

    End Function

    ''' <summary>
    ''' Keeps the UI handle so RefreshTab can invalidate controls later; until Office calls this,
    ''' _ribbon is Nothing and RefreshTab does nothing.
    ''' </summary>
    Sub Ribbon_Load(ribbonUI As IRibbonUI)
        _ribbon = ribbonUI
    End Sub

    Sub RefreshTab()

        If _ribbon IsNot Nothing Then
            ' Invalidating makes Office query this control's callbacks again on its next redraw.
            _ribbon.InvalidateControl("tabErechnung")
        End If

    End Sub

    Public Function GetImage(control As IRibbonControl) As stdole.IPictureDisp   ' Bitmap
        ' Tags are lowered before matching, so their casing in the XML does not matter; an unknown
        ' tag returns Nothing and the control shows no image.
        Select Case control.Tag.ToLower()
            Case "text_32" : Return clsPictureConverter.ImageToPictureDisp(My.Resources.text_32)
            Case "key_32" : Return clsPictureConverter.ImageToPictureDisp(My.Resources.key_32)
            Case "businesspeople2_32" : Return clsPictureConverter.ImageToPictureDisp(My.Resources.businesspeople2_32)
            Case "information_32" : Return clsPictureConverter.ImageToPictureDisp(My.Resources.information_32)
            Case "teamviewer" : Return clsPictureConverter.ImageToPictureDisp(My.Resources.teamviewer_logo)
            Case Else : Return Nothing
        End Select

    End Function

    Public Function GetEnabledFullVersion(control As Microsoft.Office.Core.IRibbonControl) As Boolean ' System.Boolean
        ' Returns True unconditionally, so every control bound to this callback stays enabled.
        Return True
    End Function

    ''' <summary>
    ''' Visibility comes from the shared flag pShowTeamViewer, which is read each time Office
    ''' queries this callback.
    ''' </summary>
    Public Function GetVisibleTeamViewer(control As Microsoft.Office.Core.IRibbonControl) As Boolean
        'Den Teamviewer aus lizenzrechtlichen Gründen nur zeigen, wenn kein Hide-Wert in der Registry steht
        Return pShowTeamViewer
    End Function

#End Region

#Region "Routinen"
    Public Sub StartInfo(control As IRibbonControl)
        Dim Info As New frmInfo
        Try
            ' ShowDialog does not dispose the form when it closes, so it is disposed explicitly
            ' afterwards.
            Info.ShowDialog()
            Info.Dispose()
            Info = Nothing

        Catch ex As Exception
            MessageBox.Show(ex.Message, _cApplication, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Startet die Prüfung des aktuellen Arbeitsblattes
    ''' </summary>
    ''' <param name="control"></param>
    Public Sub StartCheckWorksheet(control As IRibbonControl)
        Try
            Dim excApp As Microsoft.Office.Interop.Excel.Application = Globals.ThisAddIn.Application
            ' AndAlso short-circuits, so the database check and its message box run only after the
            ' workbook check has passed; the user sees at most one warning.
            If CheckWorkbook(excApp) AndAlso CheckAccessDatabase() Then
                Dim activeSheetName As String = GetActiveSheetName(excApp)
                OpenFormCheckWorksheet(activeSheetName)
            End If

        Catch ex As Exception
            ' Any exception, including late-bound COM failures, ends here as a warning and is not
            ' passed back to Office.
            Windows.Forms.MessageBox.Show(ex.Message, _cApplication, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub


    ''' <summary>
    ''' Öffnet ein Formular zum Prüfen der E-Rechnung
    ''' </summary>
    ''' <param name="ActiveSheetName">Der Name des Tabellenblattes, auf welchem die Arbeit stattfindet, wird dem Formular übergeben</param>
    Private Sub OpenFormCheckWorksheet(ActiveSheetName As String)
        Dim Checker As New frmCheckWorksheet
        Dim isDemoVersion As Boolean = True
        ' The form runs as a demo unless the license is exactly Valid; every other state,
        ' including the Demo fallback, keeps isDemoVersion True.
        If pLicenseState = Enums.enLicenseState.Valid Then
            isDemoVersion = False
        End If
        Try
            ' Both properties are set before ShowDialog so the form already has them when it
            ' loads.
            Checker.ActiveSheetName = ActiveSheetName
            Checker.IsDemoversion = isDemoVersion
            Checker.ShowDialog()
            Checker.Dispose()
            Checker = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message, _cApplication, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    Public Sub ManageClients(control As IRibbonControl)
        Dim frmMan As New frmClients
        frmMan.ShowDialog()
        frmMan.Dispose()
    End Sub

    Public Sub LoadTeamViewer(control As IRibbonControl)
        Dim appName As String = GetApplicationName()
        Try
            ' Opens the remote-support download page; a failure is reported under the name
            ' returned by GetApplicationName.
            FollowHyperlink("https://get.teamviewer.com/it-service-telnodex")
        Catch ex As Exception
            MessageBox.Show(ex.Message, appName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Public Sub EditLicense(control As IRibbonControl)
        OpenFormLicense()
    End Sub

    Private Sub OpenFormLicense()
        Dim Frm As New frmLicense
        Try
            Frm.ShowDialog()
            Frm.Dispose()
            Frm = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message, _cApplication, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

#End Region

#Region "Helper"

    Private Shared Function GetResourceText(resourceName As String) As String
        Dim asm As Assembly = Assembly.GetExecutingAssembly()
        Dim resourceNames() As String = asm.GetManifestResourceNames()

        ' Scans every manifest resource name and reads the first one that matches regardless of
        ' case, returning its full text; Using closes the reader and its stream.
        For i As Integer = 0 To resourceNames.Length - 1
            If String.Compare(resourceName, resourceNames(i), StringComparison.OrdinalIgnoreCase) = 0 Then
                Using resourceReader As StreamReader = New StreamReader(asm.GetManifestResourceStream(resourceNames(i)))
                    If resourceReader IsNot Nothing Then
                        Return resourceReader.ReadToEnd()
                    End If
                End Using
            End If
        Next

        Return Nothing
    End Function


    Private Function CheckWorkbook(ByRef exc As Microsoft.Office.Interop.Excel.Application) As Boolean
        '1. Test Workbook - Wenn Arbeitsmappe offen ist, dann check ob Tabellenblatt aktiv ist.
        '2. Test Worksheet - Wenn Tabellenblatt aktiv ist, dann check ob Zelle aktiv ist.
        '3. Test ob die Zelle  im Bereich usedRange liegt.
        Dim Msg As String = Nothing
        Dim RetValue As Boolean

        ' The checks are nested, so only the first one that fails sets Msg; RetValue stays False
        ' unless all three pass.
        If exc.Workbooks.Count > 0 Then
            ' Selection is a Range only when cells are selected, not when a chart or shape is.
            If TypeOf exc.Selection Is Microsoft.Office.Interop.Excel.Range Then
                ' Requires more than one used cell: a sheet with data only in A1, or an empty
                ' sheet whose used range is just A1, counts 1 and is rejected, while A1:B2 counts
                ' 4 and passes.
                If exc.ActiveSheet.usedrange.cells.count > 1 Then
                    RetValue = True
                Else
                    Msg = "Wählen Sie zunächst ein Tabellenblatt mit Rechnungsdaten aus."
                End If
            Else
                Msg = "Aktivieren Sie vorher eine Zelle im Tabellenblatt."
            End If
        Else
            Msg = "Öffnen Sie zunächst eine Arbeitsmappe mit den Rechnungsdaten."
        End If

        If Not String.IsNullOrEmpty(Msg) Then
            Windows.Forms.MessageBox.Show(Msg, _cApplication, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
        Return RetValue
    End Function

    Private Function CheckAccessDatabase() As Boolean
        Dim Msg As String = Nothing
        Dim RetValue As Boolean
        Dim PathFileCallcenter As String

        ' Only a valid license needs the client database; in any other state the check passes
        ' without reading the setting.
        If PLicenseState = Enums.enLicenseState.Valid Then
            ' The database path comes from the stored setting under the key returned by
            ' GetRegKeyAccessDatabase; an empty value and a missing file produce different
            ' messages.
            PathFileCallcenter = GetvbSetting(GetRegKeyAccessDatabase)
            If Not String.IsNullOrEmpty(PathFileCallcenter) Then
                If ExistsFile(PathFileCallcenter) Then
                    RetValue = True
                Else
                    Msg = $"Die Access-Datenbank {PathFileCallcenter} existiert nicht." & Environment.NewLine &
                  "Legen Sie zunächst die Datenbank mit den Mandanten neu an oder ordnen Sie eine bestehende Datenbank zu."

                End If
            Else
                Msg = "Legen Sie zunächst die Datenbank mit den Mandanten neu an oder ordnen Sie eine bestehende Datenbank zu."
            End If
        Else
            RetValue = True
        End If

        If Not String.IsNullOrEmpty(Msg) Then
            Windows.Forms.MessageBox.Show(Msg, _cApplication, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

        Return RetValue

    End Function


    ''' <summary>
    ''' Holt den Namen des Arbeitsblattes, in dem gearbeitet wird
    ''' </summary>
    ''' <param name="exc">Die Application</param>
    ''' <returns>Der Name des Tabellenblattes</returns>
    Private Function GetActiveSheetName(ByRef exc As Microsoft.Office.Interop.Excel.Application) As String
        ' Late-bound call on the active sheet object, which relies on Option Strict Off.
        Return exc.ActiveSheet.NAme
    End Function

#End Region

End Class
