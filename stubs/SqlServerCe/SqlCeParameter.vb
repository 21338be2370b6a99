' Stand-in : paramètre SQL Server Compact (System.Data.SqlServerCe.SqlCeParameter et SqlCeParameterCollection).
Imports System.Data.Common

Namespace System.Data.SqlServerCe

    ''' <summary>
    ''' LINQ to SQL renseigne SqlDbType, Precision et Scale par réflexion ; la valeur est convertie
    ''' pour SQLite à l'exécution de la commande (voir SqlCeCommand).
    ''' </summary>
    Public Class SqlCeParameter
        Inherits DbParameter

        Public Sub New()
        End Sub

        Public Sub New(parameterName As String, value As Object)
            Me.ParameterName = parameterName
            Me.Value = value
        End Sub

        ''' <summary>
        ''' SqlDbType and DbType are separate auto-properties here, so setting one leaves the other
        ''' unchanged. In SQL Server Compact, setting either one also updates the other.
        ''' </summary>
        Public Property SqlDbType As SqlDbType = SqlDbType.NVarChar
        Public Overrides Property Precision As Byte
        Public Overrides Property Scale As Byte
        Public Overrides Property DbType As DbType = DbType.String
        Public Overrides Property Direction As ParameterDirection = ParameterDirection.Input
        Public Overrides Property IsNullable As Boolean
        Public Overrides Property ParameterName As String = ""
        Public Overrides Property Size As Integer
        Public Overrides Property SourceColumn As String = ""
        Public Overrides Property SourceColumnNullMapping As Boolean
        Public Overrides Property SourceVersion As DataRowVersion = DataRowVersion.Current
        Public Overrides Property Value As Object

        ''' <summary>
        ''' Only DbType goes back to String here. SqlDbType keeps whatever value it was last given.
        ''' </summary>
        Public Overrides Sub ResetDbType()
            DbType = DbType.String
        End Sub

    End Class

    Public Class SqlCeParameterCollection
        Inherits DbParameterCollection

        Private ReadOnly m_liste As New List(Of SqlCeParameter)

        Public Function AddWithValue(parameterName As String, value As Object) As SqlCeParameter
            Dim p As New SqlCeParameter(parameterName, value)
            m_liste.Add(p)
            Return p
        End Function

        Public Overrides Function Add(value As Object) As Integer
            m_liste.Add(CType(value, SqlCeParameter))
            Return m_liste.Count - 1
        End Function

        Public Overrides Sub AddRange(values As Array)
            For Each v In values
                Add(v)
            Next
        End Sub

        Public Overrides Sub Clear()
            m_liste.Clear()
        End Sub

        Public Overrides Function Contains(value As Object) As Boolean
            Return m_liste.Contains(TryCast(value, SqlCeParameter))
        End Function

        Public Overrides Function Contains(value As String) As Boolean
            Return IndexOf(value) >= 0
        End Function

        Public Overrides Sub CopyTo(array As Array, index As Integer)
            CType(m_liste, ICollection).CopyTo(array, index)
        End Sub

        Public Overrides ReadOnly Property Count As Integer
            Get
                Return m_liste.Count
            End Get
        End Property

        Public Overrides Function GetEnumerator() As IEnumerator
            Return m_liste.GetEnumerator()
        End Function

        Protected Overrides Function GetParameter(index As Integer) As DbParameter
            Return m_liste(index)
        End Function

        Protected Overrides Function GetParameter(parameterName As String) As DbParameter
            Return m_liste(IndexOf(parameterName))
        End Function

        Public Overrides Function IndexOf(value As Object) As Integer
            Return m_liste.IndexOf(TryCast(value, SqlCeParameter))
        End Function

        Public Overrides Function IndexOf(parameterName As String) As Integer
            Return m_liste.FindIndex(Function(p) String.Equals(p.ParameterName.TrimStart("@"c), parameterName.TrimStart("@"c), StringComparison.OrdinalIgnoreCase))
        End Function

        Public Overrides Sub Insert(index As Integer, value As Object)
            m_liste.Insert(index, CType(value, SqlCeParameter))
        End Sub

        Public Overrides ReadOnly Property IsFixedSize As Boolean
            Get
                Return False
            End Get
        End Property

        Public Overrides ReadOnly Property IsReadOnly As Boolean
            Get
                Return False
            End Get
        End Property

        Public Overrides ReadOnly Property IsSynchronized As Boolean
            Get
                Return False
            End Get
        End Property

        Public Overrides Sub Remove(value As Object)
            m_liste.Remove(CType(value, SqlCeParameter))
        End Sub

        Public Overrides Sub RemoveAt(index As Integer)
            m_liste.RemoveAt(index)
        End Sub

        Public Overrides Sub RemoveAt(parameterName As String)
            m_liste.RemoveAt(IndexOf(parameterName))
        End Sub

        Protected Overrides Sub SetParameter(index As Integer, value As DbParameter)
            m_liste(index) = CType(value, SqlCeParameter)
        End Sub

        Protected Overrides Sub SetParameter(parameterName As String, value As DbParameter)
            m_liste(IndexOf(parameterName)) = CType(value, SqlCeParameter)
        End Sub

        Public Overrides ReadOnly Property SyncRoot As Object
            Get
                Return m_liste
            End Get
        End Property

    End Class

End Namespace
