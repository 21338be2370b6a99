' A read-only dialog that lists the warehouse movements cEntrepotTools.GetMouvementsFusionnes
' returns for one movement id, and opens a detail form for a zoomed row. The caller must use the
' ShowDialog(idMvt) overload, which sets _idMvt before FillGrid reads it.
Imports Syvoza
Public Class frmDetailGroupe

    ''' <summary>
    ''' Each value is a column index and must follow the order of myColList; lastCol equals the six
    ''' described columns.
    ''' </summary>
    Public Enum colDef
        id
        nom
        typeMvt
        DateCreation
        termine
        DateTermine
        lastCol
    End Enum

    Dim myColList As New List(Of slCommun.cGridColDesc) From _
        {
            New slCommun.cGridColDesc("id", slCommun.cGridColDesc.gridColType.colText),
            New slCommun.cGridColDesc("Nom", slCommun.cGridColDesc.gridColType.colText),
            New slCommun.cGridColDesc("Type", slCommun.cGridColDesc.gridColType.colText),
            New slCommun.cGridColDesc("Date création", slCommun.cGridColDesc.gridColType.colDate),
            New slCommun.cGridColDesc("Terminé", slCommun.cGridColDesc.gridColType.colBoolean),
            New slCommun.cGridColDesc("Date terminé", slCommun.cGridColDesc.gridColType.colDate)
            }

    ''' <summary>
    ''' Stays 0 if the inherited ShowDialog() is called instead of the overload.
    ''' </summary>
    Dim _idMvt As Integer

    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        szDialog.AutoSizeMode = C1.Win.C1Sizer.AutoSizeEnum.Grid
        ColList = myColList
        fgAllowEdit = False
        hasTotalRow = False
        AutoSearch = True

    End Sub

    Public Overloads Function ShowDialog(ByVal idMvt As Integer) As DialogResult
        _idMvt = idMvt
        Return MyBase.ShowDialog()
    End Function

    Protected Overrides Function FillGrid() As Integer
        For Each itm As MouvementEntrepot In cEntrepotTools.GetMouvementsFusionnes(_idMvt)
            With fgResult.Rows.Add
                .Item(colDef.id) = itm.Id
                .Item(colDef.nom) = itm.Nom
                ' Stores the movement type as a MvtType value rather than the raw number.
                .Item(colDef.typeMvt) = CType(itm.TypeMouvement, MvtType)
                .Item(colDef.termine) = itm.Termine
                .Item(colDef.DateCreation) = itm.DateCreation
                .Item(colDef.DateTermine) = itm.DateTermine
            End With
        Next
        ' With one header row, three movements give Rows.Count 4 and return 3.
        Return fgResult.Rows.Count - 1
    End Function

    Protected Overrides Sub ZoomGrid(gridRow As C1.Win.C1FlexGrid.Row)
        ' Using disposes the detail form once its modal dialog closes.
        Using frmMvt As New frmDetailMouvement
            frmMvt.ShowDialog(CInt(gridRow.Item(colDef.id)))
        End Using
    End Sub
End Class
