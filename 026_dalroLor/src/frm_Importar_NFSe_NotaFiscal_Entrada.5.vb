' Validates and looks up the fields of the NFS-e entry import form, opens the search dialogs that
' fill them, and resolves the purchase order field. Most lookup fields share ValidarCampoGenerico,
' which trims the text, clears the field's mark on frm_Principal.ErrorProvider, runs a SQL
' template with the typed code and shows the returned description in the paired label.
' ValidarDadosParaImportacao runs before an import. It checks the numeric required fields, then
' the conditional fields, then the marks left by the field validators (via
' Verifica_ErrorProvider), then the selected notes' suppliers, and finally asks the user to
' confirm. Each search launcher sets the shared frm_Nome before calling Centra_Pesquisa.
Imports System.ComponentModel
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.Repositorio.Repositorios
Imports Mivorio.Empresarial.Services.NfseService
Imports System.Net.NetworkInformation
Imports Mivorio.Empresarial.Dominio.Enumeracoes
Imports Mivorio.Empresarial.Dominio.Entidades
Imports Mivorio.Empresarial.Dominio.Entidades.ImportacaoNfseNotaEntrada
Imports Microsoft.VisualBasic.ApplicationServices

Partial Public Class frm_Importar_NFSe_NotaFiscal_Entrada
    Inherits System.Windows.Forms.Form

