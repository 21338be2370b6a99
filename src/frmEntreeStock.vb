' Drives the stock-entry variant of the shared stock-movement form: the constructor marks
' movements as entries, and the overrides customise how the base class fills and checks the grid.
' PrepareGrid adds a shelf combo as the in-place editor of the "new shelf" column. Shelf
' suggestions per article come from cComputeMvt.GetEtagListEntree with no sector list. The
' auto-fill choice and its options dialog both rely on the entry settings in Defs.cfgEntrepot.
Imports C1.Win.C1FlexGrid
Imports EXPERTISE_ENTREPOT
Imports System.Data.Sql
Imports System.Linq

Public Class frmEntreeStock : Inherits frmBaseESStock
#Region "init"
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        szDialog.AutoSizeMode = C1.Win.C1Sizer.AutoSizeEnum.Grid
        Me.Text = "Entrée de stock dans l'entrepôt"
        typeMvt = MvtType.Entree
    End Sub

#End Region

    Protected Overrides Sub PrepareGrid()
        Dim rg As CellRange

        MyBase.PrepareGrid()
        ' Header row 0, from CodeNouvelle through idEtagNouvelle, gets the same "new shelf"
        ' caption.
        rg = fgResult.GetCellRange(0, colDef.CodeNouvelle, 0, colDef.idEtagNouvelle)
        rg.Data = "Nouvelle étagère"

        'personnalisation du combo des étagères
        cbEtageres.DisplayMember = "code"
        cbEtageres.ValueMember = "id"
        cbEtageres.DataSource = cEntrepotTools.ListeEtageres()
        'in-place affichage du combo des étagères
        fgResult.Cols(colDef.CodeNouvelle).Editor = cbEtageres
    End Sub

#Region "init-Stockage"

    Protected Overrides Function GetListSecteurs() As List(Of Integer)

        ' Entries pass no sector filter; this Nothing reaches GetListEtageres as sectList.
        Return Nothing

    End Function

#End Region
#Region "recherche-re-affectation des étagères par article"

    Protected Overrides Function GetListEtageres(ByVal sectList As List(Of Integer), ByVal idArt As Int64, ByVal qtt As Decimal, ByRef log As String) As List(Of EtagereES)

        Return cComputeMvt.GetEtagListEntree(sectList, idArt, qtt, log)

    End Function

    Protected Overrides Sub DoubleClickGrid(ByVal r As Integer, ByVal c As Integer)

        ' Double-clicking a filled shelf code (Code1 or Code2) resets the row: the Qtt column's
        ' quantity goes back into the column two to the right, and Reste drops to 0.
        If fgResult(r, c) IsNot Nothing AndAlso (c = colDef.Code1 OrElse c = colDef.Code2) Then 'on essaie de ressaisir une quantité
            ClearRowQtt(r)
            RowData_Clear(r)
            fgResult(r, c + 2) = fgResult(r, colDef.Qtt)
            RowData_UpdateQtt(r, c)
            ' The full quantity now sits in one column, so nothing is left to place.
            fgResult(r, colDef.Reste) = 0
            ComputeTotal()
        Else
            MyBase.DoubleClickGrid(r, c)
        End If

    End Sub


#End Region

#Region "verif saisie-totalisation"

    Protected Overrides Function ValidateEdit(ByVal r As Integer, ByVal c As Integer, ByVal cbState As C1.Win.C1FlexGrid.CheckEnum) As Boolean

        If c = colDef.CodeNouvelle Then

            Dim nouvEtag As String = fgResult.Editor.Text

            lblError.Text = ""
            ' This compares the typed code, while the next check compares the combo's selected id.
            If CStr(fgResult(r, colDef.Code1)) = nouvEtag OrElse CStr(fgResult(r, colDef.Code2)) = nouvEtag Then
                lblError.Text = "Ce code est déjà dans l'une des deux colonnes de la grille"
            End If
            ' Only shelves already given a nonzero qttBon count, and this message replaces the
            ' previous one if both match.
            If (CType(fgResult(r, colDef.data), List(Of EtagereES)).Any(Function(f) f.idEtag = CInt(cbEtageres.SelectedValue) And Not f.qttBon = 0)) Then
                lblError.Text = "Ce code est déjà dans la liste des étagères sélectionnées"
            End If

            ' The edit is always accepted; lblError only warns.
            Return True
        Else
            Return MyBase.ValidateEdit(r, c, cbState)
        End If

    End Function

#End Region

#Region "remplissage auto-Etageres"

    Protected Overrides Sub DisplayFillOptions()

        ' Using disposes the modal dialog once it closes, and its result is ignored.
        Using frm As New frmOptEntrees
            frm.ShowDialog()
        End Using

    End Sub

    Protected Overrides Function AutoFillEtageres() As Boolean
        ' The setting is read again on every call, so changes made in the options dialog apply to
        ' the next fill.
        Return Defs.cfgEntrepot.Entree_AutoFill
    End Function

#End Region

End Class
