' Event handlers for a requisition maintenance form: date-field validation, lookups that fill a
' code textbox and its description label, and batch finalization of the requisitions selected in a
' grid. Each lookup can start in two ways: the field's Validating handler passes the typed text to
' BuscaNomePesquisaSecundaria, or a search button opens frmPesquisaPadraoPraticagem as a modal
' dialog. Every search button follows the same order: store the form name in frm_Nome, reset the
' shared Codigo_Pesquisado to zero, build the SELECT and a ParametrosPesquisa with grid columns,
' table and optional filter, show the dialog, then fill the field only if Codigo_Pesquisado came
' back above zero. Exceptions in the handlers go to Trata_Erros with the current method's name
' appended.
Imports System.ComponentModel
Imports System.Text
Imports DataSet_Base
Imports Mivorio.Empresarial.Bibliotecas.Enumerados

Partial Public Class FrmManutencaoRequisicao
    Inherits System.Windows.Forms.Form

    Private Sub ConfigurarCamposTelaClick(sender As Object, e As EventArgs) Handles btn_Configura_Campos.Click
        Try
            ' Records this form's name in the shared frm_Nome before the field configuration form
            ' opens, the same step the search buttons take before their dialogs.
            frm_Nome = Me.Name

            Centra_Pesquisa_Sem_Maximizar(frm_Configuracao_Campos)
        Catch ex As Exception
            ' This handler passes an empty string as the form name to Trata_Erros, while the other
            ' handlers in this class pass Me.Name.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub


    Private Sub btnAtalhos_Click(sender As Object, e As EventArgs) Handles btnAtalhos.Click
    End Sub


    Private Sub btnPermissoes_Click(sender As Object, e As EventArgs) Handles btnPermissoes.Click
    End Sub

    Private Sub btnSair_Click(sender As Object, e As EventArgs) Handles btnSair.Click
        Me.Close()
    End Sub

    Private Sub txtDataInicial_Validating(sender As Object, e As CancelEventArgs) Handles txtDataInicial.Validating
        ' An empty or blank start date skips validation, so e.Cancel stays False and focus can
        ' leave the field.
        If Not String.IsNullOrEmpty(txtDataInicial.Text.Trim()) Then
            ' Setting e.Cancel to True keeps focus in the textbox until the date passes
            ' ValidarDataTextBox.
            e.Cancel = Not ValidarDataTextBox(sender, False)

            If e.Cancel = False Then
                ' A valid start date is copied into the end date and replaces whatever was there.
                ' For example, entering a start date after an end date was already typed resets
                ' the range to a single day.
                txtDataFinal.Text = txtDataInicial.Text
            End If
        End If
    End Sub

    Private Sub txtDataFinal_Validating(sender As Object, e As CancelEventArgs) Handles txtDataFinal.Validating
        ' The text is read through sender cast to TextBox, so this handler only works on TextBox
        ' controls. As with the start date, blank input is not validated.
        If Not String.IsNullOrEmpty(CType(sender, TextBox).Text.Trim()) Then
            e.Cancel = Not ValidarDataTextBox(sender, False)
        End If
    End Sub

    Private Sub txtEntidade_Validating(sender As Object, e As CancelEventArgs) Handles txtEntidade.Validating
        Try
            ' The typed text goes to BuscaNomePesquisaSecundaria with no extra filter, the
            ' DS_ENTIDADE column for the label and CD_ENTIDADE as the key.
            Call BuscaNomePesquisaSecundaria(txtEntidade.Text, "TBL_ENTIDADES", lblEntidade, txtEntidade, "DS_ENTIDADE", "CD_ENTIDADE", "", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtVendedor_Validating(sender As Object, e As CancelEventArgs) Handles txtVendedor.Validating
        Try
            ' The filter keeps only sellers (X_VENDEDOR = 1) that have no branch list or whose
            ' branch list holds the current Codigo_Filial. The list has its spaces removed and is
            ' wrapped in semicolons before the LIKE. For example, '1; 13' becomes ';1;13;'. It
            ' matches '%;13;%' for branch 13 but not '%;3;%' for branch 3, so a branch code never
            ' matches part of a longer code.
            Call BuscaNomePesquisaSecundaria(txtVendedor.Text, "TBL_ENTIDADES", lblVendedor, txtVendedor, "DS_ENTIDADE", "CD_ENTIDADE",
                                             $"(X_VENDEDOR = 1) AND (DS_FILIAL_ENTIDADE IS NULL OR DS_FILIAL_ENTIDADE LIKE '' OR (';' + REPLACE(DS_FILIAL_ENTIDADE, ' ', '') + ';') LIKE '%;{Codigo_Filial};%')", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtCarteira_Validating(sender As Object, e As CancelEventArgs) Handles txtCarteira.Validating
        Try
            Call BuscaNomePesquisaSecundaria(txtCarteira.Text, "TBL_FINANCEIRO_CARTEIRA", lblCarteira, txtCarteira, "DS_CARTEIRA", "CD_CARTEIRA", "", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtFormaPagamento_Validating(sender As Object, e As CancelEventArgs) Handles txtFormaPagamento.Validating
        Try
            Call BuscaNomePesquisaSecundaria(txtFormaPagamento.Text, "TBL_FINANCEIRO_FORMAS_PAGAMENTO", lblFormaPagamento, txtFormaPagamento, "DS_FORMA_PAGAMENTO", "CD_FORMA_PAGAMENTO", "", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtRequisicao_Validating(sender As Object, e As CancelEventArgs) Handles txtRequisicao.Validating
        Try
            ' CD_REQUISICAO is passed as both the description column and the key column, so the
            ' label shows the requisition code itself rather than a name.
            Call BuscaNomePesquisaSecundaria(txtRequisicao.Text, "SEL_REQUISICAO", lblRequisicao, txtRequisicao, "CD_REQUISICAO", "CD_REQUISICAO", "", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnCarteira_Click(sender As Object, e As EventArgs) Handles btnCarteira.Click
        Try
            frm_Nome = Me.Name
            ' The reset to zero means a dialog closed without a choice leaves no code from an
            ' earlier lookup, and the check below then skips filling the field.
            Codigo_Pesquisado = 0

            Dim sql As New StringBuilder
            sql.AppendLine("SELECT DS_CARTEIRA")
            sql.AppendLine(vbTab & " , CD_CARTEIRA")
            sql.AppendLine("FROM TBL_FINANCEIRO_CARTEIRA")

            Dim parametrosDePesquisa = New ParametrosPesquisa With {
                .tituloFormulario = "Pesquisa Carteira"
            }

            ' Each call adds one grid column to the search dialog: a header caption, then the
            ' source column name from the SELECT above.
            parametrosDePesquisa.AdicionarColunaGrid("Código", "CD_CARTEIRA", False, 80, True, False, DataGridViewContentAlignment.NotSet)
            parametrosDePesquisa.AdicionarColunaGrid("Carteira", "DS_CARTEIRA", True, 200, True, True, DataGridViewContentAlignment.NotSet)

            parametrosDePesquisa.tabelaPesquisa = "TBL_FINANCEIRO_CARTEIRA"
            parametrosDePesquisa.sqlPesquisa = sql.ToString()

            Dim frmPesquisa As New frmPesquisaPadraoPraticagem(parametrosDePesquisa, 0)
            sql = Nothing
            frmPesquisa.ShowDialog()
            ' ShowDialog does not dispose the form when it closes, so it is disposed explicitly
            ' once the modal call returns.
            frmPesquisa.Dispose()

            If Codigo_Pesquisado > 0 Then
                ' Here the selected numeric code is passed, together with True for the first flag.
                ' The Validating handlers pass the typed text and False.
                Call BuscaNomePesquisaSecundaria(Codigo_Pesquisado, "TBL_FINANCEIRO_CARTEIRA", lblCarteira, txtCarteira, "DS_CARTEIRA", "CD_CARTEIRA", "", True, False)
                ' The main form's ErrorProvider receives an empty message for this field once a
                ' code has been picked from the list.
                Call Provider_Erro(frm_Principal.ErrorProvider, txtCarteira, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnFormaPagamento_Click(sender As Object, e As EventArgs) Handles btnFormaPagamento.Click
        Try
            frm_Nome = Me.Name
            Codigo_Pesquisado = 0

            Dim sql As New StringBuilder
            ' The SELECT has no WHERE clause and ParametrosPesquisa gets no filter, so the dialog
            ' is given every payment method in the table.
            sql.AppendLine("SELECT CD_FORMA_PAGAMENTO")
            sql.AppendLine(vbTab & " , DS_FORMA_PAGAMENTO")
            sql.AppendLine("FROM TBL_FINANCEIRO_FORMAS_PAGAMENTO")

            Dim parametrosDePesquisa = New ParametrosPesquisa With {
                .tituloFormulario = "Pesquisa Formas de Pagamento"
            }

            parametrosDePesquisa.AdicionarColunaGrid("Código", "CD_FORMA_PAGAMENTO", False, 80, True, False, DataGridViewContentAlignment.NotSet)
            parametrosDePesquisa.AdicionarColunaGrid("Forma de Pagamento", "DS_FORMA_PAGAMENTO", True, 200, True, True, DataGridViewContentAlignment.NotSet)

            parametrosDePesquisa.tabelaPesquisa = "TBL_FINANCEIRO_FORMAS_PAGAMENTO"
            parametrosDePesquisa.sqlPesquisa = sql.ToString()

            Dim frmPesquisa As New frmPesquisaPadraoPraticagem(parametrosDePesquisa, 0)
            sql = Nothing
            frmPesquisa.ShowDialog()
            frmPesquisa.Dispose()

            If Codigo_Pesquisado > 0 Then
                Call BuscaNomePesquisaSecundaria(Codigo_Pesquisado, "TBL_FINANCEIRO_FORMAS_PAGAMENTO", lblFormaPagamento, txtFormaPagamento, "DS_FORMA_PAGAMENTO", "CD_FORMA_PAGAMENTO", "", True, False)
                Call Provider_Erro(frm_Principal.ErrorProvider, txtFormaPagamento, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnEntidade_Click(sender As Object, e As EventArgs) Handles btnEntidade.Click
        Try
            frm_Nome = Me.Name
            Codigo_Pesquisado = 0

            Dim sql As New StringBuilder
            ' CD_ENTIDADE is qualified with the table name, while the other columns are not. The
            ' grid columns added below refer to all four by their plain names.
            sql.AppendLine("SELECT TBL_ENTIDADES.CD_ENTIDADE,")
            sql.AppendLine("       DS_ENTIDADE,")
            sql.AppendLine("       NR_CREA,")
            sql.AppendLine("       NR_CPFCNPJ")
            sql.AppendLine("FROM TBL_ENTIDADES")

            Dim parametrosDePesquisa = New ParametrosPesquisa With {
                .tituloFormulario = "Pesquisa Responsável Técnico"
            }

            parametrosDePesquisa.AdicionarColunaGrid("Código", "CD_ENTIDADE", False, 80, True, False, DataGridViewContentAlignment.NotSet)
            parametrosDePesquisa.AdicionarColunaGrid("Entidade", "DS_ENTIDADE", True, 200, True, True, DataGridViewContentAlignment.NotSet)
            parametrosDePesquisa.AdicionarColunaGrid("CREA", "NR_CREA", False, 200, False, False, DataGridViewContentAlignment.NotSet)
            parametrosDePesquisa.AdicionarColunaGrid("CPF/CNPJ", "NR_CPFCNPJ", False, 200, False, False, DataGridViewContentAlignment.NotSet)

            parametrosDePesquisa.tabelaPesquisa = "TBL_ENTIDADES"
            ' The same semicolon-wrapped branch match as the seller lookup is applied, but here it
            ' requires X_CLIENTE = 1. It is set as filtroSqlPesquisa rather than being appended to
            ' sqlPesquisa.
            parametrosDePesquisa.filtroSqlPesquisa = $"(X_CLIENTE = 1) AND (DS_FILIAL_ENTIDADE IS NULL OR DS_FILIAL_ENTIDADE LIKE '' OR (';' + REPLACE(DS_FILIAL_ENTIDADE, ' ', '') + ';') LIKE '%;{Codigo_Filial};%')"
            parametrosDePesquisa.sqlPesquisa = sql.ToString()

            Dim frmPesquisa As New frmPesquisaPadraoPraticagem(parametrosDePesquisa, 0)
            sql = Nothing
            frmPesquisa.ShowDialog()
            frmPesquisa.Dispose()

            If Codigo_Pesquisado > 0 Then
                ' Reached only when the dialog left a positive code. The description is then
                ' loaded without the client filter used in the search grid.
                Call BuscaNomePesquisaSecundaria(Codigo_Pesquisado, "TBL_ENTIDADES", lblEntidade, txtEntidade, "DS_ENTIDADE", "CD_ENTIDADE", "", True, False)
                Call Provider_Erro(frm_Principal.ErrorProvider, txtEntidade, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnVendedor_Click(sender As Object, e As EventArgs) Handles btnVendedor.Click
        Try
            frm_Nome = Me.Name
            Codigo_Pesquisado = 0

            Dim sql As New StringBuilder
            sql.AppendLine("SELECT TBL_ENTIDADES.CD_ENTIDADE,")
            sql.AppendLine("       DS_ENTIDADE,")
            sql.AppendLine("       NR_CREA,")
            sql.AppendLine("       NR_CPFCNPJ")
            sql.AppendLine("FROM TBL_ENTIDADES")

            Dim parametrosDePesquisa = New ParametrosPesquisa With {
                .tituloFormulario = "Pesquisa Responsável Técnico"
            }

            parametrosDePesquisa.AdicionarColunaGrid("Código", "CD_ENTIDADE", False, 80, True, False, DataGridViewContentAlignment.NotSet)
            parametrosDePesquisa.AdicionarColunaGrid("Entidade", "DS_ENTIDADE", True, 200, True, True, DataGridViewContentAlignment.NotSet)
            parametrosDePesquisa.AdicionarColunaGrid("CREA", "NR_CREA", False, 200, False, False, DataGridViewContentAlignment.NotSet)
            parametrosDePesquisa.AdicionarColunaGrid("CPF/CNPJ", "NR_CPFCNPJ", False, 200, False, False, DataGridViewContentAlignment.NotSet)

            parametrosDePesquisa.tabelaPesquisa = "TBL_ENTIDADES"
            ' Only the flag differs from the entity search: X_VENDEDOR = 1 instead of X_CLIENTE =
            ' 1, with the same branch-list match.
            parametrosDePesquisa.filtroSqlPesquisa = $"(X_VENDEDOR = 1) AND (DS_FILIAL_ENTIDADE IS NULL OR DS_FILIAL_ENTIDADE LIKE '' OR (';' + REPLACE(DS_FILIAL_ENTIDADE, ' ', '') + ';') LIKE '%;{Codigo_Filial};%')"
            parametrosDePesquisa.sqlPesquisa = sql.ToString()

            Dim frmPesquisa As New frmPesquisaPadraoPraticagem(parametrosDePesquisa, 0)
            sql = Nothing
            frmPesquisa.ShowDialog()
            frmPesquisa.Dispose()

            If Codigo_Pesquisado > 0 Then
                Call BuscaNomePesquisaSecundaria(Codigo_Pesquisado, "TBL_ENTIDADES", lblVendedor, txtVendedor, "DS_ENTIDADE", "CD_ENTIDADE", "", True, False)
                Call Provider_Erro(frm_Principal.ErrorProvider, txtVendedor, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnPesRequisicao_Click(sender As Object, e As EventArgs) Handles btnPesRequisicao.Click
        Try
            frm_Nome = Me.Name
            Codigo_Pesquisado = 0

            ' The initial capacity of 352 characters only pre-sizes the builder; the query grows
            ' beyond it if needed.
            Dim sql As New StringBuilder(352)
            ' DISTINCT is needed because the inner join to TBL_REQUISICAO_ITENS yields one row per
            ' item. A requisition with three items would otherwise appear three times in the grid.
            sql.AppendLine("SELECT DISTINCT SEL_REQUISICAO.CD_REQUISICAO, CD_FILIAL, CD_ENTIDADE, ")
            sql.AppendLine("DS_ENTIDADE, DS_FANTASIA, ")
            sql.AppendLine("CD_FUNCIONARIO, DS_FUNCIONARIO, ")
            sql.AppendLine("DT_EMISSAO, DS_REQUISITANTE, ")
            ' CD_REQUISICAO appears in both joined sources, as the ON clause shows, so it has to
            ' be qualified with SEL_REQUISICAO.
            sql.AppendLine("SEL_REQUISICAO.VL_TOTAL FROM DBO.SEL_REQUISICAO")
            sql.AppendLine("INNER JOIN TBL_REQUISICAO_ITENS")
            sql.AppendLine("ON SEL_REQUISICAO.CD_REQUISICAO = TBL_REQUISICAO_ITENS.CD_REQUISICAO")

            Dim parametrosDePesquisa = New ParametrosPesquisa With {
                .tituloFormulario = "Pesquisa Requisição"
            }

            parametrosDePesquisa.AdicionarColunaGrid("Código", "CD_REQUISICAO", False, 80, True, False, DataGridViewContentAlignment.NotSet)
            parametrosDePesquisa.AdicionarColunaGrid("Filial", "CD_FILIAL", True, 80, True, False, DataGridViewContentAlignment.NotSet)
            parametrosDePesquisa.AdicionarColunaGrid("Entidade", "DS_ENTIDADE", False, 400, True, True, DataGridViewContentAlignment.NotSet)
            parametrosDePesquisa.AdicionarColunaGrid("Nome Fantasia", "DS_FANTASIA", False, 400, True, True, DataGridViewContentAlignment.NotSet)
            parametrosDePesquisa.AdicionarColunaGrid("Código Funcionário", "CD_FUNCIONARIO", False, 80, True, False, DataGridViewContentAlignment.NotSet)
            parametrosDePesquisa.AdicionarColunaGrid("Nome Funcionário", "DS_FUNCIONARIO", False, 400, True, True, DataGridViewContentAlignment.NotSet)
            parametrosDePesquisa.AdicionarColunaGrid("Data Emissão", "DT_EMISSAO", False, 80, True, True, DataGridViewContentAlignment.NotSet)
            parametrosDePesquisa.AdicionarColunaGrid("Requisitante", "DS_REQUISITANTE", False, 400, True, True, DataGridViewContentAlignment.NotSet)

            parametrosDePesquisa.tabelaPesquisa = "SEL_REQUISICAO"
            ' The filter limits the list to the current branch and to status 1. It also requires
            ' at least one item with a positive quantity, because rows of items with zero or
            ' negative quantity are removed before DISTINCT applies.
            parametrosDePesquisa.filtroSqlPesquisa = $"CD_FILIAL = {Codigo_Filial} AND CD_STATUS = 1 AND TBL_REQUISICAO_ITENS.NR_QUANTIDADE > 0"
            parametrosDePesquisa.sqlPesquisa = sql.ToString()

            Dim frmPesquisa As New frmPesquisaPadraoPraticagem(parametrosDePesquisa, 0)
            sql = Nothing
            frmPesquisa.ShowDialog()
            frmPesquisa.Dispose()

            If Codigo_Pesquisado > 0 Then
                ' As in the Validating handler, the code column serves as both key and
                ' description, so lblRequisicao shows the chosen code.
                Call BuscaNomePesquisaSecundaria(Codigo_Pesquisado, "SEL_REQUISICAO", lblRequisicao, txtRequisicao, "CD_REQUISICAO", "CD_REQUISICAO", "", True, False)
                Call Provider_Erro(frm_Principal.ErrorProvider, txtRequisicao, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the caller data from one grid row by reading the cells named RequisicaoCodigo,
    ''' RequisicaoCodigoOrdemServico and RequisicaoCodigoOperacao, and adds this form's name.
    ''' Looking up a cell name the grid lacks throws ArgumentException.
    ''' </summary>
    Private Function CarregarDadosConstrutoresOrdemServicoRequisicaoCaller(row As DataGridViewRow) As DadosConstrutoresValidarOrdemServicoRequisicao.DadosConstrutoresValidarOrdemServicoRequisicaoCaller
        Return _
            New DadosConstrutoresValidarOrdemServicoRequisicao.DadosConstrutoresValidarOrdemServicoRequisicaoCaller With
            {
                .Lbl_Cod = CType(row.Cells("RequisicaoCodigo").Value, String),
                .Txt_Ordem_Servico = row.Cells("RequisicaoCodigoOrdemServico").Value.ToString(),
                .Cmb_Operacao = row.Cells("RequisicaoCodigoOperacao").Value.ToString(),
                .NomeFormulario = Me.Name
            }
    End Function

    Private Sub FinalizarRequisicoes()
        ' This call sits outside the Try, so an exception thrown while reading the selection goes
        ' to the caller instead of Trata_Erros. It also happens before the Finally block exists.
        Dim requisicoes As List(Of Integer) = ObterRequisicoesSelecionadas()

        Try
            ' With nothing selected the user is warned and the sub exits. The Finally block still
            ' runs, but its count check skips the refresh.
            If requisicoes.Count = 0 Then
                MsgBox("Nenhum relatório foi selecionado.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' The requisitions are finalized one at a time in list order. An exception stops the
            ' loop, so later ones stay unfinalized. For example, with three selected and the
            ' second failing, only the first is finalized, then the error is reported.
            For Each requisicao As Integer In requisicoes
                Call FinalizarRequisicao(requisicao)
            Next

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        Finally
            ' The refresh runs whenever something was selected, even after a failure partway
            ' through, so the grid reflects the requisitions that were already finalized.
            If requisicoes.Count > 0 Then Call Pesquisar()
        End Try
    End Sub

End Class
