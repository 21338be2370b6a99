' Stand-in : transaction SQL Server Compact (System.Data.SqlServerCe.SqlCeTransaction), sur une transaction SQLite.
Imports System.Data.Common
Imports Mono.Data.Sqlite

Namespace System.Data.SqlServerCe

    Public Class SqlCeTransaction
        Inherits DbTransaction

        Private ReadOnly m_cnx As SqlCeConnection
        Friend ReadOnly Tr As SqliteTransaction

        Friend Sub New(cnx As SqlCeConnection, tr As SqliteTransaction)
            m_cnx = cnx
            Me.Tr = tr
        End Sub

        Protected Overrides ReadOnly Property DbConnection As DbConnection
            Get
                Return m_cnx
            End Get
        End Property

        Public Overrides ReadOnly Property IsolationLevel As IsolationLevel
            Get
                Return Tr.IsolationLevel
            End Get
        End Property

        ''' <summary>
        ''' This stub has no Commit(CommitMode) overload, which SqlServerCe offers for choosing
        ''' immediate or deferred flushing.
        ''' </summary>
        Public Overrides Sub Commit()
            Tr.Commit()
        End Sub

        Public Overrides Sub Rollback()
            Tr.Rollback()
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then Tr.Dispose()
            MyBase.Dispose(disposing)
        End Sub

    End Class

End Namespace
