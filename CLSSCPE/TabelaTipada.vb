Imports System.Globalization

''' <summary>
''' Base of the typed tables of the DataSets: a DataTable whose rows are TRow, with the members the
''' pages call (Count and the row indexer).
''' </summary>
Public Class TabelaTipada(Of TRow As DataRow)
    Inherits DataTable

    Public Sub New(nome As String, ParamArray colunas() As Object)
        MyBase.New(nome)
        ' Columns come in pairs: name, type. Text columns default to "" so the typed rows never read NULL.
        For i As Integer = 0 To colunas.Length - 2 Step 2
            Dim coluna As DataColumn = Columns.Add(CStr(colunas(i)), CType(colunas(i + 1), Type))
            If coluna.DataType Is GetType(String) Then coluna.DefaultValue = ""
        Next
    End Sub

    Public ReadOnly Property Count As Integer
        Get
            Return Rows.Count
        End Get
    End Property

    Default Public ReadOnly Property Item(ByVal indice As Integer) As TRow
        Get
            Return DirectCast(Rows(indice), TRow)
        End Get
    End Property

    Protected Overrides Function GetRowType() As Type
        Return GetType(TRow)
    End Function

    Protected Overrides Function NewRowFromBuilder(builder As DataRowBuilder) As DataRow
        Return DirectCast(Activator.CreateInstance(GetType(TRow), builder), DataRow)
    End Function

End Class

''' <summary>Base of the typed rows: reads a column as its type, NULL as the type's empty value.</summary>
Public Class LinhaTipada
    Inherits DataRow

    Public Sub New(builder As DataRowBuilder)
        MyBase.New(builder)
    End Sub

    Protected Function Texto(coluna As String) As String
        Return If(IsNull(coluna), "", Convert.ToString(Me(coluna), CultureInfo.CurrentCulture))
    End Function

    Protected Function Inteiro(coluna As String) As Integer
        Return If(IsNull(coluna), 0, Convert.ToInt32(Me(coluna)))
    End Function

    Protected Function Numero(coluna As String) As Decimal
        Return If(IsNull(coluna), 0D, Convert.ToDecimal(Me(coluna)))
    End Function

    Protected Function Data(coluna As String) As Date
        Return If(IsNull(coluna), Date.MinValue, Convert.ToDateTime(Me(coluna)))
    End Function

End Class
