''' <summary>
''' Byte-backed movement kinds, and a separate list of element kinds ending in Unknown.
''' </summary>
Public Enum MvtType As Byte
    Entree = 0
    Sortie = 1
    Interne = 2
    Topage = 3
End Enum

Public Enum ElemType
    Allee = 0
    Rangee = 1
    Etagere = 2
    Article = 3
    Unknown = 4
End Enum
