<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="../ArquivoPublicacoes.aspx.vb" Inherits="TELBEVIA.ArquivoPublicacoes" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Controle de Processos - Arquivo de Publicações</title>
    <script src="../formatar.js"></script>
</head>
<body>
    <form id="form1" runat="server">
        <h2>Arquivo de Publicações</h2>
        <p>Importar as publicações de <asp:TextBox ID="txtDataInicio" runat="server" MaxLength="10" Columns="10" />
           a <asp:TextBox ID="txtDataFinal" runat="server" MaxLength="10" Columns="10" />
           <asp:ImageButton ID="btnImportar" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Importar" /> Importar</p>
        <p><asp:Label ID="lblMsg" runat="server" ForeColor="Red" /></p>
        <asp:DataGrid ID="GridArquivos" runat="server" AutoGenerateColumns="False" AllowPaging="True" PageSize="10">
            <PagerStyle Mode="NumericPages" />
            <Columns>
                <asp:BoundColumn DataField="DataPublicacao" HeaderText="Dia" DataFormatString="{0:dd/MM/yyyy}" />
                <asp:BoundColumn DataField="Quantidade" HeaderText="Publicações" />
                <asp:BoundColumn DataField="NaoLidas" HeaderText="Não lidas" />
                <asp:ButtonColumn CommandName="Edit" Text="Abrir" />
            </Columns>
        </asp:DataGrid>
        <p><asp:ImageButton ID="ImageButton2" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Voltar" /> Voltar</p>
        <asp:Label ID="lblIDUsuario" runat="server" Visible="False" />
    </form>
</body>
</html>
