Imports C1.Win.C1FlexGrid
Imports Syvoza.slCommun
Imports Syvoza.slBaseGrid
Imports Syvoza.slTools
Imports colTypeDef = Syvoza.slCommun.cGridColDesc.gridColType

Public MustInherit Class frmBaseESStock
  ''' <summary>
  ''' Values are grid column indexes and must follow the order of myColList. StockNouvelle is the
  ''' hidden Stock slot of the new shelf block, so that block keeps the same offsets as the others.
  ''' </summary>
  Public Enum colDef As Integer
    idArt = 0
    EANArt
    Designation
    Qtt
    Reste
    Code1
    Stock1
    Qtt1
    idEtag1
    Code2
    Stock2
    Qtt2
    idEtag2
    CodeNouvelle
    StockNouvelle
    QttNouvelle
    idEtagNouvelle
    data
    lastCol
  End Enum
#Region "Champs privés et accesseurs de propriétés"
  Private myColList As New List(Of cGridColDesc) From {
    New cGridColDesc("Art", colTypeDef.colStandard),
    New cGridColDesc("EAN", colTypeDef.colText),
    New cGridColDesc("Désignation", colTypeDef.colText),
    New cGridColDesc("Qtt.", colTypeDef.colDecimal, 2),
    New cGridColDesc("Reste", colTypeDef.colDecimal, 2),
    New cGridColDesc("Code", colTypeDef.colText),
    New cGridColDesc("Stock", colTypeDef.colDecimal),
    New cGridColDesc("Qtt", colTypeDef.colDecimal, 4),
    New cGridColDesc("idE1", colTypeDef.colHidden, 1),
    New cGridColDesc("Code", colTypeDef.colText),
    New cGridColDesc("Stock", colTypeDef.colDecimal),
    New cGridColDesc("Qtt", colTypeDef.colDecimal, 4),
    New cGridColDesc("idE2", colTypeDef.colHidden, 1),
    New cGridColDesc("Code", colTypeDef.colStandard, 4),
    New cGridColDesc("Stock", colTypeDef.colDecimal, 1),
    New cGridColDesc("Qtt", colTypeDef.colDecimal, 4),
    New cGridColDesc("idEN", colTypeDef.colHidden, 1),
    New cGridColDesc("DATA", colTypeDef.colStandard, 1)
  }

  ' Gestion des couleurs et styles des étagères
  Private stylePicking As CellStyle
  Private styleDisabled As CellStyle

  Protected typeMvt As MvtType
  ''' <summary>
  ''' Key is the article id and value the quantity to move. A dictionary gives at most one grid row
  ''' per article.
  ''' </summary>
  Private _ArtList As Dictionary(Of Long, Decimal)
  Public Property ArtList() As Dictionary(Of Long, Decimal)
    Get
      Return _ArtList
    End Get
    Set(value As Dictionary(Of Long, Decimal))
      _ArtList = value
    End Set
  End Property

  Private _Description As String = ""
  Public Property Description() As String
    Get
      Return _Description
    End Get
    Set(value As String)
      _Description = value
    End Set
  End Property

  Private _IdMvt As Integer
  Public Property IdMvt() As Integer
    Get
      Return _IdMvt
    End Get
    Set(value As Integer)
      _IdMvt = value
    End Set
  End Property

  Private _isAutoFilled As Boolean  'Dis si le grid est rempli
  Protected log As String
#End Region

#Region "Membres propres aux formulaires d'entrée et de sortie"
  ' Secteurs où chercher les étagères (Nothing : tout le dépôt)
  Protected MustOverride Function GetListSecteurs() As List(Of Integer)
  ' Etagères proposées pour l'article, avec la quantité répartie
  Protected MustOverride Function GetListEtageres(ByVal sectList As List(Of Integer), ByVal idArt As Long, ByVal qtt As Decimal, ByRef log As String) As List(Of EtagereES)
  ' Remplissage automatique des étagères à l'ouverture
  Protected MustOverride Function AutoFillEtageres() As Boolean
  ' Dialogue des options de remplissage
  Protected MustOverride Sub DisplayFillOptions()
#End Region

