' Drives the screen that imports service invoice records as incoming notes by sending each form,
' button, grid, timer and text-box event to one private method, most of which live in other parts
' of this partial class. Loading the form and each search clear the temporary tables. The search
' fills _listaNfseImportacao and the grid. Import matches the checked grid rows back to that list
' by Id and passes the result to ImportacaoNFSeNotaEntrada.GerarNotasEntrada. The note ids it
' returns feed retained-tax and financial generation, the first id goes to Codigo_Pesquisado, and
' the form closes. Lookup text boxes share one pattern: a search key opens a picker, Validating
' checks the code, and several boxes show focus hints.
Imports System.ComponentModel
Imports Mivorio.Empresarial.Dominio.Entidades.ImportacaoNfseNotaEntrada
Imports Mivorio.Empresarial.Servico.ImportacaoNfseNotaEntrada

Partial Public Class frm_Importar_NFSe_NotaFiscal_Entrada
    Inherits System.Windows.Forms.Form

#Region "Eventos do formulário"

    ''' <summary>
    ''' Disposing on close releases the form and its controls at once, so a closed instance cannot
    ''' be shown again. ImportarDados reaches this through FecharFormulario after a successful
    ''' import.
    ''' </summary>
    Private Sub frm_Importar_NFSe_NotaFiscal_Entrada_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Form-level KeyDown and KeyPress only see keys typed inside child controls when the form's
    ''' KeyPreview is on. The key code and Shift state are passed on together so one method can
    ''' resolve shortcuts.
    ''' </summary>
    Private Sub frm_Importar_NFSe_NotaFiscal_Entrada_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Call ExecutarAcaoTeclaAtalho(e.KeyCode, e.Shift)
    End Sub

    Private Sub frm_Importar_NFSe_NotaFiscal_Entrada_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Procedures.Enter_Tab(Me, e)
    End Sub

    ''' <summary>
    ''' Settings are loaded before the temporary tables are cleared. DoEvents lets the status bar
    ''' repaint the waiting message before the cleanup blocks the UI thread, and the status is set
    ''' back to ready afterwards.
    ''' </summary>
    Private Sub frm_Importar_NFSe_NotaFiscal_Entrada_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Call CarregarConfiguracoesIniciais()
        'Atualizar status
        frm_Principal.st_Status.Text = "Aguarde... Limpando Tabela Temporária."
        Application.DoEvents()
        'Limpar tabelas temporarias.
        Call LimparTabelasTemporarias()
        frm_Principal.st_Status.Text = "Pronto."
    End Sub

#End Region

#Region "Ações dos Botões"

    ''' <summary>
    ''' Temporary tables are cleared after every search as well as on load, so each search starts
    ''' with them empty. The search steps of ExecutarPesquisaPrincipal catch their own exceptions,
    ''' so this cleanup still runs when the search fails.
    ''' </summary>
    Private Sub btn_Executar_Click(sender As Object, e As System.EventArgs) Handles btn_Executar.Click
        'Executar pesquisa principal
        Call ExecutarPesquisaPrincipal()
        'Limpar tabelas temporárias
        Call LimparTabelasTemporarias()
    End Sub

    ''' <summary>
    ''' Button handlers only delegate. Several lookup methods are also called from the search-key
    ''' handlers of the text boxes, so changes in behaviour belong in the called method, not here.
    ''' </summary>
    Private Sub btn_Importar_Click(sender As Object, e As System.EventArgs) Handles btn_Importar.Click
        Call ImportarDados()
    End Sub

    Private Sub btn_Importar_Produtos_Click(sender As Object, e As EventArgs) Handles btn_Importar_Produtos.Click
        Call ExecutarCadastroESincronizacaoServico()
    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Call Informacao()
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As System.EventArgs) Handles btn_Sair.Click
        Call FecharFormulario()
    End Sub

    Private Sub btn_SubGrupo_Click(sender As Object, e As EventArgs) Handles btn_SubGrupo.Click
        Call PesquisarSubGrupoServico()
    End Sub

    Private Sub btn_TipoServico_Click(sender As Object, e As EventArgs) Handles btn_TipoServico.Click
        Call PesquisarTipoServico()
    End Sub

    Private Sub btn_Unidade_Click(sender As Object, e As EventArgs) Handles btn_Unidade.Click
        Call PesquisarUnidadeServico()
    End Sub

    Private Sub btn_Vincular_Produtos_Semelhantes_Click(sender As Object, e As EventArgs) Handles btn_Vincular_Produtos_Semelhantes.Click
        Call VincularServicosSemelhantes()
    End Sub

    Private Sub btnArquivo_Click(sender As Object, e As EventArgs) Handles btnArquivo.Click
        Call PesquisarArquivoXml()
    End Sub

    Private Sub btnCarteira_Click(sender As Object, e As EventArgs) Handles btnCarteira.Click
        Call PesquisarCarteira()
    End Sub

    Private Sub btnCidade_Click(sender As Object, e As EventArgs) Handles btnCidade.Click
        Call PesquisarCidade()
    End Sub

    ''' <summary>
    ''' Whatever the button name, this starts the date-range query in ExecutarConsultaFendaNor,
    ''' which reads the two date text boxes below.
    ''' </summary>
    Private Sub btnConsultaNfeZen_Click(sender As Object, e As EventArgs) Handles btnConsultaNfeZen.Click
        Call ExecutarConsultaFendaNor()
    End Sub

    Private Sub btnDiretorio_Click(sender As Object, e As EventArgs) Handles btnDiretorio.Click
        Call PesquisarDiretorioXml()
    End Sub

    Private Sub btnFormaPagamento_Click(sender As Object, e As EventArgs) Handles btnFormaPagamento.Click
        Call PesquisarFormaPagamento()
    End Sub

    Private Sub btnNaturezaEstoque_Click(sender As Object, e As EventArgs) Handles btnNaturezaEstoque.Click
        Call PesquisarNaturezaEstoque()
    End Sub

    Private Sub btnNaturezaEstoqueRetido_Click(sender As Object, e As EventArgs) Handles btnNaturezaEstoqueRetido.Click
        Call PesquisarNaturezaEstoqueRetido()
    End Sub

    Private Sub btnServico_Click(sender As Object, e As EventArgs) Handles btnServico.Click
        Call PesquisarServico()
    End Sub

    Private Sub btnContaGerencial_Click(sender As Object, e As EventArgs) Handles btnContaGerencial.Click
        Call PesquisarContaGerencial()
    End Sub

    Private Sub btnCentroCusto_Click(sender As Object, e As EventArgs) Handles btnCentroCusto.Click
        Call PesquisarCentroCusto()
    End Sub

    Private Sub btnObra_Click(sender As Object, e As EventArgs) Handles btnObra.Click
        Call PesquisarObra()
    End Sub

