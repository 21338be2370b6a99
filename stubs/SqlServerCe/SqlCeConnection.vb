' Stand-in : connexion SQL Server Compact (System.Data.SqlServerCe.SqlCeConnection), sur une base SQLite (Mono.Data.Sqlite).
Imports System.Data.Common
Imports Mono.Data.Sqlite

Namespace System.Data.SqlServerCe

    ''' <summary>
    ''' Connexion au fichier nommé par « Data Source » ; le fichier est une base SQLite.
    ''' </summary>
    Public Class SqlCeConnection
        Inherits DbConnection

        Private m_connectionString As String = ""
        Friend Cnx As SqliteConnection

        Public Sub New()
        End Sub

        Public Sub New(connectionString As String)
            m_connectionString = connectionString
        End Sub

        Public Overrides Property ConnectionString As String
            Get
                Return m_connectionString
            End Get
            Set(value As String)
                m_connectionString = value
            End Set
        End Property

        ''' <summary>
        ''' Chemin du fichier de la base, lu dans « Data Source ».
        ''' </summary>
        Public Overrides ReadOnly Property DataSource As String
            Get
                Dim b As New DbConnectionStringBuilder() With {.ConnectionString = m_connectionString}
                Dim v As Object = Nothing
                If b.TryGetValue("Data Source", v) Then Return CStr(v)
                Return ""
            End Get
        End Property

        Public Overrides ReadOnly Property Database As String
            Get
                Return IO.Path.GetFileName(DataSource)
            End Get
        End Property

        Public Overrides ReadOnly Property ServerVersion As String
            Get
                ' This text is fixed whatever the file holds, whereas the library reports the
                ' engine's own version.
                Return "3.5.8080.0"
            End Get
        End Property

        Public Overrides ReadOnly Property State As ConnectionState
            Get
                If Cnx Is Nothing Then Return ConnectionState.Closed
                Return Cnx.State
            End Get
        End Property

        Public Overrides Sub Open()
            ' Only the Data Source path reaches SQLite, and every other keyword of the connection
            ' string is dropped, a password included, whereas the library applies them when
            ' opening.
            If Cnx Is Nothing Then Cnx = New SqliteConnection("Data Source=" & DataSource)
            Cnx.Open()
            ' Les clés étrangères sont vérifiées, comme sur SQL Server.
            Using c As New SqliteCommand("PRAGMA foreign_keys = ON", Cnx)
                c.ExecuteNonQuery()
            End Using
        End Sub

        Public Overrides Sub Close()
            If Cnx IsNot Nothing Then Cnx.Close()
        End Sub

        Public Overrides Sub ChangeDatabase(databaseName As String)
            Throw New NotSupportedException()
        End Sub

        Protected Overrides Function BeginDbTransaction(isolationLevel As IsolationLevel) As DbTransaction
            Return New SqlCeTransaction(Me, Cnx.BeginTransaction())
        End Function

        Protected Overrides Function CreateDbCommand() As DbCommand
            Return New SqlCeCommand() With {.Connection = Me}
        End Function

        Protected Overrides ReadOnly Property DbProviderFactory As DbProviderFactory
            Get
                Return SqlCeProviderFactory.Instance
            End Get
        End Property

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing AndAlso Cnx IsNot Nothing Then
                Cnx.Dispose()
                Cnx = Nothing
            End If
            MyBase.Dispose(disposing)
        End Sub

    End Class

End Namespace
