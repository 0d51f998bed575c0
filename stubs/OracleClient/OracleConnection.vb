'//-----------------------------------------------------------------------------
'// System.Data.OracleClient.OracleConnection の代替（スタブ）
'// Oracle クライアント・サーバーが無いため、すべての処理を Npgsql の
'// NpgsqlConnection（PostgreSQL）へ渡す。
'// 接続文字列は Oracle 形式 "User Id=…;Password=…;Data Source=…" を受け取り、
'//   Host     = 環境変数 PGHOST（無ければ localhost）
'//   Database = Data Source（小文字）
'//   Username = User Id, Password = Password
'// に読み替える。CreateCommand は Npgsql のコマンドを返す。
'//-----------------------------------------------------------------------------
Imports System.Data.Common
Imports Npgsql

Namespace System.Data.OracleClient

    Public Class OracleConnection
        Inherits DbConnection

        Private mcnnNpgsql As New NpgsqlConnection      '//実際の接続
        Private mstrConnectionString As String = ""     '//受け取った Oracle 形式の接続文字列

#Region "接続文字列"
        Public Overrides Property ConnectionString As String
            Get
                Return mstrConnectionString
            End Get
            Set(value As String)
                Dim objOra As New DbConnectionStringBuilder
                Dim objPg As New NpgsqlConnectionStringBuilder
                Dim strHost As String = Environment.GetEnvironmentVariable("PGHOST")

                mstrConnectionString = value
                objOra.ConnectionString = value

                If String.IsNullOrEmpty(strHost) Then strHost = "localhost"
                objPg.Host = strHost
                ' Only Data Source, User Id and Password are carried over; any other Oracle
                ' keyword, such as pooling settings, is parsed and then dropped, whereas the real
                ' class honours it.
                If objOra.ContainsKey("Data Source") Then objPg.Database = CStr(objOra("Data Source")).ToLower()
                If objOra.ContainsKey("User Id") Then objPg.Username = CStr(objOra("User Id"))
                If objOra.ContainsKey("Password") Then objPg.Password = CStr(objOra("Password"))

                mcnnNpgsql.ConnectionString = objPg.ConnectionString
            End Set
        End Property
#End Region

#Region "Npgsql への委譲"
        Public Overrides Sub Open()
            ' A failed open surfaces as an Npgsql exception, not the OracleException that the real
            ' class throws.
            mcnnNpgsql.Open()
        End Sub

        Public Overrides Sub Close()
            mcnnNpgsql.Close()
        End Sub

        Public Overrides ReadOnly Property State As ConnectionState
            Get
                Return mcnnNpgsql.State
            End Get
        End Property

        Public Overrides ReadOnly Property Database As String
            Get
                Return mcnnNpgsql.Database
            End Get
        End Property

        Public Overrides ReadOnly Property DataSource As String
            Get
                Return mcnnNpgsql.DataSource
            End Get
        End Property

        Public Overrides ReadOnly Property ServerVersion As String
            Get
                Return mcnnNpgsql.ServerVersion
            End Get
        End Property

        Public Overrides Sub ChangeDatabase(databaseName As String)
            mcnnNpgsql.ChangeDatabase(databaseName)
        End Sub

        Protected Overrides Function BeginDbTransaction(isolationLevel As IsolationLevel) As DbTransaction
            Return mcnnNpgsql.BeginTransaction(isolationLevel)
        End Function

        Protected Overrides Function CreateDbCommand() As DbCommand
            Return mcnnNpgsql.CreateCommand()
        End Function
#End Region

    End Class

End Namespace
