''' <summary>
''' The ImageButton of every page (Web.config's tagMapping puts it in place of asp:ImageButton). Mono's
''' own submits the form from its onclick script, which uses up a failed client validation, so the
''' browser's submit of the image then goes through; this one only validates in its script and leaves
''' the submit to the browser, which the failed validation stops, as on .NET.
''' </summary>
Public Class BotaoImagem
    Inherits ImageButton

    Protected Overrides Function GetPostBackOptions() As PostBackOptions
        Dim opcoes As PostBackOptions = MyBase.GetPostBackOptions()
        opcoes.ClientSubmit = False
        Return opcoes
    End Function

End Class
