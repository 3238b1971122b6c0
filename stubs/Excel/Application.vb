' Stands in for Microsoft Excel's Application object (Microsoft.Office.Interop.Excel.Application): the
' running Excel with its open workbooks, the active workbook, sheet and selection, the worksheet
' functions and the input box that asks the user for a range.

Namespace Microsoft.Office.Interop.Excel

    ''' <summary>
    ''' Made with New by the host (or a test), which opens workbook files through Workbooks.Open. The
    ''' workbook opened last is the active one.
    ''' </summary>
    Public Class Application

        Private ReadOnly _Workbooks As Workbooks
        Private ReadOnly _WorksheetFunction As New WorksheetFunction

        Public Sub New()
            _Workbooks = New Workbooks(Me)
        End Sub

        Public ReadOnly Property Workbooks As Workbooks
            Get
                Return _Workbooks
            End Get
        End Property

        ''' <summary>
        ''' Nothing while no workbook is open.
        ''' </summary>
        Public ReadOnly Property ActiveWorkbook As Workbook
            Get
                Return _Workbooks.Active
            End Get
        End Property

        ''' <summary>
        ''' The active sheet of the active workbook, or Nothing without a workbook.
        ''' </summary>
        Public ReadOnly Property ActiveSheet As Object
            Get
                If ActiveWorkbook Is Nothing Then Return Nothing
                Return ActiveWorkbook.ActiveSheet
            End Get
        End Property

        ''' <summary>
        ''' The selected cells of the active sheet (a Range), or Nothing without a workbook.
        ''' </summary>
        Public ReadOnly Property Selection As Object
            Get
                If ActiveWorkbook Is Nothing Then Return Nothing
                Return ActiveWorkbook.ActiveWorksheet.Selection
            End Get
        End Property

        Public ReadOnly Property WorksheetFunction As WorksheetFunction
            Get
                Return _WorksheetFunction
            End Get
        End Property

        ''' <summary>
        ''' Asks the user for a range, as Excel's InputBox with Type 8 does (the only kind the add-in
        ''' asks for): the user types an address such as "B3", "A1:C4", "A1,C3:C5" or
        ''' "Tabelle1!B3", filled in with the current selection. OK gives the Range on the named or
        ''' the active sheet; Abbrechen gives False, as in Excel. A bad address is reported and asked
        ''' again.
        ''' </summary>
        Public Function InputBox(Prompt As String, Optional Title As Object = Nothing, Optional Type As Object = Nothing) As Object
            Dim answer As String = If(TypeOf Selection Is Range, CType(Selection, Range).Address(), String.Empty)
            Do
                Using dialog As New RangeInputForm(Prompt, If(Title Is Nothing, "Eingabe", Title.ToString), answer)
                    If dialog.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Return False
                    answer = dialog.Answer
                End Using
                Try
                    Return ActiveWorkbook.RangeFromReference(answer)
                Catch ex As Exception
                    System.Windows.Forms.MessageBox.Show("Der eingegebene Bezug ist ungültig.", "Microsoft Excel", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)
                End Try
            Loop
        End Function

    End Class

    ''' <summary>
    ''' The dialog of Application.InputBox: the prompt, one text box, OK and Abbrechen.
    ''' </summary>
    Friend Class RangeInputForm
        Inherits System.Windows.Forms.Form

        Private ReadOnly _tboAnswer As New System.Windows.Forms.TextBox

        Friend Sub New(Prompt As String, Title As String, DefaultAnswer As String)
            Text = Title
            FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
            StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
            MinimizeBox = False
            MaximizeBox = False
            ClientSize = New System.Drawing.Size(360, 110)

            Dim lblPrompt As New System.Windows.Forms.Label With {.Text = Prompt, .Location = New System.Drawing.Point(10, 10), .Size = New System.Drawing.Size(340, 32)}
            _tboAnswer.Text = DefaultAnswer
            _tboAnswer.Location = New System.Drawing.Point(10, 46)
            _tboAnswer.Width = 340
            Dim btnOK As New System.Windows.Forms.Button With {.Text = "OK", .DialogResult = System.Windows.Forms.DialogResult.OK, .Location = New System.Drawing.Point(190, 76)}
            Dim btnCancel As New System.Windows.Forms.Button With {.Text = "Abbrechen", .DialogResult = System.Windows.Forms.DialogResult.Cancel, .Location = New System.Drawing.Point(275, 76)}
            Controls.AddRange({lblPrompt, _tboAnswer, btnOK, btnCancel})
            AcceptButton = btnOK
            CancelButton = btnCancel
        End Sub

        Friend ReadOnly Property Answer As String
            Get
                Return _tboAnswer.Text
            End Get
        End Property

    End Class

End Namespace
