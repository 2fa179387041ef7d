<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="../AlterarProcJudicial.aspx.vb" Inherits="TELBEVIA.AlterarProcJudicial" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Controle de Processos - Alterar Processo Judicial</title>
    <script src="../formatar.js"></script>
</head>
<body>
    <form id="form1" runat="server" enctype="multipart/form-data">
        <h2>Alterar Processo Judicial</h2>
        <p><asp:LinkButton ID="Linkbutton27" runat="server" Text="Auditoria do processo" CausesValidation="False" /></p>
        <table>
            <tr><td>Nº do processo:</td>
                <td><asp:TextBox ID="txtNumProcesso" runat="server" MaxLength="50" Width="200px" />
                    <asp:RequiredFieldValidator ID="RequiredFieldValidator1" runat="server" ControlToValidate="txtNumProcesso" ErrorMessage="Informe o número do processo." Text="*" /></td></tr>
            <tr><td>Data de distribuição:</td>
                <td><asp:TextBox ID="txtDataDistrib" runat="server" MaxLength="10" Width="90px" />
                    <asp:RequiredFieldValidator ID="Requiredfieldvalidator2" runat="server" ControlToValidate="txtDataDistrib" ErrorMessage="Informe a data de distribuição." Text="*" /></td></tr>
            <tr><td>Qtde. de volumes:</td><td><asp:TextBox ID="txtQtdadeVolume" runat="server" MaxLength="20" Width="60px" /></td></tr>
            <tr><td>Tipo:</td>
                <td><asp:RadioButton ID="rbtPrincipal" runat="server" Text="Principal" AutoPostBack="True" CausesValidation="False" />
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
            <tr><td>Fórum / órgão:</td><td><asp:DropDownList ID="ddlForumComarca" runat="server" /></td></tr>
            <tr><td>Vara / cartório:</td><td><asp:TextBox ID="txtCartorioVara" runat="server" MaxLength="150" Width="300px" /></td></tr>
            <tr><td>Ação (assunto):</td>
                <td><asp:DropDownList ID="ddlAssunto" runat="server" />
                    <asp:LinkButton ID="LinkButton3" runat="server" Text="Novo assunto" CausesValidation="False" />
                    <asp:LinkButton ID="Linkbutton17" runat="server" Text="Atualizar lista" CausesValidation="False" /></td></tr>
            <tr><td>Rito:</td>
                <td><asp:DropDownList ID="ddlRito" runat="server"><asp:ListItem>NÃO INFORMADO</asp:ListItem><asp:ListItem>ORDINÁRIO</asp:ListItem><asp:ListItem>SUMÁRIO</asp:ListItem><asp:ListItem>SUMARÍSSIMO</asp:ListItem><asp:ListItem>ESPECIAL</asp:ListItem><asp:ListItem>EXECUÇÃO FISCAL</asp:ListItem></asp:DropDownList></td></tr>
            <tr><td>Requerentes:</td>
                <td><asp:TextBox ID="txtPartePesquisada" runat="server" MaxLength="150" Width="200px" />
                    <asp:LinkButton ID="Linkbutton26" runat="server" Text="Pesquisar" CausesValidation="False" />
                    <asp:LinkButton ID="LinkButton1" runat="server" Text="Nova parte" CausesValidation="False" /><br />
                    <asp:ListBox ID="lstPesquisados" runat="server" Rows="4" Width="300px" AutoPostBack="True" CausesValidation="False" />
                    <asp:ListBox ID="lstRequerente" runat="server" Rows="4" Width="300px" />
                    <asp:LinkButton ID="lkbRetirarRequerente" runat="server" Text="Retirar" CausesValidation="False" /></td></tr>
            <tr><td>Advogados do requerente:</td>
                <td><asp:DropDownList ID="ddlAdvogados" runat="server" />
                    <asp:LinkButton ID="Linkbutton8" runat="server" Text="Adicionar" CausesValidation="False" />
                    <asp:LinkButton ID="Linkbutton7" runat="server" Text="Novo advogado" CausesValidation="False" />
                    <asp:LinkButton ID="Linkbutton14" runat="server" Text="Atualizar lista" CausesValidation="False" /><br />
                    <asp:ListBox ID="lstAdvogRequerente" runat="server" Rows="3" Width="300px" />
                    <asp:LinkButton ID="Linkbutton6" runat="server" Text="Retirar" CausesValidation="False" /></td></tr>
            <tr><td>Requeridos:</td>
                <td><asp:TextBox ID="txtPartePesquisada1" runat="server" MaxLength="150" Width="200px" />
                    <asp:LinkButton ID="Linkbutton4" runat="server" Text="Pesquisar" CausesValidation="False" />
                    <asp:LinkButton ID="LinkButton2" runat="server" Text="Nova parte" CausesValidation="False" /><br />
                    <asp:ListBox ID="lstPesquisados1" runat="server" Rows="4" Width="300px" AutoPostBack="True" CausesValidation="False" />
                    <asp:ListBox ID="lstRequerido" runat="server" Rows="4" Width="300px" />
                    <asp:LinkButton ID="lkbRetirarRequerido" runat="server" Text="Retirar" CausesValidation="False" /></td></tr>
            <tr><td>Advogados do requerido:</td>
                <td><asp:DropDownList ID="ddlAdvogados1" runat="server" />
                    <asp:LinkButton ID="Linkbutton11" runat="server" Text="Adicionar" CausesValidation="False" />
                    <asp:LinkButton ID="Linkbutton9" runat="server" Text="Novo advogado" CausesValidation="False" />
                    <asp:LinkButton ID="Linkbutton16" runat="server" Text="Atualizar lista" CausesValidation="False" /><br />
                    <asp:ListBox ID="lstAdvogRequeridos" runat="server" Rows="3" Width="300px" />
                    <asp:LinkButton ID="Linkbutton10" runat="server" Text="Retirar" CausesValidation="False" /></td></tr>
            <tr><td>A prefeitura é:</td>
                <td><asp:CheckBox ID="chkRequerente" runat="server" Text="Requerente" />
                    <asp:CheckBox ID="chkRequerido" runat="server" Text="Requerida" /></td></tr>
            <tr><td>Valor da causa:</td><td><asp:TextBox ID="txtValor" runat="server" MaxLength="20" Width="120px" /></td></tr>
            <tr><td>Classificação:</td>
                <td><asp:DropDownList ID="ddlClassific" runat="server"><asp:ListItem></asp:ListItem><asp:ListItem>CÍVEL</asp:ListItem><asp:ListItem>TRABALHISTA</asp:ListItem><asp:ListItem>TRIBUTÁRIO</asp:ListItem><asp:ListItem>PREVIDENCIÁRIO</asp:ListItem><asp:ListItem>AMBIENTAL</asp:ListItem><asp:ListItem>CRIMINAL</asp:ListItem></asp:DropDownList>
                    <asp:Label ID="lblPrefeituraDiego" runat="server" Text="Classificação da prefeitura:" Visible="False" />
                    <asp:DropDownList ID="ddlClassificDiego" runat="server" Visible="False" />
                    <asp:CheckBox ID="chkArquivado" runat="server" Text="Arquivado" Visible="False" /></td></tr>
            <tr><td>Tem processo administrativo:</td>
                <td><asp:DropDownList ID="ddlProc" runat="server" AutoPostBack="True" CausesValidation="False"><asp:ListItem>NÃO</asp:ListItem><asp:ListItem>SIM</asp:ListItem></asp:DropDownList>
                    <asp:Label ID="lblNumProcAdmin" runat="server" Text="Nº do processo administrativo:" Visible="False" />
                    <asp:TextBox ID="txtNumProcAdmin" runat="server" MaxLength="50" Width="120px" Visible="False" />
                    <asp:Label ID="lblAnoProcAdm" runat="server" Text="Ano:" Visible="False" />
                    <asp:TextBox ID="txtAnoProcAdmin1" runat="server" MaxLength="4" Width="50px" Visible="False" /></td></tr>
            <tr><td>Tem anexos:</td>
                <td><asp:DropDownList ID="ddlTemAnexo" runat="server"><asp:ListItem>NÃO</asp:ListItem><asp:ListItem>SIM</asp:ListItem></asp:DropDownList>
                    <input type="file" id="txtImagem" runat="server" />
                    <asp:LinkButton ID="Linkbutton12" runat="server" Text="Anexar arquivo" CausesValidation="False" /><br />
                    <asp:ListBox ID="lstArquivosAnexos" runat="server" Rows="3" Width="300px" /></td></tr>
            <tr><td>Observação:</td>
                <td><asp:TextBox ID="txtObs" runat="server" TextMode="MultiLine" Rows="3" Width="400px" />
                    <asp:RequiredFieldValidator ID="Requiredfieldvalidator3" runat="server" ControlToValidate="txtObs" ErrorMessage="Informe a observação." Text="*" /></td></tr>
            <tr><td></td>
                <td><asp:ImageButton ID="ImageButton1" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Salvar" /> Salvar
                    <asp:ImageButton ID="ImageButton2" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Voltar" CausesValidation="False" /> Voltar</td></tr>
        </table>
        <asp:ValidationSummary ID="ValidationSummary1" runat="server" />
        <p><asp:Label ID="lblMsg" runat="server" ForeColor="Red" /></p>
        <asp:LinkButton ID="Linkbutton13" runat="server" Visible="False" CausesValidation="False" />
        <asp:LinkButton ID="Linkbutton15" runat="server" Visible="False" CausesValidation="False" />
        <asp:DropDownList ID="ddlUsuario" runat="server" Visible="False" />
        <asp:Label ID="lblIDUsuario" runat="server" Visible="False" />
        <asp:Label ID="lblIDProc" runat="server" Visible="False" />
    </form>
</body>
</html>
