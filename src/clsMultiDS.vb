Imports System.Data.Common
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports SyraVan.providerFactory


''' <summary>
''' Keeps one DataSet holding any number of named tables, each filled from SQL text or a stored
''' procedure over a shared clsConn, with the command, data adapter and command builder for each
''' table stored under that same name. The constructor loads the first table through Add, later Add
''' calls load more into the same DataSet, Update writes a table's changed rows back through its
''' adapter, and DeleteTable drops all four pieces again. Row-update handlers that flag rows
''' affecting no records can be attached per table. It also hands out sequence numbers, either from
''' a sequences table or a stored procedure, and writes a whole DataTable to SQL Server as batched
''' multi-row INSERT statements.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)> _
    Class clsMultiDS
    ''' <summary>
    ''' privCm, privDa and privCb are keyed by table name and must stay in step: Add fills all three
    ''' under one key and DeleteTable removes from all three.
    ''' </summary>
    Private privCm As New Collection
    Private privDa As New Collection
    Private privCb As New Collection
    ''' <summary>
    ''' The one DataSet every table is filled into and that DataTable, DataSet and Update read from.
    ''' </summary>
    Private privDs As New DataSet
    ''' <summary>
    ''' Cache of schema tables built by readTableStyles, one per table name; it stays Nothing until
    ''' the first schema is read.
    ''' </summary>
    Private privDtSch As DataTableCollection
    Private privConn As clsConn
    Private privProvider As AdoNetProvider
    ''' <summary>
    ''' Name of the table passed to the most recent Add call.
    ''' </summary>
    Friend tableName As String

    ''' <summary>
    ''' When set, GetNextSeq runs its command in this transaction and neither opens nor closes the
    ''' connection.
    ''' </summary>
    Private privTrans As IDbTransaction = Nothing

    ''' <summary>
    ''' Keeps the connection and its provider before calling Add, because Add builds its command,
    ''' adapter and builder from them.
    ''' </summary>
    Friend Sub New(ByVal nSQL As String, ByVal nTable As String, ByRef nConn As clsConn, Optional isSP As Boolean = False, Optional ByVal pArr As System.Array = Nothing, Optional leaveConnOpen As Boolean = False)

        privConn = nConn
        privProvider = privConn.Provider
        Me.Add(nSQL, nTable, isSP, pArr, leaveConnOpen)
    End Sub

    ''' <summary>
    ''' Builds and fills one table: a provider command, adapter and builder are stored under nTable,
    ''' the command gets the SQL or procedure name, and the adapter fills privDs.Tables(nTable).
    ''' </summary>
    Friend Sub Add(ByVal nSQL As String, ByVal nTable As String, Optional isSP As Boolean = False, Optional ByVal pArr As System.Array = Nothing,
                   Optional leaveConnOpen As Boolean = False)

        Me.tableName = nTable
        If privConn.isClosed Then privConn.OpenConn()
        ' Collection.Add throws when the key already exists, so adding the same table name twice
        ' fails here.
        privCm.Add(GetCommand(privProvider), nTable)
        privDa.Add(GetDataAdapter(privProvider), nTable)
        privCb.Add(GetCommandBuilder(privProvider), nTable)
        'set data commands
        With CType(privCm(nTable), IDbCommand)
            .Connection = Me.privConn.Conn
            Dim pI As Integer
            If isSP Then
                .CommandType = CommandType.StoredProcedure
                If pArr IsNot Nothing Then
                    ' pArr is a 2-D array with one row per parameter: column 0 is the name, 2 the
                    ' type and 1 the value; rows with no name are skipped.
                    For pI = 0 To UBound(pArr, 1)
                        If pArr(pI, 0) IsNot Nothing Then
                            Dim p = GetParameter(privProvider, pArr(pI, 0), pArr(pI, 2), pArr(pI, 1))
                            .Parameters.Add(p)
                        End If
                    Next
                End If
            Else
                .CommandType = CommandType.Text
            End If
            .CommandText = nSQL
            .CommandTimeout = 300                                 '5*60 minuten
        End With
        'Data Adapters
        With CType(privDa(nTable), DbDataAdapter)
            ' Only OleDb and SqlClient adapters get a select command and are filled.
            If TypeOf privDa(nTable) Is OleDbDataAdapter OrElse
                TypeOf privDa(nTable) Is SqlDataAdapter Then
                .SelectCommand = CType(privCm(nTable), DbCommand)
                .Fill(privDs, nTable)
                ' Linking the builder to the adapter lets it generate the insert, update and
                ' delete commands that Update later uses.
                With privCb(nTable)
                    .DataAdapter = privDa(nTable)
                    .RefreshSchema()
                End With
            End If
        End With
        ' Closes even a connection that was already open before Add, unless leaveConnOpen is set.
        If Not leaveConnOpen AndAlso Not privConn.isClosed Then privConn.CloseConn()
        ' Runs after the fill so the columns it sets defaults on already exist.
        SetDecimalFieldsDefault(privDs.Tables(nTable))
    End Sub
    ''' <summary>
    ''' Returns the reader schema of nTable's command, running the select once and caching the
    ''' result, so later calls for the same name reuse the cached table.
    ''' </summary>
    Private Function readTableStyles(ByVal nTable As String, ByVal leaveOpen As Boolean) As DataTable
        If privConn.isClosed Then privConn.OpenConn()
        Try
            If privDtSch Is Nothing Then privDtSch = New DataSet().Tables
            If privDtSch.Contains(nTable) = False Then
                Using myRdr As IDataReader = CType(privCm(nTable), IDbCommand).ExecuteReader
                    Dim dt As DataTable = myRdr.GetSchemaTable
                    ' Keying on ColumnName lets callers look up a column's schema row with
                    ' Rows.Find(columnName).
                    dt.PrimaryKey = {dt.Columns("ColumnName")}
                    dt.TableName = nTable
                    myRdr.Close()
                    privDtSch.Add(dt)
                    Return dt
                End Using
            Else
                Return privDtSch(nTable)
            End If
        Catch ex As Exception
            ' Any failure, including a name with no stored command, gives Nothing instead of an
            ' exception.
            Return Nothing
        Finally
            ' Also runs on the cached path, so the connection is closed unless leaveOpen even when
            ' no query ran.
            If Not leaveOpen Then
                privConn.CloseConn()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Default property, so callers can write obj(tableName, leaveOpen) to get the cached schema.
    ''' </summary>
    Default Public ReadOnly Property Schemas(ByVal nTable As String, ByVal leaveOpen As Boolean) As DataTable
        Get
            Return Me.readTableStyles(nTable, leaveOpen)
        End Get
    End Property

    ''' <summary>
    ''' DataTableCollection returns Nothing for an unknown name instead of throwing.
    ''' </summary>
    Public ReadOnly Property DataTable(ByVal dt As String) As DataTable
        Get
            Return privDs.Tables(dt)
        End Get
    End Property
    Public ReadOnly Property DataSet As DataSet
        Get
            Return privDs
        End Get
    End Property

    ''' <summary>
    ''' Writes the Added, Modified and Deleted rows of one table back to the database through that
    ''' table's adapter.
    ''' </summary>
    Friend Sub Update(ByVal dsTable As String)
        ' A connection opened here is closed again; one the caller opened stays open.
        Dim wasClosed As Boolean = privConn.isClosed
        Try
            If wasClosed Then privConn.OpenConn()
            ' Refreshing the schema makes the builder regenerate its commands, so they match the
            ' table's current select.
            If TypeOf privCb(dsTable) Is OleDbCommandBuilder OrElse
                TypeOf privCb(dsTable) Is SqlCommandBuilder Then
                privCb(dsTable).RefreshSchema()
            End If
            CType(privDa(dsTable), DbDataAdapter).Update(privDs.Tables(dsTable))
        Catch ex As Exception
            Throw
        Finally
            If wasClosed AndAlso Not privConn.isClosed Then privConn.CloseConn()
        End Try
    End Sub

    Public ReadOnly Property Conn() As clsConn
        Get
            Return privConn
        End Get
    End Property

    'Entfernt die Table mit Namen tname
    Friend Sub DeleteTable(ByVal tName As String)
        ' An unknown name is ignored; a known one is removed from the DataSet and from all three
        ' collections.
        If privDs.Tables.Contains(tName) Then
            privDs.Tables.Remove(tName)
            privCm.Remove(tName)
            privDa.Remove(tName)
            privCb.Remove(tName)
        End If
    End Sub

    ''' <summary>
    ''' Gives new rows 0 in decimal and boolean columns instead of DBNull; the type name is compared
    ''' in upper case.
    ''' </summary>
    Private Sub SetDecimalFieldsDefault(ByVal dt As DataTable)

        For Each col As DataColumn In dt.Columns
            If col.DataType.FullName.ToUpper = "SYSTEM.DECIMAL" Then
                col.DefaultValue = 0
            ElseIf col.DataType.FullName.ToUpper = "SYSTEM.BOOLEAN" Then
                col.DefaultValue = 0
            End If
        Next
    End Sub

    Private Sub CheckDecimalFields(ByVal tName As String)
    End Sub
    Private Shared Sub OnRowUpdated(ByVal sender As Object,
    ByVal args As System.Data.OleDb.OleDbRowUpdatedEventArgs)
        If args.RecordsAffected = 0 Then
            args.Row.RowError =
                "Optimistic Concurrency Verletzung: Satz wurde inzwischen geändert!"
            args.Status = UpdateStatus.SkipCurrentRow
        End If
        Dim cmd As New OleDbCommand("SELECT @@IDENTITY", CType(args.Command.Connection, OleDbConnection))
        If args.StatementType = StatementType.Insert Then
            Dim newID As Integer = CInt(cmd.ExecuteScalar())
            args.Row("Kategorie-Nr") = newID
        End If
    End Sub
    ''' <summary>
    ''' SqlClient counterpart of the handler above, with the same concurrency check but no identity
    ''' read-back.
    ''' </summary>
    Private Shared Sub OnRowUpdated(ByVal sender As Object,
    ByVal args As System.Data.SqlClient.SqlRowUpdatedEventArgs)
        If args.RecordsAffected = 0 Then
            args.Row.RowError = "Optimistic Concurrency Verletzung: Satz wurde inzwischen geändert!"
            args.Status = UpdateStatus.SkipCurrentRow
        End If
    End Sub

    ''' <summary>
    ''' hVal True attaches the matching OnRowUpdated overload to the table's adapter and False
    ''' detaches it; attaching twice makes it run twice per row.
    ''' </summary>
    Friend Sub RowUpdatedHandle(ByVal dsTable As String, ByVal hVal As Boolean)
        If TypeOf privDa(dsTable) Is OleDbDataAdapter Then
            If hVal Then
                AddHandler CType(privDa(dsTable), OleDbDataAdapter).RowUpdated, AddressOf OnRowUpdated
            Else
                RemoveHandler CType(privDa(dsTable), OleDbDataAdapter).RowUpdated, AddressOf OnRowUpdated
            End If
        End If
        If TypeOf privDa(dsTable) Is SqlDataAdapter Then
            If hVal Then
                AddHandler CType(privDa(dsTable), SqlDataAdapter).RowUpdated, AddressOf OnRowUpdated
            Else
                RemoveHandler CType(privDa(dsTable), SqlDataAdapter).RowUpdated, AddressOf OnRowUpdated
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns the next number for tName from the sequences table, creating that table if the first
    ''' read fails, and -1 on any other error.
    ''' </summary>
    Friend Function GetNextSeqAccess(ByVal tName As String, ByVal leaveOpen As Boolean) As Long
        'Holt nächsten SeqWert für Tabelle tname, wenn nicht vorhanden
        'wird sie eingefügt, Rückgabe ermittelten Wert
        Try
            'Table sequences prüfen
            Dim sequences As clsMultiDS
            Dim dtSR As DataTable
            ' The nested clsMultiDS shares this connection, so leaveOpen also decides whether it
            ' is closed after the read.
            Try
                sequences = New clsMultiDS("Select * from sequences where tabelle='" +
                Replace(tName, "'", "''") + "'", "sequences", Me.privConn, False, Nothing, leaveOpen)
                dtSR = sequences.DataTable("sequences")
            Catch ex As Exception
                createTableSequences()
                sequences = New clsMultiDS("Select * from sequences where tabelle='" +
                Replace(tName, "'", "''") + "'", "sequences", Me.privConn, False, Nothing, leaveOpen)
                dtSR = sequences.DataTable("sequences")
            End Try

            Dim newSR As DataRow
            ' No row yet: seed from the table's current maximum id plus one (0 if that query
            ' fails) and store it, so a maximum of 17 returns 18.
            If dtSR.Rows.Count = 0 Then
                newSR = dtSR.NewRow
                newSR("tabelle") = tName
                Dim curMax As Long
                Try
                    curMax = Me.privConn.CallSQL("Select max(id)from " + tName, True, leaveOpen) + 1
                Catch ex As Exception
                    curMax = 0
                End Try
                GetNextSeqAccess = curMax
                newSR("lastid") = curMax
                dtSR.Rows.Add(newSR)
            Else
                ' Existing row: lastid plus one is returned and stored, so lastid 41 returns 42
                ' and leaves 42 behind.
                newSR = dtSR.Rows(0)
                GetNextSeqAccess = newSR("lastid") + 1
                newSR("lastid") = GetNextSeqAccess
            End If
            ' Writes the new or changed sequences row back through the nested object's adapter.
            sequences.Update("sequences")
        Catch ex As Exception
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Creates the sequences table; On Error turns any failure into False, and GetNextSeqAccess
    ''' ignores the result.
    ''' </summary>
    Private Function createTableSequences() As Boolean
        On Error GoTo L0
        'legt neu an
        Me.privConn.CallSQL("CREATE TABLE sequences (tabelle text (50) PRIMARY KEY , lastid integer)", True, False)
        Return True
L0:     Return False
    End Function
    ''' <summary>
    ''' Sends every row of dt to SQL Server as INSERT ... VALUES (...),(...) statements, leaving out
    ''' any column whose caption is ID in any case; the year window comes from
    ''' Baustein.rgBerechnungsStichTag.
    ''' </summary>
    Friend Sub SQLSERVERsaveMultipleInsertBW(ByRef dt As DataTable,
                                        ByVal leaveOpen As Boolean, Optional ByVal anz As Integer = -1)
        Dim sB As New Text.StringBuilder
        If dt Is Nothing Then Exit Sub
        If dt.Rows.Count = 0 Then Exit Sub
        sB.Append("Insert into " + dt.TableName + "(")
        For Each dc As DataColumn In dt.Columns
            If dc.Caption.ToUpper <> "ID" Then sB.Append(dc.Caption + ",")
        Next
        sB.Remove(sB.Length() - 1, 1)
        sB.Append(")")
        sB.Append(" VALUES ")
        Dim kopf As String = sB.ToString
        Dim anzZeilen As Integer = 0
        For Each dr As DataRow In dt.Rows
            ' With anz set, only rows whose stichtag year lies from the base year to the base year
            ' plus anz are kept, so anz 2 keeps three years.
            If anz > -1 Then
                If CDate(dr("stichtag")).Year < Baustein.rgBerechnungsStichTag.Year Then Continue For
                If CDate(dr("stichtag")).Year > Baustein.rgBerechnungsStichTag.Year + anz Then Continue For
            End If
            ' SQL Server takes at most 1000 rows in one VALUES list, so each 1000 rows are sent.
            If anzZeilen = 1000 Then
                sB.Remove(sB.Length() - 1, 1)
                Me.privConn.CallSQL("SET DATEFORMAT 'dmy' ", True, True)
                Me.privConn.CallSQL(sB.ToString + ";", True, True)
                sB.Clear().Append(kopf)
                anzZeilen = 0
            End If
            anzZeilen += 1
            ' Each value is written as SQL text: numbers with the decimal comma turned into a dot
            ' and 0 for null, strings quoted with apostrophes doubled and '' for null, bytes as
            ' NULL when null, booleans as 1 or 0.
            sB.Append("(")
            For Each myDC As DataColumn In dt.Columns
                If myDC.Caption.ToUpper <> "ID" Then
                    Select Case myDC.DataType.Name
                        Case "Int64", "Int32", "Single", "Double", "Int16", "Decimal"
                            If dr(myDC.Caption) Is DBNull.Value Then
                                sB.Append("0,")
                            Else
                                sB.Append(dr(myDC.Caption).ToString.Replace(",", ".") + ",")
                            End If
                        Case "String"
                            If dr(myDC.Caption) Is DBNull.Value Then
                                sB.Append("'',")
                            Else
                                sB.Append("'" & dr(myDC.Caption).ToString.Replace("'", "''") & "',")
                            End If

                        Case "Byte"
                            If dr(myDC.Caption) Is DBNull.Value Then
                                sB.Append("NULL,")
                            Else
                                sB.Append(dr(myDC.Caption) & ",")
                            End If
                        Case "DateTime", "smallDateTime"
                            ' Dates are written in the current culture's format, and SET
                            ' DATEFORMAT 'dmy' before each statement makes the server read them
                            ' day first.
                            sB.Append("'" & dr(myDC.Caption) & "',")

                        Case "Boolean"
                            If dr(myDC.Caption) = True Then sB.Append("1,") Else sB.Append("0,")
                        Case Else
                            Debugger.Break()
                    End Select
                End If

            Next
            ' Drops the trailing comma after the last value and closes the row with "),"; the
            ' comma after the last row is removed before sending.
            sB.Remove(sB.Length() - 1, 1).Append("),")
        Next
        ' Every row filtered out by year: there is nothing to insert.
        If anzZeilen = 0 Then Exit Sub
        sB.Remove(sB.Length() - 1, 1)
        Me.privConn.CallSQL("SET DATEFORMAT 'dmy' ", True, True)
        ' Batches flushed inside the loop keep the connection open; only this last statement uses
        ' the caller's leaveOpen.
        Me.privConn.CallSQL(sB.ToString + ";", True, leaveOpen)
    End Sub
    ''' <summary>
    ''' Same batched insert as SQLSERVERsaveMultipleInsertBW, but the year window is based on the
    ''' rgBerechnungsStichTag argument.
    ''' </summary>
    Friend Sub SQLSERVERsaveMultipleInsert(ByRef dt As DataTable,
                                        ByVal leaveOpen As Boolean,
                                        Optional ByVal rgBerechnungsStichTag As DateTime = Nothing, Optional ByVal anz As Integer = -1)
        Dim sB As New Text.StringBuilder
        If dt Is Nothing Then Exit Sub
        If dt.Rows.Count = 0 Then Exit Sub
        sB.Append("Insert into " + dt.TableName + "(")
        For Each dc As DataColumn In dt.Columns
            If dc.Caption.ToUpper <> "ID" Then sB.Append(dc.Caption + ",")
        Next
        sB.Remove(sB.Length() - 1, 1)
        sB.Append(")")
        sB.Append(" VALUES ")
        Dim kopf As String = sB.ToString
        Dim anzZeilen As Integer = 0
        For Each dr As DataRow In dt.Rows
            If anz > -1 Then
                ' If anz is given without a date, the DateTime default has year 1, so only rows
                ' from year 1 to year 1 plus anz are kept.
                If CDate(dr("stichtag")).Year < rgBerechnungsStichTag.Year Then Continue For
                If CDate(dr("stichtag")).Year > rgBerechnungsStichTag.Year + anz Then Continue For
            End If
            ' SQL Server takes at most 1000 rows in one VALUES list, so each 1000 rows are sent.
            If anzZeilen = 1000 Then
                sB.Remove(sB.Length() - 1, 1)
                Me.privConn.CallSQL("SET DATEFORMAT 'dmy' ", True, True)
                Me.privConn.CallSQL(sB.ToString + ";", True, True)
                sB.Clear().Append(kopf)
                anzZeilen = 0
            End If
            anzZeilen += 1
            sB.Append("(")
            For Each myDC As DataColumn In dt.Columns
                If myDC.Caption.ToUpper <> "ID" Then
                    Select Case myDC.DataType.Name
                        Case "Int64", "Int32", "Single", "Double", "Int16", "Decimal"
                            If dr(myDC.Caption) Is DBNull.Value Then
                                sB.Append("0,")
                            Else
                                sB.Append(dr(myDC.Caption).ToString.Replace(",", ".") + ",")
                            End If
                        Case "String"
                            If dr(myDC.Caption) Is DBNull.Value Then
                                sB.Append("'',")
                            Else
                                sB.Append("'" & dr(myDC.Caption).ToString.Replace("'", "''") & "',")
                            End If

                        Case "Byte"
                            If dr(myDC.Caption) Is DBNull.Value Then
                                sB.Append("NULL,")
                            Else
                                sB.Append(dr(myDC.Caption) & ",")
                            End If
                        Case "DateTime", "smallDateTime"
                            sB.Append("'" & dr(myDC.Caption) & "',")

                        Case "Boolean"
                            If dr(myDC.Caption) = True Then sB.Append("1,") Else sB.Append("0,")
                        Case Else
                            Debugger.Break()
                    End Select
                End If

            Next
            sB.Remove(sB.Length() - 1, 1).Append("),")
        Next
        ' Every row filtered out by year: there is nothing to insert.
        If anzZeilen = 0 Then Exit Sub
        sB.Remove(sB.Length() - 1, 1)
        Me.privConn.CallSQL("SET DATEFORMAT 'dmy' ", True, True)
        ' An empty table, or one whose rows are all filtered out, sends nothing.
        Me.privConn.CallSQL(sB.ToString + ";", True, leaveOpen)
    End Sub

    ''' <summary>
    ''' Access databases use the sequences table; every other server type uses the x_nextval stored
    ''' procedure.
    ''' </summary>
    Friend Function GetNextSequence(ByVal tName As String, Optional leaveConnOpen As Boolean = False) As Long
        If GlobalVars.hpr5Conn.server = HPRDB.serverTyp.ACCESS Then Return GetNextSeqAccess(tName, leaveConnOpen) Else Return GetNextSeq(tName, leaveConnOpen)
    End Function

    Private Function GetNextSeq(ByVal tName As String, Optional leaveConnOpen As Boolean = False) As Long

        Dim cmd As IDbCommand = GetCommand(Me.privProvider, "x_nextval", Me.privConn.Conn)
        Dim pTable As IDataParameter = GetParameter(privProvider, "@sequence", SqlDbType.NVarChar, tName)
        Dim pSeqID As IDataParameter = GetParameter(Me.privProvider, "@sequence_id", SqlDbType.BigInt)
        pSeqID.Direction = ParameterDirection.Output
        cmd.Parameters.Add(pTable)
        cmd.Parameters.Add(pSeqID)
        Try
            With cmd
                ' Without a transaction a closed connection is opened here; inside one it is used
                ' as it stands.
                If Me.privTrans Is Nothing AndAlso .Connection.State = ConnectionState.Closed Then
                    .Connection.Open()
                End If
                .Transaction = Me.privTrans
                .CommandType = CommandType.StoredProcedure
                .ExecuteNonQuery()
            End With
            Return CLng(pSeqID.Value)
        Catch ex As Exception
            Return -1
        Finally
            ' Closes the connection only when leaveConnOpen is False and no transaction is active.
            If Not leaveConnOpen Then
                If cmd.Connection.State = ConnectionState.Open AndAlso Me.privTrans Is Nothing Then cmd.Connection.Close()
            End If
        End Try

    End Function


End Class
