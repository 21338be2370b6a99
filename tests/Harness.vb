' Harnais des tests : une base et une config neuves pour chaque test, des données par SQL paramétré,
' et Modal.Run pour piloter les formulaires modaux du module.
Imports System.IO
Imports System.Reflection
Imports System.Data.SqlServerCe
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Base des classes de test : xunit crée une instance par test, donc chaque test a son propre fichier
''' de base (tables de l'hôte et du module créées par les scripts) et son propre dossier de config.
''' </summary>
Public MustInherit Class BaseTest
    Implements IDisposable

    Protected ReadOnly Dossier As String = Path.Combine(Path.GetTempPath(), "extEntrepot-tests", Guid.NewGuid().ToString("N"))

    Protected Sub New()
        With Threading.Thread.CurrentThread : .CurrentCulture = New Globalization.CultureInfo("fr-FR") : .CurrentUICulture = .CurrentCulture : End With
        Directory.CreateDirectory(Dossier)
        Syvoza.slConnect.defs.gDBConfigMgr.DatabaseFile = Path.Combine(Dossier, "entrepot.sdf")
        Dim moteur As New SqlCeEngine(Syvoza.slConnect.defs.gDBConfigMgr.cxString())
        moteur.CreateDatabase()
        moteur.ExecuteScript(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "HostTables.sql"))
        moteur.ExecuteScript(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Entrepot.sql"))
        Syvoza.slCommun.defs.gConfigDir = Dossier
        Syvoza.slBase.defs.gAccessRights = New Syvoza.slBase.cAccessRights()
        ' Defs garde la config lue : l'oublier fait relire (défauts) celle du nouveau dossier.
        GetType(extEntrepot.Defs).GetField("_cfgEntrepot", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Exécute une requête par le fournisseur de base ; les valeurs vont dans @p0, @p1... Rend la
    ''' première colonne de la première ligne (Nothing pour un INSERT).
    ''' </summary>
    Protected Function Sql(requete As String, ParamArray valeurs As Object()) As Object
        Using cn = SqlCeProviderFactory.Instance.CreateConnection()
            cn.ConnectionString = Syvoza.slConnect.defs.gDBConfigMgr.cxString()
            cn.Open()
            Using cmd = cn.CreateCommand()
                cmd.CommandText = requete
                For i = 0 To valeurs.Length - 1
                    Dim p = cmd.CreateParameter()
                    p.ParameterName = "@p" & i
                    p.Value = valeurs(i)
                    cmd.Parameters.Add(p)
                Next
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(Dossier, True)
    End Sub
End Class

''' <summary>
''' Pilote un formulaire modal : pendant que sa boucle modale tourne, un Timer joue les étapes une à
''' une sur le dernier formulaire ouvert (une étape peut en ouvrir un autre, les suivantes jouent
''' dessus). Passé le délai, tout est fermé et le test échoue au lieu de rester bloqué.
''' show appelle ShowDialog sur le type de la fiche (les fiches à grille de l'hôte ont le leur).
''' </summary>
Public Module Modal
    Public DelaiSecondes As Integer = 30

    Public Function Run(show As Func(Of DialogResult), ParamArray steps As Action(Of Form)()) As DialogResult
        Dim avant As New List(Of Form)(Application.OpenForms.Cast(Of Form))
        Dim i As Integer = 0
        Dim enAttente As Boolean = False
        Dim erreur As Exception = Nothing
        Dim chrono = Stopwatch.StartNew()
        Using t As New Timer With {.Interval = 100}
            AddHandler t.Tick,
                Sub()
                    Dim ouverts = Application.OpenForms.Cast(Of Form).Where(Function(x) x.Visible AndAlso Not avant.Contains(x)).ToList()
                    If erreur IsNot Nothing OrElse chrono.Elapsed.TotalSeconds > DelaiSecondes Then
                        If erreur Is Nothing Then erreur = New TimeoutException(String.Format("délai dépassé après {0} étape(s) sur {1}, ouverts : {2}", i, steps.Length, String.Join(", ", ouverts.Select(Function(x) x.Text))))
                        For Each x In Enumerable.Reverse(ouverts) : x.Close() : Next
                        Return
                    End If
                    If enAttente OrElse i >= steps.Length OrElse ouverts.Count = 0 Then Return
                    ' L'étape passe par la file de messages, pas par ce Tick : elle peut ouvrir un
                    ' autre modal pendant que le Timer joue les suivantes.
                    Dim s = steps(i), cible = ouverts.Last
                    i += 1
                    enAttente = True
                    cible.BeginInvoke(Sub()
                                          enAttente = False
                                          Try
                                              s(cible)
                                          Catch ex As Exception
                                              erreur = ex
                                          End Try
                                      End Sub)
                End Sub
            t.Start()
            Dim res = show()
            t.Stop()
            If erreur IsNot Nothing Then Throw New Exception("Modal.Run : " & erreur.Message, erreur)
            If i < steps.Length Then Throw New Exception(String.Format("Modal.Run : {0} étape(s) jouée(s) sur {1}", i, steps.Length))
            Return res
        End Using
    End Function

    ''' <summary>Premier contrôle de type T du formulaire (à toute profondeur) qui passe le filtre.</summary>
    Public Function Find(Of T As Control)(parent As Control, Optional filtre As Func(Of T, Boolean) = Nothing) As T
        For Each c As Control In parent.Controls
            Dim x = TryCast(c, T)
            If x IsNot Nothing AndAlso (filtre Is Nothing OrElse filtre(x)) Then Return x
            x = Find(Of T)(c, filtre)
            If x IsNot Nothing Then Return x
        Next
        Return Nothing
    End Function

    ''' <summary>Étape : clique le bouton qui porte ce texte (sans le &amp;).</summary>
    Public Function Click(texte As String) As Action(Of Form)
        Return Sub(f) Find(Of Button)(f, Function(b) b.Text.Replace("&", "") = texte).PerformClick()
    End Function

    ''' <summary>Étape : répond à une boîte de saisie (première TextBox) puis clique OK.</summary>
    Public Function Repondre(texte As String) As Action(Of Form)
        Return Sub(f)
                   Find(Of TextBox)(f).Text = texte
                   Click("OK")(f)
               End Sub
    End Function

    ''' <summary>Champ ou propriété d'un objet par son nom, même privé (contrôles WithEvents...).</summary>
    Public Function Champ(o As Object, nom As String) As Object
        Const tous = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly
        Dim t = o.GetType()
        While t IsNot Nothing
            Dim fi = t.GetField(nom, tous)
            If fi IsNot Nothing Then Return fi.GetValue(o)
            Dim pi = t.GetProperty(nom, tous)
            If pi IsNot Nothing Then Return pi.GetValue(o)
            t = t.BaseType
        End While
        Throw New MissingFieldException(o.GetType().Name, nom)
    End Function

    ''' <summary>Appelle une méthode d'un objet, même Protected ou Private.</summary>
    Public Function Appeler(o As Object, methode As String, ParamArray args As Object()) As Object
        Return o.GetType().GetMethod(methode, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic).Invoke(o, args)
    End Function
End Module
