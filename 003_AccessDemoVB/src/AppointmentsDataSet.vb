''' <summary>
''' The appointments of Appointments.mdb: the Apps table with its auto-number key.
''' </summary>
<System.ComponentModel.DesignerCategory("code")> _
Partial Public Class AppointmentsDataSet
    Inherits System.Data.DataSet

    ''' <summary>
    ''' Registers the one table this set holds, under the name "Apps" that its constructor passes to
    ''' the base, so the Apps property can find it.
    ''' </summary>
    Public Sub New()
        DataSetName = "AppointmentsDataSet"
        Tables.Add(New AppsDataTable())
    End Sub

    Public ReadOnly Property Apps() As AppsDataTable
        Get
            ' The cast only works because the table was added as an AppsDataTable; a table of any
            ' other type under this name would throw here.
            Return CType(Tables("Apps"), AppsDataTable)
        End Get
    End Property

    Public Class AppsDataTable
        Inherits System.Data.DataTable

        Public Sub New()
            MyBase.New("Apps")
            Dim id As System.Data.DataColumn = Columns.Add("ID", GetType(Integer))
            ' New rows count down from -1 until the database gives them their key.
            id.AutoIncrement = True
            ' A negative seed and step keep keys made on the client apart from the database's
            ' keys. For example, three rows added before an Update get -1, -2 and -3, and the
            ' insert command then writes each row's real key over these.
            id.AutoIncrementSeed = -1
            id.AutoIncrementStep = -1
            ' With ID as key, two rows with the same ID can't coexist. Fill also uses the key to
            ' refresh rows already in the table, so filling twice doesn't duplicate them.
            PrimaryKey = New System.Data.DataColumn() {id}
            ' All columns other than ID allow DBNull. Only the TextInfo getter handles it; the
            ' other getters' casts throw on a null cell.
            Columns.Add("TextInfo", GetType(String))
            Columns.Add("AllDay", GetType(Boolean))
            Columns.Add("DateFrom", GetType(Date))
            Columns.Add("DateTo", GetType(Date))
            Columns.Add("Progress", GetType(Integer))
            Columns.Add("Resource", GetType(Integer))
        End Sub

        Public Function NewAppsRow() As AppsRow
            ' NewRow goes through NewRowFromBuilder, so this cast holds. The row stays detached
            ' until AddAppsRow adds it.
            Return CType(NewRow(), AppsRow)
        End Function

        Public Sub AddAppsRow(ByVal row As AppsRow)
            Rows.Add(row)
        End Sub

        ''' <summary>
        ''' This override and GetRowType make the table create AppsRow objects everywhere, which the
        ''' typed getters and casts depend on.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
            Return New AppsRow(builder)
        End Function

        Protected Overrides Function GetRowType() As System.Type
            Return GetType(AppsRow)
        End Function
    End Class

    Public Class AppsRow
        Inherits System.Data.DataRow

        ''' <summary>
        ''' Friend keeps callers outside the assembly from building rows; they use NewAppsRow.
        ''' </summary>
        Friend Sub New(ByVal builder As System.Data.DataRowBuilder)
            MyBase.New(builder)
        End Sub

        Public Property ID() As Integer
            Get
                Return CInt(Me("ID"))
            End Get
            Set(ByVal value As Integer)
                Me("ID") = value
            End Set
        End Property

        Public Property TextInfo() As String
            Get
                ' Returns "" for a null cell instead of throwing.
                Return If(IsNull("TextInfo"), "", CStr(Me("TextInfo")))
            End Get
            Set(ByVal value As String)
                Me("TextInfo") = value
            End Set
        End Property

        Public Property AllDay() As Boolean
            Get
                Return CBool(Me("AllDay"))
            End Get
            Set(ByVal value As Boolean)
                Me("AllDay") = value
            End Set
        End Property

        Public Property DateFrom() As Date
            Get
                Return CDate(Me("DateFrom"))
            End Get
            Set(ByVal value As Date)
                Me("DateFrom") = value
            End Set
        End Property

        Public Property DateTo() As Date
            Get
                Return CDate(Me("DateTo"))
            End Get
            Set(ByVal value As Date)
                Me("DateTo") = value
            End Set
        End Property

        Public Property Progress() As Integer
            Get
                Return CInt(Me("Progress"))
            End Get
            Set(ByVal value As Integer)
                Me("Progress") = value
            End Set
        End Property

        Public Property Resource() As Integer
            Get
                Return CInt(Me("Resource"))
            End Get
            Set(ByVal value As Integer)
                Me("Resource") = value
            End Set
        End Property
    End Class

End Class

Namespace AppointmentsDataSetTableAdapters

    ''' <summary>
    ''' Reads and writes the Apps table. Mono has no Jet provider, so Appointments.mdb is an SQLite
    ''' file reached through Mono.Data.Sqlite; the connection string stays the Access one.
    ''' </summary>
    Public Class AppsTableAdapter
        Implements System.IDisposable

        ''' <summary>
        ''' One connection per adapter instance, built but not opened here. Fill and Update open a
        ''' closed connection themselves and close it again afterwards.
        ''' </summary>
        Private ReadOnly _connection As New Mono.Data.Sqlite.SqliteConnection(My.Settings.AppointmentsConnectionString)

        Public ReadOnly Property Connection() As Mono.Data.Sqlite.SqliteConnection
            Get
                Return _connection
            End Get
        End Property

        Private Function CreateDataAdapter() As Mono.Data.Sqlite.SqliteDataAdapter
            ' The SELECT names the columns exactly as the table does, so Fill maps them by name
            ' with no table mappings.
            Dim adapter As New Mono.Data.Sqlite.SqliteDataAdapter("SELECT ID, TextInfo, AllDay, DateFrom, DateTo, Progress, Resource FROM Apps", _connection)
            ' ID is left out so the database assigns it. The trailing SELECT hands the new key
            ' back in a column named ID.
            adapter.InsertCommand = CreateCommand("INSERT INTO Apps (TextInfo, AllDay, DateFrom, DateTo, Progress, Resource) VALUES (@TextInfo, @AllDay, @DateFrom, @DateTo, @Progress, @Resource); SELECT last_insert_rowid() AS ID")
            ' This copies the returned ID into the row over its negative placeholder. Without it
            ' the row would keep -1, and later UPDATE or DELETE calls matching on ID would hit
            ' nothing.
            adapter.InsertCommand.UpdatedRowSource = System.Data.UpdateRowSource.FirstReturnedRecord
            adapter.UpdateCommand = CreateCommand("UPDATE Apps SET TextInfo = @TextInfo, AllDay = @AllDay, DateFrom = @DateFrom, DateTo = @DateTo, Progress = @Progress, Resource = @Resource WHERE ID = @ID")
            adapter.DeleteCommand = CreateCommand("DELETE FROM Apps WHERE ID = @ID")
            Return adapter
        End Function

        ' Each @Name parameter takes the row's column of that name.
        Private Function CreateCommand(ByVal sql As String) As Mono.Data.Sqlite.SqliteCommand
            Dim command As New Mono.Data.Sqlite.SqliteCommand(sql, _connection)
            ' Contains is a plain substring test. It is exact here only because no name contains
            ' another: INSERT gets six parameters and no @ID, UPDATE all seven, DELETE only @ID.
            For Each column As String In New String() {"ID", "TextInfo", "AllDay", "DateFrom", "DateTo", "Progress", "Resource"}
                If sql.Contains("@" & column) Then
                    command.Parameters.Add(New Mono.Data.Sqlite.SqliteParameter("@" & column) With {.SourceColumn = column})
                End If
            Next
            Return command
        End Function

        Public Function Fill(ByVal table As AppointmentsDataSet.AppsDataTable) As Integer
            Using adapter As Mono.Data.Sqlite.SqliteDataAdapter = CreateDataAdapter()
                ' Returns the number of rows added or refreshed. Disposing the adapter leaves the
                ' shared connection for Dispose.
                Return adapter.Fill(table)
            End Using
        End Function

        ' Writes the added, changed and deleted rows of the Apps table.
        Public Function Update(ByVal dataSet As AppointmentsDataSet) As Integer
            Using adapter As Mono.Data.Sqlite.SqliteDataAdapter = CreateDataAdapter()
                ' Returns the number of rows written. Rows that succeed have their changes
                ' accepted, and inserted rows receive their database key.
                Return adapter.Update(dataSet.Apps)
            End Using
        End Function

        Public Sub Dispose() Implements System.IDisposable.Dispose
            _connection.Dispose()
        End Sub
    End Class

End Namespace
