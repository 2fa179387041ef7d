' Part of the SQL Server stand-in (see SqlServerFactory.vb): the T-SQL functions and comparison
' rules that the project's SQL relies on, added to SQLite.
Imports System.Globalization
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Friend NotInheritable Class Funcoes

    Private Shared registradas As Boolean

    Friend Shared Sub Registrar()
        If registradas Then Return
        registradas = True
        For Each tipo In {GetType(ComparacaoCI), GetType(FuncaoLike), GetType(FuncaoGetDate), GetType(FuncaoYear),
                          GetType(FuncaoMonth), GetType(FuncaoDay), GetType(FuncaoLen),
                          GetType(FuncaoUpper), GetType(FuncaoLower), GetType(FuncaoLeft), GetType(FuncaoConvert)}
            SqliteFunction.RegisterFunction(tipo)
        Next
    End Sub

    Friend Shared ReadOnly Formatos As String() = {"yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd HH:mm:ss.FFFFFFF", "yyyy-MM-dd", "MM/dd/yyyy", "MM/dd/yyyy HH:mm:ss"}

    Friend Shared Function Data(valor As Object) As Object
        If valor Is Nothing OrElse IsDBNull(valor) Then Return Nothing
        If TypeOf valor Is DateTime Then Return valor
        Dim d As DateTime
        If DateTime.TryParseExact(CStr(valor).Trim(), Formatos, CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then Return d
        Return Nothing
    End Function

End Class

' Replaces SQLite's ASCII-only NOCASE: case-insensitive, accent-sensitive, trailing blanks ignored.
<SqliteFunction(Name:="NOCASE", FuncType:=FunctionType.Collation)>
Friend Class ComparacaoCI
    Inherits SqliteFunction
    Public Overrides Function Compare(param1 As String, param2 As String) As Integer
        Return String.Compare(param1.TrimEnd(" "c), param2.TrimEnd(" "c), CultureInfo.InvariantCulture, CompareOptions.IgnoreCase)
    End Function
End Class

' T-SQL LIKE: % and _ wildcards, [set] and [^set], case-insensitive.
<SqliteFunction(Name:="like", Arguments:=2, FuncType:=FunctionType.Scalar)>
Friend Class FuncaoLike
    Inherits SqliteFunction
    Private Shared ReadOnly Cache As New Concurrent.ConcurrentDictionary(Of String, Regex)
    Public Overrides Function Invoke(args() As Object) As Object
        If IsDBNull(args(0)) OrElse IsDBNull(args(1)) Then Return DBNull.Value
        Dim re As Regex = Cache.GetOrAdd(CStr(args(0)), AddressOf Converter)
        Return If(re.IsMatch(Convert.ToString(args(1), CultureInfo.InvariantCulture)), 1, 0)
    End Function
    Private Shared Function Converter(padrao As String) As Regex
        Dim sb As New Text.StringBuilder("^")
        Dim i As Integer = 0
        While i < padrao.Length
            Dim c As Char = padrao(i)
            If c = "%"c Then
                sb.Append(".*")
            ElseIf c = "_"c Then
                sb.Append(".")
            ElseIf c = "["c AndAlso padrao.IndexOf("]"c, i + 1) > i + 1 Then
                Dim fim As Integer = padrao.IndexOf("]"c, i + 1)
                Dim conjunto As String = padrao.Substring(i + 1, fim - i - 1)
                Dim negado As Boolean = conjunto.StartsWith("^")
                If negado Then conjunto = conjunto.Substring(1)
                sb.Append("[").Append(If(negado, "^", "")).Append(conjunto.Replace("\", "\\").Replace("[", "\[")).Append("]")
                i = fim
            Else
                sb.Append(Regex.Escape(c.ToString()))
            End If
            i += 1
        End While
        Return New Regex(sb.Append("$").ToString(), RegexOptions.IgnoreCase Or RegexOptions.Singleline Or RegexOptions.CultureInvariant)
    End Function
End Class

<SqliteFunction(Name:="getdate", Arguments:=0, FuncType:=FunctionType.Scalar)>
Friend Class FuncaoGetDate
    Inherits SqliteFunction
    Public Overrides Function Invoke(args() As Object) As Object
        ' Returns text with whole seconds, unlike SQL Server's GETDATE, which returns a datetime
        ' value with milliseconds.
        Return DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
    End Function
End Class

' The one-argument functions: NULL gives NULL, and so does a value they can't read.
Friend MustInherit Class FuncaoSimples
    Inherits SqliteFunction
    Public Overrides Function Invoke(args() As Object) As Object
        If IsDBNull(args(0)) Then Return DBNull.Value
        Return If(Calcular(args(0)), DBNull.Value)
    End Function
    Protected MustOverride Function Calcular(valor As Object) As Object
    Protected Shared Function Texto(valor As Object) As String
        Return Convert.ToString(valor, CultureInfo.InvariantCulture)
    End Function
End Class

<SqliteFunction(Name:="year", Arguments:=1, FuncType:=FunctionType.Scalar)>
Friend Class FuncaoYear
    Inherits FuncaoSimples
    Protected Overrides Function Calcular(valor As Object) As Object
        ' Only the patterns in Formatos are read, and any other text gives NULL, unlike SQL
        ' Server, which accepts more date formats and raises a conversion error on text it cannot
        ' read.
        Return If(Funcoes.Data(valor) Is Nothing, Nothing, CObj(CDate(Funcoes.Data(valor)).Year))
    End Function
End Class

<SqliteFunction(Name:="month", Arguments:=1, FuncType:=FunctionType.Scalar)>
Friend Class FuncaoMonth
    Inherits FuncaoSimples
    Protected Overrides Function Calcular(valor As Object) As Object
        Return If(Funcoes.Data(valor) Is Nothing, Nothing, CObj(CDate(Funcoes.Data(valor)).Month))
    End Function
End Class

<SqliteFunction(Name:="day", Arguments:=1, FuncType:=FunctionType.Scalar)>
Friend Class FuncaoDay
    Inherits FuncaoSimples
    Protected Overrides Function Calcular(valor As Object) As Object
        Return If(Funcoes.Data(valor) Is Nothing, Nothing, CObj(CDate(Funcoes.Data(valor)).Day))
    End Function
End Class

<SqliteFunction(Name:="len", Arguments:=1, FuncType:=FunctionType.Scalar)>
Friend Class FuncaoLen
    Inherits FuncaoSimples
    Protected Overrides Function Calcular(valor As Object) As Object
        Return Texto(valor).TrimEnd().Length
    End Function
End Class

<SqliteFunction(Name:="upper", Arguments:=1, FuncType:=FunctionType.Scalar)>
Friend Class FuncaoUpper
    Inherits FuncaoSimples
    Protected Overrides Function Calcular(valor As Object) As Object
        Return Texto(valor).ToUpperInvariant()
    End Function
End Class

<SqliteFunction(Name:="lower", Arguments:=1, FuncType:=FunctionType.Scalar)>
Friend Class FuncaoLower
    Inherits FuncaoSimples
    Protected Overrides Function Calcular(valor As Object) As Object
        Return Texto(valor).ToLowerInvariant()
    End Function
End Class


' LEFT(x, n): LEFT is a join keyword in SQLite, so TSql renames the call.
<SqliteFunction(Name:="tsql_left", Arguments:=2, FuncType:=FunctionType.Scalar)>
Friend Class FuncaoLeft
    Inherits SqliteFunction
    Public Overrides Function Invoke(args() As Object) As Object
        If IsDBNull(args(0)) OrElse IsDBNull(args(1)) Then Return DBNull.Value
        Dim texto = Convert.ToString(args(0), CultureInfo.InvariantCulture)
        ' A negative length gives an empty string here, unlike SQL Server, which raises an invalid
        ' length error.
        Return texto.Substring(0, Math.Min(texto.Length, Math.Max(0, Convert.ToInt32(args(1)))))
    End Function
End Class

' CONVERT(varchar, x, style): style 3 is dd/mm/yy; a value that is not a date stays as text.
<SqliteFunction(Name:="tsql_convert", Arguments:=2, FuncType:=FunctionType.Scalar)>
Friend Class FuncaoConvert
    Inherits SqliteFunction
    Public Overrides Function Invoke(args() As Object) As Object
        If IsDBNull(args(0)) Then Return DBNull.Value
        Dim d = Funcoes.Data(args(0))
        ' Any style other than 3 returns the text unchanged, unlike SQL Server, which formats the
        ' date according to that style.
        If d Is Nothing OrElse Convert.ToInt32(args(1)) <> 3 Then Return Convert.ToString(args(0), CultureInfo.InvariantCulture)
        Return CDate(d).ToString("dd/MM/yy", CultureInfo.InvariantCulture)
    End Function
End Class
