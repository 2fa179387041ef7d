<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="../Correspondenc.aspx.vb" Inherits="TELBEVIA.Correspondenc" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Controle de Processos - Correspondências</title>
    <script src="../formatar.js"></script>
</head>
<body>
    <form id="form1" runat="server" enctype="multipart/form-data">
        <h2>Cadastro de Correspondências</h2>
        <table>
            <tr><td>Espécie:</td><td><asp:DropDownList ID="ddlEspecie" runat="server" AutoPostBack="True" />
                <asp:TextBox ID="txtNovoDocto" runat="server" MaxLength="100" Visible="False" /></td></tr>
            <tr><td>Documento interno (numeração automática):</td><td><asp:DropDownList ID="ddlNovo" runat="server" AutoPostBack="True">
                <asp:ListItem></asp:ListItem><asp:ListItem>SIM</asp:ListItem><asp:ListItem>NÃO</asp:ListItem></asp:DropDownList></td></tr>
            <tr><td>Número:</td><td><asp:TextBox ID="txtNumProcesso" runat="server" MaxLength="50" /></td></tr>
            <tr><td>Data do documento:</td><td><asp:TextBox ID="txtData" runat="server" MaxLength="19" />
                <asp:RequiredFieldValidator ID="Requiredfieldvalidator2" runat="server" ControlToValidate="txtData" ErrorMessage="Informe a data do documento." Text="*" /></td></tr>
            <tr><td>Data de recebimento:</td><td><asp:TextBox ID="txtDataR" runat="server" MaxLength="10" />
                <asp:RequiredFieldValidator ID="Requiredfieldvalidator5" runat="server" ControlToValidate="txtDataR" ErrorMessage="Informe a data de recebimento." Text="*" /></td></tr>
            <tr><td>Remetente:</td><td><asp:Panel runat="server" DefaultButton="Linkbutton10"><asp:TextBox ID="txtPartePesquisada" runat="server" MaxLength="150" />
                <asp:LinkButton ID="Linkbutton10" runat="server" Text="Pesquisar remetente" CausesValidation="False" />
                <asp:LinkButton ID="LinkButton1" runat="server" Text="Nova parte" CausesValidation="False" /><br />
                <asp:ListBox ID="lstPesquisados" runat="server" Rows="4" Width="400px" AutoPostBack="True" /></asp:Panel></td></tr>
            <tr><td>Assunto:</td><td><asp:TextBox ID="txtAssunto" runat="server" MaxLength="1000" Width="400px" />
                <asp:RequiredFieldValidator ID="Requiredfieldvalidator3" runat="server" ControlToValidate="txtAssunto" ErrorMessage="Informe o assunto." Text="*" /></td></tr>
            <tr><td>Autor:</td><td><asp:TextBox ID="txtAutor" runat="server" MaxLength="150" Width="400px" /></td></tr>
            <tr><td>Destinatário:</td><td><asp:TextBox ID="txtDestinatario" runat="server" MaxLength="150" Width="400px" /></td></tr>
            <tr><td>Andamento:</td><td><asp:TextBox ID="txtAndamento" runat="server" TextMode="MultiLine" Rows="3" Width="400px" /></td></tr>
            <tr><td>Tem processo administrativo:</td><td><asp:DropDownList ID="ddlProcAdmin" runat="server" AutoPostBack="True">
                <asp:ListItem>NÃO</asp:ListItem><asp:ListItem>SIM</asp:ListItem></asp:DropDownList>
                <asp:Label ID="lblNumProcOrigem" runat="server" Text="Nº:" Visible="False" />
                <asp:TextBox ID="txtNumProcOrigem" runat="server" MaxLength="50" Visible="False" />
                <asp:Label ID="lblAnoProcesso" runat="server" Text="Ano:" Visible="False" />
                <asp:TextBox ID="txtAnoProcesso" runat="server" MaxLength="4" Width="50px" Visible="False" /></td></tr>
            <tr><td>Processo judicial:</td><td><asp:TextBox ID="txtNumProcJud" runat="server" MaxLength="50" />
                <asp:LinkButton ID="LinkButton3" runat="server" Text="Buscar pelo processo administrativo" CausesValidation="False" /></td></tr>
            <tr><td>Tem anexo:</td><td><asp:DropDownList ID="ddlTemAnexo" runat="server">
                <asp:ListItem>NÃO</asp:ListItem><asp:ListItem>SIM</asp:ListItem></asp:DropDownList>
                <input id="txtImagem" type="file" runat="server" /></td></tr>
            <tr>
                <td></td>
                <td><asp:ImageButton ID="ImageButton1" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Incluir" /> Incluir
                    <asp:ImageButton ID="ImageButton2" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Voltar" CausesValidation="False" /> Voltar</td>
            </tr>
        </table>
        <asp:ValidationSummary ID="ValidationSummary1" runat="server" />
        <asp:Label ID="lblMsg" runat="server" ForeColor="Red" />
        <p>Total de correspondências: <asp:Label ID="lblTotal" runat="server" /></p>
        <asp:Panel runat="server" DefaultButton="Linkbutton2">Pesquisar por: <asp:DropDownList ID="ddlPesquisa" runat="server">
                <asp:ListItem Value="1">Número</asp:ListItem><asp:ListItem Value="2">Espécie</asp:ListItem><asp:ListItem Value="3">Assunto</asp:ListItem>
                <asp:ListItem Value="4">Remetente</asp:ListItem><asp:ListItem Value="5">Destinatário</asp:ListItem></asp:DropDownList>
            <asp:TextBox ID="txtPesq" runat="server" MaxLength="150" />
            Ordenar por: <asp:DropDownList ID="ddlOrdenar" runat="server">
                <asp:ListItem Value="1">Data</asp:ListItem><asp:ListItem Value="2">Número</asp:ListItem><asp:ListItem Value="3">Remetente</asp:ListItem></asp:DropDownList>
            <asp:LinkButton ID="Linkbutton2" runat="server" Text="Pesquisar" CausesValidation="False" /></asp:Panel>
        <asp:DataGrid ID="GridCorresp" runat="server" AutoGenerateColumns="False" AllowPaging="True" PageSize="10" OnPageIndexChanged="AlteraPagina">
            <PagerStyle Mode="NumericPages" />
            <Columns>
                <asp:BoundColumn DataField="IDCorrespondencia" HeaderText="Código" />
                <asp:BoundColumn DataField="Especie" HeaderText="Espécie" />
                <asp:BoundColumn DataField="Numero" HeaderText="Número" />
                <asp:BoundColumn DataField="Data" HeaderText="Data" DataFormatString="{0:dd/MM/yyyy}" />
                <asp:BoundColumn DataField="Remetente" HeaderText="Remetente" />
                <asp:BoundColumn DataField="Assunto" HeaderText="Assunto" />
                <asp:ButtonColumn CommandName="Edit" Text="Despachar" CausesValidation="False" />
                <asp:ButtonColumn CommandName="Delete" Text="Excluir" CausesValidation="False" Visible="False" />
                <asp:ButtonColumn CommandName="Update" Text="Alterar" CausesValidation="False" />
                <asp:ButtonColumn CommandName="Cancel" Text="Andamento" CausesValidation="False" />
            </Columns>
        </asp:DataGrid>
        <asp:Label ID="lblIDUsuario" runat="server" Visible="False" />
    </form>
</body>
</html>
