' Mouvements d'entrepôt : liste, fin, fusion, détail, modifications, impression ;
' puis les règles : sens du stock à la fin d'un mouvement, fusion avec et sans cumul des lignes.
Imports System.IO
Imports Xunit
Imports C1.Win.C1FlexGrid
Imports extEntrepot
Imports Syvoza.slBaseGrid
Imports colDet = extEntrepot.frmDetailMouvement.colDef

''' <summary>
''' Each test starts from a new database file, so the hard-coded ids below (aisle 1, row 1, shelves
''' 1 to 3, movements 1, 2...) match the identities the inserts produce.
''' </summary>
Public Class MouvementTests
    Inherits BaseTest

    ' Étagères 1 = A11, 2 = A12, 3 = A13 ; articles 1001 (Vis inox) et 1002 (Ecrou).
    Public Sub New()
        ' The aisle goes into sector 1, and the row then points to aisle id 1, which holds only
        ' because this aisle is the first one inserted in the fresh database.
        Sql("INSERT INTO AlleeEntrepot (Code, IdSecteur) VALUES ('A', 1)")
        Sql("INSERT INTO RangeeEntrepot (Code, IdAllee) VALUES ('1', 1)")
        For Each code In {"A11", "A12", "A13"}
            ' Picking is 0 for all three shelves, so every shelf here is a storage shelf.
            Sql("INSERT INTO EtagereEntrepot (Code, Picking, IdRangee) VALUES (@p0, 0, 1)", code)
        Next
        ' The designations are what the detail grid and the printouts show, for example "Vis inox"
        ' for article 1001.
        Sql("INSERT INTO Articles (id, code, ean, designation) VALUES (1001, 'VIS', '3000000010010', 'Vis inox')")
        Sql("INSERT INTO Articles (id, code, ean, designation) VALUES (1002, 'ECR', '3000000010027', 'Ecrou')")
    End Sub

#Region "Données et étapes"

    ' Crée un mouvement ; lignes : idArt, idEtagere, idStockage (0 = aucune), qtt, ... Rend son id.
    Private Function Mvt(nom As String, type As MvtType, termine As Boolean, lignes As Object(), Optional creation As Date = Nothing, Optional groupe As Boolean = False) As Integer
        ' An omitted Date argument equals Date.MinValue, so comparing with Nothing turns a missing
        ' creation date into the current time.
        If creation = Nothing Then creation = Now
        ' IdMouvementParent 0 marks a movement that belongs to no group; the fusion tests count
        ' rows with a non-zero parent to see whether a grouping took place. DateTermine is filled
        ' only for a finished movement.
        Sql("INSERT INTO MouvementEntrepot (Nom, TypeMouvement, DateCreation, Termine, DateTermine, IsGroupement, IdMouvementParent) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, 0)",
            nom, CByte(type), creation, termine, If(termine, CObj(Now), DBNull.Value), groupe)
        ' MAX(Id) is the row just inserted, because tests never run in parallel and each one has
        ' its own database.
        Dim id = CInt(Sql("SELECT MAX(Id) FROM MouvementEntrepot"))
        ' Lines come in groups of four, so {1001L, 1, 0, 5D} makes one item: article 1001 on shelf
        ' 1, no storage shelf, quantity 5.
        For i = 0 To lignes.Length - 1 Step 4
            ' A storage id of 0 is written as NULL rather than as a reference to a shelf 0.
            Sql("INSERT INTO MouvementEntrepotItem (idMouvement, idArt, idEtagere, idStockage, qtt) VALUES (@p0, @p1, @p2, @p3, @p4)",
                id, lignes(i), lignes(i + 1), If(CInt(lignes(i + 2)) = 0, DBNull.Value, lignes(i + 2)), lignes(i + 3))
        Next
        Return id
    End Function

    Private Function Stock(idEtag As Integer, idArt As Long) As Decimal
        ' ExecuteScalar gives Nothing when the shelf has no stock line for the article, and the If
        ' turns that into 0.
        Return CDec(If(Sql("SELECT qtt FROM RangementEntrepot WHERE idEtag = @p0 AND idArt = @p1", idEtag, idArt), 0))
    End Function

    Private Function Fusion(nom As String, type As MvtType, ParamArray ids As Integer()) As Integer
        ' Every id is mapped to the same type. The group is then found again by its name, so each
        ' fusion in a test needs a distinct name.
        cEntrepotTools.FusionMouvements(ids.ToDictionary(Function(i) i, Function(i) type), nom)
        Return CInt(Sql("SELECT Id FROM MouvementEntrepot WHERE Nom = @p0", nom))
    End Function

    Private Shared Function Grille(f As Form) As C1FlexGrid
        ' fgResult is a non-public field of the form, read through Champ by reflection.
        Return CType(Champ(f, "fgResult"), C1FlexGrid)
    End Function

    ' Noms des mouvements listés par frmMouvement.
    Private Shared Function Noms(f As Form) As String
        Dim g = Grille(f)
        ' Row 0 is the header, so the data rows run from 1 to Count - 1.
        Return String.Join(",", Enumerable.Range(1, g.Rows.Count - 1).Select(Function(r) g(r, frmMouvement.colDef.nom)))
    End Function

    ' Étape : coche ou décoche (barre d'espace) les lignes de ces mouvements.
    Private Shared Function Cocher(ParamArray noms As String()) As Action(Of Form)
        Return Sub(f)
                   Dim g = Grille(f)
                   For Each nom In noms
                       ' FindRow searches the name column from row 1 without regard to case, then
                       ' the selection moves to the check column so that the Space key toggles
                       ' that cell.
                       g.Select(g.FindRow(nom, 1, frmMouvement.colDef.nom, False), frmMouvement.colDef.sel)
                       Appeler(g, "OnKeyDown", New KeyEventArgs(Keys.Space))
                   Next
               End Sub
    End Function

    ' Étape : coche « Inclure les mouvements terminés » et recherche.
    Private Shared ReadOnly AvecTermines As Action(Of Form) =
        Sub(f)
            ' Ticking the box alone does not reload the list; the grid changes only after
            ' Rechercher.
            CType(Champ(f, "chkIncludeClosed"), CheckBox).Checked = True
            Click("Rechercher")(f)
        End Sub

    ' Texte du dernier refus de fusion (étape LireRefus).
    Private refus As String = ""

    ''' <summary>
    ''' This step is an instance function, unlike the shared ones, because it stores the message
    ''' text in the refus field, and the asserts read that field after Modal.Run has returned.
    ''' </summary>
    Private Function LireRefus() As Action(Of Form)
        Return Sub(m)
                   ' The step runs on the message box that the refused action has just opened,
                   ' which is the last form opened.
                   refus = Find(Of Label)(m, Function(l) l.Name = "lblText").Text
                   Click("OK")(m)
               End Sub
    End Function

    ' Étape : double-clic sur une cellule (zoom de la liste, changement d'étagère du détail).
    Private Shared Function DoubleClic(r As Integer, c As Integer) As Action(Of Form)
        ' The form's own DoubleClickGrid handler is called with the row and column, without any
        ' mouse simulation.
        Return Sub(f) Appeler(f, "DoubleClickGrid", r, c)
    End Function

    ' Étape : saisie d'une quantité dans la grille du détail.
    Private Shared Function Saisir(r As Integer, texte As String) As Action(Of Form)
        Return Sub(f)
                   Dim g = Grille(f)
                   ' The text is put straight into the editor and validated with
                   ' FinishEditing(False), so invalid input such as "abc" reaches the form's
                   ' checks.
                   Assert.True(g.StartEditing(r, colDet.qtt))
                   g.Editor.Text = texte
                   g.FinishEditing(False)
               End Sub
    End Function

    ' Étape : choisit l'étagère dans frmEnterEtagere.
    Private Shared Function Etagere(code As String) As Action(Of Form)
        Return Sub(f)
                   ' frmEnterEtagere is searched for its first ComboBox, and the shelf is picked
                   ' by exact code.
                   Dim cb = Find(Of ComboBox)(f)
                   cb.SelectedIndex = cb.FindStringExact(code)
                   Click("OK")(f)
               End Sub
    End Function

    ' Texte du document que la fiche vient d'imprimer (fichier lu puis effacé).
    Private Shared Function Imprime(f As Form) As String
        ' The printed file's path is taken from the status bar after stripping the prefix. The
        ' file is deleted after reading, so a later call reads only its own output.
        Dim fichier = Champ(f, "C1StatusBar1").Text.Replace("Imprimé : ", "")
        Dim texte = File.ReadAllText(fichier)
        File.Delete(fichier)
        Return texte
    End Function

