<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="../Precatorio.aspx.vb" Inherits="TELBEVIA.Precatorio" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Controle de Processos - Precatórios</title>
    <script src="../formatar.js"></script>
</head>
<body>
    <form id="form1" runat="server">
        <h2>Cadastro de Precatórios</h2>
        <table>
            <tr><td>Nº de ordem:</td><td><asp:TextBox ID="txtNumOrdem" runat="server" MaxLength="20" />
                <asp:RequiredFieldValidator ID="RequiredFieldValidator1" runat="server" ControlToValidate="txtNumOrdem" ErrorMessage="Informe o Nº de ordem." Text="*" />
                Natureza: <asp:DropDownList ID="ddlNatureza" runat="server"><asp:ListItem Value="" Text="" /><asp:ListItem>ALIMENTAR</asp:ListItem><asp:ListItem>COMUM</asp:ListItem></asp:DropDownList></td></tr>
            <tr><td>Nº de ordem no tribunal / ano:</td><td><asp:TextBox ID="txtNumOrdemTrib" runat="server" MaxLength="20" />
                <asp:RequiredFieldValidator ID="Requiredfieldvalidator2" runat="server" ControlToValidate="txtNumOrdemTrib" ErrorMessage="Informe o Nº de ordem no tribunal." Text="*" />
                / <asp:TextBox ID="txtAnoOrdemTrib" runat="server" MaxLength="4" Width="50px" />
                <asp:RequiredFieldValidator ID="Requiredfieldvalidator3" runat="server" ControlToValidate="txtAnoOrdemTrib" ErrorMessage="Informe o ano da ordem no tribunal." Text="*" /></td></tr>
            <tr><td>Nº da execução / ano:</td><td><asp:TextBox ID="txtNumExecucao" runat="server" MaxLength="30" />
                <asp:RequiredFieldValidator ID="Requiredfieldvalidator4" runat="server" ControlToValidate="txtNumExecucao" ErrorMessage="Informe o Nº da execução." Text="*" />
                / <asp:TextBox ID="txtAnoExec" runat="server" MaxLength="4" Width="50px" />
                <asp:RequiredFieldValidator ID="Requiredfieldvalidator5" runat="server" ControlToValidate="txtAnoExec" ErrorMessage="Informe o ano da execução." Text="*" /></td></tr>
            <tr><td>Nº do processo judicial / ano:</td><td><asp:TextBox ID="txtNumProcJudicial" runat="server" MaxLength="30" />
                <asp:RequiredFieldValidator ID="Requiredfieldvalidator6" runat="server" ControlToValidate="txtNumProcJudicial" ErrorMessage="Informe o Nº do processo judicial." Text="*" />
                / <asp:TextBox ID="txtAnoProcJudic" runat="server" MaxLength="4" Width="50px" />
                <asp:RequiredFieldValidator ID="Requiredfieldvalidator13" runat="server" ControlToValidate="txtAnoProcJudic" ErrorMessage="Informe o ano do processo judicial." Text="*" /></td></tr>
            <tr><td>Nº de ordem do processo judicial / ano:</td><td><asp:TextBox ID="txtNumOrdemProcJudicial" runat="server" MaxLength="20" />
                <asp:RequiredFieldValidator ID="Requiredfieldvalidator7" runat="server" ControlToValidate="txtNumOrdemProcJudicial" ErrorMessage="Informe o Nº de ordem do processo judicial." Text="*" />
                / <asp:TextBox ID="txtAnoOrdemProcJudic" runat="server" MaxLength="4" Width="50px" />
                <asp:RequiredFieldValidator ID="Requiredfieldvalidator14" runat="server" ControlToValidate="txtAnoOrdemProcJudic" ErrorMessage="Informe o ano da ordem do processo judicial." Text="*" /></td></tr>
            <tr><td>Nº do processo administrativo / ano:</td><td><asp:TextBox ID="txtNumProcAdmin" runat="server" MaxLength="30" />
                <asp:RequiredFieldValidator ID="Requiredfieldvalidator8" runat="server" ControlToValidate="txtNumProcAdmin" ErrorMessage="Informe o Nº do processo administrativo." Text="*" />
                / <asp:TextBox ID="txtAnoProcAdmin" runat="server" MaxLength="4" Width="50px" />
                <asp:RequiredFieldValidator ID="Requiredfieldvalidator15" runat="server" ControlToValidate="txtAnoProcAdmin" ErrorMessage="Informe o ano do processo administrativo." Text="*" /></td></tr>
            <tr><td>Assunto:</td><td><asp:TextBox ID="txtAssunto" runat="server" MaxLength="200" Width="400px" />
                <asp:RequiredFieldValidator ID="Requiredfieldvalidator17" runat="server" ControlToValidate="txtAssunto" ErrorMessage="Informe o assunto." Text="*" /></td></tr>
            <tr><td>Valor da condenação:</td><td><asp:DropDownList ID="ddlM1" runat="server" /> <asp:TextBox ID="txtValorCondenacao" runat="server" MaxLength="20" />
                <asp:RequiredFieldValidator ID="Requiredfieldvalidator9" runat="server" ControlToValidate="txtValorCondenacao" ErrorMessage="Informe o valor da condenação." Text="*" /></td></tr>
            <tr><td>Valor requisitado:</td><td><asp:DropDownList ID="ddlM2" runat="server" /> <asp:TextBox ID="txtValorRequisitado" runat="server" MaxLength="20" />
                <asp:RequiredFieldValidator ID="Requiredfieldvalidator10" runat="server" ControlToValidate="txtValorRequisitado" ErrorMessage="Informe o valor requisitado." Text="*" /></td></tr>
            <tr><td>Valor devido atualizado:</td><td><asp:DropDownList ID="ddlM3" runat="server" /> <asp:TextBox ID="txtValorAtualizado" runat="server" MaxLength="20" />
                <asp:RequiredFieldValidator ID="Requiredfieldvalidator11" runat="server" ControlToValidate="txtValorAtualizado" ErrorMessage="Informe o valor devido atualizado." Text="*" />
                em <asp:TextBox ID="txtData" runat="server" MaxLength="10" Width="80px" />
                <asp:RequiredFieldValidator ID="Requiredfieldvalidator16" runat="server" ControlToValidate="txtData" ErrorMessage="Informe a data do valor atualizado." Text="*" /></td></tr>
            <tr><td>Quitado:</td><td><asp:DropDownList ID="ddlQuitado" runat="server"><asp:ListItem>NÃO</asp:ListItem><asp:ListItem>SIM</asp:ListItem></asp:DropDownList></td></tr>
            <tr><td>Observação:</td><td><asp:TextBox ID="txtObs" runat="server" TextMode="MultiLine" Rows="3" Width="400px" />
                <asp:RequiredFieldValidator ID="Requiredfieldvalidator12" runat="server" ControlToValidate="txtObs" ErrorMessage="Informe a observação." Text="*" /></td></tr>
            <tr><td>Pesquisar credor:</td><td><asp:Panel runat="server" DefaultButton="Linkbutton10"><asp:TextBox ID="txtPartePesquisada" runat="server" MaxLength="150" />
                <asp:LinkButton ID="Linkbutton10" runat="server" Text="Pesquisar" CausesValidation="False" />
                <asp:LinkButton ID="LinkButton1" runat="server" Text="Nova parte" CausesValidation="False" />
                <asp:Label ID="Label1" runat="server" ForeColor="Red" /><br />
                <asp:ListBox ID="lstPesquisados" runat="server" Rows="4" Width="400px" AutoPostBack="True" /></asp:Panel></td></tr>
            <tr><td>Credores / interessados:</td><td><asp:ListBox ID="lstinteressado" runat="server" Rows="4" Width="400px" />
                <asp:LinkButton ID="lkbRetirarRequerente" runat="server" Text="Retirar" CausesValidation="False" /></td></tr>
        </table>
        <h3>Parcelas</h3>
        <table>
            <tr><td>Parcela</td><td>Ano pgto.</td><td>Valor pago</td><td>Data pgto.</td><td>Valor depósito</td><td>Nº documento</td><td></td></tr>
            <tr><td><asp:TextBox ID="txtNumParc" runat="server" MaxLength="4" Width="50px" /></td>
                <td><asp:TextBox ID="txtAnoPag" runat="server" MaxLength="4" Width="50px" /></td>
                <td><asp:TextBox ID="txtValorPago" runat="server" MaxLength="20" Width="100px" /></td>
                <td><asp:TextBox ID="txtDataPgto" runat="server" MaxLength="10" Width="80px" /></td>
                <td><asp:TextBox ID="txtValorDep" runat="server" MaxLength="20" Width="100px" /></td>
                <td><asp:TextBox ID="txtNumDocto" runat="server" MaxLength="50" Width="100px" /></td>
                <td><asp:LinkButton ID="lkbIncluir" runat="server" Text="Incluir parcela" CausesValidation="False" /></td></tr>
        </table>
        <asp:DataGrid ID="DgItensServicos" runat="server" AutoGenerateColumns="False">
            <Columns>
                <asp:BoundColumn DataField="Item" HeaderText="Parcela" />
                <asp:BoundColumn DataField="AnoPgto" HeaderText="Ano pgto." />
                <asp:BoundColumn DataField="ValorPago" HeaderText="Valor pago" />
                <asp:BoundColumn DataField="DataPgto" HeaderText="Data pgto." DataFormatString="{0:dd/MM/yyyy}" />
                <asp:BoundColumn DataField="ValorDep" HeaderText="Valor depósito" />
                <asp:BoundColumn DataField="NumDocto" HeaderText="Nº documento" />
            </Columns>
        </asp:DataGrid>
        <p><asp:ImageButton ID="ImageButton1" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Incluir precatório" /> Incluir
            <asp:ImageButton ID="ImageButton2" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Voltar" CausesValidation="False" /> Voltar</p>
        <asp:ValidationSummary ID="ValidationSummary1" runat="server" />
        <asp:Label ID="lblMsg" runat="server" ForeColor="Red" />
        <p>Total de precatórios: <asp:Label ID="lblTotal" runat="server" /></p>
        <asp:Panel runat="server" DefaultButton="lkbPesquisar">Pesquisar Nº de ordem: <asp:TextBox ID="txtPesquisa" runat="server" MaxLength="20" />
            <asp:LinkButton ID="lkbPesquisar" runat="server" Text="Pesquisar" CausesValidation="False" /></asp:Panel>
        <asp:DataGrid ID="GridProcessos" runat="server" AutoGenerateColumns="False" AllowPaging="True" PageSize="10" OnPageIndexChanged="AlteraPagina">
            <PagerStyle Mode="NumericPages" />
            <Columns>
                <asp:BoundColumn DataField="IDPrecatorio" HeaderText="Código" />
                <asp:BoundColumn DataField="NumOrdem" HeaderText="Nº de ordem" />
                <asp:BoundColumn DataField="Natureza" HeaderText="Natureza" />
                <asp:BoundColumn DataField="NumProcJudicial" HeaderText="Processo judicial" />
                <asp:BoundColumn DataField="Assunto" HeaderText="Assunto" />
                <asp:BoundColumn DataField="Quitado" HeaderText="Quitado" />
                <asp:ButtonColumn CommandName="Update" Text="Alterar" CausesValidation="False" />
                <asp:ButtonColumn CommandName="Edit" Text="Extrato" CausesValidation="False" />
            </Columns>
        </asp:DataGrid>
        <asp:Label ID="lblIDUsuario" runat="server" Visible="False" />
        <asp:Label ID="lblNumItens" runat="server" Text="1" Visible="False" />
        <asp:Label ID="lblTentativa" runat="server" Text="ParcelasPrecatorio" Visible="False" />
    </form>
</body>
</html>
