' Regenerates receivables for invoices that have none, within a chosen issue-date range and
' optionally for one company and branch. The execute click checks the two dates and a minimum date
' read from the server configuration. It then builds a SQL query from the form fields, runs it for
' invoice codes, and passes each code to a new FinanceiroNotaFiscalServico. The company and branch
' lookups communicate with the search forms through shared variables: frm_Nome,
' SelecionouRegistroPesquisa and codigos_Pesquisados.
Imports System.ComponentModel
Imports System.Text
Imports Mivorio.Empresarial.Financeiro.Faturamento
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Negocios.Financeiro
Imports Mivorio.Empresarial.Bibliotecas

Public Class frmReprocessamentoFinanceiroNotasFaturamento

    Public Sub New()
        InitializeComponent()
        Call Carrega_Imagens()
    End Sub

    Private Sub ReprocessarNotasSemFinanceiro()
        ' The query result is read as a list of Integer codes, and each code is processed in turn.
        ' An exception from one invoice stops the remaining ones, and the success message is never
        ' reached.
        RepositorioBaseEmpresarial.ObterInstancia.BuscarTodosPorQuery(Of Integer)(RetornarSqlPesquisaNotasSemFinanceiro).ToList().ForEach(Sub(x) ReprocessarFinanceiro(x))
    End Sub

    Private Sub txt_Empresa_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEmpresa.KeyPress, txtFilial.KeyPress, txtDataFinal.KeyPress, txtDataInicial.KeyPress
        ' The same key filter serves both the code boxes and the date boxes; the typed character
        ' is replaced by whatever Numeros returns for its character code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub ReprocessarFinanceiro(ByVal codigoNota As Integer)
        ' A new service object is built for each invoice code, so no state carries over from one
        ' invoice to the next.
        Dim notaFiscalServico = New FinanceiroNotaFiscalServico(RepositorioBaseEmpresarial.ObterInstancia, codigoNota)
        notaFiscalServico.GerarFinanceiro(True)
    End Sub

    Private Sub Carrega_Imagens()
        Me.bar_Menu.ImageList = frm_Principal.img_Menus
        btn_Ajuda.Image = frm_Principal.img_Menus.Images(07)
        btn_Executar.Image = frm_Principal.img_Menus.Images(20)
        btn_Sair.Image = frm_Principal.img_Menus.Images(09)
    End Sub

    Private Function RetornarSqlPesquisaNotasSemFinanceiro() As String
        Dim objSelect = New StringBuilder
        objSelect.AppendLine("SELECT *")
        objSelect.AppendLine("FROM TBL_NOTAS_FATURAMENTO ")
        ' The query returns one row per qualifying payment-form row, so an invoice with several
        ' such rows can be returned, and reprocessed, more than once.
        objSelect.AppendLine("INNER JOIN TBL_NOTAS_FATURAMENTO_FORMAS_PAGAMENTO ON TBL_NOTAS_FATURAMENTO_FORMAS_PAGAMENTO.CD_LANCAMENTO = TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO")
        objSelect.AppendLine("INNER JOIN TBL_FINANCEIRO_FORMAS_PAGAMENTO ON TBL_FINANCEIRO_FORMAS_PAGAMENTO.CD_FORMA_PAGAMENTO = TBL_NOTAS_FATURAMENTO_FORMAS_PAGAMENTO.CD_FORMA_PAGAMENTO AND")
        objSelect.AppendLine("                                               TBL_FINANCEIRO_FORMAS_PAGAMENTO.CD_TIPO_PAGAMENTO = 1")
        ' The LEFT JOIN combined with the IS NULL test keeps only invoices that have no receivable
        ' title linked through CD_NOTA_FATURAMENTO.
        objSelect.AppendLine("LEFT JOIN TBL_FINANCEIRO_TITULOS_ARECEBER ON TBL_FINANCEIRO_TITULOS_ARECEBER.CD_NOTA_FATURAMENTO = TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO")
        objSelect.AppendLine("WHERE TBL_FINANCEIRO_TITULOS_ARECEBER.CD_LANCAMENTO IS NULL AND ")
        objSelect.AppendLine("      TBL_NOTAS_FATURAMENTO.CD_STATUS = 2 AND")
        objSelect.AppendLine("	  TBL_NOTAS_FATURAMENTO.CD_STATUS_NFSE = 4 AND")
        ' The "s" format renders each date as yyyy-MM-ddTHH:mm:ss, which SQL Server converts to a
        ' date no matter which culture the client uses. BETWEEN includes both end dates.
        objSelect.AppendLine($"	  TBL_NOTAS_FATURAMENTO.DT_EMISSAO BETWEEN CONVERT(date,'{CDate(txtDataInicial.Text).ToString("s")}') and convert(date,'{CDate(txtDataFinal.Text).ToString("s")}') ")
        ' When a code box is empty, its filter is left out and every company or branch matches.
        ' Val reads only the leading digits, so "12a" becomes 12.
        If txtEmpresa.Text <> "" Then
            objSelect.AppendLine($"    AND TBL_NOTAS_FATURAMENTO.CD_EMPRESA = {Val(txtEmpresa.Text)}")
        End If
        If txtFilial.Text <> "" Then
            objSelect.AppendLine($"     AND TBL_NOTAS_FATURAMENTO.CD_FILIAL = {Val(txtFilial.Text)}")
        End If
        Return objSelect.ToString
    End Function

    Private Sub btn_Executar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Executar.Click
        ''///// verificando para nau deixar parametro branco!
        If txtDataInicial.Text = "" OrElse txtDataFinal.Text = "" Then
            MsgBox("Informa as datas de filtragem!")
            Exit Sub
        End If
        If CDate(txtDataInicial.Text) > CDate(txtDataFinal.Text) Then
            MsgBox("Data inicial dever ser menor que a final!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        If Not ValidarDataMinima() Then
            Exit Sub
        End If
        ' Processing starts only after all three checks pass.
        ReprocessarNotasSemFinanceiro()
        MsgBox("Processamento efetuado com sucesso!", MsgBoxStyle.Information, "Mivorio Empresarial")
    End Sub

    Private Function ValidarDataMinima()

        ' The configuration table is expected to give one row with fields named data and versao,
        ' matching the aliases in RetornarSqlPesquisaDadosAtualizacao.
        Dim infoAtualizacao = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(RetornarSqlPesquisaDadosAtualizacao)
        ' The version is split on dots, and the code below compares only its first segment.
        Dim versao() As String = infoAtualizacao.versao.ToString.Split(".")
        ' The version test is reached only when the start date falls before the system update
        ' date.
        If CDate(infoAtualizacao.data.Date) > CDate(txtDataInicial.Text) _
            Then
            If Not versao(0) >= 20 OrElse Not versao(0) >= 2 OrElse Not versao(0) >= 1 OrElse Not versao(0) >= 0 Then
                ' The message shows the day before the update date as the limit.
                MsgBox($"Data inicial dever maior a data {CDate(infoAtualizacao.data.Date.AddDays(-1).Date).ToString("dd/MM/yyyy")}!", MsgBoxStyle.Exclamation)
                Return False
            End If
        End If

        Return True

    End Function

    Private Function RetornarSqlPesquisaDadosAtualizacao() As String
        Dim objSelect = New StringBuilder
        objSelect.AppendLine("select DT_ATUALIZACAO_SISTEMA as data,")
        objSelect.AppendLine("	   DS_VERSAO as versao")
        objSelect.AppendLine("from TBL_CONFIGURACOES_SERVER_APP")
        Return objSelect.ToString
    End Function

    Private Sub btn_Empresa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Empresa.Click
        ' Sao variaveis do form de filtro que são passadas como verdadeira ou falsa.
        frm_Nome = "frmReprocessamentoFinanceiroNotasFaturamento"
        ' The flag is reset before the search opens, so a True left over from an earlier search
        ' cannot be mistaken for a new selection.
        SelecionouRegistroPesquisa = False
        frm_Empresa.ChamarFormularioPesquisa()
        If SelecionouRegistroPesquisa = True Then
            txtEmpresa.Text = codigos_Pesquisados
            BuscaNomePesquisaSecundaria(codigos_Pesquisados, "TBL_EMPRESAS", lblEmpresa, txtEmpresa, "DS_EMPRESA", "CD_EMPRESA", "", True, False)
        End If
    End Sub

    Private Sub btn_Filial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Filial.Click
        ' Sao variaveis do form de filtro que são passadas como verdadeira ou falsa.
        frm_Nome = "frmReprocessamentoFinanceiroNotasFaturamento"
        SelecionouRegistroPesquisa = False
        ' Branches use the generic Centra_Pesquisa helper, while companies use the company form's
        ' own search method.
        Call Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)
        If SelecionouRegistroPesquisa = True Then
            txtFilial.Text = codigos_Pesquisados
            BuscaNomePesquisaSecundaria(codigos_Pesquisados, "TBL_EMPRESAS_FILIAIS", lblFilial, txtFilial, "DS_FILIAL", "CD_FILIAL", "", True, False)
        End If
    End Sub

    Private Sub txtDataInicial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtDataInicial.Validating, txtDataFinal.Validating
        If String.IsNullOrEmpty(CType(sender, TextBox).Text.Trim) Then
            Call Provider_Erro(frm_Principal.ErrorProvider, CType(sender, TextBox), "", ErrorIconAlignment.MiddleLeft)
        Else
            ' Setting Cancel keeps focus in the box until its text passes ValidarDataTextBox. An
            ' empty box is not cancelled, so the click handler checks for empty dates again.
            e.Cancel = Not ValidarDataTextBox(CType(sender, TextBox), False)
        End If
    End Sub

    Private Sub txtEmpresa_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtEmpresa.Validating
        ' Both the manual entry and the search button use the same lookup call, so lblEmpresa is
        ' refreshed either way.
        Call BuscaNomePesquisaSecundaria(txtEmpresa.Text, "TBL_EMPRESAS", lblEmpresa, txtEmpresa, "DS_EMPRESA", "CD_EMPRESA", "", True, False)
    End Sub

    Private Sub txtFilial_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txtFilial.Validating
        Call BuscaNomePesquisaSecundaria(txtFilial.Text, "TBL_EMPRESAS_FILIAIS", lblFilial, txtFilial, "DS_FILIAL", "CD_FILIAL", "", True, False)
    End Sub
End Class
