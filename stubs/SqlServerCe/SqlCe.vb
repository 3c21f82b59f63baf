' Stand-in for SQL Server Compact 3.5, through which LINQ to SQL reaches the till's database here: a
' thin ADO.NET provider over Mono.Data.Sqlite. On open the file is attached again as schema dbo, and
' the T-SQL that SQLite lacks is rewritten before a statement runs.
Imports System.Data.Common
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Public NotInheritable Class SqlCeProviderFactory
    Inherits DbProviderFactory
    Public Shared ReadOnly Instance As New SqlCeProviderFactory

    ''' <summary>
    ''' Only connections come from this factory. The other Create methods keep DbProviderFactory's
    ''' defaults, which give Nothing, unlike SqlCeProviderFactory, which also makes commands,
    ''' parameters and the rest.
    ''' </summary>
    Public Overrides Function CreateConnection() As DbConnection
        Return New SqlCeConnection
    End Function
End Class

Public Class SqlCeConnection
    Inherits DbConnection
    Friend ReadOnly inner As New SqliteConnection

    ''' <summary>
    ''' The getter gives back the rewritten string with the absolute Data Source, not the string as
    ''' it was set, as SqlCeConnection would.
    ''' </summary>
    Public Overrides Property ConnectionString As String
        Get
            Return inner.ConnectionString
        End Get
        Set(ByVal value As String)
            ' A relative file is taken from the till's folder, whatever the current folder is then.
            Dim builder As New DbConnectionStringBuilder With {.ConnectionString = value}
            builder("Data Source") = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, CStr(builder("Data Source")))
            inner.ConnectionString = builder.ConnectionString
        End Set
    End Property

    Public Overrides ReadOnly Property Database As String
        Get
            Return inner.Database
        End Get
    End Property

    Public Overrides ReadOnly Property DataSource As String
        Get
            Return New DbConnectionStringBuilder With {.ConnectionString = ConnectionString}("Data Source").ToString()
        End Get
    End Property

    Public Overrides ReadOnly Property ServerVersion As String
        Get
            ' This is a fixed value, whereas SqlCeConnection reports the version of the engine it
            ' loaded.
            Return "3.5"
        End Get
    End Property

    Public Overrides ReadOnly Property State As ConnectionState
        Get
            Return inner.State
        End Get
    End Property

    Public Overrides Sub ChangeDatabase(ByVal databaseName As String)
        inner.ChangeDatabase(databaseName)
    End Sub

    Public Overrides Sub Open()
        inner.Open()
        Using attach As SqliteCommand = inner.CreateCommand()
            attach.CommandText = "ATTACH DATABASE @file AS dbo"
            attach.Parameters.AddWithValue("@file", DataSource)
            attach.ExecuteNonQuery()
        End Using
    End Sub

    Public Overrides Sub Close()
        inner.Close()
    End Sub

    Protected Overrides Function BeginDbTransaction(ByVal isolationLevel As IsolationLevel) As DbTransaction
        Return New SqlCeTransaction(Me, inner.BeginTransaction(isolationLevel))
    End Function

    Protected Overrides Function CreateDbCommand() As DbCommand
        Return New SqlCeCommand(Me)
    End Function
End Class

Public Class SqlCeTransaction
    Inherits DbTransaction
    Private ReadOnly con As SqlCeConnection
    Friend ReadOnly inner As SqliteTransaction

    Friend Sub New(ByVal con As SqlCeConnection, ByVal inner As SqliteTransaction)
        Me.con = con
        Me.inner = inner
    End Sub

    Protected Overrides ReadOnly Property DbConnection As DbConnection
        Get
            Return con
        End Get
    End Property

    Public Overrides ReadOnly Property IsolationLevel As IsolationLevel
        Get
            Return inner.IsolationLevel
        End Get
    End Property

    Public Overrides Sub Commit()
        inner.Commit()
    End Sub

    Public Overrides Sub Rollback()
        inner.Rollback()
    End Sub
End Class

Public Class SqlCeCommand
    Inherits DbCommand
    Private con As SqlCeConnection
    Private tx As SqlCeTransaction
    Private ReadOnly inner As SqliteCommand

    Friend Sub New(ByVal con As SqlCeConnection)
        Me.con = con
        inner = con.inner.CreateCommand()
    End Sub

    ''' <summary>
    ''' Takes T-SQL: CONVERT(type, x) becomes CAST(x AS type), and + between strings becomes ||.
    ''' </summary>
    Public Overrides Property CommandText As String
        Get
            ' The getter gives back the rewritten text, not the T-SQL that was set, as
            ' SqlCeCommand would.
            Return inner.CommandText
        End Get
        Set(ByVal value As String)
            ' For example, CONVERT(NVarChar,[t0].[id]) becomes CAST([t0].[id] AS NVarChar). The
            ' balancing group d keeps nested parentheses inside $2, so the match ends only at
            ' CONVERT's own closing parenthesis.
            value = Regex.Replace(value, "CONVERT\((\w+),((?>[^()]+|\((?<d>)|\)(?<-d>))*)\)", "CAST($2 AS $1)")
            ' Every " + " with a space on each side is replaced, whatever its operands are. A +
            ' written without spaces is left as it is.
            inner.CommandText = value.Replace(" + ", " || ")
        End Set
    End Property

    Public Overrides Property CommandTimeout As Integer
        Get
            Return inner.CommandTimeout
        End Get
        Set(ByVal value As Integer)
            inner.CommandTimeout = value
        End Set
    End Property

    Public Overrides Property CommandType As CommandType
        Get
            Return inner.CommandType
        End Get
        Set(ByVal value As CommandType)
            inner.CommandType = value
        End Set
    End Property

    Protected Overrides Property DbConnection As DbConnection
        Get
            Return con
        End Get
        Set(ByVal value As DbConnection)
            con = CType(value, SqlCeConnection)
            inner.Connection = con.inner
        End Set
    End Property

    Protected Overrides ReadOnly Property DbParameterCollection As DbParameterCollection
        Get
            Return inner.Parameters
        End Get
    End Property

    Protected Overrides Property DbTransaction As DbTransaction
        Get
            Return tx
        End Get
        Set(ByVal value As DbTransaction)
            tx = CType(value, SqlCeTransaction)
            inner.Transaction = If(tx Is Nothing, Nothing, tx.inner)
        End Set
    End Property

    Public Overrides Property DesignTimeVisible As Boolean

    Public Overrides Property UpdatedRowSource As UpdateRowSource
        Get
            Return inner.UpdatedRowSource
        End Get
        Set(ByVal value As UpdateRowSource)
            inner.UpdatedRowSource = value
        End Set
    End Property

    Public Overrides Sub Cancel()
        inner.Cancel()
    End Sub

    Public Overrides Sub Prepare()
        inner.Prepare()
    End Sub

    Protected Overrides Function CreateDbParameter() As DbParameter
        Return inner.CreateParameter()
    End Function

    Protected Overrides Function ExecuteDbDataReader(ByVal behavior As CommandBehavior) As DbDataReader
        Return New SqlCeDataReader(inner.ExecuteReader(behavior))
    End Function

    Public Overrides Function ExecuteNonQuery() As Integer
        Return inner.ExecuteNonQuery()
    End Function

    Public Overrides Function ExecuteScalar() As Object
        Return inner.ExecuteScalar()
    End Function
