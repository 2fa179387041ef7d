<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="../SolicitarPrazo.aspx.vb" Inherits="TELBEVIA.SolicitarPrazo" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Controle de Processos - Solicitar Novo Prazo</title>
</head>
<body>
    <form id="form1" runat="server">
        <h2>Solicitar novo prazo</h2>
        <table>
            <tr><td>Processo administrativo nº:</td><td><asp:Label ID="lblNumProc" runat="server" /></td></tr>
            <tr><td>Prazo atual (dias):</td><td><asp:Label ID="lblPrazoAtual" runat="server" /></td></tr>
            <tr><td>Data do prazo atual:</td><td><asp:Label ID="lblDataAtual" runat="server" /></td></tr>
            <tr><td>Dias a mais:</td>
                <td><asp:TextBox ID="txtDias" runat="server" MaxLength="3" Width="50px" /></td></tr>
            <tr><td>Novo prazo:</td><td><asp:Label ID="lblNovoPrazo" runat="server" /></td></tr>
            <tr><td>Motivo:</td><td><asp:TextBox ID="txtMotivo" runat="server" TextMode="MultiLine" Rows="3" Columns="50" /></td></tr>
            <tr>
                <td></td>
                <td><asp:ImageButton ID="btnSolicitar" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Solicitar" /> Solicitar
                    <asp:ImageButton ID="ImageButton2" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Voltar" /> Voltar</td>
            </tr>
        </table>
        <p><asp:Label ID="lblMsg" runat="server" ForeColor="Red" /></p>
        <asp:Label ID="lblIDUsuario" runat="server" Visible="False" />
        <asp:Label ID="lblIDProcesso" runat="server" Visible="False" />
        <asp:Label ID="lbllk" runat="server" Visible="False" />
    </form>
</body>
</html>
