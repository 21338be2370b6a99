<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSortieStock
    Inherits extEntrepot.frmBaseESStock

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSortieStock))
        Me.gbResult.SuspendLayout()
        CType(Me.fgResult, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.szDialog, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.szDialog.SuspendLayout()
        CType(Me.C1StatusBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(7, 58)
        '
        'tbDescription
        '
        Me.tbDescription.Margin = New System.Windows.Forms.Padding(1)
        Me.tbDescription.Size = New System.Drawing.Size(383, 20)
        '
        'cbEtageres
        '
        Me.cbEtageres.Location = New System.Drawing.Point(448, 0)
        Me.cbEtageres.Size = New System.Drawing.Size(80, 21)
        '
        'btOK
        '
        Me.btOK.Size = New System.Drawing.Size(63, 21)
        '
        'btCancel
        '
        Me.btCancel.Size = New System.Drawing.Size(69, 21)
        '
        'lblError
        '
        Me.lblError.Location = New System.Drawing.Point(7, 367)
        Me.lblError.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.lblError.Size = New System.Drawing.Size(259, 30)
        Me.lblError.Text = "Ligne 1" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "L2" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'btFillEtag
        '
        Me.btFillEtag.Location = New System.Drawing.Point(7, 11)
        Me.btFillEtag.Size = New System.Drawing.Size(142, 26)
        '
        'btOptions
        '
        Me.btOptions.Location = New System.Drawing.Point(160, 11)
        Me.btOptions.Size = New System.Drawing.Size(85, 26)
        '
        'fgResult
        '
        Me.fgResult.Rows.Count = 3
        Me.fgResult.Rows.DefaultSize = 17
        Me.fgResult.Tree.Column = 1
        '
        'szDialog
        '
        Me.szDialog.GridDefinition = resources.GetString("szDialog.GridDefinition")
        Me.szDialog.MinimumSize = New System.Drawing.Size(0, 0)
        Me.szDialog.Size = New System.Drawing.Size(537, 400)
        '
        'C1StatusBar1
        '
        Me.C1StatusBar1.Location = New System.Drawing.Point(0, 400)
        Me.C1StatusBar1.Size = New System.Drawing.Size(537, 23)
        '
        'frmSortieStock
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(537, 423)
        Me.Margin = New System.Windows.Forms.Padding(1)
        Me.MinimumSize = New System.Drawing.Size(545, 452)
        Me.Name = "frmSortieStock"
        Me.Text = "frmSortieStock"
        Me.gbResult.ResumeLayout(False)
        CType(Me.fgResult, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.szDialog, System.ComponentModel.ISupportInitialize).EndInit()
        Me.szDialog.ResumeLayout(False)
        Me.szDialog.PerformLayout()
        CType(Me.C1StatusBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