#End Region

#Region "Combobox"

    ''' <summary>
    ''' One handler serves both combo boxes, so changing either the service import option or the
    ''' layout re-evaluates which service registration controls are visible.
    ''' </summary>
    Private Sub cmb_ImportarServicos_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmb_ImportarServicos.SelectedIndexChanged, cmbLayout.SelectedIndexChanged
        Call AlternarVisibilidadeCadastroServico()
    End Sub

#End Region

#Region "DataGrid"

    ''' <summary>
    ''' Evento de clique duplo nas linhas do dgv para abrir formulário de pessoa para cadastro de fornecedor
    ''' </summary>
    Private Sub dgvNfse_CellDoubleClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvNfse.CellDoubleClick
        ' Any exception, including one raised inside CadastrarFornecedor, is routed to TratarErro
        ' with this method's name.
        Try
            ' Verifica se o clique foi em uma linha válida (não cabeçalho)
            If e.RowIndex < 0 Then Exit Sub

            Dim indice As Integer = e.RowIndex
            Dim row As DataGridViewRow = dgvNfse.Rows(indice)

            ' CadastrarFornecedor runs first and the row is then selected again by index. The
            ' bound is checked again in case the grid's row count changed in the meantime.
            ' ClearSelection plus setting Selected both raise SelectionChanged, which reloads the
            ' item grid for that row.
            CadastrarFornecedor(row)
            ' Garante que a linha permaneça selecionada
            If indice >= 0 AndAlso indice < dgvNfse.Rows.Count Then
                dgvNfse.ClearSelection()
                dgvNfse.Rows(indice).Selected = True
                ' Scrolls the grid so the reselected row is the first visible one.
                dgvNfse.FirstDisplayedScrollingRowIndex = indice
            End If

        Catch ex As Exception
            Call TratarErro(ex, System.Reflection.MethodBase.GetCurrentMethod.Name)
        End Try
    End Sub

    Private Sub dgvNfse_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles dgvNfse.EditingControlShowing
        ' The column is chosen by position, so moving or inserting grid columns changes which
        ' column gets upper-case typing. The cast requires that column to edit through a TextBox.
        If dgvNfse.CurrentCell.ColumnIndex = 2 Then 'Quando for a coluna de índice 2, muda o valor para letras maiúsculas
            CType(e.Control, TextBox).CharacterCasing = CharacterCasing.Upper
        End If
    End Sub

    ''' <summary>
    ''' Runs on every selection change, including those raised in code by the double-click handler.
    ''' </summary>
    Private Sub dgvNfse_SelectionChanged(sender As Object, e As EventArgs) Handles dgvNfse.SelectionChanged
        ' Atualiza a visibilidade ao mudar a linha selecionada
        Call AtualizarGridItens()
    End Sub

    ''' <summary>
    ''' The timer is started by IniciarCronometro just before the remote import. Each tick refreshes
    ''' the timer display through AtualizarCronometro.
    ''' </summary>
    Private Sub timerPesquisaZen_Tick(sender As Object, e As EventArgs) Handles timerPesquisaZen.Tick
        Call AtualizarCronometro()
    End Sub

    Private Sub txt_dataFinalZen_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_dataFinalZen.KeyPress
        ' The typed character is replaced by the value Funcoes.Numeros returns for its character
        ' code. The same filter is on most code boxes in this form, but txt_TipoServico has none.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_dataFinalZen_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_dataFinalZen.Validating
        ' The final date is checked against the initial date as a range, while the initial date is
        ' only checked on its own below.
        ValidarPeriodoDeDatas(txt_dataInicialZen, txt_dataFinalZen, e)
    End Sub

    Private Sub txt_dataInicialZen_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_dataInicialZen.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_dataInicialZen_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_dataInicialZen.Validating
        ValidarCampoData(txt_dataInicialZen, e)
    End Sub

