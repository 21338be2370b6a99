' Stand-in : commande SQL Server Compact (System.Data.SqlServerCe.SqlCeCommand) : le T-SQL reçu est réécrit pour SQLite puis exécuté par Mono.Data.Sqlite.
Imports System.Data.Common
Imports System.Globalization
Imports Mono.Data.Sqlite

Namespace System.Data.SqlServerCe

    Public Class SqlCeCommand
        Inherits DbCommand

        ''' <summary>
        ''' Format unique des dates dans la base (texte, triable).
        ''' </summary>
        Public Const FormatDate As String = "yyyy-MM-dd HH:mm:ss.fff"

        Private m_cnx As SqlCeConnection
        Private m_tr As SqlCeTransaction
        Private ReadOnly m_params As New SqlCeParameterCollection()

        Public Sub New()
        End Sub

        Public Sub New(commandText As String, connection As SqlCeConnection)
            Me.CommandText = commandText
            m_cnx = connection
        End Sub

        Public Overrides Property CommandText As String = ""
        Public Overrides Property CommandTimeout As Integer = 30
        Public Overrides Property CommandType As CommandType = CommandType.Text
        Public Overrides Property DesignTimeVisible As Boolean
        Public Overrides Property UpdatedRowSource As UpdateRowSource

        Public Shadows ReadOnly Property Parameters As SqlCeParameterCollection
            Get
                Return m_params
            End Get
        End Property

        Protected Overrides ReadOnly Property DbParameterCollection As DbParameterCollection
            Get
                Return m_params
            End Get
        End Property

        Protected Overrides Property DbConnection As DbConnection
            Get
                Return m_cnx
            End Get
            Set(value As DbConnection)
                m_cnx = CType(value, SqlCeConnection)
            End Set
        End Property

        Protected Overrides Property DbTransaction As DbTransaction
            Get
                Return m_tr
            End Get
            Set(value As DbTransaction)
                m_tr = CType(value, SqlCeTransaction)
            End Set
        End Property

        Protected Overrides Function CreateDbParameter() As DbParameter
            Return New SqlCeParameter()
        End Function

        ''' <summary>
        ''' Commande SQLite équivalente : texte réécrit, valeurs des paramètres converties
        ''' (dates en texte au format FormatDate, décimaux en réels, booléens en 0/1).
        ''' </summary>
        Private Function CommandeSqlite() As SqliteCommand
            ' A new command is built at each execution from the rewritten text, on the inner
            ' SQLite connection that only exists after Open, whereas the library runs the T-SQL
            ' itself.
            Dim c As New SqliteCommand(TSqlVersSqlite.Convertir(CommandText), m_cnx.Cnx)
            If m_tr IsNot Nothing Then c.Transaction = m_tr.Tr
            c.CommandTimeout = CommandTimeout
            For Each p As SqlCeParameter In m_params
                Dim v As Object = p.Value
                ' Values take SQLite forms instead of typed SQL Server Compact ones: a date
                ' becomes text, so columns compare as strings, and a Decimal becomes a Double, so
                ' digits beyond its precision are lost.
                If TypeOf v Is Date Then
                    v = CDate(v).ToString(FormatDate, CultureInfo.InvariantCulture)
                ElseIf TypeOf v Is Decimal Then
                    v = CDbl(v)
                ElseIf TypeOf v Is Boolean Then
                    v = If(CBool(v), 1L, 0L)
                ElseIf v Is Nothing Then
                    v = DBNull.Value
                End If
                c.Parameters.Add(New SqliteParameter(p.ParameterName, v))
            Next
            Return c
        End Function

        Public Overrides Function ExecuteNonQuery() As Integer
            Using c = CommandeSqlite()
                Return c.ExecuteNonQuery()
            End Using
        End Function

        Public Overrides Function ExecuteScalar() As Object
            Using r = ExecuteReader()
                If r.Read() Then Return r.GetValue(0)
                Return Nothing
            End Using
        End Function

        Public Shadows Function ExecuteReader() As SqlCeDataReader
            Return CType(ExecuteDbDataReader(CommandBehavior.Default), SqlCeDataReader)
        End Function

        Protected Overrides Function ExecuteDbDataReader(behavior As CommandBehavior) As DbDataReader
            Return New SqlCeDataReader(CommandeSqlite().ExecuteReader(behavior))
        End Function

        Public Overrides Sub Prepare()
        End Sub

        Public Overrides Sub Cancel()
        End Sub

    End Class

End Namespace
