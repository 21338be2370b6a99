<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEnterEtagere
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEnterEtagere))
        Me.lblDesc = New System.Windows.Forms.Label()
        Me.cbEtageres = New Syvoza.slCommun.cComboAutoComplete(Me.components)
        Me.btCancel = New System.Windows.Forms.Button()
        Me.btOK = New System.Windows.Forms.Button()
        CType(Me.cbEtageres, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblDesc
        '
        Me.lblDesc.AutoSize = True
        Me.lblDesc.Location = New System.Drawing.Point(13, 13)
        Me.lblDesc.Name = "lblDesc"
        Me.lblDesc.Size = New System.Drawing.Size(162, 20)
        Me.lblDesc.TabIndex = 0
        Me.lblDesc.Text = "Sélection de l'étagère"
        '
        'cbEtageres
        '
        Me.cbEtageres.AddItemSeparator = Global.Microsoft.VisualBasic.ChrW(59)
        Me.cbEtageres.AutoCompletion = True
        Me.cbEtageres.Caption = ""
        Me.cbEtageres.CaptionVisible = False
        Me.cbEtageres.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cbEtageres.ColumnHeaders = False
        Me.cbEtageres.DeadAreaBackColor = System.Drawing.Color.Empty
        Me.cbEtageres.EditorBackColor = System.Drawing.SystemColors.Window
        Me.cbEtageres.EditorFont = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbEtageres.EditorForeColor = System.Drawing.SystemColors.WindowText
        Me.cbEtageres.ExtendRightColumn = True
        Me.cbEtageres.Images.Add(CType(resources.GetObject("cbEtageres.Images"), System.Drawing.Image))
        Me.cbEtageres.LimitToList = True
        Me.cbEtageres.Location = New System.Drawing.Point(13, 47)
        Me.cbEtageres.MatchEntryTimeout = CType(2000, Long)
        Me.cbEtageres.MaxDropDownItems = CType(5, Short)
        Me.cbEtageres.MaxLength = 32767
        Me.cbEtageres.MouseCursor = System.Windows.Forms.Cursors.Default
        Me.cbEtageres.Name = "cbEtageres"
        Me.cbEtageres.RowDivider.Style = C1.Win.C1List.LineStyleEnum.None
        Me.cbEtageres.RowSubDividerColor = System.Drawing.Color.DarkGray
        Me.cbEtageres.RowTracking = False
        Me.cbEtageres.Size = New System.Drawing.Size(183, 27)
        Me.cbEtageres.SuperBack = True
        Me.cbEtageres.TabIndex = 1
        Me.cbEtageres.Text = "CComboAutoComplete1"
        Me.cbEtageres.PropBag = resources.GetString("cbEtageres.PropBag")
        '
        'btCancel
        '
        Me.btCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btCancel.Location = New System.Drawing.Point(131, 102)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.Size = New System.Drawing.Size(106, 40)
        Me.btCancel.TabIndex = 11
        Me.btCancel.Text = "Annuler"
        Me.btCancel.UseVisualStyleBackColor = True
        '
        'btOK
        '
        Me.btOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btOK.Location = New System.Drawing.Point(10, 102)
        Me.btOK.Name = "btOK"
        Me.btOK.Size = New System.Drawing.Size(95, 40)
        Me.btOK.TabIndex = 10
        Me.btOK.Text = "OK"
        Me.btOK.UseVisualStyleBackColor = True
        '
        'frmEnterEtagere
        '
        Me.AcceptButton = Me.btOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btCancel
        Me.ClientSize = New System.Drawing.Size(253, 164)
        Me.Controls.Add(Me.btCancel)
        Me.Controls.Add(Me.btOK)
        Me.Controls.Add(Me.cbEtageres)
        Me.Controls.Add(Me.lblDesc)
        Me.Name = "frmEnterEtagere"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Etagère"
        CType(Me.cbEtageres, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblDesc As System.Windows.Forms.Label
    Friend WithEvents cbEtageres As Syvoza.slCommun.cComboAutoComplete
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents btOK As System.Windows.Forms.Button
End Class
