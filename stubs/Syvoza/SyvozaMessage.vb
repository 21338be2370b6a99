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
                frm.AutoSize = True
                frm.AutoSizeMode = AutoSizeMode.GrowAndShrink
                frm.Padding = New Padding(10)

                Dim table As New TableLayoutPanel With {.AutoSize = True, .ColumnCount = 2, .RowCount = 2}
                Dim img As Icon = IconOf(icon)
                If img IsNot Nothing Then
                    table.Controls.Add(New PictureBox With {.Image = img.ToBitmap(), .Size = New Size(32, 32), .Margin = New Padding(0, 0, 10, 0)}, 0, 0)
                End If
                table.Controls.Add(New Label With {.Name = "lblText", .Text = text, .AutoSize = True, .MaximumSize = New Size(450, 0), .Margin = New Padding(0, 0, 0, 10)}, 1, 0)

                Dim pnl As New FlowLayoutPanel With {.AutoSize = True, .FlowDirection = FlowDirection.RightToLeft, .Anchor = AnchorStyles.Right}
                Select Case buttons
                    Case SyvozaMessageBoxButtons.OK
                        frm.AcceptButton = AddButton(pnl, "OK", DialogResult.OK)
                        frm.CancelButton = frm.AcceptButton
                    Case SyvozaMessageBoxButtons.OKCancel
                        frm.CancelButton = AddButton(pnl, "Annuler", DialogResult.Cancel)
                        frm.AcceptButton = AddButton(pnl, "OK", DialogResult.OK)
                    Case SyvozaMessageBoxButtons.YesNo
                        AddButton(pnl, "Non", DialogResult.No)
                        frm.AcceptButton = AddButton(pnl, "Oui", DialogResult.Yes)
                    Case SyvozaMessageBoxButtons.YesNoCancel
                        frm.CancelButton = AddButton(pnl, "Annuler", DialogResult.Cancel)
                        AddButton(pnl, "Non", DialogResult.No)
                        frm.AcceptButton = AddButton(pnl, "Oui", DialogResult.Yes)
                End Select
                table.Controls.Add(pnl, 1, 1)
                frm.Controls.Add(table)

                Dim res As DialogResult = frm.ShowDialog()
                ' Fermée par la case de fermeture sans bouton Annuler : on répond Non ou OK.
                If res = DialogResult.Cancel AndAlso buttons = SyvozaMessageBoxButtons.YesNo Then res = DialogResult.No
                If res = DialogResult.Cancel AndAlso buttons = SyvozaMessageBoxButtons.OK Then res = DialogResult.OK
                Return res
            End Using
        End Function

        Private Shared Function AddButton(ByVal pnl As FlowLayoutPanel, ByVal caption As String, ByVal result As DialogResult) As Button
            Dim bt As New Button With {.Text = caption, .Name = "bt" & result.ToString(), .DialogResult = result, .Size = New Size(80, 26)}
            pnl.Controls.Add(bt)
            Return bt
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
