<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="../NovoRelat2.aspx.vb" Inherits="TELBEVIA.NovoRelat2" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Controle de Processos - Relatório de Processos Judiciais</title>
    <script src="../formatar.js"></script>
</head>
<body>
    <form id="form1" runat="server">
        <asp:Image ID="imgPrefeitura" runat="server" AlternateText="Prefeitura" />
        <asp:Image ID="Image1" runat="server" Visible="False" />
        <h3>Relatório de Processos Judiciais</h3>
        <p>Usuário: <asp:Label ID="lblLogin" runat="server" /> <asp:Label ID="lblPrefeitura" runat="server" /></p>
        <table>
            <tr><td>Data da fase de:</td><td><asp:TextBox ID="DtInicio1" runat="server" MaxLength="10" Width="90px" /> até <asp:TextBox ID="DtFim1" runat="server" MaxLength="10" Width="90px" /></td></tr>
            <tr><td>Distribuídos de:</td><td><asp:TextBox ID="txtDtInicio" runat="server" MaxLength="10" Width="90px" /> até <asp:TextBox ID="txtDtFim" runat="server" MaxLength="10" Width="90px" /></td></tr>
            <tr><td>Cadastrados por:</td><td><asp:DropDownList ID="ddlUsuario" runat="server" /></td></tr>
            <tr><td>Advogado:</td><td><asp:DropDownList ID="ddlAdvogado" runat="server" /></td></tr>
            <tr><td>Ação:</td><td><asp:TextBox ID="txtAssunto" runat="server" MaxLength="200" /></td></tr>
            <tr><td>Requerente:</td><td><asp:TextBox ID="txtRequerente" runat="server" MaxLength="150" /></td></tr>
            <tr><td>Requerido:</td><td><asp:TextBox ID="txtRequerido" runat="server" MaxLength="150" /></td></tr>
            <tr><td>Fórum/comarca:</td><td><asp:DropDownList ID="ddlForumComarca" runat="server" /></td></tr>
            <tr><td>Vara:</td><td><asp:TextBox ID="txtVara" runat="server" MaxLength="150" /></td></tr>
            <tr><td>Observações:</td><td><asp:TextBox ID="txtObservacoes" runat="server" MaxLength="200" /></td></tr>
            <tr><td>Processo administrativo:</td>
                <td><asp:DropDownList ID="ddlProcAdmin" runat="server"><asp:ListItem>TODOS</asp:ListItem><asp:ListItem>Vinculado com Admin.</asp:ListItem><asp:ListItem>Não Vinculado</asp:ListItem></asp:DropDownList></td></tr>
            <tr><td>Prefeitura como:</td>
                <td><asp:DropDownList ID="ddlTipoProc" runat="server"><asp:ListItem>TODOS</asp:ListItem><asp:ListItem>REQUERENTE</asp:ListItem><asp:ListItem>REQUERIDA</asp:ListItem></asp:DropDownList></td></tr>
            <tr><td><asp:Label ID="lblClassificacao" runat="server" Text="Classificação:" Visible="False" /></td>
                <td><asp:DropDownList ID="ddlClassificTalrefen" runat="server" Visible="False" />
                    <asp:CheckBox ID="chkTalrefen" runat="server" Text="Só os não arquivados" Visible="False" /></td></tr>
            <tr><td>Ordenar por:</td>
                <td><asp:DropDownList ID="ddlOrdenar" runat="server" AutoPostBack="True"><asp:ListItem Value="1">Requerente</asp:ListItem><asp:ListItem Value="2">Requerido</asp:ListItem><asp:ListItem Value="3">Número</asp:ListItem><asp:ListItem Value="4">Data de distribuição</asp:ListItem><asp:ListItem Value="5">Ação</asp:ListItem><asp:ListItem Value="6">Usuário</asp:ListItem><asp:ListItem Value="7">Data da fase</asp:ListItem></asp:DropDownList></td></tr>
            <tr><td></td>
                <td><asp:ImageButton ID="btnPesquisar" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Pesquisar" /> Pesquisar
                    <asp:ImageButton ID="btnImprimir" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Imprimir" /> Imprimir
                    <asp:ImageButton ID="btnFechar" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Fechar" /> Fechar</td></tr>
        </table>
        <p><asp:Label ID="lblMsg" runat="server" ForeColor="Red" /></p>
        <div id="Resumo" runat="server"><asp:Label ID="lblTotal" runat="server" /> - Gerado em <asp:Label ID="lblDataHora" runat="server" /></div>
        <asp:DataGrid ID="DataGrid1" runat="server" AutoGenerateColumns="False">
            <Columns>
                <asp:BoundColumn DataField="IDProcessoJ" HeaderText="Código" />
                <asp:BoundColumn DataField="Numero" HeaderText="Número" />
                <asp:BoundColumn DataField="DataDistribuicao" HeaderText="Distribuição" DataFormatString="{0:dd/MM/yyyy}" />
                <asp:BoundColumn DataField="Requerente" HeaderText="Requerente" />
                <asp:BoundColumn DataField="Requerido" HeaderText="Requerido" />
                <asp:BoundColumn DataField="TemProcAdmin" HeaderText="Proc. administrativo" />
                <asp:TemplateColumn HeaderText="Processo mensal" Visible="False" />
                <asp:TemplateColumn HeaderText="Provisão contábil" Visible="False" />
                <asp:BoundColumn DataField="Acao" HeaderText="Ação" />
                <asp:BoundColumn DataField="PrefeituraComo" HeaderText="Prefeitura como" />
                <asp:BoundColumn DataField="NomeForum" HeaderText="Fórum" />
                <asp:BoundColumn DataField="Arquivado" HeaderText="Status (arquivado)" />
                <asp:BoundColumn DataField="Login" HeaderText="Cadastrado por" />
                <asp:ButtonColumn CommandName="Delete" DataTextField="Arquivado" HeaderText="Arquivado (alterar)" ButtonType="LinkButton" />
                <asp:ButtonColumn CommandName="Update" Text="Fases" HeaderText="Itens de fase" ButtonType="LinkButton" />
                <asp:BoundColumn DataField="CartorioVara" HeaderText="Vara" />
                <asp:BoundColumn DataField="DataHoraEnvio" HeaderText="Última fase" DataFormatString="{0:dd/MM/yyyy}" />
                <asp:ButtonColumn CommandName="Edit" Text="Andamento" />
            </Columns>
        </asp:DataGrid>
        <asp:Label ID="lblIDUser" runat="server" Visible="False" />
        <asp:Label ID="lblIDPrefeitura" runat="server" Visible="False" />
    </form>
</body>
</html>
