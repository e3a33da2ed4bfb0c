' Stand-in for ADO's Connection: runs statements and transactions on PostgreSQL.
Public Class Connection
    Private Cn As NpgsqlConnection
    Private Trans As NpgsqlTransaction

    Public Sub Open(ByVal ConnectionString As String, Optional ByVal UserID As String = "", Optional ByVal Password As String = "")
        Cn = OpenConnection(ConnectionString, UserID, Password)
    End Sub

    Public Sub Execute(ByVal CommandText As String)
        ' The statement goes through MapSql and nothing comes back, unlike ADO's Execute, which
        ' returns a Recordset.
        Using Command As New NpgsqlCommand(MapSql(CommandText), Cn, Trans)
            Command.ExecuteNonQuery()
        End Using
    End Sub

    Public Sub BeginTrans()
        Trans = Cn.BeginTransaction()
    End Sub

    Public Sub CommitTrans()
        Trans.Commit()
        Trans = Nothing
    End Sub

    Public Sub RollbackTrans()
        Trans.Rollback()
        Trans = Nothing
    End Sub

    ' Refuses while a transaction is open, as ADO does.
    Public Sub Close()
        If Trans IsNot Nothing Then Throw New InvalidOperationException("Connection object cannot be explicitly closed while in a transaction.")
        Cn.Close()
    End Sub
End Class
