' Stands in for System.Data.OleDb.OleDbType: the parameter types the callers name.
Namespace Global.System.Data.OleDb

    Public Enum OleDbType
        VarChar
        [Integer]
        [Boolean]
        [Date]
    End Enum

End Namespace
