' Keeps the serial numbers for one counted item of a stock-count launch, reading the launch and
' item from the open stock-count forms. The menu buttons send keystrokes, and the form's KeyDown
' handler turns them into Novo, Gravar, Alterar, Excluir and Cancelar; these move the form between
' the new, edit and locate states through Controla_Botoes. At load, the form compares the counted
' quantity with current stock. That choice decides whether serials are typed in as new (entry) or
' must exist in stock (exit), and the gap between the two quantities caps how many serials can be
' saved. Writes go through the injected BancoContexto and lookups through ADO recordsets, while
' the shared Codigo_Pesquisado value carries an item number from the grid, a save or a cancel into
' Localizar.
Imports ADODB
Imports LinqToDB.Data
Imports Ninject
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Tabelas.GerenciadorEmpresa
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Repositorio.Estoque
Imports Mivorio.Empresarial.BD.Tabelas.Estoque.ContagemEstoque

Public Class frm_Contagem_Estoque_Itens_Numero_Serie

#Region "Variaveis"

    ''' <summary>
    ''' Resolved from the Ninject kernel at load. Gravar inserts and updates through it,
    ''' AtualizarItem runs its renumbering UPDATEs on it, and Localizar reads user names from it.
    ''' </summary>
    Dim _contexto As BancoContexto
    ''' <summary>
    ''' Permission row for this form, filled at load and kept open for the form's lifetime;
    ''' FormClosed closes it.
    ''' </summary>
    Private _permissoes As New ADODB.Recordset
    ''' <summary>
    ''' Copied from the permission row once at load. Controla_Botoes and the three CarregarBotoes
    ''' methods base every button state on these flags.
    ''' </summary>
    Dim _incluir, _excluir, _alterar As Boolean
    Dim _valorTotalItens As Decimal
    ''' <summary>
    ''' Zero-based grid row to reselect after the grid reloads. A double-click sets it, and a delete
    ''' decrements it so the selection lands on the neighbouring row.
    ''' </summary>
    Dim _linhaAtual As Integer

    ''' <summary>
    ''' Builds the stock serial-number query used by the search dialog and by the exit-mode check in
    ''' Gravar.
    ''' </summary>
    Private _estoqueRepositorio As EstoqueRepositorio

    ''' <summary>
    ''' Screen snapshots compared on each locate to log field changes. Both start with one element,
    ''' and a one-element previous snapshot means there is nothing to compare yet.
    ''' </summary>
    Private Vetor_Dados_Atual(0) As String
    Private Vetor_Dados_Anterior(0) As String

#End Region

