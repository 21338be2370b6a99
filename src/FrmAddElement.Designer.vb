<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmAddElement
    Inherits Syvoza.slBase.frmBaseDlg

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
        Me.lblCode = New System.Windows.Forms.Label()
        Me.tbCode = New System.Windows.Forms.TextBox()
        Me.lblEAN = New System.Windows.Forms.Label()
        Me.tbEAN = New System.Windows.Forms.TextBox()
        Me.chkPicking = New System.Windows.Forms.CheckBox()
        Me.btCancel = New System.Windows.Forms.Button()
        Me.btOK = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblCode
        '
        Me.lblCode.AutoSize = True
        Me.lblCode.Location = New System.Drawing.Point(13, 16)
        Me.lblCode.Name = "lblCode"
        Me.lblCode.Size = New System.Drawing.Size(47, 20)
        Me.lblCode.TabIndex = 0
        Me.lblCode.Text = "Code"
        '
        'tbCode
        '
        Me.tbCode.Location = New System.Drawing.Point(150, 13)
        Me.tbCode.MaxLength = 5
        Me.tbCode.Name = "tbCode"
        Me.tbCode.Size = New System.Drawing.Size(100, 26)
        Me.tbCode.TabIndex = 1
        '
        'lblEAN
        '
        Me.lblEAN.AutoSize = True
        Me.lblEAN.Location = New System.Drawing.Point(13, 52)
        Me.lblEAN.Name = "lblEAN"
        Me.lblEAN.Size = New System.Drawing.Size(42, 20)
        Me.lblEAN.TabIndex = 2
        Me.lblEAN.Text = "EAN"
        '
        'tbEAN
        '
        Me.tbEAN.Location = New System.Drawing.Point(150, 49)
        Me.tbEAN.MaxLength = 20
        Me.tbEAN.Name = "tbEAN"
        Me.tbEAN.Size = New System.Drawing.Size(200, 26)
        Me.tbEAN.TabIndex = 3
        '
        'chkPicking
        '
        Me.chkPicking.AutoSize = True
        Me.chkPicking.Location = New System.Drawing.Point(150, 85)
        Me.chkPicking.Name = "chkPicking"
        Me.chkPicking.Size = New System.Drawing.Size(165, 24)
        Me.chkPicking.TabIndex = 4
        Me.chkPicking.Text = "Etagère de picking"
        Me.chkPicking.UseVisualStyleBackColor = True
        '
        'btCancel
        '
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btCancel.Location = New System.Drawing.Point(257, 125)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.Size = New System.Drawing.Size(93, 34)
        Me.btCancel.TabIndex = 11
        Me.btCancel.Text = "Annuler"
        Me.btCancel.UseVisualStyleBackColor = True
        '
        'btOK
        '
        Me.btOK.Location = New System.Drawing.Point(156, 126)
        Me.btOK.Name = "btOK"
        Me.btOK.Size = New System.Drawing.Size(95, 33)
        Me.btOK.TabIndex = 10
        Me.btOK.Text = "OK"
        Me.btOK.UseVisualStyleBackColor = True
        '
        'FrmAddElement
        '
        Me.AcceptButton = Me.btOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btCancel
        Me.ClientSize = New System.Drawing.Size(366, 173)
        Me.Controls.Add(Me.btCancel)
        Me.Controls.Add(Me.btOK)
        Me.Controls.Add(Me.chkPicking)
        Me.Controls.Add(Me.tbEAN)
        Me.Controls.Add(Me.lblEAN)
        Me.Controls.Add(Me.tbCode)
        Me.Controls.Add(Me.lblCode)
        Me.Name = "FrmAddElement"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Ajout"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblCode As System.Windows.Forms.Label
    Friend WithEvents tbCode As System.Windows.Forms.TextBox
    Friend WithEvents lblEAN As System.Windows.Forms.Label
    Friend WithEvents tbEAN As System.Windows.Forms.TextBox
    Friend WithEvents chkPicking As System.Windows.Forms.CheckBox
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents btOK As System.Windows.Forms.Button
End Class
