' Exemple d'hôte (stand-in du programme hôte) : démarrage, création de la base au premier lancement.
Imports System.IO
Imports System.Data.SqlServerCe
Imports Syvoza.slConnect

Module Program
    <STAThread>
    Sub Main()
        ' Programme français : dates jj/mm/aaaa, virgule décimale dans les saisies.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("fr-FR")
        Threading.Thread.CurrentThread.CurrentUICulture = Threading.Thread.CurrentThread.CurrentCulture
        Application.EnableVisualStyles()
        Dim fichier As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, defs.gDBConfigMgr.DatabaseFile)
        If Not File.Exists(fichier) Then CreerBase()
        Application.Run(New frmHote())
    End Sub

    ''' <summary>
    ''' Premier lancement : crée le fichier de base puis les tables de l'hôte et celles du module.
    ''' </summary>
    Sub CreerBase()
        Dim moteur As New SqlCeEngine(defs.gDBConfigMgr.cxString())
        moteur.CreateDatabase()
        moteur.ExecuteScript(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "HostTables.sql"))
        moteur.ExecuteScript(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Entrepot.sql"))
    End Sub
End Module
