<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="../AndamentoJudicial.aspx.vb" Inherits="TELBEVIA.AndamentoJudicial" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Controle de Processos - Extrato do Processo Judicial</title>
</head>
<body>
    <form id="form1" runat="server">
        <asp:Panel ID="Panel1" runat="server">
        <asp:Image ID="imgPrefeitura" runat="server" AlternateText="Prefeitura" />
        <h3>Extrato do Processo Judicial</h3>
        <table>
            <tr><td>Número:</td><td><asp:Label ID="lblNumero" runat="server" /></td><td>Distribuição:</td><td><asp:Label ID="lblData" runat="server" /></td></tr>
            <tr><td>Nosso número:</td><td><asp:Label ID="lblNossoNumero" runat="server" /></td><td>Nº de ordem:</td><td><asp:Label ID="lblNumOrdem" runat="server" /> / <asp:Label ID="lblAn" runat="server" /></td></tr>
            <tr><td>Novo nº:</td><td><asp:Label ID="lblNovoNumProcesso" runat="server" /> / <asp:Label ID="lblAnoN" runat="server" /></td><td>ID de origem:</td><td><asp:Label ID="lblIDOrigem" runat="server" /></td></tr>
            <tr><td>Tipo:</td><td><asp:Label ID="lblTipoProcesso" runat="server" /></td><td>Processo de origem:</td><td><asp:Label ID="lblNumProcOrigem" runat="server" /></td></tr>
            <tr><td>Volumes:</td><td><asp:Label ID="lblVol" runat="server" /></td><td>Setor:</td><td><asp:Label ID="lblSetor" runat="server" /></td></tr>
            <tr><td>Órgão / fórum:</td><td><asp:Label ID="lblForum" runat="server" /></td><td>Vara / cartório:</td><td><asp:Label ID="lblCartorioVara" runat="server" /></td></tr>
            <tr><td>Ação (assunto):</td><td colspan="3"><asp:Label ID="lblAssunto" runat="server" /></td></tr>
            <tr><td>Classificação:</td><td><asp:Label ID="lblClassificacao" runat="server" /></td><td>Valor da causa:</td><td><asp:Label ID="lblValorCausa" runat="server" /></td></tr>
            <tr><td><asp:Label ID="lblClassificacaoDiego" runat="server" Text="Classificação:" Visible="False" /></td><td><asp:Label ID="lblTipoClassificDiego" runat="server" Visible="False" /></td>
                <td><asp:Label ID="lblArquiv" runat="server" Text="Arquivado:" Visible="False" /></td><td><asp:Label ID="lblArq" runat="server" Visible="False" /></td></tr>
            <tr><td>Processo administrativo:</td><td><asp:LinkButton ID="Label1" runat="server" /> / <asp:Label ID="lblAno" runat="server" /></td>
                <td><asp:Label ID="lblTextoOrigem" runat="server" Text="Origem:" /></td><td><asp:Label ID="lblOrigem" runat="server" Text="IMPORTADO" /></td></tr>
            <tr><td>Assessor:</td><td><asp:Label ID="lblAssessor" runat="server" /></td><td>Cadastrado por:</td><td><asp:Label ID="lblUsuarioCad" runat="server" /></td></tr>
            <tr><td>Observação:</td><td colspan="3"><asp:Label ID="lblObs" runat="server" /></td></tr>
        </table>
        <h4>Requerentes</h4>
        <asp:DataGrid ID="gridRequerentes" runat="server" AutoGenerateColumns="False">
            <Columns>
                <asp:BoundColumn DataField="IDParte" HeaderText="Código" />
                <asp:BoundColumn DataField="Nome" HeaderText="Nome" />
                <asp:BoundColumn DataField="CPF" HeaderText="CPF/CNPJ" />
                <asp:ButtonColumn CommandName="Edit" Text="Dados" />
            </Columns>
        </asp:DataGrid>
        <h4>Advogados dos requerentes</h4>
        <asp:DataGrid ID="gridAdvogadosRequerentes" runat="server" AutoGenerateColumns="False">
            <Columns>
                <asp:BoundColumn DataField="IDAdvogado" HeaderText="Código" />
                <asp:BoundColumn DataField="Nome" HeaderText="Nome" />
                <asp:BoundColumn DataField="OAB" HeaderText="OAB" />
                <asp:ButtonColumn CommandName="Edit" Text="Dados" />
            </Columns>
        </asp:DataGrid>
        <h4>Requeridos</h4>
        <asp:DataGrid ID="gridRequeridos" runat="server" AutoGenerateColumns="False">
            <Columns>
                <asp:BoundColumn DataField="IDParte" HeaderText="Código" />
                <asp:BoundColumn DataField="Nome" HeaderText="Nome" />
                <asp:BoundColumn DataField="CPF" HeaderText="CPF/CNPJ" />
                <asp:ButtonColumn CommandName="Edit" Text="Dados" />
            </Columns>
        </asp:DataGrid>
        <h4>Advogados dos requeridos</h4>
        <asp:DataGrid ID="gridAdvogadosRequeridos" runat="server" AutoGenerateColumns="False">
            <Columns>
                <asp:BoundColumn DataField="IDAdvogado" HeaderText="Código" />
                <asp:BoundColumn DataField="Nome" HeaderText="Nome" />
                <asp:BoundColumn DataField="OAB" HeaderText="OAB" />
                <asp:ButtonColumn CommandName="Edit" Text="Dados" />
            </Columns>
        </asp:DataGrid>
        <h4>Andamentos</h4>
        <asp:DataGrid ID="gridExtrato" runat="server" AutoGenerateColumns="False">
            <Columns>
                <asp:BoundColumn DataField="DataHoraEnvio" HeaderText="Data" DataFormatString="{0:dd/MM/yyyy}" />
                <asp:BoundColumn DataField="Andamento" HeaderText="Andamento" />
                <asp:BoundColumn DataField="PrazoDias" HeaderText="Prazo (dias)" />
                <asp:BoundColumn DataField="PrazoData" HeaderText="Data do prazo" DataFormatString="{0:dd/MM/yyyy}" />
            </Columns>
        </asp:DataGrid>
        <p>Quantidade de andamentos: <asp:Label ID="lblQtdade" runat="server" /></p>
        <h4>Publicações</h4>
        <asp:DataGrid ID="gridPublicacao" runat="server" AutoGenerateColumns="False">
            <Columns>
                <asp:BoundColumn DataField="IDPublicacao" HeaderText="Código" />
                <asp:BoundColumn DataField="Data" HeaderText="Data" DataFormatString="{0:dd/MM/yyyy}" />
                <asp:BoundColumn DataField="Numero" HeaderText="Processo" />
                <asp:BoundColumn DataField="Lida" HeaderText="Lida" />
                <asp:ButtonColumn CommandName="Edit" Text="Ler" />
            </Columns>
        </asp:DataGrid>
        <p>Impresso em <asp:Label ID="lblDtImpressao" runat="server" /> por <asp:Label ID="lblUsuario" runat="server" /></p>
        </asp:Panel>
        <p><asp:LinkButton ID="lbkImprimir" runat="server" Text="Imprimir" /> <a href="javascript:window.close()">Fechar</a></p>
        <asp:Label ID="lblIDUsuario" runat="server" Visible="False" />
        <asp:Label ID="lblIDProcesso" runat="server" Visible="False" />
    </form>
</body>
</html>
