' Stand-in : moteur SQL Server Compact (System.Data.SqlServerCe.SqlCeEngine) : crée le fichier de base et y exécute un script T-SQL.
Imports System.IO
Imports System.Text.RegularExpressions

Namespace System.Data.SqlServerCe

    Public Class SqlCeEngine

        Private ReadOnly m_connectionString As String

        Public Sub New(connectionString As String)
            m_connectionString = connectionString
        End Sub

        ''' <summary>
        ''' Crée une base vide ; le fichier ne doit pas déjà exister.
        ''' </summary>
        Public Sub CreateDatabase()
            Using cnx As New SqlCeConnection(m_connectionString)
                If File.Exists(cnx.DataSource) Then Throw New IOException("La base de données existe déjà : " & cnx.DataSource)
                cnx.Open()
            End Using
        End Sub

        ''' <summary>
        ''' Exécute un script T-SQL, lot par lot (les lots sont séparés par des lignes GO).
        ''' </summary>
        Public Sub ExecuteScript(scriptPath As String)
            Dim lots() As String = Regex.Split(File.ReadAllText(scriptPath), "^\s*GO\s*$", RegexOptions.Multiline Or RegexOptions.IgnoreCase)
            Using cnx As New SqlCeConnection(m_connectionString)
                cnx.Open()
                For Each lot In lots
                    If lot.Trim().Length = 0 Then Continue For
                    Using cmd As New SqlCeCommand(lot, cnx)
                        cmd.ExecuteNonQuery()
                    End Using
                Next
            End Using
        End Sub

    End Class

End Namespace