#End Region

    <Fact>
    Public Sub ListeLesMouvementsDeLaPeriodeAvecOuSansTerminesEtZoom()
        ' "Ancienne" is dated 60 days back, which keeps it out of the searched period even with
        ' finished movements included.
        Mvt("Entrée quai", MvtType.Entree, False, {1001L, 1, 0, 5D})
        Mvt("Sortie finie", MvtType.Sortie, True, {1001L, 1, 0, 2D})
        Mvt("Ancienne", MvtType.Entree, False, {1001L, 1, 0, 1D}, Now.AddDays(-60))
        Dim sans = "", avec = "", detail = ""
        Using f As New frmMouvement()
            Modal.Run(Function() f.ShowDialog(),
                      Click("Rechercher"),
                      Sub(x)
                          ' Before the box is ticked, the finished "Sortie finie" is hidden; after
                          ' it, that movement is row 2, which the next step zooms into.
                          sans = Noms(x)
                          AvecTermines(x)
                          avec = Noms(x)
                      End Sub,
                      DoubleClic(2, frmMouvement.colDef.nom),
                      Sub(d)
                          ' This step and the next run on the detail form opened by the
                          ' double-click; closing it hands control back to the list.
                          detail = Champ(d, "lblDesc").Text & "|" & Grille(d)(2, colDet.desc)
                          d.Close()
                      End Sub,
                      Sub(x) x.Close())
        End Using
        Assert.Equal("Entrée quai", sans)
        Assert.Equal("Entrée quai,Sortie finie", avec)
        Assert.Equal("Sortie finie|Vis inox", detail)
    End Sub

    <Fact>
    Public Sub TermineLesMouvementsCoches()
        Dim id = Mvt("Arrivage", MvtType.Entree, False, {1001L, 1, 0, 5D})
        Mvt("Autre", MvtType.Entree, False, {1001L, 2, 0, 3D})
        Dim reste = ""
        Using f As New frmMouvement()
            Modal.Run(Function() f.ShowDialog(), Click("Rechercher"), Cocher("Arrivage"), Click("Marquer comme terminé"),
                      Sub(x)
                          reste = Noms(x)
                          x.Close()
                      End Sub)
        End Using
        Assert.Equal("Autre", reste)
        Assert.True(CBool(Sql("SELECT Termine FROM MouvementEntrepot WHERE Id = @p0", id)))
        ' Only "Arrivage" was finished, so only its 5 reach shelf 1, and shelf 2 stays at 0.
        Assert.Equal({5D, 0D}, {Stock(1, 1001), Stock(2, 1001)})
    End Sub

    <Fact>
    Public Sub FusionneLesMouvementsCochesSousUnNomSaisi()
        Dim a = Mvt("Bon 12", MvtType.Entree, False, {1001L, 1, 0, 2D})
        Dim b = Mvt("Bon 15", MvtType.Entree, False, {1001L, 1, 0, 3D})
        Mvt("Retour", MvtType.Sortie, False, {1001L, 1, 0, 1D})
        Dim liste = ""
        Using f As New frmMouvement()
            ' The first try mixes an entry with an exit and is refused. Cocher then toggles again:
            ' "Retour" is unticked and "Bon 15" is ticked, which leaves Bon 12 and Bon 15 for the
            ' named fusion.
            Modal.Run(Function() f.ShowDialog(), Click("Rechercher"), Cocher("Bon 12", "Retour"), Click("Fusionner"),
                      LireRefus(),
                      Cocher("Retour", "Bon 15"), Click("Fusionner"), Repondre("Arrivage lundi"),
                      Sub(x)
                          liste = Noms(x)
                          x.Close()
                      End Sub)
        End Using
        Assert.Contains("même type", refus)
        ' The merged movements leave the list, and the group appears under its typed name.
        Assert.Equal("Retour,Arrivage lundi", liste)
        Dim groupe = CInt(Sql("SELECT Id FROM MouvementEntrepot WHERE Nom = 'Arrivage lundi' AND IsGroupement = 1"))
        Assert.Equal(2, CInt(Sql("SELECT COUNT(*) FROM MouvementEntrepot WHERE IdMouvementParent = @p0 AND Id IN (@p1, @p2)", groupe, a, b)))
    End Sub

    <Theory>
    <InlineData(MvtType.Entree, MvtType.Entree, True, False, "terminé")>
    <InlineData(MvtType.Entree, MvtType.Entree, False, True, "groupé")>
    <InlineData(MvtType.Entree, MvtType.Topage, False, False, "même type")>
    <InlineData(MvtType.Entree, MvtType.Sortie, False, False, "même type")>
    <InlineData(MvtType.Interne, MvtType.Sortie, False, False, "même type")>
    Public Sub FusionRefuseeTermineGroupeTopageOuMelange(premier As MvtType, type As MvtType, termine As Boolean, groupe As Boolean, motif As String)
        ' A finished second movement is visible only because the AvecTermines step includes
        ' finished movements before the boxes are ticked.
        Mvt("Premier", premier, False, {1001L, 1, 0, 2D})
        Mvt("Second", type, termine, {1001L, 1, 0, 3D}, groupe:=groupe)
        Using f As New frmMouvement()
            Modal.Run(Function() f.ShowDialog(),
                      AvecTermines,
                      Cocher("Premier", "Second"), Click("Fusionner"),
                      LireRefus(),
                      Sub(x) x.Close())
        End Using
        Assert.Contains(motif, refus)
        ' In every refused case, no movement gains a parent.
        Assert.Equal(0, CInt(Sql("SELECT COUNT(*) FROM MouvementEntrepot WHERE IdMouvementParent <> 0")))
    End Sub

    <Fact>
    Public Sub DetailDUnGroupeEtDeSesMouvements()
        Dim a = Mvt("Bon 1", MvtType.Entree, False, {1001L, 1, 0, 2D})
        Dim b = Mvt("Bon 2", MvtType.Entree, False, {1002L, 2, 0, 4D})
        Dim g = Fusion("Arrivage", MvtType.Entree, a, b)
        Dim entete = "", ligne = "", enfants = ""
        Using f As New frmDetailMouvement()
            Modal.Run(Function() f.ShowDialog(g),
                      Sub(d)
                          entete = String.Join("|", d.Text, Champ(d, "lblTypeMvt").Text, Champ(d, "lblDesc").Text)
                          Dim x = Grille(d)
                          ' Visible columns of row 2, the first item, are joined, then row 1's
                          ' quantity is added: 6 is the group total, 2 + 4.
                          ligne = String.Join("|", Enumerable.Range(0, colDet.lastCol).Where(Function(c) x.Cols(c).Visible).Select(Function(c) x.GetDataDisplay(2, c))) & "|" & x(1, colDet.qtt)
                          ' The button opens frmDetailGroupe, and the next step runs on it before
                          ' control returns to the detail form.
                          Click("Détail des mouvements d'origine")(d)
                      End Sub,
                      Sub(dg)
                          enfants = String.Join(",", Enumerable.Range(1, Grille(dg).Rows.Count - 1).Select(Function(r) Grille(dg)(r, frmDetailGroupe.colDef.nom)))
                          dg.Close()
                      End Sub,
                      Sub(d) d.Close())
        End Using
        Assert.Equal($"Détail du mouvement d'entrée de stock N° {g} dans l'entrepôt|Entrée (groupé)|Arrivage", entete)
        ' The item carries its origin movement id, here that of "Bon 1".
        Assert.Equal($"A11|1001|3000000010010|Vis inox|2|{a}|6", ligne)
        Assert.Equal("Bon 1,Bon 2", enfants)
    End Sub

    <Fact>
    Public Sub ModifieLeDetailTermineEtAppliqueAuStock()
        Dim id = Mvt("Arrivage", MvtType.Entree, False, {1001L, 1, 0, 5D})
        Dim apresTerminer = ""
        Using f As New frmMouvement()
            ' The movement is opened and "abc" is refused. A12 then gets 8, and the line moves
            ' from A11 to A12 before an empty A13 line is added and the movement is finished.
            Modal.Run(Function() f.ShowDialog(), Click("Rechercher"), DoubleClic(1, frmMouvement.colDef.nom),
                      Saisir(2, "abc"), LireRefus(), Saisir(2, "8"), DoubleClic(2, colDet.codeEtag), Etagere("A12"),
                      Click("Ajouter une étagère"), Etagere("A13"), Click("Marquer comme terminé"),
                      Sub(x)
                          ' The only movement is now finished, so the default list is empty, until
                          ' AvecTermines brings it back for reopening.
                          apresTerminer = Noms(x)
                          AvecTermines(x)
                      End Sub,
                      DoubleClic(1, frmMouvement.colDef.nom),
                      Saisir(2, "6"), Click("Ajouter une étagère"), Etagere("A11"), Saisir(4, "2"),
                      DoubleClic(2, colDet.codeEtag), Etagere("A13"),
                      Sub(d) d.Close(), Sub(x) x.Close())
        End Using
        Assert.Equal("", apresTerminer)
        Assert.Equal("Vous devez entrer une quantité", refus)
        ' Removing ".0" turns the decimal text into plain integers, so the quantities compare as
        ' 6,0,2.
        Dim lignes = String.Join(" ", {"idEtagere", "qtt"}.Select(Function(c) Sql($"SELECT group_concat({c}) FROM MouvementEntrepotItem WHERE idMouvement = @p0", id)))
        Assert.Equal("3,3,1 6,0,2", lignes.Replace(".0", ""))
        ' Terminé : A12 8, A13 0 ; puis A12 8 -> 6, A11 créée à 2, les 6 de A12 passent sur A13.
        Assert.Equal({2D, 0D, 6D}, {Stock(1, 1001), Stock(2, 1001), Stock(3, 1001)})
        ' Sans droit d'édition, un changement d'étagère ne change que la ligne.
        Syvoza.slBase.defs.gAccessRights.Niveau = 1
        ' At level 1 the shelf change rewrites the item, which moves from shelf 3 to 2, yet the
        ' stock stays at the previous values.
        Using f As New frmDetailMouvement()
            Modal.Run(Function() f.ShowDialog(id), DoubleClic(2, colDet.codeEtag), Etagere("A12"), Sub(d) d.Close())
        End Using
        Assert.Equal("2,3,1", Sql("SELECT group_concat(idEtagere) FROM MouvementEntrepotItem WHERE idMouvement = @p0", id))
        Assert.Equal({2D, 0D, 6D}, {Stock(1, 1001), Stock(2, 1001), Stock(3, 1001)})
    End Sub

    <Fact>
    Public Sub ImprimeLeDetailEtLeGroupe()
        Dim a = Mvt("Bon 1", MvtType.Entree, False, {1001L, 1, 0, 2D})
        Dim b = Mvt("Bon 2", MvtType.Entree, False, {1002L, 2, 0, 4D})
        Dim g = Fusion("Arrivage lundi", MvtType.Entree, a, b)
        Dim groupe = "", simple = ""
        Using f As New frmDetailMouvement()
            ' The Imprimer click reports the output file in the status bar, and the next step
            ' reads it.
            Modal.Run(Function() f.ShowDialog(g), Click("Imprimer"),
                      Sub(d)
                          groupe = Imprime(d)
                          d.Close()
                      End Sub)
        End Using
        ' Comme l'option Imprimer du réassort, validé automatiquement : la fiche n'est pas montrée.
        Dim r = Mvt("Réassort", MvtType.Interne, True, {1001L, 3, 1, 4D})
        Using f As New frmDetailMouvement() With {.PrintMode = AutoPrintMode.silent}
            ' In silent mode ShowDialog prints without showing the form, so Imprime can read the
            ' status bar right after.
            f.ShowDialog(r)
            simple = Imprime(f)
        End Using
        For Each attendu In {"Arrivage lundi", "Créé le ", "Liste des mouvements associés", $"{a}{vbTab}Bon 1", $"{b}{vbTab}Bon 2", "Vis inox", "Ecrou"}
            Assert.Contains(attendu, groupe)
        Next
        Assert.Contains("Terminé le ", simple)
        ' The storage shelf's code (A11) comes before the destination shelf's (A13) on the printed
        ' line.
        Assert.Contains($"A11{vbTab}A13{vbTab}1001{vbTab}3000000010010{vbTab}Vis inox{vbTab}4", simple)
        Assert.DoesNotContain("Liste des mouvements associés", simple)
    End Sub

    <Fact>
    Public Sub TerminerAppliqueLeSensDeChaqueType()
        ' Worked sequence for article 1001 on A11: 10 + 3 (entry) - 2 (exit) - 4 (internal move
        ' out of storage) = 7.
        Sql("INSERT INTO RangementEntrepot (idEtag, idArt, qtt, lastChange) VALUES (1, 1001, 10, @p0)", Now)
        ' Entrée : A11 +3, et 1002 arrive sur A12 sans ligne de stock ; sortie : A11 -2 ;
        ' interne : 4 passent de A11 (stockage) à A13 (sans ligne de stock).
        Dim ids = {Mvt("Entrée", MvtType.Entree, False, {1001L, 1, 0, 3D, 1002L, 2, 0, 6D}),
                   Mvt("Sortie", MvtType.Sortie, False, {1001L, 1, 0, 2D}),
                   Mvt("Réassort", MvtType.Interne, False, {1001L, 3, 1, 4D})}
        For Each id In ids
            ' Each movement is finished in turn. A12 and A13 had no stock line, so they reach 6
            ' and 4 through newly created lines.
            cEntrepotTools.TerminateMouvement(id)
        Next
        Assert.Equal({7D, 6D, 4D}, {Stock(1, 1001), Stock(2, 1002), Stock(3, 1001)})
    End Sub

    <Fact>
    Public Sub FusionAvecEtSansCumulDesLignes()
        ' group_concat gives one column per field; a null origin movement is shown as "-".
        Dim lignes = Function(g As Integer) String.Join(" ", {"idArt", "idEtagere", "qtt", "ifnull(idMouvementOrig, '-')"}.Select(
            Function(c) Sql($"SELECT group_concat({c}) FROM MouvementEntrepotItem WHERE idMouvement = @p0", g))).Replace(".0", "")
        Dim sans = Fusion("Sans cumul", MvtType.Sortie, Mvt("Bon 1", MvtType.Sortie, False, {1001L, 1, 0, 2D}),
                          Mvt("Bon 2", MvtType.Sortie, False, {1001L, 1, 0, 3D, 1002L, 2, 0, 1D}))
        ' The option is switched on only after the first fusion, so it applies to the second
        ' fusion alone.
        Defs.cfgEntrepot.FusionLignesRangement = True
        Dim avec = Fusion("Avec cumul", MvtType.Sortie, Mvt("Bon 3", MvtType.Sortie, False, {1001L, 1, 0, 2D}),
                          Mvt("Bon 4", MvtType.Sortie, False, {1001L, 1, 0, 3D, 1002L, 2, 0, 1D}))
        ' Without cumul, the three lines stay apart and keep their origin movements 1, 1 and 2.
        Assert.Equal("1001,1001,1002 1,1,2 2,3,1 1,2,2", lignes(sans))
        ' With cumul, the 2 + 3 of article 1001 on shelf 1 become one line of 5, and the origin
        ' ids become null.
        Assert.Equal("1001,1002 1,2 5,1 -,-", lignes(avec))
        Assert.Equal(CByte(MvtType.Sortie), CByte(Sql("SELECT TypeMouvement FROM MouvementEntrepot WHERE Id = @p0", avec)))
    End Sub
End Class
