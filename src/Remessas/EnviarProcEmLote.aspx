<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="../EnviarProcEmLote.aspx.vb" Inherits="TELBEVIA.EnviarProcEmLote" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Controle de Processos - Enviar em Lote</title>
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
    <form id="Form1" runat="server">
        <h2>Enviar processos em lote</h2>
        <table>
            <tr><td><asp:Label ID="lblReceberPor" runat="server" Text="Usuário:" /></td>
                <td><asp:DropDownList ID="ddlUsuarios" runat="server" AutoPostBack="True" CausesValidation="False" /></td></tr>
            <tr><td>Número:</td>
                <td><asp:Panel runat="server" DefaultButton="lkbPesquisar"><asp:TextBox ID="txtNumero" runat="server" MaxLength="20" Width="100px" />
                    <asp:LinkButton ID="lkbPesquisar" runat="server" Text="Pesquisar" CausesValidation="False" /></asp:Panel></td></tr>
            <tr><td>Assunto:</td>
                <td><asp:Panel runat="server" DefaultButton="LinkButton1"><asp:TextBox ID="txtAssunto" runat="server" MaxLength="200" Width="250px" />
                    <asp:LinkButton ID="LinkButton1" runat="server" Text="Pesquisar" CausesValidation="False" /></asp:Panel></td></tr>
            <tr><td>Observação:</td>
                <td><asp:Panel runat="server" DefaultButton="LinkButton2"><asp:TextBox ID="txtObs" runat="server" MaxLength="200" Width="250px" />
                    <asp:LinkButton ID="LinkButton2" runat="server" Text="Pesquisar" CausesValidation="False" /></asp:Panel></td></tr>
            <tr><td>Interessado:</td>
                <td><asp:Panel runat="server" DefaultButton="Linkbutton3"><asp:TextBox ID="txtInteressado" runat="server" MaxLength="150" Width="250px" />
                    <asp:LinkButton ID="Linkbutton3" runat="server" Text="Pesquisar" CausesValidation="False" /></asp:Panel></td></tr>
            <tr><td>Enviar para:</td>
                <td><asp:DropDownList ID="ddlUsuario1" runat="server" /></td></tr>
            <tr><td>Providência:</td>
                <td><asp:DropDownList ID="ddlProvidencia" runat="server" />
                    <asp:RequiredFieldValidator ID="RequiredFieldValidator1" runat="server" ControlToValidate="ddlProvidencia" InitialValue="" ErrorMessage="Selecione a providência." Text="*" /></td></tr>
            <tr><td>Prazo (dias):</td>
                <td><asp:TextBox ID="txtPrazo" runat="server" MaxLength="3" Width="50px" />
                    <asp:RequiredFieldValidator ID="Requiredfieldvalidator2" runat="server" ControlToValidate="txtPrazo" ErrorMessage="Informe o prazo em dias." Text="*" />
                    <asp:LinkButton ID="LinkButton4" runat="server" Text="Calcular data do prazo" CausesValidation="False" />
                    <asp:Label ID="lblPrazoData" runat="server" /></td></tr>
        </table>
        <asp:ValidationSummary ID="ValidationSummary1" runat="server" />
        <p><asp:Label ID="lblMsg" runat="server" ForeColor="Red" /></p>
        <p><asp:Label ID="lblMsg1" runat="server" ForeColor="Red" /></p>
        <asp:DataGrid ID="GridAdmin" runat="server" AutoGenerateColumns="False" AllowPaging="True">
            <PagerStyle Mode="NumericPages" />
            <Columns>
                <asp:BoundColumn DataField="IDProcessoA" HeaderText="Código" />
                <asp:TemplateColumn>
                    <HeaderTemplate><asp:CheckBox ID="ckHeader" runat="server" /></HeaderTemplate>
                    <ItemTemplate><asp:CheckBox ID="ckItem" runat="server" /></ItemTemplate>
                </asp:TemplateColumn>
                <asp:BoundColumn DataField="Numero" HeaderText="Número" />
                <asp:BoundColumn DataField="Data" HeaderText="Data" DataFormatString="{0:dd/MM/yyyy}" />
                <asp:BoundColumn DataField="Assunto" HeaderText="Assunto" />
                <asp:BoundColumn DataField="Tipo" HeaderText="Tipo" />
                <asp:TemplateColumn><ItemTemplate><asp:LinkButton ID="lkbAndamento" runat="server" CommandName="Update" Text="Andamento" CausesValidation="False" /></ItemTemplate></asp:TemplateColumn>
            </Columns>
        </asp:DataGrid>
        <p><asp:ImageButton ID="btnEnviar" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Enviar marcados" /> Enviar marcados
           <asp:ImageButton ID="btnVoltar" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Voltar" CausesValidation="False" /> Voltar</p>
        <asp:Label ID="lblIDUsuario" runat="server" Visible="False" />
        <asp:Label ID="lblIDPrefeitura" runat="server" Visible="False" />
    </form>
</body>
</html>
