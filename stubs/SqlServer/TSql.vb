' Part of the SQL Server stand-in (see SqlServerFactory.vb): rewrites the T-SQL constructs that the
' project's SQL uses and SQLite lacks or reads with another meaning. Text inside quotes is never
' touched, except a 'MM/dd/yyyy' date compared with a date column, which becomes SQLite's date text.
Imports System.Globalization
Imports System.Text
Imports System.Text.RegularExpressions

Public NotInheritable Class TSql

    ''' <summary>
    ''' The IDENTITY seed and step are dropped, so keys follow SQLite's AUTOINCREMENT, and with SET
    ''' IDENTITY_INSERT removed explicit key values are always accepted. SQL Server, by contrast,
    ''' honours the seed and step, and it refuses explicit identity values while IDENTITY_INSERT is
    ''' OFF.
    ''' </summary>
    Private Shared ReadOnly Regras As New List(Of KeyValuePair(Of Regex, String)) From {
        Regra("\bINT\s+IDENTITY\s*\(\s*\d+\s*,\s*\d+\s*\)\s+PRIMARY\s+KEY", "INTEGER PRIMARY KEY AUTOINCREMENT"),
        Regra("\bSCOPE_IDENTITY\s*\(\s*\)|@@IDENTITY\b", "last_insert_rowid()"),
        Regra("\bSET\s+IDENTITY_INSERT\s+\w+\s+(ON|OFF)\s*;?", "")
    }

    ' Text columns compare without regard to case, as on SQL Server.
    Private Shared ReadOnly ColunaTexto As New Regex("\b(N?VARCHAR|N?CHAR)\s*\(\s*(\d+|MAX)\s*\)", RegexOptions.IgnoreCase)

    ' A -- comment is one symbol, so an apostrophe in it opens no literal.
    Private Shared ReadOnly Simbolo As New Regex("--[^\n]*|'(?:[^']|'')*'|\s+|[#@]?\w+|<>|<=|>=|\|\||.", RegexOptions.Singleline)

    Private Shared Function Regra(padrao As String, troca As String) As KeyValuePair(Of Regex, String)
        Return New KeyValuePair(Of Regex, String)(New Regex(padrao, RegexOptions.IgnoreCase), troca)
    End Function

    Public Shared Function Reescrever(sql As String) As String
        If sql Is Nothing Then Return Nothing
        Dim ddl As Boolean = Regex.IsMatch(sql, "\bCREATE\s+TABLE\b", RegexOptions.IgnoreCase)
        Dim t As New List(Of String)
        For Each m As Match In Simbolo.Matches(sql)
            t.Add(m.Value)
        Next
        TabelaTemporaria(t)
        For i As Integer = 0 To t.Count - 1
            If Palavra(t(i), "SELECT") Then Apelidos(t, i)
            If Palavra(t(i), "ORDER") AndAlso Palavra(Proximo(t, i), "BY") Then OrdemSemCaixa(t, i)
            If Palavra(t(i), "LEFT") AndAlso Proximo(t, i) = "(" Then t(i) = "tsql_left"
            If Palavra(t(i), "ISNULL") AndAlso Proximo(t, i) = "(" Then t(i) = "ifnull"
            If Palavra(t(i), "CONVERT") Then Conversao(t, i)
            ' Only a + next to a quoted literal becomes ||. Between two columns or parameters it
            ' stays SQLite addition, unlike SQL Server, which concatenates strings with +.
            If t(i) = "+" AndAlso (Literal(Proximo(t, i)) OrElse Literal(Anterior(t, i))) Then t(i) = "||"
            If Literal(t(i)) Then t(i) = DataComparada(t, i)
        Next
        Dim saida As New StringBuilder
        For Each parte In Regex.Split(String.Concat(t), "(--[^\n]*|'(?:[^']|'')*')")
            If Not Literal(parte) Then
                For Each r In Regras
                    parte = r.Key.Replace(parte, r.Value)
                Next
                ' NOCASE folds only ASCII letters, so 'Ç' and 'ç' still differ here, unlike a
                ' case-insensitive SQL Server collation.
                If ddl Then parte = ColunaTexto.Replace(parte, "$0 COLLATE NOCASE")
            End If
            saida.Append(parte)
        Next
        Return saida.ToString()
    End Function

    Private Shared Function Literal(s As String) As Boolean
        Return s IsNot Nothing AndAlso s.StartsWith("'")
    End Function

    Private Shared Function Palavra(s As String, p As String) As Boolean
        Return s IsNot Nothing AndAlso String.Equals(s, p, StringComparison.OrdinalIgnoreCase)
    End Function

    Private Shared Function IndiceProximo(t As List(Of String), i As Integer) As Integer
        Do
            i += 1
        Loop While i < t.Count AndAlso t(i).Trim() = ""
        Return i
    End Function

    Private Shared Function Proximo(t As List(Of String), i As Integer) As String
        Dim j = IndiceProximo(t, i)
        Return If(j < t.Count, t(j), Nothing)
    End Function

    Private Shared Function IndiceAnterior(t As List(Of String), i As Integer) As Integer
        Do
            i -= 1
        Loop While i >= 0 AndAlso t(i).Trim() = ""
        Return i
    End Function

    Private Shared Function Anterior(t As List(Of String), i As Integer) As String
        Dim j = IndiceAnterior(t, i)
        Return If(j >= 0, t(j), Nothing)
    End Function

    ''' <summary>
    ''' The one batch shape the project uses: "SELECT ... INTO #t FROM ... SELECT ... FROM #t ... DROP TABLE #t"
    ''' becomes "WITH t AS (SELECT ... FROM ...) SELECT ... FROM t ...", which keeps the column types.
    ''' </summary>
    Private Shared Sub TabelaTemporaria(t As List(Of String))
        Dim into = t.FindIndex(Function(s) Palavra(s, "INTO"))
        If into < 0 Then Return
        Dim nome = Proximo(t, into)
        If nome Is Nothing OrElse Not nome.StartsWith("#") Then Return
        Dim profundidade = 0, segundo = -1, fim = t.Count
        For i As Integer = into To t.Count - 1
            If t(i) = "(" Then profundidade += 1
            If t(i) = ")" Then profundidade -= 1
            If profundidade = 0 AndAlso segundo < 0 AndAlso Palavra(t(i), "SELECT") Then segundo = i
            If profundidade = 0 AndAlso Palavra(t(i), "DROP") Then fim = i : Exit For
        Next
        If segundo < 0 Then Return
        t.RemoveRange(fim, t.Count - fim)
        t.Insert(segundo, ") ")
        t.RemoveRange(into, IndiceProximo(t, into) - into + 1)
        t.Insert(0, "WITH " & nome.Substring(1) & " AS (")
        For i As Integer = 0 To t.Count - 1
            If Palavra(t(i), nome) Then t(i) = nome.Substring(1)
        Next
    End Sub

    ''' <summary>T-SQL's "alias = expr" select item becomes "expr AS alias".</summary>
    Private Shared Sub Apelidos(t As List(Of String), inicio As Integer)
        Dim profundidade = 0, item = inicio + 1
        For i As Integer = inicio + 1 To t.Count
            Dim s As String = If(i < t.Count, t(i), ",")
            If s = "(" Then profundidade += 1
            If s = ")" Then profundidade -= 1
            Dim acabou = i = t.Count OrElse profundidade < 0 OrElse (profundidade = 0 AndAlso (Palavra(s, "FROM") OrElse Palavra(s, "INTO")))
            If (profundidade = 0 AndAlso s = ",") OrElse acabou Then
                Dim nome = IndiceProximo(t, item - 1)
                Dim igual = IndiceProximo(t, nome)
                If igual < i AndAlso t(igual) = "=" AndAlso Regex.IsMatch(t(nome), "^\w+$") Then
                    Dim apelido = t(nome)
                    t(nome) = "" : t(igual) = ""
                    t(i - 1) = t(i - 1) & " AS " & apelido & " "
                End If
                item = i + 1
            End If
            If acabou Then Exit For
        Next
    End Sub

    ''' <summary>ORDER BY terms that are function calls sort by the text columns' case-insensitive rule.</summary>
    Private Shared Sub OrdemSemCaixa(t As List(Of String), inicio As Integer)
        Dim profundidade = 0, temChamada = False
        For i As Integer = IndiceProximo(t, inicio) + 1 To t.Count
            Dim s As String = If(i < t.Count, t(i), ",")
            If s = "(" Then profundidade += 1 : temChamada = True
            If s = ")" Then profundidade -= 1
            Dim acabou = i = t.Count OrElse profundidade < 0 OrElse (profundidade = 0 AndAlso Regex.IsMatch(s, "^(DROP|SELECT)$", RegexOptions.IgnoreCase))
            If (profundidade = 0 AndAlso (s = "," OrElse Palavra(s, "ASC") OrElse Palavra(s, "DESC"))) OrElse acabou Then
                If temChamada Then t(i - 1) = t(i - 1) & " COLLATE NOCASE "
                temChamada = False
            End If
            If acabou Then Exit For
        Next
    End Sub

    ''' <summary>CONVERT(varchar[(n)], x, style) becomes tsql_convert(x, style).</summary>
    Private Shared Sub Conversao(t As List(Of String), i As Integer)
        Dim abre = IndiceProximo(t, i)
        If abre >= t.Count OrElse t(abre) <> "(" Then Return
        Dim tipo = IndiceProximo(t, abre)
        If tipo >= t.Count OrElse Not Regex.IsMatch(t(tipo), "^n?varchar$", RegexOptions.IgnoreCase) Then Return
        Dim virgula = IndiceProximo(t, tipo)
        If virgula < t.Count AndAlso t(virgula) = "(" Then virgula = IndiceProximo(t, t.IndexOf(")", virgula))
        If virgula >= t.Count OrElse t(virgula) <> "," Then Return
        t(i) = "tsql_convert("
        For j As Integer = i + 1 To virgula
            t(j) = ""
        Next
    End Sub

    ''' <summary>
    ''' A 'MM/dd/yyyy' literal after BETWEEN, after the AND of a BETWEEN, or after "&lt;date column&gt; ="
    ''' is a datetime at midnight on SQL Server: it becomes 'yyyy-MM-dd 00:00:00'.
    ''' </summary>
    Private Shared Function DataComparada(t As List(Of String), i As Integer) As String
        Dim d As DateTime
        If Not DateTime.TryParseExact(t(i).Trim("'"c), "MM/dd/yyyy", CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then Return t(i)
        Dim antes = IndiceAnterior(t, i)
        Dim doisAntes = If(antes >= 0, IndiceAnterior(t, antes), -1)
        Dim contexto = antes >= 0 AndAlso (Palavra(t(antes), "BETWEEN") OrElse
            (Palavra(t(antes), "AND") AndAlso doisAntes >= 0 AndAlso Literal(t(doisAntes)) AndAlso Palavra(Anterior(t, doisAntes), "BETWEEN")) OrElse
            (t(antes) = "=" AndAlso doisAntes >= 0 AndAlso Regex.IsMatch(t(doisAntes), "data", RegexOptions.IgnoreCase)))
        ' In any other place a 'MM/dd/yyyy' literal stays plain text, unlike SQL Server, which
        ' converts such text wherever it is compared with a datetime.
        Return If(contexto, "'" & d.ToString("yyyy-MM-dd 00:00:00", CultureInfo.InvariantCulture) & "'", t(i))
    End Function

End Class
