' Lists top-level warehouse movements of the current depot that were created in a chosen date
' range, and lets the user close or merge the ones ticked in the first column. The base search
' class runs PreProcessSearch and then FillGrid, which fills fgResult using the column layout in
' myColList and the indices in colDef. Closing, merging and a detail dialog that returns Retry all
' rerun the search, so the grid is reloaded after each change.
Imports Syvoza.slCommun
Imports Syvoza.slTools

Public Class frmMouvement
    ''' <summary>
    ''' The column order must match the colDef indices. Column 0 is the editable selection checkbox
    ''' that Fusion and TerminateCheckedMvt read.
    ''' </summary>
    Private myColList As New List(Of cGridColDesc) From {
        New cGridColDesc(" ", cGridColDesc.gridColType.colBoolean, 4),
        New cGridColDesc("N°", cGridColDesc.gridColType.colLong),
        New cGridColDesc("Nom", cGridColDesc.gridColType.colText),
        New cGridColDesc("Type", cGridColDesc.gridColType.colText),
        New cGridColDesc("Date création", cGridColDesc.gridColType.colDateHeure),
         New cGridColDesc("Terminé", cGridColDesc.gridColType.colBoolean),
        New cGridColDesc("Date terminé", cGridColDesc.gridColType.colDateHeure),
        New cGridColDesc("Groupé", cGridColDesc.gridColType.colBoolean)}

    Public Sub New()
        InitializeComponent()
        szDialog.AutoSizeMode = C1.Win.C1Sizer.AutoSizeEnum.None
        elemSel.Visible = False
        ColList = myColList
        fgAllowEdit = True
        fgAllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        hasTotalRow = False
    End Sub

    ''' <summary>
    ''' These are the column indices into fgResult, in the same order as myColList.
    ''' </summary>
    Enum colDef
        sel = 0
        id = 1
        nom = 2
        typeMvt = 3
        datecreation = 4
        termine = 5
        datetermine = 6
        groupe = 7
        lastCol = 8
    End Enum

    ''' <summary>
    ''' The Terminé and Date terminé columns are shown only when closed movements are included in
    ''' the search.
    ''' </summary>
    Protected Overrides Function PreProcessSearch() As Boolean
        fgResult.Cols(colDef.termine).Visible = chkIncludeClosed.Checked
        fgResult.Cols(colDef.datetermine).Visible = chkIncludeClosed.Checked
        Return True
    End Function

    Protected Overrides Function FillGrid() As Integer
        Using dcEnt As New dcEntrepotDataContext(Syvoza.slConnect.defs.gDBConfigMgr.cxString)
            ' Keeps only movements whose parent id is 0. The depot is taken from the first item's
            ' shelf, row, aisle and sector chain. Adding one day to EndDate with a strict
            ' less-than includes the whole end date when it is a midnight date: an end date of the
            ' 10th keeps movements created before the 11th at 00:00.
            Dim req = From m In dcEnt.MouvementEntrepots
                      Where m.DateCreation >= Me.UcDateSel.StartDate And _
                                m.DateCreation < Me.UcDateSel.EndDate.AddDays(1) And _
                                m.IdMouvementParent = 0 And _
                                m.MouvementEntrepotItems.First.EtagereEntrepot.RangeeEntrepot.AlleeEntrepot.SecteurEntrepot.IdDepot = Syvoza.slCommun.defs.gIdDepot
            If chkIncludeClosed.Checked = False Then req = req.Where(Function(f) f.Termine = False)
            For Each elem In req
                Dim newRow = fgResult.Rows.Add
                newRow(colDef.id) = elem.Id
                newRow(colDef.nom) = elem.Nom
                ' The type is stored as a MvtType value. Fusion reads it back from this cell with
                ' Enum.Parse.
                newRow(colDef.typeMvt) = CType(elem.TypeMouvement, MvtType)
                newRow(colDef.termine) = elem.Termine
                newRow(colDef.datecreation) = elem.DateCreation
                newRow(colDef.datetermine) = elem.DateTermine
                newRow(colDef.groupe) = elem.IsGroupement
            Next

        End Using
        ' The count leaves out one row, so only the added movement rows are counted.
        Return fgResult.Rows.Count - 1
    End Function

    Protected Overrides Sub ZoomGrid(gridRow As C1.Win.C1FlexGrid.Row)
        Using frmDet As New frmDetailMouvement
            ' Retry from the detail dialog triggers a fresh search so the grid shows the changes.
            If frmDet.ShowDialog(gridRow(colDef.id)) = DialogResult.Retry Then
                ProcessStartSearch()
            End If
        End Using

    End Sub

    ''' <summary>
    ''' A single closed or grouped selected row stops the merge before anything is changed.
    ''' </summary>
    Protected Sub Fusion()
        Dim listMvt As New Dictionary(Of Integer, MvtType)
        For i = firstDataRow To lastDataRow
            If fgResult(i, colDef.sel) Then
                If fgResult(i, colDef.termine) Then
                    SyvozaMessage.Show("Vous ne pouvez pas sélectionner de mouvement terminé", "Mouvement d'entrepôt")
                    Exit Sub
                End If
                If fgResult(i, colDef.groupe) Then
                    SyvozaMessage.Show("Vous ne pouvez pas sélectionner de mouvement groupé", "Mouvement d'entrepôt")
                    Exit Sub
                End If
                Dim typMvt As MvtType = [Enum].Parse(GetType(MvtType), fgResult(i, colDef.typeMvt))
                ' The dictionary is keyed by movement id, so the merge receives each selected
                ' movement with its type.
                listMvt.Add(fgResult(i, colDef.id), typMvt)
            End If
        Next i
        ' A merge needs at least two movements, no Topage movement, and movements all of one
        ' type.
        If listMvt.Count < 2 OrElse listMvt.Values.Contains(MvtType.Topage) OrElse _
            listMvt.Values.Distinct().Count() > 1 Then
            SyvozaMessage.Show("Vous devez sélectionner au moins deux bons de même type (entrée ou sortie)", "Mouvement d'entrepôt")
            Exit Sub
        End If
        Dim listIds = String.Join(", ", listMvt.Select(Function(f) f.Key))
        ' The default name lists the selected ids, for example "Fusion des mouvements 12, 15". A
        ' result of Nothing skips the merge and the refresh.
        Dim NomGroupe As String = cTools.GetInput("Nom du mouvement", 250, "Fusion des mouvements " & listIds)
        If Not NomGroupe Is Nothing Then
            cEntrepotTools.FusionMouvements(listMvt, NomGroupe)
            ProcessStartSearch()
        End If
    End Sub

    Private Sub TerminateCheckedMvt()
        If dataRows = 0 Then Exit Sub
        For i = firstDataRow To lastDataRow
            ' Rows that are already closed are skipped, so only open selected movements are
            ' terminated.
            If fgResult(i, colDef.sel) AndAlso Not fgResult(i, colDef.termine) Then
                cEntrepotTools.TerminateMouvement(fgResult(i, colDef.id))
            End If
        Next i
        ProcessStartSearch()
    End Sub

    Private Sub btTerminate_Click(sender As Object, e As EventArgs) Handles btTerminate.Click
        TerminateCheckedMvt()
    End Sub

    Private Sub btFusion_Click(sender As Object, e As EventArgs) Handles btFusion.Click
        Fusion()
    End Sub
End Class
