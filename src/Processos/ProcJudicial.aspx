<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="../ProcJudicial.aspx.vb" Inherits="TELBEVIA.ProcJudicial" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Controle de Processos - Processos Judiciais</title>
    <script src="../formatar.js"></script>
</head>
<body>
    <form id="form1" runat="server" enctype="multipart/form-data">
        <h2>Processos Judiciais</h2>
        <p><asp:LinkButton ID="lkbProcessoJudicial" runat="server" Text="Ir para processos administrativos" CausesValidation="False" /></p>
        <table>
            <tr><td>Nº do processo:</td>
                <td><asp:TextBox ID="txtNumProcesso" runat="server" MaxLength="50" Width="200px" />
                    <asp:RequiredFieldValidator ID="RequiredFieldValidator1" runat="server" ControlToValidate="txtNumProcesso" ErrorMessage="Informe o número do processo." Text="*" /></td></tr>
            <tr><td>Data de distribuição:</td>
                <td><asp:TextBox ID="txtDataDistrib" runat="server" MaxLength="10" Width="90px" />
                    <asp:RequiredFieldValidator ID="Requiredfieldvalidator2" runat="server" ControlToValidate="txtDataDistrib" ErrorMessage="Informe a data de distribuição." Text="*" /></td></tr>
            <tr><td>Qtde. de volumes:</td><td><asp:TextBox ID="txtQtdadeVolume" runat="server" MaxLength="20" Width="60px" /></td></tr>
            <tr><td>Tipo:</td>
                <td><asp:RadioButton ID="rbtPrincipal" runat="server" Text="Principal" Checked="True" AutoPostBack="True" CausesValidation="False" />
                    <asp:RadioButton ID="rbtApenso" runat="server" Text="Apenso" AutoPostBack="True" CausesValidation="False" />
                    <asp:Label ID="lblNumProcOrigem" runat="server" Text="Nº do processo de origem:" Visible="False" />
                    <asp:TextBox ID="txtNumProcOrigem" runat="server" MaxLength="50" Width="120px" Visible="False" />
                    <asp:Label ID="lblAnoPO" runat="server" Text="Ano:" Visible="False" />
                    <asp:TextBox ID="txtAnoPO" runat="server" MaxLength="4" Width="50px" Visible="False" /></td></tr>
            <tr><td>Nº de ordem:</td>
                <td><asp:TextBox ID="txtNumOrdemControle" runat="server" MaxLength="50" Width="120px" />
                    Ano: <asp:TextBox ID="txtData" runat="server" MaxLength="4" Width="50px" /></td></tr>
            <tr><td><asp:Label ID="lblNossoNumero" runat="server" Text="Nosso Número:" /></td>
                <td><asp:TextBox ID="txtNossoNumero" runat="server" MaxLength="50" Width="120px" />
                    <asp:Label ID="lblAnoNovoNumero" runat="server" Text="Ano:" />
                    <asp:TextBox ID="txtAnoNovoNumero" runat="server" MaxLength="4" Width="50px" />
                    <asp:Label ID="lblIDOrigem" runat="server" Text="ID de origem:" />
                    <asp:TextBox ID="txtIDOrigem" runat="server" MaxLength="9" Width="70px" />
                    <asp:Label ID="lblSetor" runat="server" Text="Setor:" />
                    <asp:DropDownList ID="ddlSetor" runat="server"><asp:ListItem></asp:ListItem><asp:ListItem>TRIBUTÁRIO</asp:ListItem><asp:ListItem>CÍVEL</asp:ListItem><asp:ListItem>TRABALHISTA</asp:ListItem></asp:DropDownList></td></tr>
            <tr><td>Fórum / órgão:</td>
                <td><asp:DropDownList ID="ddlForumComarca" runat="server" />
                    <asp:LinkButton ID="Linkbutton5" runat="server" Text="Novo órgão" CausesValidation="False" />
                    <asp:LinkButton ID="Linkbutton18" runat="server" Text="Atualizar lista" CausesValidation="False" /></td></tr>
            <tr><td>Vara / cartório:</td>
                <td><asp:TextBox ID="txtNumeroCartorio" runat="server" MaxLength="10" Width="40px" />
                    <asp:DropDownList ID="ddlCartorioVara" runat="server" />
                    <asp:LinkButton ID="Linkbutton4" runat="server" Text="Nova vara" CausesValidation="False" />
                    <asp:LinkButton ID="Linkbutton19" runat="server" Text="Atualizar lista" CausesValidation="False" /></td></tr>
            <tr><td>Ação (assunto):</td>
                <td><asp:Panel runat="server" DefaultButton="Linkbutton33"><asp:TextBox ID="txtAssuntoPesquisado" runat="server" MaxLength="200" Width="200px" />
                    <asp:LinkButton ID="Linkbutton33" runat="server" Text="Pesquisar" CausesValidation="False" />
                    <asp:LinkButton ID="LinkButton3" runat="server" Text="Novo assunto" CausesValidation="False" />
                    <asp:LinkButton ID="Linkbutton17" runat="server" Text="Atualizar lista" CausesValidation="False" /><br />
                    <asp:ListBox ID="lstAssunto" runat="server" Rows="4" Width="400px" AutoPostBack="True" CausesValidation="False" /><br />
                    Selecionado: <b><asp:Label ID="lblAssuntoSelecionado" runat="server" /></b>
                    <asp:LinkButton ID="lkbRetirarAssunto" runat="server" Text="Retirar" CausesValidation="False" /></asp:Panel></td></tr>
            <tr><td>Rito:</td>
                <td><asp:DropDownList ID="ddlRito" runat="server"><asp:ListItem>NÃO INFORMADO</asp:ListItem><asp:ListItem>ORDINÁRIO</asp:ListItem><asp:ListItem>SUMÁRIO</asp:ListItem><asp:ListItem>SUMARÍSSIMO</asp:ListItem><asp:ListItem>ESPECIAL</asp:ListItem><asp:ListItem>EXECUÇÃO FISCAL</asp:ListItem></asp:DropDownList></td></tr>
            <tr><td>Requerentes:</td>
                <td><asp:Panel runat="server" DefaultButton="Linkbutton26"><asp:TextBox ID="txtPartePesquisada" runat="server" MaxLength="150" Width="200px" />
                    <asp:LinkButton ID="Linkbutton26" runat="server" Text="Pesquisar" CausesValidation="False" />
                    <asp:LinkButton ID="LinkButton1" runat="server" Text="Nova parte" CausesValidation="False" />
                    <asp:LinkButton ID="Linkbutton15" runat="server" Text="Atualizar lista" CausesValidation="False" /><br />
                    <asp:ListBox ID="lstPesquisados" runat="server" Rows="4" Width="300px" AutoPostBack="True" CausesValidation="False" />
                    <asp:ListBox ID="lstRequerente" runat="server" Rows="4" Width="300px" />
                    <asp:LinkButton ID="lkbRetirarRequerente" runat="server" Text="Retirar" CausesValidation="False" /></asp:Panel></td></tr>
            <tr><td>Advogados do requerente:</td>
                <td><asp:DropDownList ID="ddlAdvogados" runat="server" />
                    <asp:LinkButton ID="Linkbutton8" runat="server" Text="Adicionar" CausesValidation="False" />
                    <asp:LinkButton ID="Linkbutton7" runat="server" Text="Novo advogado" CausesValidation="False" />
                    <asp:LinkButton ID="Linkbutton14" runat="server" Text="Atualizar lista" CausesValidation="False" /><br />
                    <asp:ListBox ID="lstAdvogRequerente" runat="server" Rows="3" Width="300px" />
                    <asp:LinkButton ID="Linkbutton6" runat="server" Text="Retirar" CausesValidation="False" /></td></tr>
            <tr><td>Requeridos:</td>
                <td><asp:Panel runat="server" DefaultButton="Linkbutton27"><asp:TextBox ID="txtPartePesquisada1" runat="server" MaxLength="150" Width="200px" />
                    <asp:LinkButton ID="Linkbutton27" runat="server" Text="Pesquisar" CausesValidation="False" />
                    <asp:LinkButton ID="LinkButton2" runat="server" Text="Nova parte" CausesValidation="False" /><br />
                    <asp:ListBox ID="lstPesquisados1" runat="server" Rows="4" Width="300px" AutoPostBack="True" CausesValidation="False" />
                    <asp:ListBox ID="lstRequerido" runat="server" Rows="4" Width="300px" />
                    <asp:LinkButton ID="lkbRetirarRequerido" runat="server" Text="Retirar" CausesValidation="False" /></asp:Panel></td></tr>
            <tr><td>Advogados do requerido:</td>
                <td><asp:DropDownList ID="ddlAdvogados1" runat="server" />
                    <asp:LinkButton ID="Linkbutton11" runat="server" Text="Adicionar" CausesValidation="False" />
                    <asp:LinkButton ID="Linkbutton9" runat="server" Text="Novo advogado" CausesValidation="False" />
                    <asp:LinkButton ID="Linkbutton16" runat="server" Text="Atualizar lista" CausesValidation="False" /><br />
                    <asp:ListBox ID="lstAdvogRequeridos" runat="server" Rows="3" Width="300px" />
                    <asp:LinkButton ID="Linkbutton10" runat="server" Text="Retirar" CausesValidation="False" /></td></tr>
            <tr><td>A prefeitura é:</td>
                <td><asp:CheckBox ID="chkRequerente" runat="server" Text="Requerente" AutoPostBack="True" CausesValidation="False" />
                    <asp:CheckBox ID="chkRequerido" runat="server" Text="Requerida" AutoPostBack="True" CausesValidation="False" /></td></tr>
            <tr><td>Valor da causa:</td><td><asp:TextBox ID="txtValor" runat="server" MaxLength="20" Width="120px" /></td></tr>
            <tr><td>Classificação:</td>
                <td><asp:DropDownList ID="ddlClassific" runat="server"><asp:ListItem></asp:ListItem><asp:ListItem>CÍVEL</asp:ListItem><asp:ListItem>TRABALHISTA</asp:ListItem><asp:ListItem>TRIBUTÁRIO</asp:ListItem><asp:ListItem>PREVIDENCIÁRIO</asp:ListItem><asp:ListItem>AMBIENTAL</asp:ListItem><asp:ListItem>CRIMINAL</asp:ListItem></asp:DropDownList>
                    <asp:Label ID="lblPrefeituraTalrefen" runat="server" Text="Classificação da prefeitura:" Visible="False" />
                    <asp:DropDownList ID="ddlClassificTalrefen" runat="server" Visible="False" /></td></tr>
            <tr><td>Tem processo administrativo:</td>
                <td><asp:DropDownList ID="ddlProc" runat="server" AutoPostBack="True" CausesValidation="False"><asp:ListItem>NÃO</asp:ListItem><asp:ListItem>SIM</asp:ListItem></asp:DropDownList>
                    <asp:Label ID="lblNumProcAdmin" runat="server" Text="Nº do processo administrativo:" Visible="False" />
                    <asp:TextBox ID="txtNumProcAdmin" runat="server" MaxLength="50" Width="120px" Visible="False" />
                    <asp:Label ID="lblAnoProcAdm" runat="server" Text="Ano:" Visible="False" />
                    <asp:TextBox ID="txtAnoProcAdmin" runat="server" MaxLength="4" Width="50px" Visible="False" /></td></tr>
            <tr><td>Tem anexos:</td>
                <td><asp:DropDownList ID="ddlTemAnexo" runat="server"><asp:ListItem>NÃO</asp:ListItem><asp:ListItem>SIM</asp:ListItem></asp:DropDownList>
                    <input type="file" id="txtImagem" runat="server" />
                    <asp:LinkButton ID="Linkbutton12" runat="server" Text="Anexar arquivo" CausesValidation="False" /><br />
                    <asp:ListBox ID="lstArquivosAnexos" runat="server" Rows="3" Width="300px" /></td></tr>
            <tr><td>Observação:</td><td><asp:TextBox ID="txtObs" runat="server" TextMode="MultiLine" Rows="3" Width="400px" /></td></tr>
            <tr><td></td>
                <td><asp:ImageButton ID="ImageButton1" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Incluir" /> Incluir
                    <asp:ImageButton ID="ImageButton2" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Voltar" CausesValidation="False" /> Voltar</td></tr>
        </table>
        <asp:ValidationSummary ID="ValidationSummary1" runat="server" />
        <p><asp:Label ID="lblMsg" runat="server" ForeColor="Red" /></p>

        <h3>Pesquisar processos</h3>
        <p>Total de processos judiciais: <asp:Label ID="lblTotal" runat="server" /></p>
        <table>
            <tr><td>Número:</td><td><asp:Panel runat="server" DefaultButton="lkbPesquisar"><asp:TextBox ID="txtPesquisa" runat="server" MaxLength="50" /> <asp:LinkButton ID="lkbPesquisar" runat="server" Text="Pesquisar" CausesValidation="False" /></asp:Panel></td></tr>
            <tr><td>Ano de distribuição:</td><td><asp:Panel runat="server" DefaultButton="Linkbutton20"><asp:TextBox ID="txtAnoPesquisa" runat="server" MaxLength="4" /> <asp:LinkButton ID="Linkbutton20" runat="server" Text="Pesquisar" CausesValidation="False" /></asp:Panel></td></tr>
            <tr><td>Requerente:</td><td><asp:Panel runat="server" DefaultButton="Linkbutton21"><asp:TextBox ID="txtRequerentePesquisa" runat="server" MaxLength="150" /> <asp:LinkButton ID="Linkbutton21" runat="server" Text="Pesquisar" CausesValidation="False" /></asp:Panel></td></tr>
            <tr><td>Requerido:</td><td><asp:Panel runat="server" DefaultButton="Linkbutton22"><asp:TextBox ID="txtRequeridoPesquisa" runat="server" MaxLength="150" /> <asp:LinkButton ID="Linkbutton22" runat="server" Text="Pesquisar" CausesValidation="False" /></asp:Panel></td></tr>
            <tr><td>Ação:</td><td><asp:Panel runat="server" DefaultButton="Linkbutton23"><asp:TextBox ID="txtAssuntoPesquisa" runat="server" MaxLength="200" /> <asp:LinkButton ID="Linkbutton23" runat="server" Text="Pesquisar" CausesValidation="False" /></asp:Panel></td></tr>
            <tr><td>Nº de ordem:</td><td><asp:Panel runat="server" DefaultButton="Linkbutton24"><asp:TextBox ID="txtNumeroOrdemPesquisa" runat="server" MaxLength="50" /> <asp:LinkButton ID="Linkbutton24" runat="server" Text="Pesquisar" CausesValidation="False" /></asp:Panel></td></tr>
            <tr><td>Órgão:</td><td><asp:Panel runat="server" DefaultButton="Linkbutton25"><asp:TextBox ID="txtForumPesquisa" runat="server" MaxLength="100" /> <asp:LinkButton ID="Linkbutton25" runat="server" Text="Pesquisar" CausesValidation="False" /></asp:Panel></td></tr>
            <tr><td>Nosso número:</td><td><asp:Panel runat="server" DefaultButton="Linkbutton28"><asp:TextBox ID="txtPesqNossoNumero" runat="server" MaxLength="50" /> <asp:LinkButton ID="Linkbutton28" runat="server" Text="Pesquisar" CausesValidation="False" /></asp:Panel></td></tr>
            <tr><td>Rito:</td><td><asp:Panel runat="server" DefaultButton="Linkbutton29"><asp:TextBox ID="txtRitoPesquisa" runat="server" MaxLength="100" /> <asp:LinkButton ID="Linkbutton29" runat="server" Text="Pesquisar" CausesValidation="False" /></asp:Panel></td></tr>
            <tr><td>Vara:</td><td><asp:Panel runat="server" DefaultButton="Linkbutton31"><asp:TextBox ID="txtConsVara" runat="server" MaxLength="150" /> <asp:LinkButton ID="Linkbutton31" runat="server" Text="Pesquisar" CausesValidation="False" /></asp:Panel></td></tr>
            <tr><td>Classificação:</td>
                <td><asp:DropDownList ID="ddlpesqclassificacao" runat="server"><asp:ListItem>CÍVEL</asp:ListItem><asp:ListItem>TRABALHISTA</asp:ListItem><asp:ListItem>TRIBUTÁRIO</asp:ListItem><asp:ListItem>PREVIDENCIÁRIO</asp:ListItem><asp:ListItem>AMBIENTAL</asp:ListItem><asp:ListItem>CRIMINAL</asp:ListItem></asp:DropDownList>
                    <asp:LinkButton ID="Linkbutton32" runat="server" Text="Pesquisar" CausesValidation="False" /></td></tr>
            <tr><td><asp:Label ID="lblPesquisaTalrefen" runat="server" Text="Classificação da prefeitura:" Visible="False" /></td>
                <td><asp:DropDownList ID="ddlClassificTalrefen1" runat="server" Visible="False" />
                    <asp:LinkButton ID="Linkbutton30" runat="server" Text="Pesquisar" CausesValidation="False" Visible="False" /></td></tr>
        </table>
        <p><asp:Label ID="Label1" runat="server" ForeColor="Red" /></p>
        <asp:DataGrid ID="GridProcessos" runat="server" AutoGenerateColumns="False" AllowPaging="True" PageSize="10" OnPageIndexChanged="AlteraPagina">
            <PagerStyle Mode="NumericPages" />
            <Columns>
                <asp:BoundColumn DataField="IDProcessoJ" HeaderText="Código" />
                <asp:BoundColumn DataField="NossoNumero" HeaderText="Nosso Nº" />
                <asp:BoundColumn DataField="DataDistribuicao" HeaderText="Distribuição" DataFormatString="{0:dd/MM/yyyy}" />
                <asp:BoundColumn DataField="Assunto" HeaderText="Ação" />
                <asp:BoundColumn DataField="NomeForum" HeaderText="Órgão" />
                <asp:BoundColumn DataField="CartorioVara" HeaderText="Vara" />
                <asp:BoundColumn DataField="Classificacao" HeaderText="Classificação" />
                <asp:ButtonColumn CommandName="Edit" Text="Andamentos" CausesValidation="False" />
                <asp:ButtonColumn CommandName="Update" Text="Alterar" CausesValidation="False" />
                <asp:ButtonColumn CommandName="Cancel" Text="Duplicar" CausesValidation="False" />
                <asp:ButtonColumn CommandName="VER" Text="Auditoria" CausesValidation="False" />
                <asp:ButtonColumn CommandName="EXTRATO" Text="Extrato" CausesValidation="False" />
                <asp:ButtonColumn CommandName="Delete" Text="Excluir" CausesValidation="False" Visible="False" />
                <asp:BoundColumn DataField="Numero" HeaderText="Número" />
            </Columns>
        </asp:DataGrid>
        <asp:LinkButton ID="Linkbutton13" runat="server" Visible="False" CausesValidation="False" />
        <asp:Label ID="Label2" runat="server" Visible="False" />
        <asp:DropDownList ID="ddlUsuario" runat="server" Visible="False" />
        <asp:Label ID="lblIDUsuario" runat="server" Visible="False" />
        <asp:Label ID="lblFiltro" runat="server" Visible="False" />
    </form>
</body>
</html>
