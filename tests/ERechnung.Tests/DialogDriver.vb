''' <summary>
''' Answers the modal dialogs that a test opens (ShowDialog, MessageBox, FolderBrowserDialog; under
''' Mono all of them are forms), one step after the other. A step waits until the newest visible
''' form has what it needs, a button with the given text or name, a control with the given name,
''' and then acts on it. Create the driver on the thread that shows the first dialog, before
''' showing it: its timer ticks in that thread's modal message loops. (xunit with -parallel none
''' runs every test on the runner's main thread, so all forms share that one thread.) A step that
''' finds nothing for 30 seconds ends the run: the steps left are dropped and every open dialog is
''' closed, so the test fails on Done instead of hanging.
''' </summary>
''' <example>
''' Using Driver As New DialogDriver
'''     Driver.Click("No").Fill("tboName", "Muster GmbH").Click("btnSave")
'''     Form.ShowDialog()
'''     Assert.True(Driver.Done)
''' End Using
''' </example>
Public NotInheritable Class DialogDriver
    Implements IDisposable

    Private ReadOnly _Steps As New Queue(Of Func(Of Form, Action))
    Private ReadOnly _Timer As New Timer With {.Interval = 50}
    Private _LastStep As DateTime = DateTime.Now
    Private _TimedOut As Boolean
    Private _Acting As Boolean

    Public Sub New()
        AddHandler _Timer.Tick, AddressOf OnTick
        _Timer.Start()
    End Sub

    ''' <summary>
    ''' True when every step was taken in time.
    ''' </summary>
    Public ReadOnly Property Done As Boolean
        Get
            Return _Steps.Count = 0 AndAlso Not _TimedOut
        End Get
    End Property

    ''' <summary>
    ''' Clicks the button whose text (for example "Yes" in a message box) or name is given.
    ''' </summary>
    Public Function Click(TextOrName As String) As DialogDriver
        Return AddStep(Function(Control) TypeOf Control Is Button AndAlso (Control.Text = TextOrName OrElse Control.Name = TextOrName),
                       Sub(Control) CType(Control, Button).PerformClick())
    End Function

    ''' <summary>
    ''' Sets the text of the control with this name, for example a text box.
    ''' </summary>
    Public Function Fill(Name As String, Text As String) As DialogDriver
        Return AddStep(Function(Control) Control.Name = Name, Sub(Control) Control.Text = Text)
    End Function

    ''' <summary>
    ''' Selects the first item of the list with this name whose shown text contains Text, once the
    ''' list has one.
    ''' </summary>
    Public Function Choose(Name As String, Text As String) As DialogDriver
        Return AddStep(Function(Control) Control.Name = Name AndAlso TypeOf Control Is ListBox AndAlso IndexOf(Control, Text) >= 0,
                       Sub(Control) CType(Control, ListBox).SelectedIndex = IndexOf(Control, Text))
    End Function

    Private Shared Function IndexOf(List As ListBox, Text As String) As Integer
        For Index = 0 To List.Items.Count - 1
            If List.GetItemText(List.Items(Index)).Contains(Text) Then Return Index
        Next
        Return -1
    End Function

    Private Function AddStep(Matches As Func(Of Control, Boolean), Act As Action(Of Control)) As DialogDriver
        _Steps.Enqueue(Function(Form)
                           Dim Found = FindControl(Form, Matches)
                           Return If(Found Is Nothing, Nothing, Sub()
                                                                    _Acting = False
                                                                    Act(Found)
                                                                End Sub)
                       End Function)
        Return Me
    End Function

    Private Shared Function FindControl(Parent As Control, Matches As Func(Of Control, Boolean)) As Control
        For Each Child As Control In Parent.Controls
            Dim Found = If(Matches(Child), Child, FindControl(Child, Matches))
            If Found IsNot Nothing Then Return Found
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' The step acts through BeginInvoke, so a dialog it opens runs its modal loop outside this
    ''' tick, and the next ticks can answer that dialog. The next step waits until the act has run
    ''' or has opened its dialog, so it doesn't find the form that the act closes.
    ''' </summary>
    Private Sub OnTick(sender As Object, e As EventArgs)
        If _Acting Then Return
        Dim Newest As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(Form) Form.Visible)
        If Newest Is Nothing Then Return

        Dim Act As Action = If(_Steps.Count > 0 AndAlso Not _TimedOut, _Steps.Peek()(Newest), Nothing)
        If Act IsNot Nothing Then
            _Steps.Dequeue()
            _LastStep = DateTime.Now
            _Acting = True
            Newest.BeginInvoke(Act)
        ElseIf _TimedOut OrElse (DateTime.Now - _LastStep).TotalSeconds > 30 Then
            _TimedOut = True
            Newest.Close()
        End If
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _Timer.Dispose()
    End Sub
End Class
