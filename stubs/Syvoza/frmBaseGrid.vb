' Stand-in : fiches de base à grille de l'hôte (Syvoza.slBaseGrid.frmBaseGrid, frmBaseRech), écrites d'après leurs appelants dans src/.
Imports System.ComponentModel
Imports C1.Win.C1FlexGrid
Imports Syvoza.slCommun
Imports colType = Syvoza.slCommun.cGridColDesc.gridColType

Namespace Syvoza.slBaseGrid

    ''' <summary>Impression automatique par ShowDialog : print montre la fiche, imprime et la ferme ; silent imprime sans rien montrer.</summary>
    Public Enum AutoPrintMode
        none = 0
        print = 1
        silent = 2
    End Enum

    ''' <summary>
    ''' Fiche à grille : la grille fgResult est bâtie d'après ColList (titres dans la dernière ligne
    ''' fixe, colonnes cachées, modifiables, totalisées), remplie par FillGrid, totalisée par
    ''' ComputeTotal ; double-clic = zoom, saisie contrôlée par AllowStartEdit / ValidateEdit,
    ''' impression par cp.
    ''' </summary>
    Public Class frmBaseGrid
        Inherits Syvoza.slBase.frmBaseDlg

        Protected Friend WithEvents szDialog As C1.Win.C1Sizer.C1Sizer
        Protected Friend WithEvents gbResult As GroupBox
        Protected Friend WithEvents fgResult As C1FlexGrid
        Protected Friend WithEvents btClose As Button
        Protected Friend WithEvents btPrint As Button
        Protected Friend WithEvents C1StatusBar1 As C1.Win.C1Ribbon.C1StatusBar

        ''' <summary>Colonnes de la grille, à fixer avant ShowDialog.</summary>
        Protected Property ColList As List(Of cGridColDesc)
        ''' <summary>Autorise la saisie dans les colonnes modifiables.</summary>
        Protected Property fgAllowEdit As Boolean
        Protected Property fgAllowSorting As AllowSortingEnum = AllowSortingEnum.SingleColumn
        ''' <summary>Regroupement (gardé, sans effet sur cette grille).</summary>
        Protected Property fgAllowGrouping As Boolean
        ''' <summary>Nombre de lignes d'en-tête ; les titres des colonnes vont dans la dernière.</summary>
        Protected Property fixedRows As Integer = 1
        ''' <summary>Colonnes de gauche qui restent visibles au défilement.</summary>
        Protected Property frozenCols As Integer
        ''' <summary>Ligne de total juste sous l'en-tête.</summary>
        Protected Property hasTotalRow As Boolean = True
        ''' <summary>Lance la recherche à l'ouverture.</summary>
        Public Property AutoSearch As Boolean
        Public Property PrintMode As AutoPrintMode = AutoPrintMode.none
        ''' <summary>Imprimante de la fiche (PrepareHeaders y ajoute ses tableaux).</summary>
        Protected ReadOnly Property cp As CGridPrinter

        Private _lastRow As Integer = -1
        ' La grille est bâtie (PrepareGrid) : les changements de ligne sont transmis.
        Private _gridReady As Boolean

        Public Sub New()
            szDialog = New C1.Win.C1Sizer.C1Sizer()
            gbResult = New GroupBox()
            fgResult = New C1FlexGrid()
            btClose = New Button()
            btPrint = New Button()
            C1StatusBar1 = New C1.Win.C1Ribbon.C1StatusBar()
            SuspendLayout()

            fgResult.Name = "fgResult"
            fgResult.Dock = DockStyle.Fill
            fgResult.TabIndex = 0

            gbResult.Name = "gbResult"
            gbResult.Location = New Point(11, 11)
            gbResult.Size = New Size(610, 294)
            gbResult.TabIndex = 0
            gbResult.TabStop = False
            gbResult.Controls.Add(fgResult)

            btPrint.Name = "btPrint"
            btPrint.Text = "Imprimer"
            btPrint.Location = New Point(427, 311)
            btPrint.Size = New Size(94, 31)
            btPrint.TabIndex = 1
            btPrint.UseVisualStyleBackColor = True

            btClose.Name = "btClose"
            btClose.Text = "Fermer"
            btClose.Location = New Point(527, 311)
            btClose.Size = New Size(94, 31)
            btClose.TabIndex = 2
            btClose.UseVisualStyleBackColor = True

            szDialog.Name = "szDialog"
            szDialog.Dock = DockStyle.Fill
            szDialog.Size = New Size(630, 348)
            szDialog.Controls.Add(gbResult)
            szDialog.Controls.Add(btPrint)
            szDialog.Controls.Add(btClose)

            C1StatusBar1.Name = "C1StatusBar1"

            Controls.Add(szDialog)
            Controls.Add(C1StatusBar1)
            FormBorderStyle = FormBorderStyle.Sizable
            MaximizeBox = True
            MinimizeBox = True
            ClientSize = New Size(630, 371)
            KeyPreview = True
            ResumeLayout(False)
            PerformLayout()

            cp = New CGridPrinter(fgResult)
        End Sub

#Region "Lignes"

        ''' <summary>Ligne de total (-1 sans ligne de total).</summary>
        Protected ReadOnly Property totalRow As Integer
            Get
                Return If(hasTotalRow, fixedRows, -1)
            End Get
        End Property

        Protected ReadOnly Property firstDataRow As Integer
            Get
                Return fixedRows + If(hasTotalRow, 1, 0)
            End Get
        End Property

        Protected ReadOnly Property lastDataRow As Integer
            Get
                Return fgResult.Rows.Count - 1
            End Get
        End Property

        Protected ReadOnly Property dataRows As Integer
            Get
                Return Math.Max(0, fgResult.Rows.Count - firstDataRow)
            End Get
        End Property

        Protected Function AddRow() As Row
            Return fgResult.Rows.Add()
        End Function

        Protected Function InsertRow(ByVal index As Integer) As Row
            Return fgResult.Rows.Insert(index)
        End Function

        Protected Sub DeleteRow(ByVal r As Integer)
            fgResult.Rows.Remove(r)
            ComputeTotal()
            ' Comme un changement de ligne : les règles de la fiche valent pour la ligne qui est venue sous le curseur.
            _lastRow = fgResult.Row
            ChangeRowPosition()
        End Sub

