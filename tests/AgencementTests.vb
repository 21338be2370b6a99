Imports Xunit
Imports C1.Win.C1FlexGrid
Imports extEntrepot
Imports Col = extEntrepot.frmAgencement.ColDef

''' <summary>
''' Agencement (frmAgencement) puis règles de renommage et de suppression. Chaque test
''' part de l'allée A (id 1), sa rangée 01 (id 1), ses étagères A011 (id 1, picking, EAN) et A012 (id 2).
''' </summary>
Public Class AgencementTests
    Inherits BaseTest

    ''' <summary>
    ''' xUnit builds a new instance for each fact, so this seed runs before every test. The ids 1
    ''' and 2 that tests pass straight to cEntrepotTools or to SQL rely on these rows.
    ''' </summary>
    Public Sub New()
        Ajoute("AlleeEntrepot", "Code, IdSecteur", "A", 1)
        Ajoute("RangeeEntrepot", "Code, IdAllee", "01", 1)
        Ajoute("EtagereEntrepot", "Code, EAN, Picking, IdRangee", "A011", "3700000000011", True, 1)
        Ajoute("EtagereEntrepot", "Code, EAN, Picking, IdRangee", "A012", Nothing, False, 1)
    End Sub

    ''' <summary>Insère une ligne (valeurs en paramètres) et rend son id.</summary>
    Private Function Ajoute(table As String, colonnes As String, ParamArray valeurs As Object()) As Integer
        ' Placeholders follow the value positions, so three values give "@p0, @p1, @p2". Table and
        ' column names are formatted into the text, while values, Nothing included, travel as
        ' parameters.
        Sql(String.Format("INSERT INTO {0} ({1}) VALUES ({2})", table, colonnes, String.Join(", ", valeurs.Select(Function(v, i) "@p" & i))), valeurs)
        ' The id is read back as MAX(Id) right after the insert, which is the new row's id as long
        ' as ids only grow.
        Return CInt(Sql("SELECT MAX(Id) FROM " & table))
    End Function

    Private Shared Function Grille(f As Form) As C1FlexGrid
        Return CType(Champ(f, "fgResult"), C1FlexGrid)
    End Function

    ''' <summary>Clic droit sur la ligne : le menu contextuel de la grille s'ouvre (HandleContextMenu).</summary>
    Private Shared Function Menu(f As Form, ligne As Integer) As ToolStripItemCollection
        Dim g = Grille(f)
        ' Column 0's rectangle locates the row. The right button is pressed two pixels inside its
        ' top-left corner, so the grid selects that row before the menu shows. The returned items
        ' then reflect that row, as with mnuEtagereAdd on an allée.
        Dim rc = CType(Appeler(g, "CellRect", ligne, 0), Rectangle)
        Appeler(g, "OnMouseDown", New MouseEventArgs(MouseButtons.Right, 1, rc.X + 2, rc.Y + 2, 0))
        g.ContextMenuStrip.Show(g, rc.Location)
        Return g.ContextMenuStrip.Items
    End Function

    Private Shared Sub Saisir(f As Form, nom As String, texte As String)
        Find(Of TextBox)(f, Function(t) t.Name = nom).Text = texte
    End Sub

    ''' <summary>Étape : tape le code dans FrmAddElement puis clique OK.</summary>
    Private Shared Function Code(texte As String) As Action(Of Form)
        ' It is returned as a step so it can sit in a Modal.Run sequence, or be called directly on
        ' a form as in the EAN step.
        Return Sub(d)
                   Saisir(d, "tbCode", texte)
                   Click("OK")(d)
               End Sub
    End Function

    ''' <summary>Étape : lit le message de refus (SyvozaMessage) et clique OK.</summary>
    Private refus As String
    ''' <summary>
    ''' The text goes into the refus field, so when several refusals occur the assertion sees only
    ''' the last one.
    ''' </summary>
    Private Function Refus_OK() As Action(Of Form)
        Return Sub(m)
                   refus = Find(Of Label)(m, Function(l) l.Name = "lblText").Text
                   Click("OK")(m)
               End Sub
    End Function

    <Fact>
    Public Sub ArbreDesAlleesRangeesEtageresDuSecteur()
        Dim s2 = Ajoute("SecteurEntrepot", "Code, Nom, IdDepot", "2", "Réserve", 1)
        Ajoute("AlleeEntrepot", "Code, IdSecteur", "Z", s2)
        Dim lignes As New List(Of Object()), styles As Object() = Nothing
        Using f As New frmAgencement()
            Modal.Run(Function() f.ShowDialog(),
                Sub(x)
                    Dim g = Grille(x)
                    ' Rows start at 1 to skip the header, and Range(0, Col.LastCol) reads LastCol
                    ' columns. Each expected array below has eleven entries, one per column read.
                    lignes.AddRange(Enumerable.Range(1, g.Rows.Count - 1).Select(Function(r) Enumerable.Range(0, Col.LastCol).Select(Function(c) g(r, c)).ToArray()))
                    ' The first three entries are the expected styles (allée, rangée, none). The
                    ' last three are the first cell style of rows 1 to 3, where FirstOrDefault
                    ' gives Nothing for an empty style array.
                    styles = {Champ(x, "styleAllee"), Champ(x, "styleRangee"), Nothing,
                              CType(Champ(g.Rows(1), "_styles"), CellStyle())(0), CType(Champ(g.Rows(2), "_styles"), CellStyle())(0), CType(Champ(g.Rows(3), "_styles"), CellStyle()).FirstOrDefault()}
                    x.Close()
                End Sub)
        End Using
        Assert.Equal(4, lignes.Count)   ' l'allée Z du secteur 2 n'y est pas
        ' By these rows, allée and rangée codes sit in columns 0 and 1 and again in column 10. An
        ' étagère's suffix, code, EAN and picking fill columns 2 to 5. Columns 7, 8 and 9 hold the
        ' étagère, allée and rangée ids, giving 1, 1, 1 for A011.
        Assert.Equal({"A", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, 1, Nothing, "A"}, lignes(0))
        Assert.Equal({Nothing, "01", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, 1, 1, "01"}, lignes(1))
        Assert.Equal({Nothing, Nothing, "1", "A011", "3700000000011", True, Nothing, 1, 1, 1, Nothing}, lignes(2))
        ' For A012 only the columns that differ from A011 are checked: suffix "2", code, picking
        ' False and étagère id 2.
        Assert.Equal({"2", "A012", False, 2}, {lignes(3)(2), lignes(3)(3), lignes(3)(5), lignes(3)(7)})
        ' The comparison is pairwise: row 1 must carry styleAllee, row 2 styleRangee, and row 3 no
        ' first-cell style.
        Assert.Equal(styles.Take(3), styles.Skip(3))   ' lignes d'allée et de rangée stylées, étagère non
    End Sub

    <Fact>
    Public Sub AjouteModifieEtSupprimeUnSecteur()
        Dim s2 = Ajoute("SecteurEntrepot", "Code, Nom, IdDepot", "2", "Réserve", 1)
        ' Allée Z belongs to sector 2, so deleting that sector shows where its allées go.
        Dim z = Ajoute("AlleeEntrepot", "Code, IdSecteur", "Z", s2)
        Dim nomLu As String = Nothing
        Using f As New frmAgencement()
            Dim cb As ComboBox = Nothing
            Modal.Run(Function() f.ShowDialog(),
                Sub(x)
                    ' The combo is kept from the first step because later steps on the main form
                    ' select a sector through it.
                    cb = CType(Champ(x, "cbSecteurs"), ComboBox)
                    Click("Ajouter")(x)
                End Sub,
                Sub(d)
                    Saisir(d, "tbCode", "3")
                    Saisir(d, "tbNom", "Quai")
                    Click("OK")(d)
                End Sub,
                Sub(x)
                    ' Selecting sector 2 by value makes Modifier open the dialog on it. nomLu then
                    ' shows that the dialog arrives filled with the stored name Réserve.
                    cb.SelectedValue = s2
                    Click("Modifier")(x)
                End Sub,
                Sub(d)
                    nomLu = Find(Of TextBox)(d, Function(t) t.Name = "tbNom").Text
                    Saisir(d, "tbNom", "Réserve nord")
                    Click("OK")(d)
                End Sub,
                Sub(x)
                    Assert.Equal("Réserve nord", cb.Text)
                    ' Sector 2 is still selected, so this deletes it with no dialog step. Only the
                    ' second Supprimer, on sector 1, gives the refusal that Refus_OK reads next.
                    Click("Supprimer")(x)
                    cb.SelectedValue = 1
                    Click("Supprimer")(x)
                End Sub,
                Refus_OK(),
                Sub(x) x.Close())
        End Using
        Assert.Equal("Réserve", nomLu)
        Assert.Equal("Impossible d'effacer le secteur par défaut", refus)
        Assert.Equal("1,3", Sql("SELECT group_concat(Code) FROM SecteurEntrepot"))
        Assert.Equal("Quai", Sql("SELECT Nom FROM SecteurEntrepot WHERE Code = '3' AND IdDepot = 1"))
        ' Les allées du secteur supprimé passent dans le secteur par défaut.
        Assert.Equal(1L, Sql("SELECT IdSecteur FROM AlleeEntrepot WHERE Id = @p0", z))
    End Sub

    <Fact>
    Public Sub AjouteAlleeRangeeEtagereParLeMenu()
        ' etagereSurAllee starts True, so the assertion fails if the menu step never reads the
        ' item.
        Dim codes As New List(Of String), etagereSurAllee As Boolean = True
        Using f As New frmAgencement()
            ' Row 1 is allée A. The first Code step types "A", which is refused while the add
            ' dialog stays open. Refus_OK closes the refusal box, and the next Code step retypes
            ' "B" in that same dialog.
            Modal.Run(Function() f.ShowDialog(),
                Sub(x) Menu(x, 1)("mnu_AlleeAdd").PerformClick(),
                Code("A"),   ' existe déjà : refusé, le dialogue reste ouvert
                Refus_OK(),
                Code("B"),
                Sub(x)
                    Dim m = Menu(x, Grille(x).FindRow("B", 1, Col.Allee, False))
                    etagereSurAllee = m("mnuEtagereAdd").Enabled   ' pas de rangée où la mettre
                    m("mnu_RangeeAdd").PerformClick()
                End Sub,
                Code("02"),
                Sub(x) Menu(x, Grille(x).FindRow("02", 1, Col.Rangee, False))("mnuEtagereAdd").PerformClick(),
                Sub(d)
                    ' The shelf typed as "3" under rangée 02 of allée B is stored as B023. That is
                    ' the allée code, then the rangée code, then the typed part, saved with this
                    ' EAN and picking set.
                    Saisir(d, "tbEAN", "3700000000023")
                    Find(Of CheckBox)(d).Checked = True
                    Code("3")(d)
                End Sub,
                Sub(x)
                    Dim g = Grille(x)
                    ' Each row fills only its own level's columns. So the concatenation gives "A"
                    ' for an allée row, "01" for a rangée row and the full code for an étagère
                    ' row.
                    codes.AddRange(Enumerable.Range(1, g.Rows.Count - 1).Select(Function(r) g.GetDataDisplay(r, Col.Allee) & g.GetDataDisplay(r, Col.Rangee) & g.GetDataDisplay(r, Col.Code)))
                    x.Close()
                End Sub)
        End Using
        Assert.Equal("Ce code existe déjà", refus)
        Assert.False(etagereSurAllee)
        Assert.Equal({"A", "01", "A011", "A012", "B", "02", "B023"}, codes)
        Assert.Equal(True, Sql("SELECT Picking FROM EtagereEntrepot WHERE Code = 'B023' AND EAN = '3700000000023'"))
    End Sub

    <Fact>
    Public Sub RenommeAlleeEtEtagere()
        Using f As New frmAgencement()
            ' mnuEdit on row 1 renames allée A to C, which turns its shelves into C011 and C012.
            ' Row 3 is then the first shelf, and answering "2" would make it C012, which already
            ' exists.
            Modal.Run(Function() f.ShowDialog(),
                Sub(x) Menu(x, 1)("mnuEdit").PerformClick(),
                Repondre("C"),
                Sub(x) Appeler(x, "ZoomGrid", Grille(x).Rows(3)),   ' double-clic sur l'étagère C011
                Repondre("2"),   ' C012 existe : refusé
                Refus_OK(),
                Sub(x) x.Close())
        End Using
        Assert.Equal("Erreur lors du renommage. Vérifiez que le code n'existe pas déjà", refus)
        Assert.Equal("C", Sql("SELECT Code FROM AlleeEntrepot WHERE Id = 1"))
        ' Ordering by Id keeps the first shelf first: it became C011 and kept that name after the
        ' refused rename.
        Assert.Equal("C011,C012", Sql("SELECT group_concat(Code) FROM (SELECT Code FROM EtagereEntrepot ORDER BY Id)"))
    End Sub

    <Fact>
    Public Sub SupprimeEtagereMaisPasAlleeAvecStock()
        ' Stock on étagère 1 (A011) is what blocks deleting allée A, while A012 holds none.
        Sql("INSERT INTO RangementEntrepot (idEtag, idArt, qtt, lastChange) VALUES (1, 1, 5, @p0)", New Date(2024, 5, 2))
        Using f As New frmAgencement()
            Modal.Run(Function() f.ShowDialog(),
                Sub(x)
                    ' Deleting the empty shelf A012 needs no dialog step. The second delete, on
                    ' allée row 1, produces the refusal that Refus_OK closes.
                    Menu(x, Grille(x).FindRow("A012", 1, Col.Code, False))("mnuDelete").PerformClick()
                    Menu(x, 1)("mnuDelete").PerformClick()
                End Sub,
                Refus_OK(),
                Sub(x)
                    ' -1 shows that A012's row left the grid while the form stayed open.
                    Assert.Equal(-1, Grille(x).FindRow("A012", 1, Col.Code, False))
                    x.Close()
                End Sub)
        End Using
        Assert.Equal("Cette allée contient du stock ou est utilisée dans un mouvement de stock", refus)
        Assert.Equal("A011", Sql("SELECT group_concat(Code) FROM EtagereEntrepot"))
        Assert.Equal(1L, Sql("SELECT COUNT(*) FROM AlleeEntrepot"))
    End Sub

    <Fact>
    Public Sub ClicSurPickingBasculeLEtagere()
        Dim valeur As Object = Nothing
        Using f As New frmAgencement()
            Modal.Run(Function() f.ShowDialog(),
                Sub(x)
                    Dim g = Grille(x)
                    ' Row 4 follows the rows for allée A, rangée 01 and A011. The press lands at
                    ' the centre of the picking cell, and OnClick then toggles the value.
                    Dim rc = CType(Appeler(g, "CellRect", 4, Col.Picking), Rectangle)   ' A012, sans picking
                    Appeler(g, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, rc.X + rc.Width \ 2, rc.Y + rc.Height \ 2, 0))
                    Appeler(g, "OnClick", EventArgs.Empty)
                    valeur = g(4, Col.Picking)
                    x.Close()
                End Sub)
        End Using
        Assert.Equal(True, valeur)
        Assert.Equal(True, Sql("SELECT Picking FROM EtagereEntrepot WHERE Id = 2"))
    End Sub

    <Fact>
    Public Sub RenommageRefuseUnCodeExistant()
        ' Each added row sets up one collision: rangée 02 next to 01, allée B next to A in sector
        ' 1, and sector 2's allée Z with shelf Z011, whose code starts with the allée code.
        Dim rangee2 = Ajoute("RangeeEntrepot", "Code, IdAllee", "02", 1)
        Dim b = Ajoute("AlleeEntrepot", "Code, IdSecteur", "B", 1)
        Dim s2 = Ajoute("SecteurEntrepot", "Code, Nom, IdDepot", "2", "Réserve", 1)
        Dim z = Ajoute("AlleeEntrepot", "Code, IdSecteur", "Z", s2)
        Dim z01 = Ajoute("RangeeEntrepot", "Code, IdAllee", "01", z)
        Dim z011 = Ajoute("EtagereEntrepot", "Code, Picking, IdRangee", "Z011", False, z01)
        Assert.False(cEntrepotTools.RenameAllee(b, "A"))          ' allée A dans le même secteur
        Assert.False(cEntrepotTools.RenameRangee(rangee2, "01"))  ' rangée 01 dans la même allée
        Assert.False(cEntrepotTools.RenameEtagere(2, "1"))        ' A011 existe
        Assert.False(cEntrepotTools.RenameAllee(z, "A"))          ' Z011 deviendrait A011, qui existe dans le dépôt
        ' All four refused renames leave every code unchanged.
        Assert.Equal("B,02,A012,Z", String.Join(",", Sql("SELECT Code FROM AlleeEntrepot WHERE Id = @p0", b),
                                                      Sql("SELECT Code FROM RangeeEntrepot WHERE Id = @p0", rangee2),
                                                      Sql("SELECT Code FROM EtagereEntrepot WHERE Id = 2"),
                                                      Sql("SELECT Code FROM AlleeEntrepot WHERE Id = @p0", z)))
        ' Un code d'allée n'est unique que dans son secteur : Z devient B et Z011 B011.
        Assert.True(cEntrepotTools.RenameAllee(z, "B"))
        ' The shelf code follows its allée's new code, with Z replaced by B.
        Assert.Equal("B011", Sql("SELECT Code FROM EtagereEntrepot WHERE Id = @p0", z011))
    End Sub

    <Fact>
    Public Sub SuppressionRefuseeParStockOuLigneDeMouvement()
        ' Stock on étagère 1 (A011) blocks deleting both A011 and its rangée 01.
        Sql("INSERT INTO RangementEntrepot (idEtag, idArt, qtt, lastChange) VALUES (1, 1, 5, @p0)", New Date(2024, 5, 2))
        ' The inner Ajoute runs first, so the new allée B's id becomes the IdAllee of this rangée
        ' 01.
        Dim b01 = Ajoute("RangeeEntrepot", "Code, IdAllee", "01", Ajoute("AlleeEntrepot", "Code, IdSecteur", "B", 1))
        Dim b011 = Ajoute("EtagereEntrepot", "Code, Picking, IdRangee", "B011", False, b01)
        Dim b012 = Ajoute("EtagereEntrepot", "Code, Picking, IdRangee", "B012", False, b01)
        Dim b013 = Ajoute("EtagereEntrepot", "Code, Picking, IdRangee", "B013", False, b01)
        Dim mvt = Ajoute("MouvementEntrepot", "Nom, TypeMouvement, DateCreation, Termine, IsGroupement", "Transfert", 2, New Date(2024, 5, 2), False, False)
        ' The movement line names b011 as idEtagere and b012 as idStockage, so each column blocks
        ' deletion on its own. Nothing refers to b013.
        Ajoute("MouvementEntrepotItem", "idMouvement, idArt, idEtagere, idStockage, qtt", mvt, 1, b011, b012, 3)
        Assert.False(cEntrepotTools.DeleteEtagere(1))     ' stock
        Assert.False(cEntrepotTools.DeleteRangee(1))
        Assert.False(cEntrepotTools.DeleteEtagere(b011))  ' idEtagere d'une ligne de mouvement
        Assert.False(cEntrepotTools.DeleteEtagere(b012))  ' idStockage d'une ligne de mouvement
        Assert.True(cEntrepotTools.DeleteEtagere(b013))
        Assert.Equal("A011,A012,B011,B012", Sql("SELECT group_concat(Code) FROM (SELECT Code FROM EtagereEntrepot ORDER BY Id)"))
        ' Two rangées remain: 01 under A and 01 under B.
        Assert.Equal(2L, Sql("SELECT COUNT(*) FROM RangeeEntrepot"))
    End Sub
End Class