#End Region

#Region "TextBox Subgrupo"

    Private Sub txt_SubGrupo_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_SubGrupo.KeyDown
        ' Variaveis.Cd_Campo_Pesq is the shared search key. Pressing it in a lookup box opens the
        ' same picker as that box's button.
        If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
            'Pesquisar Subgrupo
            Call PesquisarSubGrupoServico()
        End If
    End Sub

    Private Sub txt_SubGrupo_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_SubGrupo.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_SubGrupo_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_SubGrupo.Validating
        'Validar Subgrupo
        Call ValidarCampoSubGrupo(e)
    End Sub

#End Region

#Region "TextBox Tipo de Serviço"

    Private Sub txt_TipoServico_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_TipoServico.KeyDown
        If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
            'Pesquisar Tipo de Serviço
            Call PesquisarTipoServico()
        End If
    End Sub

    ''' <summary>
    ''' This box has no KeyPress filter, so any typed character reaches ValidarCampoTipoServico
    ''' unfiltered.
    ''' </summary>
    Private Sub txt_TipoServico_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_TipoServico.Validating
        'Validar Tipo de Serviço
        Call ValidarCampoTipoServico(e)
    End Sub

#End Region

#Region "TextBox Unidade"

    Private Sub txt_Unidade_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Unidade.KeyDown
        If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
            'Pesquisar Unidade de Medida
            Call PesquisarUnidadeServico()
        End If
    End Sub

    Private Sub txt_Unidade_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Unidade.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Unidade_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Unidade.Validating
        'Validar Unidade de Medida
        Call ValidarCampoUnidade(e)
    End Sub

#End Region

