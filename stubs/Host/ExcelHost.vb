' Stands in for Excel's part of loading the add-in, and no more: it opens the workbook named on
' the command line in the Excel stand-in, makes the sheet named by the optional second argument
' the active one (in Excel the user picks it by its tab), starts ThisAddIn, asks the add-in's
' ribbon for its XML and shows one button per ribbon button. A click calls the button's onAction;
' label, image, enabled and visible come from the ribbon XML and its callbacks. The workbook is
' saved when the window closes.

Module ExcelHost

    <STAThread>
    Sub Main(Arguments As String())
        Application.EnableVisualStyles()
        Dim Excel As New Microsoft.Office.Interop.Excel.Application
        Dim Workbook = Excel.Workbooks.Open(IO.Path.GetFullPath(Arguments(0)))
        If Arguments.Length > 1 Then Workbook.Worksheets(Arguments(1)).Activate()
        E_Rechnung.Globals.ThisAddIn = New E_Rechnung.ThisAddIn(Excel)
        E_Rechnung.Globals.ThisAddIn.ThisAddIn_Startup()
        Application.Run(New RibbonWindow(E_Rechnung.Globals.ThisAddIn.CreateRibbonExtensibilityObject()))
        Workbook.Save()
    End Sub

End Module

''' <summary>
''' The ribbon tab as a window: one button per button element of the ribbon XML.
''' </summary>
Public Class RibbonWindow
    Inherits Form
    Implements IRibbonUI

    Private ReadOnly _Ribbon As IRibbonExtensibility
    Private ReadOnly _Buttons As New List(Of KeyValuePair(Of Button, XElement))

    Public Sub New(Ribbon As IRibbonExtensibility)
        _Ribbon = Ribbon
        Dim CustomUI = XDocument.Parse(Ribbon.GetCustomUI("Microsoft.Excel.Workbook"))
        Dim Tab = CustomUI.Descendants().First(Function(e) e.Name.LocalName = "tab")
        Dim Panel As New FlowLayoutPanel With {.Dock = DockStyle.Fill}

        Text = $"Excel - {Tab.@label}"
        ClientSize = New Drawing.Size(560, 110)
        For Each Element In Tab.Descendants().Where(Function(e) e.Name.LocalName = "button")
            Dim Control As IRibbonControl = New RibbonControl(Element.@id, Element.@tag)
            Dim RibbonButton As New Button With {.Name = Element.@id, .Text = Element.@label, .Size = New Drawing.Size(100, 90),
                .TextImageRelation = TextImageRelation.ImageAboveText}
            AddHandler RibbonButton.Click, Sub() CallByName(_Ribbon, Element.@onAction, CallType.Method, Control)
            _Buttons.Add(New KeyValuePair(Of Button, XElement)(RibbonButton, Element))
            Panel.Controls.Add(RibbonButton)
        Next
        Controls.Add(Panel)

        If CustomUI.Root.@onLoad IsNot Nothing Then CallByName(_Ribbon, CustomUI.Root.@onLoad, CallType.Method, Me)
        InvalidateControl(Tab.@id)
    End Sub

    ''' <summary>
    ''' Asks the callbacks of every button again; the host has only the one tab.
    ''' </summary>
    Public Sub InvalidateControl(ControlID As String) Implements IRibbonUI.InvalidateControl
        For Each Pair In _Buttons
            Dim Element = Pair.Value
            Dim Control As IRibbonControl = New RibbonControl(Element.@id, Element.@tag)
            If Element.@getImage IsNot Nothing Then
                Dim Picture As stdole.IPictureDisp = CallByName(_Ribbon, Element.@getImage, CallType.Method, Control)
                Pair.Key.Image = Picture?.Image
            End If
            If Element.@getEnabled IsNot Nothing Then Pair.Key.Enabled = CallByName(_Ribbon, Element.@getEnabled, CallType.Method, Control)
            If Element.@getVisible IsNot Nothing Then Pair.Key.Visible = CallByName(_Ribbon, Element.@getVisible, CallType.Method, Control)
        Next
    End Sub

    Private Class RibbonControl
        Implements IRibbonControl

        Public Sub New(Id As String, Tag As String)
            Me.Id = Id
            Me.Tag = Tag
        End Sub

        Public ReadOnly Property Id As String Implements IRibbonControl.Id
        Public ReadOnly Property Tag As String Implements IRibbonControl.Tag
    End Class

End Class
