<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="../ConsultaSolicitacao.aspx.vb" Inherits="TELBEVIA.ConsultaSolicitacao" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Controle de Processos - Solicitações de Prazo</title>
</head>
<body>
    <form id="form1" runat="server">
        <h2>Solicitações de novo prazo</h2>
        <p>Solicitações:
            <asp:DropDownList ID="ddlTipo" runat="server" AutoPostBack="True">
                <asp:ListItem Value="PENDENTE">Pendentes</asp:ListItem>
                <asp:ListItem Value="AUTORIZADA">Autorizadas</asp:ListItem>
                <asp:ListItem Value="RECUSADA">Recusadas</asp:ListItem>
            </asp:DropDownList>
            <asp:ImageButton ID="Imagebutton3" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Atualizar" /> Atualizar</p>
        <p>Total: <asp:Label ID="lblTotalAcao" runat="server" /></p>
        <p><asp:Label ID="lblMsg" runat="server" ForeColor="Red" /></p>
        <asp:DataGrid ID="GridSolicitacao" runat="server" AutoGenerateColumns="False" AllowPaging="True" OnPageIndexChanged="AlteraPagina">
            <PagerStyle Mode="NumericPages" />
            <Columns>
                <asp:BoundColumn DataField="IDSolicitacao" HeaderText="Código" />
                <asp:BoundColumn DataField="Numero" HeaderText="Processo" />
                <asp:BoundColumn DataField="Solicitante" HeaderText="Solicitante" />
                <asp:BoundColumn DataField="DataHora" HeaderText="Solicitada em" DataFormatString="{0:dd/MM/yyyy HH:mm}" />
                <asp:BoundColumn DataField="DataPrazoAtual" HeaderText="Prazo atual" DataFormatString="{0:dd/MM/yyyy}" />
                <asp:BoundColumn DataField="DiasNovoPrazo" HeaderText="Dias a mais" />
                <asp:BoundColumn DataField="DataNovoPrazo" HeaderText="Novo prazo" DataFormatString="{0:dd/MM/yyyy}" />
                <asp:BoundColumn DataField="Motivo" HeaderText="Motivo" />
                <asp:BoundColumn DataField="Obs" HeaderText="Observação" />
                <asp:ButtonColumn CommandName="Edit" Text="Abrir" />
            </Columns>
        </asp:DataGrid>
        <p><asp:ImageButton ID="ImageButton2" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Voltar" /> Voltar</p>
        <asp:Label ID="lblIDUsuario" runat="server" Visible="False" />
        <asp:Label ID="lblIDPrefeitura" runat="server" Visible="False" />
    </form>
</body>
</html>
