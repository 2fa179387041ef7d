<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="../AlterarProcAdmin.aspx.vb" Inherits="TELBEVIA.AlterarProcAdmin" EnableEventValidation="false" %>
<%-- After a save the page unchecks both Tipo radio buttons; Mono's RadioButton then validates the
     missing post of the group on the next postback and refuses it, so event validation is off here. --%>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Controle de Processos - Alterar Processo Administrativo</title>
    <script src="../formatar.js"></script>
</head>
<body>
    <form id="form1" runat="server" enctype="multipart/form-data">
        <h2>Alterar Processo Administrativo</h2>
        <p><asp:LinkButton ID="Linkbutton11" runat="server" Text="Auditoria do processo" CausesValidation="False" /></p>
        <table>
            <tr><td>Nº do processo:</td>
                <td><asp:TextBox ID="txtNumProcesso" runat="server" MaxLength="20" Width="100px" />
                    <asp:RequiredFieldValidator ID="RequiredFieldValidator1" runat="server" ControlToValidate="txtNumProcesso" ErrorMessage="Informe o número do processo." Text="*" /></td></tr>
            <tr><td>Data:</td>
                <td><asp:TextBox ID="txtData" runat="server" MaxLength="10" Width="90px" />
                    <asp:RequiredFieldValidator ID="Requiredfieldvalidator2" runat="server" ControlToValidate="txtData" ErrorMessage="Informe a data do processo." Text="*" /></td></tr>
            <tr><td>Qtde. de volumes:</td><td><asp:TextBox ID="txtQtdeVol" runat="server" MaxLength="10" Width="60px" /></td></tr>
            <tr><td>Tipo:</td>
                <td><asp:RadioButton ID="rbtPrincipal" runat="server" Text="Principal" GroupName="Tipo" AutoPostBack="True" CausesValidation="False" />
                    <asp:RadioButton ID="rbtApenso" runat="server" Text="Apenso" GroupName="Tipo" AutoPostBack="True" CausesValidation="False" />
                    <asp:Label ID="lblNumProcPrincipal" runat="server" Text="Nº do processo principal:" Visible="False" />
                    <asp:TextBox ID="txtNumProcPrincipal" runat="server" MaxLength="20" Width="100px" Visible="False" />
                    <asp:Label ID="lblAnoPP" runat="server" Text="Ano:" Visible="False" />
                    <asp:TextBox ID="txtAnoPP" runat="server" MaxLength="4" Width="50px" Visible="False" /></td></tr>
            <tr><td>Interessados:</td>
                <td><asp:TextBox ID="txtPartePesquisada" runat="server" MaxLength="150" Width="200px" />
                    <asp:LinkButton ID="Linkbutton10" runat="server" Text="Pesquisar" CausesValidation="False" /><br />
                    <asp:ListBox ID="lstPesquisados" runat="server" Rows="4" Width="300px" AutoPostBack="True" CausesValidation="False" />
                    <asp:ListBox ID="lstinteressado" runat="server" Rows="4" Width="300px" />
                    <asp:LinkButton ID="lkbRetirarRequerente" runat="server" Text="Retirar" CausesValidation="False" /></td></tr>
            <tr><td>Assunto:</td>
                <td><asp:TextBox ID="txtAssuntoPesquisado" runat="server" MaxLength="200" Width="200px" />
                    <asp:LinkButton ID="Linkbutton12" runat="server" Text="Pesquisar" CausesValidation="False" />
                    <asp:LinkButton ID="Linkbutton2" runat="server" Text="Novo assunto" CausesValidation="False" />
                    <asp:LinkButton ID="Linkbutton5" runat="server" Text="Atualizar lista" CausesValidation="False" /><br />
                    <asp:ListBox ID="lstAssuntos" runat="server" Rows="4" Width="400px" AutoPostBack="True" CausesValidation="False" /><br />
                    Selecionado: <b><asp:Label ID="lblAssuntoSelecionado" runat="server" /></b>
                    <asp:LinkButton ID="lkbRetirarAssunto" runat="server" Text="Retirar" CausesValidation="False" /></td></tr>
            <tr><td>Classificação:</td>
                <td><asp:DropDownList ID="ddlClassific" runat="server"><asp:ListItem></asp:ListItem><asp:ListItem>ADMINISTRATIVO</asp:ListItem><asp:ListItem>CÍVEL</asp:ListItem><asp:ListItem>TRABALHISTA</asp:ListItem><asp:ListItem>TRIBUTÁRIO</asp:ListItem><asp:ListItem>PREVIDENCIÁRIO</asp:ListItem><asp:ListItem>AMBIENTAL</asp:ListItem></asp:DropDownList></td></tr>
            <tr><td>Tem processo judicial:</td>
                <td><asp:DropDownList ID="ddlProc" runat="server" AutoPostBack="True" CausesValidation="False"><asp:ListItem>NÃO</asp:ListItem><asp:ListItem>SIM</asp:ListItem></asp:DropDownList>
                    <asp:Label ID="lblNumProcJudic" runat="server" Text="Nº do processo judicial:" Visible="False" />
                    <asp:TextBox ID="txtNumProcJudicial" runat="server" MaxLength="30" Width="150px" Visible="False" />
                    <asp:Label ID="lblAnoProcJudic" runat="server" Text="Ano:" Visible="False" />
                    <asp:TextBox ID="txtAnoProcJudic" runat="server" MaxLength="4" Width="50px" Visible="False" />
                    <asp:Label ID="lblNumOrdem" runat="server" Text="Nº de ordem:" Visible="False" />
                    <asp:TextBox ID="txtNumOrdem" runat="server" MaxLength="20" Width="80px" Visible="False" /></td></tr>
            <tr><td><asp:Label ID="lblAssessorResp" runat="server" Text="Assessor responsável:" /></td>
                <td><asp:DropDownList ID="ddlUsuario" runat="server" /></td></tr>
            <tr><td>Tem anexos:</td>
                <td><asp:DropDownList ID="ddlTemAnexo" runat="server"><asp:ListItem>NÃO</asp:ListItem><asp:ListItem>SIM</asp:ListItem></asp:DropDownList>
                    <input type="file" id="txtImagem" runat="server" />
                    <asp:LinkButton ID="Linkbutton3" runat="server" Text="Anexar arquivo" CausesValidation="False" /><br />
                    <asp:ListBox ID="lstArquivosAnexos" runat="server" Rows="3" Width="300px" /></td></tr>
            <tr><td>Observação:</td><td><asp:TextBox ID="txtObs" runat="server" TextMode="MultiLine" Rows="3" Width="400px" /></td></tr>
            <tr><td></td>
                <td><asp:ImageButton ID="ImageButton1" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Salvar" /> Salvar
                    <asp:ImageButton ID="ImageButton2" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Voltar" CausesValidation="False" /> Voltar</td></tr>
        </table>
        <asp:ValidationSummary ID="ValidationSummary1" runat="server" />
        <p><asp:Label ID="lblMsg" runat="server" ForeColor="Red" /></p>
        <asp:Label ID="lblIDUsuario" runat="server" Visible="False" />
        <asp:Label ID="lblIDProc" runat="server" Visible="False" />
    </form>
</body>
</html>