#Region "TextBox Carteira"

    Private Sub txtCarteira_GotFocus(sender As Object, e As System.EventArgs) Handles txtCarteira.GotFocus
        ' ComFocus and SemFocus are paired on entering and leaving the box, both with the argument
        ' 1. The Subgrupo, Tipo de Serviço, Unidade and Natureza Retido boxes have neither call.
        Call Procedures.ComFocus(Me, txtCarteira, "Carteira", 1)
    End Sub

    Private Sub txtCarteira_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtCarteira.KeyDown
        If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
            'Pesquisar Carteira
            Call PesquisarCarteira()
        End If
    End Sub

    Private Sub txtCarteira_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtCarteira.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtCarteira_LostFocus(sender As Object, e As System.EventArgs) Handles txtCarteira.LostFocus
        Call Procedures.SemFocus(Me, txtCarteira, 1)
    End Sub

    Private Sub txtCarteira_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txtCarteira.Validating
        'Validar Carteira
        Call ValidarCampoCarteira(e)
    End Sub

#End Region

#Region "TextBox Cidade"

    Private Sub txtCidade_GotFocus(sender As Object, e As System.EventArgs) Handles txtCidade.GotFocus
        Call Procedures.ComFocus(Me, txtCidade, "Cidade", 1)
    End Sub

    Private Sub txtCidade_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtCidade.KeyDown
        If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
            'Pesquisar Cidade
            Call PesquisarCidade()
        End If
    End Sub

    Private Sub txtCidade_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtCidade.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtCidade_LostFocus(sender As Object, e As System.EventArgs) Handles txtCidade.LostFocus
        Call Procedures.SemFocus(Me, txtCidade, 1)
    End Sub

    Private Sub txtCidade_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txtCidade.Validating
        'Validar Cidade
        Call ValidarCampoCidade(e)
    End Sub

#End Region

#Region "TextBox Forma de Pagamento"

    Private Sub txtFormaPagamento_GotFocus(sender As Object, e As System.EventArgs) Handles txtFormaPagamento.GotFocus
        Call Procedures.ComFocus(Me, txtFormaPagamento, "Forma de Pagamento", 1)
    End Sub

    Private Sub txtFormaPagamento_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtFormaPagamento.KeyDown
        If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
            'Pesquisar Forma de Pagamento
            Call PesquisarFormaPagamento()
        End If
    End Sub

    Private Sub txtFormaPagamento_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtFormaPagamento.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtFormaPagamento_LostFocus(sender As Object, e As System.EventArgs) Handles txtFormaPagamento.LostFocus
        Call Procedures.SemFocus(Me, txtFormaPagamento, 1)
    End Sub

    Private Sub txtFormaPagamento_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txtFormaPagamento.Validating
        'Validar Forma de Pagamento
        Call ValidarCampoFormaPagamento(e)
    End Sub

#End Region

#Region "TextBox Natureza de Estoque"

    Private Sub txtNaturezaEstoque_GotFocus(sender As Object, e As System.EventArgs) Handles txtNaturezaEstoque.GotFocus
        Call Procedures.ComFocus(Me, txtNaturezaEstoque, "Natureza de Estoque", 1)
    End Sub

    Private Sub txtNaturezaEstoque_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtNaturezaEstoque.KeyDown
        If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
            'Pesquisar Natureza de Estoque
            Call PesquisarNaturezaEstoque()
        End If
    End Sub

    Private Sub txtNaturezaEstoque_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtNaturezaEstoque.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtNaturezaEstoque_LostFocus(sender As Object, e As System.EventArgs) Handles txtNaturezaEstoque.LostFocus
        Call Procedures.SemFocus(Me, txtNaturezaEstoque, 1)
    End Sub

    Private Sub txtNaturezaEstoque_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txtNaturezaEstoque.Validating
        'Validar Natureza de Estoque
        Call ValidarCampoNaturezaEstoque(e)
    End Sub

#End Region

#Region "TextBox Natureza de Estoque Retido"

    Private Sub txtNaturezaEstoqueRetido_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtNaturezaEstoqueRetido.KeyDown
        If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
            'Pesquisar Natureza de Serviço Retido
            Call Me.PesquisarNaturezaEstoqueRetido()
        End If
    End Sub

    Private Sub txtNaturezaEstoqueRetido_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtNaturezaEstoqueRetido.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtNaturezaEstoqueRetido_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txtNaturezaEstoqueRetido.Validating
        'Validar Natureza de Serviço Retido
        Call ValidarCampoNaturezaEstoqueRetido(e)
    End Sub

