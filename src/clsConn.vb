' Wraps one ADO.NET connection that providerFactory creates for the chosen provider, together with
' helpers that run SQL text and stored procedures on it. Set Provider and then call SetConn before
' anything else, because every other member dereferences the connection that SetConn creates.
' SetConn also fills server, which it reads from SQL Server's version for the SQLClient provider,
' and getAnmeldeName branches on it. CallSQL, CallSP and GetNextSeq open the shared connection
' when it is closed and close it afterwards unless leaveConnOpen is True. Most failures become
' return values, such as an Exception object, -1 or False, rather than thrown exceptions.
Option Strict Off
Option Explicit On
Imports System.Data.OleDb
Imports System.Security
Imports System.Security.Cryptography
Imports System
Imports HPRDB
Imports SyraVan.HPRWFEncrypt
<System.Runtime.InteropServices.ComVisible(False)> Public Class clsConn
    Private privUser As String
    Private privPW As String
    Private privSource As String
    Private privDB As String
    Private privCN As System.Data.IDbConnection
    Private privConnStr As String
    Private privProvider As providerFactory.AdoNetProvider

    ''' <summary>
    ''' Database flavour chosen in SetConn: ACCESS for JET and unknown providers, or a SQL Server
    ''' generation read from the server.
    ''' </summary>
    Friend server As HPRDB.serverTyp

    Public Sub New()
        MyBase.New()
    End Sub
    Public Property Provider() As providerFactory.AdoNetProvider
        Get
            Return privProvider
        End Get
        Set(ByVal Value As providerFactory.AdoNetProvider)
            privProvider = Value
        End Set
    End Property

    Public ReadOnly Property isClosed() As Boolean
        Get
            ' Throws NullReferenceException if SetConn has not yet created the connection.
            Return privCN.State = ConnectionState.Closed
        End Get
    End Property
    Public ReadOnly Property Conn() As System.Data.IDbConnection
        Get
            Return privCN
        End Get
    End Property

    Public ReadOnly Property ConnStr() As String
        Get
            ' Reads the live connection's string, whereas GetConnStr returns the string exactly as
            ' it was passed to SetConn.
            Return privCN.ConnectionString
        End Get
    End Property
    Friend Property userid() As String
        Get
            Return privUser
        End Get
        Set(ByVal Value As String)
            privUser = Value
        End Set
    End Property

    Friend Property pw() As String
        Get
            Return privPW
        End Get
        Set(ByVal Value As String)
            privPW = Value
        End Set
    End Property

    Friend Property source() As String
        Get
            Return privSource
        End Get
        Set(ByVal Value As String)
            privSource = Value
        End Set
    End Property
    Friend Property db() As String
        Get
            Return privDB
        End Get
        Set(ByVal Value As String)
            privDB = Value
        End Set
    End Property


    ''' <summary>
    ''' Requires Provider to be set first, since it selects the connection class. Exceptions from
    ''' creating the connection or assigning the string are not caught here and reach the caller,
    ''' and the result only reflects the VB Err object.
    ''' </summary>
    Public Function SetConn(ByVal connString As String) As Boolean
        privCN = providerFactory.GetConnection(privProvider)
        privCN.ConnectionString = connString
        privConnStr = connString
        Select Case privProvider
            Case providerFactory.AdoNetProvider.JET
                server = HPRDB.serverTyp.ACCESS
            Case providerFactory.AdoNetProvider.SQLClient
                ' Runs a query through clsMultiDS on this same connection, which is why the
                ' connection string is assigned before this call.
                server = getSQLServer(Me)
            Case Else
                server = HPRDB.serverTyp.ACCESS
        End Select

        Return Err.Number = 0
    End Function
    Friend Function getSQLServer(ByVal conn As clsConn) As HPRDB.serverTyp
        Try
            Dim msDS As New clsMultiDS( _
                "SELECT SERVERPROPERTY('productversion') as productversion, " + _
                "SERVERPROPERTY ('productlevel') as productlevel, " + _
                "SERVERPROPERTY ('edition') as edition", "X", conn, False, Nothing, False)
            Dim dt As DataTable = msDS.DataTable("X")

            If dt.Rows.Count > 0 Then
                Dim ver As String = dt.Rows(0)("productversion").ToString()
                Dim majorVer As Integer
                '12.3.0.99999
                majorVer = CInt(ver.Substring(0, ver.IndexOf(".")))
                Select Case majorVer
                    Case Is <= 9 : Return HPRDB.serverTyp.SQLServer9
                    Case 10 : Return HPRDB.serverTyp.SQLServer10
                    Case Else
                        Return HPRDB.serverTyp.SQLServer10
                End Select
            Else
                Return HPRDB.serverTyp.SQLServer9
            End If

        Catch ex As System.Exception
            'Sicherheitshalber
        End Try
        Return HPRDB.serverTyp.SQLServer9
    End Function
    Friend Function CallSQL( _
    ByVal SQL As String, _
    ByVal isQuery As Boolean, _
    Optional ByVal leaveConnOpen As Boolean = False) As Object

        ' isQuery picks ExecuteScalar, which returns the first column of the first row, or
        ' ExecuteNonQuery, which returns the affected row count. The connection is opened only if
        ' it is closed, so callers can keep it open across calls with leaveConnOpen.
        Dim cmd As System.Data.IDbCommand = providerFactory.GetCommand(privProvider, SQL, privCN)
        Try
            With cmd
                If .Connection.State = ConnectionState.Closed Then
                    .Connection.Open()
                End If
                .CommandType = CommandType.Text
                ' The timeout is 600 seconds for ad-hoc SQL, twice the 300 seconds that CallSP
                ' uses.
                .CommandTimeout = 600

                If isQuery Then
                    Return .ExecuteScalar()
                Else
                    Return .ExecuteNonQuery()
                End If
            End With
        Catch ex As AccessViolationException
            Console.WriteLine(ex.Message)
        Catch ex As Exception
            Return ex
        Finally
            ' When leaveConnOpen is False, this closes the connection even if the caller had
            ' opened it before the call.
            If leaveConnOpen = False Then
                If cmd.Connection.State = ConnectionState.Open Then
                    cmd.Connection.Close()
                End If

            End If
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Pairs with CloseConn around a series of calls made with leaveConnOpen set to True.
    ''' </summary>
    Friend Sub OpenConn()
        privCN.Open()
    End Sub

    Friend Sub CloseConn()
        privCN.Close()
    End Sub


    ''' <summary>
    ''' Calls the stored procedure x_getLocks with the table name and row id and treats a scalar
    ''' above 0 as locked. If there are no rows, ExecuteScalar gives Nothing, which converts to 0
    ''' and so False. Any error, including a DBNull result that cannot convert to Long, also reports
    ''' False.
    ''' </summary>
    Friend Function AlreadyLocked(ByVal tableName As String, ByVal rowID As Long) As Boolean
        Dim cmd As System.Data.IDbCommand = providerFactory.GetCommand(privProvider, "x_getLocks", privCN)
        Dim pTable As System.Data.IDataParameter = providerFactory.GetParameter(privProvider, "@table", System.Data.SqlDbType.NVarChar, tableName)
        Dim pRow As System.Data.IDataParameter = providerFactory.GetParameter(privProvider, "@row", System.Data.SqlDbType.BigInt, rowID)
        cmd.Parameters.Add(pTable)
        cmd.Parameters.Add(pRow)
        Dim rc As Long
        Try
            With cmd
                If .Connection.State = ConnectionState.Closed Then
                    .Connection.Open()
                End If
                .CommandType = CommandType.StoredProcedure
                rc = CType(.ExecuteScalar(), Long)
                If rc > 0 Then
                    Return True
                Else
                    Return False
                End If
            End With
        Catch ex As Exception
            Return False
        Finally
            ' Unlike the other helpers there is no leaveConnOpen here, so the connection is always
            ' closed afterwards.
            If cmd.Connection.State = ConnectionState.Open Then
                cmd.Connection.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Same pattern as AlreadyLocked but with x_removeLock: True only when the procedure's scalar
    ''' result is above 0, and False on any error.
    ''' </summary>
    Friend Function RemoveLock(ByVal tableName As String, ByVal rowID As Long) As Boolean
        Dim cmd As System.Data.IDbCommand = providerFactory.GetCommand(privProvider, "x_removeLock", privCN)
        Dim pTable As System.Data.IDataParameter = providerFactory.GetParameter(privProvider, "@table", System.Data.SqlDbType.NVarChar, tableName)
        Dim pRow As System.Data.IDataParameter = providerFactory.GetParameter(privProvider, "@row", System.Data.SqlDbType.BigInt, rowID)
        cmd.Parameters.Add(pTable)
        cmd.Parameters.Add(pRow)
        Dim rc As Long
        Try
            With cmd
                If .Connection.State = ConnectionState.Closed Then
                    .Connection.Open()
                End If
                .CommandType = CommandType.StoredProcedure
                rc = CType(.ExecuteScalar(), Long)
                If rc > 0 Then
                    Return True
                Else
                    Return False
                End If
            End With
        Catch ex As Exception
            Return False
        Finally
            If cmd.Connection.State = ConnectionState.Open Then
                cmd.Connection.Close()
            End If
        End Try
    End Function
    Friend Function GetNextSeq(ByVal tName As String, Optional ByVal leaveConnOpen As Boolean = False) As Long
        Dim cmd As System.Data.IDbCommand = providerFactory.GetCommand(privProvider, "x_nextval", privCN)
        Dim pName As System.Data.IDataParameter = providerFactory.GetParameter(privProvider, "@sequence", System.Data.SqlDbType.NVarChar, tName)
        ' The new value comes back through this output parameter, which is read after
        ' ExecuteNonQuery rather than taken from a result set.
        Dim pID As System.Data.IDataParameter = providerFactory.GetParameter(privProvider, "@sequence_id", System.Data.SqlDbType.BigInt)
        pID.Direction = ParameterDirection.Output
        cmd.Parameters.Add(pName)
        cmd.Parameters.Add(pID)
        Try
            With cmd
                If .Connection.State = ConnectionState.Closed Then
                    .Connection.Open()
                End If
                .CommandType = CommandType.StoredProcedure
                .ExecuteNonQuery()

            End With
            Return CType(pID.Value, Long)
        Catch ex As Exception
            ' -1 marks the failure, as in clsMultiDS.GetNextSeq; 0 could be taken as a key.
            Return -1
        Finally
            If leaveConnOpen = False Then
                If cmd.Connection.State = ConnectionState.Open Then
                    cmd.Connection.Close()
                End If

            End If
        End Try
    End Function

    '=== 20081204 ===
    Friend Function CallSP( _
    ByVal SPName As String, _
    Optional ByVal pArr As System.Array = Nothing, _
    Optional ByVal leaveConnOpen As Boolean = False) As Object

        ' pArr is a two-dimensional array with one row per parameter: column 0 is the name, 1 the
        ' value, 2 a type code converted with CInt, and 3 a ParameterDirection. Rows whose name is
        ' Nothing are skipped. The parameters are not exposed afterwards, so the caller only gets
        ' the scalar result, or the Exception object on failure.
        Dim i As Integer
        Dim pr As System.Data.IDbDataParameter

        Dim cmnd As System.Data.IDbCommand = providerFactory.GetCommand(privProvider, SPName, privCN)
        If Not (pArr Is Nothing) Then
            ' UBound on dimension 1 gives the last row index, so a 3-row array loops i from 0 to
            ' 2.
            For i = 0 To UBound(pArr, 1)
                If Not (pArr(i, 0) Is Nothing) Then
                    pr = providerFactory.GetParameter(privProvider, _
                    CStr(pArr(i, 0)), _
                    CInt(pArr(i, 2)), _
                    pArr(i, 1))
                    pr.Direction = CType(pArr(i, 3), System.Data.ParameterDirection)
                    cmnd.Parameters.Add(pr)
                End If
            Next i
        End If

        Try
            With cmnd
                If .Connection.State = ConnectionState.Closed Then
                    .Connection.Open()
                End If
                .CommandType = CommandType.StoredProcedure
                .CommandTimeout = 300
                Return .ExecuteScalar()
            End With
        Catch ex As Exception
            Return ex
        Finally
            If leaveConnOpen = False Then
                If cmnd.Connection.State = ConnectionState.Open Then
                    cmnd.Connection.Close()
                End If

            End If
        End Try
    End Function

    ''' <summary>
    ''' Returns the string as passed to SetConn, while ConnStr reads it back from the connection
    ''' object.
    ''' </summary>
    Friend Function GetConnStr() As String
        Return privConnStr
    End Function

    Friend Function getAnmeldeName() As String
        If server = HPRDB.serverTyp.ACCESS Then
            Return userid
        Else
            ' Queries through hpr5Conn, not through this instance, and lets that call close its
            ' connection afterwards.
            Return CStr(hpr5Conn.CallSQL("SELECT Current_User", True, False))
        End If
    End Function


End Class
