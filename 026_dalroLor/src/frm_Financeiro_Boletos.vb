' On Load the form finds the opening screen by name, reads the document code from its lbl_Cod
' label and loads that document's instalments into ImprimirBoletos, which also feeds the grid.
' Printing needs that list, so Load must succeed first. Imprimir then checks the agreement code,
' copies the main form's session (connections, company, branch, user, report server) into a
' jalneMex.Conexao, sets the agreement and the new/reprint flags, and processes the slips. When
' the agreement's BoletoMundiPagg flag is set, the work ends after processing. Otherwise a stored
' procedure runs with the agreement and user, and the slip report opens filtered by user and by
' the loaded instalment ids.
Imports System.Reflection
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities.Financeiro
Imports Mivorio.Empresarial.Repositorio.Financeiro

''' <summary>
''' Prints the bank slips of the document open on the screen named by frm_Chamou (an invoice or a
''' receivable, by its lbl_Cod): its instalments are read by Boletos.ImpressaoDeBoleto for that
''' screen, generated under the chosen agreement (new or reprinted) by jalneMex.Boleto, and printed
''' with the slip layout, as the collective printing does. Tag keeps the opener's name, which the
''' report step reads to store the slip image or tie the e-mail to it.
''' </summary>
Public Class frm_Financeiro_Boletos
    Inherits System.Windows.Forms.Form

    Friend WithEvents btn_Imprimir As New ToolStripButton With {.Name = "btn_Imprimir", .Text = "Imprimir"}
    Friend WithEvents btn_Sair As New ToolStripButton With {.Name = "btn_Sair", .Text = "Sair"}
    Friend WithEvents txt_Convenio As New TextBox With {.Name = "txt_Convenio", .Width = 90}
    Friend WithEvents btn_Convenio As New Button With {.Name = "btn_Convenio", .Text = "...", .Width = 30}
    Friend WithEvents lbl_Convenio As New Label With {.Name = "lbl_Convenio", .AutoSize = True}
    Friend WithEvents X_Novo As New CheckBox With {.Name = "X_Novo", .Text = "Gerar Novos Boletos", .AutoSize = True, .Checked = True}
    Friend WithEvents X_ReImpressao As New CheckBox With {.Name = "X_ReImpressao", .Text = "Reimpressão", .AutoSize = True}
    Friend WithEvents dgv_Boletos As DataGridView

    ''' <summary>
    ''' ImprimirBoletos carries the instalment list from Load to Imprimir.
    ''' </summary>
    Private ReadOnly ImprimirBoletos As New Boletos.ImpressaoDeBoleto
    ''' <summary>
    ''' Chamou is the opening form found on Load; it stays Nothing when no open form has the name in
    ''' frm_Chamou, and Imprimir then refuses to print.
    ''' </summary>
    Private Chamou As Form

    Public Sub New()
        Me.Name = "frm_Financeiro_Boletos"
        Me.Text = "Impressão de Boletos"
        Me.ClientSize = New Size(800, 420)
        Me.KeyPreview = True
        dgv_Boletos = Grade(Me, "dgv_Boletos")
        Dim Campos = Painel_Campos(Me, 80)
        Linha_Tela(Campos, "Convênio", txt_Convenio, btn_Convenio, lbl_Convenio)
        Linha_Tela(Campos, "", X_Novo, X_ReImpressao)
        Barra_Botoes(Me, btn_Imprimir, New ToolStripSeparator, btn_Sair)
    End Sub

    Private Sub frm_Financeiro_Boletos_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' The opener's name is copied here because btn_Imprimir later overwrites the shared
            ' frm_Chamou with this form's own name.
            Me.Tag = frm_Chamou
            ' Excluding Me stops the screen from finding itself, for example when a previous print
            ' has already left frm_Chamou set to this form's name.
            Chamou = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f IsNot Me AndAlso f.Name = frm_Chamou)
            ' Find searches child containers recursively (True), so lbl_Cod is found even inside
            ' panels; the first match is used.
            Dim Codigo = If(Chamou Is Nothing, Nothing, Chamou.Controls.Find("lbl_Cod", True).FirstOrDefault())
            ' When the opener has no lbl_Cod, or its text is not numeric, the grid stays empty and
            ' Imprimir later reports that there is nothing to print.
            If Codigo Is Nothing OrElse Not IsNumeric(Codigo.Text) Then Exit Sub
            ImprimirBoletos.ObterBoletos(Chamou, CLng(Codigo.Text))
            dgv_Boletos.DataSource = ImprimirBoletos.Boletos
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Convenio_Click(sender As Object, e As EventArgs) Handles btn_Convenio.Click
        frm_Nome = Me.Name
        Centra_Pesquisa(frm_PesqFinanceiro_Boletos_Convenios, "frm_Financeiro_Boletos_Convenio", False, False)
    End Sub

    Private Sub txt_Convenio_Validated(sender As Object, e As EventArgs) Handles txt_Convenio.Validated
        ' The If operator evaluates only the branch it picks, so CLng never sees non-numeric text;
        ' a non-numeric code simply blanks the label.
        lbl_Convenio.Text = If(IsNumeric(txt_Convenio.Text), Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "DS_CONVENIO", "DBO.TBL_FINANCEIRO_BOLETOS_CONVENIOS", "CD_CONVENIO = " & CLng(txt_Convenio.Text)), "")
    End Sub

    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try
            ' Any of three conditions is enough to stop: no opener was found, no list was loaded,
            ' or the list is empty.
            If Chamou Is Nothing OrElse ImprimirBoletos.Boletos Is Nothing OrElse ImprimirBoletos.Boletos.Count = 0 Then
                MsgBox("Nenhum Titulo a Imprimir.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If
            If Not IsNumeric(txt_Convenio.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Convenio, "Código do Convênio é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
            ' This clears an error icon left from an earlier attempt once the code is numeric.
            Provider_Erro(frm_Principal.ErrorProvider, txt_Convenio, "", ErrorIconAlignment.MiddleLeft)

            Dim Conexao_Boleto As New jalneMex.Conexao
            With Conexao_Boleto
                .Ds_Usuario = frm_Principal.st_Usuario.Text
                .Ds_Periodo = frm_Principal.st_Periodo.Text
                .Ds_UF = frm_Principal.st_UF.Text
                .st_Status_Principal = frm_Principal.st_Status
                .Tag_Exportacao = ""
                .frm_Pai_Principal = frm_Principal
                .CnBanco_Principal = CnBanco
                .CnBanco_Log_Principal = CnBanco_Log
                .X_Database_Log_Principal = X_Database_Log
                .Codigo_Empresa_Principal = Codigo_Empresa
                .Codigo_Filial_Principal = Codigo_Filial
                .Codigo_Usuario_Principal = Codigo_Usuario
                .ErrorProvider_Principal = frm_Principal.ErrorProvider
                .img_Menus_Principal = frm_Principal.img_Menus
                .sta_Menu_Principal = frm_Principal.sta_Menu
                .Loading_Principal = frm_Principal.Loading
                .User_DB_Principal = User_DB
                .Senha_DB_Principal = Senha_DB
                .Ds_Database_Name_Principal = Ds_DatabaseName_Relatorio
                .Ds_Server_Name_Principal = Ds_ServerName_Relatorio
                .frm_Chamou_Principal = frm_Chamou
            End With

            ' The loaded list is saved and put back around AdicionarConvenio, so the instalments
            ' shown in the grid are the ones processed, whatever that call does to Boletos.
            Dim Lista = ImprimirBoletos.Boletos
            ImprimirBoletos.AdicionarConvenio(CInt(txt_Convenio.Text))
            ImprimirBoletos.Boletos = Lista
            ImprimirBoletos.Novo = X_Novo.Checked
            ImprimirBoletos.ReImpressao = X_ReImpressao.Checked
            ' The agreement's BoletoMundiPagg flag decides whether the slips go through the web
            ' service path or the local report.
            Dim Web_Service As Boolean = New FinanceiroRepositorio(RepositorioBaseEmpresarial.ObterInstancia).ObterConvenio(txt_Convenio.Text).BoletoMundiPagg
            ' Only a negative result counts as failure; zero or a positive result carries on.
            If ImprimirBoletos.ProcessarBoletos(Chamou, Conexao_Boleto, Web_Service) < 0 Then
                MsgBox("ATENÇÃO..." & vbNewLine & "Ocorreu um Inconsistência na Geração do Boleto!" & vbNewLine & "Por Favor Tente Novamente.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If
            ' On the web service path no local report is produced.
            If Web_Service Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            ' DoEvents lets the status text repaint before the report setup blocks the interface.
            Application.DoEvents()
            Imp_Estilo = 1
            ' From here on the report sees this form as the caller; the opener's name remains
            ' available in Tag.
            frm_Chamou = Me.Name
            ' The filter restricts TMP_BOLETOS to the current user's rows, so slips staged by
            ' other users at the same time stay out of the report.
            Ds_Formula_Relatorio = "{TMP_BOLETOS.CD_USUARIO} = " & Codigo_Usuario
            ' The procedure runs before Centra_Relatorio so the report reads data already prepared
            ' for this agreement and user.
            CnBanco.Execute("SP_BOLETOS_AVALISTA_CEDENTE " & CLng(txt_Convenio.Text) & "," & CStr(Codigo_Usuario))
            Dim Opcoes As New Opcoes_Relatorio()
            ' Select is deferred, so the ids are read from Boletos only when the report enumerates
            ' them.
            Opcoes.DadosBoleto.listaIdsParcelas = ImprimirBoletos.Boletos.Select(Function(x) x.Cd_Id)
            Opcoes.DadosBoleto.TipoCodigoBuscaParcela = TipoCodigoBuscaParcela.Id_Parcela
            Centra_Relatorio("rel_Financeiro_Boleto.lay", "BOLETOS.", "Relatório de Boletos", Opcoes, "", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub

End Class