#Region "Gestion Affichage et chargement de la grille"
  Public Sub New()
    ' Cet appel est requis par le concepteur.
    InitializeComponent()
    ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
    Me.ColList = myColList
    Me.fgAllowEdit = True
    Me.fgAllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
    Me.fgAllowGrouping = True
    ' Two fixed rows: row 0 carries the merged shelf titles above the column headers.
    fixedRows = 2
    ' Article columns up to Code1 stay visible while scrolling horizontally.
    frozenCols = colDef.Code1

    fgResult.Tree.Style = TreeStyleFlags.Lines Or TreeStyleFlags.Symbols
    fgResult.Tree.Column = 1

    lblError.Text = ""
    btClose.Visible = False
    btPrint.Visible = False
  End Sub
  Public Shadows Function ShowDialog() As Windows.Forms.DialogResult
    ' ArtList must be set before showing. Because this method shadows rather than overrides, the
    ' check runs only when called through this type.
    If ArtList Is Nothing Then Throw New cTools.SyvozaException("Gestion entrepôt: ArtList non initialisé")

    tbDescription.Text = Description

    AutoSearch = True
    Return MyBase.ShowDialog()
  End Function
  Protected Overrides Sub LoadDialog()
    ' Shelves are proposed on load only at run time and when automatic filling is enabled.
    If Not (DesignMode) AndAlso AutoFillEtageres() Then
      FillEtageres()
    End If
  End Sub
  Protected Overrides Sub PrepareGrid()
    MyBase.PrepareGrid()
    ' Préparation des proprités de la ligne d'entêtes
    With fgResult.Rows(0)
      .AllowMerging = True
      .TextAlign = TextAlignEnum.CenterCenter
      .Style.Font = New Font(.Style.Font, FontStyle.Bold)
    End With
    Dim r0 As CellRange = fgResult.GetCellRange(0, colDef.Code1, 0, colDef.idEtag1)
    r0.Data = "Etagère 1"
    r0 = fgResult.GetCellRange(0, colDef.Code2, 0, colDef.idEtag2)
    r0.Data = "Etagère 2"
    ' Style des étagères à prélever en premier
    stylePicking = fgResult.Styles.Add("Picking")
    stylePicking.ForeColor = Color.Red
    stylePicking.Font = New Font(fgResult.Font.FontFamily, fgResult.Font.Size, FontStyle.Bold)
    ' Style étagère indisponible
    styleDisabled = fgResult.Styles.Add("Disabled")
    styleDisabled.BackColor = Color.LightGray
  End Sub
  Protected Overrides Function FillGrid() As Integer
    '    Parcours de la liste des articles envoyée par la form appelante
    Dim idArt As Long
    Dim qtt As Decimal
    Dim Ean As String = ""
    For Each pair As KeyValuePair(Of Long, Decimal) In ArtList
      Dim r As Row = fgResult.Rows.Add()
      idArt = pair.Key
      r.Item(colDef.idArt) = idArt
      qtt = pair.Value
      r.Item(colDef.Qtt) = qtt
      ' Reste starts equal to the requested quantity and is lowered by CalculateTotalRowQtt.
      r.Item(colDef.Reste) = qtt ' Peut être modifié à l'ouverture du dialogue s'il y a déjà des mouvements saisis pour cette commande / BL
      ' Renseignement et stockage dans la ligne de la grille de EAN et dénomination article
      r.Item(colDef.Designation) = cArtInfo.GetArtInfo(idArt, idArt, Ean)
      r.Item(colDef.EANArt) = Ean
      '        Création des références de stockage dans l'entrepôt
      r.Item(colDef.data) = New List(Of EtagereES)
    Next
    Return ArtList.Count
  End Function
  Private Sub FillEtageres()
    ' A second fill runs the search again before the shelf data is replaced.
    If _isAutoFilled Then ProcessStartSearch()
    log = ""
    Dim sectList As List(Of Integer) = GetListSecteurs()
    For i As Integer = firstDataRow To lastDataRow
      Dim idArt As Long = fgResult(i, colDef.idArt)
      Dim qtt As Decimal = fgResult(i, colDef.Qtt)
      Dim etagList As List(Of EtagereES) = GetListEtageres(sectList, idArt, qtt, log)
      fgResult(i, colDef.data) = etagList
      ' With no proposed shelf, Reste is not recalculated and both shelf blocks are greyed out.
      If etagList.Count >= 1 Then
        fgResult(i, colDef.idEtag1) = etagList(0).idEtag
        fgResult(i, colDef.Code1) = etagList(0).codeEtag
        fgResult(i, colDef.Stock1) = etagList(0).qttSto
        fgResult(i, colDef.Qtt1) = etagList(0).qttBon
        If etagList(0).isPicking Then fgResult.SetCellStyle(i, colDef.Code1, stylePicking)
        If etagList.Count >= 2 Then
          fgResult(i, colDef.idEtag2) = etagList(1).idEtag
          fgResult(i, colDef.Code2) = etagList(1).codeEtag
          fgResult(i, colDef.Stock2) = etagList(1).qttSto
          fgResult(i, colDef.Qtt2) = etagList(1).qttBon
          If etagList(1).isPicking Then fgResult.SetCellStyle(i, colDef.Code2, stylePicking)
        Else
          fgResult.SetCellStyle(i, colDef.Code2, styleDisabled)
          fgResult.SetCellStyle(i, colDef.Qtt2, styleDisabled)
          fgResult.SetCellStyle(i, colDef.Stock2, styleDisabled)
        End If
        CalculateTotalRowQtt(fgResult.Rows(i))
      Else
        fgResult.SetCellStyle(i, colDef.Code1, styleDisabled)
        fgResult.SetCellStyle(i, colDef.Qtt1, styleDisabled)
        fgResult.SetCellStyle(i, colDef.Stock1, styleDisabled)
        fgResult.SetCellStyle(i, colDef.Code2, styleDisabled)
        fgResult.SetCellStyle(i, colDef.Qtt2, styleDisabled)
        fgResult.SetCellStyle(i, colDef.Stock2, styleDisabled)
      End If
    Next
    If log.Length <> 0 Then SyvozaMessage.Show(log, "")
    _isAutoFilled = True
    ComputeTotal()
    fgResult.AutoSizeCols()
    ' AutoSizeCols would shrink the new shelf code column, so its width is set again after every
    ' autosize.
    fgResult.Cols(colDef.CodeNouvelle).Width = 100
  End Sub