#End Region

#Region "TextBox Serviço"

    Private Sub txtServico_GotFocus(sender As Object, e As System.EventArgs) Handles txtServico.GotFocus
        Call Procedures.ComFocus(Me, txtServico, "Serviço", 1)
    End Sub

    Private Sub txtServico_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtServico.KeyDown
        If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
            Call PesquisarServico()
        End If
    End Sub

    Private Sub txtServico_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtServico.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtServico_LostFocus(sender As Object, e As System.EventArgs) Handles txtServico.LostFocus
        Call Procedures.SemFocus(Me, txtServico, 1)
    End Sub

    Private Sub txtServico_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txtServico.Validating
        Call ValidarCampoServico(e)
    End Sub

#End Region

#Region "TextBox Conta Gerencial"

    Private Sub txtContaGerencial_GotFocus(sender As Object, e As EventArgs) Handles txtContaGerencial.GotFocus
        Call Procedures.ComFocus(Me, txtContaGerencial, "Conta Gerencial", 1)
    End Sub

    Private Sub txtContaGerencial_KeyDown(sender As Object, e As KeyEventArgs) Handles txtContaGerencial.KeyDown
        If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
            ' Calls the button handler directly and passes the KeyEventArgs as its EventArgs, so
            ' the keyboard lookup and the button lookup stay identical.
            btnContaGerencial_Click(sender, e)
        End If
    End Sub

    Private Sub txtContaGerencial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtContaGerencial.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtContaGerencial_LostFocus(sender As Object, e As EventArgs) Handles txtContaGerencial.LostFocus
        Call Procedures.SemFocus(Me, txtContaGerencial, 1)
    End Sub

    Private Sub txtContaGerencial_Validating(sender As Object, e As CancelEventArgs) Handles txtContaGerencial.Validating
        ' IsNumeric accepts more than plain digits. For example, "1.5" passes here,
        ' FormatarCodigoSql then returns NULL, the query finds nothing, the label is cleared and
        ' the not-found error is shown.
        If IsNumeric(txtContaGerencial.Text) Then
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Gerencial."
            Application.DoEvents()

            Dim sql As New Text.StringBuilder
            ' Rows are filtered by company and active flag. FormatarCodigoSql ensures that only a
            ' plain integer or the keyword NULL is written into the SQL text.
            sql.Append("SELECT DS_CONTA_GERENCIAL, CD_CENTRO_CUSTO, DS_CENTRO_CUSTO FROM DBO.SEL_CONTABIL_PLANO_CONTAS_GERENCIAL ")
            sql.Append(String.Format("WHERE CD_CONTA_GERENCIAL = {0} AND CD_EMPRESA = {1} AND X_ATIVO = 1", FormatarCodigoSql(txtContaGerencial.Text), Codigo_Empresa))
            Dim rs As New ADODB.Recordset
            ' ADO cursor type 0 and lock type 1 mean forward-only and read-only, which is enough
            ' to read the first row.
            rs.Open(sql.ToString(), CnBanco, 0, 1)

            ' On a match the account label is filled. The cost centre code and label are copied
            ' only when the row has a numeric code or a non-null description; otherwise the
            ' current cost centre text and label stay as they were.
            If Not rs.EOF Then
                'lblContaGerencial
                lblContaGerencial.Text = CStr(rs.Fields("DS_CONTA_GERENCIAL").Value)

                'txtCentroCusto
                If IsNumeric(rs.Fields("CD_CENTRO_CUSTO").Value) Then txtCentroCusto.Text = CStr(rs.Fields("CD_CENTRO_CUSTO").Value)

                'lblCentroCusto
                If Not IsDBNull(rs.Fields("DS_CENTRO_CUSTO").Value) Then lblCentroCusto.Text = CStr(rs.Fields("DS_CENTRO_CUSTO").Value)
            Else
                ' An empty label marks the lookup as failed for the check below.
                lblContaGerencial.Text = ""
            End If
            rs.Close()

            ' The error depends only on the label being empty. e.Cancel is never set in this
            ' handler, so focus can still leave the box, and the error shows only through the
            ' provider icon.
            If String.IsNullOrEmpty(lblContaGerencial.Text) Then
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txtContaGerencial, "Nenhum(a) Conta Gerencial encontrado(a) com este código.", ErrorIconAlignment.MiddleLeft)
            End If
        Else
            ' This branch handles blank or non-numeric text. Only blank text is flagged, and only
            ' when _contaGerencialObrigatorio is set; non-blank non-numeric text gets no message.
            If _contaGerencialObrigatorio AndAlso String.IsNullOrWhiteSpace(txtContaGerencial.Text) Then
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txtContaGerencial, "O campo Conta Gerencial é obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        End If
    End Sub

