' Stand-in : impression des grilles de l'hôte (Syvoza.slBaseGrid.CGridPrinter) ; le document est écrit en texte
' dans le dossier du réglage DossierImpression. Écrit d'après ses appelants dans src/.
Imports System.Configuration
Imports System.IO
Imports C1.C1Preview
Imports C1.Win.C1FlexGrid

Namespace Syvoza.slBaseGrid

    ''' <summary>
    ''' Document d'impression d'une grille : tableaux d'en-tête, lignes vides, puis les lignes de la
    ''' grille (colonnes visibles, séparées par des tabulations), écrit dans un nouveau fichier .txt.
    ''' </summary>
    Public Class CGridPrinter

        Public Enum PrintStyleEnum
            normalText
            boldText
        End Enum

        Private ReadOnly _grid As C1FlexGrid
        ' Éléments du document dans l'ordre : un RenderTable, ou Nothing pour une ligne vide.
        Private ReadOnly _elements As New List(Of RenderTable)

        Public Sub New(ByVal grid As C1FlexGrid)
            _grid = grid
        End Sub

        ''' <summary>Tableau d'en-tête d'une colonne, rempli par Cells(ligne, 0).Text.</summary>
        Public Function PrepareHeaderTable() As RenderTable
            Return New RenderTable()
        End Function

        ''' <summary>Tableau de nCols colonnes dont la première ligne porte le titre.</summary>
        Public Function PrepareTableCols(ByVal title As String, ByVal nCols As Integer) As RenderTable
            Dim t As New RenderTable()
            t.Cells(0, nCols - 1).Text = ""
            t.Cells(0, 0).Text = title
            Return t
        End Function

        ''' <summary>Ajoute une ligne de textes au tableau (le gras ne se voit pas dans un document texte).</summary>
        Public Sub AddTableColText(ByVal table As RenderTable, ByVal style As PrintStyleEnum, ByVal texts As String())
            Dim r As Integer = table.Rows.Count
            For i As Integer = 0 To texts.Length - 1
                table.Cells(r, i).Text = texts(i)
            Next
        End Sub

        Public Sub AddTableColText(ByVal table As RenderTable, ByVal texts As String())
            AddTableColText(table, PrintStyleEnum.normalText, texts)
        End Sub

        Public Sub AddElement(ByVal table As RenderTable)
            _elements.Add(table)
        End Sub

        Public Sub NewLine()
            _elements.Add(Nothing)
        End Sub

        ''' <summary>Vide le document pour une nouvelle impression.</summary>
        Friend Sub Clear()
            _elements.Clear()
        End Sub

        ''' <summary>Écrit le document (titre, éléments, grille) ; renvoie le chemin du fichier.</summary>
        Friend Function PrintDocument(ByVal title As String) As String
            Dim lines As New List(Of String) From {title, Now.ToString("g"), ""}
            For Each t As RenderTable In _elements
                If t Is Nothing Then
                    lines.Add("")
                    Continue For
                End If
                For r As Integer = 0 To t.Rows.Count - 1
                    Dim cells As New List(Of String)
                    For c As Integer = 0 To t.Cols.Count - 1
                        cells.Add(t.Cells(r, c).Text)
                    Next
                    lines.Add(String.Join(vbTab, cells).TrimEnd(CChar(vbTab)))
                Next
            Next
            lines.Add("")
            For r As Integer = 0 To _grid.Rows.Count - 1
                Dim cells As New List(Of String)
                Dim previous As String = Nothing
                For c As Integer = 0 To _grid.Cols.Count - 1
                    If Not _grid.Cols(c).Visible Then Continue For
                    Dim t As String = CellText(r, c)
                    ' Une ligne fusionnée ne répète pas son texte.
                    cells.Add(If(_grid.Rows(r).AllowMerging AndAlso t <> "" AndAlso t = previous, "", t))
                    previous = t
                Next
                lines.Add(String.Join(vbTab, cells))
            Next

            Dim folder As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, If(ConfigurationManager.AppSettings("DossierImpression"), ""))
            Directory.CreateDirectory(folder)
            Dim baseName As String = Now.ToString("yyyyMMdd-HHmmss") & " " & String.Concat(title.Select(Function(ch) If(Path.GetInvalidFileNameChars().Contains(ch), "_"c, ch)))
            Dim file As String = Path.Combine(folder, baseName & ".txt")
            Dim n As Integer = 1
            While IO.File.Exists(file)
                n += 1
                file = Path.Combine(folder, baseName & " (" & n & ").txt")
            End While
            IO.File.WriteAllLines(file, lines)
            Return file
        End Function

        Private Function CellText(ByVal r As Integer, ByVal c As Integer) As String
            Dim v As Object = _grid(r, c)
            If TypeOf v Is Boolean AndAlso r >= _grid.Rows.Fixed Then Return If(CBool(v), "X", "")
            Return _grid.GetDataDisplay(r, c)
        End Function

    End Class

End Namespace
