' Chooses warehouse sectors and shelves for moving articles out, and shelves for moving an article
' in, by querying shelf storage rows within the current depot. GetSecteurListSortie returns the
' sector ids that can cover a whole outgoing movement, or Nothing when no restriction applies.
' GetEtagListSortie takes that result and spreads one article's quantity over the matching
' shelves. The private IsEnough overloads compute the per-article shortage for a set of sectors.
' Each method opens its own data context, and problems are reported by appending lines to the
' caller's ByRef log.
Imports Syvoza.slCommun
Imports Syvoza.slConnect

Public Class cComputeMvt

    Private Class SectQtt
        Public IdSecteur As Integer
        Public Qtt As Decimal
    End Class

    ''' <summary>
    ''' A Nothing result means either that sectors are not prioritised, the depot has a single
    ''' sector, or stock is missing. GetEtagListSortie then applies no sector filter.
    ''' </summary>
    Public Shared Function GetSecteurListSortie(ByVal artList As Dictionary(Of Long, Decimal), ByRef log As String) As List(Of Integer)

        If Not cfgEntrepot.Sortie_PrioriteSecteur Then Return Nothing

        Using dc As New dcEntrepotDataContext(gDBConfigMgr.cxString)


            Dim secteurList As List(Of SecteurEntrepot) = (From x In dc.SecteurEntrepot Where x.IdDepot = gIdDepot Order By x.Code).ToList

            Dim qttManquante As Decimal = 0

            ' With one sector there is nothing to choose, so no restriction is returned.
            If secteurList.Count = 1 Then Return Nothing

            Dim qttMvt As Decimal = artList.Values.Sum

            'recherche le stock total present dans l'entrepot
            Dim qttStockTotalEntrepot As IQueryable(Of Decimal)
            ' The picking-only setting narrows stock to picking shelves. IsEnough and
            ' GetEtagListSortie apply the same filter, so their totals agree with this one.
            If cfgEntrepot.Sortie_OnlyPicking Then
                qttStockTotalEntrepot = From rg In dc.RangementEntrepots Where artList.Keys.Contains(rg.idArt) And rg.EtagereEntrepot.Picking = True And rg.EtagereEntrepot.RangeeEntrepot.AlleeEntrepot.SecteurEntrepot.IdDepot = gIdDepot Select rg.qtt
            Else
                qttStockTotalEntrepot = From rg In dc.RangementEntrepots Where artList.Keys.Contains(rg.idArt) And rg.EtagereEntrepot.RangeeEntrepot.AlleeEntrepot.SecteurEntrepot.IdDepot = gIdDepot Select rg.qtt
            End If


            ' Count is zero when no storage row in the depot holds any requested article.
            If qttStockTotalEntrepot.Count = 0 Then
                log &= "Aucun des articles n'est présent dans l'entrepôt" & vbCrLf
                Return Nothing
            End If

            Dim qttStockEntrepot As Decimal = qttStockTotalEntrepot.Sum()
            ' This total check pools all articles, so a surplus of one can hide a shortage of
            ' another. It only filters early; IsEnough checks each article. A stock equal to the
            ' movement total suffices.
            If qttStockEntrepot < qttMvt Then
                log &= String.Format("Le stock sur les étagères des différents secteurs ({0}) n'est pas suffisant pour réaliser le mouvement ({1})" & vbCrLf, qttStockEntrepot, qttMvt)
                Return Nothing
            End If

            'verif si sur un seul secteur
            For Each s In secteurList
                If IsEnough(s, artList, qttManquante) Then
                    Return New List(Of Integer) From {s.Id}
                End If
            Next

            ' Keys are distinct list instances, so each pair gets its own entry. The value is that
            ' pair's shortage from IsEnough.
            Dim dict As New Dictionary(Of List(Of Integer), Decimal)
            'verif si sur 2 secteurs
            For Each s1 In secteurList
                ' The condition Code > s1.Code visits each unordered pair once. Pairs are never
                ' formed with themselves.
                For Each s2 In secteurList.Where(Function(x) x.Code > s1.Code)

                    Dim l2 As New List(Of Integer) From {s1.Id, s2.Id}

                    If IsEnough(l2, artList, qttManquante) Then
                        Return l2
                    Else
                        dict.Add(l2, qttManquante)
                    End If

                Next
            Next

            ' When no pair suffices, the pair with the smallest shortage is returned anyway and
            ' logged. OrderBy is stable, so on a tie the earliest pair in Code order is kept.
            Dim minKvp = dict.OrderBy(Function(f) f.Value).First()
            log &= String.Format("Le stock dans deux secteurs {0} n'est pas suffisant pour réaliser le mouvement, il manque {1}" & vbCrLf, String.Join(",", secteurList.Where(Function(s) minKvp.Key.Contains(s.Id)).Select(Function(s) s.Code)), minKvp.Value)
            Return minKvp.Key

        End Using

    End Function
    Private Shared Function IsEnough(ByVal sect As SecteurEntrepot, ByVal artList As Dictionary(Of Long, Decimal), ByRef qttManquante As Decimal) As Boolean
        Return IsEnough(New List(Of Integer) From {sect.Id}, artList, qttManquante)
    End Function
    ''' <summary>
    ''' Sums stock per article across the given sectors, then adds up what is missing. For example,
    ''' asking for A=10 and B=5 with stock A=7 and no B gives 3 + 5 = 8, and the result is False.
    ''' </summary>
    Private Shared Function IsEnough(ByVal sectList As List(Of Integer), ByVal artList As Dictionary(Of Long, Decimal), ByRef qttManquante As Decimal) As Boolean

        Using dc As New dcEntrepotDataContext(gDBConfigMgr.cxString)

            ' Reset because callers reuse the same ByRef variable across successive checks.
            qttManquante = 0

            Dim stockArt As Dictionary(Of Long, Decimal)

            If cfgEntrepot.Sortie_OnlyPicking Then
                stockArt = (From rg In dc.RangementEntrepots Where artList.Keys.Contains(rg.idArt) And rg.EtagereEntrepot.Picking = True And sectList.Contains(rg.EtagereEntrepot.RangeeEntrepot.AlleeEntrepot.IdSecteur) Group By rg.idArt Into qtt = Sum(rg.qtt)).ToDictionary(Function(x) x.idArt, Function(y) y.qtt)
            Else
                stockArt = (From rg In dc.RangementEntrepots Where artList.Keys.Contains(rg.idArt) And sectList.Contains(rg.EtagereEntrepot.RangeeEntrepot.AlleeEntrepot.IdSecteur) Group By rg.idArt Into qtt = Sum(rg.qtt)).ToDictionary(Function(x) x.idArt, Function(y) y.qtt)
            End If

            For Each kvp In artList
                If stockArt.ContainsKey(kvp.Key) Then
                    If kvp.Value > stockArt(kvp.Key) Then
                        qttManquante += (kvp.Value - stockArt(kvp.Key))
                    End If
                Else
                    qttManquante += kvp.Value
                End If
            Next

            Return qttManquante = 0
        End Using
    End Function

    ''' <summary>
    ''' The ordering puts picking shelves with stock first, then other stocked shelves, then empty
    ''' picking shelves, then empty others. Within each group the query's ascending stock order is
    ''' kept. The list is empty when no shelf in the depot holds the article.
    ''' </summary>
    Public Shared Function GetEtagListEntree(ByVal sectList As List(Of Integer), ByVal idArticle As Long, ByVal qttAEntree As Decimal, ByRef log As String) As List(Of EtagereES)

        Dim le As New List(Of EtagereES)

        Using dc As New dcEntrepotDataContext(gDBConfigMgr.cxString)
            Dim lst As List(Of EtagereES) = (From rg In dc.RangementEntrepots Join e In dc.EtagereEntrepots On rg.idEtag Equals e.Id Where rg.idArt = idArticle And e.RangeeEntrepot.AlleeEntrepot.SecteurEntrepot.IdDepot = gIdDepot Order By rg.qtt Select New EtagereES(e.Id, e.Code, e.Picking, rg.qtt)).ToList
            If lst.Count <> 0 Then
                le.AddRange(lst.Where(Function(f) f.isPicking And f.qttSto <> 0))
                le.AddRange(lst.Where(Function(f) Not f.isPicking And f.qttSto <> 0))
                le.AddRange(lst.Where(Function(f) f.isPicking And f.qttSto = 0))
                le.AddRange(lst.Where(Function(f) Not f.isPicking And f.qttSto = 0))
                ' The full incoming quantity is assigned to the first shelf of that ordering only.
                le(0).qttBon = qttAEntree
            End If
        End Using

        Return le

    End Function

    Public Shared Function GetEtagListSortie(ByVal sectList As List(Of Integer), ByVal idArticle As Long, ByVal qttASortir As Decimal, ByRef log As String) As List(Of EtagereES)

        Dim le As List(Of EtagereES)

        Using dc As New dcEntrepotDataContext(gDBConfigMgr.cxString)
            'étagères du dépôt contenant l'article
            Dim req = From rg In dc.RangementEntrepots Where rg.idArt = idArticle And rg.qtt > 0 And rg.EtagereEntrepot.RangeeEntrepot.AlleeEntrepot.SecteurEntrepot.IdDepot = gIdDepot
            ' A Nothing sector list, as returned by GetSecteurListSortie, leaves every sector of
            ' the depot eligible.
            If sectList IsNot Nothing Then req = req.Where(Function(rg) sectList.Contains(rg.EtagereEntrepot.RangeeEntrepot.AlleeEntrepot.IdSecteur))
            If cfgEntrepot.Sortie_OnlyPicking Then req = req.Where(Function(rg) rg.EtagereEntrepot.Picking = True)

            ' Les moins pleines d'abord, sinon les plus pleines d'abord (moins de mouvements)
            If cfgEntrepot.Sortie_PrioriteMoinsPleine Then
                req = req.OrderBy(Function(rg) rg.qtt)
            Else
                req = req.OrderByDescending(Function(rg) rg.qtt)
            End If

            le = (From rg In req Select New EtagereES(rg.EtagereEntrepot.Id, rg.EtagereEntrepot.Code, rg.EtagereEntrepot.Picking, rg.qtt)).ToList
        End Using

        'répartition de la quantité dans l'ordre des étagères, dans la limite de leur stock
        Dim reste As Decimal = qttASortir
        ' Shelves are filled in order until the quantity is used up. For example, 12 to take from
        ' stocks 8, 5 and 3 gives 8, then 4. The loop then exits, leaving the third shelf as
        ' constructed.
        For Each etag In le
            If reste = 0 Then Exit For
            etag.qttBon = Math.Min(reste, etag.qttSto)
            reste -= etag.qttBon
        Next

        ' Any remainder is logged with the quantity actually allocated, which is qttASortir -
        ' reste. The partial list is still returned.
        If reste > 0 Then
            log &= String.Format("Le stock de l'article {0} sur les étagères ({1}) n'est pas suffisant pour réaliser le mouvement ({2}), il manque {3}" & vbCrLf, idArticle, qttASortir - reste, qttASortir, reste)
        End If

        Return le

    End Function

End Class