#Region "Load"

    Private Sub frm_Contagem_Estoque_Itens_Numero_Serie_Load _
        (ByVal sender As Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Try
            'Carrega Permissões para Usuário
            Call Get_Permissao_Usuario(_permissoes, Me)
            ' The flags are read only here, so a permission change for the user takes effect only
            ' when the form is opened again.
            _incluir = _permissoes("X_INCLUIR").Value
            _excluir = _permissoes("X_EXCLUIR").Value
            _alterar = _permissoes("X_ALTERAR").Value

            _contexto = IoC.Kernel.Get(Of BancoContexto)()
            _estoqueRepositorio = New EstoqueRepositorio(RepositorioBaseEmpresarial.ObterInstancia)

            'ToolTips
            Call Dicas_BarraMenu(Me, bar_Menu)

            'Carrega Imagens para a Barra de Menu
            Call CarregarImagensMenu()

            'Carrega Configurações do Formulário
            Call Carrega_Configuracoes_Formulario(Me)

            'Seta Cor de Txt Selecionado
            Call Cria_TxtFoco(Me)

            'Gera Dados Numeros de Series
            Call Gera_Dados_Numeros_Series()

            ' Both quantities come as text from the parent item form. When the count is larger,
            ' the serial search button is hidden, and IsEntrada reads that hidden state as entry
            ' mode. Example: stock 5 and counted 8 hides it, so new serials are typed; stock 8 and
            ' counted 5 keeps it, so serials are picked from stock. Non-numeric text on either
            ' side leaves the button visible.
            Dim quantidadeEstoqueAtual As String = frm_Materiais_Contagem_Estoque_Itens.ed_NrEstoque_Atual.Text
            Dim quantidadContagemEstoque As String = frm_Materiais_Contagem_Estoque_Itens.txt_NrQuantidade_Contagem.Text

            If IsNumeric(quantidadContagemEstoque) AndAlso IsNumeric(quantidadeEstoqueAtual) AndAlso CDbl(quantidadContagemEstoque) > CDbl(quantidadeEstoqueAtual) Then
                btn_NumeroSerie.Visible = False
            End If

            ' Novo(0) goes through the same guards as the menu action, so it exits early if
            ' btn_Novo is disabled.
            Call Novo(0)

        Catch excecao As Exception

            ' Every handler here reports exceptions the same way, passing the message and the
            ' current method's name to Trata_Erros instead of letting them escape.
            Call Trata_Erros($"{excecao.Message}{vbNewLine} Natureza do Evento: {Reflection.MethodInfo.GetCurrentMethod.Name}", Name, Nothing)

        End Try

    End Sub

    Private Sub frm_Contagem_Estoque_Itens_Numero_Serie_Shown _
        (ByVal sender As Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Shown

        Try

            'Alinha as Colunas do Grid
            Call Alinha_Header()

            ' When another screen set the marker and left an item number in Codigo_Pesquisado, the
            ' form opens on that record. Localizar loads the header and grid itself, so the steps
            ' below, including the maximize, are skipped.
            If (frm_Nome = "CHAMOU_CADASTRO") AndAlso (Codigo_Pesquisado > 0) Then

                Call Localizar()

                Exit Sub

            End If

            'Carrega o Cabeçalho
            Call CarregarCabecalho()

            'Carrega os Itens do Lançamento
            Call Carrega_Grid_Itens()

            'Começa Um Novo Lançamento
            Call Novo(0)

            Me.WindowState = FormWindowState.Maximized

        Catch excecao As Exception

            Call Trata_Erros($"{excecao.Message}{vbNewLine} Natureza do Evento: {Reflection.MethodInfo.GetCurrentMethod.Name}", Name, Nothing)

        End Try

    End Sub

#End Region

#Region "FormClose"

    Private Sub frm_Contagem_Estoque_Itens_Numero_Serie_FormClosed _
        (ByVal sender As Object, ByVal formClosedEventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try

            ' ADO raises an error when Close is called on a recordset that isn't open; 1 is ADO's
            ' adStateOpen.
            If (_permissoes.State = 1) Then

                _permissoes.Close()

            End If

            _permissoes = Nothing

            Call Libera_Form(Me)

        Catch excecao As Exception

            Call Trata_Erros($"{excecao.Message}{vbNewLine} Natureza do Evento: {Reflection.MethodInfo.GetCurrentMethod.Name}", Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Three checks run in order: too few serials, pending validation marks, then an unsaved new or
    ''' edited record. Each can keep the form open.
    ''' </summary>
    Private Sub frm_Contagem_Estoque_Itens_Numero_Serie_FormClosing _
        (ByVal sender As Object, ByVal formClosingEventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Try
            ' Warns only when there are fewer serials than RetornarQuantidadeSerieNecessaria
            ' requires. Example: 2 rows against a requirement of 3 asks for confirmation, and No
            ' keeps the form open.
            If (dgv_Detalhamento.RowCount < RetornarQuantidadeSerieNecessaria()) Then
                If (MsgBox($"A Quantidade de Números de Série Cadastradas é Inferior à Quantidade de Produtos da Ordem de Serviço!{vbNewLine}Confirma Fechar Cadastro de Séries?",
                    vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo) Then
                    formClosingEventArgs.Cancel = True
                    Exit Sub
                End If
            End If

            ' The result of the pending-error check stands unless a later branch overrides it. The
            ' No branch clears the provider and resets Cancel.
            If (_alterar) Then

                'Encontrou Erro de Validação
                formClosingEventArgs.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)

            End If

            ' btn_Editar is off in both the new and edit states, so together with change
            ' permission this means an open record may be unsaved. Without change permission the
            ' prompt never appears.
            If ((_alterar) And (Not btn_Editar.Enabled)) Then

                Select Case MsgBox($"{Text} não salvo.{vbNewLine}Salvar Registro?",
                     vbQuestion + vbYesNoCancel + vbDefaultButton3, My.Application.Info.Title)

                    Case MsgBoxResult.Cancel
                        'Não Deixa Fechar
                        formClosingEventArgs.Cancel = True
                        Exit Sub

                    ' Gravar runs, and Cancel keeps the value set by the earlier error-provider
                    ' check.
                    Case MsgBoxResult.Yes
                        'Grava o Registro
                        Call Gravar()

                    Case MsgBoxResult.No
                        'Cancela Gravação
                        'Proseguir com o Fechamento do Form
                        frm_Principal.ErrorProvider.Clear()
                        formClosingEventArgs.Cancel = False

                        ' When the MDI parent is closing, the form is disposed here directly.
                        If (formClosingEventArgs.CloseReason = System.Windows.Forms.CloseReason.MdiFormClosing) Then
                            Me.Dispose()
                        End If

                    Case Else

                End Select

            End If

        Catch excecao As Exception

            Call Trata_Erros($"{excecao.Message}{vbNewLine} Natureza do Evento: {Reflection.MethodInfo.GetCurrentMethod.Name}", Name, Nothing)

        End Try

    End Sub

#End Region

#Region "KeyDown"

    Private Sub frm_Contagem_Estoque_Itens_Numero_Serie_KeyDown _
        (ByVal sender As Object, ByVal keyEventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try

            Dim prossegue As Boolean = False

            ' Any key combination that includes Shift is ignored and leaves Handled False.
            If ((Not keyEventArgs.Shift = True)) Then

                Select Case keyEventArgs.KeyCode

                    ' The menu buttons reach these cases through SendKeys, so each shortcut and
                    ' its button share one code path and one set of guards.
                    Case Cd_Novo 'Novo - CTRL + N

                        prossegue = True
                        Call Novo(0)

                        If (txt_Serie.Enabled) Then

                            txt_Serie.Focus()

                        End If

                    Case Cd_Salvar 'Salvar - CTRL + S

                        prossegue = True
                        Call Gravar()

                    Case Cd_Editar 'Editar - CTRL + E

                        prossegue = True
                        Call Alterar()

                    Case Cd_Excluir 'Excluir - CTRL + D

                        prossegue = True
                        Call Excluir()

                    Case Cd_Cancelar 'Cancelar - CTRL + C

                        prossegue = True

                        If (txt_Serie.Enabled) Then

                            txt_Serie.Focus()

                        End If

                        Call Cancelar()

                    Case Cd_InfoTab 'Informações sobre a Tabela - CTRL + I

                        prossegue = True

                        Call Informacao_Tabelas(Me, "TBL_CONTAGEM_ESTOQUE_ITENS_NUMEROS_SERIE", String.Empty)

                    Case Cd_Sair, Keys.Escape

                        prossegue = True
                        Me.Close()

                End Select

            End If

            ' Handled is set only for keys acted on, so other keys keep their normal behaviour in
            ' the focused control.
            keyEventArgs.Handled = prossegue

        Catch excecao As Exception

            Call Trata_Erros($"{excecao.Message}{vbNewLine} Natureza do Evento: {Reflection.MethodInfo.GetCurrentMethod.Name}", Name, Nothing)

        End Try

    End Sub

#End Region

#Region "Métodos da Barra de Menus"

#Region "btn_Novo_Click"
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal eventArgs As System.EventArgs) Handles btn_Novo.Click

        Try

            ' Sends the key mapped to Cd_Novo instead of calling Novo, so a click follows the same
            ' KeyDown path as the shortcut. The buttons below work the same way with their own
            ' codes.
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")

        Catch excecao As Exception

            Call Trata_Erros($"{excecao.Message}{vbNewLine} Natureza do Evento: {Reflection.MethodInfo.GetCurrentMethod.Name}", Name, Nothing)

        End Try

    End Sub
#End Region

#Region "btn_Editar_Click"

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal eventArgs As System.EventArgs) Handles btn_Editar.Click

        Try

            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")

        Catch excecao As Exception

            Call Trata_Erros($"{excecao.Message}{vbNewLine} Natureza do Evento: {Reflection.MethodInfo.GetCurrentMethod.Name}", Name, Nothing)

        End Try

    End Sub

#End Region

#Region "btn_Excluir_Click"

    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal eventArgs As System.EventArgs) Handles btn_Excluir.Click

        Try

            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")

        Catch excecao As Exception

            Call Trata_Erros($"{excecao.Message}{vbNewLine} Natureza do Evento: {Reflection.MethodInfo.GetCurrentMethod.Name}", Name, Nothing)

        End Try

    End Sub

#End Region

#Region "btn_Imprimir_Click"

    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal eventArgs As System.EventArgs) Handles btn_Imprimir.Click

        Try

            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")

        Catch excecao As Exception

            Call Trata_Erros($"{excecao.Message}{vbNewLine} Natureza do Evento: {Reflection.MethodInfo.GetCurrentMethod.Name}", Name, Nothing)

        End Try

    End Sub

#End Region

#Region "btn_Salvar_Click"

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal eventArgs As System.EventArgs) Handles btn_Salvar.Click

        Try

            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")

        Catch excecao As Exception

            Call Trata_Erros($"{excecao.Message}{vbNewLine} Natureza do Evento: {Reflection.MethodInfo.GetCurrentMethod.Name}", Name, Nothing)

        End Try

    End Sub

#End Region

#Region "btn_Cancelar_Click"

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal eventArgs As System.EventArgs) Handles btn_Cancelar.Click

        Try

            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")

        Catch excecao As Exception

            Call Trata_Erros($"{excecao.Message}{vbNewLine} Natureza do Evento: {Reflection.MethodInfo.GetCurrentMethod.Name}", Name, Nothing)

        End Try

    End Sub

