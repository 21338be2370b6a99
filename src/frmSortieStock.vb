''' <summary>
''' Classe principale de sortie de stock dans l'entrepôt
''' </summary>
''' <remarks></remarks>
Public Class frmSortieStock
    ''' <summary>
    ''' Constructeur par défaut de la classe frmSortieStock
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        szDialog.AutoSizeMode = C1.Win.C1Sizer.AutoSizeEnum.Grid

        Text = "Sortie de stock dans l'entrepôt"
        typeMvt = MvtType.Sortie
        cbEtageres.Visible = False
    End Sub

    ''' <summary>
    ''' Préparation de la grille d'affichage des mouvements
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub PrepareGrid()
        ' The base call must come first, since it builds the columns hidden here.
        MyBase.PrepareGrid()
        ' Masquer la colonne du code de la nouvelle étagère
        fgResult.Cols(colDef.CodeNouvelle).Visible = False
        ' Masquer la colonne de quantité de la nouvelle étagère
        fgResult.Cols(colDef.QttNouvelle).Visible = False
    End Sub

    ''' <summary>
    ''' Retourne la liste de secteurs ou entreposer ou sortir des articles
    ''' </summary>
    ''' <returns>La liste de secteurs</returns>
    ''' <remarks></remarks>
    Protected Overrides Function GetListSecteurs() As List(Of Integer)
        Return cComputeMvt.GetSecteurListSortie(ArtList, log)
    End Function

    ''' <summary>
    ''' Retourne la liste des étagères où sortir un article
    ''' </summary>
    ''' <param name="sectList">Liste des secteurs</param>
    ''' <param name="idArt">Identifiant de l'article</param>
    ''' <param name="qtt">Quantité à sortir</param>
    ''' <returns>La liste d'emplacements contenant ces articles</returns>
    ''' <remarks></remarks>
    Protected Overrides Function GetListEtageres(ByVal sectList As List(Of Integer), ByVal idArt As Long, ByVal qtt As Decimal, ByRef log As String) As List(Of EtagereES)
        Return cComputeMvt.GetEtagListSortie(sectList, idArt, qtt, log)
    End Function

    ''' <summary>
    ''' Double-Clic sur la grille de mouvements
    ''' </summary>
    ''' <param name="r">Numéro de ligne</param>
    ''' <param name="c">Numéro de colonne</param>
    ''' <remarks></remarks>
    Protected Overrides Sub DoubleClickGrid(ByVal r As Integer, ByVal c As Integer)
        ' Only a filled cell in Code1 or Code2 is handled here; any other double-click goes to the
        ' base handling.
        If fgResult(r, c) Is Nothing OrElse Not (c = colDef.Code1 OrElse c = colDef.Code2) Then
            MyBase.DoubleClickGrid(r, c)
            Return
        End If

        Dim row As C1.Win.C1FlexGrid.Row = fgResult.Rows(r)
        ' Si une quantité est déjà saisie, on annule donc on réinitialise
        If CDec(row(c + 2)) <> 0 Then
            ' A quantity already entered is cleared, and the row data and total updated; nothing
            ' is written again.
            row(c + 2) = 0
            RowData_UpdateQtt(r, c)
            CalculateTotalRowQtt(row)
            Return
        End If
        ' On effectue une première saisie
        row(c + 2) = Math.Min(CDec(row(colDef.Reste)), CDec(row(c + 1)))
        ' The amount written to column c+2 is the smaller of Reste and the shelf value in c+1.
        ' For example, 10 and 6 give 6. For Code1 this means Stock1 and Qtt1, and for Code2
        ' Stock2 and Qtt2.
        RowData_UpdateQtt(r, c)
        CalculateTotalRowQtt(row)
    End Sub

    ''' <summary>
    ''' Validation de la saisie dans une grille
    ''' </summary>
    ''' <param name="r">Numéro de ligne</param>
    ''' <param name="c">Numéro de colonne</param>
    ''' <param name="cbState">état de la saisie</param>
    ''' <returns>True si la saisie est validée</returns>
    ''' <remarks></remarks>
    Protected Overrides Function ValidateEdit(ByVal r As Integer, ByVal c As Integer, ByVal cbState As C1.Win.C1FlexGrid.CheckEnum) As Boolean
        ' The base checks run first. If they refuse the entry, the shelf limit is not checked.
        If Not MyBase.ValidateEdit(r, c, cbState) Then
            Return False
        End If
        ' On ne peut pas saisir une quantité supérieure à la quantité restante sur l'étagère
        If CDec(fgResult.Editor.Text) > CDec(fgResult(r, c - 1)) Then
            ' The entry is compared with the column just left of the edited one. An equal amount
            ' is accepted.
            lblError.Text = "Vous ne pouvez pas saisir une quantité supérieure à la quantité restante sur l'étagère"
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Affiche la boite de dialogue des options de sortie
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub DisplayFillOptions()
        ' Afficher les options de sortie
        Using frm As New frmOptSorties()
            ' The dialog is modal, its result is not used, and Using disposes it on close.
            frm.ShowDialog()
        End Using

    End Sub

    ''' <summary>
    ''' Indique si la grille doit être remplie automatiquement
    ''' </summary>
    ''' <returns>True si le remplissage automatique est actif</returns>
    ''' <remarks></remarks>
    Protected Overrides Function AutoFillEtageres() As Boolean
        Return Defs.cfgEntrepot.Sortie_AutoFill
    End Function

End Class
