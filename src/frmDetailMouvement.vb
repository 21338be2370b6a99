' Shows one warehouse movement (entry, exit or internal restock) as a grid of lines. It lets the
' user change quantities and shelves and add lines, and each change is written straight to the
' database. ShowDialog loads the movement into mvt and sets the labels, column visibility and edit
' rights. PrepareGrid and FillGrid are overrides that read mvt, so ShowDialog must set it first. A
' quantity edit passes through ValidateEdit, which keeps the previous value in oldValue, and then
' through AfterEdit into ProcessGridChange. When the apply-stock box is visible and checked,
' quantity and shelf changes also adjust shelf stock.
Imports C1.Win.C1FlexGrid
Imports Syvoza.slCommun
Imports Syvoza.slBase
Imports Syvoza.slBaseGrid
Imports Syvoza.slConnect
Imports Syvoza.slBons
Imports Syvoza.slTools
Imports System.Data.Linq

Public Class frmDetailMouvement
    Inherits frmBaseGrid

    ''' <summary>
    ''' Order here must match colDef, whose values index both this list and the grid columns. Each
    ''' hidden id column sits right after its code column, and DoubleClickGrid relies on that when
    ''' it writes the shelf id.
    ''' </summary>
    Private myColList As New List(Of cGridColDesc)(New cGridColDesc() {New cGridColDesc("Stockage", cGridColDesc.gridColType.colText), _
                                                                       New cGridColDesc("idSto", cGridColDesc.gridColType.colHidden, 1), _
                                                                       New cGridColDesc("Etagère", cGridColDesc.gridColType.colText), _
                                                                       New cGridColDesc("idEtag", cGridColDesc.gridColType.colHidden, 1), _
                                                                       New cGridColDesc("Id Art", cGridColDesc.gridColType.colDecimal), _
                                                                       New cGridColDesc("Code EAN", cGridColDesc.gridColType.colText), _
                                                                       New cGridColDesc("Description", cGridColDesc.gridColType.colText), _
                                                                       New cGridColDesc("Quantité", cGridColDesc.gridColType.colDecimal, 2), _
                                                                       New cGridColDesc("N° mvt orig.", cGridColDesc.gridColType.colHidden, 1), _
                                                                       New cGridColDesc("id", cGridColDesc.gridColType.colHidden, 1)})
    ''' <summary>
    ''' Loaded once by ShowDialog and read by every other method, but not reloaded after edits made
    ''' in this form.
    ''' </summary>
    Private mvt As MouvementEntrepot
    ''' <summary>
    ''' Quantity the edited cell held before the edit. ValidateEdit sets it and ProcessGridChange
    ''' uses it to compute the stock difference.
    ''' </summary>
    Private oldValue As Decimal

    Public Enum colDef As Integer
        codeSto = 0
        idStockage
        codeEtag
        idEtagere
        idArt
        EAN
        desc
        qtt
        NumMvtOrig
        id
        ''' <summary>
        ''' lastCol equals 10, the number of entries in myColList.
        ''' </summary>
        lastCol
    End Enum

    ''' <summary>
    ''' A movement with a parent is never editable. Otherwise editing needs the movement to be
    ''' unfinished with the configuration allowing it, or the user must hold the access level
    ''' configured for finished movements.
    ''' </summary>
    Private ReadOnly Property EditMode() As Boolean
        Get
            If mvt.IdMouvementParent <> 0 Then Return False
            Return (Not mvt.Termine AndAlso Defs.cfgEntrepot.CanEditUnfinishedMvt) OrElse gAccessRights.HasLevel(Defs.cfgEntrepot.LevelFinishedMvtEdit)
        End Get
    End Property

    ''' <summary>
    ''' ShowDialog only makes chkApplyStock visible when EditMode holds and the movement is
    ''' finished, so stock is adjusted only for finished movements.
    ''' </summary>
    Private ReadOnly Property ApplyStock() As Boolean
        Get
            Return chkApplyStock.Visible AndAlso chkApplyStock.Checked
        End Get
    End Property

    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        szDialog.AutoSizeMode = C1.Win.C1Sizer.AutoSizeEnum.Grid

        Me.ColList = myColList
        hasTotalRow = True
    End Sub

    Public Overloads Function ShowDialog(ByVal idMvt As Integer) As DialogResult
        Using dc As New dcEntrepotDataContext(Syvoza.slConnect.defs.gDBConfigMgr.cxString)

            ' First throws if no movement has this id, so the caller must pass an existing one.
            mvt = (From f In dc.MouvementEntrepots
                   Where f.Id = idMvt).First

            lblTypeMvt.Text = cEntrepotTools.TypeMouvementText(mvt)
            lblNum.Text = mvt.Id.ToString

            btDetailFusion.Visible = mvt.IsGroupement

            ' Entries and exits hide the storage column and disable sorting. Internal movements
            ' keep the storage column and allow sorting on one column.
            Select Case CType(mvt.TypeMouvement, MvtType)
                Case MvtType.Entree
                    Me.Text = String.Format("Détail du mouvement d'entrée de stock N° {0} dans l'entrepôt", lblNum.Text)
                    ColList(colDef.codeSto).Visible = False
                    fgAllowSorting = AllowSortingEnum.None
                Case MvtType.Sortie
                    Me.Text = String.Format("Détail du mouvement de sortie de stock N° {0} dans l'entrepôt", lblNum.Text)
                    ColList(colDef.codeSto).Visible = False
                    fgAllowSorting = AllowSortingEnum.None
                Case MvtType.Interne
                    Me.Text = String.Format("Détail du mouvement de réassort N° {0} dans l'entrepôt", lblNum.Text)
                    fgAllowSorting = AllowSortingEnum.SingleColumn
            End Select

            lblDesc.Text = mvt.Nom

            lblDateCrea.Text = mvt.DateCreation.ToString("g")

            If mvt.Termine Then
                ' DateTermine is read only when Termine is set, and Value expects it to be filled
                ' for every finished movement.
                lblDateTermine.Text = mvt.DateTermine.Value.ToString("g")

                btTerminate.Visible = False

            Else
                lblDateTermine.Visible = False
                lblTTermine.Visible = False

            End If

        End Using

        ' Runs after the data context is disposed and uses only values of mvt loaded above.
        If EditMode Then
            pnlEdit.Enabled = True
            chkApplyStock.Visible = mvt.Termine
        Else
            pnlEdit.Enabled = False
            chkApplyStock.Visible = False
        End If

        AutoSearch = True

        Return MyBase.ShowDialog()

    End Function

    ''' <summary>
    ''' Remplit la grille avec les lignes du mouvement.
    ''' </summary>
    Protected Overrides Function FillGrid() As Integer
        Dim n As Integer = 0
        Using dc As New dcEntrepotDataContext(Syvoza.slConnect.defs.gDBConfigMgr.cxString)
            ' Lines come in id order, and the code of each storage shelf costs one extra query.
            For Each item In (From i In dc.MouvementEntrepotItems Where i.idMouvement = mvt.Id Order By i.id).ToList
                Dim r As Row = fgResult.Rows.Add()
                ' Null and zero both mean no storage shelf, and the storage cells then stay empty.
                ' CInt of an empty cell gives 0, which ProcessGridChange treats as no storage.
                If item.idStockage.HasValue AndAlso item.idStockage.Value <> 0 Then
                    Dim idSto As Integer = item.idStockage.Value
                    r(colDef.codeSto) = dc.EtagereEntrepots.First(Function(e) e.Id = idSto).Code
                    r(colDef.idStockage) = idSto
                End If
                r(colDef.codeEtag) = item.EtagereEntrepot.Code
                r(colDef.idEtagere) = item.idEtagere
                r(colDef.idArt) = item.idArt
                Dim ean As String = ""
                ' ean is written to the EAN column after the call, so whatever GetArtInfo leaves
                ' in it is what the grid shows.
                r(colDef.desc) = cArtInfo.GetArtInfo(item.idArt, EAN:=ean)
                r(colDef.EAN) = ean
                r(colDef.qtt) = item.qtt
                If item.idMouvementOrig.HasValue Then r(colDef.NumMvtOrig) = item.idMouvementOrig.Value
                r(colDef.id) = item.id
                n += 1
            Next
        End Using
        ' Counts only the movement lines added in this loop.
        Return n
    End Function

    Protected Overrides Sub PrepareGrid()
        ' Quantity is the only column made editable, and only when EditMode holds.
        If EditMode Then
            fgAllowEdit = True
            ColList(colDef.qtt).AllowEdit = True
        End If

        MyBase.PrepareGrid()

        'Afficher la colonne contenant le mvt d'origine uniquement s'il n'y a pas de fusion
        If mvt.IsGroupement AndAlso Not Defs.cfgEntrepot.FusionLignesRangement Then
            ' Set on the grid column itself after MyBase.PrepareGrid, because the ColList entry
            ' declares this column hidden.
            fgResult.Cols(colDef.NumMvtOrig).Visible = True
        End If

    End Sub

    ''' <summary>
    ''' Text that is not numeric and negative values are refused, so zero is accepted.
    ''' </summary>
    Protected Overrides Function ValidateEdit(ByVal r As Integer, ByVal c As Integer, ByVal cbState As CheckEnum) As Boolean
        'Nouvelle quantité
        Dim n As Decimal

        ' Checked before CDec, so text that cannot be parsed is rejected instead of throwing.
        If Not IsNumeric(fgResult.Editor.Text) Then
            SyvozaMessage.Show("Vous devez entrer une quantité", "Mouvement")
            Return False
        End If
        n = CDec(fgResult.Editor.Text)

        If n < 0 Then
            SyvozaMessage.Show("Vous devez entrer une quantité", "Mouvement")
            Return False

        Else
            ' The cell still holds the committed value at this point. Example: changing 5 to 8
            ' stores 5 here.
            oldValue = CDec(fgResult(r, c))
            Return True

        End If

    End Function

    ''' <summary>
    ''' Stores the edited quantity and, when ApplyStock is set, moves the difference into shelf
    ''' stock. oldValue comes from ValidateEdit, which runs before the new value is committed.
    ''' Example: an exit, old 5, new 8 gives stockPart -1, so the shelf loses 3 and the storage
    ''' shelf, if any, gains 3.
    ''' </summary>
    Private Sub ProcessGridChange(ByVal r As Integer, ByVal c As Integer)
        ' Read after the commit, so this is the new value, while oldValue still holds the previous
        ' one.
        Dim newQtt As Decimal = CDec(fgResult(r, c))
        'Fixer la nouvelle valeur pour le mouvement de stock
        ' et ajuster le stock de l'étagère selon le type du mouvement.

        With mvt
            Using dc As New dcEntrepotDataContext(Syvoza.slConnect.defs.gDBConfigMgr.cxString)
                ' This item change and the stock adjustments below are saved together by the
                ' single SubmitChanges.
                dc.MouvementEntrepotItems.First(Function(m) m.id = CInt(fgResult(r, colDef.id))).qtt = newQtt

                If ApplyStock Then
                    Dim idArt As Long = CLng(fgResult(r, colDef.idArt))
                    Dim idEtag As Integer = CInt(fgResult(r, colDef.idEtagere))
                    Dim idSto As Integer = CInt(fgResult(r, colDef.idStockage))
                    ' For an exit, a higher quantity takes more from the shelf. For entries and
                    ' internal movements, a higher quantity adds to it.
                    Dim stockPart As Integer = CInt(IIf(.TypeMouvement = MvtType.Sortie, -1, 1))

                    ' La ligne de stock est créée si l'article n'est pas encore sur l'étagère.
                    cEntrepotTools.AjouteStock(dc, idEtag, idArt, stockPart * (newQtt - oldValue))

                    ' The storage shelf gets the opposite amount. Example: an internal restock
                    ' going from 4 to 7 puts 3 more on the shelf and takes 3 from storage.
                    If idSto <> 0 Then cEntrepotTools.AjouteStock(dc, idSto, idArt, -stockPart * (newQtt - oldValue))
                End If

                dc.SubmitChanges()
            End Using

        End With

        ' Runs after the save so the total row matches the stored quantities.
        ComputeTotal()

    End Sub

    Protected Overrides Sub DoubleClickGrid(ByVal r As Integer, ByVal c As Integer)
        'Empêcher de modif la ligne de somme
        If fgResult(r, c) Is Nothing Then Return

        Dim idEtag As Integer
        Dim code As String

        ' Only the two shelf code columns react. The new id goes into column c + 1, so codeSto 0
        ' fills idStockage 1 and codeEtag 2 fills idEtagere 3.
        If c = colDef.codeEtag OrElse c = colDef.codeSto Then
            Using e As New frmEnterEtagere
                If e.ShowDialog = Windows.Forms.DialogResult.Cancel Then Return

                idEtag = e.Id
                code = e.Code

            End Using

            ' These values are read before the writes below replace the shelf id, so they still
            ' hold the original shelves.
            Dim idEtagOrig As Integer = CInt(fgResult(r, colDef.idEtagere))
            Dim idStockage As Integer = CInt(fgResult(r, colDef.idStockage))
            Dim idArt As Long = CLng(fgResult(r, colDef.idArt))
            Dim qtt As Decimal = CDec(fgResult(r, colDef.qtt))

            'Changement d'étagère
            fgResult(r, c) = code
            fgResult(r, c + 1) = idEtag

            Using dc As New dcEntrepotDataContext(Syvoza.slConnect.defs.gDBConfigMgr.cxString)
                'Maj du N°Etagère dans le mvt de stock concerné
                Dim item As MouvementEntrepotItem = dc.MouvementEntrepotItems.First(Function(f) f.id = CInt(fgResult(r, colDef.id)))
                If c = colDef.codeSto Then item.idStockage = idEtag Else item.idEtagere = idEtag

                If ApplyStock Then
                    ' Example: an entry of 5 moved to another shelf takes 5 back from the old
                    ' shelf and adds 5 to the new one.
                    Dim stockPart As Integer = CInt(IIf(mvt.TypeMouvement = MvtType.Sortie, -1, 1))
                    Dim s As RangementEntrepot

                    ' Storage gives stock away in an internal movement, so the sign flips.
                    ' Example: with 5 moved, the old storage gets 5 back and the new storage goes
                    ' down by 5.
                    If c = colDef.codeSto Then stockPart = -stockPart

                    If c = colDef.codeEtag Then
                        ' First throws if the original shelf has no stock row for this article.
                        s = dc.RangementEntrepots.First(Function(f) f.idEtag = idEtagOrig And f.idArt = idArt)

                        'L'étagère d'origine rend ce que le mouvement lui a donné (entrée) ou reprend ce qu'il lui a pris (sortie)
                        s.qtt -= stockPart * qtt

                    Else
                        s = dc.RangementEntrepots.First(Function(f) f.idEtag = idStockage And f.idArt = idArt)

                        'L'étagère de stockage d'origine reprend ce que le mouvement lui a pris
                        s.qtt -= stockPart * qtt

                    End If

                    ' When the new shelf has no row for the article, one is inserted with the
                    ' moved amount. lastChange is only set on that insert.
                    Dim r1 As RangementEntrepot = dc.RangementEntrepots.FirstOrDefault(Function(f) f.idEtag = idEtag And f.idArt = idArt)

                    If r1 Is Nothing Then
                        dc.RangementEntrepots.InsertOnSubmit( _
                            New RangementEntrepot With { _
                                .idEtag = idEtag, _
                                .idArt = idArt, _
                                .qtt = stockPart * qtt, _
                                .lastChange = Now})

                    Else
                        r1.qtt += stockPart * qtt

                    End If
                End If

                ' The line's new shelf is saved even when ApplyStock is off.
                dc.SubmitChanges()

            End Using

        End If

    End Sub

    Private Sub AddEtagere()
        Dim idEtag As Integer
        Dim idEtagDest As Integer
        Dim idArt As Long

        'IdArt
        idArt = CLng(fgResult(fgResult.Row, colDef.idArt))

        ' For an internal movement the first shelf entered is stored as idStockage and the second
        ' as idEtagere.
        ' Cancelling either dialog adds nothing.
        If mvt.TypeMouvement = MvtType.Interne Then
            'idEtagere de destination si mouvement de réassort
            Using e As New frmEnterEtagere
                e.Desc = "Etagère d'origine"

                If e.ShowDialog = Windows.Forms.DialogResult.Cancel Then Return

                idEtagDest = e.Id

                e.Desc = "Etagère de destination"

                If e.ShowDialog = Windows.Forms.DialogResult.Cancel Then Return

                idEtag = e.Id

            End Using
        Else
            Using e As New frmEnterEtagere

                If e.ShowDialog = Windows.Forms.DialogResult.Cancel Then Return

                idEtag = e.Id

            End Using

        End If

        Using dc As New dcEntrepotDataContext(Syvoza.slConnect.defs.gDBConfigMgr.cxString)
            ' Quantity starts at 0, so adding a line changes no stock until its quantity is
            ' edited.
            Dim item As New MouvementEntrepotItem With { _
                    .idArt = idArt, _
                    .idEtagere = idEtag, _
                    .qtt = 0, _
                    .idMouvement = Me.mvt.Id}

            ' Stays unset for other types, since idEtagDest is only filled for an internal movement.
            If idEtagDest <> 0 Then item.idStockage = idEtagDest

            dc.MouvementEntrepotItems.InsertOnSubmit(item)

            dc.SubmitChanges()

        End Using

        ' Called only after SubmitChanges, so the new line already exists in the database when the
        ' search runs.
        ProcessStartSearch()

    End Sub

    Protected Overrides Sub PrepareHeaders()
        ' The first row holds the movement name, and the second holds the creation date and, for
        ' finished movements, the end date.
        Dim table As C1.C1Preview.RenderTable = cp.PrepareHeaderTable()

        table.Cells(0, 0).Text = lblDesc.Text
        table.Cells(1, 0).Text = "Créé le " & lblDateCrea.Text

        ' Le mouvement, pas lblTTermine : une impression silencieuse ne montre pas la fiche.
        If mvt.Termine Then
            table.Cells(1, 0).Text &= "     - Terminé le " & lblDateTermine.Text
        End If

        cp.AddElement(table)
        cp.NewLine()

        If mvt.IsGroupement Then
            ' Two columns split 20% and 80% of the page width, with a bold header row for number
            ' and description.
            Dim fusion As C1.C1Preview.RenderTable = cp.PrepareTableCols("Liste des mouvements associés", 2)
            fusion.Cols(0).Width = New C1.C1Preview.Unit("20%parent")
            fusion.Cols(1).Width = New C1.C1Preview.Unit("80%parent")

            cp.AddTableColText(fusion, CGridPrinter.PrintStyleEnum.boldText, New String() {"N° mouvement", "Description"})

            ' Each merged movement gives one row with its number and name.
            For Each m In cEntrepotTools.GetMouvementsFusionnes(mvt.Id)
                cp.AddTableColText(fusion, New String() {m.Id.ToString, m.Nom})
            Next

            cp.AddElement(fusion)
            cp.NewLine()
        End If

    End Sub

    Private Sub fgResult_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles fgResult.AfterEdit
        ' Runs after the grid commits the edited value, which is what lets ProcessGridChange read
        ' the new quantity from the cell.
        ProcessGridChange(e.Row, e.Col)
    End Sub

    Private Sub btDetailFusion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDetailFusion.Click
        Using frm As New frmDetailGroupe
            ' The button is only visible for grouped movements, as set in ShowDialog.
            frm.ShowDialog(mvt.Id)
        End Using
    End Sub

    Private Sub btAddEtagere_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAddEtagere.Click
        AddEtagere()
    End Sub

    Private Sub btTerminate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btTerminate.Click
        ' mvt is not reloaded after this call, so the form closes, and the caller gets Retry as
        ' the result rather than OK or Cancel.
        cEntrepotTools.TerminateMouvement(Me.mvt.Id)

        Me.DialogResult = Windows.Forms.DialogResult.Retry
        Me.Close()

    End Sub

End Class
