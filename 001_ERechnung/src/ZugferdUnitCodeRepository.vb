' Reads the ZUGFeRD unit codes from an Access database through OleDb and maps each row to a
' ZugferdUnitCodeModel.
Imports System.Data
Imports System.Data.OleDb

Public Class ZugferdUnitCodeRepository

    Private _ConnectionString As String
    Private _ErrorMessage As String

    Public ReadOnly Property ErrorMessage() As String
        Get
            Return _ErrorMessage
        End Get
    End Property

#Region "Konstruktor"
    Public Sub New()
        GetApplicationName()
        ' The connection string is fetched once here, and every query made by this instance reuses
        ' it.
        _ConnectionString = GetConnectionStringAccessZugferdCodes()

    End Sub
#End Region

#Region "Funktionen"

    ''' <summary>
    ''' Returns every row of the table, so an empty table gives an empty list rather than Nothing.
    ''' </summary>
    Public Function GetAllZugferdUnitCodes() As List(Of ZugferdUnitCodeModel)
        Dim retValue As New List(Of ZugferdUnitCodeModel)
        Dim ZugferdUnitCode As ZugferdUnitCodeModel

        Dim sql As String = "SELECT * FROM tblZugferdUnitCode"
        Using cn As OleDbConnection = New OleDbConnection(_ConnectionString)
            Try
                cn.Open()
                Using cmd As OleDbCommand = New OleDbCommand()
                    cmd.CommandText = sql
                    cmd.CommandType = CommandType.Text
                    cmd.Connection = cn

                    Using dr As OleDbDataReader = cmd.ExecuteReader()
                        If dr.HasRows Then
                            Do While dr.Read
                                ZugferdUnitCode = New ZugferdUnitCodeModel()
                                ' Convert throws on a DBNull ID or creation date, while ToString
                                ' turns a DBNull code or name into an empty string.
                                ZugferdUnitCode.Id = Convert.ToInt32(dr("ZfUcID"))
                                ZugferdUnitCode.Code = dr("ZfUcCode").ToString
                                ZugferdUnitCode.Name = dr("ZfUcName").ToString
                                ZugferdUnitCode.Created = Convert.ToDateTime(dr("ZfUcCreatedAt"))
                                retValue.Add(ZugferdUnitCode)
                            Loop
                        End If
                    End Using
                End Using
            Catch ex As Exception
                ' The rethrow keeps the original stack trace, and the Using block still closes the
                ' connection.
                Throw
            End Try
        End Using
        Return retValue
    End Function

#End Region

End Class
