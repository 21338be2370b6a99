' Stand-in : énumération LineStyleEnum de ComponentOne C1List, écrite d'après ses appelants dans src/ (frmEnterEtagere).
Namespace C1.Win.C1List

    ''' <summary>Style des traits séparant les lignes d'une liste.</summary>
    Public Enum LineStyleEnum
        None = 0
        [Single] = 1
    End Enum

End Namespace