#End Region

#Region "Gestion des données de la grille"
  Protected Sub RowData_UpdateQtt(r As Integer, colCode As Integer)
    ' A appeler juste après la saisie/modif d'une colonne Qtt
    Dim aRow As Row = fgResult.Rows(r)

    ' Informations sur l'étagère sélectionnée
    Dim etagList As List(Of EtagereES) = aRow.Item(colDef.data)
    ' Qtt spécifiée par l'utilisateur
    Dim qtt As Decimal = aRow.Item(colCode + 2)
    ' Mise à jour de la qtt de l'étagère
    Dim idEtag As Integer = aRow.Item(colCode + 3)
    Dim etag As EtagereES = etagList.FirstOrDefault(Function(f) f.idEtag = idEtag)
    If etag IsNot Nothing Then etag.qttBon = qtt
  End Sub
  Protected Sub RowData_Clear(r As Integer)
    Dim etagList As List(Of EtagereES) = fgResult.Item(r, colDef.data)
    For Each etag In etagList
      etag.qttBon = 0
    Next
  End Sub
  Private Sub RowData_FillRow(gridRow As Row)
    '   Effectue sur une ligne donnée du grid le remplissage automatique à partir de ses données de ligne
    '   Simuler la saisie de ces données OU remplir le grid avec les données cachées.
    '   Permet de remplir automatiquement toutes les lignes
    ClearRowQtt(gridRow.Index)
    Dim etagList As List(Of EtagereES) = gridRow(colDef.data)
    Dim idEtag As Integer = gridRow(colDef.idEtag1)
    ' A zero id means no proposed shelf. First then requires the id to exist in the row's list.
    If idEtag Then
      gridRow(colDef.Qtt1) = etagList.First(Function(f) f.idEtag = idEtag).qttBon
      Dim idEtag2 As Integer = gridRow(colDef.idEtag2)
      If idEtag2 Then gridRow(colDef.Qtt2) = etagList.First(Function(f) f.idEtag = idEtag2).qttBon
    End If
    ' The new shelf is recognised by qttSto equal to Decimal.MaxValue (EtagereES's default). Only
    ' the first such entry is shown.
    Dim e As EtagereES = etagList.FirstOrDefault(Function(f) f.qttSto = Decimal.MaxValue)
    If e IsNot Nothing Then
      gridRow(colDef.idEtagNouvelle) = e.idEtag
      gridRow(colDef.CodeNouvelle) = e.codeEtag
      gridRow(colDef.QttNouvelle) = e.qttBon
    End If
    CalculateTotalRowQtt(gridRow)
  End Sub
  Private Sub RowData_AddEtag(r As Integer)
    Dim etagSelId As Integer  = cbEtageres.SelectedValue
    Dim etagList As List(Of EtagereES) = fgResult(r, colDef.data)
    Dim e As EtagereES = etagList.FirstOrDefault(Function(f) f.idEtag = etagSelId)
    If e Is Nothing Then
      etagList.Add(New EtagereES(etagSelId, cbEtageres.Text))
    Else
      e.qttBon = 0
    End If
  End Sub
  Protected Sub ClearRowQtt(r As Integer)
    fgResult(r, colDef.Reste) = CInt(fgResult(r, colDef.Qtt))
    ' Si  une qtt=0 a été saisie :
    ' RAZ sur les 2 étagères
    If CDec(fgResult(r, colDef.idEtag1)) <> 0 Then
      fgResult(r, colDef.Qtt1) = 0
      ' Qtt2 is only reset when shelf 1 exists, matching how FillEtageres fills shelf 2 only after
      ' shelf 1.
      If CDec(fgResult(r, colDef.idEtag2)) <> 0 Then
        fgResult(r, colDef.Qtt2) = 0
      End If
    End If
    ' RAZ sur l'étagère de Dispatch
    If CInt(fgResult(r, colDef.idEtagNouvelle)) <> 0 Then
      ' The new shelf cells are emptied, not set to zero.
      fgResult(r, colDef.idEtagNouvelle) = Nothing
      fgResult(r, colDef.CodeNouvelle) = Nothing
      fgResult(r, colDef.QttNouvelle) = Nothing
    End If
  End Sub
  Protected Sub CalculateTotalRowQtt(gridRow As Row)
    Dim etagList As List(Of EtagereES) = gridRow(colDef.data)
    ' Calcul de la qtt déjà saisie pour maj de la grille
    Dim qttTot As Decimal = etagList.Sum(Function(f) f.qttBon)
    ' Modifs effectuées à partir de chaque étagère existante
    gridRow(colDef.Reste) = CDec(gridRow(colDef.Qtt)) - qttTot
    ComputeTotal()
  End Sub
  Protected Overrides Sub ZoomGrid(gridRow As Row)
    Using etagSel As New frmSelectEtagere
      etagSel.LstEtageresArticle = gridRow(colDef.data)
      Dim res As DialogResult = etagSel.ShowDialog(gridRow(colDef.idArt), CDec(gridRow(colDef.Qtt)), typeMvt)
      If res <> Windows.Forms.DialogResult.OK Then Return
      RowData_FillRow(gridRow)
      fgResult.AutoSizeCols()
      fgResult.Cols(colDef.CodeNouvelle).Width = 100
    End Using
  End Sub
