' Lets the user spread a quantity of one article over shelves, as a modal dialog. The caller fills
' LstEtageresArticle, then calls the ShowDialog overload with the article, the quantity and the
' movement type, which sets up the panels by type. FillGrid copies the list into the grid, and the
' positive-stock checkbox refills it. Each edit is checked by ValidateEdit and then totalled. OK
' compares the total with the quantity, then writes the grid rows back into the same list, which
' is how the caller receives the result.
Imports Syvoza.slCommun
Imports Syvoza.slBaseGrid
Imports C1.Win.C1FlexGrid
Imports Syvoza.slTools

Public Class frmSelectEtagere
    Inherits frmBaseGrid

    ''' <summary>
    ''' Columns in grid order; the colDef values below index the same columns, so the two must
    ''' change together.
    ''' </summary>
    Private myColList As New List(Of cGridColDesc) From {
        New cGridColDesc("Code", cGridColDesc.gridColType.colText),
        New cGridColDesc("Stock", cGridColDesc.gridColType.colDecimal),
        New cGridColDesc("Qtt", cGridColDesc.gridColType.colDecimal, 6),
        New cGridColDesc("Picking", cGridColDesc.gridColType.colBoolean, 1),
        New cGridColDesc("idEtag", cGridColDesc.gridColType.colInt, 1)
    }

    Public Enum colDef
        Code = 0
        Stock
        Qtt
        isPicking
        idEtag
        lastCol
    End Enum

    Private stylePicking As CellStyle

    Private _idArt As Long
    Private _qtt As Decimal
    Private _typeMvt As MvtType
    Private _LstEtageresArticle As List(Of EtagereES)
    Public Property LstEtageresArticle() As List(Of EtagereES)
        Get
            Return _LstEtageresArticle
        End Get
        Set(ByVal value As List(Of EtagereES))
            _LstEtageresArticle = value
        End Set
    End Property

    Public Sub New()
        InitializeComponent()
        MyBase.ColList = myColList
        MyBase.fgAllowEdit = True
        MyBase.fgAllowSorting = AllowSortingEnum.None
        ' pnlQttPos is placed over pnlAddEtag; ShowDialog hides one of the two for each movement
        ' type, so they share one spot.
        pnlQttPos.Left = pnlAddEtag.Left
        pnlQttPos.Top = pnlAddEtag.Top
    End Sub

    Public Overloads Function ShowDialog(ByVal idart As Long,
                                         ByVal qtt As Decimal,
                                         ByVal typeMouvement As MvtType) As DialogResult
        ' The list must be assigned before this call, because FillGrid and OK both read and
        ' rewrite it; without it the dialog is not shown and None is returned.
        If LstEtageresArticle Is Nothing Then
            SyvozaMessage.Show("Erreur interne. LstEtageresArticle est vide", Me.Text)
            Return DialogResult.None
        End If
        _idArt = idart
        _qtt = qtt
        _typeMvt = typeMouvement
        Dim code As String = ""
        lblDescription.Text = cArtInfo.GetArtInfo(idart, _idArt, code)
        lblArtCode.Text = code
        lblQtt.Text = _qtt
        MyBase.AutoSearch = True
        stylePicking = fgResult.Styles.Add("Picking")
        stylePicking.ForeColor = Color.Red
        stylePicking.Font = New Drawing.Font(fgResult.Font.FontFamily, fgResult.Font.Size, FontStyle.Bold)
        Select Case _typeMvt
            Case MvtType.Entree
                cbEtageres.DisplayMember = "code"
                cbEtageres.ValueMember = "id"
                cbEtageres.DataSource = cEntrepotTools.ListeEtageres
                pnlQttPos.Visible = False
            Case MvtType.Sortie
                pnlAddEtag.Visible = False
            Case MvtType.Interne
                pnlAddEtag.Visible = False
                lblTQtt.Visible = False
                lblQtt.Visible = False
            ' Any other movement type raises an exception before the dialog is shown.
            Case Else
                Throw New System.NotImplementedException(
                    "Type de mouvement " & _typeMvt & " non traité.")
        End Select
        Return MyBase.ShowDialog()
    End Function

    Protected Overrides Function FillGrid() As Integer
        Dim cnt As Integer
        Dim r As Row
        ' Rows follow the list order, and Qtt starts from each shelf's qttBon.
        For Each e As EtagereES In LstEtageresArticle
            ' The checkbox's panel is hidden for Entree, where empty shelves stay listed: they are
            ' proposed for entries and the grid row may show them.
            If _typeMvt <> MvtType.Entree AndAlso chkOnlyQttPos.Checked AndAlso e.qttSto <= 0 Then
                Continue For
            End If
            r = fgResult.Rows.Add()
            cnt += 1
            r(colDef.Code) = e.codeEtag
            r(colDef.idEtag) = e.idEtag
            r(colDef.Qtt) = e.qttBon
            ' A stock of Decimal.MaxValue (a new shelf) leaves Stock empty, and OK reads an empty
            ' Stock as unlimited stock.
            If Not e.qttSto = Decimal.MaxValue Then
                r(colDef.Stock) = e.qttSto
                r(colDef.isPicking) = e.isPicking
                If e.isPicking Then
                    fgResult.SetCellStyle(r.Index, colDef.Code, stylePicking)
                End If
            End If
        Next
        Return LstEtageresArticle.Count
    End Function

    Private Sub btAddEtag_Click(sender As Object, e As EventArgs) Handles btAddEtag.Click
        ' The duplicate check on Code ignores case and runs only when the grid already has data
        ' rows; FindRow gives -1 when the code is absent.
        If Not dataRows = 0 Then
            If fgResult.FindRow(cbEtageres.Text, firstDataRow, colDef.Code, False) > 0 Then
                SyvozaMessage.Show("Code déjà présent dans la grille", "Sélection étagères")
                Return
            End If
        End If
        Dim r As Row = AddRow()
        r(colDef.idEtag) = cbEtageres.SelectedValue
        r(colDef.Code) = cbEtageres.Text
        r(colDef.Qtt) = 0
        ' A shelf added by hand has no stock, so on OK its qttSto and isPicking keep the EtagereES
        ' defaults.
        r(colDef.Stock) = Nothing
        fgResult.AutoSizeCols()
        fgResult.Select(r.Index, colDef.Qtt)
    End Sub

    Private Sub btOK_Click(sender As Object, e As EventArgs) Handles btOK.Click
        ' With no data rows the list is left untouched. Otherwise the total row, kept current by
        ' ComputeTotal after each edit, must not exceed the requested quantity: with 10 requested,
        ' rows of 6 and 5 give 11 and are rejected.
        If dataRows = 0 Then Return
        ' Controles
        If _qtt < CDec(fgResult(totalRow, colDef.Qtt)) Then
            ' Setting DialogResult to None keeps the dialog open.
            SyvozaMessage.Show("La quantité entrée dépasse la quantité totale", "Sélection étagères")
            Me.DialogResult = DialogResult.None
            Return
        End If
        ' Renvoi grille vers lstEtageres
        ' Shelves hidden by the positive-stock filter are not in the grid: they stay in the list.
        LstEtageresArticle.RemoveAll(Function(f) Not (_typeMvt <> MvtType.Entree AndAlso chkOnlyQttPos.Checked AndAlso f.qttSto <= 0))
        Dim etag As EtagereES
        Dim r As Row
        ' Grid rows are appended after the kept hidden shelves, so hidden shelves end up first in
        ' the list.
        For row As Integer = firstDataRow To lastDataRow
            etag = New EtagereES
            r = fgResult.Rows(row)
            etag.idEtag = r(colDef.idEtag)
            etag.codeEtag = r(colDef.Code)
            etag.qttBon = r(colDef.Qtt)
            If r(colDef.Stock) Is Nothing Then
                ' Infini
            Else
                etag.qttSto = r(colDef.Stock)
                etag.isPicking = r(colDef.isPicking)
            End If
            LstEtageresArticle.Add(etag)
        Next
    End Sub

    Protected Overrides Function ValidateEdit(ByVal r As Integer,
                                              ByVal c As Integer,
                                              ByVal cbState As CheckEnum) As Boolean
        ' Entree accepts any input. Other types need a number no greater than the row's Stock, and
        ' only Sortie rejects negatives: with Stock 5, 7 fails for both, while -2 passes for
        ' Interne and fails for Sortie.
        If _typeMvt = MvtType.Entree Then Return True
        Dim s As String = fgResult.Editor.Text
        If Not IsNumeric(s) Then
            Beep()
            Return False
        End If
        If _typeMvt = MvtType.Sortie Then
            If CDec(s) < 0 Then
                Beep()
                Return False
            End If
        End If
        If CDec(s) > CDec(fgResult(r, colDef.Stock)) Then
            Beep()
            Return False
        End If
        Return True
    End Function

    Private Sub fgResult_AfterEdit(sender As Object, e As RowColEventArgs) Handles fgResult.AfterEdit
        ' Keeps the total row current for the check made by OK.
        ComputeTotal()
    End Sub

    Private Sub chkOnlyQttPos_CheckedChanged(sender As Object, e As EventArgs) Handles chkOnlyQttPos.CheckedChanged
        ' The grid is refilled only once the form is visible, so checkbox changes made during
        ' setup start no search.
        If Me.Visible Then
            MyBase.ProcessStartSearch()
        End If
    End Sub
End Class
