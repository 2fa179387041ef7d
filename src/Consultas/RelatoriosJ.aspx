<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="../RelatoriosJ.aspx.vb" Inherits="TELBEVIA.RelatoriosJ" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Controle de Processos - Relatório de Processos Judiciais</title>
    <script src="../formatar.js"></script>
</head>
<body>
    <form id="form1" runat="server">
        <h2>Relatório de Processos Judiciais</h2>
        <p>Preencha um filtro (ou nenhum, para todos os processos) e clique em Gerar.</p>
        <table>
            <tr><td>Prefeitura como:</td><td><asp:CheckBox ID="chkAutora" runat="server" Text="Autora" /> <asp:CheckBox ID="chkRe" runat="server" Text="Ré" /></td></tr>
            <tr><td>Data de distribuição:</td><td><asp:TextBox ID="txtData" runat="server" MaxLength="10" Width="90px" /></td></tr>
            <tr><td>Cadastrados por:</td><td><asp:DropDownList ID="ddlUsuario" runat="server" /></td></tr>
            <tr><td>Nº do processo:</td><td><asp:TextBox ID="txtNumProcesso" runat="server" MaxLength="50" /></td></tr>
            <tr><td>Nº de ordem:</td><td><asp:TextBox ID="txtNumOrdem" runat="server" MaxLength="50" /></td></tr>
            <tr><td>Nosso número:</td><td><asp:TextBox ID="txtNossoNumero" runat="server" MaxLength="50" /></td></tr>
            <tr><td>Advogado:</td><td><asp:TextBox ID="txtAdvogado" runat="server" MaxLength="150" /></td></tr>
            <tr><td>Requerente:</td><td><asp:TextBox ID="txtRequerente" runat="server" MaxLength="150" /></td></tr>
            <tr><td>Requerido:</td><td><asp:TextBox ID="txtRequerido" runat="server" MaxLength="150" /></td></tr>
            <tr><td>Tipo de ação:</td><td><asp:TextBox ID="txtTipoAcao" runat="server" MaxLength="200" /></td></tr>
            <tr><td>Órgão:</td><td><asp:DropDownList ID="ddlForum" runat="server" /></td></tr>
            <tr><td></td>
                <td><asp:ImageButton ID="Imagebutton1" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Gerar" /> Gerar
                    <asp:ImageButton ID="ImageButton2" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Voltar" /> Voltar</td></tr>
        </table>
        <p><asp:Label ID="lblTot" runat="server" ForeColor="Red" /></p>
        <asp:DataGrid ID="gridRelatorio" runat="server" AutoGenerateColumns="False">
            <Columns>
                <asp:BoundColumn DataField="IDProcessoJ" HeaderText="Código" />
                <asp:BoundColumn DataField="Numero" HeaderText="Número" />
                <asp:BoundColumn DataField="DataDistribuicao" HeaderText="Distribuição" DataFormatString="{0:dd/MM/yyyy}" />
                <asp:BoundColumn DataField="Assunto" HeaderText="Ação" />
                <asp:BoundColumn DataField="NomeForum" HeaderText="Órgão" />
                <asp:BoundColumn DataField="PrefeituraComo" HeaderText="Prefeitura como" />
                <asp:BoundColumn DataField="IDProcessoA" HeaderText="Cód. proc. adm." />
                <asp:ButtonColumn CommandName="Edit" Text="Andamento" />
                <asp:ButtonColumn CommandName="Update" Text="Proc. adm." />
                <asp:ButtonColumn CommandName="Cancel" Text="Fases" />
            </Columns>
        </asp:DataGrid>
        <asp:Label ID="lblIDUsuario" runat="server" Visible="False" />
    </form>
</body>
</html>
