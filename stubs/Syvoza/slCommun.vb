' Stand-in : module defs (dépôt courant, dossier de configuration) de l'hôte (Syvoza.slCommun), écrit d'après ses appelants dans src/.
Imports System.Configuration
Imports System.IO

Namespace Syvoza.slCommun

    Public Module defs
        ''' <summary>Identifiant du dépôt (réglage IdDepot).</summary>
        Public gIdDepot As Integer = CInt(ConfigurationManager.AppSettings("IdDepot"))

        ''' <summary>Dossier de configuration du module (réglage DossierConfig, relatif au dossier de l'exe).</summary>
        Public gConfigDir As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, If(ConfigurationManager.AppSettings("DossierConfig"), "")))
    End Module

End Namespace
