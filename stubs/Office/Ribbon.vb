' Stands in for Microsoft Office's ribbon interfaces (Microsoft.Office.Core.IRibbonExtensibility,
' IRibbonUI, IRibbonControl): how the host asks an add-in for its ribbon XML, and what it hands the
' add-in's ribbon callbacks.

Namespace Microsoft.Office.Core

    ''' <summary>
    ''' Implemented by the add-in's ribbon; the host asks it for the ribbon's XML.
    ''' </summary>
    Public Interface IRibbonExtensibility
        Function GetCustomUI(RibbonID As String) As String
    End Interface

    ''' <summary>
    ''' The loaded ribbon, handed to the onLoad callback; InvalidateControl makes the host ask a
    ''' control's callbacks (image, enabled, visible) again.
    ''' </summary>
    Public Interface IRibbonUI
        Sub InvalidateControl(ControlID As String)
    End Interface

    ''' <summary>
    ''' The control a callback is called for: its id and its tag from the ribbon XML.
    ''' </summary>
    Public Interface IRibbonControl
        ReadOnly Property Id As String
        ReadOnly Property Tag As String
    End Interface

End Namespace
