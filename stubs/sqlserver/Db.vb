' SQL Server stand-in for tests and local runs: runs statements on SQLite and types their results.
Imports Microsoft.Data.Sqlite
Imports System.Globalization
Imports System.Text.RegularExpressions

Public Class Result
    Public Names As String(), Kinds As Char(), Rows As New List(Of Object()), Count As Long = -1
End Class

Public Module Db
    Public Conn As SqliteConnection
    ReadOnly Lk As New Object
    ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture

    Public Sub Init(file As String, schema As String)
        Dim fresh = Not IO.File.Exists(file)
        Conn = New SqliteConnection("Data Source=" & file & ";Pooling=False") : Conn.Open()
        LoadKinds()
        If Not fresh Then Return
        For Each chunk In Regex.Split(IO.File.ReadAllText(schema), "^\s*GO\s*$", RegexOptions.Multiline Or RegexOptions.IgnoreCase)
            Dim err = Run(chunk, Nothing).Item2
            If err IsNot Nothing Then
                Console.Error.WriteLine("schema: " & err) : Conn.Close() : IO.File.Delete(file) : Environment.Exit(1)
            End If
        Next
    End Sub

    Sub LoadKinds()
        Kinds.Clear()
        Dim tables As New List(Of String)
        Using cmd = Conn.CreateCommand()
            cmd.CommandText = "select name from sqlite_master where type='table'"
            Using rd = cmd.ExecuteReader()
                While rd.Read() : tables.Add(rd.GetString(0)) : End While
            End Using
            For Each t In tables
                cmd.CommandText = "pragma table_info([" & t & "])"
                Using rd = cmd.ExecuteReader()
                    While rd.Read()
                        Dim d = rd.GetString(2).ToUpperInvariant(), k = MapDecl(d)
                        If d = "INTEGER" Then k = "I"c
                        Dim n = rd.GetString(1).ToLowerInvariant()
                        If k <> " "c AndAlso Not Kinds.ContainsKey(n) Then Kinds(n) = k
                    End While
                End Using
            Next
        End Using
    End Sub

    Function MapDecl(d As String) As Char
        Select Case d.Split(" "c, "("c)(0).ToUpperInvariant()
            Case "INT" : Return "I"c
            Case "BIGINT" : Return "L"c
            Case "BIT" : Return "B"c
            Case "FLOAT" : Return "F"c
            Case "DATETIME" : Return "D"c
            Case "NVARCHAR" : Return "S"c
        End Select
        Return " "c
    End Function

    ' Runs a batch; returns one result per statement and the error message of the statement that failed, if any.
    Public Function Run(sql As String, prm As Dictionary(Of String, Object)) As (List(Of Result), String)
        Dim res As New List(Of Result)
        SyncLock Lk
            For Each st In Split(Lex(sql))
                Try
                    res.Add(Exec(st, prm))
                Catch ex As Exception
                    Return (res, ex.Message)
                End Try
            Next
        End SyncLock
        Return (res, Nothing)
    End Function

    Function Exec(st As List(Of Tok), prm As Dictionary(Of String, Object)) As Result
        Dim f = st(0).L, r As New Result, typed As New Dictionary(Of String, String), text As String
        If f = "set" OrElse f = "use" Then Return r
        Dim create = f = "create" AndAlso st.Count > 2 AndAlso st(1).L = "table"
        text = If(create, CreateTable(st, typed), Rewrite(st))
        Using cmd = Conn.CreateCommand()
            cmd.CommandText = text
            If prm IsNot Nothing Then
                For Each kv In prm : cmd.Parameters.AddWithValue(kv.Key, If(kv.Value, DBNull.Value)) : Next
            End If
            Using rd = cmd.ExecuteReader()
                If rd.FieldCount > 0 Then
                    Dim n = rd.FieldCount
                    r.Names = New String(n - 1) {} : r.Kinds = New Char(n - 1) {}
                    For i = 0 To n - 1
                        r.Names(i) = rd.GetName(i) : r.Kinds(i) = MapDecl(rd.GetDataTypeName(i))
                    Next
                    While rd.Read()
                        Dim row(n - 1) As Object
                        rd.GetValues(row) : r.Rows.Add(row)
                    End While
                    r.Count = r.Rows.Count
                    For i = 0 To n - 1 : Settle(r, i) : Next
                ElseIf {"insert", "update", "delete"}.Contains(f) Then
                    r.Count = rd.RecordsAffected
                End If
            End Using
            If create Then
                Dim tb = Bare(String.Concat(st.GetRange(2, st.FindIndex(Function(x) x.T = "(") - 2).Select(Function(x) x.T)), False)
                If typed.Count > 0 Then
                    Dim fix = String.Join(",", typed.Select(Function(c) c.Key & "=" & FromText(c.Key, c.Value)))
                    Dim cond = String.Join(" OR ", typed.Keys.Select(Function(c) $"typeof(new.{c})='text'"))
                    For Each ev In {"INSERT", "UPDATE"}
                        cmd.CommandText = $"CREATE TRIGGER {tb}_conv_{ev} AFTER {ev} ON {tb} WHEN {cond} BEGIN UPDATE {tb} SET {fix} WHERE rowid=new.rowid; END"
                        cmd.ExecuteNonQuery()
                    Next
                End If
                LoadKinds()
            End If
        End Using
        Return r
    End Function

    ' SQL Server's conversion of a text written into column c of type ty: a bit reads true/false, a number reads '' as 0; any other text is an error.
    Function FromText(c As String, ty As String) As String
        Dim t = $"trim({c})"
        If ty = "bit" Then Return $"CASE WHEN typeof({c})<>'text' THEN {c} WHEN lower({t}) IN ('true','1') THEN 1 WHEN lower({t}) IN ('false','0','') THEN 0 ELSE 1 END"
        Return $"CASE WHEN typeof({c})<>'text' THEN {c} WHEN {t}='' THEN 0 WHEN {t} GLOB '*[0-9]*' AND {t} NOT GLOB '*[^0-9.eE+-]*' THEN CAST({t} AS {If(ty.EndsWith("int"), "INTEGER", "REAL")}) ELSE RAISE(ABORT, 'Conversion failed when converting the nvarchar value to data type {ty}.') END"
    End Function

    ' Fixes a column's kind (inferring it from the values where the column has no declared type) and converts its values.
    Sub Settle(r As Result, i As Integer)
        Dim k = r.Kinds(i)
        If k = " "c Then
            For Each row In r.Rows
                Dim v = row(i)
                If TypeOf v Is Long Then
                    If k = " "c Then k = "I"c
                ElseIf TypeOf v Is Double Then
                    If k <> "S"c Then k = "F"c
                ElseIf Not TypeOf v Is DBNull Then
                    k = "S"c
                End If
            Next
            If k = " "c Then k = "I"c
            If k = "S"c AndAlso r.Rows.All(Function(x) TypeOf x(i) Is DBNull OrElse Regex.IsMatch(x(i).ToString(), "^\d{4}-\d\d-\d\d \d\d:\d\d:\d\d$")) Then k = "D"c
        End If
        Dim k2 = k
        For Each row In r.Rows
            Dim v = Conv(row(i), k) : row(i) = v
            If k = "I"c AndAlso v IsNot Nothing AndAlso (v > Integer.MaxValue OrElse v < Integer.MinValue) Then k2 = "L"c
            If k = "S"c AndAlso v IsNot Nothing AndAlso v.Length > 4000 Then k2 = "M"c
        Next
        r.Kinds(i) = k2
    End Sub

    Function Conv(v As Object, k As Char) As Object
        If v Is Nothing OrElse TypeOf v Is DBNull Then Return Nothing
        Dim s = TryCast(v, String), d As Double
        If s IsNot Nothing AndAlso k <> "S"c AndAlso k <> "D"c Then
            s = s.Trim().ToLowerInvariant()
            If s = "true" Then s = "1"
            If Not Double.TryParse(s, NumberStyles.Float, Inv, d) Then d = 0
            v = d
        End If
        Select Case k
            Case "I"c, "L"c : Return Convert.ToInt64(v)
            Case "F"c : Return Convert.ToDouble(v)
            Case "B"c : Return Convert.ToDouble(v) <> 0
            Case "D"c : Return If(s Is Nothing, Nothing, If(s.Trim() = "", #1/1/1900#, CObj(ParseDate(s))))
        End Select
        If TypeOf v Is Double Then Return CDbl(v).ToString("R", Inv)
        If TypeOf v Is Byte() Then Return Text.Encoding.UTF8.GetString(v)
        Return v.ToString()
    End Function
End Module
