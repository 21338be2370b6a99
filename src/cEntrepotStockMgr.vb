' Collects pending stock changes for the depot warehouse, note by note, and turns them into
' warehouse movements. A note is queued in one of two ways. PrepareEntrepotUpdate queues it line
' by line, summing quantity deltas per article. PrepareEntrepotUpdateFromBL queues it whole by
' storing Nothing, so ProcessEntrepotUpdate later reads every line from the database.
' ProcessEntrepotUpdate sums all positive deltas into an entry dialog and all negative ones into
' an exit dialog, links confirmed whole notes to the movement, and empties the queue through
' Clean.
Imports System.Linq
Imports System.Collections.Generic
Imports System.Windows.Forms
Imports Syvoza.slCommun

Imports Syvoza.slBase
Imports Syvoza.slConnect
Imports Syvoza.slBons
Imports Syvoza.slTools

Public Class cEntrepotStockMgr
    Inherits Syvoza.slCommun.cBaseEntrepotMgr

    ' key = idBon, Value = Dictionary of idArt, variationStock
    Private ReadOnly lstBons As New Dictionary(Of Integer, Dictionary(Of Long, Decimal))
    Private tr As CBaseTrace = CBaseTrace.GetTracePtr()

    Sub New()
        ' Raises the shared base-class flag as soon as an instance is built; nothing in this class
        ' lowers it again.
        Syvoza.slCommun.cBaseEntrepotMgr.IsInUse = True
    End Sub

    Public Overrides Sub PrepareEntrepotUpdate(ByVal idBon As Integer, ByVal idArt As Long, ByVal idMag As Integer, ByVal oldQtt As Decimal, ByVal newQtt As Decimal)
        tr.TraceFunctionEntry(True)
        ' Changes for any other warehouse are ignored and never reach the queue.
        If idMag = Syvoza.slCommun.defs.gIdDepot Then
            Dim dic As Dictionary(Of Long, Decimal)
            If lstBons.ContainsKey(idBon) Then
                dic = lstBons(idBon)
            Else
                dic = New Dictionary(Of Long, Decimal)
                lstBons(idBon) = dic
            End If
            If dic Is Nothing Then
                ' Note queued whole: ProcessEntrepotUpdate reads all its lines, this change included.
            ElseIf dic.ContainsKey(idArt) Then
                ' Deltas accumulate across calls: an article edited from 5 to 8 and then from 8 to
                ' 6 gives +3 then -2, net +1. A net of zero later falls in neither dialog, since
                ' only strictly positive or negative values are kept.
                dic(idArt) += (newQtt - oldQtt)
            Else
                dic(idArt) = newQtt - oldQtt
            End If
        End If
        tr.TraceFunctionExit()
    End Sub

    Public Overrides Sub PrepareEntrepotUpdateFromBL(ByVal idBL As Integer)
        tr.TraceFunctionEntry(True)
        ' Dictionary.Add throws ArgumentException if idBL is already queued, whole or line by
        ' line. The Nothing value marks the note to be read in full at processing time.
        lstBons.Add(idBL, Nothing)
        tr.TraceFunctionExit()
    End Sub

    Private ReadOnly Property SortieStockMode(ByVal typeDeBon As Syvoza.slBase.TypeBonLivraison) As Boolean
        Get
            ' True for the four note types that take stock out of the depot. Any other type counts
            ' as an entry when the note's own warehouse is the depot.
            Return typeDeBon = TypeBonLivraison.kBLSortieCI _
            OrElse typeDeBon = TypeBonLivraison.kRetourCI _
            OrElse typeDeBon = TypeBonLivraison.kReappro _
            OrElse typeDeBon = TypeBonLivraison.kDEV
        End Get
    End Property

    Public Overrides Sub ProcessEntrepotUpdate()
        tr.TraceFunctionEntry(False)
        ' An empty queue returns before the database is opened, and no dialog is shown.
        If lstBons.Count = 0 Then Exit Sub

        Dim LstBonsE = New List(Of LivraisonRetour)
        Dim LstBonsS = New List(Of LivraisonRetour)
        Dim typeBonText As String = ""

        Using dataContext As New dcEntrepotDataContext(Syvoza.slConnect.defs.gDBConfigMgr.cxString())
            ' Materialised with ToList so the loop below can remove or replace entries of lstBons
            ' while it walks this separate list.
            Dim idBonLst As List(Of Integer) = lstBons.Where(Function(X) X.Value Is Nothing).Select(Function(X) X.Key()).ToList()
            Dim lr As LivraisonRetour
            If idBonLst.Count < lstBons.Count Then
                ' Notes queued line by line are described by the first of them alone; a dialog
                ' with no note loaded whole for it takes this description.
                lr = (From f In dataContext.LivraisonRetours Where f.id = lstBons.First(Function(X) X.Value IsNot Nothing).Key).First
                typeBonText = String.Format("{0} N° {1}", CV.TypeBonText(CType(lr.type, Syvoza.slBase.TypeBonLivraison)), lr.numero)
            End If
            For Each idBon In idBonLst
                lr = (From f In dataContext.LivraisonRetours Where f.id = idBon).First
                Dim isSortie As Boolean
                If lr.idMag = Syvoza.slCommun.defs.gIdDepot Then
                    isSortie = SortieStockMode(CType(lr.type, Syvoza.slBase.TypeBonLivraison))
                Else
                    ' A note for another warehouse is kept only when it is a ticked return
                    ' supplied by the depot, and it then counts as an entry.
                    If lr.idFourn = Syvoza.slCommun.defs.gIdDepot AndAlso lr.type = TypeBonLivraison.kRetourCI AndAlso lr.pointe.Value <> 0 Then
                        isSortie = False
                    Else
                        ' The note must be dropped, not left as Nothing, because the summing loops
                        ' below call Where on every queued value.
                        lstBons.Remove(idBon)
                        Continue For
                    End If
                End If
                ' Sign example: an exit line of quantity 4 is stored as -4 and reaches the exit
                ' dialog as 4.
                Dim coeff As Integer = CInt(IIf(isSortie, -1I, 1I))
                If cColisMgr.HasColis(idBon, False) Then
                    If Defs.cfgEntrepot.RangementColisFermes Then
                        ' When closed parcels are stored as such, the keys are parcel ids rather
                        ' than article ids, and both feed the same totals. ToDictionary requires
                        ' each key to appear once per note.
                        lstBons(idBon) = lr.LigneLivrColis.ToDictionary(Function(item) item.idColis, Function(item) CDec(item.quantite) * coeff)
                    Else
                        lstBons(idBon) = lr.LigneLivrs.ToDictionary(Function(item) item.idArt, Function(item) item.quantite * coeff)
                    End If
                Else
                    lstBons(idBon) = lr.LigneLivrs.ToDictionary(Function(item) item.idArt, Function(item) item.quantite * coeff)
                End If
                If isSortie Then
                    LstBonsS.Add(lr)
                Else
                    LstBonsE.Add(lr)
                End If
            Next

            Dim DicAddArt As New Dictionary(Of Long, Decimal)
            For Each dic In lstBons.Values
                ' Totals span all notes: article 7 at +3 in one note and +2 in another gives 5.
                For Each kvp In dic.Where(Function(f) f.Value > 0)
                    If DicAddArt.ContainsKey(kvp.Key) Then
                        DicAddArt(kvp.Key) += kvp.Value
                    Else
                        DicAddArt(kvp.Key) = kvp.Value
                    End If
                Next
            Next

            If DicAddArt.Count > 0 Then
                Using frmMvtStock As New frmEntreeStock()
                    frmMvtStock.ArtList = DicAddArt
                    If LstBonsE.Count <> 0 Then
                        frmMvtStock.Description = String.Format("{0} N° {1}", CV.TypeBonText(CType(LstBonsE.First().type, Syvoza.slBase.TypeBonLivraison)), String.Join(", ", LstBonsE.Select(Function(f) f.numero)))
                    Else
                        frmMvtStock.Description = typeBonText
                    End If
                    ' The whole notes are linked to the new movement and saved only on OK.
                    ' Line-by-line notes never enter LstBonsE, so they receive no link.
                    If frmMvtStock.ShowDialog = DialogResult.OK Then
                        For Each lr In LstBonsE
                            lr.idMouvementEntrepot = frmMvtStock.IdMvt()
                        Next
                        dataContext.SubmitChanges()
                    End If
                End Using
            End If

            Dim DicSubArt As New Dictionary(Of Long, Decimal)
            For Each dic In lstBons.Values
                For Each kvp In dic.Where(Function(f) f.Value < 0)
                    If DicSubArt.ContainsKey(kvp.Key) Then
                        ' Negated so the exit dialog receives positive quantities: -4 and -1 give
                        ' 5.
                        DicSubArt(kvp.Key) += -kvp.Value
                    Else
                        DicSubArt(kvp.Key) = -kvp.Value
                    End If
                Next
            Next

            If DicSubArt.Count > 0 Then
                Using frmMvtStock As New frmSortieStock()
                    frmMvtStock.ArtList = DicSubArt
                    If LstBonsS.Count <> 0 Then
                        frmMvtStock.Description = String.Format("{0} N° {1}", CV.TypeBonText(CType(LstBonsS.First().type, Syvoza.slBase.TypeBonLivraison)), String.Join(", ", LstBonsS.Select(Function(f) f.numero)))
                    Else
                        frmMvtStock.Description = typeBonText
                    End If
                    If frmMvtStock.ShowDialog = DialogResult.OK Then
                        For Each lr In LstBonsS
                            lr.idMouvementEntrepot = frmMvtStock.IdMvt()
                        Next
                        dataContext.SubmitChanges()
                    End If
                End Using
            End If

        End Using

        ' The queue is cleared whatever the user answered in either dialog, so cancelled changes
        ' are not offered again.
        Clean()
        tr.TraceFunctionExit()
    End Sub

    Public Overrides Sub Clean()
        ' Drops every queued note, whether queued whole or line by line.
        lstBons.Clear()
    End Sub


End Class
