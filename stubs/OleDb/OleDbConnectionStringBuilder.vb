' Stands in for System.Data.OleDb.OleDbConnectionStringBuilder: builds the "Provider=...;Data
' Source=..." string that OleDbConnection and ADOX.Catalog read.
Namespace Global.System.Data.OleDb

    Public NotInheritable Class OleDbConnectionStringBuilder
        Inherits Common.DbConnectionStringBuilder

        Public Property Provider As String
            Get
                Return GetValue("Provider")
            End Get
            Set(value As String)
                Me("Provider") = value
            End Set
        End Property

        Public Property DataSource As String
            Get
                Return GetValue("Data Source")
            End Get
            Set(value As String)
                Me("Data Source") = value
            End Set
        End Property

        Private Function GetValue(Keyword As String) As String
            Dim Value As Object = Nothing
            TryGetValue(Keyword, Value)
            Return CStr(Value)
        End Function
    End Class

End Namespace
