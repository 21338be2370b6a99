' Shows and edits the warehouse stock of one sector as a grid of aisle, row, shelf and article
' lines. Each level carries the sum of the quantities beneath it, and a grand total goes on the
' total row. Choosing a sector in the combo sets _currentSecteur and starts a search. FillGrid
' then sends the search to AfficheStock, either in filtered consult mode or in full set-up mode,
' depending on InitMode. In set-up mode each add, delete or quantity edit is written to the
' database at once, and the parent totals are patched in place by walking up the grid. A line's
' level is read only from its hidden id columns, so lines must keep the order AfficheStock gives
' them.
Imports C1.Win.C1FlexGrid
Imports Syvoza.slConnect
Imports Syvoza.slCommun
Imports Syvoza.slBaseGrid
Imports Syvoza.slTools

Public Class frmStockEntrepot
    Inherits frmBaseRech
    ''' <summary>
    ''' Column layout of the grid, in the same order as colDef, since both grid cells and ColList
    ''' entries are indexed by colDef values. The first column titled Code holds the shelf code and
    ''' the second holds the article id.
    ''' </summary>
    Private ReadOnly myColList As New List(Of Syvoza.slCommun.cGridColDesc) From
                {
                    New cGridColDesc("Allée", cGridColDesc.gridColType.colText),
                    New cGridColDesc("Rangée", cGridColDesc.gridColType.colText),
                    New cGridColDesc("Hauteur", cGridColDesc.gridColType.colText),
                    New cGridColDesc("Code", cGridColDesc.gridColType.colText),
                    New cGridColDesc("EAN", cGridColDesc.gridColType.colText),
                    New cGridColDesc("Picking", cGridColDesc.gridColType.colBoolean),
                    New cGridColDesc("Code", cGridColDesc.gridColType.colLong),
                    New cGridColDesc("Code EAN", cGridColDesc.gridColType.colText),
                    New cGridColDesc("Désignation", cGridColDesc.gridColType.colText),
                    New cGridColDesc("Quantité", cGridColDesc.gridColType.colDecimal),
                    New cGridColDesc("Dernière modif", cGridColDesc.gridColType.colDateHeure),
                    New cGridColDesc("Face", cGridColDesc.gridColType.colText, 1),
                    New cGridColDesc("idEt", cGridColDesc.gridColType.colInt, 1),
                    New cGridColDesc("idAll", cGridColDesc.gridColType.colInt, 1),
                    New cGridColDesc("idRang", cGridColDesc.gridColType.colInt, 1),
                    New cGridColDesc("temp", cGridColDesc.gridColType.colText, 1)
                }

    ''' <summary>
    ''' Sector whose stock is shown. It is set from the combo selection and read by every query in
    ''' AfficheStock.
    ''' </summary>
    Private _currentSecteur As Integer

    'Styles utilisés pour l'affichage des rangées de totaux
    Private styleTotal As CellStyle
    Private styleAllee As CellStyle
    Private styleRangee As CellStyle
    Private styleEtagere As CellStyle

    Private _InitMode As Boolean

    ''' <summary>
    ''' Must be set before ShowDialog. It decides button visibility there, Qtt editability in
    ''' PrepareGrid and which fill runs in FillGrid.
    ''' </summary>
    Public Property InitMode() As Boolean
        Get
            Return _InitMode
        End Get
        Set(ByVal value As Boolean)
            _InitMode = value
        End Set
    End Property

    'Dictionnaire servant de cache pour ne récupérer qu'une fois les info de description d'un article
    Private ReadOnly _descriptionDict As New Dictionary(Of Long, String)

    ''' <summary>
    ''' Column indexes, matching myColList position by position. LastCol marks the end of the styled
    ''' range: StyleLigne colours columns up to, but not including, it.
    ''' </summary>
    Public Enum colDef
        Allee
        Rangee
        Hauteur
        Code
        EAN
        Picking
        IdArt
        EANArt
        Designation
        Qtt
        LastChange
        Face
        IdEtagere
        IdAllee
        IdRangee
        LastCol
    End Enum

    ''' <summary>
    ''' Sorting stays off because ComputeParentRows and the level totals rely on lines keeping the
    ''' order AfficheStock adds them in. Tree lines are drawn in the Rangée column.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        Me.szDialog.AutoSizeMode = C1.Win.C1Sizer.AutoSizeEnum.Grid
        elemSel.Visible = False
        ColList = myColList
        fgAllowEdit = True
        fgAllowSorting = AllowSortingEnum.None
        hasTotalRow = True
        fgResult.Tree.Style = TreeStyleFlags.Simple
        fgResult.Tree.Column = colDef.Rangee

    End Sub

    ''' <summary>
    ''' Binding the sector list selects a sector, which sets _currentSecteur through the combo
    ''' handler; no search runs from there while the form is still hidden.
    ''' </summary>
    Public Overloads Function ShowDialog() As DialogResult
        cbSecteurs.DisplayMember = "nom"
        cbSecteurs.ValueMember = "id"
        cbSecteurs.DataSource = cEntrepotTools.ListeSecteurs
        If Not InitMode Then
            btAddArticle.Visible = False
            btDeleteArticle.Visible = False
        End If
        Return MyBase.ShowDialog
    End Function

    ''' <summary>
    ''' In set-up mode the Qtt column is switched to editable, and fgResult_StartEdit still cancels
    ''' edits on any line that is not an article. The four styles shade the grand total, aisle, row
    ''' and shelf lines from darkest to lightest, and article lines keep the default style.
    ''' </summary>
    Protected Overrides Sub PrepareGrid()
        If InitMode Then
            ColList(colDef.Qtt).AllowEdit = True
        End If
        MyBase.PrepareGrid()
        ' Set up the style we'll use to highlight totals.
        styleTotal = fgResult.Styles.Add("Total")
        styleTotal.BackColor = Color.Black
        styleTotal.ForeColor = Color.White
        styleTotal.Font = New Font(fgResult.Font.FontFamily, 9.5, FontStyle.Bold)

        styleAllee = fgResult.Styles.Add("Allee")
        styleAllee.BackColor = Color.DimGray
        styleAllee.ForeColor = Color.White
        styleAllee.Font = New Font(fgResult.Font.FontFamily, 9, FontStyle.Bold)

        styleRangee = fgResult.Styles.Add("Rangee")
        styleRangee.BackColor = Color.DarkGray
        styleRangee.ForeColor = Color.White
        styleRangee.Font = New Font(fgResult.Font.FontFamily, 8.5, FontStyle.Bold)

        styleEtagere = fgResult.Styles.Add("Etagere")
        styleEtagere.BackColor = Color.LightGray

        fgResult.AllowMerging = AllowMergingEnum.Free
    End Sub

    ''' <summary>
    ''' Returns the number of lines AfficheStock added, not counting the total row.
    ''' </summary>
    Protected Overloads Overrides Function FillGrid() As Integer
        If InitMode Then
            FillGrid = FillGridEdit()
        Else
            FillGrid = FillGridConsult()
        End If
    End Function

    ''' <summary>
    ''' Stock du secteur selon les filtres : seules les étagères ayant des articles retenus sont
    ''' affichées.
    ''' </summary>
    Private Function FillGridConsult() As Integer
        Return AfficheStock(False)
    End Function

    ''' <summary>
    ''' Mise en place du stock : toutes les étagères du secteur, même vides.
    ''' </summary>
    Private Function FillGridEdit() As Integer
        Return AfficheStock(True)
    End Function

    ''' <summary>
    ''' Ajoute les lignes allée / rangée / étagère / article du secteur avec le total de chaque
    ''' niveau, et le total général sur la ligne de total. En mise en place, tout le stock du
    ''' secteur est affiché, étagères vides comprises ; sinon les filtres s'appliquent, et les
    ''' étagères sans rangement retenu (et les rangées et allées sans étagère affichée) sont omises.
    ''' </summary>
    Private Function AfficheStock(ByVal miseEnPlace As Boolean) As Integer
        Using dc As New dcEntrepotDataContext(gDBConfigMgr.cxString)
            ' Left join: a rangement whose idArt matches no article still comes back, with art as
            ' Nothing, and CodeArticle then gives it an empty code.
            Dim req = From rg In dc.RangementEntrepots
                      Group Join art In dc.Articles On rg.idArt Equals art.id Into arts = Group
                      From art In arts.DefaultIfEmpty()
                      Where rg.EtagereEntrepot.RangeeEntrepot.AlleeEntrepot.IdSecteur = _currentSecteur
                      Select rg, art
            ' The filters are composed onto the query before ToList runs it. Set-up mode skips
            ' them so every rangement of the sector is listed.
            If Not miseEnPlace Then
                If tbAllee.Text.Length <> 0 Then req = req.Where(Function(x) x.rg.EtagereEntrepot.RangeeEntrepot.AlleeEntrepot.Code = tbAllee.Text)
                If tbCodeFilter.Text.Length <> 0 Then req = req.Where(Function(x) x.art.code.StartsWith(tbCodeFilter.Text))
                If tbModelFilter.Text.Length <> 0 Then req = req.Where(Function(x) x.art.modele.Contains(tbModelFilter.Text))
                If tbFournFilter.Text.Length <> 0 Then req = req.Where(Function(x) x.art.fournisseur.Contains(tbFournFilter.Text))
                If tbCategFilter.Text.Length <> 0 Then req = req.Where(Function(x) x.art.categorie.Contains(tbCategFilter.Text))
                If tbSCatFilter.Text.Length <> 0 Then req = req.Where(Function(x) x.art.sous_categorie.Contains(tbSCatFilter.Text))
                ' The two stock checkboxes are kept mutually exclusive by their handlers, so at
                ' most one of these two filters applies.
                If chkStockDiffZero.Checked Then req = req.Where(Function(x) x.rg.qtt <> 0)
                If chkStockEqualZero.Checked Then req = req.Where(Function(x) x.rg.qtt = 0)
            End If
            ' The query runs once here, and everything below works on these in-memory lists.
            Dim lignes = req.ToList
            Dim rangements As List(Of RangementEntrepot) = lignes.Select(Function(x) x.rg).ToList
            ' Article codes are keyed by rangement id so the innermost loop can find a code from
            ' the rangement alone.
            Dim codesArt As Dictionary(Of Integer, String) = lignes.ToDictionary(Function(x) x.rg.id, Function(x) CodeArticle(x.art))

            Dim nbLignes As Integer = 0
            ' All aisles, rows and shelves of the sector are loaded, ordered by code, without
            ' regard to the filters. The filters act only through which rangements end up in rgA,
            ' rgR and rgE.
            Dim allees As List(Of AlleeEntrepot) = (From a In dc.AlleeEntrepots Where a.IdSecteur = _currentSecteur Order By a.Code).ToList
            Dim rangees As List(Of RangeeEntrepot) = (From r In dc.RangeeEntrepots Where r.AlleeEntrepot.IdSecteur = _currentSecteur Order By r.Code).ToList
            Dim etageres As List(Of EtagereEntrepot) = (From e In dc.EtagereEntrepots Where e.RangeeEntrepot.AlleeEntrepot.IdSecteur = _currentSecteur Order By e.Code).ToList

            ' Each level's quantity is the sum of the retained rangements under it. For example, a
            ' shelf holding rangements of 3 and 4 shows 7, and that 7 is part of its row and aisle
            ' sums.
            For Each a In allees
                Dim rangeesA = rangees.Where(Function(x) x.IdAllee = a.Id).ToList
                Dim etageresA = etageres.Where(Function(x) rangeesA.Any(Function(r) r.Id = x.IdRangee)).ToList
                Dim rgA = rangements.Where(Function(x) etageresA.Any(Function(e) e.Id = x.idEtag)).ToList
                ' In consult mode an aisle with no retained rangement is skipped along with all
                ' its rows. Set-up mode still shows it so articles can be added to its empty
                ' shelves.
                If Not miseEnPlace AndAlso rgA.Count = 0 Then Continue For
                ' An aisle line carries only IdAllee, and deeper lines add IdRangee, IdEtagere and
                ' then IdArt. GetLineType classifies a line by the first non-zero id it checks,
                ' going from article down to aisle.
                Dim rowA As Row = fgResult.Rows.Add()
                rowA(colDef.Allee) = a.Code
                rowA(colDef.IdAllee) = a.Id
                rowA(colDef.Qtt) = rgA.Sum(Function(x) x.qtt)
                StyleLigne(rowA.Index, styleAllee)
                nbLignes += 1

                For Each r In rangeesA
                    Dim etageresR = etageresA.Where(Function(x) x.IdRangee = r.Id).ToList
                    Dim rgR = rgA.Where(Function(x) etageresR.Any(Function(e) e.Id = x.idEtag)).ToList
                    If Not miseEnPlace AndAlso rgR.Count = 0 Then Continue For
                    Dim rowR As Row = fgResult.Rows.Add()
                    rowR(colDef.Rangee) = r.Code
                    rowR(colDef.IdAllee) = a.Id
                    rowR(colDef.IdRangee) = r.Id
                    rowR(colDef.Qtt) = rgR.Sum(Function(x) x.qtt)
                    StyleLigne(rowR.Index, styleRangee)
                    nbLignes += 1

                    For Each e In etageresR
                        ' Articles on a shelf are listed in article id order.
                        Dim rgE = rgR.Where(Function(x) x.idEtag = e.Id).OrderBy(Function(x) x.idArt).ToList
                        If Not miseEnPlace AndAlso rgE.Count = 0 Then Continue For
                        Dim rowE As Row = fgResult.Rows.Add()
                        rowE(colDef.Hauteur) = cEntrepotTools.CodeHauteur(a.Code, r.Code, e.Code)
                        rowE(colDef.Code) = e.Code
                        rowE(colDef.EAN) = e.EAN
                        rowE(colDef.Picking) = e.Picking
                        rowE(colDef.IdAllee) = a.Id
                        rowE(colDef.IdRangee) = r.Id
                        rowE(colDef.IdEtagere) = e.Id
                        rowE(colDef.Qtt) = rgE.Sum(Function(x) x.qtt)
                        StyleLigne(rowE.Index, styleEtagere)
                        nbLignes += 1

                        ' An article line's non-zero IdArt is what marks it as an article for
                        ' GetLineType, StartEdit and the button rules.
                        For Each rg In rgE
                            Dim rowArt As Row = fgResult.Rows.Add()
                            rowArt(colDef.IdAllee) = a.Id
                            rowArt(colDef.IdRangee) = r.Id
                            rowArt(colDef.IdEtagere) = e.Id
                            rowArt(colDef.IdArt) = rg.idArt
                            rowArt(colDef.EANArt) = codesArt(rg.id)
                            rowArt(colDef.Designation) = GetDescription(rg.idArt)
                            rowArt(colDef.Qtt) = rg.qtt
                            rowArt(colDef.LastChange) = rg.lastChange
                            nbLignes += 1
                        Next
                    Next
                Next
            Next

            ' Total général sur la ligne de total (ligne 1)
            fgResult(totalRow, colDef.Qtt) = rangements.Sum(Function(x) x.qtt)
            ' The grand total sums every retained rangement of the sector, so it equals the sum of
            ' the aisle lines shown.
            StyleLigne(totalRow, styleTotal)
            Return nbLignes
        End Using
    End Function

    ' Code EAN de l'article, sinon son code (vide pour un article absent de la table des articles)
    Private Shared Function CodeArticle(ByVal art As Article) As String
        If art Is Nothing Then Return ""
        If String.IsNullOrEmpty(art.ean) Then Return art.code
        Return art.ean
    End Function

    ''' <summary>
    ''' Applies one style to every cell of line r from column 0 up to LastCol - 1.
    ''' </summary>
    Private Sub StyleLigne(ByVal r As Integer, ByVal style As CellStyle)
        For c As Integer = 0 To colDef.LastCol - 1
            fgResult.SetCellStyle(r, c, style)
        Next
    End Sub

    ''' <summary>
    ''' The cache lives as long as the form, so later searches and sector changes reuse descriptions
    ''' fetched earlier, and each article id is fetched at most once.
    ''' </summary>
    Private Function GetDescription(ByVal idArt As Long) As String
        If Not _descriptionDict.ContainsKey(idArt) Then
            _descriptionDict(idArt) = cArtInfo.GetArtInfo(idArt)
        End If
        Return _descriptionDict(idArt)
    End Function

    ''' <summary>
    ''' r is a shelf or article line, because the button and F2 are enabled only there. Both kinds
    ''' of line carry IdEtagere, which gives the target shelf.
    ''' </summary>
    Private Sub AddArticle(r As Integer)
        Using dc As New dcEntrepotDataContext(gDBConfigMgr.cxString)
            Dim idArt As Long
            Dim idEtag As Integer
            Dim codeArt As String = ""
            ' Cancelling the article prompt returns before anything is read or written.
            If Not Utils.GetCode(idArt, codeArt) Then Return
            idEtag = CInt(fgResult(r, colDef.IdEtagere))
            ' An existing (article, shelf) pair is refused, which keeps the lookups in
            ' ProcessQttChange and DeleteArticle to a single stored rangement.
            If (From f In dc.RangementEntrepots
                Where f.idArt = idArt And f.idEtag = idEtag).Any() Then
                SyvozaMessage.Show("Cet article existe déjà sur l'étagère", "Stocks Entrepôt")
                Return
            End If
            Dim qtt As Decimal
            ' The quantity is accepted from 0 up to Decimal.MaxValue, and cancelling the prompt
            ' ends without any write.
            If Not cTools.EnterDecimalNumber("Quantité", qtt, 0, Decimal.MaxValue) Then Return
            Dim newFEnt As New RangementEntrepot
            With newFEnt
                .idEtag = idEtag
                .idArt = idArt
                .qtt = qtt
                .lastChange = Now
            End With
            ' The database insert is submitted before the grid changes, so a failed submit leaves
            ' the grid untouched.
            dc.RangementEntrepots.InsertOnSubmit(newFEnt)
            dc.SubmitChanges()
            ' The new line goes just below r, which keeps it inside the shelf's block so
            ' ComputeParentRows reaches the right shelf, row and aisle.
            Dim newRow As C1.Win.C1FlexGrid.Row = InsertRow(r + 1)
            newRow(colDef.IdEtagere) = idEtag
            newRow(colDef.IdArt) = idArt
            newRow(colDef.EANArt) = codeArt
            newRow(colDef.Designation) = cArtInfo.GetArtInfo(idArt)
            newRow(colDef.Qtt) = qtt
            newRow(colDef.LastChange) = Now
            UpdateTotalRows(newRow.Index, qtt)
        End Using
    End Sub

    ''' <summary>
    ''' Reached only for an article line whose quantity is 0, so no total needs adjusting. The
    ''' stored rangement is found by its article and shelf ids and deleted before the grid line is
    ''' removed. First throws if nothing matches.
    ''' </summary>
    Private Sub DeleteArticle(r As Integer)
        Using dc As New dcEntrepotDataContext(gDBConfigMgr.cxString)
            Dim fEnt As RangementEntrepot = (From f In dc.RangementEntrepots
                                            Where f.idArt = CLng(fgResult(r, colDef.IdArt)) And
                                                  f.idEtag = CInt(fgResult(r, colDef.IdEtagere))).First
            dc.RangementEntrepots.DeleteOnSubmit(fEnt)
            dc.SubmitChanges()
        End Using
        MyBase.DeleteRow(r)
    End Sub

    ''' <summary>
    ''' Quantity in the cell before the edit. ValidateEdit sets it and ProcessQttChange consumes it,
    ''' so it only means something between those two calls.
    ''' </summary>
    Dim oldValue As Decimal

    ''' <summary>
    ''' Rejects an empty, non-numeric or negative entry. The cell still holds its previous value
    ''' here, so oldValue is captured now for ProcessQttChange after AfterEdit.
    ''' </summary>
    Protected Overrides Function ValidateEdit(ByVal r As Integer, ByVal c As Integer, ByVal cbState As C1.Win.C1FlexGrid.CheckEnum) As Boolean
        Dim cellText As String = fgResult.Editor.Text
        ' For example, "-2" or "abc" is refused, while "0" and "12" are accepted.
        If (cellText.Length = 0) OrElse Not IsNumeric(cellText) OrElse (CDec(cellText) < 0) Then
            Return False
        End If
        oldValue = CDec(fgResult(r, c))
        Return True
    End Function

    ''' <summary>
    ''' Runs from AfterEdit, when the cell already holds the new value, and an unchanged value skips
    ''' the database entirely. The rangement is located by the line's article and shelf ids and
    ''' given the new quantity and timestamp. The stored timestamp is then copied back into
    ''' LastChange.
    ''' </summary>
    Private Sub ProcessQttChange(r As Integer, c As Integer)
        Dim newQtt As Decimal = CDec(fgResult(r, c))
        If oldValue = newQtt Then Return
        Using dc As New dcEntrepotDataContext(gDBConfigMgr.cxString)
            Dim fEnt As RangementEntrepot = (From f In dc.RangementEntrepots
                                            Where f.idArt = CLng(fgResult(r, colDef.IdArt)) And
                                                  f.idEtag = CInt(fgResult(r, colDef.IdEtagere))).First
            fEnt.qtt = newQtt
            fEnt.lastChange = Now
            dc.SubmitChanges()
            fgResult(r, colDef.LastChange) = fEnt.lastChange
        End Using
        ' Only the difference reaches the totals, so a decrease gives a negative diff and lowers
        ' all four totals.
        UpdateTotalRows(r, newQtt - oldValue)
        ' The row stays current, so Suppr and Ajouter follow its new quantity.
        ChangeRowPosition()
    End Sub

    ''' <summary>
    ''' Adds diff to the shelf, row and aisle totals above r, then to the grand total row.
    ''' Example: a quantity going from 5 to 8 gives diff 3, and each of the four totals rises by 3.
    ''' </summary>
    Private Sub UpdateTotalRows(ByVal r As Integer, ByVal diff As Decimal)
        Dim rowEtagere As Integer
        Dim rowRangee As Integer
        Dim rowAllee As Integer
        ComputeParentRows(r, rowEtagere, rowRangee, rowAllee)

        fgResult(rowEtagere, colDef.Qtt) = CDec(fgResult(rowEtagere, colDef.Qtt)) + diff
        fgResult(rowRangee, colDef.Qtt) = CDec(fgResult(rowRangee, colDef.Qtt)) + diff
        fgResult(rowAllee, colDef.Qtt) = CDec(fgResult(rowAllee, colDef.Qtt)) + diff
        fgResult(totalRow, colDef.Qtt) = CDec(fgResult(totalRow, colDef.Qtt)) + diff

    End Sub


    ''' <summary>
    ''' Walks upward from r to the nearest shelf line, then on from there to the nearest row line,
    ''' then to the nearest aisle line. If r is itself a shelf line, it is its own etagRow. This
    ''' relies on every article sitting below its shelf, every shelf below its row and every row
    ''' below its aisle.
    ''' </summary>
    Private Sub ComputeParentRows(r As Integer, ByRef etagRow As Integer, ByRef rangRow As Integer, ByRef alleeRow As Integer)
        etagRow = r
        While GetLineType(etagRow) <> ElemType.Etagere
            etagRow -= 1
        End While
        rangRow = etagRow
        While GetLineType(rangRow) <> ElemType.Rangee
            rangRow -= 1
        End While
        alleeRow = rangRow
        While GetLineType(alleeRow) <> ElemType.Allee
            alleeRow -= 1
        End While
    End Sub

    ''' <summary>
    ''' Add is enabled on shelf and article lines, and Delete only on an article line whose quantity
    ''' is 0, both only in set-up mode. KeyDown checks these same Enabled flags.
    ''' </summary>
    Protected Overrides Sub ChangeRowPosition()
        MyBase.ChangeRowPosition()
        Dim typeLine As ElemType = GetLineType(fgResult.Row)
        btAddArticle.Enabled = InitMode AndAlso (typeLine = ElemType.Etagere OrElse typeLine = ElemType.Article)
        btDeleteArticle.Enabled = InitMode AndAlso (typeLine = ElemType.Article AndAlso
                                                        CDec(fgResult(fgResult.Row, colDef.Qtt)) = 0)
    End Sub


    ''' <summary>
    ''' Returns Unknown for r ≤ 0 and for lines with no id set, such as the total line, because CLng
    ''' and CInt turn an empty cell into 0.
    ''' </summary>
    Private Function GetLineType(r As Integer) As ElemType
        If r <= 0 Then Return ElemType.Unknown
        If CLng(fgResult(r, colDef.IdArt)) <> 0 Then Return ElemType.Article
        If CInt(fgResult(r, colDef.IdEtagere)) <> 0 Then Return ElemType.Etagere
        If CInt(fgResult(r, colDef.IdRangee)) <> 0 Then Return ElemType.Rangee
        If CInt(fgResult(r, colDef.IdAllee)) <> 0 Then Return ElemType.Allee
        Return ElemType.Unknown
    End Function

    ''' <summary>
    ''' The selected value is read as the sector id through the ValueMember set in ShowDialog. While
    ''' the form is hidden, only the sector is stored and no search starts.
    ''' </summary>
    Private Sub cbSecteurs_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbSecteurs.SelectedIndexChanged
        _currentSecteur = CInt(cbSecteurs.SelectedValue)
        If Me.Visible Then
            ProcessStartSearch()
        End If
    End Sub

    Private Sub btAddArticle_Click(sender As Object, e As EventArgs) Handles btAddArticle.Click
        AddArticle(fgResult.Row)
    End Sub

    Private Sub btDeleteArt_Click(sender As Object, e As EventArgs) Handles btDeleteArticle.Click
        DeleteArticle(fgResult.Row)
    End Sub

    ''' <summary>
    ''' Edits are cancelled on all but article lines, so the aisle, row, shelf and total quantities,
    ''' which are sums, are never typed over.
    ''' </summary>
    Private Sub fgResult_StartEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles fgResult.StartEdit
        If GetLineType(e.Row) <> ElemType.Article Then
            e.Cancel = True
        End If
    End Sub

    Private Sub fgResult_AfterEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles fgResult.AfterEdit
        ProcessQttChange(e.Row, e.Col)
    End Sub

    Private _changingCheck As Boolean = False

    ''' <summary>
    ''' Checking one stock box unchecks the other. The other box's handler then fires with its box
    ''' unchecked and changes nothing.
    ''' </summary>
    Private Sub chkStockDiffZero_CheckedChanged(sender As Object, e As EventArgs) Handles chkStockDiffZero.CheckedChanged
        _changingCheck = True
        If chkStockDiffZero.Checked Then
            chkStockEqualZero.Checked = False
        End If
        _changingCheck = False
    End Sub

    Private Sub chkStockEqualZero_CheckedChanged(sender As Object, e As EventArgs) Handles chkStockEqualZero.CheckedChanged
        _changingCheck = True
        If chkStockEqualZero.Checked Then
            chkStockDiffZero.Checked = False
        End If
        _changingCheck = False
    End Sub

    ''' <summary>
    ''' F2 adds and Delete removes only when the matching button is shown and enabled, so the keys
    ''' follow the same InitMode and line-type rules as the buttons.
    ''' </summary>
    Private Sub frmStockEntrepot_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F2 AndAlso btAddArticle.Visible AndAlso btAddArticle.Enabled Then
            AddArticle(fgResult.Row)
        ElseIf e.KeyCode = Keys.Delete AndAlso btDeleteArticle.Visible AndAlso btDeleteArticle.Enabled Then
            DeleteArticle(fgResult.Row)
        End If
    End Sub

End Class
