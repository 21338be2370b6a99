' Stand-in : outils de saisie article de l'hôte (Syvoza.slCommun.Utils), cherchant dans la table Articles de l'hôte ; écrit d'après ses appelants dans src/.
Imports Syvoza.slTools

Namespace Syvoza.slCommun

    Public Class Utils

        ''' <summary>
        ''' Demande un code article (code ou EAN) et cherche l'article. Donne son id et son EAN.
        ''' Faux si l'utilisateur annule ou si l'article est inconnu (avec un message).
        ''' </summary>
        Public Shared Function GetCode(ByRef idArt As Long, ByRef codeArt As String) As Boolean
            Dim code As String = cTools.GetInput("Code article", 50, codeArt)
            If code Is Nothing Then Return False
            code = code.Trim()
            Using cx = cHostDb.OpenConnection()
                Using rd = cHostDb.CreateCommand(cx, "SELECT id, ean FROM Articles WHERE code = @code OR ean = @code", "@code", code).ExecuteReader()
                    If Not rd.Read() Then
                        SyvozaMessage.Show("Article inconnu : " & code, "Code article")
                        Return False
                    End If
                    idArt = Convert.ToInt64(rd(0))
                    codeArt = If(rd.IsDBNull(1), "", CStr(rd(1)))
                End Using
            End Using
            Return True
        End Function

    End Class

End Namespace
