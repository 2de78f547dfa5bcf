Imports Mivorio.Praticagem
Imports nMivorio.Praticagem
Imports Funcoes = Mivorio.Praticagem.Funcoes
Imports ADODB
Imports Mivorio.Empresarial.UI.Controles
Imports Mivorio.Empresarial.View.Bases.Pesquisa

''' <summary>
''' Each input's Tag names its column in TBL_PRATICAGEM_LANCHA, and loading, saving and clearing go
''' through those tags. The Enabled state of the toolbar buttons serves as the form's mode: a
''' disabled btnEditar means an add or edit is in progress.
''' </summary>
Public Class frmPraticagemLanchas

    ''' <summary>
    ''' Filled by Get_Permissao_Usuario on Load. X_INCLUIR, X_EXCLUIR and X_ALTERAR decide which
    ''' toolbar actions ControlarBotoes enables. Closed in LiberarRecursos.
    ''' </summary>
    Dim _tbPermissoes As ADODB.Recordset

    ''' <summary>
    ''' Last code loaded or saved. It is compared with txtItem.Text so that retyping the same code
    ''' does not reload it. Novo sets it back to 0, so typing 0 right after starting a new record
    ''' also triggers no lookup.
    ''' </summary>
    Dim codigoAtual As Object = 0

    'Declarar os vetores que irão receber os dados..
    Dim Vetor_Dados_Atual(0) As String
    ''' <summary>
    ''' Mode 3 of ControlarBotoes replaces this snapshot; mode 1 and Localizar empty it, and mode 2
    ''' leaves it as it was.
    ''' </summary>
    Dim Vetor_Dados_Anterior(0) As String

    'Constante para caso de Inclusão de Novo Registro
    Private Const ADICIONAR_REGISTRO As Byte = 1

    'Constante para caso de Alteração de Registros Existentes
    Private Const ALTERAR_REGISTRO As Byte = 2

    'Constante para caso de Localização de Registros Existentes
    Private Const LOCALIZAR_REGISTRO As Byte = 3

    ''' <summary>
    ''' Get_Permissao_Usuario must run before Novo(False). ControlarBotoes reads fields of
    ''' _tbPermissoes, which is Nothing until then.
    ''' </summary>
    Private Sub frmPraticagemLanchas_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' The computed tab order replaces the designer TabIndex values.
        Dim objTabIndex As New nMivorio.TabOrder.TabOrderManager(Me)

        Try
            objTabIndex.SetTabOrder(nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst)

            Get_Permissao_Usuario(_tbPermissoes, Me)

            Dicas_BarraMenu(Me, bar_Menu)

            Carrega_Configuracoes_Formulario(Me)
            CarregarIconeBotoes()

            ' Controle de Almoxarifado
            If X_Controle_por_Almoxarifado = 0 Then
                ' Hiding txtAlmoxarifado also makes the storeroom optional, because
                ' ValidarDadosInformados requires it only while the box is Visible.
                txtAlmoxarifado.Visible = False
                lblAlmoxarifado.Visible = False
                lbkAlmoxarifado.Text = ""
                btnAlmoxarifado.Visible = False
            End If


            ' False skips the permission check and the unsaved-data prompt, which have nothing to
            ' check yet when the form opens.
            Novo(False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza Do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frmPraticagemLanchas_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        'Chamar procedimento que executa as teclas de atalho
        ExecutarAcaoTeclaAtalho(e.KeyCode, e.Shift)
    End Sub

    Private Sub frmPraticagemLanchas_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Enter_Tab(Me, e)
    End Sub

    ''' <summary>
    ''' FormClosing runs before this, so the permission check there still has the recordset.
    ''' </summary>
    Private Sub frmPraticagemLanchas_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        '*******************************************************************************************
        '
        ' Descrição 'Liberar Recursos.
        '
        ' Parâmetros: Nenhum
        '
        ' Retorno...: Nenhum
        '
        '*******************************************************************************************

        LiberarRecursos()
    End Sub

    ''' <summary>
    ''' The whole prompt runs only when X_Alterar is true; without that permission this handler
    ''' changes nothing and a real close goes ahead. A disabled btnEditar means a record is being
    ''' added or edited, since modes 1 and 2 of ControlarBotoes both disable it. The style flags add
    ''' up to 1 + 2 = 3, the value of YesNoCancel, plus 512 for the third button. So the dialog
    ''' offers Yes, No and Cancel, with Cancel as default. Dispose is called only for
    ''' MdiFormClosing, the reason the Escape handler passes in its own event.
    ''' </summary>
    Private Sub Evento_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            'Caso as permissões de atualização sejam verdadeiras, então poderá atualizar registros.
            If _tbPermissoes.Fields("X_Alterar").Value = True Then

                'Verificar se existem dados em edição.
                If Not btnEditar.Enabled Then    'Caso existam dados em edição...

                    'Responder com usuário se os dados editados serão ou não salvos.
                    Select Case MsgBox(Text & " não salvo." & Chr(13) & "Salvar Registro?",
                                  MsgBoxStyle.OkCancel Or MsgBoxStyle.Question Or MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.DefaultButton3,
                                  My.Application.Info.Title)

                        Case MsgBoxResult.Cancel

                            'Cancela o Click...
                            e.Cancel = True

                        Case MsgBoxResult.Yes   'Responder Sim

                            If Gravar() Then    ' Gravação Com Sucesso...

                                'Caso a manutenção de Janela veio de um relógio, então poderá ser encerrado o Form...
                                If e.CloseReason = CloseReason.MdiFormClosing Then
                                    Dispose()
                                End If

                            Else
                                e.Cancel = True
                            End If

                        Case MsgBoxResult.No   'Responder Não
                            'Limpar Relógio de Erro...
                            My.Forms.frm_Principal.ErrorProvider.Clear()

                            'Caso a manutenção de Janela veio de um relógio, então poderá ser encerrado o Form...
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Dispose()
                            End If

                    End Select

                Else

                    'Caso a manutenção de Janela veio de um relógio, 
                    'Não existe vínculo com Banco de Dados, os botões estão em modo 1.
                    'Então poderá ser encerrado 
                    '*******************************************************************
                    If e.CloseReason = CloseReason.MdiFormClosing Then
                        Dispose()
                    End If

                End If

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btnNovo_Click(sender As System.Object, e As System.EventArgs) Handles btnNovo.Click
        'Adicionar Registro...
        Novo(True)
    End Sub

    Private Sub btnSalvar_Click(sender As System.Object, e As System.EventArgs) Handles btnSalvar.Click
        'Gravar...
        Gravar()
    End Sub

    Private Sub btnEditar_Click(sender As System.Object, e As System.EventArgs) Handles btnEditar.Click
        'Editar...
        Alterar()
    End Sub

    Private Sub btnExcluir_Click(sender As System.Object, e As System.EventArgs) Handles btnExcluir.Click
        'Deletar...
        Excluir()
    End Sub

    Private Sub btnCancelar_Click(sender As System.Object, e As System.EventArgs) Handles btnCancelar.Click
        'Cancelar...
        Cancelar()
    End Sub

    Private Sub btnInformacao_Click(sender As System.Object, e As System.EventArgs) Handles btnInformacao.Click
        'Exibir Informações da Tabela no Banco de Dados...
        Informacao_Tabelas(Me, "TBL_PRATICAGEM_LANCHA", "")
    End Sub

    Private Sub btn_Sair_Click(sender As System.Object, e As System.EventArgs) Handles btn_Sair.Click
        'Sair...
        Me.Close()
    End Sub

    Private Sub btnPesquisar_Click(sender As System.Object, e As System.EventArgs) Handles btnPesquisar.Click
        'Pesquisar...
        Pesquisar()
    End Sub

    Private Sub btnPorto_Click(sender As System.Object, e As System.EventArgs) Handles btnPorto.Click
        'Pesquisar Porto...
        frmPraticagemPortos.ChamarFormularioPesquisa()

        ' The flag is shared, so it is reset at once; otherwise a later search that ends without a
        ' pick would be read as a selection.
        If Variaveis.SelecionouRegistroPesquisa = True Then

            'Limpar Variáveis...
            Variaveis.SelecionouRegistroPesquisa = False

            'Buscar o nome do porto...
            FuncoesPraticagem.BuscaNomePesquisaSecundaria(Variaveis.Codigo_Pesquisado,
                                "TBL_PRATICAGEM_PORTO", lblPorto,
                                txtPorto, "DS_PRATICAGEM_PORTO",
                                "CD_PRATICAGEM_PORTO", "", True, False)

        End If
    End Sub


    Private Sub btnAlmoxarifado_Click(sender As System.Object, e As System.EventArgs) Handles btnAlmoxarifado.Click
        '*******************************************************************************************
        '
        ' Descrição 'Chamar Tela de Pesquisa para o Campo Almoxarifado.
        '
        ' Parâmetros: Nenhum.
        '
        ' Retorno...: Nenhum
        '
        '*******************************************************************************************

        ' Chamando tela de pesquisa Almoxarifado
        Dim parametrosPesquisa As ParametrosPesquisa = New ParametrosPesquisa()

        ' The query has no WHERE, so storerooms of every company and branch are listed; the
        ' Empresa and Filial columns tell them apart.
        parametrosPesquisa.tituloFormulario = "Pesquisa de Almoxarifados"

        parametrosPesquisa.AdicionarColunaGrid(campoParaUsuarioVer:="Código",
                                               campoTabela:="CD_ALMOXARIFADO",
                                               tamanhoResponsivo:=False,
                                               tamanho:=160,
                                               campoParaPesquisa:=True,
                                               campoVarchar:=False,
                                               alinhamento:=DataGridViewContentAlignment.NotSet)

        parametrosPesquisa.AdicionarColunaGrid(campoParaUsuarioVer:="Nome",
                                               campoTabela:="DS_ALMOXARIFADO",
                                               tamanhoResponsivo:=True,
                                               tamanho:=400,
                                               campoParaPesquisa:=True,
                                               campoVarchar:=True,
                                               alinhamento:=DataGridViewContentAlignment.NotSet)

        parametrosPesquisa.AdicionarColunaGrid(campoParaUsuarioVer:="Empresa",
                                               campoTabela:="CD_EMPRESA",
                                               tamanhoResponsivo:=False,
                                               tamanho:=100,
                                               campoParaPesquisa:=True,
                                               campoVarchar:=False,
                                               alinhamento:=DataGridViewContentAlignment.NotSet)

        parametrosPesquisa.AdicionarColunaGrid(campoParaUsuarioVer:="Filial",
                                               campoTabela:="CD_FILIAL",
                                               tamanhoResponsivo:=False,
                                               tamanho:=100,
                                               campoParaPesquisa:=True,
                                               campoVarchar:=False,
                                               alinhamento:=DataGridViewContentAlignment.NotSet)

        parametrosPesquisa.tabelaPesquisa = "TBL_MATERIAIS_ALMOXARIFADO"

        parametrosPesquisa.sqlPesquisa = "SELECT CD_ALMOXARIFADO, DS_ALMOXARIFADO, CD_FILIAL, CD_EMPRESA FROM TBL_MATERIAIS_ALMOXARIFADO "

        ' The result comes back through Variaveis.SelecionouRegistroPesquisa and
        ' Codigo_Pesquisado, which are read right after ShowDialog returns.
        Dim form = New frmPesquisaPadraoPraticagem(parametrosPesquisa, 0)
        form.ShowDialog()

        'Caso tenha selecionado o Almoxarifado pesquisado
        If Variaveis.SelecionouRegistroPesquisa = True Then

            'Limpar variável
            Variaveis.SelecionouRegistroPesquisa = False
            FuncoesPraticagem.BuscaNomePesquisaSecundaria(Variaveis.Codigo_Pesquisado,
                            "TBL_MATERIAIS_ALMOXARIFADO",
                            lblAlmoxarifado,
                            txtAlmoxarifado,
                            "DS_ALMOXARIFADO",
                            "CD_ALMOXARIFADO",
                            "", True, False)
        End If
    End Sub

    ''' <summary>
    ''' Despite its name, this handles MouseClick. The TAB keystroke moves focus off the "..."
    ''' button to the next control in tab order.
    ''' </summary>
    Private Sub TirarFocoBotaoPesquisa_GotFocus(sender As Object, e As System.EventArgs) Handles btnPorto.MouseClick,
                                                                                                 btnAlmoxarifado.MouseClick
        '*******************************************************************************************
        '
        ' Descrição: Tirar o foco do botão de pesquisa.
        '
        ' Parâmetros: Nenhum.
        '
        ' Retorno...: Nenhum
        '
        '*******************************************************************************************

        SendKeys.Send("{TAB}")
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As System.Object, e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        ' Verificar se o Código é Válido...
        If IsNumeric(txtItem.Text) Then

            'Setar Nome da Tabela e o Código do  Responsável que se deseja Consultar o Log.
            frm_Nome = "TBL_PRATICAGEM_LANCHA"

            ' These globals tell the log search form which table and record to show; the IsNumeric
            ' check above comes before CLng.
            Codigo_Pesquisado = CLng(txtItem.Text)

            ' Chamar Tela de Pesquisa de Log de Alterações
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)

        End If
    End Sub

    Private Sub txtRaioAcao_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txtRaioAcao.KeyDown
        ' Enter saves from this field only when the storeroom boxes are hidden, which makes it the
        ' last input. Otherwise the KeyDown of txtAlmoxarifado saves on Enter.
        If e.KeyCode = Keys.Enter And X_Controle_por_Almoxarifado = 0 Then
            Gravar()
        End If
    End Sub

    Private Sub txtDataRegistroMarinha_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDataRegistroMarinha.KeyPress
        ' Não permite que digite qualquer tipo de dado.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' An empty date is allowed and clears any error left from a previous value. A filled one goes
    ''' through ValidarDataTextBox, and e.Cancel keeps focus in the box until it passes.
    ''' </summary>
    Private Sub txtDataRegistroMarinha_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtDataRegistroMarinha.Validating
        ' Se o campo é Obrigatório.
        '(True - OBRIGATÓRIO, False - NÃO OBRIGATÓRIO)
        If Not String.IsNullOrEmpty(txtDataRegistroMarinha.Text.Trim) Then
            e.Cancel = Not FuncoesPraticagem.ValidarDataTextBox(sender, False)
        Else
            Provider_Erro(frm_Principal.ErrorProvider, txtDataRegistroMarinha, "", ErrorIconAlignment.MiddleLeft)
        End If
    End Sub

    Private Sub lbkDescricaoPorto_Click(sender As System.Object, e As System.EventArgs) Handles lbkDescricaoPorto.Click
        'Chamar tela de cadastro de Portos...
        CentraMDIFilho_Modal(frmPraticagemPortos)
    End Sub

    ''' <summary>
    ''' An empty box and the code already shown are ignored; any other code is looked up as soon as
    ''' focus leaves the box.
    ''' </summary>
    Private Sub txtItem_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txtItem.Validating
        'Se o Código for Diferente do Último, Irá Localizar...
        If txtItem.Text <> "" AndAlso Not txtItem.Text = codigoAtual Then
            Localizar(txtItem.Text)
        End If
    End Sub

    Private Sub txtPorto_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txtPorto.Validating
        '*****************************************************************************************
        '
        ' Descrição 'Ao Validar o Campo
        '
        ' Parâmetros: -
        '
        ' Retorno...: Nenhum
        '
        '*****************************************************************************************

        'Buscar o nome do porto...
        FuncoesPraticagem.BuscaNomePesquisaSecundaria(txtPorto.Text,
                                "TBL_PRATICAGEM_PORTO", lblPorto,
                                txtPorto, "DS_PRATICAGEM_PORTO",
                                "CD_PRATICAGEM_PORTO", "", True, False)
    End Sub

    Private Sub txtAlmoxarifado_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtAlmoxarifado.Validating
        '*******************************************************************************************
        '
        ' Descrição 'Buscar nome do almoxarifado
        '
        ' Parâmetros: Nenhum.
        '
        ' Retorno...: Nenhum
        '
        '*******************************************************************************************

        ' Buscar o nome do almoxarifado...
        FuncoesPraticagem.BuscaNomePesquisaSecundaria(txtAlmoxarifado.Text,
                            "TBL_MATERIAIS_ALMOXARIFADO",
                            lblAlmoxarifado,
                            txtAlmoxarifado,
                            "DS_ALMOXARIFADO",
                            "CD_ALMOXARIFADO",
                            "", True, False)
    End Sub

    Private Sub txtAlmoxarifado_KeyDown(sender As Object, e As KeyEventArgs) Handles txtAlmoxarifado.KeyDown
        '*******************************************************************************************
        '
        ' Descrição 'Ao Clicar a tecla Enter, gravar registro
        '
        ' Parâmetros: Nenhum.
        '
        ' Retorno...: Nenhum
        '
        '*******************************************************************************************

        If e.KeyCode = Keys.Enter Then

            ' Chamar rotina de gravação
            Gravar()

        End If
    End Sub

    ''' <summary>
    ''' txtItem and txtPorto are in this list, so codes pass through the same key filter as the
    ''' other numeric boxes.
    ''' </summary>
    Private Sub CamposNumerico_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtAlmoxarifado.KeyPress,
                                                                                         txtVelocidade.KeyPress,
                                                                                         txtCapacidade.KeyPress,
                                                                                         txtAno.KeyPress,
                                                                                         txtNumeroPassageiros.KeyPress,
                                                                                         txtTripulacaoSeguranca.KeyPress,
                                                                                         txtNumeroRegistroMarinha.KeyPress,
                                                                                         txtCaladoCarregado.KeyPress,
                                                                                         txtPorto.KeyPress,
                                                                                         txtItem.KeyPress
        ' Não permite que digite qualquer tipo de dado.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub CamposNumericoFlutuantes_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtBoca.KeyPress,
                                                                                                    txtArqueacaoBruta.KeyPress,
                                                                                                    txtLPP.KeyPress,
                                                                                                    txtComprimentoTotal.KeyPress,
                                                                                                    txtCaladoLeve.KeyPress,
                                                                                                    txtArqueacaoLiquida.KeyPress,
                                                                                                    txtRaioAcao.KeyPress
        ' Não permite que digite qualquer tipo de dado.
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub

    ''' <summary>
    ''' e.Cancel is never set here, so focus always leaves these boxes.
    ''' </summary>
    Private Sub CamposNumericosFlutuantes_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtBoca.Validating,
                                                                                                     txtArqueacaoBruta.Validating,
                                                                                                     txtLPP.Validating,
                                                                                                     txtComprimentoTotal.Validating,
                                                                                                     txtCaladoLeve.Validating,
                                                                                                     txtArqueacaoLiquida.Validating,
                                                                                                     txtRaioAcao.Validating
        '***********************************************************************************************
        ' Verifica se o campo está vázio 
        '***********************************************************************************************
        FuncoesPraticagem.ValidarCampoNumericoFlutuante(CType(sender, TextBox))
    End Sub

    ''' <summary>
    ''' The error icon is set, but e.Cancel stays False, so focus can still move on. What gets
    ''' blocked is the save, because ValidarDadosInformados refuses while any ErrorProvider error
    ''' remains.
    ''' </summary>
    Private Sub txtNome_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txtNome.Validating
        ' Se o campo Nome for Vázio, então, emitir aviso e não permitir junp.
        If String.IsNullOrEmpty(txtNome.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, txtNome, "É necessário informar o nome da lancha.", ErrorIconAlignment.MiddleLeft)
        Else
            Provider_Erro(frm_Principal.ErrorProvider, txtNome, "", ErrorIconAlignment.MiddleLeft)
        End If
    End Sub

    Private Sub LlbkAlmoxarifado_Click(sender As Object, e As EventArgs) Handles lbkAlmoxarifado.Click
        Call CentraMDIFilho_Modal(frm_Materiais_Almoxarifado)
    End Sub

    Private Sub bar_Menu_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles bar_Menu.PreviewKeyDown
        ' 'Fechar a janela caso o usuário clique em ESC.
        If e.KeyCode = Keys.Escape Then
            ' The second argument sets Cancel to True from the start. These args come from no real
            ' close, so nothing reads Cancel afterwards. With MdiFormClosing as the reason, the
            ' handler closes the form by calling Dispose instead.
            Dim evento As New System.Windows.Forms.FormClosingEventArgs(CloseReason.MdiFormClosing, True)
            Evento_FormClosing(Me, evento)
        End If
    End Sub

    ''' <summary>
    ''' The designer images are replaced here from the main form's shared list. The list must hold
    ''' at least 97 images, since index 96 is read; an index out of range throws, and the Catch in
    ''' Load reports it.
    ''' </summary>
    Private Sub CarregarIconeBotoes()
        ' Descrição: Rotina para carregar Icon dos Botões...
        ' Parâmetros: Nenhum.
        ' Retorno...: Nenhum
        '*********************************************************************************************

        btnAjuda.Image = frm_Principal.img_Menus.Images(7)
        btnCancelar.Image = frm_Principal.img_Menus.Images(6)
        btnEditar.Image = frm_Principal.img_Menus.Images(1)
        btnExcluir.Image = frm_Principal.img_Menus.Images(2)
        btnInformacao.Image = frm_Principal.img_Menus.Images(8)
        bar_Menu.ImageList = frm_Principal.img_Menus
        btnNovo.Image = frm_Principal.img_Menus.Images(0)
        btnPesquisar.Image = frm_Principal.img_Menus.Images(3)
        btn_Sair.Image = frm_Principal.img_Menus.Images(9)
        btnSalvar.Image = frm_Principal.img_Menus.Images(5)

        btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)

    End Sub

    ''' <summary>
    ''' When the code exists, the form goes to view mode, the port and storeroom names are filled in
    ''' and the status strip gets the creation and update data. Val reads the leading number and
    ''' ignores the rest: "125" gives the filter CD_PRATICAGEM_LANCHA = 125, and text with no
    ''' leading number gives 0. When the code does not exist, the box is cleared and the form
    ''' switches to a new record, offering first to save any unsaved one.
    ''' </summary>
    Private Sub Localizar(codigoLancha As String)
        ' Descrição: Rotina para localizar o registro informado...
        '*********************************************************************************************

        '(+)Localizar Registro da Tabela...
        If FuncoesPraticagem.LocalizarDadosPorTag(Controls, "TBL_PRATICAGEM_LANCHA", "CD_PRATICAGEM_LANCHA", codigoLancha) Then

            ' View mode comes first; it also takes the snapshot used for the change log.
            ReDim Vetor_Dados_Anterior(0)
            ControlarBotoes(3)

            ' Buscar o nome do almoxarifado...
            FuncoesPraticagem.BuscaNomePesquisaSecundaria(txtAlmoxarifado.Text,
                                "TBL_MATERIAIS_ALMOXARIFADO",
                                lblAlmoxarifado,
                                txtAlmoxarifado,
                                "DS_ALMOXARIFADO",
                                "CD_ALMOXARIFADO",
                                "", True, False)

            'Buscar o nome do Porto...
            FuncoesPraticagem.BuscaNomePesquisaSecundaria(txtPorto.Text,
                                "TBL_PRATICAGEM_PORTO", lblPorto,
                                txtPorto, "DS_PRATICAGEM_PORTO",
                                "CD_PRATICAGEM_PORTO", "", True, False)

            'Carrega dados sobre cadastro da tabela de Lanchas...
            FuncoesPraticagem.LocalizarDadosSobreCadastro("TBL_PRATICAGEM_LANCHA", stb_Usuarios,
                                                     String.Format(" CD_PRATICAGEM_LANCHA = {0}",
                                                                   CLng(Val(codigoLancha))))
            'Setar Código...
            codigoAtual = txtItem.Text
        Else
            'não localizou com o código informado...

            'Setar foco no campo Item...
            If txtItem.Enabled Then txtItem.Focus()

            ' Clearing the box keeps a code with no record from staying on screen as if it were
            ' saved.
            txtItem.Text = ""

            'Caso seja um novo registro ou cancele a gravação...
            If Novo(True) Then
                'Apenas irá Localizar se o codigoLancha informado... for Diferente do ultimo...
                If txtItem.Text <> "" AndAlso Not codigoAtual = txtItem.Text Then
                    Localizar(codigoAtual)
                    ControlarBotoes(2)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Shortcuts fire only without Shift. F5 is fixed here, while the other keys come from
    ''' Variaveis.
    ''' </summary>
    Private Sub ExecutarAcaoTeclaAtalho(ByVal KeyCode As System.Windows.Forms.Keys, ByVal Shift As System.Boolean)
        '(+) Executa as Teclas de Atalhos Definidas no Sistema...
        If Shift = False Then

            Select Case KeyCode

                Case Variaveis.Cd_Cancelar
                    Cancelar()
                Case Variaveis.Cd_Editar
                    Alterar()
                Case Variaveis.Cd_Excluir
                    Excluir()
                Case Variaveis.Cd_InfoTab
                    Informacao_Tabelas(Me, "TBL_PRATICAGEM_LANCHA", "")
                Case Variaveis.Cd_Novo
                    Novo(True)
                Case Variaveis.Cd_Pesquisar
                    Pesquisar()
                Case Variaveis.Cd_Sair
                    Me.Close()
                Case Variaveis.Cd_Salvar
                    Gravar()
                Case Keys.F5
                    ChamarPesquisasSecundariosDigitacao()
            End Select

        End If
    End Sub
    ''' <summary>
    ''' A disabled btnSalvar means either no permission or no add or edit in progress; the call then
    ''' returns False without a message. On success, mode 3 locks the fields and writes the change
    ''' log. The code in txtItem.Text is the key passed to GravarDadosPorTag.
    ''' </summary>
    Private Function Gravar() As Boolean
        ' Descrição: Rotina para Gravar os Dados Informados.
        ' Parâmetros: Nenhum.
        ' Retorno...: Nenhum
        '*********************************************************************************************

        '(+)Caso o botão Salvar não esteja liberado, então é proibido Alterar/Incluir registro...
        If Not btnSalvar.Enabled Then Return False

        'Validar Dados Informados...
        If Not ValidarDadosInformados() Then Return False     'Não Foram Validdados Corretamente...

        'Gravar todos dados...
        If FuncoesPraticagem.GravarDadosPorTag(Me.Controls, "TBL_PRATICAGEM_LANCHA", "CD_PRATICAGEM_LANCHA", txtItem.Text) Then
            'Setar Último Código...
            codigoAtual = txtItem.Text
            'Muda no Menu os Botões para editar caso não exista permissão para Alterar/Incluir...
            ControlarBotoes(3)

            'Gravação Ok..."
            Return True

        Else
            'Caso ocorreu algum erro durante a gravação das informações nas tabelas...
            Return False
        End If
    End Function
    Private Sub Alterar()
        ' Descrição: Rotina para Alterar um Registro Existente.
        ' Parâmetros: Nenhum.
        ' Retorno...: Nenhum
        '*********************************************************************************************

        'Caso exista Permissão de Alteração/Inclusão em Registro...
        If btnEditar.Enabled Then
            ControlarBotoes(2)
            txtNome.Focus()          'Posicionar Foco...
        End If
    End Sub
    ''' <summary>
    ''' Without delete permission or a numeric code, this becomes a discard: answering Yes to
    ''' "Cancelar Cadastro?" clears the form. After a delete the form is cleared even if
    ''' Deleta_RegTabela threw, because the error is reported and execution continues to
    ''' Novo(False). Novo(False) is used so no save prompt appears for the removed record.
    ''' </summary>
    Private Sub Excluir()
        ' Descrição: Rotina para Deletar um Registro.
        ' Parâmetros: Nenhum.
        ' Retorno...: Nenhum
        '*********************************************************************************************

        'Caso exista permissão de Deleção de Registros, então executa o procedimento...
        If btnExcluir.Enabled And IsNumeric(txtItem.Text) Then

            'Limpar forms...
            Application.DoEvents()

            'Deletar Registro...
            If MsgBox("Confirma Exclusão da lancha de código " & txtItem.Text & "?",
                     MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2,
                     My.Application.Info.Title) = MsgBoxResult.No Then
                'Cancelar Exclusão...
                Exit Sub
            End If

            'Exibir mensagem de loading
            Procedures.Loading_Inicia(False)
            Try

                'Apagar os dados referente a lancha da tela...
                Procedures.Deleta_RegTabela("TBL_PRATICAGEM_LANCHA", "CD_PRATICAGEM_LANCHA", txtItem.Text)

            Catch ex As Exception
                Trata_Erros(ex.Message &
                            vbNewLine & "Natureza do Evento: " &
                            System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            End Try


        Else
            'Caso opte por cancelar a gravação...
            If MsgBox("Cancelar Cadastro?",
                     MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2,
                     My.Application.Info.Title) = MsgBoxResult.No Then
                'Cancelar Exclusão...
                Exit Sub
            End If
        End If

        'Limpar Campos...
        Novo(False)
    End Sub
    ''' <summary>
    ''' This only adds errors and never clears one. Errors are cleared by the fields' Validating
    ''' handlers or by ErrorProvider.Clear in modes 1 and 3. Verifica_ErrorProvider is given the
    ''' whole form, so an error left by any field also stops the save.
    ''' </summary>
    Private Function ValidarDadosInformados() As Boolean
        ' Descrição: Rotina para Validar as Alterações ou Inclusões de dados.
        ' Parâmetros: Nenhum.
        ' Retorno...: Nenhum
        '*********************************************************************************************

        'Mostrar msg. para o operador...
        frm_Principal.st_Status.Text = "Aguarde... Validando Dados Informados."
        ' DoEvents lets the status text paint before the checks; it also processes any queued
        ' input at this point.
        Application.DoEvents()

        ' Se o campo Nome for Vázio, então, emitir aviso e não permitir junp.
        If String.IsNullOrEmpty(txtNome.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, txtNome, "É necessário informar o nome da lancha.", ErrorIconAlignment.MiddleLeft)
        End If

        ' Se o campo Porto for Vázio, então, emitir aviso e não permitir junp.
        If Not IsNumeric(txtPorto.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, txtPorto, "É obrigatório informar o porto de registro do lancha", ErrorIconAlignment.MiddleLeft)
        End If

        ' Se o campo Almoxarifado Vázio e a variável de Controle
        ' por Almoxarifado diferente de 0, então mostra a mensagem
        If txtAlmoxarifado.Visible And Not IsNumeric(txtAlmoxarifado.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, txtAlmoxarifado, "É obrigatório informar o almoxarifado", ErrorIconAlignment.MiddleLeft)
        End If

        'Texto de Operador no Rodapé do Formuário...
        frm_Principal.st_Status.Text = "Pronto."

        'Caso seja VERDADEIRO qualquer Processo do ErrorProvider signica que algum campo não foi validado corretamente...
        If Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)

            'Caso existam campos com erros...
            Return False
        Else
            'Caso todos campos estejam validados com sucesso...
            Return True
        End If
    End Function
    ''' <summary>
    ''' With validarRegistro False no prompt is shown and any typed data is dropped. Data counts as
    ''' unsaved only when btnEditar is disabled, btnSalvar is enabled and a name is typed; an entry
    ''' without a name is discarded without asking. Answering No discards the edits and starts the
    ''' new record. The function returns False when the user may not add records, or when validation
    ''' or the save fails. After a successful save the form stays on the saved record in mode 3, and
    ''' Novo must be called again to get a blank form.
    ''' </summary>
    Private Function Novo(validarRegistro As Boolean) As Boolean
        ' Descrição: Rotina para iniciar um Novo Registro.
        ' Parâmetros: Nenhum.
        ' Retorno...: Nenhum
        '*********************************************************************************************

        'Texto de Operador no Rodapé do Formuário...
        frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
        Application.DoEvents()

        'Caso exista alguma dependência do usuário com a rotina de Novo
        If validarRegistro Then

            'Caso o botão Novo não esteja Habilitado, signica que o usuário não possui permissão...
            If Not btnNovo.Enabled Then Return False

            '(+)Verificar se existe algum registro para Salvar...
            'btnEditar.Enabled = True, significa que existe algum registro que não foi salvo
            If Not btnEditar.Enabled AndAlso btnSalvar.Enabled AndAlso Not txtNome.Text = "" Then

                'Responder com usuário se os dados editados serão ou não salvos.
                If MsgBox("Salvar Registro?",
                          MsgBoxStyle.YesNo Or MsgBoxStyle.Question,
                          My.Application.Info.Title) = MsgBoxResult.Yes Then
                    'Se validação com sucesso então, salvar os dados informados..."
                    If ValidarDadosInformados() Then
                        Return Gravar()
                    Else
                        Return False
                    End If
                End If
            End If

        End If

        'Ativar a rotina de Incluir dados no Sistema...
        ControlarBotoes(1)
        codigoAtual = 0
        'Texto de Operador no Rodapé do Formuário...
        frm_Principal.st_Status.Text = "Pronto."
        Return True 'Novo Registro...
    End Function
    ''' <summary>
    ''' A numeric code means an existing record, and reloading it from the table drops the edits.
    ''' Without one, returning to add mode drops the unsaved new entry.
    ''' </summary>
    Private Sub Cancelar()
        ' Descrição: Rotina para Cancelar a Operação de Inclusão ou Alteração de Dados.
        ' Parâmetros: Nenhum.
        ' Retorno...: Nenhum
        '*********************************************************************************************

        'Caso tenha sido efetuado alguma alteração de dados e a opção Cancelar foi solicitada,
        'então será feito uma nova Localização dos mesmos...
        'Caso seja uma opção de Cancelar um Novo Registro...
        If IsNumeric(txtItem.Text) Then
            Localizar(txtItem.Text)
        Else
            'Caso ao cancelar e não existe código válido, então irá cancelar essa opção de Localização...
            ControlarBotoes(1)
        End If
    End Sub
    ''' <summary>
    ''' Saving is offered only while editing. A failed save stops the search, and answering No lets
    ''' the search replace the unsaved data.
    ''' </summary>
    Private Sub Pesquisar()
        ' Descrição: Rotina para Pesquisar Registros.
        ' Parâmetros: Nenhum.
        ' Retorno...: Nenhum
        '*********************************************************************************************

        'Local para Pesquisa
        Dim LocalizaRegistro As Boolean = True
        'CASO DE ALTERAÇÃO:  Caso tenha sido efetuado qualquer alteração nos dados e a opção Localizar for selecionada, então
        'será perguntado ao operador se o mesmo deseja salvar os dados existentes...
        If lblItem.Text <> "" Then

            If Not btnEditar.Enabled Then                               '(+)caso sim pergunta se deseja salvar...
                If MsgBox("Salvar Registro?",
                          MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2,
                          My.Application.Info.Title) = MsgBoxResult.Yes Then
                    LocalizaRegistro = Gravar()
                End If
            End If

        End If

        'Caso não exista nada a salvar ou a opção cancelar...
        If LocalizaRegistro Then
            'Código Pesquisado pode ser # 0 ou então com um código de lancha...
            frm_Nome = Me.Name
            ' Starts at 0; Localizar receives whatever the search leaves here.
            Codigo_Pesquisado = 0

            ChamarFormularioPesquisa()
            Variaveis.SelecionouRegistroPesquisa = False

            Localizar(Codigo_Pesquisado)
        End If

    End Sub
    ''' <summary>
    ''' 1 = add, 2 = edit, 3 = view, matching the constants above. With none of the three
    ''' permissions, every field and action stays locked whatever Comando is. Habilita_Campo
    ''' receives 1 where editing is allowed and 2 where it is not. FormClosing, Novo and Pesquisar
    ''' read the btnEditar state set here as "editing in progress".
    ''' </summary>
    Private Sub ControlarBotoes(Comando As Byte)
        ' Descrição: Habilita/Desabilita Menus e/ou Barra de Ferramentas
        '                   Com Base No Perfil de Acesso do Usuário...
        '
        ' Parâmetros:
        '           Comando: Byte (1 = Novo ( Inserir ) / 2 = Editar / 3 = Localizar)
        '
        ' Retorno...: Nenhum
        '
        '***********************************************************************************************

        Try

            'Texto de Operador no Rodapé do Formulário...
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            'Dar tempo ao sistema para Exibir Texto...
            Application.DoEvents()

            'Se o Comando não possuir nenhuma permissão, desabilitar o formulário.
            If Not _tbPermissoes.Fields("X_INCLUIR").Value AndAlso Not _tbPermissoes.Fields("X_EXCLUIR").Value AndAlso Not _tbPermissoes.Fields("X_ALTERAR").Value Then
                Habilita_Campo(2, Me)
                btnNovo.Enabled = False
                btnSalvar.Enabled = False
                btnEditar.Enabled = False
                btnExcluir.Enabled = False
            Else

                'Tratamento de acordo com o Botão Escolhido...
                Select Case Comando
                    Case ADICIONAR_REGISTRO
                        Habilita_Campo(IIf(_tbPermissoes.Fields("X_INCLUIR").Value, 1, 2), Me)
                        FuncoesPraticagem.InicializaCamposPorTag(Controls)
                        ReDim Vetor_Dados_Anterior(0)

                        btnCancelar.Enabled = True
                        btnEditar.Enabled = False
                        ' In add mode, Excluir works as a discard, and it is enabled only when the
                        ' user may both add and delete.
                        btnExcluir.Enabled = (_tbPermissoes.Fields("X_INCLUIR").Value AndAlso _tbPermissoes.Fields("X_EXCLUIR").Value)
                        btnNovo.Enabled = False
                        btnSalvar.Enabled = _tbPermissoes.Fields("X_INCLUIR").Value
                        frm_Principal.ErrorProvider.Clear()
                        txtNome.Focus() 'Setar Foco...

                    ' Without X_ALTERAR this mode changes nothing, and the form stays in its
                    ' current mode.
                    Case ALTERAR_REGISTRO
                        If _tbPermissoes.Fields("X_ALTERAR").Value Then

                            Habilita_Campo(1, Me)
                            btnCancelar.Enabled = True
                            btnEditar.Enabled = False
                            btnExcluir.Enabled = _tbPermissoes.Fields("X_EXCLUIR").Value
                            btnSalvar.Enabled = True
                            ' Focus goes to the toolbar first and then to txtNome, so it ends on
                            ' txtNome.
                            FuncoesPraticagem.SetarFocoBarMenu(Me, bar_Menu)
                            txtNome.Focus()         'Setar Foco...

                        End If


                    Case LOCALIZAR_REGISTRO
                        Habilita_Campo(2, Me)
                        btnCancelar.Enabled = False
                        btnEditar.Enabled = _tbPermissoes.Fields("X_ALTERAR").Value
                        btnExcluir.Enabled = False
                        btnNovo.Enabled = _tbPermissoes.Fields("X_INCLUIR").Value
                        btnSalvar.Enabled = False
                        FuncoesPraticagem.SetarFocoBarMenu(Me, bar_Menu)
                        frm_Principal.ErrorProvider.Clear()

                        'Pegar todos os dados da lancha...
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        'Gravar Log de Alterações do Registro...
                        If Vetor_Dados_Anterior.Length > 1 Then
                            ' The arrays start with one element, so the first record shown after
                            ' the form opens writes no log. Localizar and mode 1 also empty it, so
                            ' only an entry after a successful Gravar of a shown record compares
                            ' the screen with the snapshot taken at its previous mode 3 entry. For
                            ' example: load a record (snapshot A), edit it and save, and the log
                            ' receives the difference between the saved screen and A.
                            Grava_Vetor_Dados_Tela(Me, "TBL_PRATICAGEM_LANCHA", txtItem.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        'Limpar Dados Anterior...
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select

            End If

            'Texto de Operador no Rodapé do Formuário...
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The recordset is closed only if it is open, and then dropped; after FormClosed the
    ''' permission fields can no longer be read.
    ''' </summary>
    Private Sub LiberarRecursos()
        ' Descrição: Rotina para Liberar Recursos deste Form do Sistema...
        ' Parâmetros: Nenhum.
        ' Retorno...: Nenhum
        '*********************************************************************************************

        'Permissões de usuário para executar rotinas neste Form do Sistema...
        If _tbPermissoes.State = ADODB.ObjectStateEnum.adStateOpen Then _tbPermissoes.Close()
        _tbPermissoes = Nothing

        'Liberar recursos para limpar vetores da memoria...
        Libera_Form(Me)
    End Sub

    ''' <summary>
    ''' F5 runs the "..." button of whichever lookup box has focus; elsewhere it does nothing.
    ''' </summary>
    Public Sub ChamarPesquisasSecundariosDigitacao()
        ' Descrição: Rotina para Chamar as pesquisas secundárias quando houver digitação neste campo...
        ' Parâmetros: Nenhum.
        ' Retorno...: Nenhum
        '*********************************************************************************************
        If txtPorto.Focused Then
            btnPorto.PerformClick()
        ElseIf txtAlmoxarifado.Focused Then
            btnAlmoxarifado.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Returns no value. The inner JOIN leaves out any boat whose port code has no match in
    ''' TBL_PRATICAGEM_PORTO, while the LEFT JOIN keeps boats without a storeroom. The storeroom
    ''' column is shown only when X_Controle_por_Almoxarifado is 1, although the query always
    ''' selects it.
    ''' </summary>
    Public Function ChamarFormularioPesquisa()
        '*******************************************************************************************
        '
        ' Descrição 'Chamar Formulário de Pesquisas...
        '
        ' Parâmetros: Nenhum.
        '
        ' Retorno...: Nenhum
        '
        '*******************************************************************************************

        'Chamando a tela de pesquisa geral...
        frm_Nome = Me.Name
        Codigo_Pesquisado = 0

        Dim parametrosPesquisa As ParametrosPesquisa = New ParametrosPesquisa()

        parametrosPesquisa.tituloFormulario = "Pesquisa de Lanchas"

        parametrosPesquisa.AdicionarColunaGrid(campoParaUsuarioVer:="Código",
                                           campoTabela:="CD_PRATICAGEM_LANCHA",
                                           tamanhoResponsivo:=False,
                                           tamanho:=160,
                                           campoParaPesquisa:=True,
                                           campoVarchar:=False,
                                           alinhamento:=DataGridViewContentAlignment.NotSet)

        parametrosPesquisa.AdicionarColunaGrid(campoParaUsuarioVer:="Nome",
                                           campoTabela:="DS_PRATICAGEM_LANCHA",
                                           tamanhoResponsivo:=True,
                                           tamanho:=400,
                                           campoParaPesquisa:=True,
                                           campoVarchar:=True,
                                           alinhamento:=DataGridViewContentAlignment.NotSet)

        parametrosPesquisa.AdicionarColunaGrid(campoParaUsuarioVer:="Porto",
                                           campoTabela:="DS_PRATICAGEM_PORTO",
                                           tamanhoResponsivo:=True,
                                           tamanho:=400,
                                           campoParaPesquisa:=True,
                                           campoVarchar:=True,
                                           alinhamento:=DataGridViewContentAlignment.NotSet)

        parametrosPesquisa.AdicionarColunaGrid(campoParaUsuarioVer:="Tipo de Embarcação",
                                           campoTabela:="DS_TIPO_EMBARCACAO",
                                           tamanhoResponsivo:=False,
                                           tamanho:=200,
                                           campoParaPesquisa:=True,
                                           campoVarchar:=True,
                                           alinhamento:=DataGridViewContentAlignment.NotSet)

        parametrosPesquisa.AdicionarColunaGrid(campoParaUsuarioVer:="Nro Registro Marinha",
                                           campoTabela:="NR_REGISTRO_MARINHA",
                                           tamanhoResponsivo:=False,
                                           tamanho:=160,
                                           campoParaPesquisa:=True,
                                           campoVarchar:=False,
                                           alinhamento:=DataGridViewContentAlignment.NotSet)

        parametrosPesquisa.AdicionarColunaGrid(campoParaUsuarioVer:="Ano",
                                           campoTabela:="NR_ANO",
                                           tamanhoResponsivo:=False,
                                           tamanho:=160,
                                           campoParaPesquisa:=True,
                                           campoVarchar:=False,
                                           alinhamento:=DataGridViewContentAlignment.NotSet)

        parametrosPesquisa.AdicionarColunaGrid(campoParaUsuarioVer:="Capacidade",
                                           campoTabela:="NR_CAPACIDADE",
                                           tamanhoResponsivo:=False,
                                           tamanho:=160,
                                           campoParaPesquisa:=True,
                                           campoVarchar:=False,
                                           alinhamento:=DataGridViewContentAlignment.NotSet)

        parametrosPesquisa.AdicionarColunaGrid(campoParaUsuarioVer:="Velocidade",
                                           campoTabela:="NR_VELOCIDADE",
                                           tamanhoResponsivo:=False,
                                           tamanho:=160,
                                           campoParaPesquisa:=True,
                                           campoVarchar:=False,
                                           alinhamento:=DataGridViewContentAlignment.NotSet)

        If X_Controle_por_Almoxarifado = 1 Then

            parametrosPesquisa.AdicionarColunaGrid(campoParaUsuarioVer:="Almoxarifado",
                                               campoTabela:="DS_ALMOXARIFADO",
                                               tamanhoResponsivo:=False,
                                               tamanho:=200,
                                               campoParaPesquisa:=True,
                                               campoVarchar:=True,
                                               alinhamento:=DataGridViewContentAlignment.NotSet)

        End If

        parametrosPesquisa.tabelaPesquisa = "TBL_PRATICAGEM_LANCHA"

        parametrosPesquisa.sqlPesquisa = "SELECT CD_PRATICAGEM_LANCHA, DS_PRATICAGEM_LANCHA, DS_PRATICAGEM_PORTO, DS_TIPO_EMBARCACAO, NR_REGISTRO_MARINHA, NR_ANO, NR_CAPACIDADE, NR_VELOCIDADE, DS_ALMOXARIFADO
                                  FROM TBL_PRATICAGEM_LANCHA 
                                  JOIN TBL_PRATICAGEM_PORTO ON TBL_PRATICAGEM_LANCHA.CD_PRATICAGEM_PORTO = TBL_PRATICAGEM_PORTO.CD_PRATICAGEM_PORTO
                                  LEFT JOIN TBL_MATERIAIS_ALMOXARIFADO ON TBL_PRATICAGEM_LANCHA.CD_ALMOXARIFADO = TBL_MATERIAIS_ALMOXARIFADO.CD_ALMOXARIFADO"

        Dim form = New frmPesquisaPadraoPraticagem(parametrosPesquisa, 0)
        form.ShowDialog()

    End Function

End Class
