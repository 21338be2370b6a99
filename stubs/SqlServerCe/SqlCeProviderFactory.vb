' Stand-in : fabrique du fournisseur SQL Server Compact 3.5 (System.Data.SqlServerCe), sur SQLite (Mono.Data.Sqlite).
Imports System.Data.Common

Namespace System.Data.SqlServerCe

    ''' <summary>
    ''' Fabrique inscrite sous le nom invariant System.Data.SqlServerCe.3.5 dans le .config :
    ''' LINQ to SQL la demande à DbProviderFactories quand la base est un fichier .sdf.
    ''' </summary>
    Public NotInheritable Class SqlCeProviderFactory
        Inherits DbProviderFactory

        Public Shared ReadOnly Instance As New SqlCeProviderFactory()

        Public Overrides Function CreateConnection() As DbConnection
            Return New SqlCeConnection()
        End Function

        Public Overrides Function CreateCommand() As DbCommand
            Return New SqlCeCommand()
        End Function

        Public Overrides Function CreateParameter() As DbParameter
            Return New SqlCeParameter()
        End Function

    End Class

End Namespace
