<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="../AndamentoAdmin.aspx.vb" Inherits="TELBEVIA.AndamentoAdmin" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Controle de Processos - Extrato do Processo Administrativo</title>
</head>
<body>
    <form id="form1" runat="server">
        <asp:Panel ID="Panel1" runat="server">
        <asp:Image ID="imgPrefeitura" runat="server" AlternateText="Prefeitura" />
        <h3>Extrato do Processo Administrativo</h3>
        <table>
            <tr><td>Número:</td><td><asp:Label ID="lblNumero" runat="server" /></td><td>Data:</td><td><asp:Label ID="lblData" runat="server" /></td></tr>
            <tr><td>Tipo:</td><td><asp:Label ID="lblTipoProcesso" runat="server" /></td><td>Volumes:</td><td><asp:Label ID="lblVol" runat="server" /></td></tr>
            <tr><td>Assunto:</td><td colspan="3"><asp:Label ID="lblAssunto" runat="server" /></td></tr>
            <tr><td>Classificação:</td><td><asp:Label ID="lblClassificacao" runat="server" /></td><td>Nº de ordem:</td><td><asp:Label ID="lblNumOrdem" runat="server" /></td></tr>
            <tr><td>Processo judicial:</td><td><asp:LinkButton ID="Label1" runat="server" /> / <asp:Label ID="lblAnoJudic" runat="server" /></td>
                <td><asp:Label ID="lblTextoOrigem" runat="server" Text="Origem:" /></td><td><asp:Label ID="lblOrigem" runat="server" Text="IMPORTADO" /></td></tr>
            <tr><td>Local físico:</td><td><asp:Label ID="lblCartorio" runat="server" /></td><td>Arquivo interno:</td><td><asp:Label ID="lblArqInterno" runat="server" /></td></tr>
            <tr><td>Assessor responsável:</td><td colspan="3"><asp:Label ID="lblAssessorResp" runat="server" /></td></tr>
            <tr><td>Observação:</td><td colspan="3"><asp:Label ID="lblObs" runat="server" /></td></tr>
            <tr><td>Cadastrado em:</td><td><asp:Label ID="lblDtCad" runat="server" /></td><td>Por:</td><td><asp:Label ID="lblUsuarioCad" runat="server" /></td></tr>
        </table>
        <h4>Processo principal</h4>
        <table>
            <tr><td>Número:</td><td><asp:Label ID="lblNumeroP" runat="server" /></td><td>Ano:</td><td><asp:Label ID="lblDataP" runat="server" /></td></tr>
            <tr><td>Volumes:</td><td><asp:Label ID="lblVolP" runat="server" /></td><td>Assunto:</td><td><asp:Label ID="lblAssuntoP" runat="server" /></td></tr>
        </table>
        <h4>Interessados</h4>
        <asp:DataGrid ID="gridInteressado" runat="server" AutoGenerateColumns="False">
            <Columns>
                <asp:BoundColumn DataField="IDParte" HeaderText="Código" />
                <asp:BoundColumn DataField="Nome" HeaderText="Nome" />
                <asp:BoundColumn DataField="CPF" HeaderText="CPF/CNPJ" />
                <asp:ButtonColumn CommandName="Edit" Text="Dados" />
            </Columns>
        </asp:DataGrid>
        <h4>Andamento (despachos)</h4>
        <asp:DataGrid ID="gridProvidencia" runat="server" AutoGenerateColumns="False">
            <Columns>
                <asp:BoundColumn DataField="DataHoraEnvio" HeaderText="Enviado em" DataFormatString="{0:dd/MM/yyyy HH:mm}" />
                <asp:BoundColumn DataField="Origem" HeaderText="De" />
                <asp:BoundColumn DataField="Destino" HeaderText="Para" />
                <asp:BoundColumn DataField="Providencia" HeaderText="Providência" />
                <asp:BoundColumn DataField="Prazo" HeaderText="Prazo (dias)" />
                <asp:BoundColumn DataField="PrazoData" HeaderText="Data do prazo" DataFormatString="{0:dd/MM/yyyy}" />
                <asp:BoundColumn DataField="Recebido" HeaderText="Recebido" />
                <asp:BoundColumn DataField="DataHoraRecebimento" HeaderText="Recebido em" DataFormatString="{0:dd/MM/yyyy HH:mm}" />
            </Columns>
        </asp:DataGrid>
        <p>Quantidade de despachos: <asp:Label ID="lblQtdade" runat="server" /></p>
        <h4>Processos apensos</h4>
        <asp:DataGrid ID="gridApensos" runat="server" AutoGenerateColumns="False">
            <Columns>
                <asp:BoundColumn DataField="IDProcessoA" HeaderText="Código" />
                <asp:BoundColumn DataField="Numero" HeaderText="Número" />
                <asp:BoundColumn DataField="Data" HeaderText="Data" DataFormatString="{0:dd/MM/yyyy}" />
                <asp:BoundColumn DataField="Assunto" HeaderText="Assunto" />
                <asp:ButtonColumn CommandName="Edit" Text="Extrato" />
            </Columns>
        </asp:DataGrid>
        <h4>Arquivos anexos</h4>
        <asp:DataGrid ID="gridArquivos" runat="server" AutoGenerateColumns="False">
            <Columns>
                <asp:BoundColumn DataField="Nome" HeaderText="Arquivo" />
                <asp:ButtonColumn CommandName="Edit" Text="Abrir" />
            </Columns>
        </asp:DataGrid>
        <p>Impresso em <asp:Label ID="lblDtImpressao" runat="server" /> por <asp:Label ID="lblUsuario" runat="server" /></p>
        </asp:Panel>
        <p><asp:LinkButton ID="lkbImprimir" runat="server" Text="Imprimir" /> <a href="javascript:window.close()">Fechar</a></p>
        <asp:Label ID="lblIDUsuario" runat="server" Visible="False" />
        <asp:Label ID="lblIDProcesso" runat="server" Visible="False" />
    </form>
</body>
</html>
