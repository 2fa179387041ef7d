<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="../AutorizarSolicitacao.aspx.vb" Inherits="TELBEVIA.AutorizarSolicitacao" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Controle de Processos - Autorizar Solicitação de Prazo</title>
</head>
<body>
    <form id="form1" runat="server">
        <h2>Solicitação de novo prazo</h2>
        <table>
            <tr><td>Processo administrativo nº:</td><td><asp:Label ID="lblNumProc" runat="server" /></td></tr>
            <tr><td>Prazo atual (dias):</td><td><asp:Label ID="lblPrazoAtual" runat="server" /></td></tr>
            <tr><td>Data do prazo atual:</td><td><asp:Label ID="lblDataAtual" runat="server" /></td></tr>
            <tr><td>Dias a mais:</td>
                <td><asp:TextBox ID="txtDias" runat="server" MaxLength="3" Width="50px" />
                    <asp:RequiredFieldValidator ID="RequiredFieldValidator1" runat="server" ControlToValidate="txtDias" ErrorMessage="Informe os dias." Text="*" />
                    <asp:RangeValidator ID="RangeValidator1" runat="server" ControlToValidate="txtDias" Type="Integer" MinimumValue="1" MaximumValue="999" ErrorMessage="Informe os dias só com números." Text="*" />
                    <asp:LinkButton ID="LinkButton1" runat="server" Text="Calcular novo prazo" CausesValidation="False" /></td></tr>
            <tr><td>Novo prazo:</td><td><asp:Label ID="lblNovoPrazo" runat="server" /></td></tr>
            <tr><td>Motivo:</td><td><asp:Label ID="lblObs" runat="server" /></td></tr>
            <tr><td>Observação:</td><td><asp:TextBox ID="txtObs" runat="server" TextMode="MultiLine" Rows="3" Columns="50" /></td></tr>
            <tr>
                <td></td>
                <td><asp:ImageButton ID="btnAutorizar" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Autorizar" /> Autorizar
                    <asp:ImageButton ID="btnRecusar" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Recusar" CausesValidation="False" /> Recusar
                    <asp:ImageButton ID="ImageButton2" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Voltar" CausesValidation="False" /> Voltar</td>
            </tr>
        </table>
        <asp:ValidationSummary ID="ValidationSummary1" runat="server" />
        <p><asp:Label ID="lblMsg" runat="server" ForeColor="Red" /></p>
        <asp:Label ID="lblIDUsuario" runat="server" Visible="False" />
        <asp:Label ID="lblIDSolicitacao" runat="server" Visible="False" />
    </form>
</body>
</html>
