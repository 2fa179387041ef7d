''' <summary>
''' The DataGrid of every page (Web.config's tagMapping puts it in place of asp:DataGrid). On Mono a
''' ButtonColumn's links validate only as the column's CausesValidation says, as on .NET; and a bind
''' whose CurrentPageIndex lies past the last page shows the first page, which the pages mean where
''' they set the index back to zero.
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

    Public Overrides Sub DataBind()
        MyBase.DataBind()
        If AllowPaging AndAlso Not AllowCustomPaging AndAlso CurrentPageIndex >= Math.Max(PageCount, 1) Then
            CurrentPageIndex = 0
            MyBase.DataBind()
        End If
    End Sub

End Class
