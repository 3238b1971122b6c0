' Stands in for System.Data.OleDb.OleDbParameterCollection and OleDbParameter. As in OLE DB, the
' parameters fill the command's placeholders by position; their names are not matched.
Namespace Global.System.Data.OleDb

    Public NotInheritable Class OleDbParameterCollection
        Private ReadOnly _Parameters As New List(Of OleDbParameter)

        Friend ReadOnly Property Parameters As List(Of OleDbParameter)
            Get
                Return _Parameters
            End Get
        End Property

        Public Function Add(parameterName As String, oleDbType As OleDbType) As OleDbParameter
            Dim Parameter As New OleDbParameter(oleDbType)
            _Parameters.Add(Parameter)
            Return Parameter
        End Function

        ''' <summary>
        ''' The size is not checked: SQLite keeps text of any length.
        ''' </summary>
        Public Function Add(parameterName As String, oleDbType As OleDbType, size As Integer) As OleDbParameter
            Return Add(parameterName, oleDbType)
        End Function
    End Class

    Public NotInheritable Class OleDbParameter
        Private ReadOnly _OleDbType As OleDbType

        Friend Sub New(oleDbType As OleDbType)
            _OleDbType = oleDbType
        End Sub

        Public Property Value As Object

        ''' <summary>
        ''' The type the value is handed to SQLite as; Nothing and DBNull become NULL.
        ''' </summary>
        Friend ReadOnly Property DbType As DbType
            Get
                Select Case _OleDbType
                    Case OleDbType.Integer
                        Return DbType.Int32
                    Case OleDbType.Boolean
                        Return DbType.Boolean
                    Case OleDbType.Date
                        Return DbType.DateTime
                    Case Else
                        Return DbType.String
                End Select
            End Get
        End Property
    End Class

End Namespace