#End Region

#Region "btn_Ajuda_Click"

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal eventArgs As System.EventArgs) Handles btn_Ajuda.Click

        Try

            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")

        Catch excecao As Exception

            Call Trata_Erros($"{excecao.Message}{vbNewLine} Natureza do Evento: {Reflection.MethodInfo.GetCurrentMethod.Name}", Name, Nothing)

        End Try

    End Sub

#End Region

#Region "btn_Informacao_Click"

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal eventArgs As System.EventArgs) Handles btn_Informacao.Click

        Try

            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")

        Catch excecao As Exception

            Call Trata_Erros($"{excecao.Message}{vbNewLine} Natureza do Evento: {Reflection.MethodInfo.GetCurrentMethod.Name}", Name, Nothing)

        End Try

    End Sub

#End Region

#Region "btn_Sair_Click"

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal eventArgs As System.EventArgs) Handles btn_Sair.Click

        Try

            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch excecao As Exception

            Call Trata_Erros($"{excecao.Message}{vbNewLine} Natureza do Evento: {Reflection.MethodInfo.GetCurrentMethod.Name}", Name, Nothing)

        End Try

    End Sub

#End Region

#End Region

#Region "Metodos Enter Form"

    Private Sub btn_NumeroSerie_Click(sender As Object, e As EventArgs) Handles btn_NumeroSerie.Click

        ' The stock query receives the product code through CInt, so searching needs a numeric
        ' product. Without one, the serial is cleared and the error icon is placed on the serial
        ' box.
        If Not IsNumeric(ed_Produto.Text) Then
            txt_Serie.Text = ""
            Provider_Erro(frm_Principal.ErrorProvider, txt_Serie, "Campo produto deve ser preenchido", ErrorIconAlignment.MiddleLeft)
        Else
            PesquisarNumeroSerie()
        End If

    End Sub

    Private Sub dgv_Detalhamento_DoubleClick _
        (ByVal sender As Object, ByVal eventArgs As System.EventArgs) Handles dgv_Detalhamento.DoubleClick

        Try

            ' Localizar reads the item number from the shared Codigo_Pesquisado and then resets
            ' it.
            If (dgv_Detalhamento.RowCount > 0) Then

                'Variavel que Receberá o Valor para a Pesquisa
                Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value
                ' Kept so that Carrega_Grid_Itens, called by Localizar, reselects this same row
                ' after rebinding.
                _linhaAtual = dgv_Detalhamento.CurrentRow.Index

                'Começada a Consulta
                Call Localizar()

            End If

        Catch excecao As Exception

            Call Trata_Erros($"{excecao.Message}{vbNewLine} Natureza do Evento: {Reflection.MethodInfo.GetCurrentMethod.Name}", Name, Nothing)

        End Try

    End Sub
#End Region

#Region "KeyDown"

    Private Sub txt_OBS_KeyDown _
    (ByVal sender As Object, ByVal keyEventArgs As System.Windows.Forms.KeyEventArgs) Handles txt_OBS.KeyDown

        ' Enter in the serial box moves focus here, and Enter here saves. Typing a serial, Enter,
        ' notes, then Enter records one entry.
        If (keyEventArgs.KeyCode = Keys.Enter) Then

            Call Gravar()

        End If

    End Sub

    Private Sub txt_Serie_KeyDown _
    (ByVal sender As Object, ByVal keyEventArgs As System.Windows.Forms.KeyEventArgs) Handles txt_Serie.KeyDown

        If (keyEventArgs.KeyCode = Keys.Enter) Then

            txt_OBS.Focus()

        End If

    End Sub

#End Region

#Region "Procedimentos e Funções"

    Private Sub CarregarImagensMenu()

        Try

            'Define o ImageList que ira Conter as Imagens para a Barra de Menus
            Me.bar_Menu.ImageList = frm_Principal.img_Menus

            'Relaciona as Imagens ao Item da Barra de Menus
            Me.btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            Me.btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            Me.btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            Me.btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            Me.btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            Me.btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            Me.btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            Me.btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)

        Catch excecao As Exception

            Call Trata_Erros($"{excecao.Message}{vbNewLine} Natureza do Evento: {Reflection.MethodInfo.GetCurrentMethod.Name}", Name, Nothing)

        End Try

    End Sub

    Private Sub Controla_Botoes(ByVal acoesFormulario As Byte)

        'Controlara Todos os Botões na Barra de Menu e Todas as Ações do Mesmo

        Try

            ' Status text stays until the Finally block resets it, including after the early exit
            ' below.
            IniciarMensagemStatusBar("Aguarde... Configurando Menu.")

            ' Lacking all three permissions makes the whole form read-only, whatever
            ' action was requested. The Finally block still resets the status after this Exit Sub.
            If ((Not _incluir) And (Not _excluir) And (Not _alterar)) Then

                'tratar as permissoes aqui
                Call Habilita_Campo(2, Me)

                btn_Novo.Enabled = False

                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

                Exit Sub

            End If

            ' Only 1 (new), 3 (edit) and 4 (locate) change the buttons. Any other value leaves
            ' them as they are and only cycles the status message.
            Select Case acoesFormulario

                Case 1
                    CarregarBotoesNovoRegistro()
                Case 3
                    CarregarBotoesEditarRegistro()
                Case 4
                    CarregarBotoesLocalizarRegistro()
            End Select

        Catch excecao As Exception

            Call Trata_Erros($"{excecao.Message}{vbNewLine} Natureza do Evento: {Reflection.MethodInfo.GetCurrentMethod.Name}", Name, Nothing)

        Finally
            IniciarMensagemStatusBar("Pronto.")
        End Try

    End Sub

    Private Sub IniciarMensagemStatusBar(ByVal mensagem As String)

        frm_Principal.st_Status.Text = mensagem
        ' DoEvents lets the label repaint before slower work follows. It also processes any other
        ' queued UI messages at that point.
        System.Windows.Forms.Application.DoEvents()

    End Sub

    Private Sub IniciarRecordSet(ByRef recordSet As ADODB.Recordset, ByVal query As String)

        With recordSet

            .ActiveConnection = CnBanco
            ' AtualizarItem and Localizar test RecordCount, which ADO fills in for a client-side
            ' cursor.
            .CursorLocation = CursorLocationEnum.adUseClient

        End With

        Call Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Name, 0, recordSet, query)

    End Sub

