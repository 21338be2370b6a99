' Stand-in : contrôle de choix d'une période de l'hôte (Syvoza.slCommun.ucDateRange), écrit d'après src/frmMouvement.

Namespace Syvoza.slCommun

    Public Class ucDateRange
        Inherits UserControl

        Private ReadOnly lblTitle As New Label With {.Name = "lblTitle", .AutoSize = True, .Location = New Point(0, 0)}
        Private ReadOnly dtStart As New DateTimePicker With {.Name = "dtStart", .Format = DateTimePickerFormat.Short}
        Private ReadOnly dtEnd As New DateTimePicker With {.Name = "dtEnd", .Format = DateTimePickerFormat.Short}

        Public Sub New()
            ' Par défaut : les 30 derniers jours jusqu'à aujourd'hui.
            dtStart.Value = Date.Today.AddDays(-30)
            dtEnd.Value = Date.Today
            Controls.AddRange(New Control() {lblTitle, dtStart, dtEnd})
        End Sub

        ''' <summary>Premier jour de la période.</summary>
        Public Property StartDate As Date
            Get
                Return dtStart.Value.Date
            End Get
            Set(value As Date)
                dtStart.Value = value
            End Set
        End Property

        ''' <summary>Dernier jour de la période.</summary>
        Public Property EndDate As Date
            Get
                Return dtEnd.Value.Date
            End Get
            Set(value As Date)
                dtEnd.Value = value
            End Set
        End Property

        Public Property TitleText As String
            Get
                Return lblTitle.Text
            End Get
            Set(value As String)
                lblTitle.Text = value
            End Set
        End Property

        Public Property TitleBold As Boolean
            Get
                Return lblTitle.Font.Bold
            End Get
            Set(value As Boolean)
                lblTitle.Font = New Font(Font, If(value, FontStyle.Bold, FontStyle.Regular))
            End Set
        End Property

        ' Titre en haut, la date de début puis la date de fin en dessous ; la hauteur suit le contenu.
        Protected Overrides Sub OnLayout(e As LayoutEventArgs)
            MyBase.OnLayout(e)
            dtStart.SetBounds(0, lblTitle.Bottom + 2, ClientSize.Width, dtStart.Height)
            dtEnd.SetBounds(0, dtStart.Bottom + 2, ClientSize.Width, dtEnd.Height)
            If ClientSize.Height < dtEnd.Bottom Then ClientSize = New Size(ClientSize.Width, dtEnd.Bottom)
        End Sub

    End Class

End Namespace
