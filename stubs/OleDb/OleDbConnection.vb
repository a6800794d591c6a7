' Stand-in for System.Data.OleDb (the JET/ACE Access engine), whose classes throw under Mono:
' only the members the program uses, handing the work on to SQLite through Mono.Data.Sqlite.
' A Bestand is an SQLite file named by "Data Source"; the other keys of the connection string
' (Provider, Jet OLEDB:..., User Id, password) are read and left unused.
Imports System.Data.Common
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public NotInheritable Class OleDbConnection
        Inherits DbConnection

        Friend ReadOnly Sqlite As New SqliteConnection
        Private connectionText As String = ""

        Public Overrides Property ConnectionString As String
            Get
                Return connectionText
            End Get
            Set(value As String)
                connectionText = value
                Dim keys As New DbConnectionStringBuilder With {.ConnectionString = value}
                Sqlite.ConnectionString = "Data Source=" & CStr(keys("Data Source")) & ";FailIfMissing=True"
            End Set
        End Property

        Public Overrides ReadOnly Property Database As String
            Get
                Return Sqlite.Database
            End Get
        End Property

        Public Overrides ReadOnly Property DataSource As String
            Get
                Return Sqlite.DataSource
            End Get
        End Property

        Public Overrides ReadOnly Property ServerVersion As String
            Get
                Return Sqlite.ServerVersion
            End Get
        End Property

        Public Overrides ReadOnly Property State As ConnectionState
            Get
                Return Sqlite.State
            End Get
        End Property

        Public Overrides Sub Open()
            OleDbException.call(Sub() Sqlite.Open())
        End Sub

        Public Overrides Sub Close()
            Sqlite.Close()
        End Sub

        Public Overrides Sub ChangeDatabase(databaseName As String)
            Sqlite.ChangeDatabase(databaseName)
        End Sub

        Protected Overrides Function BeginDbTransaction(isolationLevel As IsolationLevel) As DbTransaction
            Return Sqlite.BeginTransaction(isolationLevel)
        End Function

        Protected Overrides Function CreateDbCommand() As DbCommand
            Return New OleDbCommand("", Me)
        End Function
    End Class

    ''' <summary>A database error; the SQLite error it stands for is its InnerException.</summary>
    Public NotInheritable Class OleDbException
        Inherits DbException

        Private Sub New(inner As SqliteException)
            MyBase.New(inner.Message, inner)
        End Sub

        Friend Shared Function [call](Of T)(work As Func(Of T)) As T
            Try
                Return work()
            Catch ex As SqliteException
                Throw New OleDbException(ex)
            End Try
        End Function

        Friend Shared Sub [call](work As Action)
            [call](Function()
                       work()
                       Return True
                   End Function)
        End Sub
    End Class

End Namespace
