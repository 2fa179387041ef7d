<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="../EnviarProc1.aspx.vb" Inherits="TELBEVIA.EnviarProc1" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Controle de Processos - Meus Processos</title>
</head>
<body>
    <form id="form1" runat="server">
        <h2>Meus processos e correspondências</h2>
        <p>Data: <asp:Label ID="lblData" runat="server" /></p>
        <table>
            <tr><td>Listar:</td>
                <td><asp:DropDownList ID="ddlProcessos" runat="server" AutoPostBack="True">
                        <asp:ListItem>PROCESSO ADMINISTRATIVO</asp:ListItem>
                        <asp:ListItem>CORRESPONDÊNCIAS</asp:ListItem>
                    </asp:DropDownList></td></tr>
            <tr><td>Número:</td>
                <td><asp:Panel runat="server" DefaultButton="lkbPesquisar"><asp:TextBox ID="txtNumero" runat="server" MaxLength="20" Width="100px" />
                    <asp:LinkButton ID="lkbPesquisar" runat="server" Text="Pesquisar" /></asp:Panel></td></tr>
        </table>
        <p><asp:Label ID="lblMsg" runat="server" ForeColor="Red" /></p>
        <asp:DataGrid ID="GridAdmin" runat="server" AutoGenerateColumns="False" AllowPaging="True" OnPageIndexChanged="AlteraPagina">
            <PagerStyle Mode="NumericPages" />
            <Columns>
                <asp:BoundColumn DataField="Codigo" HeaderText="Código" />
                <asp:BoundColumn DataField="Codigo" Visible="False" />
                <asp:BoundColumn DataField="Numero" HeaderText="Número" />
                <asp:BoundColumn DataField="Data" HeaderText="Data" DataFormatString="{0:dd/MM/yyyy}" />
                <asp:BoundColumn DataField="Assunto" HeaderText="Assunto" />
                <asp:BoundColumn DataField="Tipo" HeaderText="Tipo" />
                <asp:BoundColumn DataField="AssessorResp" HeaderText="Responsável" Visible="False" />
                <asp:ButtonColumn CommandName="Delete" Text="Cartório" ButtonType="LinkButton" />
                <asp:ButtonColumn CommandName="Cancel" Text="Solicitar prazo" />
                <asp:ButtonColumn CommandName="Edit" Text="Despachar" />
                <asp:ButtonColumn CommandName="Update" Text="Andamento" />
            </Columns>
        </asp:DataGrid>
        <p><asp:ImageButton ID="ImageButton2" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Voltar" /> Voltar</p>
        <asp:Label ID="lblIDUsuario" runat="server" Visible="False" />
        <asp:Label ID="lbllk" runat="server" Visible="False" />
    </form>
</body>
</html>