#End Region
#Region "Gestion de la saisie dans le grid"
  Protected Overrides Function AllowStartEdit(r As Integer, c As Integer) As Boolean
    ' Ajout et -parcours
    If c = colDef.CodeNouvelle Then Return True
    Return MyBase.AllowStartEdit(r, c)
  End Function
  Protected Overrides Function ValidateEdit(r As Integer, c As Integer, cbState As C1.Win.C1FlexGrid.CheckEnum) As Boolean
    Dim editAffich As String = fgResult.Editor.Text
    lblError.Text = ""
    If Not (IsNumeric(editAffich)) OrElse CDec(editAffich) < 0 Then
      lblError.Text = "Vous devez entrer une quantité"
      Return False
    End If
    Dim oldVal As Decimal = fgResult(r, c)
    ' Only the increase over the cell's previous value is checked against Reste. For example, with
    ' Qtt 10, Qtt1 4 and Qtt2 3, Reste is 3: raising Qtt1 to 7 passes, raising it to 8 is refused.
    If CDec(editAffich) - oldVal > CDec(fgResult(r, colDef.Reste)) Then
      lblError.Text = "Vous ne pouvez pas saisir une quantité supérieure à la quantité restante pour cette ligne"
      Return False
    End If
    fgResult.AutoSizeCols()
    fgResult.Cols(colDef.CodeNouvelle).Width = 100
    Return True
  End Function
  Private Sub ProcessGridChange(r As Integer, c As Integer)
    If c = colDef.CodeNouvelle Then
      ' Ajout d'une étagère nouvelle
      ' Mise à jour de la quantité de l'étagère originale à 0 pour libérer le reste
      fgResult(r, colDef.QttNouvelle) = 0
      RowData_UpdateQtt(r, c)
      ' Déclaration d'une nouvelle étagère d'origine disponible (avec qtt=max decimal)
      RowData_AddEtag(r)
      ' Mise à jour de l'id de l'étagère
      fgResult(r, colDef.idEtagNouvelle) = cbEtageres.SelectedValue
    Else
      ' Each shelf block is laid out as Code, Stock, Qtt, id, so an edited Qtt column minus 2
      ' gives its Code column. For example, Qtt1 (7) maps to Code1 (5).
      RowData_UpdateQtt(r, c - 2)
    End If
    CalculateTotalRowQtt(fgResult.Rows(r))
  End Sub
