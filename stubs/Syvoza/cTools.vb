' Stand-in : outils de l'hôte (Syvoza.slTools.cTools : exception, saisie d'un texte, saisie d'un nombre), écrit d'après ses appelants dans src/.
Imports System.Globalization

Namespace Syvoza.slTools

    Public Class cTools

        Public Class SyvozaException
            Inherits Exception

            Public Sub New(ByVal msg As String)
                MyBase.New(msg)
            End Sub

            Public Sub New(ByVal msg As String, ByVal inner As Exception)
                MyBase.New(msg, inner)
            End Sub
        End Class

        ''' <summary>
        ''' Demande un texte (au plus maxLength caractères) dans une petite fiche modale.
        ''' Renvoie Nothing si l'utilisateur annule.
        ''' </summary>
        Public Shared Function GetInput(ByVal prompt As String, ByVal maxLength As Integer, ByVal defaultValue As String) As String
            Using frm As New Form()
                frm.Name = "SyvozaInput"
                frm.Text = prompt
                frm.FormBorderStyle = FormBorderStyle.FixedDialog
                frm.StartPosition = FormStartPosition.CenterScreen
                frm.MinimizeBox = False
                frm.MaximizeBox = False
                frm.ShowInTaskbar = False
                frm.ClientSize = New Size(300, 100)

                Dim lbl As New Label With {.Text = prompt, .Location = New Point(10, 10), .AutoSize = True}
                Dim tb As New TextBox With {.Name = "tbInput", .MaxLength = maxLength, .Text = defaultValue, .Location = New Point(10, 32), .Width = 280}
                Dim btOK As New Button With {.Name = "btOK", .Text = "OK", .DialogResult = DialogResult.OK, .Location = New Point(124, 66), .Size = New Size(80, 26)}
                Dim btCancel As New Button With {.Name = "btCancel", .Text = "Annuler", .DialogResult = DialogResult.Cancel, .Location = New Point(210, 66), .Size = New Size(80, 26)}
                frm.Controls.AddRange(New Control() {lbl, tb, btOK, btCancel})
                frm.AcceptButton = btOK
                frm.CancelButton = btCancel
                frm.ActiveControl = tb
                tb.SelectAll()

                If frm.ShowDialog() <> DialogResult.OK Then Return Nothing
                Return tb.Text
            End Using
        End Function

        ''' <summary>
        ''' Demande un nombre entre min et max jusqu'à ce qu'il soit valide (Vrai, value le reçoit)
        ''' ou que l'utilisateur annule (Faux).
        ''' </summary>
        Public Shared Function EnterDecimalNumber(ByVal prompt As String, ByRef value As Decimal, ByVal min As Decimal, ByVal max As Decimal) As Boolean
            Dim texte As String = value.ToString(CultureInfo.CurrentCulture)
            Do
                texte = GetInput(prompt, 30, texte)
                If texte Is Nothing Then Return False
                Dim n As Decimal
                ' La virgule et le point sont acceptés comme séparateur décimal.
                If Not Decimal.TryParse(texte.Trim().Replace(",", "."), NumberStyles.Number, CultureInfo.InvariantCulture, n) Then
                    SyvozaMessage.Show("Vous devez entrer un nombre", prompt)
                ElseIf n < min Then
                    SyvozaMessage.Show(String.Format("Le nombre doit être supérieur ou égal à {0}", min), prompt)
                ElseIf n > max Then
                    SyvozaMessage.Show(String.Format("Le nombre doit être inférieur ou égal à {0}", max), prompt)
                Else
                    value = n
                    Return True
                End If
            Loop
        End Function

    End Class

End Namespace
