<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="../ReceberProc.aspx.vb" Inherits="TELBEVIA.ReceberProc" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Controle de Processos - Receber</title>
    <script>
        function selecionarTodos(chk) {
            var f = chk.form;
            for (var i = 0; i < f.elements.length; i++) {
                if (f.elements[i].type == 'checkbox' && f.elements[i].id.indexOf('ckItem') >= 0) f.elements[i].checked = chk.checked;
            }
        }
        function desselecionarTodos() {
            var f = document.forms[0];
            for (var i = 0; i < f.elements.length; i++) {
                if (f.elements[i].type == 'checkbox' && f.elements[i].id.indexOf('ckHeader') >= 0) f.elements[i].checked = false;
            }
        }
    </script>
</head>
<body>
    <form id="form1" runat="server">
        <h2>Receber processos e correspondências</h2>
        <p>Data: <asp:Label ID="lblData" runat="server" /></p>
        <table>
            <tr><td>Listar:</td>
                <td><asp:DropDownList ID="ddlProcessos" runat="server" AutoPostBack="True">
                        <asp:ListItem>PROCESSO ADMINISTRATIVO</asp:ListItem>
                        <asp:ListItem>CORRESPONDÊNCIAS</asp:ListItem>
                    </asp:DropDownList></td></tr>
            <tr><td><asp:Label ID="lblReceberPor" runat="server" Text="Receber por:" /></td>
                <td><asp:DropDownList ID="ddlUsuarios" runat="server" AutoPostBack="True" /></td></tr>
        </table>
        <p><asp:Label ID="lblMsg" runat="server" ForeColor="Red" /></p>
        <p>Aguardando recebimento: <asp:Label ID="lblNumero" runat="server" /></p>
        <asp:DataGrid ID="GridAdmin" runat="server" AutoGenerateColumns="False" AllowPaging="True">
            <PagerStyle Mode="NumericPages" />
            <Columns>
                <asp:BoundColumn DataField="Codigo" HeaderText="Código" />
                <asp:TemplateColumn>
                    <HeaderTemplate><asp:CheckBox ID="ckHeader" runat="server" /></HeaderTemplate>
                    <ItemTemplate><asp:CheckBox ID="ckItem" runat="server" /></ItemTemplate>
                </asp:TemplateColumn>
                <asp:BoundColumn DataField="Codigo" Visible="False" />
                <asp:BoundColumn DataField="Numero" HeaderText="Número" />
                <asp:BoundColumn DataField="Assunto" HeaderText="Assunto" />
                <asp:TemplateColumn><ItemTemplate><asp:LinkButton ID="lkbAndamento" runat="server" CommandName="Edit" Text="Andamento" CausesValidation="False" /></ItemTemplate></asp:TemplateColumn>
                <asp:BoundColumn DataField="Tipo" HeaderText="Tipo" />
                <asp:BoundColumn DataField="Origem" HeaderText="Enviado por" />
                <asp:BoundColumn DataField="Providencia" HeaderText="Providência" />
                <asp:BoundColumn DataField="PrazoData" HeaderText="Prazo" DataFormatString="{0:dd/MM/yyyy}" />
            </Columns>
        </asp:DataGrid>
        <p><asp:ImageButton ID="Imagebutton1" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Receber marcados" /> Receber marcados
           <asp:ImageButton ID="ImageButton2" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Voltar" /> Voltar</p>
        <asp:Label ID="lblIDUsuario" runat="server" Visible="False" />
        <asp:Label ID="lbllk" runat="server" Visible="False" />
    </form>
</body>
</html>
