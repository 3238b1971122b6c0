''' <summary>
''' Globals of the add-in: set at start-up by ThisAddIn and the licence check, read by the ribbon
''' and the forms. Until a check says otherwise the add-in runs as the demo version.
''' </summary>
Public Module modDefinitions
    Public pLicenseState As Enums.enLicenseState = Enums.enLicenseState.Demo
    Public pLicenseeName As String
    Public pLicenseeCity As String
    Public pLicenseErrorMessage As String
    Public pExistsLicenseFileSid As Boolean
    Public pShowTeamViewer As Boolean
End Module
