' Shows the warehouse layout of one sector as a three-level grid of aisles, rows and shelves, and
' lets the user add, rename or delete each level and manage sectors. The sector combo box drives
' the grid: its selection sets _currentSecteur, which FillGrid uses to load that sector's aisles,
' rows and shelves in parent-then-children order. A line's kind is never stored. GetLineType
' infers it from which id columns are filled, and the edit, delete, context-menu and picking-click
' handlers all branch on it. Aisle, row and shelf additions, renames and deletions go through
' cEntrepotTools or FrmAddElement and rerun ProcessStartSearch on success, with PreProcessSearch
' and PostProcessSearch keeping the selected line across the reload.
Imports Syvoza.slBaseGrid
Imports Syvoza.slTools
Imports Syvoza.slCommun
Imports Syvoza.slConnect
Imports C1.Win.C1FlexGrid

Public Class frmAgencement

    'Colonnes du grid
    Public Enum ColDef
        ''' <summary>
        ''' Values are grid column indexes and must follow the order of myColList; LastCol (11)
        ''' equals its entry count and bounds the loop in StyleLigne.
        ''' </summary>
        Allee = 0
        Rangee = 1
        Hauteur = 2
        Code = 3
        EAN = 4
        Picking = 5
        Face = 6
        IdEtagere = 7
        IdAllee = 8
        IdRangee = 9
        Tmp = 10
        LastCol = 11
    End Enum

    ''' <summary>
    ''' One entry per ColDef value, in the same order; removing or reordering an entry shifts every
    ''' ColDef lookup, including the id and Tmp columns the code reads back.
    ''' </summary>
    Private ReadOnly myColList As New List(Of cGridColDesc) From {
               New cGridColDesc("Allée", cGridColDesc.gridColType.colText),
               New cGridColDesc("Rangée", cGridColDesc.gridColType.colText),
               New cGridColDesc("Hauteur", cGridColDesc.gridColType.colText),
               New cGridColDesc("Code", cGridColDesc.gridColType.colText),
               New cGridColDesc("EAN", cGridColDesc.gridColType.colText),
               New cGridColDesc("Picking", cGridColDesc.gridColType.colBoolean, 4),
               New cGridColDesc("Face", cGridColDesc.gridColType.colText, 1),
               New cGridColDesc("idEt", cGridColDesc.gridColType.colInt, 1),
               New cGridColDesc("idAll", cGridColDesc.gridColType.colInt, 1),
               New cGridColDesc("idRang", cGridColDesc.gridColType.colInt, 1),
               New cGridColDesc("temp", cGridColDesc.gridColType.colText, 1)}

    ''' <summary>
    ''' Sorting is off because row order alone places each row under its aisle and each shelf under
    ''' its row. With no total row, every line below the header is an aisle, row or shelf.
    ''' </summary>
    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()
        ' Redéfinir la gestion du redimensionnement automatique
        szDialog.AutoSizeMode = C1.Win.C1Sizer.AutoSizeEnum.Grid

        ColList = myColList
        fgAllowEdit = True
        fgAllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        hasTotalRow = False
        ' The tree is drawn in the Rangée column.
        fgResult.Tree.Style = TreeStyleFlags.Simple
        fgResult.Tree.Column = ColDef.Rangee

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().

    End Sub

    ''' <summary>
    ''' Sectors are loaded while the form is still hidden, so selection changes raised by the
    ''' rebinding only set _currentSecteur and start no search.
    ''' </summary>
    Public Overloads Function ShowDialog() As DialogResult
        RefreshSecteur()
        MyBase.AutoSearch = True
        Return MyBase.ShowDialog()
    End Function

    ''' <summary>
    ''' The previous position is restored by index, not by id, so after an add or delete the same
    ''' index may point to another sector. If the index no longer exists, the exception is ignored
    ''' and the binding's own selection stays.
    ''' </summary>
    Private Sub RefreshSecteur()
        Dim idx As Integer = cbSecteurs.SelectedIndex
        ' Display and value members are set before DataSource so the new binding uses nom and id
        ' from the start.
        cbSecteurs.DisplayMember = "nom"
        cbSecteurs.ValueMember = "id"
        cbSecteurs.DataSource = cEntrepotTools.ListeSecteurs()
        If idx <> -1 Then
            Try
                cbSecteurs.SelectedIndex = idx
            Catch ex As Exception

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Set in PrepareGrid and applied by FillGrid to every cell of aisle and row lines.
    ''' </summary>
    Dim styleAllee As C1.Win.C1FlexGrid.CellStyle
    Dim styleRangee As C1.Win.C1FlexGrid.CellStyle
    Protected Overrides Sub PrepareGrid()
        MyBase.PrepareGrid()
        styleAllee = fgResult.Styles.Add("Allee")
        styleAllee.BackColor = Color.DimGray
        styleAllee.ForeColor = Color.White
        styleAllee.Font = New Font(fgResult.Font.FontFamily, 9, FontStyle.Bold)

        styleRangee = fgResult.Styles.Add("Rangee")
        styleRangee.BackColor = Color.DarkGray
        styleRangee.ForeColor = Color.White
        styleRangee.Font = New Font(fgResult.Font.FontFamily, 8.5, FontStyle.Bold)

        fgResult.AllowMerging = AllowMergingEnum.Free
    End Sub

    ''' <summary>
    ''' Remplit la grille avec les allées du secteur courant, leurs rangées et leurs étagères.
    ''' </summary>
    Protected Overrides Function FillGrid() As Integer
        ' Counts every line added at all three levels; for 2 aisles with 3 rows each and 4 shelves
        ' per row it returns 2 + 6 + 24 = 32.
        Dim nbLignes As Integer = 0
        Using dc As New dcEntrepotDataContext(gDBConfigMgr.cxString)
            ' All three levels are loaded at once, each ordered by code, then matched in memory by
            ' parent id. Lines therefore come out as an aisle, then its rows, and under each row
            ' its shelves.
            Dim allees As List(Of AlleeEntrepot) = (From a In dc.AlleeEntrepots Where a.IdSecteur = _currentSecteur Order By a.Code).ToList
            Dim rangees As List(Of RangeeEntrepot) = (From r In dc.RangeeEntrepots Where r.AlleeEntrepot.IdSecteur = _currentSecteur Order By r.Code).ToList
            Dim etageres As List(Of EtagereEntrepot) = (From e In dc.EtagereEntrepots Where e.RangeeEntrepot.AlleeEntrepot.IdSecteur = _currentSecteur Order By e.Code).ToList

            For Each a In allees
                ' Ligne allée : pas d'id rangée
                Dim rowA As Row = fgResult.Rows.Add()
                rowA(ColDef.Allee) = a.Code
                ' Tmp keeps the code for EditLine to offer as the current value; the unset
                ' IdRangee is what GetLineType reads as an aisle line.
                rowA(ColDef.Tmp) = a.Code
                rowA(ColDef.IdAllee) = a.Id
                StyleLigne(rowA.Index, styleAllee)
                nbLignes += 1
                For Each r In rangees.Where(Function(x) x.IdAllee = a.Id)
                    ' Ligne rangée : pas d'id étagère
                    Dim rowR As Row = fgResult.Rows.Add()
                    rowR(ColDef.Rangee) = r.Code
                    rowR(ColDef.Tmp) = r.Code
                    rowR(ColDef.IdAllee) = a.Id
                    rowR(ColDef.IdRangee) = r.Id
                    StyleLigne(rowR.Index, styleRangee)
                    nbLignes += 1
                    For Each e In etageres.Where(Function(x) x.IdRangee = r.Id)
                        Dim rowE As Row = fgResult.Rows.Add()
                        ' Shelves show a height code built from the aisle, row and shelf codes,
                        ' and this Hauteur value, not the shelf code, is what EditEtagere offers
                        ' and compares.
                        rowE(ColDef.Hauteur) = cEntrepotTools.CodeHauteur(a.Code, r.Code, e.Code)
                        rowE(ColDef.Code) = e.Code
                        rowE(ColDef.EAN) = e.EAN
                        rowE(ColDef.Picking) = e.Picking
                        rowE(ColDef.IdEtagere) = e.Id
                        ' Shelf lines also carry their aisle and row ids, so the add-row menu item
                        ' can read a parent id from any line.
                        rowE(ColDef.IdAllee) = a.Id
                        rowE(ColDef.IdRangee) = r.Id
                        nbLignes += 1
                    Next
                Next
            Next
        End Using
        Return nbLignes
    End Function

    ''' <summary>
    ''' The style covers every column, hidden id columns included, because the loop runs over all
    ''' ColDef indexes below LastCol.
    ''' </summary>
    Private Sub StyleLigne(ByVal r As Integer, ByVal style As C1.Win.C1FlexGrid.CellStyle)
        For c As Integer = 0 To ColDef.LastCol - 1
            fgResult.SetCellStyle(r, c, style)
        Next
    End Sub

    ''' <summary>
    ''' Holds the selected line across a reload; PreProcessSearch stores it and PostProcessSearch
    ''' puts it back.
    ''' </summary>
    Dim _currentRow As Integer = 0
    Protected Overrides Function PreProcessSearch() As Boolean
        ' Sauvegarder la ligne de grid courante
        _currentRow = fgResult.Row
        Return True
    End Function
    Protected Overrides Function PostProcessSearch() As Boolean
        ' Restaurer la ligne de grid courante
        If _currentRow > 0 Then
            Try
                ' After a deletion the saved index can equal the new row count, one past the last
                ' line, so the last line is chosen. For example, with row 9 selected in 10 rows,
                ' deleting that shelf leaves 9 rows and selects row 8. Other out-of-range cases
                ' fall into the ignored exception.
                If _currentRow = fgResult.Rows.Count Then
                    fgResult.Row = _currentRow - 1
                Else
                    fgResult.Row = _currentRow
                End If
            Catch ex As Exception

            End Try
        End If
        Return True
    End Function

    ''' <summary>
    ''' The base form's zoom hook on a grid line opens the same edit as the context menu's Edit
    ''' item.
    ''' </summary>
    Protected Overrides Sub ZoomGrid(gridRow As C1.Win.C1FlexGrid.Row)
        EditLine(gridRow.Index)
    End Sub

    ''' <summary>
    ''' Each kind passes its id and the value the user sees as the current code: Tmp for aisles and
    ''' rows, the computed height for shelves. Unknown lines do nothing.
    ''' </summary>
    Private Sub EditLine(ByVal r As Integer)
        Select Case GetLineType(r)
            Case ElemType.Allee
                EditAllee(fgResult.Item(r, ColDef.IdAllee), fgResult.Item(r, ColDef.Tmp))
            Case ElemType.Rangee
                EditRangee(fgResult.Item(r, ColDef.IdRangee), fgResult.Item(r, ColDef.Tmp))
            Case ElemType.Etagere
                EditEtagere(fgResult.Item(r, ColDef.IdEtagere), fgResult.Item(r, ColDef.Hauteur))
        End Select
    End Sub

    ''' <summary>
    ''' Row 0 is the header, and negative values come from mouse positions outside the grid. Aisle
    ''' lines have neither IdRangee nor IdEtagere, and row lines have only IdRangee, so IdRangee
    ''' must be tested first. This relies on unset id cells giving 0 with CInt.
    ''' </summary>
    Private Function GetLineType(ByVal r As Integer) As ElemType
        If r <= 0 Then
            Return ElemType.Unknown
        ElseIf CInt(fgResult.Item(r, ColDef.IdRangee)) = 0 Then
            Return ElemType.Allee
        ElseIf CInt(fgResult.Item(r, ColDef.IdEtagere)) = 0 Then
            Return ElemType.Rangee
        Else
            Return ElemType.Etagere
        End If
    End Function

    '---------------------------------
    ' TRAITEMENT ENTITES: SECTEURS
    '---------------------------------
    Private _currentSecteur As Integer
    Private Sub AddSecteur()
        Using frm As New frmSecteur()
            If frm.ShowDialog() = DialogResult.OK Then RefreshSecteur()
        End Using
    End Sub
    Private Sub EditSecteur()
        Using frm As New frmSecteur()
            ' Cancel leaves the list as is; any other result reloads it after the dialog is
            ' disposed.
            If frm.ShowDialog(_currentSecteur) = DialogResult.Cancel Then Return
        End Using
        RefreshSecteur()
    End Sub
    Private Sub DeleteSecteur()
        ' Sector id 1 is refused, the message calling it the default sector; any other id is
        ' deleted and the list reloaded, with RefreshSecteur reselecting by index.
        If _currentSecteur = 1 Then
            SyvozaMessage.Show("Impossible d'effacer le secteur par défaut", "Agencement")
            Return
        End If

        cEntrepotTools.DeleteSecteur(_currentSecteur)
        RefreshSecteur()
    End Sub


    '---------------------------------
    ' TRAITEMENT ENTITES: ALLEE
    '---------------------------------
    Private Sub AddAllee()
        Using frm As New FrmAddElement()
            ' For an aisle the parent id passed is the sector; the row and shelf variants pass the
            ' aisle and row ids.
            If frm.ShowDialog(ElemType.Allee, _currentSecteur) = DialogResult.OK Then ProcessStartSearch()
        End Using
    End Sub
    Private Sub EditAllee(ByVal idAllee As Integer, ByVal code As String)
        ' A Nothing result or an unchanged code leaves the database untouched. A False rename
        ' result, which the message ties to a duplicate code, keeps the grid as is.
        Dim c As String = cTools.GetInput("Nouveau code allée", 5, code)
        If c IsNot Nothing AndAlso c <> code Then
            If cEntrepotTools.RenameAllee(idAllee, c) Then
                ProcessStartSearch()
            Else
                SyvozaMessage.Show("Erreur lors du renommage. Vérifiez que le code n'existe pas déjà", "Agencement")
            End If
        End If
    End Sub
    Private Sub DeleteAllee(ByVal idAllee As Integer)
        ' DeleteAllee returns False when the aisle cannot be removed; the grid is reloaded only on
        ' success.
        If cEntrepotTools.DeleteAllee(idAllee) Then
            ProcessStartSearch()
        Else
            SyvozaMessage.Show("Cette allée contient du stock ou est utilisée dans un mouvement de stock", "Agencement")
            Return
        End If
    End Sub

    '---------------------------------
    ' TRAITEMENT ENTITES: RANGEE
    '---------------------------------
    Private Sub AddRangee(ByVal idAllee As Integer)
        Using frm As New FrmAddElement()
            If frm.ShowDialog(ElemType.Rangee, idAllee) = DialogResult.OK Then ProcessStartSearch()
        End Using
    End Sub
    Private Sub EditRangee(ByVal idRangee As Integer, ByVal code As String)
        ' Same flow as EditAllee, with the row's Tmp code as the starting value.
        Dim c As String = cTools.GetInput("Nouveau code rangée", 5, code)
        If c IsNot Nothing AndAlso c <> code Then
            If cEntrepotTools.RenameRangee(idRangee, c) Then
                ProcessStartSearch()
            Else
                SyvozaMessage.Show("Erreur lors du renommage. Vérifiez que le code n'existe pas déjà", "Agencement")
            End If
        End If
    End Sub
    Private Sub DeleteRangee(ByVal idRangee As Integer)
        If cEntrepotTools.DeleteRangee(idRangee) Then
            ProcessStartSearch()
        Else
            SyvozaMessage.Show("Cette rangée contient du stock ou est utilisée dans un mouvement de stock", "Agencement")
            Return
        End If
    End Sub

    '---------------------------------
    ' TRAITEMENT ENTITES: ETAGERE
    '---------------------------------
    Private Sub AddEtagere(ByVal idRangee As Integer)
        Using frm As New FrmAddElement()
            If frm.ShowDialog(ElemType.Etagere, idRangee) = DialogResult.OK Then ProcessStartSearch()
        End Using
    End Sub
    Private Sub EditEtagere(ByVal idEtagere As Integer, ByVal codeHauteur As String)
        ' The compared value is the computed height code, so the new input is what RenameEtagere
        ' receives.
        Dim c As String = cTools.GetInput("Nouveau code hauteur", 5, codeHauteur)
        If c IsNot Nothing AndAlso c <> codeHauteur Then
            If cEntrepotTools.RenameEtagere(idEtagere, c) Then
                ProcessStartSearch()
            Else
                SyvozaMessage.Show("Erreur lors du renommage. Vérifiez que le code n'existe pas déjà", "Agencement")
            End If
        End If
    End Sub
    Private Sub DeleteEtagere(ByVal idEtagere As Integer)
        If cEntrepotTools.DeleteEtagere(idEtagere) Then
            ProcessStartSearch()
        Else
            SyvozaMessage.Show("Cette étagère contient du stock ou est utilisée dans un mouvement de stock", "Agencement")
            Return
        End If
    End Sub

    '---------------------------------
    '---------------------------------


    Private Sub fgResult_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles fgResult.Click
        ' Only clicks in the Picking column of a shelf line toggle anything; clicks on aisle, row
        ' or header lines are ignored.
        Dim c As Integer = fgResult.MouseCol
        If c <> ColDef.Picking Then Return
        Dim r As Integer = fgResult.MouseRow
        If GetLineType(r) <> ElemType.Etagere Then Return
        ' The cell is flipped in place and no search is rerun; ChangePicking gets only the shelf
        ' id, not the new value.
        fgResult(r, c) = Not CBool(fgResult(r, c))
        cEntrepotTools.ChangePicking(fgResult.Item(r, ColDef.IdEtagere))
    End Sub

    Private Sub cbSecteurs_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cbSecteurs.SelectedIndexChanged
        ' SelectedValue is the sector id because ValueMember is id. While the form is hidden, as
        ' during the first RefreshSecteur, only the fields change.
        _currentSecteur = cbSecteurs.SelectedValue
        _currentRow = 0
        ' Zumper le nouveau secteur
        If Me.Visible Then ProcessStartSearch()
    End Sub

    Private Sub btChangeSecteur_Click(sender As System.Object, e As System.EventArgs) Handles btChangeSecteur.Click
        EditSecteur()
    End Sub

    Private Sub btAddSecteur_Click(sender As System.Object, e As System.EventArgs) Handles btAddSecteur.Click
        AddSecteur()
    End Sub

    Private Sub btDeleteSecteur_Click(sender As System.Object, e As System.EventArgs) Handles btDeleteSecteur.Click
        DeleteSecteur()
    End Sub

    ''' <summary>
    ''' Runs when the menu shows or hides. On showing, the line under the mouse is stored in
    ''' _rowMenu so that the item handlers act on that line rather than on the selected one.
    ''' </summary>
    Private Sub HandleContextMenu(sender As Object, e As System.EventArgs) Handles ctxMenu.VisibleChanged
        If ctxMenu.Visible = False Then Exit Sub
        _rowMenu = fgResult.MouseRow
        Dim c As Integer = fgResult.MouseCol

        ' Outside any line or column no parent id can be read, so adding an aisle is the only item
        ' left enabled.
        If _rowMenu <= 0 OrElse c = -1 Then
            For Each it As ToolStripItem In ctxMenu.Items
                it.Enabled = False
            Next
            mnu_AlleeAdd.Enabled = True
        Else
            For Each it As ToolStripItem In ctxMenu.Items
                it.Enabled = True
            Next
            ' Row lines keep every item enabled. Shelf lines lose only "add shelf", and so do aisle
            ' lines, which have no row to put it in.
            Select Case GetLineType(_rowMenu)
                Case ElemType.Allee
                    mnuEtagereAdd.Enabled = False
                Case ElemType.Rangee
                Case ElemType.Etagere
                    mnuEtagereAdd.Enabled = False
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Set each time the context menu opens; the add, edit and delete handlers read their ids from
    ''' this line.
    ''' </summary>
    Private _rowMenu As Integer
    Private Sub mnu_AlleeAdd_Click(sender As Object, e As System.EventArgs) Handles mnu_AlleeAdd.Click
        AddAllee()
    End Sub

    Private Sub mnu_RangeeAdd_Click(sender As Object, e As System.EventArgs) Handles mnu_RangeeAdd.Click
        ' Every line kind carries IdAllee, so a row can be added from an aisle, row or shelf line.
        Dim idAllee As Integer = fgResult.Item(_rowMenu, ColDef.IdAllee)
        AddRangee(idAllee)
    End Sub

    Private Sub mnuEtagereAdd_Click(sender As Object, e As System.EventArgs) Handles mnuEtagereAdd.Click
        ' HandleContextMenu enables this item only on row lines, where IdRangee is the row itself.
        Dim idRangee As Integer = fgResult.Item(_rowMenu, ColDef.IdRangee)
        AddEtagere(idRangee)
    End Sub


    Private Sub mnuEdit_Click(sender As Object, e As System.EventArgs) Handles mnuEdit.Click
        EditLine(_rowMenu)
    End Sub

    Private Sub mnuDelete_Click(sender As Object, e As System.EventArgs) Handles mnuDelete.Click
        ' Picks the id column that matches the line kind; header lines give Unknown and nothing is
        ' deleted.
        Select Case GetLineType(_rowMenu)
            Case ElemType.Allee
                Dim idAllee As Integer = fgResult.Item(_rowMenu, ColDef.IdAllee)
                DeleteAllee(idAllee)
            Case ElemType.Rangee
                Dim idRangee As Integer = fgResult.Item(_rowMenu, ColDef.IdRangee)
                DeleteRangee(idRangee)
            Case ElemType.Etagere
                Dim idEtag As Integer = fgResult.Item(_rowMenu, ColDef.IdEtagere)
                DeleteEtagere(idEtag)
        End Select

    End Sub

End Class
