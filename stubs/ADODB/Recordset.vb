' Stand-in for ADO's Recordset: the rows of a PostgreSQL query, kept in a DataTable.
<ProgId("ADODB.Recordset")>
Public Class Recordset
    Private Table As DataTable
    Private Source As String
    Private Position As Integer
    Public Property ActiveConnection As String
    Public Property CursorLocation As CursorLocationEnum
    Public Property LockType As LockTypeEnum

    Public Sub Open(ByVal Source As String, ByVal ActiveConnection As String, Optional ByVal CursorType As CursorTypeEnum = CursorTypeEnum.adOpenUnspecified, Optional ByVal LockType As LockTypeEnum = LockTypeEnum.adLockUnspecified)
        Me.Source = MapSql(Source)
        Me.ActiveConnection = ActiveConnection
        Table = New DataTable
        Using Cn As NpgsqlConnection = OpenConnection(ActiveConnection), Adapter As New NpgsqlDataAdapter(Me.Source, Cn)
            Adapter.Fill(Table)
        End Using
        Position = 0
    End Sub

    Public ReadOnly Property EOF As Boolean
        Get
            Return Position >= Table.Rows.Count
        End Get
    End Property

    ' Only forward moves are made, so the position is before the first row only when there is none.
    Public ReadOnly Property BOF As Boolean
        Get
            Return Table.Rows.Count = 0
        End Get
    End Property

    Public ReadOnly Property RecordCount As Integer
        Get
            Return Table.Rows.Count
        End Get
    End Property

    ' A field of the current row, by name (any case) or by index.
    Public ReadOnly Property Fields(ByVal Index As Object) As Field
        Get
            If TypeOf Index Is String Then Return New Field(Table.Rows(Position), Table.Columns(CStr(Index)))
            Return New Field(Table.Rows(Position), Table.Columns(CInt(Index)))
        End Get
    End Property

    Public Sub MoveFirst()
        Position = 0
    End Sub

    Public Sub MoveNext()
        Position += 1
    End Sub

    ' "Column = 'value'", a quote in the value doubled: searches forward from the current row, which
    ' must exist, leaving EOF when nothing matches.
    Public Sub Find(ByVal Criteria As String)
        If EOF Then Throw New InvalidOperationException("Either BOF or EOF is True, or the current record has been deleted. Requested operation requires a current record.")
        Dim Parts() As String = Criteria.Split(New Char() {"="c}, 2)
        Dim Wanted As String = Parts(1).Trim
        Wanted = Wanted.Substring(1, Wanted.Length - 2)
        If Wanted.Replace("''", "").Contains("'") Then Throw New ArgumentException("Arguments are of the wrong type, are out of acceptable range, or are in conflict with one another.")
        Wanted = Wanted.Replace("''", "'")
        While Not EOF AndAlso Table.Rows(Position)(Parts(0).Trim).ToString <> Wanted
            Position += 1
        End While
    End Sub

    Public Sub AddNew()
        Table.Rows.Add(Table.NewRow())
        Position = Table.Rows.Count - 1
    End Sub

    ' Writes the added and changed rows back to the table of the query, over its primary key.
    Public Sub UpdateBatch(Optional ByVal AffectRecords As AffectEnum = AffectEnum.adAffectAll)
        Using Cn As NpgsqlConnection = OpenConnection(ActiveConnection), Adapter As New NpgsqlDataAdapter(Source, Cn), Builder As New NpgsqlCommandBuilder(Adapter)
            Builder.ConflictOption = ConflictOption.OverwriteChanges
            Adapter.Update(Table)
        End Using
    End Sub

    Public Sub Close()
        Table = Nothing
    End Sub

    Public ReadOnly Property State As ObjectStateEnum
        Get
            Return If(Table Is Nothing, ObjectStateEnum.adStateClosed, ObjectStateEnum.adStateOpen)
        End Get
    End Property
End Class

' A field of a Recordset's current row; Null reads as DBNull.
Public Class Field
    Private Row As DataRow
    Private Column As DataColumn

    Friend Sub New(ByVal Row As DataRow, ByVal Column As DataColumn)
        Me.Row = Row
        Me.Column = Column
    End Sub

    Public Property Value As Object
        Get
            Return Row(Column)
        End Get
        Set(ByVal Value As Object)
            Row(Column) = If(Value, DBNull.Value)
        End Set
    End Property
End Class