End Class

''' <summary>
''' LINQ to SQL reads through this type by name. SQLite keeps a value in the type it was stored as, so
''' the typed getters convert it to the type asked for.
''' </summary>
Public Class SqlCeDataReader
    Inherits DbDataReader
    Private ReadOnly inner As SqliteDataReader

    Friend Sub New(ByVal inner As SqliteDataReader)
        Me.inner = inner
    End Sub

    Public Overrides ReadOnly Property Depth As Integer
        Get
            Return inner.Depth
        End Get
    End Property

    Public Overrides ReadOnly Property FieldCount As Integer
        Get
            Return inner.FieldCount
        End Get
    End Property

    Public Overrides ReadOnly Property HasRows As Boolean
        Get
            Return inner.HasRows
        End Get
    End Property

    Public Overrides ReadOnly Property IsClosed As Boolean
        Get
            Return inner.IsClosed
        End Get
    End Property

    Public Overrides ReadOnly Property RecordsAffected As Integer
        Get
            Return inner.RecordsAffected
        End Get
    End Property

    Default Public Overrides ReadOnly Property Item(ByVal ordinal As Integer) As Object
        Get
            Return GetValue(ordinal)
        End Get
    End Property

    Default Public Overrides ReadOnly Property Item(ByVal name As String) As Object
        Get
            Return GetValue(GetOrdinal(name))
        End Get
    End Property

    Public Overrides Sub Close()
        inner.Close()
    End Sub

    Public Overrides Function GetSchemaTable() As DataTable
        Return inner.GetSchemaTable()
    End Function

    Public Overrides Function NextResult() As Boolean
        Return inner.NextResult()
    End Function

    Public Overrides Function Read() As Boolean
        Return inner.Read()
    End Function

    Public Overrides Function GetEnumerator() As IEnumerator
        Return New DbEnumerator(Me)
    End Function

    Public Overrides Function GetName(ByVal ordinal As Integer) As String
        Return inner.GetName(ordinal)
    End Function

    Public Overrides Function GetOrdinal(ByVal name As String) As Integer
        Return inner.GetOrdinal(name)
    End Function

    Public Overrides Function GetDataTypeName(ByVal ordinal As Integer) As String
        Return inner.GetDataTypeName(ordinal)
    End Function

    Public Overrides Function GetFieldType(ByVal ordinal As Integer) As Type
        Return inner.GetFieldType(ordinal)
    End Function

    Public Overrides Function IsDBNull(ByVal ordinal As Integer) As Boolean
        Return inner.IsDBNull(ordinal)
    End Function

    Public Overrides Function GetValue(ByVal ordinal As Integer) As Object
        Return inner.GetValue(ordinal)
    End Function

    Public Overrides Function GetValues(ByVal values() As Object) As Integer
        Return inner.GetValues(values)
    End Function

    Public Overrides Function GetBoolean(ByVal ordinal As Integer) As Boolean
        Return Convert.ToBoolean(GetValue(ordinal))
    End Function

    Public Overrides Function GetByte(ByVal ordinal As Integer) As Byte
        Return Convert.ToByte(GetValue(ordinal))
    End Function

    Public Overrides Function GetBytes(ByVal ordinal As Integer, ByVal dataOffset As Long, ByVal buffer() As Byte, ByVal bufferOffset As Integer, ByVal length As Integer) As Long
        Return inner.GetBytes(ordinal, dataOffset, buffer, bufferOffset, length)
    End Function

    Public Overrides Function GetChar(ByVal ordinal As Integer) As Char
        Return Convert.ToChar(GetValue(ordinal))
    End Function

    Public Overrides Function GetChars(ByVal ordinal As Integer, ByVal dataOffset As Long, ByVal buffer() As Char, ByVal bufferOffset As Integer, ByVal length As Integer) As Long
        Return inner.GetChars(ordinal, dataOffset, buffer, bufferOffset, length)
    End Function

    Public Overrides Function GetDateTime(ByVal ordinal As Integer) As Date
        Return Convert.ToDateTime(GetValue(ordinal))
    End Function

    Public Overrides Function GetDecimal(ByVal ordinal As Integer) As Decimal
        Return Convert.ToDecimal(GetValue(ordinal))
    End Function

    Public Overrides Function GetDouble(ByVal ordinal As Integer) As Double
        Return Convert.ToDouble(GetValue(ordinal))
    End Function

    Public Overrides Function GetFloat(ByVal ordinal As Integer) As Single
        Return Convert.ToSingle(GetValue(ordinal))
    End Function

    Public Overrides Function GetGuid(ByVal ordinal As Integer) As Guid
        Return inner.GetGuid(ordinal)
    End Function

    Public Overrides Function GetInt16(ByVal ordinal As Integer) As Short
        Return Convert.ToInt16(GetValue(ordinal))
    End Function

    Public Overrides Function GetInt32(ByVal ordinal As Integer) As Integer
        Return Convert.ToInt32(GetValue(ordinal))
    End Function

    Public Overrides Function GetInt64(ByVal ordinal As Integer) As Long
        Return Convert.ToInt64(GetValue(ordinal))
    End Function

    Public Overrides Function GetString(ByVal ordinal As Integer) As String
        Return Convert.ToString(GetValue(ordinal))
    End Function
End Class
