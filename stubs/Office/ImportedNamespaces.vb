' Stands in for three namespaces of the Visual Studio Tools for Office runtime that add-in files
' import but take nothing from: Microsoft.Office.Tools.Excel, Microsoft.VisualStudio.Tools.Applications.Runtime
' and Microsoft.VisualStudio.Tools.Office.Excel. A namespace exists for Visual Basic only when it
' holds a type, so each holds one empty interface and nothing else.

Namespace Microsoft.Office.Tools.Excel
    ''' <summary>Only there so that the namespace exists.</summary>
    Public Interface IToolsExcelPlaceholder
    End Interface
End Namespace

Namespace Microsoft.VisualStudio.Tools.Applications.Runtime
    ''' <summary>Only there so that the namespace exists.</summary>
    Public Interface IRuntimePlaceholder
    End Interface
End Namespace

Namespace Microsoft.VisualStudio.Tools.Office.Excel
    ''' <summary>Only there so that the namespace exists.</summary>
    Public Interface IOfficeExcelPlaceholder
    End Interface
End Namespace
