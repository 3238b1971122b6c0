' Shows a worksheet name and its error messages, one per line, in a simple dialog.
Imports System.Text

Public Class frmMessages
    Public Property ActiveSheetName As String

    Public Property ErrorMessages As List(Of ErrorMessageModel)

    Private Sub frmMessages_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        SetControlValues()
    End Sub

    Private Sub SetControlValues()
        tboWorksheetName.Text = Me.ActiveSheetName
        tboMessages.Text = GetMessages()
    End Sub

    Private Function GetMessages() As String
        Dim sb As New StringBuilder
        ' ErrorMessages must be set before the form loads, because looping over Nothing throws.
        For Each PError As ErrorMessageModel In Me.ErrorMessages
            sb.AppendLine(PError.Message)
        Next
        Return sb.ToString
    End Function

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub
End Class