#Region "Validações"
    ''' <summary>
    ''' Accepts only active payment methods flagged as purchase-only (X_SOMENTE_COMPRA = 1).
    ''' </summary>
    Private Sub ValidarCampoFormaPagamento(e As CancelEventArgs)
        Dim sql = "SELECT DS_FORMA_PAGAMENTO FROM TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = {0} AND X_ATIVO = 1 AND X_SOMENTE_COMPRA = 1"
        ValidarCampoGenerico(txtFormaPagamento, lblFormaPagamento, e, sql, "Forma de Pagamento")
    End Sub

    ''' <summary>
    ''' The query template must contain {0}, which receives the trimmed text. With campoObrigatorio
    ''' False, the empty, numeric and not-found checks are all skipped, so only the label is
    ''' refreshed. The outcome is signalled through the error provider mark, which
    ''' ValidarDadosParaImportacao later detects.
    ''' </summary>
    Private Sub ValidarCampoGenerico(txt As TextBox, lbl As Label, e As CancelEventArgs, query As String, nomeCampo As String, Optional campoObrigatorio As Boolean = True)
        ' Writes the trimmed value back, so "  12 " becomes "12" both in the box and in the query.
        txt.Text = txt.Text.Trim()
        ' Clears the previous mark first, so a corrected value loses its old error.
        Provider_Erro(frm_Principal.ErrorProvider, txt, "", ErrorIconAlignment.MiddleLeft)
        lbl.Text = ""

        If campoObrigatorio AndAlso String.IsNullOrWhiteSpace(txt.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, txt, $"O campo {nomeCampo} é obrigatório.", ErrorIconAlignment.MiddleLeft)
            Exit Sub
        End If

        ' This is reached only with non-blank text, so a value like "12a" stops here before any
        ' query runs.
        If campoObrigatorio AndAlso Not IsNumeric(txt.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, txt, $"O código do {nomeCampo} deve ser numérico.", ErrorIconAlignment.MiddleLeft)
            Exit Sub
        End If

        frm_Principal.st_Status.Text = $"Aguarde... Pesquisando {nomeCampo}."
        ' Lets the status text repaint before the blocking database call.
        Application.DoEvents()
        ' The lookup falls back to "" when nothing is found, so an empty label means the code has
        ' no matching row.
        lbl.Text = retornarValorConsulta(Of String)(String.Format(query, txt.Text), "", False)

        If campoObrigatorio AndAlso String.IsNullOrEmpty(lbl.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, txt, $"Nenhum(a) {nomeCampo} encontrado(a) com este código.", ErrorIconAlignment.MiddleLeft)
        End If
    End Sub

    ''' <summary>
    ''' Only active records with CD_TRANSACAO = 1 are accepted.
    ''' </summary>
    Private Sub ValidarCampoNaturezaEstoque(e As CancelEventArgs)
        Dim sql = "SELECT DS_CME FROM TBL_CME WHERE CD_CME = {0} AND X_ATIVO = 1 AND CD_TRANSACAO = 1"
        ValidarCampoGenerico(txtNaturezaEstoque, lblNaturezaEstoque, e, sql, "Natureza de Estoque")
    End Sub

    ''' <summary>
    ''' Uses the same query as the plain stock nature field, but writes to the retained-tax
    ''' controls.
    ''' </summary>
    Private Sub ValidarCampoNaturezaEstoqueRetido(e As CancelEventArgs)
        Dim sql = "SELECT DS_CME FROM TBL_CME WHERE CD_CME = {0} AND X_ATIVO = 1 AND CD_TRANSACAO = 1"
        ValidarCampoGenerico(txtNaturezaEstoqueRetido, lblNaturezaEstoqueRetido, e, sql, "Natureza de Estoque (Retido)")
    End Sub

    ''' <summary>
    ''' Checks only that both Zen dates parse. It stops at the first failure, so at most one of the
    ''' two boxes is marked per call.
    ''' </summary>
    Private Function ValidarCamposConsultaZen() As Boolean
        Provider_Erro(frm_Principal.ErrorProvider, txt_dataInicialZen, "", ErrorIconAlignment.MiddleLeft)
        Provider_Erro(frm_Principal.ErrorProvider, txt_dataFinalZen, "", ErrorIconAlignment.MiddleLeft)

        If Not IsDate(txt_dataInicialZen.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_dataInicialZen, "A data inicial deve ser preenchida e válida.", ErrorIconAlignment.MiddleLeft)
            Return False
        ElseIf Not IsDate(txt_dataFinalZen.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_dataFinalZen, "A data final deve ser preenchida e válida.", ErrorIconAlignment.MiddleLeft)
            Return False
        End If

        Return True
    End Function

    Private Sub ValidarCampoServico(e As CancelEventArgs)
        ' When Variaveis.X_Controlar_Estoque_Servicos is True, any active material is accepted;
        ' otherwise the extra filter limits the lookup to service items.
        Dim condicaoServico = If(Variaveis.X_Controlar_Estoque_Servicos, "", "AND X_SERVICO = 1")
        ' The doubled braces survive this Format as {0}, so the template still has a slot for
        ' ValidarCampoGenerico; with the filter active it ends in "X_ATIVO = 1 AND X_SERVICO = 1".
        Dim sql = String.Format("SELECT DS_MATERIAL FROM TBL_MATERIAIS WHERE CD_MATERIAL = {{0}} AND X_ATIVO = 1 {0}", condicaoServico)

        ValidarCampoGenerico(txtServico, lblServico, e, sql, "Serviço")
    End Sub

    Private Sub ValidarCampoSubGrupo(e As CancelEventArgs)
        Dim sql = "SELECT DS_SUBGRUPO FROM DBO.TBL_MATERIAIS_SUBGRUPO WHERE CD_SUBGRUPO = {0}"
        ValidarCampoGenerico(txt_SubGrupo, lbl_SubGrupo, e, sql, "Sub-Grupo")
    End Sub


    ''' <summary>
    ''' Does not use the generic routine. Non-numeric or empty text just clears the label and the
    ''' mark. A numeric code with no match sets e.Cancel, which keeps focus on the box. The code is
    ''' compared as a quoted string.
    ''' </summary>
    Private Sub ValidarCampoTipoServico(e As CancelEventArgs)
        Try
            If IsNumeric(txt_TipoServico.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo de Serviço."
                Application.DoEvents()
                Dim str_Descricao As String = retornarValorConsulta(Of String)($"SELECT DS_SERVICO_LISTA FROM DBO.TBL_SERVICOS_LISTA_SERVICOS WHERE CD_LISTA = '{txt_TipoServico.Text}'", "", False)

                If String.IsNullOrEmpty(str_Descricao) Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_TipoServico, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                    Exit Sub
                Else
                    lbl_TipoServico.Text = str_Descricao
                    Provider_Erro(frm_Principal.ErrorProvider, txt_TipoServico, "", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                lbl_TipoServico.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_TipoServico, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            ' Any exception goes to TratarErro with the current method's name instead of
            ' propagating to the event.
            TratarErro(ex, System.Reflection.MethodBase.GetCurrentMethod.Name)
        End Try
    End Sub

    Private Sub ValidarCampoUnidade(e As CancelEventArgs)
        Dim sql = "SELECT DS_UNIDADE FROM DBO.TBL_MATERIAIS_UNIDADE WHERE CD_UNIDADE = {0}"
        ValidarCampoGenerico(txt_Unidade, lbl_Unidade, e, sql, "Unidade")
    End Sub

    ''' <summary>
    ''' Returns True only when every check passes and the user answers Yes. The first failing check
    ''' shows its own message and returns False.
    ''' </summary>
    Private Function ValidarDadosParaImportacao(notasSelecionadas As List(Of NfseImportacao)) As Boolean
        If Not IsNumeric(txtCarteira.Text) OrElse
           Not IsNumeric(txtNaturezaEstoque.Text) OrElse
           Not IsNumeric(txtFormaPagamento.Text) OrElse
           Not IsNumeric(txtServico.Text) Then
            MsgBox("Existem campos obrigatórios (Carteira, Natureza, Forma Pagto, Serviço) que não foram preenchidos. Favor corrigir.", vbExclamation + vbOKOnly, My.Application.Info.Title)
            Return False
        End If

        ' A required but empty field is marked, and a non-required field has its mark cleared. A
        ' required field that is filled keeps whatever mark its own validation left.
        If _contaGerencialObrigatorio AndAlso String.IsNullOrWhiteSpace(txtContaGerencial.Text) Then
            lblContaGerencial.Text = ""
            Provider_Erro(frm_Principal.ErrorProvider, txtContaGerencial, "O campo Conta Gerencial é obrigatório.", ErrorIconAlignment.MiddleLeft)
        ElseIf Not _contaGerencialObrigatorio Then
            Provider_Erro(frm_Principal.ErrorProvider, txtContaGerencial, "", ErrorIconAlignment.MiddleLeft)
        End If

        If _centroCustoObrigatorio AndAlso String.IsNullOrWhiteSpace(txtCentroCusto.Text) Then
            lblCentroCusto.Text = ""
            Provider_Erro(frm_Principal.ErrorProvider, txtCentroCusto, "O campo Centro de Custo é obrigatório.", ErrorIconAlignment.MiddleLeft)
        ElseIf Not _centroCustoObrigatorio Then
            Provider_Erro(frm_Principal.ErrorProvider, txtCentroCusto, "", ErrorIconAlignment.MiddleLeft)
        End If

        ' This picks up every mark on the form, including those set by the lookup validators and
        ' the two checks just above.
        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
            MsgBox("Existem campos com dados inválidos. Favor corrigir os campos marcados em vermelho.", vbExclamation + vbOKOnly, My.Application.Info.Title)
            Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            Return False
        End If

        ' A supplier code of 0 marks a note whose supplier is not registered; a single such note
        ' blocks the whole import.
        If notasSelecionadas.Where(Function(n) n.CodigoFornecedor = 0).Count > 0 Then
            MsgBox($"Atenção! Você selecionou uma ou mais notas cujo fornecedor não está cadastrado (linhas em rosa).{vbNewLine}{vbNewLine}Por favor, desmarque estas notas ou realize o cadastro do fornecedor (duplo clique) antes de prosseguir.", vbInformation, My.Application.Info.Title)
            Return False
        End If

        Return MsgBox($"Confirma a importação da(s) {notasSelecionadas.Count} NFS-e selecionada(s)?", MsgBoxStyle.Question + vbYesNo, My.Application.Info.Title) = vbYes
    End Function

    Private Function ValidarModuloNfseHabilitado() As Boolean
        Dim codigoCidade As Long
        ' TryParse leaves codigoCidade at 0 for non-numeric text, so the query then runs with city
        ' 0.
        Long.TryParse(txtCidade.Text, codigoCidade)
        ' A missing city row and a module code of 0 both yield 0 and are treated as not enabled.
        If retornarValorConsulta(Of Long)($"SELECT CD_MODULO_NFSE_IMPORTACAO FROM TBL_ENDERECO_CIDADES WHERE CD_CIDADE = {codigoCidade}", 0, False) = 0 Then
            MsgBox($"Módulo de importação de NFS-e não habilitado para o município {lblCidade.Text}.{vbNewLine}Verifique as configurações do sistema.", vbExclamation + vbOKOnly, My.Application.Info.Title)
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Validates the final date on its own first. The range is compared only when that passed and
    ''' both texts parse as dates. For example, an initial date of 10/05 with a final date of 01/05
    ''' marks the final box and cancels.
    ''' </summary>
    Private Sub ValidarPeriodoDeDatas(txtInicial As TextBox, txtFinal As TextBox, e As System.ComponentModel.CancelEventArgs)
        ValidarCampoData(txtFinal, e)

        If e.Cancel OrElse Not (IsDate(txtInicial.Text) AndAlso IsDate(txtFinal.Text)) Then
            Exit Sub
        End If

        If CDate(txtFinal.Text) < CDate(txtInicial.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, txtFinal, "A data final não pode ser menor que a data inicial.", ErrorIconAlignment.MiddleLeft)
            e.Cancel = True
            Exit Sub
        End If

        ' Clears both marks, so an error left earlier on the initial box also disappears once the
        ' range is valid.
        Provider_Erro(frm_Principal.ErrorProvider, txtInicial, "", ErrorIconAlignment.MiddleLeft)
        Provider_Erro(frm_Principal.ErrorProvider, txtFinal, "", ErrorIconAlignment.MiddleLeft)
    End Sub

    Private Sub PesquisarCarteira()
        ' frm_Nome receives a suffixed form name; the values differ per search, such as
        ' "_Carteira" here and "_FormaPagamento" below.
        frm_Nome = $"{Me.Name}_Carteira"
        Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)
    End Sub

    Private Sub PesquisarCidade()
        frm_Nome = Me.Name
        Centra_Pesquisa(frm_PesqCidade, "frm_Cidade", False, False)
    End Sub

    Private Sub PesquisarFormaPagamento()
        frm_Nome = $"{Me.Name}_FormaPagamento"
        Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)
    End Sub

    Private Sub PesquisarNaturezaEstoque()
        frm_Nome = Me.Name
        Centra_Pesquisa(frm_PesqCME, "frm_CME", False, False)
    End Sub

    Private Sub PesquisarNaturezaEstoqueRetido()
        ' Shares frm_PesqCME and "frm_CME" with PesquisarNaturezaEstoque, and only the "_Retido"
        ' suffix on frm_Nome tells the two apart.
        frm_Nome = $"{Me.Name}_Retido"
        Centra_Pesquisa(frm_PesqCME, "frm_CME", False, False)
    End Sub

    Private Sub PesquisarServico()
        frm_Nome = Me.Name
        Centra_Pesquisa(frm_PesqServicos, "frm_PesqServicos", False, False)
    End Sub

    ''' <summary>
    ''' The service subgroup, type and unit searches append a "_CadastroServico..." suffix and wrap
    ''' the call in TratarErro.
    ''' </summary>
    Private Sub PesquisarSubGrupoServico()
        Try
            frm_Nome = Me.Name & "_CadastroServicoSubGrupo"
            Centra_Pesquisa(frm_PesqMateriais_SubGrupo, "frm_Materiais_SubGrupo", False, False)
        Catch ex As Exception
            TratarErro(ex, System.Reflection.MethodBase.GetCurrentMethod.Name)
        End Try
    End Sub

    Private Sub PesquisarTipoServico()
        Try
            frm_Nome = Me.Name & "_CadastroServicoTipoItem"
            Centra_Pesquisa(frm_PesqServicos_Lista_Servicos, "", False, False)
        Catch ex As Exception
            TratarErro(ex, System.Reflection.MethodBase.GetCurrentMethod.Name)
        End Try
    End Sub

    Private Sub PesquisarUnidadeServico()
        Try
            frm_Nome = Me.Name & "_CadastroServicoUnidade"
            Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "frm_Materiais_Unidade", False, False)
        Catch ex As Exception
            TratarErro(ex, System.Reflection.MethodBase.GetCurrentMethod.Name)
        End Try
    End Sub

    Private Sub PesquisarContaGerencial()
        Try
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqContabil_Plano_Contas_Gerencial, "", False, False)
        Catch ex As Exception
            TratarErro(ex, System.Reflection.MethodBase.GetCurrentMethod.Name)
        End Try
    End Sub

    Private Sub PesquisarCentroCusto()
        Try
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqCentro_Custos, "frm_Centro_Custos", False, False)
        Catch ex As Exception
            TratarErro(ex, System.Reflection.MethodBase.GetCurrentMethod.Name)
        End Try
    End Sub

    Private Sub PesquisarObra()
        Try
            frm_Nome = Me.Name & "_Obras"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Obras", False, False)
        Catch ex As Exception
            TratarErro(ex, System.Reflection.MethodBase.GetCurrentMethod.Name)
        End Try
    End Sub
