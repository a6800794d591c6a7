' Maps an AdoNetProvider kind to concrete ADO.NET objects, so callers can work through
' IDbConnection, IDbCommand and IDataParameter without naming a provider. OLEDB and JET both
' produce System.Data.OleDb classes, and SQLClient produces System.Data.SqlClient classes.
' Parameter types are always given as SqlDbType numbers; for the OleDb kinds,
' GetOleDbTypeFromSqlDbType translates them. A connection and the commands and parameters used
' with it should be created with the same kind, because the three-argument GetCommand casts the
' connection to the matching concrete class.
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.SqlClient


Public Module providerFactory
    <System.Runtime.InteropServices.ComVisible(False)>
    Public Enum AdoNetProvider
        SQLClient = 0
        OLEDB = 1
        JET = 2
    End Enum

    ''' <summary>
    ''' For a value outside the three enum members this returns an OleDbConnection, while the other
    ''' factories in this module fall back to SqlClient classes.
    ''' </summary>
    Friend Function GetConnection(prov As AdoNetProvider) As IDbConnection
        Select Case prov
            Case AdoNetProvider.OLEDB, AdoNetProvider.JET
                Return New OleDbConnection
            Case AdoNetProvider.SQLClient
                Return New SqlConnection
            Case Else
                Return New OleDbConnection
        End Select
    End Function

    Friend Function GetCommand(prov As AdoNetProvider) As IDbCommand
        Select Case prov
            Case AdoNetProvider.OLEDB, AdoNetProvider.JET
                Return New OleDbCommand
            Case AdoNetProvider.SQLClient
                Return New SqlCommand
            Case Else
                Return New SqlCommand
        End Select
    End Function

    ''' <summary>
    ''' DirectCast throws InvalidCastException if iConn is not the concrete connection for prov, for
    ''' example a SqlConnection passed with JET. A Nothing connection passes the cast and yields a
    ''' command with no connection.
    ''' </summary>
    Friend Function GetCommand(prov As AdoNetProvider, sql As String, iConn As IDbConnection) As IDbCommand
        Select Case prov
            Case AdoNetProvider.OLEDB, AdoNetProvider.JET
                Return New OleDbCommand(sql, DirectCast(iConn, OleDbConnection))
            Case AdoNetProvider.SQLClient
                Return New SqlCommand(sql, DirectCast(iConn, SqlConnection))
            Case Else
                Return New SqlCommand(sql, DirectCast(iConn, SqlConnection))
        End Select
    End Function

    ''' <summary>
    ''' The builder comes back without a DataAdapter, so the caller has to assign one before the
    ''' builder can generate insert, update or delete commands.
    ''' </summary>
    Friend Function GetCommandBuilder(prov As AdoNetProvider) As Data.Common.DbCommandBuilder
        Select Case prov
            Case AdoNetProvider.OLEDB, AdoNetProvider.JET
                Return New OleDbCommandBuilder
            Case AdoNetProvider.SQLClient
                Return New SqlCommandBuilder
            Case Else
                Return New SqlCommandBuilder
        End Select
    End Function

    Friend Function GetDataAdapter(prov As AdoNetProvider) As Data.Common.DbDataAdapter
        Select Case prov
            Case AdoNetProvider.OLEDB, AdoNetProvider.JET
                Return New OleDbDataAdapter
            Case AdoNetProvider.SQLClient
                Return New SqlDataAdapter
            Case Else
                Return New SqlDataAdapter
        End Select
    End Function

    ''' <summary>
    ''' type is read as a SqlDbType number. The size is 0 for DBNull, and otherwise Len(val), which
    ''' for a string is its character count, so "Bonn" gives 4. The OleDb branch passes OLEDB rather
    ''' than prov to the type conversion, which gives the same result because OLEDB and JET share
    ''' one branch there.
    ''' </summary>
    Friend Function GetParameter(prov As AdoNetProvider, iName As String, type As Integer, val As Object) As IDataParameter
        Dim size As Integer
        If (IsDBNull(val)) Then
            size = 0
        Else
            size = Len(val) 'size of text data
        End If

        Select Case prov
            Case AdoNetProvider.OLEDB, AdoNetProvider.JET
                Dim parm As New OleDbParameter(iName, CType(GetOleDbTypeFromSqlDbType(CType(type, SqlDbType), AdoNetProvider.OLEDB), OleDbType), size)
                parm.Value = val
                Return parm
            Case AdoNetProvider.SQLClient
                Dim parm As New SqlParameter(iName, CType(type, SqlDbType), size)
                parm.Value = val
                Return parm
            Case Else
                Dim parm As New SqlParameter(iName, CType(type, SqlDbType), size)
                parm.Value = val
                Return parm
        End Select
    End Function

    ''' <summary>
    ''' Unlike the overload above, this sets neither Value nor Size, so the caller must assign the
    ''' value before the command runs.
    ''' </summary>
    Friend Function GetParameter(prov As AdoNetProvider, iName As String, type As Integer) As IDataParameter
        Select Case prov
            Case AdoNetProvider.OLEDB, AdoNetProvider.JET
                Dim parm As New OleDbParameter(iName, CType(GetOleDbTypeFromSqlDbType(CType(type, SqlDbType), prov), OleDbType))
                Return parm
            Case AdoNetProvider.SQLClient
                Dim parm As New SqlParameter(iName, CType(type, SqlDbType))
                Return parm
            Case Else
                Dim parm As New SqlParameter(iName, CType(type, SqlDbType))
                Return parm
        End Select
    End Function

    Friend Function GetOleDbTypeFromSqlDbType(iType As SqlDbType, prov As AdoNetProvider) As Integer
        Select Case prov
            Case AdoNetProvider.OLEDB, AdoNetProvider.JET
                ' Each listed SqlDbType maps to its nearest OleDbType, for example NVarChar to
                ' VarWChar, DateTime to DBTimeStamp and SmallDateTime to Date. Any type not
                ' listed, such as Float or Money, becomes VarWChar, a Unicode string parameter.
                Select Case iType
                    Case SqlDbType.BigInt
                        Return OleDbType.BigInt
                    Case SqlDbType.Bit
                        Return OleDbType.Boolean
                    Case SqlDbType.Char
                        Return OleDbType.Char
                    Case SqlDbType.DateTime
                        Return OleDbType.DBTimeStamp
                    Case SqlDbType.Decimal
                        Return OleDbType.Decimal
                    Case SqlDbType.Int
                        Return OleDbType.Integer
                    Case SqlDbType.NVarChar
                        Return OleDbType.VarWChar
                    Case SqlDbType.SmallDateTime
                        Return OleDbType.Date
                    Case SqlDbType.SmallInt
                        Return OleDbType.SmallInt
                    Case SqlDbType.Text
                        Return OleDbType.LongVarWChar
                    Case SqlDbType.VarChar
                        Return OleDbType.VarChar
                    Case SqlDbType.Variant
                        Return OleDbType.Variant
                    Case Else
                        Return OleDbType.VarWChar
                End Select

            ' No Return runs in this branch, so the function yields the Integer default 0. For
            ' values outside the enum, the SqlDbType number is returned unchanged.
            Case AdoNetProvider.SQLClient
                'nop
            Case Else
                Return CInt(iType)
        End Select
    End Function

End Module
