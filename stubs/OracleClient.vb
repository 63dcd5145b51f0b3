' Stand-in for System.Data.OracleClient: no Oracle server or client library can be had here. Only the
' members the program calls, handing each on to Npgsql against the stand-in PostgreSQL database
' (stubs/db.sh). Oracle's ":NAME" binds are passed through as written; Npgsql accepts them.
Imports System.Data.Common
Imports Npgsql

Namespace System.Data.OracleClient

    Public Class OracleConnection
        Friend ReadOnly Inner As NpgsqlConnection

        Public Sub New()
            Inner = New NpgsqlConnection()
        End Sub

        Public Sub New(ByVal connectionString As String)
            Inner = New NpgsqlConnection(connectionString)
        End Sub

        Public ReadOnly Property State As ConnectionState
            Get
                Return Inner.State
            End Get
        End Property

        Public Sub Open()
            Inner.Open()
        End Sub

        Public Sub Close()
            Inner.Close()
        End Sub
    End Class

    Public Class OracleParameterCollection
        Friend ReadOnly Inner As NpgsqlParameterCollection

        Friend Sub New(ByVal parameters As NpgsqlParameterCollection)
            Inner = parameters
        End Sub

        ''' <summary>
        ''' Returns nothing here, whereas the real OracleParameterCollection.AddWithValue returns
        ''' the OracleParameter it adds, so no caller can set the parameter's type or direction
        ''' through the result.
        ''' </summary>
        Public Sub AddWithValue(ByVal parameterName As String, ByVal value As Object)
            Inner.AddWithValue(parameterName, value)
        End Sub

        Public Sub Clear()
            Inner.Clear()
        End Sub
    End Class

    Public Class OracleCommand
        Private ReadOnly mcmd As New NpgsqlCommand
        Private mcnn As OracleConnection
        Public ReadOnly Parameters As New OracleParameterCollection(mcmd.Parameters)

        Public Property CommandText As String
            Get
                Return mcmd.CommandText
            End Get
            Set(ByVal value As String)
                mcmd.CommandText = value
            End Set
        End Property

        Public Property Connection As OracleConnection
            Get
                Return mcnn
            End Get
            Set(ByVal value As OracleConnection)
                mcnn = value
                mcmd.Connection = If(value Is Nothing, Nothing, value.Inner)
            End Set
        End Property

        Public Function ExecuteReader() As OracleDataReader
            Return New OracleDataReader(mcmd.ExecuteReader())
        End Function
    End Class

    ''' <summary>Reads the rows of an OracleCommand; every member hands on to the Npgsql reader.</summary>
    Public Class OracleDataReader
        Inherits DbDataReader
        Private ReadOnly mdr As DbDataReader

        Friend Sub New(ByVal reader As DbDataReader)
            mdr = reader
        End Sub

        Public Overrides ReadOnly Property Depth As Integer
            Get
                Return mdr.Depth
            End Get
        End Property
        Public Overrides ReadOnly Property FieldCount As Integer
            Get
                Return mdr.FieldCount
            End Get
        End Property
        Public Overrides ReadOnly Property HasRows As Boolean
            Get
                Return mdr.HasRows
            End Get
        End Property
        Public Overrides ReadOnly Property IsClosed As Boolean
            Get
                Return mdr.IsClosed
            End Get
        End Property
        Public Overrides ReadOnly Property RecordsAffected As Integer
            Get
                Return mdr.RecordsAffected
            End Get
        End Property
        Default Public Overrides ReadOnly Property Item(ByVal ordinal As Integer) As Object
            Get
                Return mdr(ordinal)
            End Get
        End Property
        Default Public Overrides ReadOnly Property Item(ByVal name As String) As Object
            Get
                Return mdr(name)
            End Get
        End Property
        Public Overrides Sub Close()
            mdr.Close()
        End Sub
        Public Overrides Function GetSchemaTable() As DataTable
            Return mdr.GetSchemaTable()
        End Function
        Public Overrides Function GetBoolean(ByVal ordinal As Integer) As Boolean
            Return mdr.GetBoolean(ordinal)
        End Function
        Public Overrides Function GetByte(ByVal ordinal As Integer) As Byte
            Return mdr.GetByte(ordinal)
        End Function
        Public Overrides Function GetBytes(ByVal ordinal As Integer, ByVal dataOffset As Long, ByVal buffer() As Byte, ByVal bufferOffset As Integer, ByVal length As Integer) As Long
            Return mdr.GetBytes(ordinal, dataOffset, buffer, bufferOffset, length)
        End Function
        Public Overrides Function GetChar(ByVal ordinal As Integer) As Char
            Return mdr.GetChar(ordinal)
        End Function
        Public Overrides Function GetChars(ByVal ordinal As Integer, ByVal dataOffset As Long, ByVal buffer() As Char, ByVal bufferOffset As Integer, ByVal length As Integer) As Long
            Return mdr.GetChars(ordinal, dataOffset, buffer, bufferOffset, length)
        End Function
        Public Overrides Function GetDataTypeName(ByVal ordinal As Integer) As String
            Return mdr.GetDataTypeName(ordinal)
        End Function
        Public Overrides Function GetDateTime(ByVal ordinal As Integer) As Date
            Return mdr.GetDateTime(ordinal)
        End Function
        Public Overrides Function GetDecimal(ByVal ordinal As Integer) As Decimal
            Return mdr.GetDecimal(ordinal)
        End Function
        Public Overrides Function GetDouble(ByVal ordinal As Integer) As Double
            Return mdr.GetDouble(ordinal)
        End Function
        Public Overrides Function GetEnumerator() As IEnumerator
            Return mdr.GetEnumerator()
        End Function
        Public Overrides Function GetFieldType(ByVal ordinal As Integer) As Type
            Return mdr.GetFieldType(ordinal)
        End Function
        Public Overrides Function GetFloat(ByVal ordinal As Integer) As Single
            Return mdr.GetFloat(ordinal)
        End Function
        Public Overrides Function GetGuid(ByVal ordinal As Integer) As Guid
            Return mdr.GetGuid(ordinal)
        End Function
        Public Overrides Function GetInt16(ByVal ordinal As Integer) As Short
            Return mdr.GetInt16(ordinal)
        End Function
        Public Overrides Function GetInt32(ByVal ordinal As Integer) As Integer
            Return mdr.GetInt32(ordinal)
        End Function
        Public Overrides Function GetInt64(ByVal ordinal As Integer) As Long
            Return mdr.GetInt64(ordinal)
        End Function
        Public Overrides Function GetName(ByVal ordinal As Integer) As String
            Return mdr.GetName(ordinal)
        End Function
        Public Overrides Function GetOrdinal(ByVal name As String) As Integer
            Return mdr.GetOrdinal(name)
        End Function
        Public Overrides Function GetString(ByVal ordinal As Integer) As String
            Return mdr.GetString(ordinal)
        End Function
        Public Overrides Function GetValue(ByVal ordinal As Integer) As Object
            Return mdr.GetValue(ordinal)
        End Function
        Public Overrides Function GetValues(ByVal values() As Object) As Integer
            Return mdr.GetValues(values)
        End Function
        Public Overrides Function IsDBNull(ByVal ordinal As Integer) As Boolean
            Return mdr.IsDBNull(ordinal)
        End Function
        Public Overrides Function NextResult() As Boolean
            Return mdr.NextResult()
        End Function
        Public Overrides Function Read() As Boolean
            Return mdr.Read()
        End Function
    End Class

End Namespace
