<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="../Relatorios.aspx.vb" Inherits="TELBEVIA.Relatorios" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Controle de Processos - Relatório de Processos Administrativos</title>
    <script src="../formatar.js"></script>
</head>
<body>
    <form id="form1" runat="server">
        <h2>Relatório de Processos Administrativos</h2>
        <p>Preencha um filtro (ou nenhum, para todos os processos) e clique em Gerar.</p>
        <table>
            <tr><td>Cadastrados de:</td><td><asp:TextBox ID="txtDataInicio" runat="server" MaxLength="10" Width="90px" /> até <asp:TextBox ID="txtDataFinal" runat="server" MaxLength="10" Width="90px" /></td></tr>
            <tr><td>Autuados de:</td><td><asp:TextBox ID="txtDataInicio0" runat="server" MaxLength="10" Width="90px" /> até <asp:TextBox ID="txtDataFinal0" runat="server" MaxLength="10" Width="90px" /></td></tr>
            <tr><td>Nº do processo:</td><td><asp:TextBox ID="txtNumProcesso" runat="server" MaxLength="20" /></td></tr>
            <tr><td>Processos de nº:</td><td><asp:TextBox ID="txtNumProcInicial" runat="server" MaxLength="20" Width="90px" /> até <asp:TextBox ID="txtNumProcFinal" runat="server" MaxLength="20" Width="90px" /></td></tr>
            <tr><td>Com o usuário:</td><td><asp:DropDownList ID="ddlUsuario" runat="server" /></td></tr>
            <tr><td>Assunto:</td><td><asp:TextBox ID="txtAssunto" runat="server" MaxLength="200" /></td></tr>
            <tr><td>Classificação:</td>
                <td><asp:DropDownList ID="ddlClassifica" runat="server"><asp:ListItem>TODOS</asp:ListItem><asp:ListItem>ADMINISTRATIVO</asp:ListItem><asp:ListItem>CÍVEL</asp:ListItem><asp:ListItem>TRABALHISTA</asp:ListItem><asp:ListItem>TRIBUTÁRIO</asp:ListItem><asp:ListItem>PREVIDENCIÁRIO</asp:ListItem><asp:ListItem>AMBIENTAL</asp:ListItem></asp:DropDownList></td></tr>
            <tr><td>Observação:</td><td><asp:TextBox ID="txtObs" runat="server" MaxLength="200" /></td></tr>
            <tr><td>Interessado:</td><td><asp:TextBox ID="txtInteressado" runat="server" MaxLength="150" /></td></tr>
            <tr><td>Ordenar por:</td>
                <td><asp:DropDownList ID="ddlOrdenar" runat="server" AutoPostBack="True"><asp:ListItem Value="1">Número</asp:ListItem><asp:ListItem Value="2">Data</asp:ListItem><asp:ListItem Value="3">Assunto</asp:ListItem></asp:DropDownList></td></tr>
            <tr><td></td>
                <td><asp:ImageButton ID="Imagebutton1" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Gerar" /> Gerar
                    <asp:ImageButton ID="ImageButton2" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Voltar" /> Voltar</td></tr>
        </table>
        <p><asp:Label ID="lblTot" runat="server" ForeColor="Red" /></p>
        <asp:DataGrid ID="gridRelatorio" runat="server" AutoGenerateColumns="False">
            <Columns>
                <asp:BoundColumn DataField="IDProcessoA" HeaderText="Código" />
                <asp:BoundColumn DataField="Numero" HeaderText="Número" />
                <asp:BoundColumn DataField="Data" HeaderText="Data" DataFormatString="{0:dd/MM/yyyy}" />
                <asp:BoundColumn DataField="DataHora" HeaderText="Cadastrado em" DataFormatString="{0:dd/MM/yyyy}" />
                <asp:BoundColumn DataField="Tipo" HeaderText="Tipo" />
                <asp:BoundColumn DataField="Assunto" HeaderText="Assunto" />
                <asp:BoundColumn DataField="Classificacao" HeaderText="Classificação" />
                <asp:BoundColumn DataField="UsuarioAtual" HeaderText="Com o usuário" />
                <asp:BoundColumn DataField="Obs" HeaderText="Observação" />
                <asp:ButtonColumn CommandName="Edit" Text="Extrato" />
            </Columns>
        </asp:DataGrid>
        <asp:Label ID="lblIDUsuario" runat="server" Visible="False" />
    </form>
</body>
</html>
