' Shows every AccesMobile row in a read-only grid that sorts on one column, built on frmBaseGrid.
' FillGrid loads the rows and ZoomGrid opens frmMobile for the chosen row. A dialog closed with OK
' reruns the search, so the grid reloads.
Imports C1.Win.C1FlexGrid

Imports Syvoza.slCommun
Imports Syvoza.slTools
Imports Syvoza.slBaseGrid
Imports Syvoza.slConnect

Public Class frmAccesMobile
    Inherits frmBaseGrid
    ''' <summary>
    ''' These values index each row's cells, so their order must match the entries in myColList.
    ''' </summary>
    Enum colDef
        id
        nom
        imei
        status
        dateModif
        isBeta
        lastCol
    End Enum
    Dim myColList As New List(Of cGridColDesc) _
        From {New cGridColDesc("Id", cGridColDesc.gridColType.colInt, 1) _
         , New cGridColDesc("Nom", cGridColDesc.gridColType.colText), New cGridColDesc("IMEI", cGridColDesc.gridColType.colText), New cGridColDesc("Status", cGridColDesc.gridColType.colText) _
         , New cGridColDesc("Date modif.", cGridColDesc.gridColType.colDateHeure) _
         , New cGridColDesc("Beta", cGridColDesc.gridColType.colBoolean)}

    Sub New()
        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        ColList = myColList
        fgAllowEdit = False
        fgAllowSorting = AllowSortingEnum.SingleColumn
        btPrint.Visible = False
        hasTotalRow = False
        szDialog.AutoSizeMode = C1.Win.C1Sizer.AutoSizeEnum.Grid
        SetIcon(My.Resources.mobile_16)
    End Sub

    Protected Overrides Function FillGrid() As Integer
        Dim row As C1.Win.C1FlexGrid.Row
        Using dc = New extEntrepot.dcEntrepotDataContext(gDBConfigMgr.cxString)
            For Each myMobile In dc.AccesMobile
                row = fgResult.Rows.Add
                row(colDef.id) = myMobile.Id
                row(colDef.nom) = myMobile.NomDevice
                row(colDef.imei) = myMobile.IMEI
                ' The raw status is turned into display text by Defs.MobileStatusString.
                row(colDef.status) = Defs.MobileStatusString(myMobile.Status)
                row(colDef.dateModif) = myMobile.DateOperation
                row(colDef.isBeta) = myMobile.isBeta
            Next
            ' The count comes from a separate query on the table, run before the Using block
            ' closes the context.
            Return dc.AccesMobile.Count
        End Using
    End Function

    Protected Overrides Sub ZoomGrid(gridRow As C1.Win.C1FlexGrid.Row)
        Using f As New frmMobile
            ' Passes the row's Id to the dialog. Only an OK result triggers a new search to
            ' refresh the list.
            If f.ShowDialog(CInt(gridRow(colDef.id))) = Windows.Forms.DialogResult.OK Then
                ProcessStartSearch()
            End If
        End Using
    End Sub

End Class
