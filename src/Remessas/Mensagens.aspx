<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="../Mensagens.aspx.vb" Inherits="TELBEVIA.Mensagens" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Controle de Processos - Mensagens</title>
</head>
<body>
    <form id="form1" runat="server">
        <h2>Mensagens</h2>
        <table>
            <tr>
                <td>Para:</td>
                <td><asp:DropDownList ID="ddlUsuarios" runat="server" />
                    <asp:LinkButton ID="lkbAdicionarRequerente" runat="server" CausesValidation="False" Text="(+) Adicionar" />
                    <asp:LinkButton ID="lkbRetirarRequerente" runat="server" CausesValidation="False" Text="(-) Retirar" /></td>
            </tr>
            <tr>
                <td>Destinatários:</td>
                <td><asp:ListBox ID="lstUsuarios" runat="server" Rows="4" Width="300px" /></td>
            </tr>
            <tr>
                <td>Assunto:</td>
                <td><asp:TextBox ID="txtAssunto" runat="server" MaxLength="200" Width="400px" />
                    <asp:RequiredFieldValidator ID="RequiredFieldValidator1" runat="server" ControlToValidate="txtAssunto" ErrorMessage="Informe o assunto." Text="*" /></td>
            </tr>
            <tr>
                <td>Mensagem:</td>
                <td><asp:TextBox ID="txtMensagem" runat="server" TextMode="MultiLine" Rows="6" Width="400px" />
                    <asp:RequiredFieldValidator ID="RequiredFieldValidator2" runat="server" ControlToValidate="txtMensagem" ErrorMessage="Informe a mensagem." Text="*" /></td>
            </tr>
            <tr>
                <td></td>
                <td><asp:ImageButton ID="ImageButton1" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Enviar" /> Enviar
                    <asp:ImageButton ID="ImageButton2" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Voltar" CausesValidation="False" /> Voltar</td>
            </tr>
        </table>
        <asp:ValidationSummary ID="ValidationSummary1" runat="server" />
        <asp:Label ID="lblMsg" runat="server" ForeColor="Red" />
        <p>
            <asp:RadioButton ID="rbtRecebidas" runat="server" GroupName="tipo" AutoPostBack="True" Checked="True" Text="Recebidas" />
            <asp:RadioButton ID="rbtEnviadas" runat="server" GroupName="tipo" AutoPostBack="True" Text="Enviadas" />
            &nbsp; Recebidas: <asp:Label ID="lblTotalR" runat="server" /> &nbsp; Enviadas: <asp:Label ID="lblTotalE" runat="server" />
        </p>
        <p>
            Pesquisar por:
            <asp:DropDownList ID="ddlFiltro" runat="server">
                <asp:ListItem Value="">(todas)</asp:ListItem>
                <asp:ListItem Value="Assunto">Assunto</asp:ListItem>
                <asp:ListItem Value="Data">Data</asp:ListItem>
                <asp:ListItem Value="Remetente">Remetente</asp:ListItem>
            </asp:DropDownList>
            <asp:TextBox ID="txtPesquisa" runat="server" Width="200px" />
            <asp:ImageButton ID="Imagebutton4" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Pesquisar" CausesValidation="False" /> Pesquisar
        </p>
        <asp:DataGrid ID="GridMensagens" runat="server" AutoGenerateColumns="False" AllowPaging="True" PageSize="10" OnPageIndexChanged="AlteraPagina">
            <PagerStyle Mode="NumericPages" />
            <Columns>
                <asp:BoundColumn DataField="IDMensagem" HeaderText="Código" />
                <asp:BoundColumn DataField="DataEnvio" HeaderText="Data" DataFormatString="{0:dd/MM/yyyy HH:mm}" />
                <asp:BoundColumn DataField="Remetente" HeaderText="Remetente" />
                <asp:BoundColumn DataField="Destinatario" HeaderText="Destinatário" />
                <asp:BoundColumn DataField="Assunto" HeaderText="Assunto" />
                <asp:BoundColumn DataField="Status" HeaderText="Situação" />
                <asp:ButtonColumn CommandName="Edit" Text="Ler" CausesValidation="False" />
                <asp:ButtonColumn CommandName="Delete" Text="Excluir" CausesValidation="False" />
            </Columns>
        </asp:DataGrid>
        <asp:Label ID="lblIDUsuario" runat="server" Visible="False" />
    </form>
</body>
</html>
