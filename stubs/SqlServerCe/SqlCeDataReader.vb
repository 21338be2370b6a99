' Stand-in : lecteur SQL Server Compact (System.Data.SqlServerCe.SqlCeDataReader), sur un lecteur SQLite.
Imports System.Data.Common
Imports System.Globalization
Imports Mono.Data.Sqlite

Namespace System.Data.SqlServerCe

    ''' <summary>
    ''' LINQ to SQL appelle les lectures typées de ce type (GetInt32, GetDecimal, GetDateTime...) :
    ''' chacune convertit la valeur rangée par SQLite (entier, réel ou texte) dans le type demandé.
    ''' </summary>
    Public Class SqlCeDataReader
        Inherits DbDataReader

        Private ReadOnly m_lec As SqliteDataReader

        Friend Sub New(lec As SqliteDataReader)
            m_lec = lec
        End Sub

        ''' <summary>
        ''' Each typed getter below runs Convert on the raw SQLite value, so an integer, real or
        ''' text cell becomes the requested type (a text cell holding 12 gives 12 from GetInt32).
        ''' The SQL Server Compact reader does no such conversion and throws InvalidCastException
        ''' when the column type does not match.
        ''' </summary>
        Private Function Valeur(i As Integer) As Object
            Return m_lec.GetValue(i)
        End Function

        Public Overrides Function GetBoolean(ordinal As Integer) As Boolean
            Return Convert.ToBoolean(Valeur(ordinal), CultureInfo.InvariantCulture)
        End Function

        Public Overrides Function GetByte(ordinal As Integer) As Byte
            Return Convert.ToByte(Valeur(ordinal), CultureInfo.InvariantCulture)
        End Function

        Public Overrides Function GetChar(ordinal As Integer) As Char
            Return Convert.ToChar(Valeur(ordinal), CultureInfo.InvariantCulture)
        End Function

        ''' <summary>
        ''' A date stored as text is parsed here with the invariant culture. SQL Server Compact
        ''' instead reads a native datetime column and does no string parsing.
        ''' </summary>
        Public Overrides Function GetDateTime(ordinal As Integer) As Date
            Dim v As Object = Valeur(ordinal)
            If TypeOf v Is Date Then Return CDate(v)
            Return Date.Parse(CStr(v), CultureInfo.InvariantCulture)
        End Function

        Public Overrides Function GetDecimal(ordinal As Integer) As Decimal
            Return Convert.ToDecimal(Valeur(ordinal), CultureInfo.InvariantCulture)
        End Function

        Public Overrides Function GetDouble(ordinal As Integer) As Double
            Return Convert.ToDouble(Valeur(ordinal), CultureInfo.InvariantCulture)
        End Function

        Public Overrides Function GetFloat(ordinal As Integer) As Single
            Return Convert.ToSingle(Valeur(ordinal), CultureInfo.InvariantCulture)
        End Function

        Public Overrides Function GetGuid(ordinal As Integer) As Guid
            Return m_lec.GetGuid(ordinal)
        End Function

        Public Overrides Function GetInt16(ordinal As Integer) As Short
            Return Convert.ToInt16(Valeur(ordinal), CultureInfo.InvariantCulture)
        End Function

        Public Overrides Function GetInt32(ordinal As Integer) As Integer
            Return Convert.ToInt32(Valeur(ordinal), CultureInfo.InvariantCulture)
        End Function

        Public Overrides Function GetInt64(ordinal As Integer) As Long
            Return Convert.ToInt64(Valeur(ordinal), CultureInfo.InvariantCulture)
        End Function

        ''' <summary>
        ''' A NULL cell gives an empty string here, because Convert.ToString turns DBNull into an
        ''' empty string. The SQL Server Compact reader throws on a NULL value instead.
        ''' </summary>
        Public Overrides Function GetString(ordinal As Integer) As String
            Return Convert.ToString(Valeur(ordinal), CultureInfo.InvariantCulture)
        End Function

        Public Overrides Function GetValue(ordinal As Integer) As Object
            Return Valeur(ordinal)
        End Function

        Public Overrides Function GetValues(values() As Object) As Integer
            Dim n As Integer = Math.Min(values.Length, FieldCount)
            For i As Integer = 0 To n - 1
                values(i) = Valeur(i)
            Next
            Return n
        End Function

        Public Overrides Function GetBytes(ordinal As Integer, dataOffset As Long, buffer() As Byte, bufferOffset As Integer, length As Integer) As Long
            Return m_lec.GetBytes(ordinal, dataOffset, buffer, bufferOffset, length)
        End Function

        Public Overrides Function GetChars(ordinal As Integer, dataOffset As Long, buffer() As Char, bufferOffset As Integer, length As Integer) As Long
            Return m_lec.GetChars(ordinal, dataOffset, buffer, bufferOffset, length)
        End Function

        Public Overrides Function GetDataTypeName(ordinal As Integer) As String
            Return m_lec.GetDataTypeName(ordinal)
        End Function

        Public Overrides Function GetFieldType(ordinal As Integer) As Type
            Return m_lec.GetFieldType(ordinal)
        End Function

        Public Overrides Function GetName(ordinal As Integer) As String
            Return m_lec.GetName(ordinal)
        End Function

        Public Overrides Function GetOrdinal(name As String) As Integer
            Return m_lec.GetOrdinal(name)
        End Function

        Public Overrides Function GetSchemaTable() As DataTable
            Return m_lec.GetSchemaTable()
        End Function

        Public Overrides Function IsDBNull(ordinal As Integer) As Boolean
            Return m_lec.IsDBNull(ordinal)
        End Function

        Public Overrides ReadOnly Property FieldCount As Integer
            Get
                Return m_lec.FieldCount
            End Get
        End Property

        Default Public Overrides ReadOnly Property Item(ordinal As Integer) As Object
            Get
                Return Valeur(ordinal)
            End Get
        End Property

        Default Public Overrides ReadOnly Property Item(name As String) As Object
            Get
                Return Valeur(GetOrdinal(name))
            End Get
        End Property

        Public Overrides ReadOnly Property HasRows As Boolean
            Get
                Return m_lec.HasRows
            End Get
        End Property

        Public Overrides ReadOnly Property IsClosed As Boolean
            Get
                Return m_lec.IsClosed
            End Get
        End Property

        Public Overrides ReadOnly Property RecordsAffected As Integer
            Get
                Return m_lec.RecordsAffected
            End Get
        End Property

        Public Overrides ReadOnly Property Depth As Integer
            Get
                Return m_lec.Depth
            End Get
        End Property

        Public Overrides Function NextResult() As Boolean
            Return m_lec.NextResult()
        End Function

        Public Overrides Function Read() As Boolean
            Return m_lec.Read()
        End Function

        Public Overrides Sub Close()
            m_lec.Close()
        End Sub

        Public Overrides Function GetEnumerator() As IEnumerator
            Return New DbEnumerator(Me)
        End Function

    End Class

End Namespace
