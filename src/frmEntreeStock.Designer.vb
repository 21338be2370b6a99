<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEntreeStock
    Inherits frmBaseESStock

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEntreeStock))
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
        'chkPrint
        '
        Me.chkPrint.Location = New System.Drawing.Point(281, 343)
        Me.chkPrint.Margin = New System.Windows.Forms.Padding(1)
        '
        'btOK
        '
        Me.btOK.Location = New System.Drawing.Point(378, 339)
        Me.btOK.Margin = New System.Windows.Forms.Padding(1)
        Me.btOK.Size = New System.Drawing.Size(67, 21)
        '
        'btCancel
        '
        Me.btCancel.Location = New System.Drawing.Point(457, 339)
        Me.btCancel.Margin = New System.Windows.Forms.Padding(1)
        Me.btCancel.Size = New System.Drawing.Size(71, 21)
        '
        'lblError
        '
        Me.lblError.Location = New System.Drawing.Point(5, 339)
        Me.lblError.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.lblError.Size = New System.Drawing.Size(270, 30)
        Me.lblError.Text = "Ligne 1" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "L2"
        '
        'btFillEtag
        '
        Me.btFillEtag.Location = New System.Drawing.Point(7, 11)
        Me.btFillEtag.Size = New System.Drawing.Size(142, 26)
        '
        'btOptions
        '
        Me.btOptions.Location = New System.Drawing.Point(163, 11)
        Me.btOptions.Size = New System.Drawing.Size(85, 26)
        '
        'gbResult
        '
        Me.gbResult.Size = New System.Drawing.Size(521, 248)
        '
        'fgResult
        '
        Me.fgResult.Margin = New System.Windows.Forms.Padding(1)
        Me.fgResult.Rows.Count = 3
        Me.fgResult.Rows.DefaultSize = 17
        Me.fgResult.Size = New System.Drawing.Size(519, 233)
        Me.fgResult.Tree.Column = 1
        '
        'szDialog
        '
        Me.szDialog.GridDefinition = resources.GetString("szDialog.GridDefinition")
        Me.szDialog.Margin = New System.Windows.Forms.Padding(1)
        Me.szDialog.MinimumSize = New System.Drawing.Size(0, 0)
        Me.szDialog.Size = New System.Drawing.Size(536, 374)
        '
        'btClose
        '
        Me.btClose.Location = New System.Drawing.Point(439, 370)
        Me.btClose.Margin = New System.Windows.Forms.Padding(1)
        Me.btClose.Size = New System.Drawing.Size(89, 4)
        '
        'btPrint
        '
        Me.btPrint.Location = New System.Drawing.Point(343, 370)
        Me.btPrint.Margin = New System.Windows.Forms.Padding(1)
        Me.btPrint.Size = New System.Drawing.Size(92, 4)
        '
        'C1StatusBar1
        '
        Me.C1StatusBar1.Location = New System.Drawing.Point(0, 374)
        Me.C1StatusBar1.Margin = New System.Windows.Forms.Padding(1)
        Me.C1StatusBar1.Size = New System.Drawing.Size(536, 23)
        '
        'frmEntreeStock
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(536, 397)
        Me.Margin = New System.Windows.Forms.Padding(1)
        Me.MinimumSize = New System.Drawing.Size(544, 426)
        Me.Name = "frmEntreeStock"
        Me.Text = "frmEntreeStock"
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
