<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="../ControleDeDocumentos.aspx.vb" Inherits="TELBEVIA.ControleDeDocumentos" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Controle de Processos - Controle de Documentos</title>
</head>
<body>
    <form id="form1" runat="server">
        <h2>Controle de Documentos</h2>
        <table>
            <tr>
                <td>Tipo:</td>
                <td><asp:DropDownList ID="ddlTipoDocumento" runat="server" />
                    <asp:RequiredFieldValidator ID="RequiredFieldValidator1" runat="server" ControlToValidate="ddlTipoDocumento" ErrorMessage="Selecione o tipo do documento." Text="*" /></td>
            </tr>
            <tr>
                <td>Data:</td>
                <td><asp:TextBox ID="txtData" runat="server" MaxLength="19" Width="150px" />
                    <asp:RequiredFieldValidator ID="RequiredFieldValidator2" runat="server" ControlToValidate="txtData" ErrorMessage="Informe a data." Text="*" /></td>
            </tr>
            <tr>
                <td>Assunto:</td>
                <td><asp:TextBox ID="txtAssunto" runat="server" MaxLength="500" Width="400px" />
                    <asp:RequiredFieldValidator ID="RequiredFieldValidator3" runat="server" ControlToValidate="txtAssunto" ErrorMessage="Informe o assunto." Text="*" /></td>
            </tr>
            <tr>
                <td>Destinatário:</td>
                <td><asp:TextBox ID="txtDestinatario" runat="server" MaxLength="200" Width="400px" />
                    <asp:RequiredFieldValidator ID="RequiredFieldValidator5" runat="server" ControlToValidate="txtDestinatario" ErrorMessage="Informe o destinatário." Text="*" /></td>
            </tr>
            <tr>
                <td>Órgão:</td>
                <td><asp:DropDownList ID="ddlOrgao" runat="server" />
                    <asp:RequiredFieldValidator ID="RequiredFieldValidator6" runat="server" ControlToValidate="ddlOrgao" ErrorMessage="Selecione o órgão." Text="*" />
                    <asp:LinkButton ID="Linkbutton5" runat="server" Text="Novo órgão" CausesValidation="False" />
                    <asp:LinkButton ID="Linkbutton18" runat="server" Text="Atualizar órgãos" CausesValidation="False" /></td>
            </tr>
            <tr>
                <td>Referência:</td>
                <td><asp:TextBox ID="txtReferencia" runat="server" MaxLength="200" Width="400px" />
                    <asp:RequiredFieldValidator ID="Requiredfieldvalidator7" runat="server" ControlToValidate="txtReferencia" ErrorMessage="Informe a referência." Text="*" /></td>
            </tr>
            <tr>
                <td>Recebido:</td>
                <td><asp:TextBox ID="txtRecebido" runat="server" MaxLength="200" Width="400px" />
                    <asp:RequiredFieldValidator ID="Requiredfieldvalidator8" runat="server" ControlToValidate="txtRecebido" ErrorMessage="Informe o recebido." Text="*" /></td>
            </tr>
            <tr>
                <td>Andamento:</td>
                <td><asp:TextBox ID="txtAndamento" runat="server" TextMode="MultiLine" Rows="3" Width="400px" /></td>
            </tr>
            <tr>
                <td></td>
                <td><asp:ImageButton ID="btnSalvar" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Salvar documento" /> Salvar
                    <asp:ImageButton ID="btnVoltar" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Voltar" CausesValidation="False" /> Voltar</td>
            </tr>
        </table>
        <asp:ValidationSummary ID="ValidationSummary1" runat="server" />
        <asp:Label ID="lblSucesso" runat="server" ForeColor="Blue" />
        <asp:Label ID="Label1" runat="server" ForeColor="Red" />
        <p>
            <asp:Button ID="btnOficios" runat="server" Text="Ofícios" CausesValidation="False" />
            <asp:Button ID="btnMemorandos" runat="server" Text="Memorandos" CausesValidation="False" />
            <asp:Button ID="btnCirculares" runat="server" Text="Circulares" CausesValidation="False" />
            <asp:Button ID="btnRequisicoes" runat="server" Text="Requisições" CausesValidation="False" />
            <asp:Button ID="btnOrdensDeServicos" runat="server" Text="Ordens de Serviço" CausesValidation="False" />
        </p>
        <asp:DataGrid ID="dgDocumentos" runat="server" AutoGenerateColumns="False" AllowPaging="True" PageSize="10" OnPageIndexChanged="AlteraPagina">
            <PagerStyle Mode="NumericPages" />
            <Columns>
                <asp:BoundColumn DataField="IDDocumento" HeaderText="Código" />
                <asp:BoundColumn DataField="IDTipo" HeaderText="Tipo" />
                <asp:BoundColumn DataField="Numero" HeaderText="Nº" />
                <asp:BoundColumn DataField="Data" HeaderText="Data" DataFormatString="{0:dd/MM/yyyy}" />
                <asp:BoundColumn DataField="Assunto" HeaderText="Assunto" />
                <asp:BoundColumn DataField="Destinatario" HeaderText="Destinatário" />
                <asp:BoundColumn DataField="Orgao" HeaderText="Órgão" />
                <asp:BoundColumn DataField="Referencia" HeaderText="Referência" />
                <asp:BoundColumn DataField="Recebido" HeaderText="Recebido" />
                <asp:BoundColumn DataField="Andamento" HeaderText="Andamento" />
                <asp:ButtonColumn CommandName="Update" Text="Alterar" CausesValidation="False" />
            </Columns>
        </asp:DataGrid>
        <asp:Label ID="lblMsg" runat="server" />
        <asp:DataGrid ID="gdOrdensdeservicos" runat="server" Visible="False" />
        <asp:Label ID="lblIDUsuario" runat="server" Visible="False" />
        <asp:Label ID="lblIDTipo" runat="server" Visible="False" />
    </form>
</body>
</html>