#Region "Cabecalho"

    Private Sub CarregarCabecalho()

        Try

            ' Header fields are copied from the default instances of the stock-count form and its
            ' item form. Both must already show the launch and item these serials belong to,
            ' because every query here keys on those values.
            IniciarMensagemStatusBar("Aguarde... Carregando dados Padrão.")

            'Começa a Carregar todas as Informações Padrão - Na Parte de Cima (Cabeçalho)
            ed_Lancamento.Text = frm_Materiais_Contagem_Estoque.lbl_Cod.Text
            ed_DtEmissao.Text = frm_Materiais_Contagem_Estoque.txt_DtEmissao.Text
            ed_Usuario.Text = frm_Materiais_Contagem_Estoque.lbl_Usuario.Text

            ed_Produto.Text = frm_Materiais_Contagem_Estoque_Itens.txt_Produto.Text
            lbl_Produto.Text = frm_Materiais_Contagem_Estoque_Itens.lbl_Produto.Text
            ed_Item.Text = frm_Materiais_Contagem_Estoque_Itens.ed_Item.Text
            ed_NrQuantidade.Text = frm_Materiais_Contagem_Estoque_Itens.ed_NrQuantidade.Text

            IniciarMensagemStatusBar("Pronto.")

        Catch excecao As Exception

            Call Trata_Erros($"{excecao.Message}{vbNewLine} Natureza do Evento: {Reflection.MethodInfo.GetCurrentMethod.Name}", Name, Nothing)

        End Try

    End Sub

#End Region


#Region "Carregar Botões"

    Private Sub CarregarBotoesNovoRegistro()

        'Alterna entre os Botões
        If (_incluir) Then
            ' Fields open for typing only with insert permission.
            Call Habilita_Campo(1, Me)
        Else
            Call Habilita_Campo(2, Me)
        End If

        ' Excluir stays enabled on an unsaved record so it can discard the entry; that is the
        ' branch in Excluir for a record without CD_ID.
        btn_Salvar.Enabled = _incluir
        btn_Excluir.Enabled = _incluir

        'Redimensiona as Variaveis que Irão Conter os Valores dos Campos
        ReDim Vetor_Dados_Atual(0)
        ' With both snapshots back to one element, the next locate (usually the one right after
        ' saving this record) stores its first snapshot without logging any change.
        ReDim Vetor_Dados_Anterior(0)

        btn_Novo.Enabled = False
        btn_Editar.Enabled = False
        btn_Cancelar.Enabled = True

        'Começa a Carregar todas as Informações Padrão - Na Parte de Cima (Cabeçalho)
        Call CarregarCabecalho()

        frm_Principal.ErrorProvider.Clear()

    End Sub

    ''' <summary>
    ''' Switches the located record to editing. Without change permission nothing happens and the
    ''' locate-state buttons stay as they were.
    ''' </summary>
    Private Sub CarregarBotoesEditarRegistro()

        'Alterna entre os Botões
        If (_alterar) Then

            Call Habilita_Campo(1, Me)

            btn_Salvar.Enabled = True
            btn_Editar.Enabled = False
            btn_Excluir.Enabled = _excluir
            btn_Cancelar.Enabled = True

        End If

    End Sub

    ''' <summary>
    ''' Locks the fields and logs changes. The screen is compared against the snapshot from the
    ''' previous locate, and when that snapshot holds more than one element, Grava_Vetor_Dados_Tela
    ''' logs the differences under the current item number. Example: locate item 2 (snapshot A),
    ''' edit its notes and save; the Localizar after Gravar takes snapshot B and logs A against B.
    ''' </summary>
    Private Sub CarregarBotoesLocalizarRegistro()

        'Desabilita Todos os Controles
        Call Habilita_Campo(2, Me)

        btn_Novo.Enabled = _incluir
        btn_Editar.Enabled = _alterar
        btn_Salvar.Enabled = False
        btn_Excluir.Enabled = False
        btn_Cancelar.Enabled = False

        'Carrega o Vetor de Dados
        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

        'Compara Dados Anteriores
        If (Vetor_Dados_Anterior.Length > 1) Then

            'Salva os Valores de Alterações Anteriores
            Call Grava_Vetor_Dados_Tela(Me, "TBL_CONTAGEM_ESTOQUE_ITENS_NUMEROS_SERIE", lbl_Item.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)

        End If

        'Inicia Com os Mesmos Valores
        Vetor_Dados_Anterior = Vetor_Dados_Atual

        frm_Principal.ErrorProvider.Clear()

    End Sub

#End Region

    ''' <summary>
    ''' Renumbers CD_ITEM as 1..n within the current launch and counted item, keeping their order.
    ''' Rows are read once into a client recordset ordered by CD_ITEM, then each is updated by its
    ''' old number. Example: after item 2 of 1,2,3,4 is deleted, rows 1,3,4 become 1,2,3, with row 3
    ''' moved to 2 before row 4 takes 3.
    ''' </summary>
    Private Sub AtualizarItem()
        Try
            Dim rsConsulta As New ADODB.Recordset

            Dim lancamento As Long = CLng(ed_Lancamento.Text)

            IniciarRecordSet(rsConsulta, $"SELECT * FROM DBO.TBL_CONTAGEM_ESTOQUE_ITENS_NUMEROS_SERIE WHERE (CD_LANCAMENTO = {lancamento}) AND (CD_ITEM_CONTAGEM_ESTOQUE = {CLng(frm_Materiais_Contagem_Estoque_Itens.ed_Item.Text)}) ORDER BY CD_ITEM")

            If rsConsulta.RecordCount > 0 Then
                Dim i As Integer = 1
                rsConsulta.MoveFirst()
                Do While Not rsConsulta.EOF
                    _contexto.Execute($"UPDATE DBO.TBL_CONTAGEM_ESTOQUE_ITENS_NUMEROS_SERIE SET CD_ITEM = {i} WHERE (CD_LANCAMENTO = {lancamento}) AND (CD_ITEM_CONTAGEM_ESTOQUE = @item) AND (CD_ITEM = {rsConsulta.Fields("CD_ITEM").Value})", New DataParameter("item", CLng(frm_Materiais_Contagem_Estoque_Itens.ed_Item.Text)))
                    i = i + 1
                    rsConsulta.MoveNext()
                Loop
            End If

            rsConsulta.Close()
            rsConsulta = Nothing
        Catch excecao As Exception
            Call Trata_Erros($"{excecao.Message}{vbNewLine} Natureza do Evento: {Reflection.MethodInfo.GetCurrentMethod.Name}", Name, Nothing)
        End Try
    End Sub

#Region "Funções Void (Sem Retorno de Valor)"

