' SQL Server stand-in for tests and local runs: rewrites the T-SQL this site sends into SQLite SQL.
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Globalization

Public Class Tok
    Public K As Char, T As String, Pre As String
    Public Sub New(k As Char, t As String, pre As String)
        Me.K = k : Me.T = t : Me.Pre = pre
    End Sub
    Public ReadOnly Property L As String
        Get
            Return T.ToLowerInvariant()
        End Get
    End Property
End Class

Public Module TSql
    ' column name (lower) -> kind: I int, L bigint, F float, B bit, D datetime, S text
    Public Kinds As New Dictionary(Of String, Char)
    Const NowExpr = "(strftime('%Y-%m-%d %H:%M:%S','now','localtime'))"

    ' Splits text into tokens (K: S literal, W word, N number, P punctuation); whitespace and comments go to Pre.
    Public Function Lex(s As String) As List(Of Tok)
        Dim r As New List(Of Tok), i = 0, pre As New StringBuilder
        While i < s.Length
            Dim c = s(i), j = i + 1
            If Char.IsWhiteSpace(c) Then pre.Append(c) : i += 1 : Continue While
            If c = "-"c AndAlso j < s.Length AndAlso s(j) = "-"c Then
                While j < s.Length AndAlso s(j) <> vbLf : j += 1 : End While
                pre.Append(" "c) : i = j : Continue While
            End If
            If c = "/"c AndAlso j < s.Length AndAlso s(j) = "*"c Then
                j = s.IndexOf("*/", j + 1) : j = If(j < 0, s.Length, j + 2)
                pre.Append(" "c) : i = j : Continue While
            End If
            Dim k = "P"c
            If (c = "N"c OrElse c = "n"c) AndAlso j < s.Length AndAlso s(j) = "'"c Then i += 1 : c = "'"c : j += 1
            If c = "'"c Then
                k = "S"c
                Do
                    While j < s.Length AndAlso s(j) <> "'"c : j += 1 : End While
                    j += 1
                    If j < s.Length AndAlso s(j) = "'"c Then j += 1 Else Exit Do
                Loop
                j = Math.Min(j, s.Length)
            ElseIf c = "["c OrElse c = """"c Then
                k = "W"c : j = s.IndexOf(If(c = "["c, "]"c, """"c), j) + 1 : If j = 0 Then j = s.Length
            ElseIf Char.IsDigit(c) Then
                k = "N"c
                While j < s.Length AndAlso (Char.IsDigit(s(j)) OrElse s(j) = "."c) : j += 1 : End While
            ElseIf Char.IsLetter(c) OrElse c = "_"c OrElse c = "@"c OrElse c = "#"c Then
                k = "W"c
                If pre.Length = 0 AndAlso r.Count > 0 AndAlso r(r.Count - 1).K = "N"c Then pre.Append(" "c) ' T-SQL takes "0and"
                While j < s.Length AndAlso (Char.IsLetterOrDigit(s(j)) OrElse "_@#$.".Contains(s(j))) : j += 1 : End While
            ElseIf j < s.Length AndAlso {"<>", "!=", "<=", ">=", "||"}.Contains(s.Substring(i, 2)) Then
                j += 1
            End If
            r.Add(New Tok(k, s.Substring(i, j - i), pre.ToString())) : pre.Clear() : i = j
        End While
        Return r
    End Function

    ' Splits a token list into statements at ';'.
    Public Function Split(toks As List(Of Tok)) As List(Of List(Of Tok))
        Dim r As New List(Of List(Of Tok)), cur As New List(Of Tok)
        For Each t In toks
            If t.T = ";" Then
                If cur.Count > 0 Then r.Add(cur)
                cur = New List(Of Tok)
            Else
                cur.Add(t)
            End If
        Next
        If cur.Count > 0 Then r.Add(cur)
        Return r
    End Function

    Function Bare(w As String, Optional lower As Boolean = True) As String
        Dim r = w.Substring(w.LastIndexOf("."c) + 1).Trim("["c, "]"c, """"c)
        Return If(lower, r.ToLowerInvariant(), r)
    End Function

    Function KindOf(t As Tok) As Char
        If t Is Nothing Then Return " "c
        If t.K = "S"c Then Return "S"c
        If t.K = "N"c Then Return "I"c
        Dim k As Char
        If t.K = "W"c AndAlso Kinds.TryGetValue(Bare(t.T), k) Then Return k
        Return " "c
    End Function

    ' Canonical text for a literal that holds a date and time in a culture format, else Nothing.
    Public Function NormDate(s As String) As String
        If Not Regex.IsMatch(s, "^\s*(\d{4}[-/.]\d{1,2}[-/.]\d{1,2}|\d{1,2}/\d{1,2}/\d{4})[ T]\d{1,2}:\d\d(:\d\d(\.\d+)?)?(\s*[AP]M)?\s*$", RegexOptions.IgnoreCase) Then Return Nothing
        Dim d = ParseDate(s)
        Return If(d.HasValue, d.Value.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture), Nothing)
    End Function

    Public Function ParseDate(s As String) As DateTime?
        Dim d As DateTime
        For Each c In {"", "en-US", "zh-CN"}
            If DateTime.TryParse(s, CultureInfo.GetCultureInfo(c), DateTimeStyles.AllowWhiteSpaces, d) Then Return d
        Next
        Return Nothing
    End Function

    ' Rewrites one statement's tokens into SQLite text.
    Public Function Rewrite(t As List(Of Tok)) As String
        Dim sb As New StringBuilder, depth = 0, tops As New Stack(Of (Integer, String))
        Dim i = 0
        While i < t.Count
            Dim x = t(i), nx = If(i + 1 < t.Count, t(i + 1), Nothing), pv = If(i > 0, t(i - 1), Nothing)
            Dim s = x.T
            Select Case x.K
                Case "W"c
                    Dim l = x.L
                    If l = "select" Then
                        Dim j = i + 1
                        If j < t.Count AndAlso t(j).L = "distinct" Then j += 1
                        If j + 1 < t.Count AndAlso t(j).L = "top" Then
                            If t(j + 1).T = "(" AndAlso j + 3 < t.Count Then
                                tops.Push((depth, t(j + 2).T)) : t.RemoveRange(j, 4)
                            Else
                                tops.Push((depth, t(j + 1).T)) : t.RemoveRange(j, 2)
                            End If
                        End If
                    ElseIf nx IsNot Nothing AndAlso nx.T = "(" AndAlso {"getdate", "newid", "scope_identity"}.Contains(l) Then
                        ' NEWID() becomes random(), which gives an integer, unlike SQL Server,
                        ' where NEWID returns a uniqueidentifier.
                        s = If(l = "getdate", NowExpr, If(l = "newid", "(random())", "last_insert_rowid()"))
                        If i + 2 < t.Count AndAlso t(i + 2).T = ")" Then t.RemoveRange(i + 1, 2)
                    ElseIf l = "@@identity" Then
                        s = "last_insert_rowid()"
                    ElseIf nx IsNot Nothing AndAlso nx.T = "(" AndAlso (l = "isnull" OrElse l = "len") Then
                        ' LEN becomes SQLite length, which counts trailing spaces, whereas SQL
                        ' Server's LEN leaves trailing spaces out.
                        s = If(l = "len", "length", "ifnull")
                    ElseIf KindOf(x) = "B"c AndAlso nx IsNot Nothing AndAlso {"=", "<>", "!="}.Contains(nx.T) AndAlso i + 2 < t.Count AndAlso t(i + 2).K = "S"c Then
                        Dim v = t(i + 2).T.Trim("'"c).Trim().ToLowerInvariant()
                        If v = "true" OrElse v = "1" Then t(i + 2).T = "1" : t(i + 2).K = "N"c
                        If v = "false" OrElse v = "0" Then t(i + 2).T = "0" : t(i + 2).K = "N"c
                        If i + 3 < t.Count AndAlso t(i + 3).Pre = "" Then t(i + 3).Pre = " " ' T-SQL takes "'True'and"
                    End If
                Case "S"c
                    Dim d = NormDate(s.Substring(1, s.Length - 2))
                    If d IsNot Nothing Then s = "'" & d & "'"
                Case "P"c
                    If s = "(" Then depth += 1
                    If s = ")" Then
                        If tops.Count > 0 AndAlso tops.Peek().Item1 = depth Then sb.Append(" LIMIT " & tops.Pop().Item2)
                        depth -= 1
                    End If
                    If s = "+" Then
                        Dim a = KindOf(pv), b = KindOf(nx)
                        ' The + becomes || only when one side is a literal or a known text column
                        ' and neither side is known to be numeric. A column missing from Kinds
                        ' keeps +, which SQLite treats as numeric addition even where SQL Server
                        ' would concatenate two nvarchar values.
                        If (a = "S"c OrElse b = "S"c) AndAlso Not "ILFBN".Contains(a) AndAlso Not "ILFBN".Contains(b) Then s = "||"
                    End If
            End Select
            sb.Append(x.Pre).Append(s)
            i += 1
        End While
        While tops.Count > 0 : sb.Append(" LIMIT " & tops.Pop().Item2) : End While
        Return sb.ToString()
    End Function

    ' Turns a T-SQL CREATE TABLE into SQLite DDL; returns the DDL and the table's bit columns.
    Public Function CreateTable(t As List(Of Tok), typed As Dictionary(Of String, String)) As String
        Dim p = 3
        While p < t.Count AndAlso t(p).T <> "(" : p += 1 : End While
        Dim name = Bare(String.Concat(t.GetRange(2, p - 2).Select(Function(x) x.T)), False)
        Dim items As New List(Of List(Of Tok)), cur As New List(Of Tok), d = 0
        For q = p + 1 To t.Count - 1
            If t(q).T = "(" Then d += 1
            If t(q).T = ")" Then d -= 1
            If d < 0 OrElse (d = 0 AndAlso t(q).T = ",") Then items.Add(cur) : cur = New List(Of Tok)
            If d < 0 Then Exit For
            If Not (d = 0 AndAlso t(q).T = ",") Then cur.Add(t(q))
        Next
        Dim ident = items.Any(Function(it) it.Any(Function(x) x.L = "identity"))
        Dim outs As New List(Of String)
        For Each it In items
            it.RemoveAll(Function(x) x.L = "clustered" OrElse x.L = "nonclustered")
            Dim c = it.FindIndex(Function(x) x.L = "collate")
            If c >= 0 Then it.RemoveRange(c, 2)
            If it.Count = 0 Then Continue For
            Dim f = it(0).L
            If {"constraint", "primary", "unique", "foreign", "check"}.Contains(f) Then
                If Not (ident AndAlso it.Any(Function(x) x.L = "primary")) Then outs.Add(Rewrite(it))
                Continue For
            End If
            Dim col = Bare(it(0).T, False), ty = Bare(it(1).T), r = 2
            If r < it.Count AndAlso it(r).T = "(" Then
                While it(r).T <> ")" : r += 1 : End While
                r += 1
            End If
            ' An IDENTITY column becomes INTEGER PRIMARY KEY AUTOINCREMENT, so any seed and
            ' increment written in IDENTITY(seed, step) are dropped, whereas SQL Server uses them.
            If it.Any(Function(x) x.L = "identity") Then outs.Add(col & " INTEGER PRIMARY KEY AUTOINCREMENT") : Continue For
            Dim decl As String
            Select Case ty
                Case "int", "smallint", "tinyint" : decl = "INT" : typed(col) = "int"
                Case "bigint" : decl = "BIGINT" : typed(col) = "bigint"
                Case "bit" : decl = "BIT" : typed(col) = "bit"
                Case "float", "real", "money", "smallmoney", "decimal", "numeric" : decl = "FLOAT" : typed(col) = ty
                Case "datetime", "smalldatetime", "date", "datetime2" : decl = "DATETIME"
                Case Else : decl = "NVARCHAR COLLATE NOCASE"
            End Select
            outs.Add(col & " " & decl & " " & Rewrite(it.GetRange(r, it.Count - r)))
        Next
        Return "CREATE TABLE " & name & " (" & String.Join(", ", outs) & ")"
    End Function
End Module
