' Stand-in : boîte de message de l'hôte (Syvoza.slTools.SyvozaMessage), une petite Form modale à boutons français ; écrit d'après ses appelants dans src/.

Namespace Syvoza.slTools

    Public Enum SyvozaMessageBoxButtons
        OK
        OKCancel
        YesNo
        YesNoCancel
    End Enum

    Public Class SyvozaMessage

        ''' <summary>Message avec un bouton OK.</summary>
        Public Shared Function Show(ByVal text As String, ByVal title As String) As DialogResult
            Return Show(text, title, SyvozaMessageBoxButtons.OK, MessageBoxIcon.None)
        End Function

        ''' <summary>Deux lignes d'explication et une question ; réponse Oui (Yes) ou Non (No).</summary>
        Public Shared Function Show(ByVal line1 As String, ByVal line2 As String, ByVal question As String, ByVal title As String) As DialogResult
            Return Show(line1 & vbCrLf & line2 & vbCrLf & vbCrLf & question, title, SyvozaMessageBoxButtons.YesNo, MessageBoxIcon.Question)
        End Function

        Public Shared Function Show(ByVal text As String, ByVal title As String, ByVal buttons As SyvozaMessageBoxButtons, ByVal icon As MessageBoxIcon) As DialogResult
            Using frm As New Form()
                frm.Name = "SyvozaMessage"
                frm.Text = title
                frm.FormBorderStyle = FormBorderStyle.FixedDialog
                frm.StartPosition = FormStartPosition.CenterScreen
                frm.MinimizeBox = False
                frm.MaximizeBox = False
                frm.ShowInTaskbar = False
                ' Icône à gauche, texte à droite, boutons alignés à droite en dessous.
                Dim x As Integer = 12
                Dim bas As Integer = 12
                Dim img As Icon = IconOf(icon)
                If img IsNot Nothing Then
                    frm.Controls.Add(New PictureBox With {.Image = img.ToBitmap(), .Bounds = New Rectangle(12, 12, 32, 32)})
                    x = 54
                    bas = 44
                End If
                Dim taille As Size = TextRenderer.MeasureText(text, frm.Font, New Size(450, 0), TextFormatFlags.WordBreak)
                frm.Controls.Add(New Label With {.Name = "lblText", .Text = text, .Bounds = New Rectangle(x, 12, taille.Width + 4, taille.Height)})
                bas = Math.Max(bas, 12 + taille.Height)

                Dim boutons As New List(Of Button)
                Select Case buttons
                    Case SyvozaMessageBoxButtons.OK
                        boutons.Add(NewButton("OK", DialogResult.OK))
                    Case SyvozaMessageBoxButtons.OKCancel
                        boutons.Add(NewButton("OK", DialogResult.OK))
                        boutons.Add(NewButton("Annuler", DialogResult.Cancel))
                    Case SyvozaMessageBoxButtons.YesNo
                        boutons.Add(NewButton("Oui", DialogResult.Yes))
                        boutons.Add(NewButton("Non", DialogResult.No))
                    Case SyvozaMessageBoxButtons.YesNoCancel
                        boutons.Add(NewButton("Oui", DialogResult.Yes))
                        boutons.Add(NewButton("Non", DialogResult.No))
                        boutons.Add(NewButton("Annuler", DialogResult.Cancel))
                End Select
                Dim largeurBoutons As Integer = boutons.Count * 86 - 6
                Dim largeur As Integer = Math.Max(x + taille.Width + 16, largeurBoutons + 24)
                Dim bx As Integer = largeur - 12 - largeurBoutons
                For Each bt In boutons
                    bt.Location = New Point(bx, bas + 14)
                    frm.Controls.Add(bt)
                    bx += 86
                Next
                frm.ClientSize = New Size(largeur, bas + 14 + 26 + 12)
                frm.AcceptButton = boutons(0)
                frm.ActiveControl = boutons(0)
                If boutons.Last.DialogResult = DialogResult.Cancel OrElse boutons.Count = 1 Then frm.CancelButton = boutons.Last

                Dim res As DialogResult = frm.ShowDialog()
                ' Fermée par la case de fermeture sans bouton Annuler : on répond Non ou OK.
                If res = DialogResult.Cancel AndAlso buttons = SyvozaMessageBoxButtons.YesNo Then res = DialogResult.No
                If res = DialogResult.Cancel AndAlso buttons = SyvozaMessageBoxButtons.OK Then res = DialogResult.OK
                Return res
            End Using
        End Function

        Private Shared Function NewButton(ByVal caption As String, ByVal result As DialogResult) As Button
            Return New Button With {.Text = caption, .Name = "bt" & result.ToString(), .DialogResult = result, .Size = New Size(80, 26)}
        End Function

        Private Shared Function IconOf(ByVal icon As MessageBoxIcon) As Icon
            Select Case icon
                Case MessageBoxIcon.Question : Return SystemIcons.Question
                Case MessageBoxIcon.Information : Return SystemIcons.Information
                Case MessageBoxIcon.Warning : Return SystemIcons.Warning
                Case MessageBoxIcon.Error : Return SystemIcons.Error
            End Select
            Return Nothing
        End Function

    End Class

End Namespace
