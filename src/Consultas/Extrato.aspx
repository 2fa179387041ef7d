<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="../Extrato.aspx.vb" Inherits="TELBEVIA.Extrato" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Controle de Processos - Extrato</title>
</head>
<body>
    <form id="form1" runat="server">
        <h2>Extrato de Processos</h2>
        <p>Processos administrativos cadastrados: <asp:Label ID="lblTotalAdmin" runat="server" />
           &nbsp; Processos judiciais cadastrados: <asp:Label ID="lblTotalJudic" runat="server" /></p>
        <table>
            <tr><td>Processo:</td>
                <td><asp:DropDownList ID="ddlProcessos" runat="server"><asp:ListItem></asp:ListItem><asp:ListItem>PROCESSO ADMINISTRATIVO</asp:ListItem><asp:ListItem>PROCESSO JUDICIAL</asp:ListItem></asp:DropDownList></td></tr>
            <tr><td>Número:</td><td><asp:Panel runat="server" DefaultButton="lkbPesquisar"><asp:TextBox ID="txtNumero" runat="server" MaxLength="50" /> <asp:LinkButton ID="lkbPesquisar" runat="server" Text="Pesquisar" /></asp:Panel></td></tr>
            <tr><td>Ano:</td><td><asp:Panel runat="server" DefaultButton="Linkbutton1"><asp:TextBox ID="txtAno" runat="server" MaxLength="4" /> <asp:LinkButton ID="Linkbutton1" runat="server" Text="Pesquisar" /></asp:Panel></td></tr>
            <tr><td>Tipo:</td>
                <td><asp:DropDownList ID="ddlTipo" runat="server"><asp:ListItem></asp:ListItem><asp:ListItem>PRINCIPAL</asp:ListItem><asp:ListItem>APENSO</asp:ListItem></asp:DropDownList>
                    <asp:LinkButton ID="Linkbutton2" runat="server" Text="Pesquisar" /></td></tr>
            <tr><td>Assunto:</td><td><asp:Panel runat="server" DefaultButton="Linkbutton3"><asp:TextBox ID="txtAssuntoPesquisa" runat="server" MaxLength="200" /> <asp:LinkButton ID="Linkbutton3" runat="server" Text="Pesquisar" /></asp:Panel></td></tr>
            <tr><td colspan="2"><b>Somente processos judiciais</b></td></tr>
            <tr><td>Data de distribuição:</td><td><asp:Panel runat="server" DefaultButton="lkbPesquisar1"><asp:TextBox ID="txtData" runat="server" MaxLength="10" /> <asp:LinkButton ID="lkbPesquisar1" runat="server" Text="Pesquisar" /></asp:Panel></td></tr>
            <tr><td>Nº de ordem:</td><td><asp:Panel runat="server" DefaultButton="lkbPesquisar2"><asp:TextBox ID="txtNumOrdem" runat="server" MaxLength="50" /> <asp:LinkButton ID="lkbPesquisar2" runat="server" Text="Pesquisar" /></asp:Panel></td></tr>
            <tr><td>Advogado:</td><td><asp:Panel runat="server" DefaultButton="lkbPesquisar3"><asp:TextBox ID="txtAdvogado" runat="server" MaxLength="150" /> <asp:LinkButton ID="lkbPesquisar3" runat="server" Text="Pesquisar" /></asp:Panel></td></tr>
            <tr><td>Requerido:</td><td><asp:Panel runat="server" DefaultButton="lkbPesquisar4"><asp:TextBox ID="txtRequerido" runat="server" MaxLength="150" /> <asp:LinkButton ID="lkbPesquisar4" runat="server" Text="Pesquisar" /></asp:Panel></td></tr>
            <tr><td>Requerente:</td><td><asp:Panel runat="server" DefaultButton="lkbPesquisar5"><asp:TextBox ID="txtRequerente" runat="server" MaxLength="150" /> <asp:LinkButton ID="lkbPesquisar5" runat="server" Text="Pesquisar" /></asp:Panel></td></tr>
            <tr><td>Órgão:</td><td><asp:DropDownList ID="ddlForum" runat="server" /> <asp:LinkButton ID="lkbPesquisar6" runat="server" Text="Pesquisar" /></td></tr>
            <tr><td><asp:Label ID="Label1" runat="server" Text="Classificação:" Visible="False" /></td>
                <td><asp:DropDownList ID="ddlClassificacaoTalrefen" runat="server" Visible="False" /> <asp:LinkButton ID="lkbPesquisar7" runat="server" Text="Pesquisar" Visible="False" /></td></tr>
        </table>
        <p><asp:Label ID="lblMensagem" runat="server" ForeColor="Red" /></p>
        <asp:DataGrid ID="GridProcessos" runat="server" AutoGenerateColumns="False" AllowPaging="True" PageSize="10" OnPageIndexChanged="AlteraPagina">
            <PagerStyle Mode="NumericPages" />
            <Columns>
                <asp:BoundColumn DataField="IDProcessoJ" HeaderText="Cód. judicial" />
                <asp:BoundColumn DataField="IDProcessoA" HeaderText="Cód. administrativo" />
                <asp:BoundColumn DataField="Numero" HeaderText="Número" />
                <asp:BoundColumn DataField="Data" HeaderText="Data" DataFormatString="{0:dd/MM/yyyy}" />
                <asp:BoundColumn DataField="Tipo" HeaderText="Tipo" />
                <asp:BoundColumn DataField="Assunto" HeaderText="Assunto" />
                <asp:ButtonColumn CommandName="Edit" Text="Extrato" />
            </Columns>
        </asp:DataGrid>
        <p><asp:ImageButton ID="ImageButton2" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Voltar" /> Voltar</p>
        <asp:Label ID="lblIDUsuario" runat="server" Visible="False" />
        <asp:Label ID="lblIDFiltro" runat="server" Visible="False" />
    </form>
</body>
</html>