#End Region
#Region "Validation du mouvement"
  Private Sub ValidateMouvement()
    ' Test sur le solde du stock
    ' vérifier que toutes les quantités sur le stock ont été traités
    If CDec(fgResult(totalRow, colDef.Reste)) <> 0 Then  'quantité restantes non trtr
      If SyvozaMessage.Show("Il reste des mouvements de stock non répartis dans l'entrepôt." & vbCrLf &
     "Confirmez-vous la validation du mouvement ?", Me.Text, SyvozaMessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
        ' btOK closes the dialog with OK by default. Clearing DialogResult keeps it open when the
        ' user declines.
        Me.DialogResult = Nothing
        Return
      End If
    End If

    ' Sauvegarde du mouvement
    Dim mvtE As New MouvementEntrepot() With {
      .Nom = tbDescription.Text,
      .TypeMouvement = typeMvt,
      .DateCreation = Now
    }

    For i As Integer = firstDataRow To lastDataRow

      Dim r As Row = fgResult.Rows(i)
      ' Shelves with a zero quantity produce no movement line.
      Dim etagList As IEnumerable(Of EtagereES) = CType(r(colDef.data), List(Of EtagereES)).Where(Function(f) f.qttBon <> 0)
      If etagList.Count Then
        For Each etag As EtagereES In etagList
          ' Pour chaque étagère sélectionnée
          Dim item As MouvementEntrepotItem = mvtE.MouvementEntrepotItems.FirstOrDefault(Function(m) m.idArt = CLng(r(colDef.idArt)) And m.idEtagere = etag.idEtag)
          If item Is Nothing Then
            item = New MouvementEntrepotItem() With {.idArt = r(colDef.idArt), .idEtagere = etag.idEtag, .qtt = etag.qttBon}
            mvtE.MouvementEntrepotItems.Add(item)
          Else
            item.qtt += etag.qttBon
          End If
        Next
      End If
    Next

    Try
      Using dbe As New dcEntrepotDataContext(Syvoza.slConnect.defs.gDBConfigMgr.cxString)
        dbe.MouvementEntrepots.InsertOnSubmit(mvtE)
        dbe.SubmitChanges()
      End Using
      ' The id is read only after SubmitChanges, and printing uses the saved id.
      IdMvt = mvtE.Id
      If chkPrint.Checked Then
        Using mvtDet As New frmDetailMouvement
          mvtDet.PrintMode = AutoPrintMode.print
          mvtDet.ShowDialog(IdMvt)
        End Using
      End If

    Catch e As Exception
      ' Printing errors are wrapped here as well, by which time the movement is already stored.
      Throw New cTools.SyvozaException("Erreur de sauvegarde du mouvement d'entrepôt", e)
    End Try
  End Sub
#End Region

#Region "Amélioration de l'accessibilité du grid (déplacement curseur et saisie)"
  Private Sub fgResult_CellChanged(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles fgResult.CellChanged
    lblError.Text = ""
  End Sub
  Private Sub fgResult_AfterEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles fgResult.AfterEdit
    ProcessGridChange(e.Row, e.Col)
  End Sub

  Private Sub btFillEtag_Click(sender As Object, e As EventArgs) Handles btFillEtag.Click
    FillEtageres()
  End Sub

  Private Sub btOK_Click(sender As Object, e As EventArgs) Handles btOK.Click
    ValidateMouvement()
  End Sub

  Private Sub btOptions_Click(sender As Object, e As EventArgs) Handles btOptions.Click
    DisplayFillOptions()
  End Sub
#End Region

#Region "Sauvegarde des options d'affichage"
  Protected Overrides Sub SaveDialogOptions()
    MyBase.SaveDialogOptions()
    Syvoza.slBase.defs.gDialogOptMgr.SetOption(Me, chkPrint)
  End Sub
  Protected Overrides Sub LoadDialogOptions()
    MyBase.LoadDialogOptions()
    ' The print choice is remembered per dialog and defaults to unchecked.
    Syvoza.slBase.defs.gDialogOptMgr.GetOption(Me, chkPrint, False)
  End Sub
#End Region
End Class
