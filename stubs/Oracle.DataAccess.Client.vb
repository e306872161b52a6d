'==============================================================================
' スタンドイン : Oracle.DataAccess.Client (Oracle Data Provider for .NET)
' Oracle サーバーの代わりに Mono.Data.Sqlite の SQLite ファイルへ渡す。
' 接続文字列 "Data Source=ファイル" の相対パスはプログラムの横に置き、
' 新しいファイルには stubs/schema.sql のスキーマを適用する。
' コマンドは ODP.NET と同じく、接続に開いているトランザクションの中で実行する。
'==============================================================================
Imports Mono.Data.Sqlite

Namespace Oracle.DataAccess.Client

    ''' <summary>
    ''' ODP.NET reads Data Source as a net service name or connect descriptor for a database server.
    ''' Here, the last Data Source entry in the string is taken as a SQLite file path instead.
    ''' </summary>
    Public Class OracleConnection

        Friend mcnnSqlite As SqliteConnection
        Friend mtrnOpen As OracleTransaction

        Public Property ConnectionString As String = ""

        Public Sub New()
        End Sub

        Public Sub New(ByVal strConnectionString As String)
            ConnectionString = strConnectionString
        End Sub

        Public ReadOnly Property State As ConnectionState
            Get
                If mcnnSqlite Is Nothing Then Return ConnectionState.Closed
                Return mcnnSqlite.State
            End Get
        End Property

        Public Sub Open()
            Dim strFile As String = ""
            For Each strPart As String In ConnectionString.Split(";"c)
                Dim intEq As Integer = strPart.IndexOf("="c)
                If intEq > 0 AndAlso strPart.Substring(0, intEq).Trim().ToUpper() = "DATA SOURCE" Then
                    strFile = strPart.Substring(intEq + 1).Trim()
                End If
            Next
            strFile = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, strFile)
            Dim blnNew As Boolean = Not IO.File.Exists(strFile)

            mcnnSqlite = New SqliteConnection("Data Source=" & strFile)
            mcnnSqlite.Open()
            If blnNew Then
                Using stmSchema As IO.Stream = GetType(OracleConnection).Assembly.GetManifestResourceStream("schema.sql"),
                      rdrSchema As New IO.StreamReader(stmSchema)
                    Using cmd As New SqliteCommand(rdrSchema.ReadToEnd(), mcnnSqlite)
                        cmd.ExecuteNonQuery()
                    End Using
                End Using
            End If
        End Sub

        Public Sub Close()
            If mcnnSqlite Is Nothing Then Exit Sub
            mcnnSqlite.Close()
            mcnnSqlite = Nothing
            mtrnOpen = Nothing
        End Sub

        Public Function BeginTransaction() As OracleTransaction
            mtrnOpen = New OracleTransaction(Me, mcnnSqlite.BeginTransaction())
            Return mtrnOpen
        End Function

    End Class

    ''' <summary>
    ''' Only Commit and Dispose are offered here; ODP.NET's OracleTransaction also has Rollback,
    ''' which this stub lacks.
    ''' </summary>
    Public Class OracleTransaction

        Private ReadOnly mcnn As OracleConnection
        Private ReadOnly mtrnSqlite As SqliteTransaction

        Friend Sub New(ByVal cnn As OracleConnection, ByVal trn As SqliteTransaction)
            mcnn = cnn
            mtrnSqlite = trn
        End Sub

        Friend ReadOnly Property SqliteTransaction As SqliteTransaction
            Get
                Return mtrnSqlite
            End Get
        End Property

        Public Sub Commit()
            mtrnSqlite.Commit()
            mcnn.mtrnOpen = Nothing
        End Sub

        ''' <summary>確定していなければロールバックする (ODP.NET と同じ)。</summary>
        Public Sub Dispose()
            mtrnSqlite.Dispose()
            If mcnn.mtrnOpen Is Me Then mcnn.mtrnOpen = Nothing
        End Sub

    End Class

    Public Class OracleCommand

        Public Property CommandText As String = ""
        Public Property Connection As OracleConnection
        ''' <summary>ODP.NET と同じく実行には使わず、接続に開いているトランザクションで実行する。</summary>
        Public Property Transaction As OracleTransaction
        ''' <summary>名前 (":KAISYA" など) と値の組。</summary>
        Public ReadOnly Property Parameters As New Dictionary(Of String, Object)

        Public Sub New()
        End Sub

        Public Sub New(ByVal strSQL As String, ByVal cnn As OracleConnection)
            CommandText = strSQL
            Connection = cnn
        End Sub

        Private Function fncSqlite() As SqliteCommand
            Dim cmd As New SqliteCommand(CommandText, Connection.mcnnSqlite)
            If Connection.mtrnOpen IsNot Nothing Then
                cmd.Transaction = Connection.mtrnOpen.SqliteTransaction
            End If
            ' Each entry is bound to SQLite by its name, whereas ODP.NET binds parameters by
            ' position unless the command's BindByName is set.
            For Each kvp As KeyValuePair(Of String, Object) In Parameters
                cmd.Parameters.AddWithValue(kvp.Key, kvp.Value)
            Next
            Return cmd
        End Function

        Public Function ExecuteNonQuery() As Integer
            Using cmd As SqliteCommand = fncSqlite()
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

        Public Function ExecuteScalar() As Object
            Using cmd As SqliteCommand = fncSqlite()
                Return cmd.ExecuteScalar()
            End Using
        End Function

        Public Function ExecuteReader() As OracleDataReader
            Return New OracleDataReader(fncSqlite().ExecuteReader())
        End Function

    End Class

    Public Class OracleDataReader

        Private ReadOnly mrdr As SqliteDataReader

        Friend Sub New(ByVal rdr As SqliteDataReader)
            mrdr = rdr
        End Sub

        Public Function Read() As Boolean
            Return mrdr.Read()
        End Function

        ''' <summary>
        ''' Only lookup by column name is offered; ODP.NET's reader indexer also accepts a
        ''' zero-based column ordinal.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal strName As String) As Object
            Get
                Return mrdr(strName)
            End Get
        End Property

        Public Sub Close()
            mrdr.Close()
        End Sub

    End Class

End Namespace
