' Part of the SQL Server stand-in (see SqlServerFactory.vb): rewrites the T-SQL constructs that the
' project's SQL uses and SQLite lacks. Text inside quotes is never touched.
Imports System.Text
Imports System.Text.RegularExpressions

Public NotInheritable Class TSql

    Private Shared ReadOnly Regras As New List(Of KeyValuePair(Of Regex, String)) From {
        Regra("\bINT\s+IDENTITY\s*\(\s*\d+\s*,\s*\d+\s*\)\s+PRIMARY\s+KEY", "INTEGER PRIMARY KEY AUTOINCREMENT"),
        Regra("\bSCOPE_IDENTITY\s*\(\s*\)|@@IDENTITY\b", "last_insert_rowid()")
    }

    ' Text columns compare without regard to case, as on SQL Server.
    Private Shared ReadOnly ColunaTexto As New Regex("\b(N?VARCHAR|N?CHAR)\s*\(\s*(\d+|MAX)\s*\)", RegexOptions.IgnoreCase)

    Private Shared Function Regra(padrao As String, troca As String) As KeyValuePair(Of Regex, String)
        Return New KeyValuePair(Of Regex, String)(New Regex(padrao, RegexOptions.IgnoreCase), troca)
    End Function

    Public Shared Function Reescrever(sql As String) As String
        If sql Is Nothing Then Return Nothing
        Dim ddl As Boolean = Regex.IsMatch(sql, "\bCREATE\s+TABLE\b", RegexOptions.IgnoreCase)
        Dim saida As New StringBuilder
        For Each parte As Match In Regex.Matches(sql, "'(?:[^']|'')*'|[^']+|'")
            Dim trecho As String = parte.Value
            If Not trecho.StartsWith("'") Then
                For Each r In Regras
                    trecho = r.Key.Replace(trecho, r.Value)
                Next
                If ddl Then trecho = ColunaTexto.Replace(trecho, "$0 COLLATE NOCASE")
            End If
            saida.Append(trecho)
        Next
        Return saida.ToString()
    End Function

End Class