#End Region

#Region "TextBox Centro de Custo"

    Private Sub txtCentroCusto_GotFocus(sender As Object, e As EventArgs) Handles txtCentroCusto.GotFocus
        Call Procedures.ComFocus(Me, txtCentroCusto, "Centro de Custo", 1)
    End Sub

    Private Sub txtCentroCusto_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCentroCusto.KeyDown
        If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
            btnCentroCusto_Click(sender, e)
        End If
    End Sub

    Private Sub txtCentroCusto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCentroCusto.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtCentroCusto_LostFocus(sender As Object, e As EventArgs) Handles txtCentroCusto.LostFocus
        Call Procedures.SemFocus(Me, txtCentroCusto, 1)
    End Sub

    Private Sub txtCentroCusto_Validating(sender As Object, e As CancelEventArgs) Handles txtCentroCusto.Validating
        ' The text becomes a plain integer or NULL before it goes into the query. Empty input
        ' therefore produces WHERE CD_CENTRO_CUSTO = NULL, which matches no row under standard SQL
        ' comparison. The required flag _centroCustoObrigatorio is handed on with the box, label
        ' and caption.
        Dim sql As String = String.Format("SELECT DS_CENTRO_CUSTO FROM DBO.SEL_CUSTOS_CENTRO_CUSTOS WHERE CD_CENTRO_CUSTO = {0} AND CD_EMPRESA = {1} AND X_ATIVO = 1", FormatarCodigoSql(txtCentroCusto.Text), Codigo_Empresa)
        Call ValidarCampoGenerico(txtCentroCusto, lblCentroCusto, e, sql, "Centro de Custo", _centroCustoObrigatorio)
    End Sub

    ''' <summary>
    ''' Turns user text into a SQL literal that is either a whole number or NULL. For example,
    ''' "00123" gives "123", while "12a", "", "1.5" or a value beyond the Long range, such as
    ''' "99999999999999999999", gives "NULL". Surrounding spaces are accepted by TryParse, so " 7 "
    ''' gives "7".
    ''' </summary>
    Private Function FormatarCodigoSql(texto As String) As String
        Dim codigo As Long
        ' Invariant culture keeps the output free of culture-specific formatting.
        If Long.TryParse(texto, codigo) Then Return codigo.ToString(Globalization.CultureInfo.InvariantCulture)
        ' NULL is returned as the bare SQL keyword, unquoted, so callers must not wrap the result
        ' in quotes.
        Return "NULL"
    End Function

#End Region

#Region "TextBox Obra"

    Private Sub txtObra_GotFocus(sender As Object, e As EventArgs) Handles txtObra.GotFocus
        Call Procedures.ComFocus(Me, txtObra, "Obra", 1)
    End Sub

    Private Sub txtObra_KeyDown(sender As Object, e As KeyEventArgs) Handles txtObra.KeyDown
        If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
            btnObra_Click(sender, e)
        End If
    End Sub

    Private Sub txtObra_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtObra.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtObra_LostFocus(sender As Object, e As EventArgs) Handles txtObra.LostFocus
        Call Procedures.SemFocus(Me, txtObra, 1)
    End Sub

    Private Sub txtObra_Validating(sender As Object, e As CancelEventArgs) Handles txtObra.Validating
        ' The {0} placeholder is passed on unfilled, and the field is passed as not required.
        Dim sql As String = "SELECT DS_OBRA FROM DBO.TBL_OBRAS WHERE CD_OBRA = {0}"
        Call ValidarCampoGenerico(txtObra, lblObra, e, sql, "Obra", False)
    End Sub

