' Stand-in for the maker's data store access (the real one is not available): a SQLite file, its path in the
' web.config appSetting GrnDataStore (created from stubs/schema.sql and stubs/seed.sql).
' Values always travel as parameters, given as pairs: "@name", value, "@name", value, ...
Friend NotInheritable Class DataStore

    Private Sub New()
    End Sub

    ''' <summary>The rows of a query, in a table named "Result".</summary>
    Friend Shared Function Query(ByVal sql As String, ByVal ParamArray args As Object()) As DataTable
        Using conn As SqliteConnection = Open()
            Return Fill(Command(conn, Nothing, sql, args))
        End Using
    End Function

    Friend Shared Function Query(ByVal tx As SqliteTransaction, ByVal sql As String, ByVal ParamArray args As Object()) As DataTable
        Return Fill(Command(tx.Connection, tx, sql, args))
    End Function

    ''' <summary>The first column of the first row, or Nothing when there is no row.</summary>
    Friend Shared Function Scalar(ByVal sql As String, ByVal ParamArray args As Object()) As Object
        Using conn As SqliteConnection = Open(), cmd As SqliteCommand = Command(conn, Nothing, sql, args)
            Return cmd.ExecuteScalar()
        End Using
    End Function

    Friend Shared Function Scalar(ByVal tx As SqliteTransaction, ByVal sql As String, ByVal ParamArray args As Object()) As Object
        Using cmd As SqliteCommand = Command(tx.Connection, tx, sql, args)
            Return cmd.ExecuteScalar()
        End Using
    End Function

    ''' <summary>Runs a statement in a transaction of its caller; returns the rows changed.</summary>
    Friend Shared Function Execute(ByVal tx As SqliteTransaction, ByVal sql As String, ByVal ParamArray args As Object()) As Integer
        Using cmd As SqliteCommand = Command(tx.Connection, tx, sql, args)
            Return cmd.ExecuteNonQuery()
        End Using
    End Function

    ''' <summary>Runs work in one transaction, committed when work returns (rolled back when it throws).</summary>
    Friend Shared Function InTransaction(Of T)(ByVal work As Func(Of SqliteTransaction, T)) As T
        Using conn As SqliteConnection = Open(), tx As SqliteTransaction = conn.BeginTransaction()
            Dim result As T = work(tx)
            tx.Commit()
            Return result
        End Using
    End Function

    Private Shared Function Open() As SqliteConnection
        Dim conn As New SqliteConnection("Data Source=" & ConfigurationManager.AppSettings("GrnDataStore"))
        conn.Open()
        Return conn
    End Function

    Private Shared Function Command(ByVal conn As SqliteConnection, ByVal tx As SqliteTransaction, ByVal sql As String, ByVal args As Object()) As SqliteCommand
        Dim cmd As New SqliteCommand(sql, conn, tx)
        For i As Integer = 0 To args.Length - 2 Step 2
            cmd.Parameters.AddWithValue(CStr(args(i)), ToDb(args(i + 1)))
        Next
        Return cmd
    End Function

    Private Shared Function Fill(ByVal cmd As SqliteCommand) As DataTable
        Using owned As SqliteCommand = cmd, adapter As New SqliteDataAdapter(owned)
            Dim table As New DataTable("Result")
            adapter.Fill(table)
            Return table
        End Using
    End Function

    ''' <summary>Nothing and an unset Date become NULL, a Date the stored text, a Char text, a Boolean 1 or 0.</summary>
    Private Shared Function ToDb(ByVal value As Object) As Object
        If value Is Nothing Then Return DBNull.Value
        If TypeOf value Is Date Then
            If CDate(value) = Date.MinValue Then Return DBNull.Value
            Return CDate(value).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
        End If
        If TypeOf value Is Char Then Return CStr(value).Replace(ChrW(0), "")
        If TypeOf value Is Boolean Then Return If(CBool(value), 1, 0)
        Return value
    End Function
End Class
