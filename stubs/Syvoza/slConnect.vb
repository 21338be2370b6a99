' Stand-in : module defs et gestionnaire de configuration de la base (Syvoza.slConnect) de l'hôte, écrit d'après ses appelants dans src/.
Imports System.Configuration
Imports System.IO

Namespace Syvoza.slConnect

    Public Module defs
        ''' <summary>Configuration de la base de données de l'hôte.</summary>
        Public gDBConfigMgr As New cDBConfigMgr()
    End Module

    Public Class cDBConfigMgr

        Private _databaseFile As String = ConfigurationManager.AppSettings("BaseDeDonnees")

        ''' <summary>Fichier .sdf de la base ; par défaut le réglage BaseDeDonnees (relatif au dossier de l'exe).</summary>
        Public Property DatabaseFile As String
            Get
                Return _databaseFile
            End Get
            Set(value As String)
                _databaseFile = value
            End Set
        End Property

        ''' <summary>Chaîne de connexion : "Data Source=chemin complet du .sdf".</summary>
        Public Function cxString() As String
            Return "Data Source=" & Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, _databaseFile))
        End Function

    End Class

End Namespace