#End Region

#Region "Métodos"

#Region "Consulta ZEN"

    ''' <summary>
    ''' Steps run in a fixed order: field validation, date conversion, a warning for long periods, a
    ''' yes/no confirmation, then the timer and the import. Refusing at any step ends the method
    ''' with nothing started. Any exception goes to TratarErro.
    ''' </summary>
    Private Sub ExecutarConsultaFendaNor()
        Try
            ' Validar campos antes de prosseguir
            If Not ValidarCamposConsultaZen() Then Exit Sub

            ' Define variáveis de data
            Dim dataInicial As Date = txt_dataInicialZen.Text
            ' Both dates are converted implicitly from text using the current culture.
            ' ValidarCamposConsultaZen runs first, so conversion errors here only come from text
            ' that passed that check.
            Dim dataFinal As Date = txt_dataFinalZen.Text

            ' Verifica se a pesquisa é muito longa
            If Not ConfirmarConsultaLonga(dataInicial, dataFinal) Then Exit Sub

            ' Confirmação para realizar pesquisa
            If MsgBox("Deseja Realizar a Pesquisa na FendaNor?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                ' The timer starts before the import call so its ticks can refresh the display
                ' while ImportarXmlsViaFendaNor runs. A WinForms timer only ticks when the message
                ' loop gets a chance to run.
                IniciarCronometro()
                ImportarXmlsViaFendaNor(dataInicial, dataFinal)
            End If
        Catch ex As Exception
            Call TratarErro(ex, System.Reflection.MethodBase.GetCurrentMethod.Name)
        End Try
    End Sub

#End Region

#Region "Pesquisar Dados"

    ''' <summary>
    ''' Executa a pesquisa principal que filtra grupos de produtos e preenche o DataGridView.
    ''' </summary>
    Private Sub ExecutarPesquisaPrincipal()
        ' Verifica se o módulo está habilitado
        If Not ValidarModuloNfseHabilitado() Then Exit Sub

        ' The loading overlay is started after the module check, so an early exit leaves no
        ' overlay to close. From this point on, Finally always calls Loading_Fim.
        Call Procedures.Loading_Inicia(False)
        Application.DoEvents()

        Try
            ' Pesquisar todos os dados de importação
            Call PesquisarDadosImportar()

            ' The item search is skipped when the note search found nothing. An empty string is
            ' passed as its argument.
            If _listaNfseImportacao.Count > 0 Then
                ' Pesquiar todos os dados dos itens de importação
                Call PesquisarDadosItensImportar("")
            End If

        Catch ex As Exception
            Call TratarErro(ex, System.Reflection.MethodBase.GetCurrentMethod.Name)
        Finally
            Call Procedures.Loading_Fim(False)
        End Try

    End Sub

#End Region

