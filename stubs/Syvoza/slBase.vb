' Stand-in : module defs (options des dialogues, droits d'accès) et types de bons de l'hôte (Syvoza.slBase), écrit d'après ses appelants dans src/.
Imports System.Configuration

Namespace Syvoza.slBase

    Public Module defs
        ''' <summary>Mémorise les valeurs des contrôles des dialogues.</summary>
        Public gDialogOptMgr As New cDialogOptMgr()
        ''' <summary>Droits de l'utilisateur (réglage NiveauAcces).</summary>
        Public gAccessRights As New cAccessRights()
    End Module

    ''' <summary>Types des bons de livraison de l'hôte.</summary>
    Public Enum TypeBonLivraison
        kBL = 0
        kBLSortieCI = 1
        kRetourCI = 2
        kReappro = 3
        kDEV = 4
    End Enum

    Public Class cAccessRights

        Private _niveau As Integer = CInt(ConfigurationManager.AppSettings("NiveauAcces"))

        ''' <summary>Niveau d'accès de l'utilisateur ; par défaut le réglage NiveauAcces.</summary>
        Public Property Niveau As Integer
            Get
                Return _niveau
            End Get
            Set(value As Integer)
                _niveau = value
            End Set
        End Property

        ''' <summary>Vrai quand le niveau de l'utilisateur atteint n.</summary>
        Public Function HasLevel(ByVal n As Integer) As Boolean
            Return _niveau >= n
        End Function

    End Class

    ''' <summary>Garde en mémoire la valeur d'un contrôle par nom de fiche + nom de contrôle.</summary>
    Public Class cDialogOptMgr

        Private ReadOnly _options As New Dictionary(Of String, Object)

        Public Sub SetOption(ByVal frm As Form, ByVal ctl As Control)
            _options(frm.Name & "." & ctl.Name) = GetValue(ctl)
        End Sub

        ''' <summary>Remet au contrôle la valeur mémorisée, ou defaultValue ; la renvoie.</summary>
        Public Function GetOption(ByVal frm As Form, ByVal ctl As Control, ByVal defaultValue As Object) As Object
            Dim v As Object = Nothing
            If Not _options.TryGetValue(frm.Name & "." & ctl.Name, v) Then v = defaultValue
            If TypeOf ctl Is CheckBox Then
                DirectCast(ctl, CheckBox).Checked = CBool(v)
            ElseIf TypeOf ctl Is RadioButton Then
                DirectCast(ctl, RadioButton).Checked = CBool(v)
            ElseIf TypeOf ctl Is NumericUpDown Then
                DirectCast(ctl, NumericUpDown).Value = CDec(v)
            Else
                ctl.Text = CStr(v)
            End If
            Return v
        End Function

        Private Shared Function GetValue(ByVal ctl As Control) As Object
            If TypeOf ctl Is CheckBox Then Return DirectCast(ctl, CheckBox).Checked
            If TypeOf ctl Is RadioButton Then Return DirectCast(ctl, RadioButton).Checked
            If TypeOf ctl Is NumericUpDown Then Return DirectCast(ctl, NumericUpDown).Value
            Return ctl.Text
        End Function

    End Class

End Namespace