#End Region

#Region "Ouverture, recherche, total"

        ''' <summary>
        ''' Options, grille, recherche si AutoSearch, LoadDialog, puis la fiche modale (ou l'impression
        ''' seule selon PrintMode) ; les options sont gardées à la fermeture.
        ''' </summary>
        Public Shadows Function ShowDialog() As DialogResult
            LoadDialogOptions()
            PrepareGrid()
            If AutoSearch Then ProcessStartSearch()
            LoadDialog()
            Dim res As DialogResult
            If PrintMode = AutoPrintMode.silent Then
                PrintGrid()
                res = DialogResult.OK
            Else
                res = MyBase.ShowDialog()
            End If
            SaveDialogOptions()
            Return res
        End Function

        Protected Overrides Sub OnLoad(ByVal e As EventArgs)
            ' La barre d'état prend sa bande en bas avant que szDialog remplisse le reste, même
            ' quand la fiche a mis szDialog derrière elle.
            C1StatusBar1.SendToBack()
            MyBase.OnLoad(e)
        End Sub

        Protected Overrides Sub OnShown(ByVal e As EventArgs)
            MyBase.OnShown(e)
            If PrintMode = AutoPrintMode.print Then
                BeginInvoke(New Action(Sub()
                                           PrintGrid()
                                           DialogResult = DialogResult.OK
                                       End Sub))
            End If
        End Sub

        ''' <summary>Bâtit les colonnes d'après ColList et vide la grille.</summary>
        Protected Overridable Sub PrepareGrid()
            With fgResult
                .AllowSorting = fgAllowSorting
                .Rows.Count = 0
                .Rows.Fixed = fixedRows
                .Rows.Frozen = If(hasTotalRow, 1, 0)
                .Cols.Count = 0
                .Cols.Count = ColList.Count
                .Cols.Fixed = 0
                .Cols.Frozen = frozenCols
                .Rows.Count = firstDataRow
                For i As Integer = 0 To ColList.Count - 1
                    Dim d As cGridColDesc = ColList(i)
                    With .Cols(i)
                        .Visible = d.Visible AndAlso (d.Flags And 1) = 0 AndAlso d.ColType <> colType.colHidden
                        .DataType = ColDataType(d.ColType)
                        .Format = ColFormat(d.ColType)
                    End With
                    .Item(fixedRows - 1, i) = d.Caption
                Next
                If hasTotalRow Then
                    With .Rows(totalRow).Style
                        .BackColor = Color.LightYellow
                        .Font = New Font(fgResult.Font, FontStyle.Bold)
                    End With
                End If
            End With
            _gridReady = True
        End Sub

        Private Shared Function ColDataType(ByVal t As colType) As Type
            Select Case t
                Case colType.colText
                    Return GetType(String)
                Case colType.colInt
                    Return GetType(Integer)
                Case colType.colLong
                    Return GetType(Long)
                Case colType.colDecimal, colType.colDecimal2D
                    Return GetType(Decimal)
                Case colType.colBoolean
                    Return GetType(Boolean)
                Case colType.colDateHeure, colType.colDate
                    Return GetType(Date)
                Case Else
                    Return Nothing
            End Select
        End Function

        Private Shared Function ColFormat(ByVal t As colType) As String
            Select Case t
                Case colType.colDecimal2D : Return "0.00"
                Case colType.colDate : Return "d"
                Case colType.colDateHeure : Return "g"
                Case Else : Return Nothing
            End Select
        End Function

        ''' <summary>Remplit les lignes de données ; renvoie leur nombre.</summary>
        Protected Overridable Function FillGrid() As Integer
            Return 0
        End Function

        ''' <summary>Avant la recherche ; False l'annule.</summary>
        Protected Overridable Function PreProcessSearch() As Boolean
            Return True
        End Function

        ''' <summary>Après la recherche.</summary>
        Protected Overridable Function PostProcessSearch() As Boolean
            Return True
        End Function

        ''' <summary>Après la première recherche, avant l'affichage.</summary>
        Protected Overridable Sub LoadDialog()
        End Sub

        ''' <summary>
        ''' Vide les lignes de données, les remplit par FillGrid, calcule le total et ajuste les
        ''' colonnes ; la ligne courante va sur la première ligne de données.
        ''' </summary>
        Public Sub ProcessStartSearch()
            If Not PreProcessSearch() Then Return
            Cursor = Cursors.WaitCursor
            Try
                fgResult.Rows.Count = firstDataRow
                If hasTotalRow Then
                    For c As Integer = 0 To fgResult.Cols.Count - 1
                        fgResult(totalRow, c) = Nothing
                    Next
                End If
                Dim n As Integer = FillGrid()
                ComputeTotal()
                fgResult.AutoSizeCols()
                If fgResult.Row < firstDataRow AndAlso dataRows > 0 Then fgResult.Row = firstDataRow
                SearchDone(n)
            Finally
                Cursor = Cursors.Default
            End Try
            ' Les lignes ont changé : la ligne courante est à reprendre.
            _lastRow = fgResult.Row
            ChangeRowPosition()
            PostProcessSearch()
        End Sub

        ''' <summary>Fin de recherche (n = nombre renvoyé par FillGrid).</summary>
        Friend Overridable Sub SearchDone(ByVal n As Integer)
            C1StatusBar1.Text = dataRows & " ligne(s)"
        End Sub

        ''' <summary>Somme, dans la ligne de total, des colonnes à option 2 sur les lignes de données.</summary>
        Protected Overridable Sub ComputeTotal()
            If Not hasTotalRow OrElse fgResult.Rows.Count <= totalRow Then Return
            For c As Integer = 0 To ColList.Count - 1
                If (ColList(c).Flags And 2) = 0 Then Continue For
                Dim s As Decimal = 0
                For r As Integer = firstDataRow To lastDataRow
                    Dim v As Object = fgResult(r, c)
                    If v IsNot Nothing AndAlso Not TypeOf v Is Boolean AndAlso IsNumeric(v) Then s += CDec(v)
                Next
                fgResult(totalRow, c) = s
            Next
        End Sub

#End Region

#Region "Saisie, zoom, ligne courante"

        ''' <summary>Zoom sur une ligne de données (double-clic).</summary>
        Protected Overridable Sub ZoomGrid(ByVal gridRow As Row)
        End Sub

        ''' <summary>Double-clic sur une cellule hors édition ; par défaut, zoom sur une ligne de données.</summary>
        Protected Overridable Sub DoubleClickGrid(ByVal r As Integer, ByVal c As Integer)
            If r >= firstDataRow AndAlso r <= lastDataRow Then ZoomGrid(fgResult.Rows(r))
        End Sub

        ''' <summary>Une cellule de données peut-elle être modifiée ? Par défaut : colonne modifiable et fgAllowEdit.</summary>
        Protected Overridable Function AllowStartEdit(ByVal r As Integer, ByVal c As Integer) As Boolean
            Dim d As cGridColDesc = ColList(c)
            Return ((d.Flags And 4) <> 0 OrElse d.AllowEdit) AndAlso fgAllowEdit
        End Function

        ''' <summary>Contrôle de la saisie (fgResult.Editor.Text) ; False garde l'ancienne valeur.</summary>
        Protected Overridable Function ValidateEdit(ByVal r As Integer, ByVal c As Integer, ByVal cbState As CheckEnum) As Boolean
            Return True
        End Function

        ''' <summary>La ligne courante a changé.</summary>
        Protected Overridable Sub ChangeRowPosition()
        End Sub

        Private Sub fgResult_StartEdit(ByVal sender As Object, ByVal e As RowColEventArgs) Handles fgResult.StartEdit
            If e.Row < firstDataRow OrElse e.Col >= ColList.Count OrElse Not AllowStartEdit(e.Row, e.Col) Then e.Cancel = True
        End Sub

        Private Sub fgResult_ValidateEdit(ByVal sender As Object, ByVal e As ValidateEditEventArgs) Handles fgResult.ValidateEdit
            If Not ValidateEdit(e.Row, e.Col, e.Checkbox) Then e.Cancel = True
        End Sub

        Private Sub fgResult_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles fgResult.DoubleClick
            If fgResult.Editor IsNot Nothing Then Return
            Dim r As Integer = fgResult.MouseRow
            Dim c As Integer = fgResult.MouseCol
            If r >= fixedRows AndAlso c >= 0 Then DoubleClickGrid(r, c)
        End Sub

        Private Sub fgResult_RowColChange(ByVal sender As Object, ByVal e As EventArgs) Handles fgResult.RowColChange
            If Not _gridReady OrElse fgResult.Row = _lastRow Then Return
            _lastRow = fgResult.Row
            ChangeRowPosition()
        End Sub

#End Region

#Region "Options, impression, divers"

        ''' <summary>Garde les options du dialogue (gDialogOptMgr).</summary>
        Protected Overridable Sub SaveDialogOptions()
        End Sub

        ''' <summary>Relit les options du dialogue (gDialogOptMgr).</summary>
        Protected Overridable Sub LoadDialogOptions()
        End Sub

        ''' <summary>Tableaux d'en-tête du document imprimé (cp.AddElement...).</summary>
        Protected Overridable Sub PrepareHeaders()
        End Sub

        ''' <summary>Imprime la fiche : en-têtes puis grille, dans un fichier texte.</summary>
        Private Sub PrintGrid()
            cp.Clear()
            PrepareHeaders()
            Dim file As String = cp.PrintDocument(Text)
            C1StatusBar1.Text = "Imprimé : " & file
        End Sub

        Protected Sub SetIcon(ByVal img As Image)
            Try
                Icon = System.Drawing.Icon.FromHandle(New Bitmap(img).GetHicon())
            Catch ex As Exception When TypeOf ex Is ArgumentException OrElse TypeOf ex Is NotImplementedException OrElse TypeOf ex Is System.Runtime.InteropServices.ExternalException
                ' Icône par défaut si l'image ne se convertit pas.
            End Try
        End Sub

        ''' <summary>Pendant l'édition d'une cellule, les touches vont à l'éditeur seul, pas aux raccourcis de la fiche.</summary>
        Protected Overrides Function ProcessKeyPreview(ByRef m As Message) As Boolean
            If fgResult.Editor IsNot Nothing Then Return False
            Return MyBase.ProcessKeyPreview(m)
        End Function

        Private Sub btClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btClose.Click
            Close()
        End Sub

        Private Sub btPrint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btPrint.Click
            PrintGrid()
        End Sub

#End Region

    End Class

    ''' <summary>Fiche de recherche : critères (elemSel), bouton Rechercher, message « aucun résultat ».</summary>
    Public Class frmBaseRech
        Inherits frmBaseGrid

        Protected Friend WithEvents elemSel As Panel
        Protected Friend WithEvents lblNoResult As Label
        Protected Friend WithEvents btSearch As Button

        Public Sub New()
            elemSel = New Panel()
            lblNoResult = New Label()
            btSearch = New Button()
            szDialog.SuspendLayout()

            elemSel.Name = "elemSel"
            elemSel.Location = New Point(11, 11)
            elemSel.Size = New Size(500, 50)
            elemSel.TabIndex = 3

            btSearch.Name = "btSearch"
            btSearch.Text = "Rechercher"
            btSearch.Location = New Point(527, 11)
            btSearch.Size = New Size(94, 28)
            btSearch.TabIndex = 4
            btSearch.UseVisualStyleBackColor = True

            lblNoResult.Name = "lblNoResult"
            lblNoResult.Text = "Aucun résultat"
            lblNoResult.ForeColor = Color.Red
            lblNoResult.Location = New Point(527, 42)
            lblNoResult.Size = New Size(94, 20)
            lblNoResult.Visible = False

            gbResult.Location = New Point(11, 67)
            gbResult.Size = New Size(610, 238)
            szDialog.Controls.Add(elemSel)
            szDialog.Controls.Add(btSearch)
            szDialog.Controls.Add(lblNoResult)
            szDialog.ResumeLayout(False)
        End Sub

        Friend Overrides Sub SearchDone(ByVal n As Integer)
            MyBase.SearchDone(n)
            lblNoResult.Visible = (dataRows = 0)
        End Sub

        Private Sub btSearch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btSearch.Click
            ProcessStartSearch()
        End Sub

        ''' <summary>Garde les valeurs des critères de recherche.</summary>
        Protected Overrides Sub SaveDialogOptions()
            MyBase.SaveDialogOptions()
            For Each ctl As Control In elemSel.Controls
                Syvoza.slBase.defs.gDialogOptMgr.SetOption(Me, ctl)
            Next
        End Sub

        ''' <summary>Remet les valeurs gardées des critères de recherche.</summary>
        Protected Overrides Sub LoadDialogOptions()
            MyBase.LoadDialogOptions()
            For Each ctl As Control In elemSel.Controls
                Dim courant As Object = If(TypeOf ctl Is CheckBox, CObj(DirectCast(ctl, CheckBox).Checked), ctl.Text)
                Syvoza.slBase.defs.gDialogOptMgr.GetOption(Me, ctl, courant)
            Next
        End Sub

    End Class

End Namespace