#Region "Carrega_Grid_Itens"

    ''' <summary>
    ''' Rebinds the grid to every serial of the current launch and counted item, ordered by item
    ''' number. FormClosing and Gravar compare this grid's row count against the required quantity.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()

        Try

            IniciarMensagemStatusBar("Aguarde... Pesquisando Itens.")

            'Inicia o Loading ou Processamento
            Call Loading_Inicia(False)

            'Inicia uma Instancia para o DATASET
            Dim dsConsulta As New DataSet

            'Cria um BindingSource
            Dim bsBusca As New BindingSource

            'Começa a Carregar o DATASET com os Números de Série do Item
            Call Set_Data_Pesquisa($"SELECT * FROM DBO.TBL_CONTAGEM_ESTOQUE_ITENS_NUMEROS_SERIE WHERE (CD_LANCAMENTO = {CLng(ed_Lancamento.Text)}) AND (CD_ITEM_CONTAGEM_ESTOQUE = {CLng(frm_Materiais_Contagem_Estoque_Itens.ed_Item.Text)}) ORDER BY CD_ITEM",
                                   dsConsulta,
                                   "TBL_CONTAGEM_ESTOQUE_ITENS_NUMEROS_SERIE",
                                   0)
            'Encaminha para o BindingSource a Fonte dos Dados com o DataSet com a Consulta
            bsBusca.DataSource = dsConsulta

            'Espeficica qual tabela carregar
            bsBusca.DataMember = dsConsulta.Tables("TBL_CONTAGEM_ESTOQUE_ITENS_NUMEROS_SERIE").TableName

            'Carrega o Grid de Pesquisa com as Informações
            dgv_Detalhamento.DataSource = bsBusca

            If dgv_Detalhamento.RowCount = 0 Then

                IniciarMensagemStatusBar("Nenhum Registro Localizado.")

            Else

                ' A positive _linhaAtual moves the selection from the first row to the remembered
                ' one; 0 or less leaves the grid's own selection.
                If _linhaAtual > 0 Then

                    dgv_Detalhamento.Rows(0).Selected = False
                    dgv_Detalhamento.Rows(_linhaAtual).Selected = True


                End If

            End If

            'Termina o Processamento com o Loading
            Call Loading_Fim(False)

            IniciarMensagemStatusBar("Pronto.")

        Catch excecao As Exception

            Call Trata_Erros($"{excecao.Message}{vbNewLine} Natureza do Evento: {Reflection.MethodInfo.GetCurrentMethod.Name}", Name, Nothing)

        End Try

    End Sub

#End Region

#Region "Alinha_Header"

    ''' <summary>
    ''' AutoGenerateColumns is turned off so bindings fill only the designer's columns. Shown calls
    ''' this before the first grid load.
    ''' </summary>
    Private Sub Alinha_Header()

        Try

            Me.dgv_Detalhamento.Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            Me.dgv_Detalhamento.AutoGenerateColumns = False

        Catch excecao As Exception

            Call Trata_Erros($"{excecao.Message}{vbNewLine} Natureza do Evento: {Reflection.MethodInfo.GetCurrentMethod.Name}", Name, Nothing)

        End Try

    End Sub

#End Region

#Region "Novo"

    ''' <summary>
    ''' Comando 0 is the user path from keyboard, menu or load: it stops when btn_Novo is disabled
    ''' and offers to save an open record (btn_Editar off) first. Any other value, such as Excluir's
    ''' 2, skips both checks. Past them, fields are reset by Type_Cast and the buttons set to the
    ''' new-record state.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)

        Try

            'Começando um novo lançamento, inicia apagar os dados já presentes nos campos
            IniciarMensagemStatusBar("Aguarde... Adicionando Novo Registro.")

            If (Comando = 0) Then

                'Verifica se o Botão Novo Esta Habilitado
                If (Not btn_Novo.Enabled) Then Exit Sub
                'Se o botão editar não estiver habilitado, significa que estamos 
                'com o lançamento em andamento e queremos começar outro lançamento
                If ((Not btn_Editar.Enabled)) Then

                    If (MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes) Then

                        Call Gravar()

                    End If

                End If

            End If

            'Pega todos os Controles para Formatar
            Call Type_Cast(Me)

            Call Controla_Botoes(1)

            IniciarMensagemStatusBar("Pronto.")

        Catch excecao As Exception

            Call Trata_Erros($"{excecao.Message}{vbNewLine} Natureza do Evento: {Reflection.MethodInfo.GetCurrentMethod.Name}", Name, Nothing)

        End Try

    End Sub

#End Region

#Region "Alterar"

    ''' <summary>
    ''' Acts only when btn_Editar is enabled, which the locate state allows for users with change
    ''' permission.
    ''' </summary>
    Private Sub Alterar()

        Try

            If (Not btn_Editar.Enabled) Then Exit Sub
            Call Controla_Botoes(3)
            If (txt_Serie.Enabled) Then

                txt_Serie.Focus()

            End If

            IniciarMensagemStatusBar("Pronto.")

        Catch excecao As Exception

            Call Trata_Erros($"{excecao.Message}{vbNewLine} Natureza do Evento: {Reflection.MethodInfo.GetCurrentMethod.Name}", Name, Nothing)

        End Try

    End Sub

#End Region

#Region "Cancelar"

    ''' <summary>
    ''' A numeric lbl_Item means the record exists in the table, so cancelling reloads it through
    ''' Localizar and drops unsaved edits. Otherwise the form is cleared back to a blank new entry.
    ''' </summary>
    Private Sub Cancelar()

        Try

            If IsNumeric(lbl_Item.Text) Then
                Codigo_Pesquisado = lbl_Item.Text
                Call Localizar()
            Else
                Call Type_Cast(Me)

                Call Controla_Botoes(1)
            End If

        Catch excecao As Exception

            Call Trata_Erros($"{excecao.Message}{vbNewLine} Natureza do Evento: {Reflection.MethodInfo.GetCurrentMethod.Name}", Name, Nothing)

        End Try

    End Sub

#End Region

