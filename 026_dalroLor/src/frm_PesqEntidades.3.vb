' Prepares the entity search form each time it is first shown, using the name of the calling form
' to decide how the search starts. The Shown handler sets the field and method combo boxes from
' shared values, then branches on the caller name held in frm_Chamou. Most branches read a text
' box on the caller, and when it holds a non-numeric, non-blank value they copy it into txt_Texto
' and raise X_Pesquisa_Nome_Digitado. Once the Select ends, that flag alone decides whether
' Pesquisar runs straight away, so each branch either sets things up for a search now or leaves
' the form waiting for input.
Imports Mivorio.Empresarial.IntegracaoTalroLix
Imports Mivorio.Empresarial.Design.ViewModels.FiltrosDeRelatorios
Imports Mivorio.Empresarial.UI.Repositorios.FiltrosDeRelatorios
Imports System.Data.SqlClient
Imports Mivorio.Empresarial.Repositorio.FiltrosDeRelatorios

Partial Public Class frm_PesqEntidades
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on Shown rather than Load, so the caller's controls are read once the search form is on
    ''' screen. Any exception in the steps below skips the remaining steps, including the automatic
    ''' search, and is passed to Trata_Erros instead.
    ''' </summary>
    Private Sub frm_PesqEntidades_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        Try

            ' Images and menu-bar hints are set up before the saved form settings are loaded, and
            ' both come before any value is placed in the controls below.
            Carrega_Imagens()
            Dicas_BarraMenu(Me, Nav_Bar)

            Carrega_Configuracoes_Formulario(Me)

            ' With no caller recorded, the form's own name in frm_Nome takes its place, so the
            ' Select below matches against that name instead.
            If frm_Chamou = "" Then
                frm_Chamou = frm_Nome
            End If

            ' These first indices come from shared values and are the defaults; the caller
            ' branches that find typed text replace both with index 1. An index outside a combo's
            ' item range throws, which lands in the Catch and skips the search.
            cmb_Campos.SelectedIndex = Codigo_Campo
            ' X_Metodo is converted with Convert.ToInt32 before use, since SelectedIndex takes an
            ' Integer.
            cmb_Metodo.SelectedIndex = Convert.ToInt32(X_Metodo)

            ' Case labels are exact, case-sensitive string matches, and several do not equal the
            ' form they read from: "frm_Pedidos_Cliente" reads frm_Pedidos, for example. A caller
            ' must set frm_Chamou to the label itself, and an unmatched name falls through with no
            ' branch taken.
            Select Case frm_Chamou
                Case "frm_Rel_Faturamento_Entidade"

                    ' The report callers only record which report text box is involved, here
                    ' "txt_Entidade", and hand over to Get_Campo_Digitado_Relatorios; they never
                    ' set the search flag in this handler.
                    txt_Relatorio = "txt_Entidade"
                    Get_Campo_Digitado_Relatorios()

                Case "frm_Rel_Materiais_Entidade"

                    txt_Relatorio = "txt_Entidade"
                    Get_Campo_Digitado_Relatorios()

                Case "frm_Ordem_Producao_Impressao_Coletiva"

                    ' A numeric value is taken as a code rather than a name, so it gets no name
                    ' search: "123" exits the Select here, while "Silva" goes on.
                    If IsNumeric(frm_Ordem_Producao_Impressao_Coletiva.txt_Entidade.Text) Then Exit Select
                    ' Blank or space-only text also exits, because Trim reduces "   " to "" before
                    ' the comparison.
                    If Trim(frm_Ordem_Producao_Impressao_Coletiva.txt_Entidade.Text) = "" Then Exit Select

                    ' Raising this flag is what makes the search run after the Select; every
                    ' name-search branch repeats this same four-step pattern with a different
                    ' caller text box.
                    X_Pesquisa_Nome_Digitado = True
                    ' Both combos are forced to index 1 for a typed name, whatever Codigo_Campo
                    ' and X_Metodo chose above.
                    cmb_Campos.SelectedIndex = 1
                    cmb_Metodo.SelectedIndex = 1
                    ' The caller's text is copied unchanged, without trimming, so leading or
                    ' trailing spaces reach the search as typed.
                    txt_Texto.Text = frm_Ordem_Producao_Impressao_Coletiva.txt_Entidade.Text

                Case "frm_Empresa_Configuracao_Imposto_Retido_CP"

                    ' Same pattern as above, but the value is read from the caller's txt_Cliente
                    ' box rather than txt_Entidade.
                    If IsNumeric(frm_Empresa_Configuracao_Imposto_Retido_CP.txt_Cliente.Text) Then Exit Select
                    If Trim(frm_Empresa_Configuracao_Imposto_Retido_CP.txt_Cliente.Text) = "" Then Exit Select

                    X_Pesquisa_Nome_Digitado = True
                    cmb_Campos.SelectedIndex = 1
                    cmb_Metodo.SelectedIndex = 1
                    txt_Texto.Text = frm_Empresa_Configuracao_Imposto_Retido_CP.txt_Cliente.Text

                Case "frm_Contratos_Gestao_Gerar_Nota_Fiscal"

                    If IsNumeric(frm_Contratos_Gestao_Gerar_Nota_Fiscal.txt_Entidade.Text) Then Exit Select
                    If Trim(frm_Contratos_Gestao_Gerar_Nota_Fiscal.txt_Entidade.Text) = "" Then Exit Select

                    X_Pesquisa_Nome_Digitado = True
                    cmb_Campos.SelectedIndex = 1
                    cmb_Metodo.SelectedIndex = 1
                    txt_Texto.Text = frm_Contratos_Gestao_Gerar_Nota_Fiscal.txt_Entidade.Text

                Case "frm_Financeiro_Baixa_Titulos"

                    If IsNumeric(frm_Financeiro_Baixa_Titulos.txt_Entidade.Text) Then Exit Select
                    If Trim(frm_Financeiro_Baixa_Titulos.txt_Entidade.Text) = "" Then Exit Select

                    X_Pesquisa_Nome_Digitado = True
                    cmb_Campos.SelectedIndex = 1
                    cmb_Metodo.SelectedIndex = 1
                    txt_Texto.Text = frm_Financeiro_Baixa_Titulos.txt_Entidade.Text

                Case "frm_Financeiro_Acerto_Cooperados"

                    If IsNumeric(frm_Financeiro_Acerto_Cooperados.txt_Entidade.Text) Then Exit Select
                    If Trim(frm_Financeiro_Acerto_Cooperados.txt_Entidade.Text) = "" Then Exit Select

                    X_Pesquisa_Nome_Digitado = True
                    cmb_Campos.SelectedIndex = 1
                    cmb_Metodo.SelectedIndex = 1
                    txt_Texto.Text = frm_Financeiro_Acerto_Cooperados.txt_Entidade.Text

                Case "frm_Financeiro_Lancamentos_Diarios"

                    If IsNumeric(frm_Financeiro_Lancamentos_Diarios.txt_Entidade.Text) Then Exit Select
                    If Trim(frm_Financeiro_Lancamentos_Diarios.txt_Entidade.Text) = "" Then Exit Select

                    X_Pesquisa_Nome_Digitado = True
                    cmb_Campos.SelectedIndex = 1
                    cmb_Metodo.SelectedIndex = 1
                    txt_Texto.Text = frm_Financeiro_Lancamentos_Diarios.txt_Entidade.Text

                Case "frm_Financeiro_Titulos_AReceber"

                    If IsNumeric(frm_Financeiro_Titulos_AReceber.txt_Cliente.Text) Then Exit Select
                    If Trim(frm_Financeiro_Titulos_AReceber.txt_Cliente.Text) = "" Then Exit Select

                    X_Pesquisa_Nome_Digitado = True
                    cmb_Campos.SelectedIndex = 1
                    cmb_Metodo.SelectedIndex = 1
                    txt_Texto.Text = frm_Financeiro_Titulos_AReceber.txt_Cliente.Text

                Case "frm_Financeiro_Titulos_APagar"

                    If IsNumeric(frm_Financeiro_Titulos_APagar.txt_Fornecedor.Text) Then Exit Select
                    If Trim(frm_Financeiro_Titulos_APagar.txt_Fornecedor.Text) = "" Then Exit Select

                    X_Pesquisa_Nome_Digitado = True
                    cmb_Campos.SelectedIndex = 1
                    cmb_Metodo.SelectedIndex = 1
                    txt_Texto.Text = frm_Financeiro_Titulos_APagar.txt_Fornecedor.Text

                Case "frm_Pre_Venda"

                    If IsNumeric(frm_Pre_Venda.txt_Cliente.Text) Then Exit Select
                    If Trim(frm_Pre_Venda.txt_Cliente.Text) = "" Then Exit Select

                    X_Pesquisa_Nome_Digitado = True
                    cmb_Campos.SelectedIndex = 1
                    cmb_Metodo.SelectedIndex = 1
                    txt_Texto.Text = frm_Pre_Venda.txt_Cliente.Text

                Case "frm_Pre_Venda_Simplificado"

                    If IsNumeric(frm_Pre_Venda_Simplificado.txt_Cliente.Text) Then Exit Select
                    If Trim(frm_Pre_Venda_Simplificado.txt_Cliente.Text) = "" Then Exit Select

                    X_Pesquisa_Nome_Digitado = True
                    cmb_Campos.SelectedIndex = 1
                    cmb_Metodo.SelectedIndex = 1
                    txt_Texto.Text = frm_Pre_Venda_Simplificado.txt_Cliente.Text

                ' From here several labels carry a suffix such as _Cliente or _Fornecedor that
                ' names the field, while the form read is the one without the suffix.
                Case "frm_Pedidos_Cliente"

                    If IsNumeric(frm_Pedidos.txt_Cliente.Text) Then Exit Select
                    If Trim(frm_Pedidos.txt_Cliente.Text) = "" Then Exit Select

                    X_Pesquisa_Nome_Digitado = True
                    cmb_Campos.SelectedIndex = 1
                    cmb_Metodo.SelectedIndex = 1
                    txt_Texto.Text = frm_Pedidos.txt_Cliente.Text

                Case "frm_Pedidos_Rapido_Cliente"

                    If IsNumeric(frm_Pedidos_Rapido.txt_Cliente.Text) Then Exit Select
                    If Trim(frm_Pedidos_Rapido.txt_Cliente.Text) = "" Then Exit Select

                    X_Pesquisa_Nome_Digitado = True
                    cmb_Campos.SelectedIndex = 1
                    cmb_Metodo.SelectedIndex = 1
                    txt_Texto.Text = frm_Pedidos_Rapido.txt_Cliente.Text

                Case "frm_Pedidos_Balcao_Cliente"

                    If IsNumeric(frm_Pedidos_Balcao.txt_Cliente.Text) Then Exit Select
                    If Trim(frm_Pedidos_Balcao.txt_Cliente.Text) = "" Then Exit Select

                    X_Pesquisa_Nome_Digitado = True
                    cmb_Campos.SelectedIndex = 1
                    cmb_Metodo.SelectedIndex = 1
                    txt_Texto.Text = frm_Pedidos_Balcao.txt_Cliente.Text

                Case "frm_Orcamentos_Balcao_Cliente"

                    If IsNumeric(frm_Orcamentos_Balcao.txt_Cliente.Text) Then Exit Select
                    If Trim(frm_Orcamentos_Balcao.txt_Cliente.Text) = "" Then Exit Select

                    X_Pesquisa_Nome_Digitado = True
                    cmb_Campos.SelectedIndex = 1
                    cmb_Metodo.SelectedIndex = 1
                    txt_Texto.Text = frm_Orcamentos_Balcao.txt_Cliente.Text

                Case "frm_Outras_Notas_Entidade"

                    If IsNumeric(frm_Outras_Notas.txt_Entidade.Text) Then Exit Select
                    If Trim(frm_Outras_Notas.txt_Entidade.Text) = "" Then Exit Select

                    X_Pesquisa_Nome_Digitado = True
                    cmb_Campos.SelectedIndex = 1
                    cmb_Metodo.SelectedIndex = 1
                    txt_Texto.Text = frm_Outras_Notas.txt_Entidade.Text

                ' frm_Ordem_Servico serves two labels: this one reads txt_Cliente, and
                ' "frm_Ordem_Servico_Terceiro" further down reads txt_Terceiro from the same form.
                Case "frm_Ordem_Servico_Cliente"

                    If IsNumeric(frm_Ordem_Servico.txt_Cliente.Text) Then Exit Select
                    If Trim(frm_Ordem_Servico.txt_Cliente.Text) = "" Then Exit Select

                    X_Pesquisa_Nome_Digitado = True
                    cmb_Campos.SelectedIndex = 1
                    cmb_Metodo.SelectedIndex = 1
                    txt_Texto.Text = frm_Ordem_Servico.txt_Cliente.Text

                Case "frm_Ordem_Servico_Simplificado_Cliente"

                    If IsNumeric(frm_Ordem_Servico_Simplificado.txt_Cliente.Text) Then Exit Select
                    If Trim(frm_Ordem_Servico_Simplificado.txt_Cliente.Text) = "" Then Exit Select

                    X_Pesquisa_Nome_Digitado = True
                    cmb_Campos.SelectedIndex = 1
                    cmb_Metodo.SelectedIndex = 1
                    txt_Texto.Text = frm_Ordem_Servico_Simplificado.txt_Cliente.Text

                Case "frm_Orcamentos_Cliente"

                    If IsNumeric(frm_Orcamentos.txt_Cliente.Text) Then Exit Select
                    If Trim(frm_Orcamentos.txt_Cliente.Text) = "" Then Exit Select

                    X_Pesquisa_Nome_Digitado = True
                    cmb_Campos.SelectedIndex = 1
                    cmb_Metodo.SelectedIndex = 1
                    txt_Texto.Text = frm_Orcamentos.txt_Cliente.Text

                Case "frm_Ordem_Producao"

                    If IsNumeric(frm_Ordem_Producao.txt_Cliente.Text) Then Exit Select
                    If Trim(frm_Ordem_Producao.txt_Cliente.Text) = "" Then Exit Select

                    X_Pesquisa_Nome_Digitado = True
                    cmb_Campos.SelectedIndex = 1
                    cmb_Metodo.SelectedIndex = 1
                    txt_Texto.Text = frm_Ordem_Producao.txt_Cliente.Text

                Case "frm_Ordem_Producao_Terceiros"

                    If IsNumeric(frm_Ordem_Producao_Terceiros.txt_Cliente.Text) Then Exit Select
                    If Trim(frm_Ordem_Producao_Terceiros.txt_Cliente.Text) = "" Then Exit Select

                    X_Pesquisa_Nome_Digitado = True
                    cmb_Campos.SelectedIndex = 1
                    cmb_Metodo.SelectedIndex = 1
                    txt_Texto.Text = frm_Ordem_Producao_Terceiros.txt_Cliente.Text

                Case "frm_Requisicao"

                    If IsNumeric(frm_Requisicao.txt_Cliente.Text) Then Exit Select
                    If Trim(frm_Requisicao.txt_Cliente.Text) = "" Then Exit Select

                    X_Pesquisa_Nome_Digitado = True
                    cmb_Campos.SelectedIndex = 1
                    cmb_Metodo.SelectedIndex = 1
                    txt_Texto.Text = frm_Requisicao.txt_Cliente.Text

                Case "frm_Notas_Faturamento_Cliente"

                    If IsNumeric(frm_Notas_Faturamento.txt_Cliente.Text) Then Exit Select
                    If Trim(frm_Notas_Faturamento.txt_Cliente.Text) = "" Then Exit Select

                    X_Pesquisa_Nome_Digitado = True
                    cmb_Campos.SelectedIndex = 1
                    cmb_Metodo.SelectedIndex = 1
                    txt_Texto.Text = frm_Notas_Faturamento.txt_Cliente.Text

                Case "frm_Notas_Faturamento_Simplificado_Cliente"

                    If IsNumeric(frm_Notas_Faturamento_Simplificado.txt_Cliente.Text) Then Exit Select
                    If Trim(frm_Notas_Faturamento_Simplificado.txt_Cliente.Text) = "" Then Exit Select

                    X_Pesquisa_Nome_Digitado = True
                    cmb_Campos.SelectedIndex = 1
                    cmb_Metodo.SelectedIndex = 1
                    txt_Texto.Text = frm_Notas_Faturamento_Simplificado.txt_Cliente.Text

                ' Supplier fields follow the identical rule: only non-numeric, non-blank text in
                ' txt_Fornecedor starts a name search.
                Case "frm_NotaFiscal_Entrada_Fornecedor"

                    If IsNumeric(frm_NotaFiscal_Entrada.txt_Fornecedor.Text) Then Exit Select
                    If Trim(frm_NotaFiscal_Entrada.txt_Fornecedor.Text) = "" Then Exit Select

                    X_Pesquisa_Nome_Digitado = True
                    cmb_Campos.SelectedIndex = 1
                    cmb_Metodo.SelectedIndex = 1
                    txt_Texto.Text = frm_NotaFiscal_Entrada.txt_Fornecedor.Text

                Case "frm_Compras_Cotacao_Fornecedor"

                    If IsNumeric(frm_Compras_Cotacao.txt_Fornecedor.Text) Then Exit Select
                    If Trim(frm_Compras_Cotacao.txt_Fornecedor.Text) = "" Then Exit Select

                    X_Pesquisa_Nome_Digitado = True
                    cmb_Campos.SelectedIndex = 1
                    cmb_Metodo.SelectedIndex = 1
                    txt_Texto.Text = frm_Compras_Cotacao.txt_Fornecedor.Text

                Case "frm_Compras_Ordem_Compra_Fornecedor"

                    If IsNumeric(frm_Compras_Ordem_Compra.txt_Fornecedor.Text) Then Exit Select
                    If Trim(frm_Compras_Ordem_Compra.txt_Fornecedor.Text) = "" Then Exit Select

                    X_Pesquisa_Nome_Digitado = True
                    cmb_Campos.SelectedIndex = 1
                    cmb_Metodo.SelectedIndex = 1
                    txt_Texto.Text = frm_Compras_Ordem_Compra.txt_Fornecedor.Text

                Case "frm_Compras_Sugestao_Fornecedor"

                    If IsNumeric(frm_Compras_Sugestao.txt_Fornecedor.Text) Then Exit Select
                    If Trim(frm_Compras_Sugestao.txt_Fornecedor.Text) = "" Then Exit Select

                    X_Pesquisa_Nome_Digitado = True
                    cmb_Campos.SelectedIndex = 1
                    cmb_Metodo.SelectedIndex = 1
                    txt_Texto.Text = frm_Compras_Sugestao.txt_Fornecedor.Text

                ' Carrier search uses txt_Transportador on the NFe management form under the same
                ' rule.
                Case "frm_NFe_Gerenciamento_Transportador"

                    If IsNumeric(frm_NFe_Gerenciamento.txt_Transportador.Text) Then Exit Select
                    If Trim(frm_NFe_Gerenciamento.txt_Transportador.Text) = "" Then Exit Select

                    X_Pesquisa_Nome_Digitado = True
                    cmb_Campos.SelectedIndex = 1
                    cmb_Metodo.SelectedIndex = 1
                    txt_Texto.Text = frm_NFe_Gerenciamento.txt_Transportador.Text

                ' This branch starts no search; it only reads the service-order configuration into
                ' X_Tecnico_Vendedor for later use by other code.
                Case "frm_Ordem_Servico_Servicos"

                    Dim Dt_Config_OS As New DataSet
                    ' The DataSet built on the line above is replaced at once by the one returned
                    ' here.
                    Dt_Config_OS = Get_Configuracoes_OS()

                    ' Tables and rows are both counted before row 0 is read; with no table or no
                    ' row, X_Tecnico_Vendedor keeps whatever value it already had.
                    If Dt_Config_OS.Tables.Count > 0 Then
                        If Dt_Config_OS.Tables(0).Rows.Count > 0 Then
                            ' Only the first row's X_TECNICO_VENDEDOR column is used, turned into
                            ' a string with ToString.
                            X_Tecnico_Vendedor = Dt_Config_OS.Tables(0).Rows(0)("X_TECNICO_VENDEDOR").ToString
                        End If
                    End If

                Case "frm_Ordem_Servico_Terceiro"

                    ' Same form as the "frm_Ordem_Servico_Cliente" branch, but the value comes
                    ' from the third-party text box.
                    If IsNumeric(frm_Ordem_Servico.txt_Terceiro.Text) Then Exit Select
                    If Trim(frm_Ordem_Servico.txt_Terceiro.Text) = "" Then Exit Select

                    X_Pesquisa_Nome_Digitado = True
                    cmb_Campos.SelectedIndex = 1
                    cmb_Metodo.SelectedIndex = 1
                    txt_Texto.Text = frm_Ordem_Servico.txt_Terceiro.Text

                Case "frm_Ordem_Servico_Simplificado_Terceiro"

                    If IsNumeric(frm_Ordem_Servico_Simplificado.txt_Terceiro.Text) Then Exit Select
                    If Trim(frm_Ordem_Servico_Simplificado.txt_Terceiro.Text) = "" Then Exit Select

                    X_Pesquisa_Nome_Digitado = True
                    cmb_Campos.SelectedIndex = 1
                    cmb_Metodo.SelectedIndex = 1
                    txt_Texto.Text = frm_Ordem_Servico_Simplificado.txt_Terceiro.Text

                Case "frm_Notas_Faturamento_NFSe_Cliente"

                    If IsNumeric(frm_Notas_Faturamento_NFSe.txt_Cliente.Text) Then Exit Select
                    If Trim(frm_Notas_Faturamento_NFSe.txt_Cliente.Text) = "" Then Exit Select

                    X_Pesquisa_Nome_Digitado = True
                    cmb_Campos.SelectedIndex = 1
                    cmb_Metodo.SelectedIndex = 1
                    txt_Texto.Text = frm_Notas_Faturamento_NFSe.txt_Cliente.Text

                Case "frm_Financeiro_Conciliacao_Extrato_Manual"

                    If IsNumeric(frm_Financeiro_Conciliacao_Extrato_Manual.txt_Entidade.Text) Then Exit Select
                    If Trim(frm_Financeiro_Conciliacao_Extrato_Manual.txt_Entidade.Text) = "" Then Exit Select

                    X_Pesquisa_Nome_Digitado = True
                    cmb_Campos.SelectedIndex = 1
                    cmb_Metodo.SelectedIndex = 1
                    txt_Texto.Text = frm_Financeiro_Conciliacao_Extrato_Manual.txt_Entidade.Text

                ' One form, frmAcertoFinanceiroPesquisaTitulosCheques, feeds three labels, each
                ' reading a different text box: entity, seller and main seller.
                Case "frmAcertoFinanceiroPesquisaTitulosChequesEntidade"

                    If IsNumeric(frmAcertoFinanceiroPesquisaTitulosCheques.txt_Entidade.Text) Then Exit Select
                    ' String.IsNullOrEmpty, unlike the Trim checks in earlier branches, does not
                    ' treat whitespace-only text as empty, so text made only of spaces is not
                    ' stopped by this test.
                    If String.IsNullOrEmpty(frmAcertoFinanceiroPesquisaTitulosCheques.txt_Entidade.Text) Then Exit Select

                    X_Pesquisa_Nome_Digitado = True
                    cmb_Campos.SelectedIndex = 1
                    cmb_Metodo.SelectedIndex = 1
                    txt_Texto.Text = frmAcertoFinanceiroPesquisaTitulosCheques.txt_Entidade.Text

                ' Same as the entity branch above but reads txtVendedor.
                Case "frmAcertoFinanceiroPesquisaTitulosChequesVendedor"

                    If IsNumeric(frmAcertoFinanceiroPesquisaTitulosCheques.txtVendedor.Text) Then Exit Select
                    If String.IsNullOrEmpty(frmAcertoFinanceiroPesquisaTitulosCheques.txtVendedor.Text) Then Exit Select

                    X_Pesquisa_Nome_Digitado = True
                    cmb_Campos.SelectedIndex = 1
                    cmb_Metodo.SelectedIndex = 1
                    txt_Texto.Text = frmAcertoFinanceiroPesquisaTitulosCheques.txtVendedor.Text

                ' Same again, reading txtVendedorPrincipal.
                Case "frmAcertoFinanceiroPesquisaTitulosChequesVendedorPrincipal"

                    If IsNumeric(frmAcertoFinanceiroPesquisaTitulosCheques.txtVendedorPrincipal.Text) Then Exit Select
                    If String.IsNullOrEmpty(frmAcertoFinanceiroPesquisaTitulosCheques.txtVendedorPrincipal.Text) Then Exit Select

                    X_Pesquisa_Nome_Digitado = True
                    cmb_Campos.SelectedIndex = 1
                    cmb_Metodo.SelectedIndex = 1
                    txt_Texto.Text = frmAcertoFinanceiroPesquisaTitulosCheques.txtVendedorPrincipal.Text

                ' These two callers get no preset search; they only let the result grid select
                ' several rows at once instead of one.
                Case "frmManutencaoTabelasContabeis"

                    Me.dgv_Pesquisa.MultiSelect = True

                Case "frm_Montagem_Cargas_Detalhamento_Vendedor"

                    Me.dgv_Pesquisa.MultiSelect = True

                ' Both exit tests are joined with OrElse in one line, so IsNullOrEmpty is checked
                ' only when the text is not numeric; whitespace-only text is not treated as empty
                ' here either.
                Case "frm_Painel_Gerencial"

                    If IsNumeric(frm_Painel_Gerencial.txt_Vendedor.Text) OrElse String.IsNullOrEmpty(frm_Painel_Gerencial.txt_Vendedor.Text) Then Exit Select

                    X_Pesquisa_Nome_Digitado = True
                    cmb_Campos.SelectedIndex = 1
                    cmb_Metodo.SelectedIndex = 1
                    txt_Texto.Text = frm_Painel_Gerencial.txt_Vendedor.Text

                Case "DeclaracaoImportacaoImportarView_Fornecedor"

                    ' Combines the numeric test and the Trim blank test in one OrElse condition,
                    ' so space-only supplier text exits as in the earlier Trim branches.
                    If IsNumeric(DeclaracaoImportacaoImportarView.txtFornecedor.Text) OrElse Trim(DeclaracaoImportacaoImportarView.txtFornecedor.Text) = "" Then Exit Select

                    X_Pesquisa_Nome_Digitado = True
                    cmb_Campos.SelectedIndex = 1
                    cmb_Metodo.SelectedIndex = 1
                    txt_Texto.Text = DeclaracaoImportacaoImportarView.txtFornecedor.Text

            End Select

            ' The flag is read but never cleared in this handler, so a True value already set
            ' elsewhere before Shown also triggers the search, even when no branch above set it.
            If X_Pesquisa_Nome_Digitado = True Then

                ' The search runs after the combos and txt_Texto have been filled by the branch,
                ' so it uses index 1 in both combos and the caller's text.
                Pesquisar()

            End If

        Catch ex As Exception

            ' The error text joins the exception message, a new line, the label "Natureza do
            ' Evento: " and this method's name found through reflection, and goes to Trata_Erros
            ' with the form's Name.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)

        End Try

    End Sub

End Class
