<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="../AndamentoPrecatorio.aspx.vb" Inherits="TELBEVIA.AndamentoPrecatorio" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Controle de Processos - Extrato do Precatório</title>
</head>
<body>
    <form id="form1" runat="server">
        <asp:Image ID="imgPrefeitura" runat="server" AlternateText="Prefeitura" />
        <h3>Extrato do Precatório</h3>
        <table>
            <tr><td>Nº de ordem:</td><td><asp:Label ID="lblNumOrdem" runat="server" /></td><td>Natureza:</td><td><asp:Label ID="lblNatureza" runat="server" /></td></tr>
            <tr><td>Ordem no tribunal:</td><td><asp:Label ID="lblOrdemTribunal" runat="server" /></td><td>Execução:</td><td><asp:Label ID="lblExecucao" runat="server" /></td></tr>
            <tr><td>Processo judicial:</td><td><asp:Label ID="lblProcJudicial" runat="server" /></td><td>Ordem do processo judicial:</td><td><asp:Label ID="lblOrdemProcJudicial" runat="server" /></td></tr>
            <tr><td>Processo administrativo:</td><td><asp:Label ID="lblProcAdmin" runat="server" /></td><td>Quitado:</td><td><asp:Label ID="lblQuitado" runat="server" /></td></tr>
            <tr><td>Assunto:</td><td colspan="3"><asp:Label ID="lblAssunto" runat="server" /></td></tr>
            <tr><td>Valor da condenação:</td><td><asp:Label ID="lblValorCondenacao" runat="server" /></td><td>Valor requisitado:</td><td><asp:Label ID="lblValorRequisitado" runat="server" /></td></tr>
            <tr><td>Valor devido atualizado:</td><td><asp:Label ID="lblValorAtualizado" runat="server" /></td><td>Atualizado em:</td><td><asp:Label ID="lblDataValor" runat="server" /></td></tr>
            <tr><td>Observação:</td><td colspan="3"><asp:Label ID="lblObs" runat="server" /></td></tr>
            <tr><td>Cadastrado em:</td><td><asp:Label ID="lblDtCad" runat="server" /></td><td>Por:</td><td><asp:Label ID="lblUsuarioCad" runat="server" /></td></tr>
        </table>
        <h4>Credores / interessados</h4>
        <asp:DataGrid ID="gridInteressado" runat="server" AutoGenerateColumns="False">
            <Columns>
                <asp:BoundColumn DataField="Nome" HeaderText="Nome" />
                <asp:BoundColumn DataField="CPF" HeaderText="CPF/CNPJ" />
            </Columns>
        </asp:DataGrid>
        <h4>Parcelas</h4>
        <asp:DataGrid ID="gridParcelas" runat="server" AutoGenerateColumns="False">
            <Columns>
                <asp:BoundColumn DataField="Item" HeaderText="Parcela" />
                <asp:BoundColumn DataField="AnoPgto" HeaderText="Ano pgto." />
                <asp:BoundColumn DataField="ValorPago" HeaderText="Valor pago" DataFormatString="{0:N2}" />
                <asp:BoundColumn DataField="DataPgto" HeaderText="Data pgto." DataFormatString="{0:dd/MM/yyyy}" />
                <asp:BoundColumn DataField="ValorDep" HeaderText="Valor depósito" DataFormatString="{0:N2}" />
                <asp:BoundColumn DataField="NumDocto" HeaderText="Nº documento" />
            </Columns>
        </asp:DataGrid>
        <p>Quantidade de parcelas: <asp:Label ID="lblQtdade" runat="server" /></p>
        <p>Impresso em <asp:Label ID="lblDtImpressao" runat="server" /> por <asp:Label ID="lblUsuario" runat="server" /></p>
        <p><asp:LinkButton ID="lkbImprimir" runat="server" Text="Imprimir" /> <a href="javascript:window.close()">Fechar</a></p>
        <asp:Label ID="lblIDUsuario" runat="server" Visible="False" />
        <asp:Label ID="lblIDProcesso" runat="server" Visible="False" />
    </form>
</body>
</html>
