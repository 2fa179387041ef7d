<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="../RelatoriosPrec.aspx.vb" Inherits="TELBEVIA.RelatoriosPrec" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Controle de Processos - Relatório de Precatórios</title>
</head>
<body>
    <form id="form1" runat="server">
        <h2>Relatório de Precatórios</h2>
        <p>Preencha um filtro (ou nenhum, para todos os precatórios) e clique em Gerar.</p>
        <table>
            <tr><td>Nº de ordem:</td><td><asp:TextBox ID="txtNumOrdem" runat="server" MaxLength="20" /></td></tr>
            <tr><td>Nº de ordem no tribunal:</td><td><asp:TextBox ID="txtNumOrdemTribunal" runat="server" MaxLength="20" /></td></tr>
            <tr><td>Nº da execução:</td><td><asp:TextBox ID="txtNumExecucao" runat="server" MaxLength="30" /></td></tr>
            <tr><td>Assunto:</td><td><asp:TextBox ID="txtAssunto" runat="server" MaxLength="200" /></td></tr>
            <tr><td>Natureza:</td><td><asp:DropDownList ID="ddlNatureza" runat="server"><asp:ListItem Value="" Text="" /><asp:ListItem>ALIMENTAR</asp:ListItem><asp:ListItem>COMUM</asp:ListItem></asp:DropDownList></td></tr>
            <tr><td>Quitado:</td><td><asp:DropDownList ID="ddlQuitado" runat="server"><asp:ListItem Value="" Text="" /><asp:ListItem>NÃO</asp:ListItem><asp:ListItem>SIM</asp:ListItem></asp:DropDownList></td></tr>
            <tr><td>Interessado:</td><td><asp:TextBox ID="txtInteressado" runat="server" MaxLength="150" /></td></tr>
            <tr><td></td>
                <td><asp:ImageButton ID="Imagebutton1" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Gerar" /> Gerar
                    <asp:ImageButton ID="ImageButton2" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Voltar" /> Voltar</td></tr>
        </table>
        <p><asp:Label ID="lblTot" runat="server" ForeColor="Red" /> <asp:Label ID="lblMsg" runat="server" ForeColor="Red" /></p>
        <asp:DataGrid ID="gridRelatorio" runat="server" AutoGenerateColumns="False">
            <Columns>
                <asp:BoundColumn DataField="IDPrecatorio" HeaderText="Código" />
                <asp:BoundColumn DataField="NumOrdem" HeaderText="Nº de ordem" />
                <asp:BoundColumn DataField="Natureza" HeaderText="Natureza" />
                <asp:BoundColumn DataField="NumOrdemTribunal" HeaderText="Ordem no tribunal" />
                <asp:BoundColumn DataField="NumExecucao" HeaderText="Execução" />
                <asp:BoundColumn DataField="Assunto" HeaderText="Assunto" />
                <asp:BoundColumn DataField="ValorDevidoAtualizado" HeaderText="Valor devido" DataFormatString="{0:N2}" />
                <asp:BoundColumn DataField="Quitado" HeaderText="Quitado" />
                <asp:ButtonColumn CommandName="Edit" Text="Extrato" />
            </Columns>
        </asp:DataGrid>
        <asp:Label ID="lblIDUsuario" runat="server" Visible="False" />
    </form>
</body>
</html>
