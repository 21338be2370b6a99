' Stand-in : informations article de l'hôte (Syvoza.slCommun.cArtInfo), lues dans la table Articles de l'hôte ; écrit d'après ses appelants dans src/.

Namespace Syvoza.slCommun

    Public Class cArtInfo

        ''' <summary>
        ''' Renvoie la désignation de l'article idArt ("" s'il est inconnu) ; donne aussi son id et son EAN.
        ''' </summary>
        Public Shared Function GetArtInfo(ByVal idArt As Long, Optional ByRef idArtTrouve As Long = 0, Optional ByRef EAN As String = "") As String
            Using cx = cHostDb.OpenConnection()
                Using rd = cHostDb.CreateCommand(cx, "SELECT id, designation, ean FROM Articles WHERE id = @id", "@id", idArt).ExecuteReader()
                    If Not rd.Read() Then
                        EAN = ""
                        Return ""
                    End If
                    idArtTrouve = Convert.ToInt64(rd(0))
                    EAN = If(rd.IsDBNull(2), "", CStr(rd(2)))
                    Return If(rd.IsDBNull(1), "", CStr(rd(1)))
                End Using
            End Using
        End Function

    End Class

End Namespace
