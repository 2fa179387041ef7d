<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="../ProcAdmin.aspx.vb" Inherits="TELBEVIA.ProcAdmin" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Controle de Processos - Processos Administrativos</title>
    <script src="../formatar.js"></script>
</head>
<body>
    <form id="form1" runat="server" enctype="multipart/form-data">
        <h2>Processos Administrativos</h2>
        <p><asp:LinkButton ID="lkbProcessoJudicial" runat="server" Text="Ir para processos judiciais" CausesValidation="False" /></p>
        <table>
            <tr><td>Nº do processo:</td>
                <td><asp:TextBox ID="txtNumProcesso" runat="server" MaxLength="20" Width="100px" />
                    <asp:RequiredFieldValidator ID="RequiredFieldValidator1" runat="server" ControlToValidate="txtNumProcesso" ErrorMessage="Informe o número do processo." Text="*" /></td></tr>
            <tr><td>Data:</td>
                <td><asp:TextBox ID="txtData" runat="server" MaxLength="10" Width="90px" />
                    <asp:RequiredFieldValidator ID="Requiredfieldvalidator2" runat="server" ControlToValidate="txtData" ErrorMessage="Informe a data do processo." Text="*" /></td></tr>
            <tr><td>Qtde. de volumes:</td><td><asp:TextBox ID="txtQtdeVol" runat="server" MaxLength="10" Width="60px" /></td></tr>
            <tr><td>Tipo:</td>
                <td><asp:RadioButton ID="rbtPrincipal" runat="server" Text="Principal" GroupName="Tipo" Checked="True" AutoPostBack="True" CausesValidation="False" />
                    <asp:RadioButton ID="rbtApenso" runat="server" Text="Apenso" GroupName="Tipo" AutoPostBack="True" CausesValidation="False" />
                    <asp:Label ID="lblNumProcPrincipal" runat="server" Text="Nº do processo principal:" Visible="False" />
                    <asp:TextBox ID="txtNumProcPrincipal" runat="server" MaxLength="20" Width="100px" Visible="False" />
                    <asp:Label ID="lblAnoPP" runat="server" Text="Ano:" Visible="False" />
                    <asp:TextBox ID="txtAnoPP" runat="server" MaxLength="4" Width="50px" Visible="False" /></td></tr>
            <tr><td>Interessados:</td>
                <td><asp:Panel runat="server" DefaultButton="Linkbutton10"><asp:TextBox ID="txtPartePesquisada" runat="server" MaxLength="150" Width="200px" />
                    <asp:LinkButton ID="Linkbutton10" runat="server" Text="Pesquisar" CausesValidation="False" />
                    <asp:LinkButton ID="LinkButton1" runat="server" Text="Nova parte" CausesValidation="False" />
                    <asp:LinkButton ID="Linkbutton4" runat="server" Text="Atualizar lista" CausesValidation="False" /><br />
                    <asp:ListBox ID="lstPesquisados" runat="server" Rows="4" Width="300px" AutoPostBack="True" CausesValidation="False" />
                    <asp:ListBox ID="lstinteressado" runat="server" Rows="4" Width="300px" />
                    <asp:LinkButton ID="lkbRetirarRequerente" runat="server" Text="Retirar" CausesValidation="False" /></asp:Panel></td></tr>
            <tr><td>Assunto:</td>
                <td><asp:Panel runat="server" DefaultButton="Linkbutton12"><asp:TextBox ID="txtAssuntoPesquisado" runat="server" MaxLength="200" Width="200px" />
                    <asp:LinkButton ID="Linkbutton12" runat="server" Text="Pesquisar" CausesValidation="False" />
                    <asp:LinkButton ID="Linkbutton2" runat="server" Text="Novo assunto" CausesValidation="False" />
                    <asp:LinkButton ID="Linkbutton5" runat="server" Text="Atualizar lista" CausesValidation="False" /><br />
                    <asp:ListBox ID="lstAssuntos" runat="server" Rows="4" Width="400px" AutoPostBack="True" CausesValidation="False" /><br />
                    Selecionado: <b><asp:Label ID="lblAssuntoSelecionado" runat="server" /></b>
                    <asp:LinkButton ID="lkbRetirarAssunto" runat="server" Text="Retirar" CausesValidation="False" /></asp:Panel></td></tr>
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
                <td><asp:ImageButton ID="ImageButton1" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Incluir" /> Incluir
                    <asp:ImageButton ID="ImageButton2" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Voltar" CausesValidation="False" /> Voltar</td></tr>
        </table>
        <asp:ValidationSummary ID="ValidationSummary1" runat="server" />
        <p><asp:Label ID="lblMsg" runat="server" ForeColor="Red" /></p>

        <h3>Pesquisar processos</h3>
        <p>Total de processos administrativos: <asp:Label ID="lblTotal" runat="server" /></p>
        <table>
            <tr><td>Número:</td><td><asp:Panel runat="server" DefaultButton="lkbPesquisar"><asp:TextBox ID="txtPesquisa" runat="server" MaxLength="20" /> <asp:LinkButton ID="lkbPesquisar" runat="server" Text="Pesquisar" CausesValidation="False" /></asp:Panel></td></tr>
            <tr><td>Ano:</td><td><asp:Panel runat="server" DefaultButton="Linkbutton6"><asp:TextBox ID="txtAnoPesquisa" runat="server" MaxLength="4" /> <asp:LinkButton ID="Linkbutton6" runat="server" Text="Pesquisar" CausesValidation="False" /></asp:Panel></td></tr>
            <tr><td>Interessado:</td><td><asp:Panel runat="server" DefaultButton="Linkbutton7"><asp:TextBox ID="txtInteressadoPesquisa" runat="server" MaxLength="150" /> <asp:LinkButton ID="Linkbutton7" runat="server" Text="Pesquisar" CausesValidation="False" /></asp:Panel></td></tr>
            <tr><td>Assunto:</td><td><asp:Panel runat="server" DefaultButton="Linkbutton8"><asp:TextBox ID="txtAssuntoPesquisa" runat="server" MaxLength="200" /> <asp:LinkButton ID="Linkbutton8" runat="server" Text="Pesquisar" CausesValidation="False" /></asp:Panel></td></tr>
            <tr><td>Observação:</td><td><asp:Panel runat="server" DefaultButton="Linkbutton9"><asp:TextBox ID="txtObservacaoPesquisa" runat="server" MaxLength="200" /> <asp:LinkButton ID="Linkbutton9" runat="server" Text="Pesquisar" CausesValidation="False" /></asp:Panel></td></tr>
            <tr><td>Classificação:</td>
                <td><asp:DropDownList ID="ddlPesquisaClassif" runat="server"><asp:ListItem></asp:ListItem><asp:ListItem>ADMINISTRATIVO</asp:ListItem><asp:ListItem>CÍVEL</asp:ListItem><asp:ListItem>TRABALHISTA</asp:ListItem><asp:ListItem>TRIBUTÁRIO</asp:ListItem><asp:ListItem>PREVIDENCIÁRIO</asp:ListItem><asp:ListItem>AMBIENTAL</asp:ListItem></asp:DropDownList>
                    <asp:LinkButton ID="LinkButton11" runat="server" Text="Pesquisar" CausesValidation="False" /></td></tr>
        </table>
        <p><asp:Label ID="Label1" runat="server" ForeColor="Red" /></p>
        <asp:DataGrid ID="GridProcessos" runat="server" AutoGenerateColumns="False" AllowPaging="True" PageSize="10" OnPageIndexChanged="AlteraPagina">
            <PagerStyle Mode="NumericPages" />
            <Columns>
                <asp:BoundColumn DataField="IDProcessoA" HeaderText="Código" />
                <asp:BoundColumn DataField="Numero" HeaderText="Número" />
                <asp:BoundColumn DataField="Data" HeaderText="Data" DataFormatString="{0:dd/MM/yyyy}" />
                <asp:BoundColumn DataField="Tipo" HeaderText="Tipo" />
                <asp:BoundColumn DataField="Assunto" HeaderText="Assunto" />
                <asp:BoundColumn DataField="Classificacao" HeaderText="Classificação" />
                <asp:BoundColumn DataField="UsuarioAtual" HeaderText="Com o usuário" />
                <asp:ButtonColumn CommandName="Edit" Text="Despachar" CausesValidation="False" />
                <asp:ButtonColumn CommandName="Update" Text="Alterar" CausesValidation="False" />
                <asp:ButtonColumn CommandName="Cancel" Text="Anexos" CausesValidation="False" />
                <asp:ButtonColumn CommandName="Delete" Text="Andamento" CausesValidation="False" />
                <asp:ButtonColumn CommandName="VER" Text="Auditoria" CausesValidation="False" />
            </Columns>
        </asp:DataGrid>
        <asp:Label ID="lblIDUsuario" runat="server" Visible="False" />
        <asp:Label ID="lblFiltro" runat="server" Visible="False" />
    </form>
</body>
</html>
