' Stand-in : partie du moteur SQL Server Compact qui comprend le T-SQL ; réécrit en SQLite ce que LINQ to SQL (mode Compact) et les scripts de schéma envoient.
Imports System.Text.RegularExpressions

Namespace System.Data.SqlServerCe

    Friend Module TSqlVersSqlite

        ''' <summary>
        ''' Réécrit une instruction T-SQL en SQLite : [dbo]., @@IDENTITY, CONVERT, TOP (n),
        ''' OUTER APPLY (SELECT TOP (1) ...), et dans CREATE TABLE : IDENTITY et textes sans casse.
        ''' </summary>
        Public Function Convertir(sql As String) As String
            Dim s As String = Regex.Replace(sql, "\[dbo\]\.|\bdbo\.", "", RegexOptions.IgnoreCase)
            s = Regex.Replace(s, "@@IDENTITY", "last_insert_rowid()", RegexOptions.IgnoreCase)
            s = ConvertirConvert(s)
            s = ConvertirTop(s)
            s = ConvertirOuterApply(s)
            If Regex.IsMatch(s, "\bCREATE\s+TABLE\b", RegexOptions.IgnoreCase) Then s = ConvertirCreateTable(s)
            Return s
        End Function

        ''' <summary>
        ''' Position de la parenthèse fermante qui équilibre le texte à partir de debut (au niveau 0),
        ''' ou la fin du texte ; les chaînes '...' et les noms [...] sont sautés.
        ''' </summary>
        Private Function FinDeNiveau(s As String, debut As Integer) As Integer
            Dim niveau As Integer = 0
            Dim i As Integer = debut
            While i < s.Length
                Select Case s(i)
                    Case "'"c
                        i = s.IndexOf("'"c, i + 1)
                    Case "["c
                        i = s.IndexOf("]"c, i + 1)
                    Case "("c
                        niveau += 1
                    Case ")"c
                        If niveau = 0 Then Return i
                        niveau -= 1
                End Select
                i += 1
            End While
            Return s.Length
        End Function

        ''' <summary>
        ''' Premier caractère de niveau 0 égal à c à partir de debut, ou -1.
        ''' </summary>
        Private Function CarDeNiveau(s As String, debut As Integer, c As Char) As Integer
            Dim fin As Integer = FinDeNiveau(s, debut)
            Dim niveau As Integer = 0
            Dim i As Integer = debut
            While i < fin
                Select Case s(i)
                    Case "'"c
                        i = s.IndexOf("'"c, i + 1)
                    Case "["c
                        i = s.IndexOf("]"c, i + 1)
                    Case "("c
                        niveau += 1
                    Case ")"c
                        niveau -= 1
                    Case c
                        If niveau = 0 Then Return i
                End Select
                i += 1
            End While
            Return -1
        End Function

        Private Function TypeSqlite(typeTSql As String) As String
            Dim t As String = typeTSql.Trim().ToLowerInvariant()
            If Regex.IsMatch(t, "^(int|bigint|smallint|tinyint|bit)\b") Then Return "INTEGER"
            If Regex.IsMatch(t, "^(decimal|numeric|float|real|money)\b") Then Return "REAL"
            Return "TEXT"
        End Function

        ''' <summary>
        ''' CONVERT(type, expr[, style]) → CAST(expr AS type SQLite).
        ''' </summary>
        Private Function ConvertirConvert(s As String) As String
            Dim m As Match = Regex.Match(s, "\bCONVERT\s*\(", RegexOptions.IgnoreCase)
            While m.Success
                Dim debut As Integer = m.Index + m.Length
                Dim fin As Integer = FinDeNiveau(s, debut)
                Dim virgule As Integer = CarDeNiveau(s, debut, ","c)
                Dim expr As String = s.Substring(virgule + 1, fin - virgule - 1)
                Dim virgule2 As Integer = CarDeNiveau(expr, 0, ","c)
                If virgule2 >= 0 Then expr = expr.Substring(0, virgule2)
                Dim cast As String = "CAST(" & expr.Trim() & " AS " & TypeSqlite(s.Substring(debut, virgule - debut)) & ")"
                s = s.Substring(0, m.Index) & cast & s.Substring(fin + 1)
                m = Regex.Match(s, "\bCONVERT\s*\(", RegexOptions.IgnoreCase)
            End While
            Return s
        End Function

        ''' <summary>
        ''' SELECT [DISTINCT] TOP (n) ... → SELECT [DISTINCT] ... LIMIT n, à la fin de la même (sous-)requête.
        ''' </summary>
        Private Function ConvertirTop(s As String) As String
            Dim re As New Regex("\bSELECT\s+(DISTINCT\s+)?(TOP\s*(\((?<n>[^()]*)\)|(?<n>\d+))\s*)", RegexOptions.IgnoreCase)
            Dim m As Match = re.Match(s)
            While m.Success
                Dim grTop As Group = m.Groups(2)
                Dim fin As Integer = FinDeNiveau(s, grTop.Index + grTop.Length)
                s = s.Substring(0, fin) & " LIMIT " & m.Groups("n").Value & s.Substring(fin)
                s = s.Remove(grTop.Index, grTop.Length)
                m = re.Match(s)
            End While
            Return s
        End Function

        ''' <summary>
        ''' OUTER APPLY (SELECT ... LIMIT 1) AS [tN] : la jointure disparaît et chaque [tN].[col]
        ''' devient la sous-requête scalaire corrélée (SELECT [tN].[col] FROM (SELECT ... LIMIT 1) AS [tN]).
        ''' </summary>
        Private Function ConvertirOuterApply(s As String) As String
            Dim re As New Regex("\s*OUTER\s+APPLY\s*\(", RegexOptions.IgnoreCase)
            Dim m As Match = re.Match(s)
            While m.Success
                Dim debut As Integer = m.Index + m.Length
                Dim fin As Integer = FinDeNiveau(s, debut)
                Dim sousRequete As String = s.Substring(debut, fin - debut)
                Dim mAlias As Match = New Regex("\G\s*AS\s*(\[\w+\])").Match(s, fin + 1)
                Dim nom As String = mAlias.Groups(1).Value
                s = s.Substring(0, m.Index) & s.Substring(mAlias.Index + mAlias.Length)
                s = Regex.Replace(s, Regex.Escape(nom) & "\.\[\w+\]",
                                  Function(c) "(SELECT " & c.Value & " FROM (" & sousRequete & ") AS " & nom & ")")
                m = re.Match(s)
            End While
            Return s
        End Function

        ''' <summary>
        ''' Colonne IDENTITY → INTEGER PRIMARY KEY AUTOINCREMENT (la contrainte PRIMARY KEY de la
        ''' table est alors retirée) ; textes comparés sans casse comme sur SQL Server.
        ''' </summary>
        Private Function ConvertirCreateTable(s As String) As String
            Dim re As New Regex("\b\w+\s+IDENTITY\s*\(\s*\d+\s*,\s*\d+\s*\)", RegexOptions.IgnoreCase)
            If re.IsMatch(s) Then
                s = re.Replace(s, "INTEGER PRIMARY KEY AUTOINCREMENT")
                s = Regex.Replace(s, ",\s*CONSTRAINT\s+\[?\w+\]?\s+PRIMARY\s+KEY\s*\([^()]*\)", "", RegexOptions.IgnoreCase)
            End If
            Return Regex.Replace(s, "(?<!\[)\b(n?(var)?char|ntext|text)\b(\s*\(\s*(\d+|max)\s*\))?", "$0 COLLATE NOCASE", RegexOptions.IgnoreCase)
        End Function

    End Module

End Namespace
