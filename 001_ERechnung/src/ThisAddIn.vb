''' <summary>
''' The add-in's own start, as Visual Studio's Excel add-in template lays it out: the host (Excel)
''' makes it with its Application, puts it into Globals.ThisAddIn and calls ThisAddIn_Startup once
''' when the add-in is loaded.
''' </summary>
Public Class ThisAddIn

    Private ReadOnly _Application As Microsoft.Office.Interop.Excel.Application

    Public Sub New(ExcelApplication As Microsoft.Office.Interop.Excel.Application)
        _Application = ExcelApplication
    End Sub

    ''' <summary>
    ''' The Excel the add-in runs in; the worksheet classes and the ribbon work on its active
    ''' workbook.
    ''' </summary>
    Public ReadOnly Property Application As Microsoft.Office.Interop.Excel.Application
        Get
            Return _Application
        End Get
    End Property

    ''' <summary>
    ''' Reads the TeamViewer setting and starts the licence check. CheckLicense is not awaited, so
    ''' pLicenseState may change after this returns; every failure leaves the demo version.
    ''' </summary>
    Public Sub ThisAddIn_Startup()
        pShowTeamViewer = StartupFunctions.CheckRegistryKeyTeamViewer()
        StartupFunctions.CheckLicense()
    End Sub

    ''' <summary>
    ''' Excel asks the add-in for its ribbon once when it loads the add-in.
    ''' </summary>
    Public Function CreateRibbonExtensibilityObject() As Microsoft.Office.Core.IRibbonExtensibility
        Return New Ribbon()
    End Function

End Class

''' <summary>
''' The add-in's global objects, as the template's Globals class holds them. The host sets
''' ThisAddIn before it calls ThisAddIn_Startup.
''' </summary>
Public NotInheritable Class Globals

    Private Sub New()
    End Sub

    Public Shared Property ThisAddIn As ThisAddIn

End Class
