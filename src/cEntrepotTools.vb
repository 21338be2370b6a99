Imports Syvoza.slCommun
Imports Syvoza.slConnect

''' <summary>
''' Outils de l'entrepôt : listes, agencement (secteurs, allées, rangées, étagères) et mouvements.
''' Le code complet d'une étagère est le code de son allée, suivi du code de sa rangée, suivi de
''' son code hauteur ; il est unique dans le dépôt.
''' </summary>
Public Class cEntrepotTools

    '---------------------------------
    ' LISTES
    '---------------------------------

    ''' <summary>
    ''' Secteurs du dépôt, par code (propriétés Id et Nom pour les combos).
    ''' </summary>
    Public Shared Function ListeSecteurs() As List(Of SecteurEntrepot)
        Using dc As New dcEntrepotDataContext(gDBConfigMgr.cxString)
            Return (From s In dc.SecteurEntrepot Where s.IdDepot = gIdDepot Order By s.Code).ToList
        End Using
    End Function

    ''' <summary>
    ''' Etagères du dépôt, par code (propriétés Id et Code pour les combos).
    ''' </summary>
    Public Shared Function ListeEtageres() As List(Of EtagereEntrepot)
        Using dc As New dcEntrepotDataContext(gDBConfigMgr.cxString)
            Return (From e In dc.EtagereEntrepots Where e.RangeeEntrepot.AlleeEntrepot.SecteurEntrepot.IdDepot = gIdDepot Order By e.Code).ToList
        End Using
    End Function

    '---------------------------------
    ' CODES DES ETAGERES
    '---------------------------------

    ''' <summary>
    ''' Code complet d'une étagère : code allée + code rangée + code hauteur.
    ''' </summary>
    Public Shared Function CodeEtagere(ByVal codeAllee As String, ByVal codeRangee As String, ByVal codeHauteur As String) As String
        Return codeAllee & codeRangee & codeHauteur
    End Function

    ''' <summary>
    ''' Code hauteur d'une étagère : son code complet sans les codes de son allée et de sa rangée
    ''' (le code complet entier s'il ne commence pas par eux).
    ''' </summary>
    Public Shared Function CodeHauteur(ByVal codeAllee As String, ByVal codeRangee As String, ByVal codeEtag As String) As String
        Dim prefixe As String = codeAllee & codeRangee
        If codeEtag.StartsWith(prefixe, StringComparison.OrdinalIgnoreCase) Then Return codeEtag.Substring(prefixe.Length)
        Return codeEtag
    End Function

    ''' <summary>
    ''' Vrai si l'un des codes est déjà celui d'une étagère du dépôt (hors les étagères ids).
    ''' </summary>
    Friend Shared Function CodesEtageresExistent(ByVal dc As dcEntrepotDataContext, ByVal codes As List(Of String), ByVal ids As List(Of Integer)) As Boolean
        Return dc.EtagereEntrepots.Any(Function(e) codes.Contains(e.Code) AndAlso Not ids.Contains(e.Id) AndAlso e.RangeeEntrepot.AlleeEntrepot.SecteurEntrepot.IdDepot = gIdDepot)
    End Function

    ''' <summary>
    ''' Donne aux étagères leurs nouveaux codes, sauf si l'un d'eux existe déjà sur une autre
    ''' étagère du dépôt (rien n'est alors changé).
    ''' </summary>
    Private Shared Function ChangeCodesEtageres(ByVal dc As dcEntrepotDataContext, ByVal nouveauxCodes As Dictionary(Of EtagereEntrepot, String)) As Boolean
        If CodesEtageresExistent(dc, nouveauxCodes.Values.ToList, nouveauxCodes.Keys.Select(Function(e) e.Id).ToList) Then Return False
        For Each kvp In nouveauxCodes
            kvp.Key.Code = kvp.Value
        Next
        Return True
    End Function

    '---------------------------------
    ' SECTEURS
    '---------------------------------

    ''' <summary>
    ''' Supprime le secteur. Ses allées (avec leur stock et leurs mouvements) passent dans le
    ''' secteur par défaut 1, qui ne peut pas être supprimé.
    ''' </summary>
    Public Shared Sub DeleteSecteur(ByVal id As Integer)
        Using dc As New dcEntrepotDataContext(gDBConfigMgr.cxString)
            For Each a In dc.AlleeEntrepots.Where(Function(x) x.IdSecteur = id)
                a.IdSecteur = 1
            Next
            ' Les allées sont déplacées avant la suppression du secteur
            dc.SubmitChanges()
            dc.SecteurEntrepot.DeleteOnSubmit(dc.SecteurEntrepot.First(Function(s) s.Id = id))
            dc.SubmitChanges()
        End Using
    End Sub

    '---------------------------------
    ' RENOMMAGE
    '---------------------------------

    ''' <summary>
    ''' Renomme l'allée et refait les codes de ses étagères. Faux si le code existe déjà dans le
    ''' secteur ou si un code d'étagère refait existe déjà dans le dépôt.
    ''' </summary>
    Public Shared Function RenameAllee(ByVal id As Integer, ByVal code As String) As Boolean
        Using dc As New dcEntrepotDataContext(gDBConfigMgr.cxString)
            Dim allee As AlleeEntrepot = dc.AlleeEntrepots.First(Function(a) a.Id = id)
            If dc.AlleeEntrepots.Any(Function(a) a.IdSecteur = allee.IdSecteur AndAlso a.Code = code AndAlso a.Id <> id) Then Return False
            Dim nouveauxCodes As New Dictionary(Of EtagereEntrepot, String)
            For Each e In dc.EtagereEntrepots.Where(Function(x) x.RangeeEntrepot.IdAllee = id).ToList
                nouveauxCodes(e) = CodeEtagere(code, e.RangeeEntrepot.Code, CodeHauteur(allee.Code, e.RangeeEntrepot.Code, e.Code))
            Next
            If Not ChangeCodesEtageres(dc, nouveauxCodes) Then Return False
            allee.Code = code
            dc.SubmitChanges()
            Return True
        End Using
    End Function

    ''' <summary>
    ''' Renomme la rangée et refait les codes de ses étagères. Faux si le code existe déjà dans
    ''' l'allée ou si un code d'étagère refait existe déjà dans le dépôt.
    ''' </summary>
    Public Shared Function RenameRangee(ByVal id As Integer, ByVal code As String) As Boolean
        Using dc As New dcEntrepotDataContext(gDBConfigMgr.cxString)
            Dim rangee As RangeeEntrepot = dc.RangeeEntrepots.First(Function(r) r.Id = id)
            If dc.RangeeEntrepots.Any(Function(r) r.IdAllee = rangee.IdAllee AndAlso r.Code = code AndAlso r.Id <> id) Then Return False
            Dim codeAllee As String = rangee.AlleeEntrepot.Code
            Dim nouveauxCodes As New Dictionary(Of EtagereEntrepot, String)
            For Each e In dc.EtagereEntrepots.Where(Function(x) x.IdRangee = id).ToList
                nouveauxCodes(e) = CodeEtagere(codeAllee, code, CodeHauteur(codeAllee, rangee.Code, e.Code))
            Next
            If Not ChangeCodesEtageres(dc, nouveauxCodes) Then Return False
            rangee.Code = code
            dc.SubmitChanges()
            Return True
        End Using
    End Function

    ''' <summary>
    ''' Change le code hauteur de l'étagère et refait son code complet. Faux si ce code complet
    ''' existe déjà dans le dépôt.
    ''' </summary>
    Public Shared Function RenameEtagere(ByVal id As Integer, ByVal code As String) As Boolean
        Using dc As New dcEntrepotDataContext(gDBConfigMgr.cxString)
            Dim etag As EtagereEntrepot = dc.EtagereEntrepots.First(Function(e) e.Id = id)
            Dim nouveauxCodes As New Dictionary(Of EtagereEntrepot, String)
            nouveauxCodes(etag) = CodeEtagere(etag.RangeeEntrepot.AlleeEntrepot.Code, etag.RangeeEntrepot.Code, code)
            If Not ChangeCodesEtageres(dc, nouveauxCodes) Then Return False
            dc.SubmitChanges()
            Return True
        End Using
    End Function

    '---------------------------------
    ' SUPPRESSION
    '---------------------------------

    ''' <summary>
    ''' Supprime les étagères, sauf si l'une d'elles contient du stock ou est utilisée par une
    ''' ligne de mouvement (rien n'est alors supprimé).
    ''' </summary>
    Private Shared Function SupprimeEtageres(ByVal dc As dcEntrepotDataContext, ByVal etageres As List(Of EtagereEntrepot)) As Boolean
        Dim ids As List(Of Integer) = etageres.Select(Function(e) e.Id).ToList
        If dc.RangementEntrepots.Any(Function(r) ids.Contains(r.idEtag)) Then Return False
        If dc.MouvementEntrepotItems.Any(Function(m) ids.Contains(m.idEtagere) OrElse (m.idStockage.HasValue AndAlso ids.Contains(m.idStockage.Value))) Then Return False
        dc.EtagereEntrepots.DeleteAllOnSubmit(etageres)
        Return True
    End Function

    ''' <summary>
    ''' Supprime l'allée avec ses rangées et ses étagères. Faux si elle contient du stock ou est
    ''' utilisée dans un mouvement.
    ''' </summary>
    Public Shared Function DeleteAllee(ByVal id As Integer) As Boolean
        Using dc As New dcEntrepotDataContext(gDBConfigMgr.cxString)
            If Not SupprimeEtageres(dc, dc.EtagereEntrepots.Where(Function(e) e.RangeeEntrepot.IdAllee = id).ToList) Then Return False
            dc.RangeeEntrepots.DeleteAllOnSubmit(dc.RangeeEntrepots.Where(Function(r) r.IdAllee = id).ToList)
            dc.AlleeEntrepots.DeleteOnSubmit(dc.AlleeEntrepots.First(Function(a) a.Id = id))
            dc.SubmitChanges()
            Return True
        End Using
    End Function

    ''' <summary>
    ''' Supprime la rangée avec ses étagères. Faux si elle contient du stock ou est utilisée dans
    ''' un mouvement.
    ''' </summary>
    Public Shared Function DeleteRangee(ByVal id As Integer) As Boolean
        Using dc As New dcEntrepotDataContext(gDBConfigMgr.cxString)
            If Not SupprimeEtageres(dc, dc.EtagereEntrepots.Where(Function(e) e.IdRangee = id).ToList) Then Return False
            dc.RangeeEntrepots.DeleteOnSubmit(dc.RangeeEntrepots.First(Function(r) r.Id = id))
            dc.SubmitChanges()
            Return True
        End Using
    End Function

    ''' <summary>
    ''' Supprime l'étagère. Faux si elle contient du stock ou est utilisée dans un mouvement.
    ''' </summary>
    Public Shared Function DeleteEtagere(ByVal id As Integer) As Boolean
        Using dc As New dcEntrepotDataContext(gDBConfigMgr.cxString)
            If Not SupprimeEtageres(dc, dc.EtagereEntrepots.Where(Function(e) e.Id = id).ToList) Then Return False
            dc.SubmitChanges()
            Return True
        End Using
    End Function

    ''' <summary>
    ''' Inverse l'indicateur picking de l'étagère.
    ''' </summary>
    Public Shared Sub ChangePicking(ByVal idEtagere As Integer)
        Using dc As New dcEntrepotDataContext(gDBConfigMgr.cxString)
            Dim etag As EtagereEntrepot = dc.EtagereEntrepots.First(Function(e) e.Id = idEtagere)
            etag.Picking = Not etag.Picking
            dc.SubmitChanges()
        End Using
    End Sub

    '---------------------------------
    ' MOUVEMENTS
    '---------------------------------

    ''' <summary>
    ''' Termine le mouvement et applique ses lignes au stock des étagères : l'étagère (idEtagere)
    ''' gagne la quantité, ou la perd pour une sortie ; l'étagère de stockage (idStockage), quand
    ''' il y en a une, reçoit l'inverse. Un groupe applique ses propres lignes et termine aussi
    ''' les mouvements fusionnés, sans appliquer leurs lignes. Un mouvement fusionné n'est terminé
    ''' que par son groupe, et un mouvement déjà terminé n'est pas appliqué deux fois.
    ''' </summary>
    Public Shared Sub TerminateMouvement(ByVal idMvt As Integer)
        Using dc As New dcEntrepotDataContext(gDBConfigMgr.cxString)
            Dim mvt As MouvementEntrepot = dc.MouvementEntrepots.First(Function(m) m.Id = idMvt)
            If mvt.Termine OrElse mvt.IdMouvementParent <> 0 Then Return

            Dim sens As Integer = CInt(IIf(mvt.TypeMouvement = MvtType.Sortie, -1, 1))
            For Each item In mvt.MouvementEntrepotItems
                AjouteStock(dc, item.idEtagere, item.idArt, sens * item.qtt)
                If item.idStockage.HasValue AndAlso item.idStockage.Value <> 0 Then
                    AjouteStock(dc, item.idStockage.Value, item.idArt, -sens * item.qtt)
                End If
            Next

            mvt.Termine = True
            mvt.DateTermine = Now
            If mvt.IsGroupement Then
                For Each m In dc.MouvementEntrepots.Where(Function(x) x.IdMouvementParent = idMvt)
                    m.Termine = True
                    m.DateTermine = mvt.DateTermine
                Next
            End If
            dc.SubmitChanges()
        End Using
    End Sub

    ''' <summary>
    ''' Ajoute qtt au stock de l'article sur l'étagère, en créant la ligne de rangement si elle
    ''' n'existe pas (y compris parmi celles déjà créées dans ce contexte).
    ''' </summary>
    Friend Shared Sub AjouteStock(ByVal dc As dcEntrepotDataContext, ByVal idEtag As Integer, ByVal idArt As Long, ByVal qtt As Decimal)
        Dim rg As RangementEntrepot = dc.RangementEntrepots.FirstOrDefault(Function(f) f.idEtag = idEtag And f.idArt = idArt)
        If rg Is Nothing Then
            rg = dc.GetChangeSet.Inserts.OfType(Of RangementEntrepot).FirstOrDefault(Function(f) f.idEtag = idEtag And f.idArt = idArt)
        End If
        If rg Is Nothing Then
            rg = New RangementEntrepot With {.idEtag = idEtag, .idArt = idArt, .qtt = 0}
            dc.RangementEntrepots.InsertOnSubmit(rg)
        End If
        rg.qtt += qtt
        rg.lastChange = Now
    End Sub

    ''' <summary>
    ''' Crée un mouvement groupé du type des mouvements fusionnés, qui deviennent ses enfants.
    ''' Ses lignes sont celles des mouvements fusionnés : cumulées par article, étagère et
    ''' étagère de stockage si FusionLignesRangement, sinon copiées avec leur mouvement d'origine.
    ''' </summary>
    Public Shared Sub FusionMouvements(ByVal listMvt As Dictionary(Of Integer, MvtType), ByVal nom As String)
        Dim ids As List(Of Integer) = listMvt.Keys.ToList
        Using dc As New dcEntrepotDataContext(gDBConfigMgr.cxString)
            Dim groupe As New MouvementEntrepot With {
                .Nom = nom,
                .TypeMouvement = listMvt.Values.First,
                .DateCreation = Now,
                .IsGroupement = True}

            Dim lignes As List(Of MouvementEntrepotItem) = (From i In dc.MouvementEntrepotItems Where ids.Contains(i.idMouvement) Order By i.idMouvement, i.id).ToList
            If cfgEntrepot.FusionLignesRangement Then
                For Each g In lignes.GroupBy(Function(i) New With {Key i.idArt, Key i.idEtagere, Key i.idStockage})
                    groupe.MouvementEntrepotItems.Add(New MouvementEntrepotItem With {
                        .idArt = g.Key.idArt,
                        .idEtagere = g.Key.idEtagere,
                        .idStockage = g.Key.idStockage,
                        .qtt = g.Sum(Function(i) i.qtt)})
                Next
            Else
                For Each i In lignes
                    groupe.MouvementEntrepotItems.Add(New MouvementEntrepotItem With {
                        .idArt = i.idArt,
                        .idEtagere = i.idEtagere,
                        .idStockage = i.idStockage,
                        .qtt = i.qtt,
                        .idMouvementOrig = i.idMouvement})
                Next
            End If

            dc.MouvementEntrepots.InsertOnSubmit(groupe)
            dc.SubmitChanges()

            ' L'id du groupe n'est connu qu'après l'insertion
            For Each m In dc.MouvementEntrepots.Where(Function(x) ids.Contains(x.Id))
                m.IdMouvementParent = groupe.Id
            Next
            dc.SubmitChanges()
        End Using
    End Sub

    ''' <summary>
    ''' Mouvements fusionnés dans le groupe.
    ''' </summary>
    Public Shared Function GetMouvementsFusionnes(ByVal idGroupe As Integer) As List(Of MouvementEntrepot)
        Using dc As New dcEntrepotDataContext(gDBConfigMgr.cxString)
            Return (From m In dc.MouvementEntrepots Where m.IdMouvementParent = idGroupe Order By m.Id).ToList
        End Using
    End Function

    ''' <summary>
    ''' Libellé du type de mouvement, marqué "(groupé)" pour un groupe.
    ''' </summary>
    Public Shared Function TypeMouvementText(ByVal mvt As MouvementEntrepot) As String
        Dim texte As String
        Select Case CType(mvt.TypeMouvement, MvtType)
            Case MvtType.Entree
                texte = "Entrée"
            Case MvtType.Sortie
                texte = "Sortie"
            Case MvtType.Interne
                texte = "Réassort"
            Case MvtType.Topage
                texte = "Topage"
            Case Else
                texte = mvt.TypeMouvement.ToString
        End Select
        If mvt.IsGroupement Then texte &= " (groupé)"
        Return texte
    End Function

End Class
