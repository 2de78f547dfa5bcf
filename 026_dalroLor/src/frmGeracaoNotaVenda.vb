' Turns an existing other-notes launch into a sales invoice. On load it takes the launch code
' typed in frm_Outras_Notas, fills the carteira and payment-form fields, the returned-items grid
' and the editable sales-items grid. The carteira and payment-form lookups share the global
' Codigo_Pesquisado and frm_Nome with the generic search form and the registration screens.
' Generating builds a NotaFiscal from the fields and grid rows and hands it to
' NotaFiscalVendaServico. Answering Yes to the result message stores the new code, and FormClosed
' then opens frm_Notas_Faturamento on it.
Imports System.ComponentModel
Imports ADODB
Imports Ninject
Imports nMivorio.TabOrder
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Design.ViewModels.Configuracoes
Imports Mivorio.Empresarial.Entities.Excecoes
Imports Mivorio.Empresarial.Entities.Faturamento.NotaFiscal
Imports Mivorio.Empresarial.Entities.Faturamento.OutrasNotas
Imports Mivorio.Empresarial.Entities.Materiais
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Repositorio.Faturamentos.OutrasNotas
Imports Mivorio.Empresarial.Repositorio.Materiais
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Utilitarios.Enums.Faturamento

Public Class frmGeracaoNotaVenda
    ''' <summary>
    ''' Filled by Get_Permissao_Usuario during Load and closed in LiberarRecursos when the form
    ''' closes.
    ''' </summary>
    Private _tbPermissoes As Recordset
    Private codigoAtual = 0
    Private Vetor_Dados_Atual(0) As String
    Private Vetor_Dados_Anterior(0) As String

    Private _outrasNotasRepositorio As OutrasNotasRepositorio
    Private _materialRepositorio As MaterialRepositorio
    Private _notaFiscalVenda As NotaFiscalVendaServico
    ''' <summary>
    ''' Kept as a string because it is only interpolated into a numeric format, e.g. 3 becomes "N3".
    ''' </summary>
    Private _numeroCasasDecimais As String
    ''' <summary>
    ''' Set only when the user answers Yes in MensagemGeracaoNota; FormClosed passes it on through
    ''' Codigo_Pesquisado.
    ''' </summary>
    Private _codigoNota As Integer = 0
    ''' <summary>
    ''' Read in FormClosed to decide whether the billing notes screen is opened after this form
    ''' closes.
    ''' </summary>
    Private _abrirTelaNotasFaturamento As Boolean
    ''' <summary>
    ''' Stays -1 until a cell of dgvItensVenda starts editing, then holds that row's index.
    ''' </summary>
    Private _editRow As Integer = -1
    Const ADICIONAR_REGISTRO As Byte = 1
    Const ALTERAR_REGISTRO As Byte = 2
    Const LOCALIZAR_REGISTRO As Byte = 3


    Private Sub btnCarteira_Click(sender As System.Object, e As System.EventArgs) Handles btnCarteira.Click
        ' frm_Nome tells the search form which screen called it, and zeroing Codigo_Pesquisado
        ' first means a positive value after ShowDialog can only be the user's choice.
        Try
            'Zerando valor 
            frm_Nome = Me.Name
            Codigo_Pesquisado = 0

            'Chamando pesquisa generica
            Dim parametros = New ParametrosPesquisa()
            parametros.tituloFormulario = "Pesquisa de Carteira"
            parametros.AdicionarColunaGrid("Código", "CD_CARTEIRA", False, 300, True, False, DataGridViewContentAlignment.NotSet)
            parametros.AdicionarColunaGrid("Descrição", "DS_CARTEIRA", True, 800, True, True, DataGridViewContentAlignment.NotSet)
            parametros.tabelaPesquisa = "TBL_FINANCEIRO_CARTEIRA"
            parametros.sqlPesquisa = "SELECT CD_CARTEIRA, DS_CARTEIRA FROM TBL_FINANCEIRO_CARTEIRA"

            Dim frm = New frmPesquisaPadraoPraticagem(parametros, 0)
            frm.ShowDialog()

            If Codigo_Pesquisado > 0 Then
                ' Resolves the chosen code against DS_CARTEIRA so the label shows the description
                ' next to the code.
                FuncoesPraticagem.BuscaNomePesquisaSecundaria(Codigo_Pesquisado, "TBL_FINANCEIRO_CARTEIRA", lblCarteira, txtCarteira, "DS_CARTEIRA", "CD_CARTEIRA", "", True, False)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtCarteira_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtCarteira.Validating
        Try
            ' When the text is not numeric, Codigo_Pesquisado is reset to zero.
            If IsNumeric(txtCarteira.Text) Then
                ' The text is converted implicitly to a number: "12" looks up code 12, while "0"
                ' or "-3" are numeric but not positive, so both fields are cleared.
                Codigo_Pesquisado = txtCarteira.Text
            Else
                Codigo_Pesquisado = 0
            End If

            If Codigo_Pesquisado > 0 Then
                FuncoesPraticagem.BuscaNomePesquisaSecundaria(Codigo_Pesquisado, "TBL_FINANCEIRO_CARTEIRA", lblCarteira, txtCarteira, "DS_CARTEIRA", "CD_CARTEIRA", "", True, False)
            Else
                lblCarteira.Text = ""
                txtCarteira.Text = ""
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the carteira registration screen as an MDI child; when the box is not numeric,
    ''' Codigo_Pesquisado keeps whatever an earlier lookup left in it.
    ''' </summary>
    Private Sub lbkCarteira_Click(sender As System.Object, e As System.EventArgs) Handles lbkCarteira.Click
        Try
            'Setando valor da variavel
            frm_Nome = "CHAMOU_CADASTRO"

            If IsNumeric(txtCarteira.Text) Then
                Codigo_Pesquisado = txtCarteira.Text
            End If

            CentraMDIFilho(frm_Principal, frm_Carteira, 0)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as lbkCarteira_Click, but for the payment-form registration screen.
    ''' </summary>
    Private Sub lbkFormaPagamento_Click(sender As System.Object, e As System.EventArgs) Handles lbkFormaPagamento.Click
        Try
            'Setando valor da variavel
            frm_Nome = "CHAMOU_CADASTRO"

            If IsNumeric(txtFormaPagamento.Text) Then
                Codigo_Pesquisado = txtFormaPagamento.Text
            End If

            CentraMDIFilho(frm_Principal, frm_Forma_Pagamento, 0)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnFormaPagamento_Click(sender As System.Object, e As System.EventArgs) Handles btnFormaPagamento.Click
        Try
            'Zerando valor 
            frm_Nome = Me.Name
            Codigo_Pesquisado = 0

            'Chamando pesquisa generica
            Dim parametros = New ParametrosPesquisa()
            parametros.tituloFormulario = "Pesquisa de Forma de Pagamento"
            parametros.AdicionarColunaGrid("Código", "CD_FORMA_PAGAMENTO", False, 300, True, False, DataGridViewContentAlignment.NotSet)
            parametros.AdicionarColunaGrid("Descrição", "DS_FORMA_PAGAMENTO", True, 800, True, True, DataGridViewContentAlignment.NotSet)
            parametros.tabelaPesquisa = "TBL_FINANCEIRO_FORMAS_PAGAMENTO"
            ' Unlike the carteira search, only payment forms with X_ATIVO = 1 are listed.
            parametros.sqlPesquisa = "SELECT CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO FROM TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE X_ATIVO = 1"

            Dim frm = New frmPesquisaPadraoPraticagem(parametros, 0)
            frm.ShowDialog()

            If Codigo_Pesquisado > 0 Then
                FuncoesPraticagem.BuscaNomePesquisaSecundaria(Codigo_Pesquisado, "TBL_FINANCEIRO_FORMAS_PAGAMENTO", lblFormaPagamento, txtFormaPagamento, "DS_FORMA_PAGAMENTO", "CD_FORMA_PAGAMENTO", "", True, False)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtFormaPagamento_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtFormaPagamento.Validating
        Try
            ' Same rule as the carteira box: only a positive numeric code is looked up, anything
            ' else empties code and description.
            If IsNumeric(txtFormaPagamento.Text) Then
                Codigo_Pesquisado = txtFormaPagamento.Text
            Else
                Codigo_Pesquisado = 0
            End If

            If Codigo_Pesquisado > 0 Then
                FuncoesPraticagem.BuscaNomePesquisaSecundaria(Codigo_Pesquisado, "TBL_FINANCEIRO_FORMAS_PAGAMENTO", lblFormaPagamento, txtFormaPagamento, "DS_FORMA_PAGAMENTO", "CD_FORMA_PAGAMENTO", "", True, False)
            Else
                lblFormaPagamento.Text = ""
                txtFormaPagamento.Text = ""
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub GeracaoNotaVenda_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load

        ' Tab order is rebuilt across the form before anything else so that Enter_Tab follows it.
        Dim TOM As New TabOrderManager(Me)
        Try
            TOM.SetTabOrder(TabOrderManager.TabScheme.AcrossFirst)

            'chama a rotina que carrega as permissões de menu
            Get_Permissao_Usuario(_tbPermissoes, Me)

            'chama rotina que carrega as dicas  dos menus
            Dicas_BarraMenu(Me, bar_Menu)

            'Carrega as configurações 
            Carrega_Configuracoes_Formulario(Me)
            CarregarIconeBotoes()

            'inicializações dos objetos responsáveis pelas regras de negócios..
            _outrasNotasRepositorio = New OutrasNotasRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
            ' The repositories and the invoice service must exist before Pesquisar below, because
            ' Localizar and the generate button use them.
            _materialRepositorio = New MaterialRepositorio(RepositorioBaseEmpresarial.ObterInstancia)
            _notaFiscalVenda = New NotaFiscalVendaServico(RepositorioBaseEmpresarial.ObterInstancia, IoC.Kernel.Get(Of BancoContexto)())

            ' The launch code comes from the other-notes screen's text box; when it is empty the
            ' form opens with empty fields and grids. A non-numeric value fails the implicit
            ' conversion and ends in Trata_Erros.
            If Not frm_Outras_Notas.txt_Codigo.Text = "" Then
                Pesquisar(frm_Outras_Notas.txt_Codigo.Text)
            End If

            DefinirQuantidadeCasasDecimaisColunasGridProdutos()
        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbCrLf}Natureza Do Evento: {System.Reflection.MethodBase.GetCurrentMethod().Name}", Me.Name, Nothing)
        End Try
    End Sub

    Private Sub DefinirQuantidadeCasasDecimaisColunasGridProdutos()
        ' ObterConfiguracoesFilial fills ConfiguracaoFilial; when it stays Nothing, two decimals
        ' are used.
        ObterConfiguracoesFilial()
        _numeroCasasDecimais = If(ConfiguracaoFilial IsNot Nothing, ConfiguracaoFilial.nrCasasDecimaisQuantidades, 2)
        ' Columns are taken by position, so reordering the grid's columns 3 to 5 changes which
        ' ones get the quantity format; the first finished edit replaces these formats with N7 in
        ' dgvItensVenda_CellEndEdit.
        dgvItensVenda.Columns(3).DefaultCellStyle.Format = $"N{_numeroCasasDecimais}"
        dgvItensVenda.Columns(4).DefaultCellStyle.Format = $"N{_numeroCasasDecimais}"
        dgvItensVenda.Columns(5).DefaultCellStyle.Format = $"N{_numeroCasasDecimais}"
    End Sub

    Private Sub GeracaoNotaVenda_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Enter_Tab(Me, e)
    End Sub

    Private Sub GeracaoNotaVenda_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Resources are released first; opening the billing notes screen afterwards relies only on
        ' the globals set below.
        LiberarRecursos()

        If _abrirTelaNotasFaturamento Then
            frm_Nome = "CHAMOU_CADASTRO"
            frm_Chamou = Me.Name
            Codigo_Pesquisado = _codigoNota

            ' Codigo_Pesquisado carries the generated or existing note code, and frm_Chamou names
            ' this form as the caller.
            CentraMDIFilho(frm_Principal, frm_Notas_Faturamento, 0)
        End If
    End Sub

    Private Sub GeracaoNotaVenda_FormClosing(sender As Object, e As FormClosingEventArgs)

    End Sub

    Private Sub btnInformacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInformacao.Click
        'chamando formulario de informações da tabela
        Informacao_Tabelas(Me, "TBL_PRATICAGEM_ARMADOR", "")

    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Close()
    End Sub

    ''' <summary>
    ''' Escape builds a closing event with Cancel set and calls GeracaoNotaVenda_FormClosing
    ''' directly; that method has no Handles clause, so this is the only place it runs from.
    ''' </summary>
    Private Sub bar_Menu_KeyDown(sender As Object, e As KeyEventArgs) Handles bar_Menu.KeyDown
        If e.KeyCode = Keys.Escape Then
            Dim evento As New System.Windows.Forms.FormClosingEventArgs(System.Windows.Forms.CloseReason.MdiFormClosing, True)
            GeracaoNotaVenda_FormClosing(Me, evento)
        End If
    End Sub

    ''' <summary>
    ''' The icons come from the main form's shared image list by index, so changing that list
    ''' changes these buttons.
    ''' </summary>
    Private Sub CarregarIconeBotoes()
        btnInformacao.Image = frm_Principal.img_Menus.Images(8)
        'Carrega imagens dos botões 
        bar_Menu.ImageList = frm_Principal.img_Menus
        btnGerarNotaVenda.Image = frm_Principal.img_Menus.Images(21)
        btn_Sair.Image = frm_Principal.img_Menus.Images(9)

    End Sub

    Private Sub LiberarRecursos()
        ' The recordset is closed and dropped only when it is still open; a closed one stays
        ' referenced.
        If _tbPermissoes IsNot Nothing Then
            If _tbPermissoes.State = ADODB.ObjectStateEnum.adStateOpen Then
                _tbPermissoes.Close()
                _tbPermissoes = Nothing
            End If
        End If

        'chama rotina para libera recurso
        Libera_Form(Me)

    End Sub

    Private Sub Localizar(ByVal codigoLancamento As Integer)
        ' When no note exists for the code, none of the fields or grids are touched.
        Dim notaVenda As OutrasNotas = _outrasNotasRepositorio.ObterNotas(codigoLancamento)

        If Not IsNothing(notaVenda) Then
            ' txtLancamento must be filled before CarregarItensVenda, which reads the launch code
            ' from this box rather than from the parameter.
            txtLancamento.Text = notaVenda.Codigo
            txtCarteira.Text = notaVenda.CodigoCarteira
            txtFormaPagamento.Text = notaVenda.CodigoFormaPagamento

            ' The codes were just written into the boxes, so the descriptions are resolved from
            ' the box text.
            FuncoesPraticagem.BuscaNomePesquisaSecundaria(txtCarteira.Text, "TBL_FINANCEIRO_CARTEIRA", lblCarteira, txtCarteira, "DS_CARTEIRA", "CD_CARTEIRA", "", True, False)
            FuncoesPraticagem.BuscaNomePesquisaSecundaria(txtFormaPagamento.Text, "TBL_FINANCEIRO_FORMAS_PAGAMENTO", lblFormaPagamento, txtFormaPagamento, "DS_FORMA_PAGAMENTO", "CD_FORMA_PAGAMENTO", "", True, False)

            CarregarGridItensDevolvidos(notaVenda.Codigo)

            CarregarItensVenda()
        End If
    End Sub

    Private Sub CarregarItensVenda()
        ' The launch code is passed as the box text; when the repository returns Nothing the grid
        ' keeps its previous rows.
        Dim resultado As List(Of MaterialConsumoItens) = _materialRepositorio.ObterMaterialItensVenda(txtLancamento.Text)

        If Not IsNothing(resultado) Then
            ' Wrapping the list in a BindingList and BindingSource lets grid edits write back into
            ' the MaterialConsumoItens objects.
            Dim bindingListMaterialItens As BindingList(Of MaterialConsumoItens) = New BindingList(Of MaterialConsumoItens)(resultado)
            Dim bindingSource1 As BindingSource = New BindingSource(bindingListMaterialItens, Nothing)
            dgvItensVenda.DataSource = bindingSource1

            dgvItensVenda.Refresh()
            ' EditOnEnter puts a cell into edit mode as soon as it is focused, which triggers
            ' EditingControlShowing for the decimal-only key filter.
            dgvItensVenda.EditMode = DataGridViewEditMode.EditOnEnter
        End If
    End Sub

    Private Sub CarregarGridItensDevolvidos(codigoLancamento As Integer)
        Dim itensNota As IEnumerable(Of OutrasNotasItem) = _outrasNotasRepositorio.ObterNotasItem(codigoLancamento)

        ' The projection keeps the property names, so the grid columns are named after them, and
        ' dgvItensDevolvidos_CellContentClick depends on the "CodigoMaterial" name.
        Dim listaItensDevolvidos =
                itensNota.Select(Function(itens) New With {
                                             itens.CodigoItem,
                                             itens.CodigoMaterial,
                                             itens.Material,
                                             itens.Quantidade,
                                             itens.ValorUnitario,
                                             itens.ValorTotal})

        ' An empty result leaves the grid's previous DataSource in place; Count runs the query
        ' once and ToList runs it again.
        If listaItensDevolvidos.Count > 0 Then
            dgvItensDevolvidos.DataSource = listaItensDevolvidos.ToList
            dgvItensDevolvidos.Refresh()
        End If
    End Sub

    Private Sub Pesquisar(ByVal codigoLancamento As Integer)
        Localizar(codigoLancamento)
    End Sub

    Private Sub txtCarteira_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCarteira.KeyDown
        Try
            ' F5 opens the same search as the button next to the box.
            If e.KeyCode = Keys.F5 Then
                btnCarteira_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtCarteira_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCarteira.KeyPress
        ' Each typed character is replaced by what Numeros returns for its code.
        e.KeyChar = Convert.ToChar(Numeros(AscW(e.KeyChar)))
    End Sub

    Private Sub txtFormaPagamento_KeyDown(sender As Object, e As KeyEventArgs) Handles txtFormaPagamento.KeyDown
        Try
            If e.KeyCode = Keys.F5 Then
                btnFormaPagamento_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtFormaPagamento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtFormaPagamento.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(AscW(e.KeyChar)))
    End Sub

    Private Sub dgvItensDevolvidos_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvItensDevolvidos.CellContentClick
        ' Clicking a material code reloads the whole sales list from the repository into a new
        ' BindingList, so unsaved edits in dgvItensVenda are replaced.
        If dgvItensDevolvidos.Columns(e.ColumnIndex).Name = "CodigoMaterial" Then
            CarregarItensVenda()
        End If
    End Sub

    Private Sub dgvItensVenda_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgvItensVenda.CellEndEdit

        ' The current row is read instead of e.RowIndex, and the product is late-bound: a quantity
        ' of 2.5 and a unit price of 10 give a total of 25.
        Dim qtd = dgvItensVenda.CurrentRow.Cells("NumeroQuantidadeApontada").Value
        Dim valorUnitario = dgvItensVenda.CurrentRow.Cells("ValorUnitario").Value
        Dim valorTotal = qtd * valorUnitario
        Dim style As New DataGridViewCellStyle
        style.Format = "N7"
        ' Quantity and unit price are written back unchanged; only the total cell gets a new
        ' value.
        dgvItensVenda.CurrentRow.Cells("NumeroQuantidadeApontada").Value = qtd
        dgvItensVenda.CurrentRow.Cells("ValorUnitario").Value = valorUnitario
        dgvItensVenda.CurrentRow.Cells("ValorTotal").Value = valorTotal


        ' These columns get a seven-decimal style, replacing the N format from
        ' DefinirQuantidadeCasasDecimaisColunasGridProdutos for the rest of the form's life.
        dgvItensVenda.Columns("NumeroQuantidadeApontada").DefaultCellStyle = style
        dgvItensVenda.Columns("ValorUnitario").DefaultCellStyle = style
        dgvItensVenda.Columns("ValorTotal").DefaultCellStyle = style

    End Sub

    Private Sub dgvItensVenda_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgvItensVenda.EditingControlShowing
        ' The grid reuses the same editing TextBox from cell to cell, so the handler is removed
        ' before it is added to keep it attached once.
        Dim unitPriceTextBox As TextBox = DirectCast(e.Control, TextBox)

        RemoveHandler unitPriceTextBox.KeyPress, AddressOf SomenteNumerosDecimal_KeyPress
        AddHandler unitPriceTextBox.KeyPress, AddressOf SomenteNumerosDecimal_KeyPress
        _editRow = dgvItensVenda.CurrentRow.Index

    End Sub

    Private Sub SomenteNumerosDecimal_KeyPress(sender As Object, e As KeyPressEventArgs)
        ' Each typed character is replaced by what NumerosD_Grid returns for its code.
        e.KeyChar = Convert.ToChar(NumerosD_Grid(AscW(e.KeyChar)))
    End Sub

    Private Sub btnGerarNotaVenda_Click(sender As Object, e As EventArgs) Handles btnGerarNotaVenda.Click
        Try
            ' The note is read again by launch code so the check below sees the latest saved
            ' state.
            Dim notaVenda As OutrasNotas = _outrasNotasRepositorio.ObterNotas(txtLancamento.Text)
            ' A positive CodigoNotaProdutoIndustrializado means a sales note was already generated
            ' from this launch, so the user is offered that one and no new note is inserted.
            If notaVenda.CodigoNotaProdutoIndustrializado > 0 Then
                MensagemGeracaoNota(notaVenda.CodigoNotaProdutoIndustrializado, $"Nota de Venda já gerada, lançamento {notaVenda.CodigoNotaProdutoIndustrializado}, abrir lançamento?", MsgBoxStyle.YesNo)
            Else
                Dim notaFiscal As NotaFiscal = GerarNotaFiscal(notaVenda)
                ' The service receives the header, a fresh copy of the grid rows and the source
                ' launch code, and returns the code of the new launch.
                Dim codigoLancamento As Integer = _notaFiscalVenda.InserirNotaFiscal(notaFiscal, ObterItensVenda(), txtLancamento.Text)

                MensagemGeracaoNota(codigoLancamento, $"Lançamento de venda {codigoLancamento} gerado com sucesso, abrir lançamento?", MsgBoxStyle.YesNo)
            End If
        Catch ex As ProdutoSemNaturezaExcecao
            ' A product without a natureza is reported with an OK-only message and code 0, which
            ' leaves the form open.
            MensagemGeracaoNota(0, ex.Message, MsgBoxStyle.OkOnly)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub MensagemGeracaoNota(codigo As Integer, mensagem As String, mensagemBotaoEstilo As MsgBoxStyle)
        ' The style adds the icon, the buttons from the caller and a third default button; with
        ' OkOnly the result is OK, which matches neither case below, so the form stays open.
        Dim notaSelecionada As MsgBoxResult = MsgBox(mensagem, MsgBoxStyle.Question + mensagemBotaoEstilo + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)

        Select Case notaSelecionada
            Case MsgBoxResult.Yes
                ' Yes stores the code and flag before Close so that FormClosed opens the billing
                ' notes screen on it; No closes without opening anything.
                _abrirTelaNotasFaturamento = True
                _codigoNota = codigo
                Me.Close()
            Case MsgBoxResult.No
                Me.Close()
        End Select
    End Sub

    Private Function GerarNotaFiscal(outrasNotas As OutrasNotas) As NotaFiscal
        ' Carteira and payment form come from the text boxes, company, branch and user from
        ' session globals, and customer and salesperson from the source note; CodigoFrete is
        ' always 9.
        Dim nota As New NotaFiscal() With {
            .CodigoCarteira = txtCarteira.Text,
            .CodigoFormaPagamento = txtFormaPagamento.Text,
            .CodigoEmpresa = Codigo_Empresa,
            .CodigoFilial = Codigo_Filial,
            .CodigoEntidade = outrasNotas.CodigoEntidade,
            .CodigoFrete = 9,
            .CodigoVendedor = outrasNotas.CodigoVendedor,
            .CodigoUsuario = Codigo_Usuario,
            .CodigoUsuarioAtualizou = Codigo_Usuario
            }
        ' Each date is today's date at midnight, so emission, registration, update and competence
        ' always match.
        nota.DataEmissao = New Date(Date.Today.Year, Date.Today.Month, Date.Today.Day)
        nota.DataCadastro = New Date(Date.Today.Year, Date.Today.Month, Date.Today.Day)
        nota.DataAtualizacao = New Date(Date.Today.Year, Date.Today.Month, Date.Today.Day)
        nota.DataCompetencia = New Date(Date.Today.Year, Date.Today.Month, Date.Today.Day)
        ' The grid is read here and read again by the caller; rows with totals 25 and 40.5 give
        ' ValorMateriais 65.5.
        nota.ValorMateriais = ObterItensVenda().Sum(Function(x) x.ValorTotal)
        nota.Cancelamento = False
        nota.DataCancelamentoNfse = Nothing
        nota.Status = EStatusLancamento.EmAberto
        nota.CodigoItemEntrega = 0

        Return nota
    End Function

    Private Function ObterItensVenda() As List(Of MaterialConsumoItens)
        Dim itens As New List(Of MaterialConsumoItens)
        ' One new item per grid row, copied by column name, so renaming a column breaks this
        ' mapping; the objects are separate from those in the BindingList.
        For i As Integer = 0 To dgvItensVenda.RowCount - 1
            Dim material = New MaterialConsumoItens()
            material.CodigoMaterial = dgvItensVenda.Rows(i).Cells("CodigoMaterial").Value
            material.CodigoItem = dgvItensVenda.Rows(i).Cells("CodigoItem").Value
            material.DescricaoMaterial = dgvItensVenda.Rows(i).Cells("DescricaoMaterial").Value
            material.NumeroQuantidadeApontada = dgvItensVenda.Rows(i).Cells("NumeroQuantidadeApontada").Value
            material.ValorUnitario = dgvItensVenda.Rows(i).Cells("ValorUnitario").Value
            material.ValorTotal = dgvItensVenda.Rows(i).Cells("ValorTotal").Value
            itens.Add(material)
        Next

        Return itens
    End Function

    Private Sub dgvItensVenda_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvItensVenda.KeyDown

        ' Enter is taken over so it moves along the row instead of down the column.
        If e.KeyCode = Keys.[Return] Then

            ' From the last column of any row but the last, focus jumps to the first cell of the
            ' next row and a Tab is sent after it.
            If dgvItensVenda.CurrentRow.Index < dgvItensVenda.RowCount - 1 AndAlso
               dgvItensVenda.CurrentCell.ColumnIndex = dgvItensVenda.ColumnCount - 1 Then
                dgvItensVenda.CurrentCell = dgvItensVenda(0, dgvItensVenda.CurrentRow.Index + 1)
                SendKeys.Send("{TAB}")
            Else
                Dim cell = dgvItensVenda.CurrentCell
                Dim colIndex = cell.ColumnIndex
                ' Otherwise the column index wraps within the same row: with six columns, column 2
                ' moves to 3 and column 5 on the last row moves back to 0.
                colIndex = (colIndex + 1) Mod dgvItensVenda.Columns.Count
                cell = dgvItensVenda.CurrentRow.Cells(colIndex)
                dgvItensVenda.CurrentCell = cell
            End If

            ' Marking the key handled stops the grid's own Enter move from also running.
            e.Handled = True
        End If

    End Sub

End Class