#End Region


    Private Sub btnOrdemCompra_Click(sender As Object, e As EventArgs) Handles btnOrdemCompra.Click
        Try
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqCompras_Ordem_Compra, "frm_Compras_Ordem_Compra", False, False)
            ' Runs the Validating handler right after the search with a fresh CancelEventArgs, so
            ' the label is refreshed from whatever the box now holds.
            txtOrdemCompra_Validating(sender, New CancelEventArgs)
        Catch ex As Exception
            TratarErro(ex, System.Reflection.MethodBase.GetCurrentMethod.Name)
        End Try
    End Sub

    Private Sub txtOrdemCompra_Validating(sender As Object, e As CancelEventArgs) Handles txtOrdemCompra.Validating
        Try

            ' Clears the mark and label first, so an empty box leaves both blank.
            Provider_Erro(frm_Principal.ErrorProvider, txtOrdemCompra, "", ErrorIconAlignment.MiddleLeft)
            lblOrdemCompra.Text = String.Empty
            If String.IsNullOrWhiteSpace(txtOrdemCompra.Text) Then Exit Sub

            ' CType to Double raises an exception for text that is not a number, and that
            ' exception ends in TratarErro. The KeyPress filter below limits what can be typed.
            Dim dadosSelecionado As Mivorio.Empresarial.BD.Tabelas.Compras.OrdemCompra = _contexto.BuscarTodosRegistros(Of Mivorio.Empresarial.BD.Tabelas.Compras.OrdemCompra)(Function(x) x.CodigoOrdemCompra = CType(txtOrdemCompra.Text, Double)).FirstOrDefault

            If dadosSelecionado Is Nothing Then
                Provider_Erro(frm_Principal.ErrorProvider, txtOrdemCompra, "Conta Contábil não encontrada", ErrorIconAlignment.MiddleLeft)
                Return
            End If

            ' Starts from the order's own entity code and emission date, joined by " | ".
            Dim msgOrdemCompra As String = $"{dadosSelecionado.CodigoEntidade} | {dadosSelecionado.DataEmissao}"

            ' When the entity record exists, the label uses that record's code instead.
            Dim entidadeOrdemCompra = _contexto.BuscarTodosRegistros(Of Mivorio.Empresarial.BD.Tabelas.Entidade)(Function(x) x.Codigo = dadosSelecionado.CodigoEntidade).FirstOrDefault
            If entidadeOrdemCompra IsNot Nothing Then
                msgOrdemCompra = $"{entidadeOrdemCompra.Codigo} | {dadosSelecionado.DataEmissao}"
            End If

            lblOrdemCompra.Text = msgOrdemCompra

        Catch ex As Exception
            TratarErro(ex, System.Reflection.MethodBase.GetCurrentMethod.Name)
        End Try
    End Sub

    Private Sub txtOrdemCompra_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtOrdemCompra.KeyPress
        ' Each typed character is mapped through Numeros by its character code, and the returned
        ' code replaces the key.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub


#Region "Auxiliares"

    ''' <summary>
    ''' Groups three text settings for a cash entry: current account, entry account and history.
    ''' </summary>
    Private Structure ConfiguracaoCaixa
        Dim ContaCorrente As String
        Dim ContaEntrada As String
        Dim Historico As String
    End Structure

#End Region

End Class
