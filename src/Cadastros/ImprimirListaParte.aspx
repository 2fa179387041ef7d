<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="../ImprimirListaParte.aspx.vb" Inherits="TELBEVIA.ImprimirListaParte" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Controle de Processos - Lista de Partes</title>
</head>
<body>
    <form id="form1" runat="server">
        <h2>Lista de Partes</h2>
        <p><a href="javascript:window.print()">Imprimir</a></p>
        <asp:Repeater ID="lstpartes" runat="server">
            <HeaderTemplate>
                <table border="1" cellspacing="0" cellpadding="2">
                    <tr><th>Nome</th><th>Pessoa</th><th>CPF/CNPJ</th><th>RG/IE</th><th>Endereço</th><th>Cidade</th><th>UF</th><th>Telefone</th><th>E-mail</th></tr>
            </HeaderTemplate>
            <ItemTemplate>
                    <tr>
                        <td><%# DataBinder.Eval(Container.DataItem, "Nome") %></td>
                        <td><%# DataBinder.Eval(Container.DataItem, "TipoPessoa") %></td>
                        <td><%# DataBinder.Eval(Container.DataItem, "CPF") %></td>
                        <td><%# DataBinder.Eval(Container.DataItem, "RG") %></td>
                        <td><%# DataBinder.Eval(Container.DataItem, "Endereco") %>, <%# DataBinder.Eval(Container.DataItem, "Numero") %></td>
                        <td><%# DataBinder.Eval(Container.DataItem, "Cidade") %></td>
                        <td><%# DataBinder.Eval(Container.DataItem, "Estado") %></td>
                        <td><%# DataBinder.Eval(Container.DataItem, "Fone") %></td>
                        <td><%# DataBinder.Eval(Container.DataItem, "Email") %></td>
                    </tr>
            </ItemTemplate>
            <FooterTemplate>
                </table>
            </FooterTemplate>
        </asp:Repeater>
        <asp:Label ID="lblIDUsuario" runat="server" Visible="False" />
    </form>
</body>
</html>