#Region "Importar Dados"

    ''' <summary>
    ''' Executa o processo completo de importação das notas selecionadas
    ''' </summary>
    Private Sub ImportarDados()
        ' Any Exit Sub below still runs Finally, so the loading overlay is closed on every path,
        ' including validation refusals and the empty-result exit.
        Try
            Call Procedures.Loading_Inicia(False)
            Application.DoEvents()

            ' Verifica quais notas foram selecionadas
            dgvNfse.EndEdit()

            ' Seleciona apenas as notas marcadas
            Dim listaNotasSelecionadas = New List(Of NfseImportacao)

            ' EndEdit above commits a checkbox that is still in edit; otherwise the last click
            ' would not yet be in the cell Value. Each checked row is matched to a note by Id
            ' through a linear scan of _listaNfseImportacao. A row whose Id matches no note is
            ' skipped without a message.
            For Each row As DataGridViewRow In dgvNfse.Rows
                Dim colSelecionar As DataGridViewCheckBoxCell = row.Cells("Selecionar")

                ' Nothing means the box was never ticked. Any other value must convert with CBool.
                If colSelecionar.Value IsNot Nothing AndAlso CBool(colSelecionar.Value) Then
                    ' Busca o Id da linha selecionada
                    Dim id As Long = CLng(row.Cells("Id").Value)

                    ' Adiciona nota selecionada
                    For Each nota As NfseImportacao In _listaNfseImportacao
                        If nota.Id = id Then
                            listaNotasSelecionadas.Add(nota)
                            ' Exit For stops at the first note with that Id, so a repeated Id adds
                            ' only one note per row.
                            Exit For
                        End If
                    Next
                End If
            Next

            ' Verifica se algum item foi selecionado
            If listaNotasSelecionadas.Count = 0 Then
                MsgBox("Nenhuma nota foi selecionada para importação.", MsgBoxStyle.Information, My.Application.Info.Title)
                Exit Sub
            End If

            ' Valida dados selecionados
            If Not ValidarDadosParaImportacao(listaNotasSelecionadas) Then Exit Sub

            ' Filtra apenas notas NÃO duplicadas para importar
            Dim listaNotasParaImportar = New List(Of NfseImportacao)
            ' Validation covers every selected note, duplicates included. Only after it passes are
            ' notes flagged NotaDuplicada dropped. For example, three checked notes with one
            ' duplicate leave two to import; if all are duplicates, the message below ends the
            ' import.
            For Each nota In listaNotasSelecionadas
                If Not nota.NotaDuplicada Then
                    listaNotasParaImportar.Add(nota)
                End If
            Next

            ' Verifica se há notas para importar
            If listaNotasParaImportar.Count = 0 Then
                MsgBox("Todas as notas selecionadas já existem no sistema e não serão importadas novamente.", MsgBoxStyle.Information, My.Application.Info.Title)
                Exit Sub
            End If

            ' Monta dados da Nota de Entrada
            Dim dadosImportacao As DadosImportacaoNfse = ConstruirDadosImportacao()

            ' Iniciando importação de XMLs
            Dim servicoImportacao As New ImportacaoNFSeNotaEntrada

            ' Obtém código do módulo NFSe baseado no serviço selecionado
            Dim CD_MODULO_NFSE As Integer = ObterCodigoModuloNfse(txtCidade.Text)

            Dim notasEntrada As List(Of Integer)

            ' The module code comes from the city text box. cmbTipoDataEntrada.SelectedIndex is
            ' passed as a number and is -1 when nothing is selected. The returned list holds the
            ' ids of the notes created.
            notasEntrada = servicoImportacao.GerarNotasEntrada(listaNotasParaImportar,
                                                               dadosImportacao,
                                                               CD_MODULO_NFSE,
                                                               cmbTipoDataEntrada.SelectedIndex)

            ' --- Impostos retidos ---
            ' Gerando impostos retidos automaticamente
            Call GerarImpostosRetidosAutomaticamente(notasEntrada)

            ' --- Gerar Título Financeiro ---
            ' Gerando Financeiro para as notas importadas
            Call GerarFinanceiroParaNotasImportadas(notasEntrada, dadosImportacao)

            'Caso não tenha sido criado nenhuma nota de entrada, então a função é interrompida
            If notasEntrada.Count > 0 Then
                ' Retained taxes and financial titles are generated before this count check, so
                ' both calls also receive an empty list. The first created id is stored in
                ' Codigo_Pesquisado before the form closes.
                Codigo_Pesquisado = notasEntrada(0)
            Else
                ' When no note was created, the method ends without a message and the form stays
                ' open.
                Exit Sub
            End If

            ' Exibe mensagem de sucesso
            MsgBox($"{notasEntrada.Count} nota(s) de entrada gerada(s) com sucesso!", MsgBoxStyle.Information, My.Application.Info.Title)
            ' The form closes inside Try, so Finally still calls Loading_Fim after
            ' FecharFormulario returns.
            Call FecharFormulario()

        Catch ex As Exception
            Call TratarErro(ex, System.Reflection.MethodBase.GetCurrentMethod.Name)
        Finally
            Call Procedures.Loading_Fim(False)
        End Try
    End Sub

#End Region

#End Region

End Class
