' Part of the ADO stand-in: turns SQL Server connection strings and T-SQL into PostgreSQL's.
Friend Module SqlServer
    ' Opens a PostgreSQL connection from "Data Source=host[,port];Initial Catalog=...;User ID=...;Password=...".
    Function OpenConnection(ByVal ConnectionString As String, Optional ByVal UserID As String = "", Optional ByVal Password As String = "") As NpgsqlConnection
        Dim Builder As New NpgsqlConnectionStringBuilder
        For Each Pair As String In ConnectionString.Split(";"c)
            Dim KeyValue() As String = Pair.Split(New Char() {"="c}, 2)
            If KeyValue.Length < 2 Then Continue For
            Dim Value As String = KeyValue(1).Trim
            Select Case KeyValue(0).Trim.ToLower
                Case "data source"
                    Dim Server() As String = ServerAlias(Value).Split(","c, ":"c)
                    Builder.Host = Server(0)
                    If Server.Length > 1 Then Builder.Port = CInt(Server(1))
                Case "initial catalog"
                    Builder.Database = Value
                Case "user id"
                    Builder.Username = Value
                Case "password"
                    Builder.Password = Value
            End Select
        Next
        If UserID <> "" Then Builder.Username = UserID
        If Password <> "" Then Builder.Password = Password
        Dim Cn As New NpgsqlConnection(Builder.ConnectionString)
        Cn.Open()
        Return Cn
    End Function

    ' Looks the Data Source up in SQLSERVER_ALIASES ("name=host:port;..."), as a client alias would.
    Private Function ServerAlias(ByVal DataSource As String) As String
        For Each Entry As String In (Environment.GetEnvironmentVariable("SQLSERVER_ALIASES") & "").Split(";"c)
            Dim KeyValue() As String = Entry.Split(New Char() {"="c}, 2)
            If KeyValue.Length = 2 AndAlso KeyValue(0).Trim = DataSource Then Return KeyValue(1).Trim
        Next
        Return DataSource
    End Function

    ' "select top N ..." becomes "select ... limit N"; [Name] becomes "name".
    Function MapSql(ByVal Sql As String) As String
        Sql = Regex.Replace(Sql, "^\s*select\s+top\s+(\d+)\s+(.*)$", "select $2 limit $1", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
        Return Regex.Replace(Sql, "\[([^\]]*)\]", Function(M) """" & M.Groups(1).Value.ToLower & """")
    End Function
End Module
