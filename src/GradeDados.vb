''' <summary>
''' The DataGrid of every page (Web.config's tagMapping puts it in place of asp:DataGrid), doing on
''' Mono what the pages rely on .NET's grid to do: a ButtonColumn's links validate only as the
''' column's CausesValidation says, and a bind whose CurrentPageIndex lies past the last page throws
''' the HttpException that the pages catch to go back to the first page.
''' </summary>
Public Class GradeDados
    Inherits DataGrid

    Protected Overrides Sub InitializeItem(ByVal item As DataGridItem, ByVal columns As DataGridColumn())
        MyBase.InitializeItem(item, columns)
        If item.ItemType = ListItemType.Header OrElse item.ItemType = ListItemType.Footer Then Return
        For i As Integer = 0 To columns.Length - 1
            Dim coluna As ButtonColumn = TryCast(columns(i), ButtonColumn)
            If coluna Is Nothing Then Continue For
            For Each botao As IButtonControl In item.Cells(i).Controls.OfType(Of IButtonControl)()
                botao.CausesValidation = coluna.CausesValidation
                botao.ValidationGroup = coluna.ValidationGroup
            Next
        Next
    End Sub

    Protected Overrides Sub CreateControlHierarchy(ByVal useDataSource As Boolean)
        MyBase.CreateControlHierarchy(useDataSource)
        If useDataSource AndAlso AllowPaging AndAlso Not AllowCustomPaging AndAlso CurrentPageIndex >= Math.Max(PageCount, 1) Then
            Throw New HttpException("Invalid CurrentPageIndex value. It must be >= 0 and < the PageCount.")
        End If
    End Sub

End Class
