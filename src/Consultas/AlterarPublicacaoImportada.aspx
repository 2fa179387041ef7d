<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="../AlterarPublicacaoImportada.aspx.vb" Inherits="TELBEVIA.AlterarPublicacaoImportada" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Controle de Processos - Observação da publicação</title>
    <script>
        function Confirmar() {
            return confirm('Confirma a inclusão da observação? Depois de salva ela não pode ser alterada.');
        }
    </script>
</head>
<body>
    <form id="form1" runat="server">
        <h2>Observação da publicação</h2>
        <table>
            <tr><td>Publicação do dia:</td><td><asp:Label ID="lblDtPublicacao" runat="server" /></td></tr>
            <tr><td>Processo nº:</td><td><asp:Label ID="lblNumProcesso" runat="server" /></td></tr>
            <tr><td>Observação:</td><td><asp:TextBox ID="txtObs" runat="server" TextMode="MultiLine" Rows="6" Columns="60" /></td></tr>
        </table>
        <p><asp:Label ID="lblMsg" runat="server" ForeColor="Red" /></p>
        <p><asp:ImageButton ID="ImageButton1" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Salvar" /> Salvar
           <asp:ImageButton ID="ImageButton2" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Voltar" /> Voltar</p>
        <asp:Label ID="lblIDUsuario" runat="server" Visible="False" />
        <asp:Label ID="lblIDDetalhe" runat="server" Visible="False" />
    </form>
</body>
</html>
