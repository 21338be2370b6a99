''' <summary>
''' Holds an id, a code, a picking flag and two quantities. qttSto stays Decimal.MaxValue unless the
''' four-argument constructor sets it, and no constructor sets qttBon.
''' </summary>
Public Class EtagereES

	Public idEtag As Integer
	Public codeEtag As String
	Public qttSto As Decimal = Decimal.MaxValue
	Public qttBon As Decimal

	Public isPicking As Boolean

	Sub New()
	End Sub

    ''' <summary>
    ''' Constructeur avec paramètre/valeur
    ''' </summary>
    Sub New(id As Integer, code As String, isPick As Boolean, qttSto As Decimal)
        idEtag = id
        codeEtag = code
        isPicking = isPick
        Me.qttSto = qttSto
    End Sub

    Sub New(id As Integer, code As String)
        idEtag = id
        codeEtag = code
    End Sub
End Class