#Region "Excluir"

    ''' <summary>
    ''' Deletes the shown serial by CD_ID, or, for a record not yet saved, only discards it after
    ''' confirmation. After a delete the remaining items are renumbered and the row index moves back
    ''' one. Novo(2) then starts a blank entry without the save prompt Novo(0) would show.
    ''' </summary>
    Private Sub Excluir()

        Try

            If (Not btn_Excluir.Enabled) Then Exit Sub

            IniciarMensagemStatusBar("Aguarde... Excluíndo Dados.")

            'Verifica se e um novo lançamento em andamento ou se já foi gravado
            'e deseja excluir
            If (IsNumeric(lbl_ID.Text)) Then

                If MsgBox($"Confirma Exclusão da Série : {txt_Serie.Text}?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub

                Call Loading_Inicia(False)
                Call Deleta_Dados("TBL_CONTAGEM_ESTOQUE_ITENS_NUMEROS_SERIE", $"(CD_ID = {CLng(lbl_ID.Text)})")
                _linhaAtual -= 1
                AtualizarItem()
            Else

                If MsgBox("Cancelar Cadastro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
            End If

            Call Carrega_Grid_Itens()
            Call Novo(2)


            If (txt_Serie.Enabled) Then

                txt_Serie.Focus()

            End If

            IniciarMensagemStatusBar("Pronto.")
        Catch excecao As Exception

            Call Trata_Erros($"{excecao.Message}{vbNewLine} Natureza do Evento: {Reflection.MethodInfo.GetCurrentMethod.Name}", Name, Nothing)

        End Try

    End Sub

#End Region

#Region "Gravar"
    ''' <summary>
    ''' Método Responsável por Calcular a Quantidade de Séries Necessárias Conforme Quantidade Utilizada
    ''' </summary>
    ''' <returns>Decimal</returns>
    ''' <remarks>Cadastro Número de Séries/Produtos Contagem de Estoque</remarks>
    Private Function RetornarQuantidadeSerieNecessaria() As Decimal

        Dim quantidadeSerie As Decimal

        Dim quantidadeEstoqueAtual As String = frm_Materiais_Contagem_Estoque_Itens.ed_NrEstoque_Atual.Text
        Dim quantidadContagemEstoque As String = frm_Materiais_Contagem_Estoque_Itens.txt_NrQuantidade_Contagem.Text

        ' The two texts are converted implicitly for the subtraction. Equal quantities require one
        ' serial per counted unit; otherwise the gap in either direction is required. Examples:
        ' stock 10 and count 10 give 10; stock 10 and count 7 give 3; stock 7 and count 10 also
        ' give 3. Text that isn't a number makes the conversion throw, and the caller's Try
        ' reports it.
        If quantidadeEstoqueAtual - quantidadContagemEstoque = 0 Then
            quantidadeSerie = quantidadContagemEstoque
        Else
            quantidadeSerie = Math.Abs(quantidadeEstoqueAtual - quantidadContagemEstoque)
        End If

        Return quantidadeSerie

    End Function

    ''' <summary>
    ''' Validates and saves the serial shown. A blank lbl_Item means a new row, and a numeric one
    ''' means the loaded row is updated. Checks run in this order: the quantity cap for new rows,
    ''' the duplicate or stock rule for the current mode, then every error-provider mark. Only after
    ''' all three does the write happen, followed by a reload through Localizar.
    ''' </summary>
    Private Sub Gravar()

        Try

            'Não permite Salvar pelo Menu caso o botão esteja desativado
            If (Not btn_Salvar.Enabled) Then
                Exit Sub
            End If

            'Verificando se o usuário clicou em algum outro botão antes do
            'último campo do lançamento.
            'Fazendo isso, garante-se que todos os dados estarão atualizados
            System.Windows.Forms.SendKeys.Send("{TAB}")

            IniciarMensagemStatusBar("Aguarde... Verificando Série.")

            Dim criarNovaSerie As Boolean = Not IsNumeric(lbl_Item.Text)

            ' A blank serial only sets the error icon here. The duplicate checks still run, and
            ' Verifica_ErrorProvider further down stops the save.
            If (Trim(txt_Serie.Text) = "") Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Serie, "Número de Série é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' New rows may not exceed the required quantity. With 3 required and 3 rows already in
            ' the grid, a fourth is refused and the serial box cleared. Edits to existing rows are
            ' not limited.
            If criarNovaSerie Then
                If dgv_Detalhamento.RowCount >= Convert.ToDouble(RetornarQuantidadeSerieNecessaria()) _
                    AndAlso Not IsNumeric(lbl_Item.Text) Then
                    MsgBox($"QUANTIDADE DE SÉRIE ULTRAPASSOU A QUANTIDADE DE PRODUTOS!{vbNewLine}{vbNewLine}QUANTIDADE DE SÉRIES PERMITIDAS: {RetornarQuantidadeSerieNecessaria()}", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    txt_Serie.Text = String.Empty
                    Exit Sub
                End If
            End If

            ' Single quotes are doubled because the serial is written into the SQL filter text
            ' below.
            Dim serieConsulta As String = Replace(txt_Serie.Text, "'", "''")
            Dim lancamentoConsulta As Long = CLng(frm_Materiais_Contagem_Estoque_Itens.ed_Lancamento.Text)

            ' Entry mode needs a serial not known anywhere yet. The first part lets an edited row
            ' keep its own serial: if this launch already holds that serial under the same item
            ' number, no duplicate check applies. Otherwise any match blocks the save: in a launch
            ' whose header status is 2, in this launch, or in
            ' TBL_MATERIAIS_KARDEX_ARMAMENTO_SERIE.
            If IsEntrada() Then
                If (criarNovaSerie OrElse Busca_Count("TBL_CONTAGEM_ESTOQUE_ITENS_NUMEROS_SERIE AS SERIE INNER JOIN TBL_MATERIAIS_CONTAGEM_ESTOQUE AS CABECALHO ON SERIE.CD_LANCAMENTO = CABECALHO.CD_LANCAMENTO", $"SERIE.DS_NR_SERIE = '{serieConsulta}' AND CABECALHO.CD_LANCAMENTO = {lancamentoConsulta} AND SERIE.CD_ITEM = {CLng(lbl_Item.Text)}") <= 0) AndAlso
                    (Busca_Count("TBL_CONTAGEM_ESTOQUE_ITENS_NUMEROS_SERIE AS SERIE INNER JOIN TBL_MATERIAIS_CONTAGEM_ESTOQUE AS CABECALHO ON SERIE.CD_LANCAMENTO = CABECALHO.CD_LANCAMENTO", $"SERIE.DS_NR_SERIE = '{serieConsulta}' AND CABECALHO.CD_STATUS = 2") > 0 _
                        OrElse Busca_Count("TBL_CONTAGEM_ESTOQUE_ITENS_NUMEROS_SERIE AS SERIE INNER JOIN TBL_MATERIAIS_CONTAGEM_ESTOQUE AS CABECALHO ON SERIE.CD_LANCAMENTO = CABECALHO.CD_LANCAMENTO", $"SERIE.DS_NR_SERIE = '{serieConsulta}' AND CABECALHO.CD_LANCAMENTO = {lancamentoConsulta}") > 0 _
                        OrElse Busca_Count("TBL_MATERIAIS_KARDEX_ARMAMENTO_SERIE", $"NR_SERIE = '{serieConsulta}'") > 0) Then

                    MsgBox("JÁ EXISTE UMA SÉRIE INFORMADA COM O VALOR ATUAL!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    txt_Serie.Text = ""
                    Exit Sub
                End If
            Else
                Dim almoxarifado As String = frm_Materiais_Contagem_Estoque_Itens.txt_Almoxarifado.Text
                ' When editing, the row itself is excluded from the duplicate count. Example:
                ' editing item 2 of counted item 5 appends NOT (SERIE.CD_ITEM = 2 AND
                ' SERIE.CD_ITEM_CONTAGEM_ESTOQUE = 5). The search otherwise spans every counted
                ' item of the launch.
                Dim filtroSerieAtual As String = If(criarNovaSerie, "", " AND NOT (SERIE.CD_ITEM = " & CLng(lbl_Item.Text) & " AND SERIE.CD_ITEM_CONTAGEM_ESTOQUE = " & CLng(frm_Materiais_Contagem_Estoque_Itens.ed_Item.Text) & ")")

                ' In exit mode the serial must appear in the stock query for this product,
                ' warehouse, company and branch, and must not already be in this launch on another record.
                If (Busca_Count("TBL_CONTAGEM_ESTOQUE_ITENS_NUMEROS_SERIE AS SERIE INNER JOIN TBL_MATERIAIS_CONTAGEM_ESTOQUE AS CABECALHO ON SERIE.CD_LANCAMENTO = CABECALHO.CD_LANCAMENTO", $"SERIE.DS_NR_SERIE = '{serieConsulta}' AND CABECALHO.CD_LANCAMENTO = {lancamentoConsulta}{filtroSerieAtual}") > 0) OrElse
                    RepositorioBaseEmpresarial.ObterInstancia.BuscarTodosPorQuery($"{_estoqueRepositorio.ObterQueryEstoqueNumeroSerieArmamento(CInt(ed_Produto.Text), almoxarifado, Codigo_Empresa, Codigo_Filial, serieConsulta)}").Count = 0 Then

                    MsgBox("Nº SÉRIE INFORMADA INEXISTENTE OU JÁ INFORMADA NESTE LANÇAMENTO!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If
            End If

            IniciarMensagemStatusBar("Aguarde... Validando Campos Obrigatórios.")

            ' This covers the blank-serial mark set above and any other mark on the form.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            IniciarMensagemStatusBar("Aguarde... Verificando Série.")

            'Se não começou o Lançamento, ou seja, não foi clicado antes no botão Novo, então entra o sistema entende
            'que é um novo lançamento. Também verifica se o Lançamento não esta vazio (cabeçalho)
            Call Loading_Inicia(False)

            If criarNovaSerie Then

                ' The new item number is whatever Busca_MaxItem returns for this launch and
                ' counted item. It is written to lbl_Item before the insert so the Localizar after
                ' saving finds the new row.
                lbl_Item.Text = Busca_MaxItem("CD_ITEM",
                                               "TBL_CONTAGEM_ESTOQUE_ITENS_NUMEROS_SERIE",
                                               "CD_LANCAMENTO = " & lancamentoConsulta & " AND " &
                                               "CD_ITEM_CONTAGEM_ESTOQUE = " & CLng(frm_Materiais_Contagem_Estoque_Itens.ed_Item.Text))

                ' Both user fields start as the current user, and both dates come from the same
                ' Busca_DataHora_Servidor call.
                Dim seriesVm = New ContagemEstoqueItemNumeroSerie With {
                        .CodigoLancamento = frm_Materiais_Contagem_Estoque_Itens.ed_Lancamento.Text,
                        .CodigoUsuario = Codigo_Usuario,
                        .CodigoUsuarioAtualizou = Codigo_Usuario,
                        .CodigoItem = lbl_Item.Text,
                        .CodigoItemContagemEstoque = frm_Materiais_Contagem_Estoque_Itens.ed_Item.Text,
                        .CodigoMaterial = frm_Materiais_Contagem_Estoque_Itens.txt_Produto.Text,
                        .DescricaoMaterial = frm_Materiais_Contagem_Estoque_Itens.lbl_Produto.Text,
                        .DescricaoUnidade = frm_Materiais_Contagem_Estoque_Itens.lbl_Unidade.Text,
                        .DescricaoObs = txt_OBS.Text,
                        .NumeroDsSerie = txt_Serie.Text,
                        .DataCadastro = Busca_DataHora_Servidor(4),
                        .DataAtualizacao = Busca_DataHora_Servidor(4)
                    }

                _contexto.Inserir(seriesVm)
            Else

                ' The record is matched by launch, counted item and item number. First() throws when nothing
                ' matches, and the outer Try reports the error.
                Dim serieVm = _contexto.BuscarTodosRegistros(Of ContagemEstoqueItemNumeroSerie) _
                      (Function(x) x.CodigoLancamento = CDbl(frm_Materiais_Contagem_Estoque_Itens.ed_Lancamento.Text) AndAlso
                                x.CodigoItemContagemEstoque = CDbl(frm_Materiais_Contagem_Estoque_Itens.ed_Item.Text) AndAlso
                                x.CodigoItem = CDbl(lbl_Item.Text)).First()
                serieVm.CodigoUsuarioAtualizou = Codigo_Usuario
                serieVm.DescricaoObs = txt_OBS.Text
                serieVm.NumeroDsSerie = txt_Serie.Text
                serieVm.DataAtualizacao = Busca_DataHora_Servidor(4)

                _contexto.Atualizar(serieVm)

            End If

            IniciarMensagemStatusBar("Gravação Concluída com Sucesso.")

            ' Filled only for a new row; Excluir deletes by this CD_ID.
            If (Not IsNumeric(lbl_ID.Text)) Then

                'Carrega o código do lançamento em uma Label Oculta para Consulta
                lbl_ID.Text = Busca_Identity("TBL_CONTAGEM_ESTOQUE_ITENS_NUMEROS_SERIE")

            End If

            ' Localizar reloads the saved row, refreshes the grid and enters the locate state,
            ' which also takes the change-log snapshot.
            Codigo_Pesquisado = lbl_Item.Text

            Call Localizar()

            Carrega_Grid_Itens()

            ' When X_Novo_Registro_Item is set, the new-record key is sent so the form goes
            ' straight into the next entry.
            If X_Novo_Registro_Item Then
                System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
            End If

            IniciarMensagemStatusBar("Pronto.")

        Catch excecao As Exception

            Call Trata_Erros($"{excecao.Message}{vbNewLine} Natureza do Evento: {Reflection.MethodInfo.GetCurrentMethod.Name}", Name, Nothing)

        End Try

    End Sub
#End Region

#Region "Localizar"
    ''' <summary>
    ''' Loads one serial row of the current launch and counted item by the number in
    ''' Codigo_Pesquisado, then refreshes the header and grid and enters the locate state. Type_Cast
    ''' clears the fields first, so a null or non-numeric column leaves its field blank.
    ''' </summary>
    Private Sub Localizar()

        'Localiza o Codigo Requerido

        Try

            Dim rsConsulta As New ADODB.Recordset

            If (Codigo_Pesquisado = 0) Then Exit Sub
            Call Type_Cast(Me)

            IniciarMensagemStatusBar("Aguarde... Buscando Registro.")

            Call Loading_Inicia(False)

            'Se Houvir Algum Filtro a ser Realizado, então faz via SQL
            Call IniciarRecordSet(rsConsulta, $"SELECT * FROM TBL_CONTAGEM_ESTOQUE_ITENS_NUMEROS_SERIE WHERE (CD_LANCAMENTO = {CLng(frm_Materiais_Contagem_Estoque_Itens.ed_Lancamento.Text)}) AND (CD_ITEM = {CLng(Codigo_Pesquisado)}) AND (CD_ITEM_CONTAGEM_ESTOQUE = {CLng(frm_Materiais_Contagem_Estoque_Itens.ed_Item.Text)})")

            ' Cleared right after the query so the shared value does not carry over into another
            ' lookup.
            Codigo_Pesquisado = 0

            ' With no matching row, the form still enters the locate state, with the fields left
            ' blank.
            If (rsConsulta.RecordCount <= 0) Then

                Call Controla_Botoes(4)

                Call Loading_Fim(False)

                rsConsulta.Close()
                Exit Sub

            End If


            If (IsNumeric(rsConsulta.Fields("CD_ID").Value)) Then
                lbl_ID.Text = rsConsulta.Fields("CD_ID").Value
            End If

            If (IsNumeric(rsConsulta.Fields("CD_ITEM").Value)) Then
                lbl_Item.Text = rsConsulta.Fields("CD_ITEM").Value
            End If

            If (Not IsDBNull(rsConsulta.Fields("DS_NR_SERIE").Value)) Then
                txt_Serie.Text = rsConsulta.Fields("DS_NR_SERIE").Value
            End If

            If (Not IsDBNull(rsConsulta.Fields("DS_OBS").Value)) Then
                txt_OBS.Text = rsConsulta.Fields("DS_OBS").Value
            End If

            If (IsDate(rsConsulta.Fields("DT_CADASTRO").Value)) Then
                lbl_DtCadastro.Text = rsConsulta.Fields("DT_CADASTRO").Value
            End If

            If (IsDate(rsConsulta.Fields("DT_ATUALIZACAO").Value)) Then
                lbl_DtAtualizacao.Text = rsConsulta.Fields("DT_ATUALIZACAO").Value
            End If

            IniciarMensagemStatusBar("Aguarde... Atualizando Relacionamentos.")

            ' First() throws when no Usuario has the stored code. The outer Try reports it, and
            ' the header, grid and button steps below are then skipped.
            lbl_Usuario.Text = _contexto.BuscarTodosRegistros(Of Usuario) _
            (Function(x) x.Codigo = Convert.ToInt32(rsConsulta.Fields("CD_USUARIO").Value)).First().NomeUsuario

            lbl_UsuarioAt.Text = _contexto.BuscarTodosRegistros(Of Usuario) _
            (Function(x) x.Codigo = Convert.ToInt32(rsConsulta.Fields("CD_USUARIOAT").Value)).First().NomeUsuario

            rsConsulta.Close()

            Call CarregarCabecalho()
            Call Carrega_Grid_Itens()
            ' Runs last, after every field is filled, because the locate state snapshots the
            ' screen for change logging.
            Call Controla_Botoes(4)

            IniciarMensagemStatusBar("Pronto.")

        Catch excecao As Exception

            Call Trata_Erros($"{excecao.Message}{vbNewLine} Natureza do Evento: {Reflection.MethodInfo.GetCurrentMethod.Name}", Name, Nothing)

        End Try

    End Sub

#End Region

#End Region

#End Region

#Region "Pesquisa Número de Série"

    ''' <summary>
    ''' Método Responsável por Pesquisar número de série do produto
    ''' </summary>
    ''' <remarks>Cadastro de Séries Contagem de Estoque Produtos</remarks>
    Private Sub PesquisarNumeroSerie()

        Try

            ' frm_Nome marks this form as the caller. Both result globals are reset so a value
            ' from an earlier search cannot be read as this one's answer.
            frm_Nome = Name
            Codigo_Pesquisado = 0
            CodigoPesquisado = ""

            Dim parametrosPesquisa As New ParametrosPesquisa

            parametrosPesquisa.tituloFormulario = "Pesquisa de Número de Série"
            parametrosPesquisa.AdicionarColunaGrid("Número Série", "NR_SERIE", False, 250, True, True, DataGridViewContentAlignment.NotSet)
            parametrosPesquisa.AdicionarColunaGrid("Filial", "CD_FILIAL", False, 100, True, False, DataGridViewContentAlignment.NotSet)
            parametrosPesquisa.AdicionarColunaGrid("Cód. Material", "CD_MATERIAL", False, 100, True, False, DataGridViewContentAlignment.NotSet)
            parametrosPesquisa.AdicionarColunaGrid("Material", "DS_MATERIAL", True, 100, True, False, DataGridViewContentAlignment.NotSet)
            parametrosPesquisa.AdicionarColunaGrid("Unidade", "DS_UNIDADE", False, 100, True, False, DataGridViewContentAlignment.NotSet)

            parametrosPesquisa.tabelaPesquisa = "TBL_NOTAS_EMITIDAS"

            Dim almoxarifado As String = frm_Materiais_Contagem_Estoque_Itens.txt_Almoxarifado.Text

            ' Built without a serial filter (Nothing); Gravar calls the same builder with the
            ' typed serial for the exit-mode check.
            parametrosPesquisa.sqlPesquisa = _estoqueRepositorio.ObterQueryEstoqueNumeroSerieArmamento(CInt(ed_Produto.Text), almoxarifado, Codigo_Empresa, Codigo_Filial, Nothing)

            Dim tela As New frmPesquisaPadraoPraticagem(parametrosPesquisa, 0)
            tela.ShowDialog()

            ' The dialog returns its choice through the shared globals. A positive numeric code
            ' takes precedence, otherwise the text code is used, and an empty text leaves the
            ' serial box unchanged.
            Dim valorPesquisado As Object = If(Codigo_Pesquisado > 0, CObj(Codigo_Pesquisado), CodigoPesquisado)

            If IsNumeric(valorPesquisado) OrElse (valorPesquisado <> "") Then

                txt_Serie.Text = valorPesquisado

            End If

        Catch excecao As Exception

            Call Trata_Erros(excecao.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Entry mode is the hidden state of btn_NumeroSerie, which load sets when the counted quantity
    ''' exceeds current stock.
    ''' </summary>
    Private Function IsEntrada() As Boolean

        Return Not btn_NumeroSerie.Visible

    End Function

#End Region

End Class
