' Builds a restocking grid for the picking shelves of the current depot and records the chosen
' quantities as one internal warehouse movement. FillGrid pairs each picking location with the
' storage shelves that hold the same article. Quantities are entered in the Qtt column, either
' typed (AllowStartEdit, ValidateEdit, ProcessEndEdit) or through the shelf selector opened by
' ZoomGrid. For articles with several storage shelves, the hidden data column holds a List(Of
' EtagereES) that every path reads and writes. ValidateMouvement turns each nonzero quantity into
' movement items, with the sign choosing the direction.
Imports Syvoza.slCommun
Imports Syvoza.slBase
Imports Syvoza.slBaseGrid
Imports Syvoza.slConnect
Imports Syvoza.slBons
Imports Syvoza.slTools


Public Class frmReassortStock

    ''' <summary>
    ''' The members are used directly as grid column indices, so their order follows myColList entry
    ''' for entry; lastCol equals the column count, 13.
    ''' </summary>
    Enum colDef
        idArt
        EANArt
        Designation
        CodePicking
        QttPicking
        idEtagerePicking
        TotalStock
        MultiStock
        CodeStockage
        QttStockage
        idStockage
        Qtt
        data
        lastCol
    End Enum

    ''' <summary>
    ''' Two columns share the caption Code and two share Qtt.; the band headers written in
    ''' PrepareGrid tell picking and storage apart. Mouvement is the Qtt column, the only one
    ''' AllowStartEdit lets the user edit, and DATA carries the row's shelf list.
    ''' </summary>
    Dim myColList As New List(Of cGridColDesc) From {New cGridColDesc("Art", cGridColDesc.gridColType.colLong),
            New cGridColDesc("EAN", cGridColDesc.gridColType.colText),
            New cGridColDesc("Désignation", cGridColDesc.gridColType.colText),
            New cGridColDesc("Code", cGridColDesc.gridColType.colText),
            New cGridColDesc("Qtt.", cGridColDesc.gridColType.colDecimal2D),
            New cGridColDesc("idEP", cGridColDesc.gridColType.colInt, 1),
            New cGridColDesc("Stock Tot.", cGridColDesc.gridColType.colDecimal2D),
            New cGridColDesc("Multi.", cGridColDesc.gridColType.colBoolean),
            New cGridColDesc("Code", cGridColDesc.gridColType.colText),
            New cGridColDesc("Qtt.", cGridColDesc.gridColType.colDecimal2D),
            New cGridColDesc("idSto", cGridColDesc.gridColType.colInt, 1),
            New cGridColDesc("Mouvement", cGridColDesc.gridColType.colInt, 6),
            New cGridColDesc("DATA", cGridColDesc.gridColType.colStandard, 1)}


    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()
        szDialog.AutoSizeMode = C1.Win.C1Sizer.AutoSizeEnum.Grid

        Me.ColList = myColList
        Me.fgAllowEdit = True
        Me.fgAllowGrouping = True
        ' Row 0 carries the band headers set in PrepareGrid, which is why FillGrid subtracts
        ' fixedRows to count data rows.
        Me.fixedRows = 2
        ' CodePicking is 3, so idArt, EAN and Designation are the frozen columns.
        Me.frozenCols = colDef.CodePicking
        Me.btClose.Visible = False
        Me.btPrint.Visible = False
        Me.AutoSearch = True

    End Sub

    Private Sub frmReassortStock_Load(sender As Object, e As EventArgs) Handles Me.Load
        tbDescription.Text = $"Réassort des zones picking du {Now:d}"

    End Sub

    Protected Overrides Sub PrepareGrid()
        MyBase.PrepareGrid()

        ' Merging on row 0 joins neighbouring cells with identical text, so each band label below
        ' shows once across its columns.
        With fgResult.Rows(0)
            .AllowMerging = True
            .TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
            .Style.Font = New Font(.Style.Font, FontStyle.Bold)
        End With

        Dim rng As C1.Win.C1FlexGrid.CellRange
        ' Setting Data on a range writes the text into every cell of it, which the row merge then
        ' shows as one header.
        rng = fgResult.GetCellRange(0, colDef.CodePicking, 0, colDef.idEtagerePicking)
        rng.Data = "Picking"

        rng = fgResult.GetCellRange(0, colDef.TotalStock, 0, colDef.MultiStock)
        rng.Data = "Stockage"

        rng = fgResult.GetCellRange(0, colDef.CodeStockage, 0, colDef.idStockage)
        rng.Data = "Etagère max stock"
    End Sub

    Protected Overrides Function FillGrid() As Integer
        Dim cRow As C1.Win.C1FlexGrid.Row

        Dim idArt As Long
        Dim EAN As String = ""

        ' Picking rows are ordered by ascending quantity, so the emptiest picking slots come
        ' first.
        Using dc As New dcEntrepotDataContext(gDBConfigMgr.cxString)
            Dim q = From rg In dc.RangementEntrepots Join e In dc.EtagereEntrepots On rg.idEtag Equals e.Id
                    Where e.Picking = True AndAlso e.RangeeEntrepot.AlleeEntrepot.SecteurEntrepot.IdDepot = gIdDepot
                    Order By rg.qtt
                    Select New With {.idArt = rg.idArt, .idEtag = rg.idEtag, .qtt = rg.qtt, .Code = e.Code}

            ' A nonzero integer keeps only picking slots at or below it: with 5, quantities 0 to 5
            ' remain. Zero or non-integer text leaves the list unfiltered.
            If IsInteger(tbMinQtt.Text) AndAlso CInt(tbMinQtt.Text) <> 0 Then
                q = q.Where(Function(e) e.qtt <= CInt(Me.tbMinQtt.Text))
            End If

            ' Storage stock is loaded into memory once, so the per-article lookups inside the loop
            ' query a list rather than the database.
            Dim stockages = From rg In dc.RangementEntrepots Join e In dc.EtagereEntrepots On rg.idEtag Equals e.Id
                    Where e.Picking = False AndAlso rg.qtt <> 0 AndAlso e.RangeeEntrepot.AlleeEntrepot.SecteurEntrepot.IdDepot = gIdDepot
                    Select New With {.idArt = rg.idArt, .idEtag = rg.idEtag, .qtt = rg.qtt, .Code = e.Code}
            Dim items = stockages.ToList

            For Each row In q
                Dim stockagesArt = From s In items Where s.idArt = row.idArt
                ' The list is sorted by quantity, highest first, so stockagesTries(0) is the fullest
                ' storage shelf. That shelf fills the "Etagère max stock" band and is the one that
                ' direct Qtt edits apply to.
                Dim stockagesTries = From f In stockagesArt Order By f.qtt Descending

                ' An article with no storage stock has nothing to restock from, so it gets no row.
                If stockagesTries.Count = 0 Then
                    Continue For
                End If

                cRow = fgResult.Rows.Add
                idArt = row.idArt
                cRow(colDef.idArt) = idArt
                cRow(colDef.Designation) = cArtInfo.GetArtInfo(idArt, EAN:=EAN)
                cRow(colDef.EANArt) = EAN
                cRow(colDef.CodePicking) = row.Code
                cRow(colDef.idEtagerePicking) = row.idEtag
                cRow(colDef.QttPicking) = row.qtt
                ' TotalStock sums every storage shelf of the article: shelves of 10 and 4 give 14,
                ' while QttStockage shows only the fullest, 10.
                cRow(colDef.TotalStock) = Aggregate s In stockagesTries Into Sum(s.qtt)

                cRow(colDef.CodeStockage) = stockagesTries(0).Code
                cRow(colDef.idStockage) = stockagesTries(0).idEtag
                cRow(colDef.QttStockage) = stockagesTries(0).qtt
                ' Only with two or more storage shelves are MultiStock and the data list set.
                ' Single-shelf rows keep data at Nothing, which sends AllowStartEdit,
                ' ProcessEndEdit, ZoomGrid and ValidateMouvement down their direct Qtt path.
                If stockagesTries.Count > 1 Then

                    cRow(colDef.MultiStock) = True
                    cRow(colDef.data) = (From f In stockagesTries Select New EtagereES(f.idEtag, f.Code, False, f.qtt)).ToList()
                End If


            Next
        End Using

        ' Returns the number of data rows, excluding the fixed header rows.
        Return fgResult.Rows.Count - fixedRows
    End Function

    Protected Overrides Sub DoubleClickGrid(r As Integer, c As Integer)
        ' Double-clicking the storage code or quantity proposes moving the whole fullest shelf,
        ' but only when a direct Qtt edit is allowed; otherwise the base handling runs.
        If c = colDef.CodeStockage OrElse c = colDef.QttStockage Then
            If Me.AllowStartEdit(r, colDef.Qtt) Then
                fgResult(r, colDef.Qtt) = fgResult(r, colDef.QttStockage)
                ' Called by hand so the list entry and the total are updated just as after a typed
                ' edit.
                ProcessEndEdit(r, colDef.Qtt)
                fgResult.AutoSizeCols()
                Return
            End If
        End If

        MyBase.DoubleClickGrid(r, c)
    End Sub

    ''' <summary>
    ''' Only multi-shelf rows open the selector. The new Qtt is read back from the same list object
    ''' handed to the dialog.
    ''' </summary>
    Protected Overrides Sub ZoomGrid(gridRow As C1.Win.C1FlexGrid.Row)
        If gridRow(colDef.data) Is Nothing Then
            Return
        End If
        Dim lst As List(Of EtagereES) = gridRow(colDef.data)
        Using dlg As New frmSelectEtagere
            dlg.LstEtageresArticle = lst
            If dlg.ShowDialog(CLng(gridRow(colDef.idArt)), CDec(gridRow(colDef.TotalStock)), MvtType.Interne) = Windows.Forms.DialogResult.OK Then
                ' Taking 6 from one shelf and 3 from another gives Qtt 9.
                gridRow(colDef.Qtt) = lst.Sum(Function(f) f.qttBon)
                Me.ComputeTotal()

                fgResult.AutoSizeCols()
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Qtt can be typed when the row has a single shelf, when no list entry holds a quantity, or
    ''' when the only nonzero entry is the fullest shelf, the one ProcessEndEdit writes to. Once the
    ''' selector spreads quantities over other shelves, direct edits are refused so Qtt cannot drift
    ''' from the list. All other columns return False.
    ''' </summary>
    Protected Overrides Function AllowStartEdit(r As Integer, c As Integer) As Boolean
        If c = colDef.Qtt Then
            If fgResult(r, colDef.data) Is Nothing Then
                Return True
            End If

            Dim lst As List(Of EtagereES) = fgResult(r, colDef.data)
            Select Case lst.Where(Function(f) f.qttBon <> 0).Count
                Case 0
                    Return True
                Case 1
                    Return lst.Where(Function(f) f.qttBon <> 0).First.idEtag = CInt(fgResult(r, colDef.idStockage))
            End Select
        End If

        Return False
    End Function

    ''' <summary>
    ''' An empty editor is accepted. Text that is not numeric and values above the fullest shelf's
    ''' quantity are refused. Negative values pass and are recorded as a move back to storage.
    ''' </summary>
    Protected Overrides Function ValidateEdit(r As Integer, c As Integer, cbState As C1.Win.C1FlexGrid.CheckEnum) As Boolean
        If fgResult.Editor.Text.Length = 0 Then
            Return True
        End If
        If Not IsNumeric(fgResult.Editor.Text) Then
            Return False
        End If

        ' The limit is the fullest shelf's quantity because direct edits apply only to that shelf:
        ' with 12 on it, 12 passes and 13 is refused.
        If CDec(fgResult.Editor.Text) > CDec(fgResult(r, colDef.QttStockage)) Then
            SyvozaMessage.Show("Vous ne pouvez pas saisir une quantité supérieure à la quantité sur l'étagère de stockage", "Réassort")
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' This copies the grid quantity onto the fullest shelf's list entry, so the list stays in step
    ''' with the Qtt column. That entry is always present because idStockage comes from
    ''' stockagesTries(0).
    ''' </summary>
    Private Sub ProcessEndEdit(r As Integer, c As Integer)

        ' Single-shelf rows have no list; the Qtt cell alone carries their value.
        If fgResult(r, colDef.data) IsNot Nothing Then
            Dim e As List(Of EtagereES) = fgResult(r, colDef.data)
            Dim f = e.First(Function(p) p.idEtag = CInt(fgResult(r, colDef.idStockage)))
            f.qttBon = CDec(fgResult(r, c))
        End If
        Me.ComputeTotal()
    End Sub


    ''' <summary>
    ''' A positive quantity moves stock from storage (idStockage) to the picking shelf (idEtagere).
    ''' A negative quantity swaps the two ids and stores the absolute value, so -4 becomes 4 moved
    ''' from picking back to storage. Zero adds no item.
    ''' </summary>
    Private Sub ValidateMouvement()
        Dim mvt As New MouvementEntrepot With {
            .Nom = tbDescription.Text,
            .TypeMouvement = MvtType.Interne,
            .DateCreation = Now}

        For row As Integer = firstDataRow To lastDataRow
            Dim r As C1.Win.C1FlexGrid.Row = fgResult.Rows(row)

            If r(colDef.data) Is Nothing Then
                ' An empty Qtt cell converts to 0 and adds nothing.
                Dim q As Decimal = r(colDef.Qtt)
                If q > 0 Then
                    Dim iMvt As New MouvementEntrepotItem With {
                        .idArt = CLng(r(colDef.idArt)),
                        .idEtagere = CInt(r(colDef.idEtagerePicking)),
                        .idStockage = CInt(r(colDef.idStockage)),
                        .qtt = q
                    }
                    mvt.MouvementEntrepotItems.Add(iMvt)
                ElseIf q < 0 Then
                    Dim iMvt As New MouvementEntrepotItem With {
                        .idArt = CLng(r(colDef.idArt)),
                        .idStockage = CInt(r(colDef.idEtagerePicking)),
                        .idEtagere = CInt(r(colDef.idStockage)),
                        .qtt = -q
                    }
                    mvt.MouvementEntrepotItems.Add(iMvt)
                End If

            Else

                ' Each shelf with a nonzero qttBon becomes its own item, with the same sign rule
                ' as the single-shelf path.
                Dim e As List(Of EtagereES) = r(colDef.data)
                Dim q = From f In e Where f.qttBon <> 0

                If q.Count = 0 Then
                    Continue For
                End If

                For Each etag In q
                    If etag.qttBon > 0 Then
                        Dim iMvt As New MouvementEntrepotItem With {
                            .idArt = CLng(r(colDef.idArt)),
                            .idEtagere = CInt(r(colDef.idEtagerePicking)),
                            .idStockage = etag.idEtag,
                            .qtt = etag.qttBon
                        }
                        mvt.MouvementEntrepotItems.Add(iMvt)
                    Else
                        Dim iMvt As New MouvementEntrepotItem With {
                            .idArt = CLng(r(colDef.idArt)),
                            .idStockage = CInt(r(colDef.idEtagerePicking)),
                            .idEtagere = etag.idEtag,
                            .qtt = -etag.qttBon
                        }
                        mvt.MouvementEntrepotItems.Add(iMvt)
                    End If

                Next
            End If
        Next

        ' The movement is saved before anything reads mvt.Id, which the validation and printing
        ' steps below both need.
        Try
            Using dc As New dcEntrepotDataContext(gDBConfigMgr.cxString)
                dc.MouvementEntrepots.InsertOnSubmit(mvt)
                dc.SubmitChanges()
            End Using
        Catch ex As Exception
            ' Wrapping the error also stops the method before the auto-validation and printing
            ' steps.
            Throw New cTools.SyvozaException("Erreur de sauvegarde du mouvement d'entrepôt", ex)
        End Try

        Try
            ' By this point the movement is already committed, so a failure here leaves it saved
            ' but not terminated.
            If Me.chkAutoValidate.Checked Then
                cEntrepotTools.TerminateMouvement(mvt.Id)
            End If
        Catch ex As Exception
            Throw New cTools.SyvozaException("Erreur de validation du mouvement d'entrepôt", ex)
        End Try

        ' Prints the saved movement in silent mode through the detail form.
        If Me.chkPrint.Checked Then
            Using dlg As New frmDetailMouvement
                dlg.PrintMode = AutoPrintMode.silent
                dlg.ShowDialog(mvt.Id)
            End Using
        End If

    End Sub

    ''' <summary>
    ''' Typed edits reach ProcessEndEdit through this event; the double-click path calls it
    ''' directly.
    ''' </summary>
    Private Sub fgResult_AfterEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles fgResult.AfterEdit
        ProcessEndEdit(e.Row, e.Col)
    End Sub

    Private Sub btOK_Click(sender As Object, e As EventArgs) Handles btOK.Click
        Me.ValidateMouvement()
    End Sub

    Private Sub btRefresh_Click(sender As Object, e As EventArgs) Handles btRefresh.Click
        ' A refresh runs only when the minimum quantity text is an integer, matching the filter
        ' test in FillGrid.
        If IsInteger(tbMinQtt.Text) Then
            Me.ProcessStartSearch()
        End If
    End Sub

End Class
