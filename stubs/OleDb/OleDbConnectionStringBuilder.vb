' Stands in for System.Data.OleDb.OleDbConnectionStringBuilder: builds the "Provider=...;Data
' Source=..." string that OleDbConnection and ADOX.Catalog read.
Namespace Global.System.Data.OleDb

    Public NotInheritable Class OleDbConnectionStringBuilder
        Inherits Common.DbConnectionStringBuilder

        Public WriteOnly Property Provider As String
            Set(value As String)
                Me("Provider") = value
            End Set
        End Property

        Public WriteOnly Property DataSource As String
            Set(value As String)
                Me("Data Source") = value
            End Set
        End Property
    End Class

End Namespace
