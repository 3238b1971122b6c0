''' <summary>
''' Reads the XML namespaces of the CrossIndustryInvoice from the tblZugferdNamespace table of the
''' codes database whose connection string is given when the object is built.
''' </summary>
Public Class NamespaceRepositoryAccess

    Private _ConnectionString As String

    Public Sub New(ConnectionString As String)
        _ConnectionString = ConnectionString
    End Sub

    ''' <summary>
    ''' Returns the namespaces that every invoice declares, ordered by their sequence, so the root
    ''' namespace (sequence 0) comes first. An empty table gives an empty list.
    ''' </summary>
    Public Function GetAllMandatoryNamespaces() As List(Of NamespaceModel)
        Dim retValue As New List(Of NamespaceModel)
        Dim NamespaceItem As NamespaceModel

        Dim sql As String = "SELECT ZfNsPrefix, ZfNsName, ZfNsSequence FROM tblZugferdNamespace WHERE ZfNsMandatory = @Mandatory ORDER BY ZfNsSequence"
        Using cn As OleDb.OleDbConnection = New OleDb.OleDbConnection(_ConnectionString)
            Try
                cn.Open()
                Using cmd As OleDb.OleDbCommand = New OleDb.OleDbCommand()
                    cmd.CommandText = sql
                    cmd.CommandType = CommandType.Text
                    cmd.Connection = cn
                    cmd.Parameters.Add("@Mandatory", OleDb.OleDbType.Boolean).Value = True

                    Using dr As OleDb.OleDbDataReader = cmd.ExecuteReader()
                        If dr.HasRows Then
                            Do While dr.Read
                                NamespaceItem = New NamespaceModel()
                                NamespaceItem.Prefix = dr("ZfNsPrefix").ToString
                                NamespaceItem.NamespaceName = dr("ZfNsName").ToString
                                NamespaceItem.Sequence = Convert.ToInt32(dr("ZfNsSequence"))
                                retValue.Add(NamespaceItem)
                            Loop
                        End If
                    End Using
                End Using
            Catch ex As Exception
                ' The caller gets the exception with its stack trace.
                Throw
            End Try
        End Using
        Return retValue
    End Function

End Class
