' Stand-in : accès ADO.NET à la base de l'hôte (tables de l'hôte) pour les autres stand-ins de Syvoza.
Imports System.Data.Common

Namespace Syvoza

    Friend Module cHostDb

        ''' <summary>Ouvre une connexion par le fournisseur SQL Server Compact déclaré dans le .config.</summary>
        Friend Function OpenConnection() As DbConnection
            Dim cx As DbConnection = DbProviderFactories.GetFactory("System.Data.SqlServerCe.3.5").CreateConnection()
            cx.ConnectionString = Syvoza.slConnect.defs.gDBConfigMgr.cxString()
            cx.Open()
            Return cx
        End Function

        ''' <summary>Crée une commande sur cx avec ses paramètres (nom, valeur, nom, valeur...).</summary>
        Friend Function CreateCommand(ByVal cx As DbConnection, ByVal sql As String, ByVal ParamArray nomsValeurs() As Object) As DbCommand
            Dim cmd As DbCommand = cx.CreateCommand()
            cmd.CommandText = sql
            For i As Integer = 0 To nomsValeurs.Length - 1 Step 2
                Dim p As DbParameter = cmd.CreateParameter()
                p.ParameterName = CStr(nomsValeurs(i))
                p.Value = nomsValeurs(i + 1)
                cmd.Parameters.Add(p)
            Next
            Return cmd
        End Function

    End Module

End Namespace
