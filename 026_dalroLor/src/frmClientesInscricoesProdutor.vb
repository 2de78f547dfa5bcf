' Maintains the producer registration items of one client entity. The constructor fills the client
' header from TBL_ENTIDADES, loads that client's items into the grid and leaves the form ready for
' a new item. Toolbar buttons, shortcut keys and grid double-clicks all go through Novo, Alterar,
' Gravar, Excluir, Cancelar and Localizar. Those methods change the form's mode only through
' ControlarBotoes, whose button Enabled flags then serve as the state that Gravar, Novo, Excluir
' and FormClosing read back. Saving looks for the client's next item number, writes the tagged
' controls, reapplies the state mask to the registration, and logs changes by comparing before and
' after screen snapshots.
Imports System.ComponentModel
Imports System.Text
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial

Public Class frmClientesInscricoesProdutor
    ''' <summary>
    ''' Label for the current mode, set to NOVO, EDITANDO, EXCLUINDO or NORMAL by the actions below.
    ''' </summary>
    Dim estado As String
    ''' <summary>
    ''' CD_ID of the item loaded by Localizar; Novo resets it to 0.
    ''' </summary>
    Dim codigoIdAtual As Integer = 0
    ''' <summary>
    ''' Client entity code, assigned only after the header loads; PesquisarDadosGrid filters the
    ''' grid query by it.
    ''' </summary>
    Dim _codigoCliente As Integer = 0
    Const ADICIONAR_REGISTRO As Byte = 1 'CONTROLE USADO NA FUNÇÃO "HABILITAR / DESABILITAR BOTÕES"
    Const ALTERAR_REGISTRO As Byte = 2 'CONTROLE USADO NA FUNÇÃO "HABILITAR / DESABILITAR BOTÕES"
    Const LOCALIZAR_REGISTRO As Byte = 3 'CONTROLE USADO NA FUNÇÃO "HABILITAR / DESABILITAR BOTÕES"
    ''' <summary>
    ''' A one-slot array marks "no snapshot yet", so ControlarBotoes writes the change log only when
    ''' this holds more than one value.
    ''' </summary>
    Dim dadosAnterior As String() = New String(0) {} ' Guarda o valor antes da exclusão
    Dim dadosAtual As String() = New String(0) {} ' Guarda o valor delete.

    ''' <summary>
    ''' codigoCliente arrives as text and goes through CInt, so a non-numeric value throws and ends
    ''' up in the Catch below.
    ''' </summary>
    Public Sub New(ByVal codigoCliente As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Dim TabOrder As nMivorio.TabOrder.TabOrderManager = New nMivorio.TabOrder.TabOrderManager(Me)
        Try
            ' Runs inside the Try so any failure while setting up tab order, icons or data is
            ' reported through Trata_Erros instead of escaping the constructor.
            TabOrder.SetTabOrder(nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst)
            'CARREGA ÍCONES / IMAGENS DA BARRA DE MENUS PRINCIPAL
            Dicas_BarraMenu(Me, bar_Menu)
            'Carrega Configurações do Formulário
            Carrega_Configuracoes_Formulario(Me)
            'CARREGA ÍCONES / IMAGENS DOS BOTÕES
            Me.CarregarIconeBotoes()
            ' Registers this form in TBL_FORMULARIOS the first time it opens, before any data is
            ' queried.
            Me.GerarDadosTabelaFormulario()
            Dim sql As String = String.Format("Select CD_ENTIDADE, DS_ENTIDADE from TBL_ENTIDADES where CD_ENTIDADE = {0}", CInt(codigoCliente))
            ' Fills the header controls whose tags map to TBL_ENTIDADES; if no entity row matches,
            ' Close is requested.
            If Not FuncoesPraticagem.LocalizarDadosPorTag(gpxCabecalho.Controls, "TBL_ENTIDADES", sql) Then
                Me.Close()
            End If
            ' Set after the header lookup so the grid query below uses the entity just loaded.
            _codigoCliente = codigoCliente
            Me.PesquisarDadosGrid()
            ' False skips the "save previous record?" prompt because nothing has been edited yet,
            ' and puts the form into add mode.
            Me.Novo(False)
        Catch ex As Exception
            Trata_Erros(String.Format("{0}{1}Natureza Do Evento: {2}", ex.Message, vbNewLine, System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Every key goes to the shortcut dispatcher, which ignores keys pressed with Shift.
    ''' </summary>
    Private Sub frmClientesInscricoesProdutor_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ExecutarAcaoTeclaAtalho(e.KeyCode, e.Shift)
    End Sub

    ''' <summary>
    ''' Returns True when the form has not been registered yet. A lookup result of 0 gives True and
    ''' lets GerarDadosTabelaFormulario insert the row; any value above 0 gives False.
    ''' </summary>
    Private Function VerificaJaGerado() As Boolean
        Dim mArt As Integer = 0
        mArt = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Integer)("SELECT CD_FORMULARIO,DS_NOMEFORM FROM TBL_FORMULARIOS WHERE DS_NOMEFORM = 'frmClientesInscricoesProdutor'")

        If mArt > 0 Then
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' The insert uses module 8, the current user as both creator and updater, the server's
    ''' GETDATE() for both dates, and zero for every flag column.
    ''' </summary>
    Private Sub GerarDadosTabelaFormulario()
        If (VerificaJaGerado()) Then
            Dim mQuery As StringBuilder = New StringBuilder(246)
            mQuery.AppendLine("INSERT INTO TBL_FORMULARIOS(      CD_USUARIO,    CD_USUARIOAT,CD_MODULO,                  DS_FORMULARIO,                   DS_NOMEFORM,DT_CADASTRO,DT_ATUALIZACAO,X_STATUS,X_CAMPO_PESQUISA,X_UTILIZA_DADOS_ADICIONAIS,X_EXIBIR_GRUPO_RELATORIOS,CD_ORIGEM_FORMULARIO)")
            mQuery.AppendLine(String.Format("                    VALUES({0},{1},        8,'frmClientesInscricoesProdutor','frmClientesInscricoesProdutor',  GETDATE(),     GETDATE(),       0,               0,                         0,                        0,                   0)", Variaveis.Codigo_Usuario, Variaveis.Codigo_Usuario))
            RepositorioBaseEmpresarial.ObterInstancia.ExecutarComando(mQuery.ToString)
        End If
    End Sub

    ''' <summary>
    ''' Hands each key press to the shared Enter_Tab helper with this form.
    ''' </summary>
    Private Sub frmClientesInscricoesProdutor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Enter_Tab(Me, e)
    End Sub

    Private Sub Evento_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            Dim msg As String

            ' btnEditar is disabled both while adding and while editing, so this is the "unsaved
            ' data" case. Cancel, or Yes with a failed save, keeps the form open.
            If btnEditar.Enabled = False Then

                msg = Me.Text & " não salvo." & Chr(13) & "Salvar Registro?"
                Select Case MsgBox(msg, vbQuestion + vbYesNoCancel + vbDefaultButton3, My.Application.Info.Title)
                    Case vbCancel
                        e.Cancel = True
                        Exit Sub
                    Case vbYes
                        If Gravar() = True Then
                            ' When the MDI parent is closing, the form is disposed here; otherwise
                            ' the close simply continues.
                            If e.CloseReason = System.Windows.Forms.CloseReason.MdiFormClosing Then
                                Me.Dispose()
                                Exit Sub
                            End If
                            Exit Sub
                        Else
                            e.Cancel = True
                            Exit Sub
                        End If
                    Case vbNo
                        ' Choosing No discards the edit, and the validation icons on the main
                        ' form's shared provider are cleared so none stay visible.
                        Call My.Forms.frm_Principal.ErrorProvider.Clear()
                        If e.CloseReason = System.Windows.Forms.CloseReason.MdiFormClosing Then
                            Me.Dispose()
                            Exit Sub
                        End If
                End Select
            Else
                If e.CloseReason = System.Windows.Forms.CloseReason.MdiFormClosing Then
                    Me.Dispose()
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#Region " BOTÕES DA BARRA DE MENU "

    Private Sub btnNovo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNovo.Click
        Me.Novo(True)
    End Sub

    Private Sub btnSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalvar.Click
        Me.Gravar()
    End Sub

    Private Sub btnEditar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEditar.Click
        Me.Alterar()
    End Sub


    Private Sub btnExcluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExcluir.Click
        Me.Excluir()
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Me.Cancelar()
    End Sub

    Private Sub btnInformacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInformacao.Click
        ' Opens the shared table information view for this form's table.
        Informacao_Tabelas(Me, "TBL_CLIENTES_INSCRICOES_PRODUTOR", "")
    End Sub
    Private Sub btnSair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Clicking the city search button sends TAB so focus moves on from the button.
    ''' </summary>
    Private Sub TirarFocoBotaoPesquisa_GotFocus(sender As Object, e As System.EventArgs) Handles btnCidade.MouseClick
        SendKeys.Send("{TAB}")
    End Sub
#End Region
#Region " PESQUISAR REGISTROS "

    ''' <summary>
    ''' The LEFT JOIN keeps items whose city code has no match, so those rows show an empty
    ''' DS_CIDADE instead of disappearing. Only rows of _codigoCliente are listed.
    ''' </summary>
    Private Function PesquisarDadosGrid() As Boolean
        Try
            Dim sql As New StringBuilder
            sql.AppendLine("SELECT CD_ITEM, ")
            sql.AppendLine(vbTab & "   DS_DESCRICAO, ")
            sql.AppendLine(vbTab & "   DS_INSCRICAOPRODUTOR,")
            sql.AppendLine(vbTab & "   TBL_CLIENTES_INSCRICOES_PRODUTOR.DS_CEP,")
            sql.AppendLine(vbTab & "   DS_CIDADE")
            sql.AppendLine("FROM TBL_CLIENTES_INSCRICOES_PRODUTOR")
            sql.AppendLine("LEFT JOIN TBL_ENDERECO_CIDADES ON TBL_ENDERECO_CIDADES.CD_CIDADE = TBL_CLIENTES_INSCRICOES_PRODUTOR.CD_CIDADE")
            sql.AppendLine(String.Format("WHERE CD_ENTIDADE = {0}", _codigoCliente))

            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
            ' DoEvents lets the status bar repaint with the waiting message before the query runs.
            System.Windows.Forms.Application.DoEvents()
            Dim retorno As New DataSet()
            Dim Bind_Source As New BindingSource
            Set_Data_Pesquisa(sql.ToString, retorno, "TBL_CLIENTES_INSCRICOES_PRODUTOR", 0)
            ' A fresh BindingSource over the "TBL_CLIENTES_INSCRICOES_PRODUTOR" table of the
            ' DataSet replaces the grid's previous binding on every refresh.
            Bind_Source = New BindingSource With {
                .DataSource = retorno, .DataMember = "TBL_CLIENTES_INSCRICOES_PRODUTOR"}
            dgvDetalhamento.DataSource = Bind_Source
            My.Forms.frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, vbNewLine, System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name)
        End Try
    End Function

#End Region

#Region " CONTROLE DE IMAGENS BOTÕES MENU PRINCIPAL / BOTÕES "

    ' CARREGAR ÍCONES PARA BARRA DE MENUS BOTÕES
    Private Sub CarregarIconeBotoes()
        'BARRA DE MENUS BOTÕES
        btnAjuda.Image = My.Forms.frm_Principal.img_Menus.Images(7)
        ' Icons are taken by position from the main form's shared image list, so these indexes
        ' must follow that list's order.
        btnCancelar.Image = My.Forms.frm_Principal.img_Menus.Images(6)
        btnEditar.Image = My.Forms.frm_Principal.img_Menus.Images(1)
        btnExcluir.Image = My.Forms.frm_Principal.img_Menus.Images(2)
        btnInformacao.Image = My.Forms.frm_Principal.img_Menus.Images(8)
        bar_Menu.ImageList = My.Forms.frm_Principal.img_Menus
        btnNovo.Image = My.Forms.frm_Principal.img_Menus.Images(0)
        btn_Sair.Image = My.Forms.frm_Principal.img_Menus.Images(9)
        btnSalvar.Image = My.Forms.frm_Principal.img_Menus.Images(5)
        ' The history button uses position 96 of the same shared list.
        btnHistoricoAlteracoes.Image = My.Forms.frm_Principal.img_Menus.Images(96)
    End Sub

#End Region
#Region "LOCALIZAR REGISTROS"
    'LOCALIZA DADOS E GRAVA NO BANCO DE DADOS

    Private Sub Localizar(ByVal codigoItem As String)

        ' Cleared first so a value from the previous item does not stay on screen if the loaded
        ' row does not fill it.
        txtCodigoVinculado.Text = ""
        Dim retorno As Boolean
        ' Loads the full row plus the city name, matching both the item number and the client from
        ' the header field.
        Dim sql As String = String.Format("SELECT TBL_CLIENTES_INSCRICOES_PRODUTOR.*, 
                                             DS_CIDADE
                                    FROM TBL_CLIENTES_INSCRICOES_PRODUTOR  
                                    LEFT JOIN TBL_ENDERECO_CIDADES ON TBL_ENDERECO_CIDADES.CD_CIDADE = TBL_CLIENTES_INSCRICOES_PRODUTOR.CD_CIDADE
                                    WHERE CD_ITEM = {0} and CD_ENTIDADE = {1}", codigoItem, txtCliente.Text)

        Dim strQueryId As New StringBuilder(344)
        strQueryId.AppendLine("SELECT TBL_CLIENTES_INSCRICOES_PRODUTOR.CD_ID")
        strQueryId.AppendLine("FROM TBL_CLIENTES_INSCRICOES_PRODUTOR  ")
        strQueryId.AppendLine("LEFT JOIN TBL_ENDERECO_CIDADES ON TBL_ENDERECO_CIDADES.CD_CIDADE = TBL_CLIENTES_INSCRICOES_PRODUTOR.CD_CIDADE")
        strQueryId.AppendLine(String.Format("WHERE CD_ITEM = {0} and CD_ENTIDADE = {1}", codigoItem, txtCliente.Text))

        ' lbl_Cod receives the row's CD_ID; ControlarBotoes later passes it to
        ' Grava_Vetor_Dados_Tela as the key of the change log.
        lbl_Cod.Text = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Integer)(strQueryId.ToString)

        ' Copies the columns into controls whose tags name them; the returned flag tells whether a
        ' row was found.
        retorno = FuncoesPraticagem.LocalizarDadosPorTag(Me.Controls, "TBL_CLIENTES_INSCRICOES_PRODUTOR", sql)

        If retorno Then
            ' Located mode takes a snapshot of the screen, and writes a log entry when an earlier
            ' snapshot exists and differs.
            Call ControlarBotoes(LOCALIZAR_REGISTRO)
            Me.codigoIdAtual = Funcoes.retornarValorConsulta(Of Integer)(String.Format("SELECT CD_ID FROM TBL_CLIENTES_INSCRICOES_PRODUTOR WHERE CD_ITEM = {0} and CD_ENTIDADE = {1}", Me.txtItem.Text, txtCliente.Text), 0, False)
        Else
            ' No row found: the item field is cleared and Novo(True) asks whether to save any
            ' pending edit before starting a new item.
            If txtItem.Enabled = True Then txtItem.Focus()
            txtItem.Text = ""
            Call Novo(True)
        End If
    End Sub

#End Region
#Region " AÇÕES COM TECLAS DE ATALHO "
    '
    'FUNÇÃO CHAMADA NO EVENTO KEY_DOWN
    'Descrição: Essa função executa a ação quando a tecla de atalho é executada.
    Private Sub ExecutarAcaoTeclaAtalho(ByVal KeyCode As System.Windows.Forms.Keys, ByVal Shift As Boolean)
        ' With Shift held, no shortcut fires.
        If Shift = False Then
            Select Case KeyCode
                Case Variaveis.Cd_Cancelar
                    Call Cancelar()
                Case Variaveis.Cd_Editar
                    Call Alterar()
                Case Variaveis.Cd_Excluir
                    Call Excluir()
                Case Variaveis.Cd_InfoTab
                    Informacao_Tabelas(Me, "TBL_CLIENTES_INSCRICOES_PRODUTOR", "")
                Case Variaveis.Cd_Novo
                    Call Novo(True)
                Case Variaveis.Cd_Sair
                    Me.Close()
                Case Variaveis.Cd_Salvar
                    Call Gravar()
                ' F5 opens the search linked to the focused field, currently only the city.
                Case Keys.F5
                    Call ChamarPesquisasSecundariosDigitacao()
            End Select
        End If

    End Sub

#End Region
#Region " GRAVAR REGISTROS "
    'GRAVA DADOS NO BANCO DE DADOS
    Private Function Gravar() As Boolean
        ''VERIFICA SE HÁ ALGUM CAMPO DO FORMULÁRIO QUE É NECESSÁRIO ALGUMA ENTRADA DE DADOS
        If btnSalvar.Enabled = False Then Exit Function

        '
        'CHAMA A FUNÇÃO QUE FAZ A VALIDAÇÃO DOS DADOS INFORMADOS
        If ValidarDadosInformados() = False Then Return False
        '
        'CHAMA A FUNÇÃO QUE ARMAZENA OS DADOS, CONTIDOS NOS CAMPOS, NO BANCO DE DADOS
        If txtItem.Text = "" Then
            ' A new item gets the client's highest CD_ITEM plus one; with items 1, 2 and 5 the new
            ' one is 6, and with no items the empty MAX falls back to 0, giving 1.
            txtItem.Text = Funcoes.ToInteger(Funcoes.retornarValorConsulta(Of String)(String.Format("SELECT MAX(CD_ITEM) FROM TBL_CLIENTES_INSCRICOES_PRODUTOR WHERE CD_ENTIDADE = {0}", txtCliente.Text), Nothing, False), 0) + 1
        End If

        ' Client plus item identifies the row that GravarDadosPorTagFiltro writes from the tagged
        ' controls.
        Dim filtro = String.Format("CD_ENTIDADE = {0} and CD_ITEM= {1}", txtCliente.Text, txtItem.Text)
        If FuncoesPraticagem.GravarDadosPorTagFiltro(Me.Controls, "TBL_CLIENTES_INSCRICOES_PRODUTOR", filtro, "") Then
            estado = "NORMAL"
            ' Order matters: the masked registration is written first, then located mode snapshots
            ' the saved screen for the change log, then the grid is reloaded.
            AtualizarInscricaoProdutor()
            ControlarBotoes(LOCALIZAR_REGISTRO)
            PesquisarDadosGrid()
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Runs only when the registration contains "/" or "-". It looks up the UF of the typed city
    ''' and stores Mascara_IE's result, with single quotes doubled for the SQL literal.
    ''' </summary>
    Private Sub AtualizarInscricaoProdutor()
        If txtInscricaoProdutor.Text.Contains("/") Or txtInscricaoProdutor.Text.Contains("-") Then
            Dim montar_UF = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(String.Format("SELECT DS_UF as UF FROM TBL_ENDERECO_CIDADES WHERE CD_CIDADE = {0}", CInt(txtCidade.Text)))
            ConexaoBd.CnBanco.Execute(String.Format("UPDATE TBL_CLIENTES_INSCRICOES_PRODUTOR SET DS_INSCRICAOPRODUTOR = '{0}' WHERE CD_ENTIDADE = {1} and CD_ITEM= {2}", Replace(Mascara_IE(montar_UF.UF, txtInscricaoProdutor.Text), "'", "''"), CInt(txtCliente.Text), CInt(txtItem.Text)))
        End If
    End Sub

#End Region

#Region " ALTERAR "

    ''' <summary>
    ''' Has an effect only when Edit is enabled, which happens only in located mode.
    ''' </summary>
    Private Sub Alterar()

        If btnEditar.Enabled = True Then
            estado = "EDITANDO"
            Call ControlarBotoes(ALTERAR_REGISTRO)
            txtDescricao.Focus()
        End If

    End Sub
#End Region

#Region " EXCLUIR "

    'EXECUTA A EXCLUSÃO DE UM CADASTRO
    Private Sub Excluir()
        'Foco Botão Excluir
        If btnExcluir.Enabled = True And txtItem.Enabled = False And txtItem.Text <> "" Then
            ' Deletion needs Delete enabled, the item field disabled and an item number present;
            ' anything else falls to the cancel prompt below.
            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            estado = "EXCLUINDO"
            System.Windows.Forms.Application.DoEvents()
            Select Case MsgBox(String.Format("Confirma Exclusão do item {0}?", txtItem.Text),
                               vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title)
                Case vbYes
                    ' The loading indicator started here is closed by Loading_Fim when Novo(False)
                    ' switches to add mode.
                    Loading_Inicia(False)
                    Try
                        ' An item still referenced by grain movement entries (CD_UNIDADE_PRODUTIVA
                        ' = CD_ID) is refused; it is deleted only when that count is 0.
                        If Funcoes.Busca_Count("TBL_CEREAIS_MOVIMENTO_ENTRADA_SAIDA INNER JOIN TBL_CLIENTES_INSCRICOES_PRODUTOR AS TCIP ON CD_UNIDADE_PRODUTIVA = CD_ID", $"TCIP.CD_ENTIDADE = {txtCliente.Text} AND CD_ITEM = {txtItem.Text}") = 0 Then
                            Deleta_Dados("TBL_CLIENTES_INSCRICOES_PRODUTOR", $"CD_ITEM = {txtItem.Text} and CD_ENTIDADE = {txtCliente.Text}")
                        Else
                            MsgBox("Não é possível excluir esta Unidade Produtiva!", vbCritical + vbOKOnly, My.Application.Info.Title)
                        End If
                    Catch ex As Exception
                        Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodInfo.GetCurrentMethod.Name}", Me.Name)
                    End Try

                    ' Whether it was deleted or refused, the grid is reloaded and the form returns
                    ' to add mode.
                    PesquisarDadosGrid()
                    Call Novo(False)
                Case vbNo
                    Exit Sub
            End Select
        Else
            ' Outside the delete conditions, Delete acts as "cancel this entry": Yes resets the
            ' form to a new item without saving.
            Select Case MsgBox("Cancelar Cadastro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title)
                Case vbYes
                    Call Novo(False)
                    Exit Sub
                Case vbNo
                    Exit Sub
            End Select
        End If

    End Sub

#End Region

#Region "VALIDA DADOS INFORMADOS"
    'VALIDA OS DADOS DIGITADOS PELO USUÁRIO
    Private Function ValidarDadosInformados() As Boolean
        ' Each check only adds an error to the shared provider; errors are cleared by
        ' ControlarBotoes, the No choice on closing and the field Validating handlers. The final
        ' verdict is whether any error remains on this form.
        My.Forms.frm_Principal.st_Status.Text = "Aguarde... Validando Dados Informados."
        System.Windows.Forms.Application.DoEvents()

        If txtDescricao.Text.Trim = "" Then
            Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txtDescricao, "É necessário informar a descrição.", ErrorIconAlignment.MiddleLeft)
        End If
        If txtInscricaoProdutor.Visible = True And String.IsNullOrEmpty(txtInscricaoProdutor.Text) Then
            Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txtInscricaoProdutor, "É necessário informar a inscrição do produtor.", ErrorIconAlignment.MiddleLeft)
        End If
        If txtCidade.Visible = True And Not IsNumeric(txtCidade.Text) Then
            Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txtCidade, "É necessário informar a cidade.", ErrorIconAlignment.MiddleLeft)
        End If
        If txtEndereco.Text.Trim = "" Then
            Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txtEndereco, "É necessário informar a endereço.", ErrorIconAlignment.MiddleLeft)
        End If
        ' Checks that the number field is numeric whenever it is visible.
        If txtNumero.Visible = True And Not IsNumeric(txtNumero.Text) Then
            Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txtNumero, "É necessário informar o número.", ErrorIconAlignment.MiddleLeft)
        End If

        My.Forms.frm_Principal.st_Status.Text = "Pronto."
        'Verifica se alguma mensagem de erro foi criada no [ErrorProvider]
        If Verifica_ErrorProvider(Me, My.Forms.frm_Principal.ErrorProvider) = True Then
            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!",
                   vbExclamation + vbOKOnly, My.Application.Info.Title)
            Call Seta_Foco_Erro(My.Forms.frm_Principal.ErrorProvider, Me)
            Return False
        Else
            Return True
        End If
    End Function
#End Region

#Region " NOVO REGISTRO "
    'PREPARA OS CAMPOS DO FORMULÁRIO PARA RECEBEREM UM NOVO REGISTRO
    Private Sub Novo(ByVal validarRegistro As Boolean)
        ' The status message and DoEvents run before the early exits below, so an early exit
        ' leaves the waiting text on the status bar.
        My.Forms.frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
        estado = "NOVO"
        System.Windows.Forms.Application.DoEvents()

        ' With True, Novo does nothing while New is disabled. In add or edit mode (Edit off, Save
        ' on) with a description typed, it offers to save, and a failed save cancels the new
        ' entry.
        If validarRegistro = True Then

            'Foco Botão Novo
            If Me.btnNovo.Enabled = False Then Exit Sub

            '
            'VERIFICA SE O REGISTRO ANTERIOR FOI SALVO PARA FAZER A OPERAÇÃO DA NOVA INCLUSÃO
            If btnEditar.Enabled = False AndAlso btnSalvar.Enabled = True Then
                If txtDescricao.Text <> "" Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        If Me.Gravar() = False Then Exit Sub
                    End If
                End If
            End If

        End If

        With Me
            ' Clears the panel fields through add mode and drops the located item's id.
            Call ControlarBotoes(ADICIONAR_REGISTRO)
            codigoIdAtual = 0
        End With
        My.Forms.frm_Principal.st_Status.Text = "Pronto."
    End Sub
#End Region

#Region " CANCELAR REGISTRO "
    '
    'CANCELA A OPERAÇÃO QUE O USUÁRIO ESTÁ REALIZANDO COM O FORMULÁRIO
    Private Sub Cancelar()
        ' A numeric item number means a saved row exists, so cancelling reloads it from the
        ' database and discards the edits; otherwise the form just returns to an empty add mode.
        If IsNumeric(txtItem.Text) Then
            Localizar(txtItem.Text)
        Else
            estado = "NOVO"
            Call ControlarBotoes(ADICIONAR_REGISTRO)
        End If

    End Sub

#End Region

#Region "HABILITAR / DESABILITAR BOTÕES"
    '    
    'Verifica os botões que devem ser habilitados/desabilitados.
    Private Sub ControlarBotoes(ByVal Comando As Byte)

        Try

            ' Comando is one of the three mode constants; each branch sets the toolbar buttons as
            ' a group.
            Select Case Comando
                '
                'PREPARA O FORMULÁRIO PARA ADICIONAR UM NOVO REGISTRO
                Case ADICIONAR_REGISTRO
                    ' Delete stays enabled in add mode so Excluir can ask "Cancelar Cadastro?".
                    Me.btnCancelar.Enabled = True
                    Me.btnEditar.Enabled = False
                    Me.btnExcluir.Enabled = True
                    Me.btnNovo.Enabled = False
                    Me.btnSalvar.Enabled = True
                    '
                    'LIMPA O VETOR QUE RECEBERÁ AS INFORMAÇÕES ANTES E DEPOUS DAS ALTERAÇÕES
                    dadosAtual = New String(0) {}
                    ' Resetting both snapshots means the first located mode after a new item
                    ' records a baseline instead of logging a change.
                    dadosAnterior = New String(0) {}

                    'Habilita Campos Edição
                    Me.AtivaCamposEdicao()
                    My.Forms.frm_Principal.ErrorProvider.Clear()
                    Loading_Fim(False)
                    ' Clears the panel fields by tag for the new record.
                    FuncoesPraticagem.InicializaCamposPorTag(Me.pnlProdutos.Controls)
                    Me.bar_Menu.Focus()
                    'PREPARA O FORMULÁRIO PARA EDITAR UM REGISTRO
                Case ALTERAR_REGISTRO
                    Me.btnCancelar.Enabled = True
                    Me.btnEditar.Enabled = False
                    Me.btnExcluir.Enabled = True
                    Me.btnSalvar.Enabled = True
                    'Habilita Campos Edição
                    Call Me.AtivaCamposEdicao()
                    Call SetarFocoBarMenu(Me, Me.bar_Menu)
                    '
                    'PREPARA O FORMULÁRIO PARA LOCALIZAR OS REGISTROS
                Case LOCALIZAR_REGISTRO
                    ' Recursively disables the text boxes, buttons and combo boxes of the panel so
                    ' a located item is read-only until Edit.
                    Call DesabilitarControles(Me.pnlProdutos.Controls)
                    Me.btnCancelar.Enabled = False
                    Me.btnEditar.Enabled = True
                    Me.btnExcluir.Enabled = False
                    Me.btnNovo.Enabled = True
                    Me.btnSalvar.Enabled = False
                    Call SetarFocoBarMenu(Me, Me.bar_Menu)
                    My.Forms.frm_Principal.ErrorProvider.Clear()
                    '
                    dadosAtual = Carrega_Vetor_Dados_Tela(Me)

                    ' Grava apenas se os dados do formulario forem diferentes do último.
                    If dadosAnterior.Length > 1 Then
                        Grava_Vetor_Dados_Tela(Me, "TBL_CLIENTES_INSCRICOES_PRODUTOR", lbl_Cod.Text, dadosAtual, dadosAnterior)
                    End If

                    ' The current snapshot becomes the baseline for the next save.
                    dadosAnterior = dadosAtual
            End Select

            ' Focus moves to the toolbar only when this form is the active MDI child, so a form in
            ' the background does not take focus.
            If My.Forms.frm_Principal.ActiveMdiChild Is Me Then bar_Menu.Focus()

            'DESABILITA OS CAMPOS DO FORMULÁRIO, PARA RECEBER FOCOS DO USUÁRIO
            txtItem.Enabled = False
            ' Resets the status bar after any mode change.
            My.Forms.frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, vbNewLine, System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Enables every panel text box. The helper then disables the item and city fields, and both
    ''' are turned back on, so the net result is that all of them plus the city button are enabled.
    ''' </summary>
    Private Sub AtivaCamposEdicao()
        For Each componente As TextBox In Me.pnlProdutos.Controls.OfType(Of TextBox)()
            componente.Enabled = True
        Next

        DesativarCamposReadOnly()
        txtItem.Enabled = True
        txtCidade.Enabled = True
        btnCidade.Enabled = True
    End Sub
    Private Sub DesativarCamposReadOnly()
        txtItem.Enabled = False
        txtCidade.Enabled = False
    End Sub

    ''' <summary>
    ''' Recurses into Panel, FlowLayoutPanel and GroupBox containers and sets Enabled on every
    ''' TextBox, Button and ComboBox found; by default it disables them.
    ''' </summary>
    Function DesabilitarControles(ByRef controles As Control.ControlCollection, Optional ByVal ativo As Boolean = False)

        For Each componente As Control In controles
            If TypeOf componente Is Panel Or TypeOf componente Is FlowLayoutPanel Or TypeOf componente Is GroupBox Then
                DesabilitarControles(componente.Controls, ativo)
            ElseIf TypeOf componente Is TextBox Or TypeOf componente Is Button Or TypeOf componente Is ComboBox Then
                componente.Enabled = ativo
            End If

        Next
    End Function

    '------------------------------------------------------------------------------------------------
    'Descrição: Seta o foco para a barra de menus.
    'Parâmetros:    [formulario]    : formulário sobre a qual deseja configurar a barra de menus.
    '               [barMenu]       : barra de menus do formulário en questão.
    '------------------------------------------------------------------------------------------------
    Sub SetarFocoBarMenu(ByRef formulario As Form, ByRef barMenu As ToolStrip)
        '
        'VERIFICA SE O FORMULÁRIO ESTÁ EM FOCO, PARA QUE NÃO FIQUE TOMANDO O FOCO DO USUÁRIO
        If My.Forms.frm_Principal.ActiveMdiChild Is formulario Then
            '
            'SETA FOCO PARA A BARRA DE MENUS DO FORMULÁRIO
            barMenu.Focus()
        End If
    End Sub


#End Region

#Region "CHAMADA PESQUISAS SECUNDÁRIAS DIGITAÇÃO"

    'EXECUTA ROTINAS QUANDO A TECLA 'F5' FOI PRESSIONADA E A DIGITAÇÃO 'TEXTFIELDS' POSSUI O FOCO
    Public Sub ChamarPesquisasSecundariosDigitacao()
        ' Only the city field has a linked search, so F5 elsewhere does nothing.
        If Me.txtCidade.Focused Then
            Me.btnCidade.PerformClick()
        End If
    End Sub
#End Region

#Region " PESQUISA CIDADE "
    ''' <summary>
    ''' Codigo_Pesquisado is zeroed first, so a value above 0 after the modal search means a city
    ''' was chosen there.
    ''' </summary>
    Private Sub btnCidade_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCidade.Click
        Variaveis.frm_Nome = Me.Name
        Variaveis.frm_Nome = Me.Name
        Variaveis.Codigo_Pesquisado = 0

        Dim parametros As New ParametrosPesquisa
        parametros.tituloFormulario = "Pesquisa de Cidades"
        ' The search grid shows code, name and state from TBL_ENDERECO_CIDADES.
        parametros.AdicionarColunaGrid("Código", "CD_CIDADE", False, 160, True, False, DataGridViewContentAlignment.NotSet)
        parametros.AdicionarColunaGrid("Nome", "DS_CIDADE", False, 160, True, True, DataGridViewContentAlignment.NotSet)
        parametros.AdicionarColunaGrid("Estado", "DS_UF", True, 400, True, True, DataGridViewContentAlignment.NotSet)

        parametros.tabelaPesquisa = "TBL_ENDERECO_CIDADES"
        parametros.sqlPesquisa = "SELECT CD_CIDADE, DS_CIDADE, DS_UF FROM TBL_ENDERECO_CIDADES"
        Dim tela As New frmPesquisaPadraoPraticagem(parametros, 0)

        tela.ShowDialog()
        tela.Dispose()

        ' The chosen code fills txtCidade and the city name in lblCidade.
        If Variaveis.Codigo_Pesquisado > 0 Then
            FuncoesPraticagem.BuscaNomePesquisaSecundaria(
                Variaveis.Codigo_Pesquisado,
                "TBL_ENDERECO_CIDADES", Me.lblCidade, Me.txtCidade, "DS_CIDADE", "CD_CIDADE", "", True, False)
        End If
    End Sub

    ''' <summary>
    ''' An empty city clears its error (empty message) and skips the lookup; a typed code is
    ''' resolved to its name.
    ''' </summary>
    Private Sub txtCidade_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtCidade.Validating
        If txtCidade.Text.Trim = "" Then
            'Mensagem de erro
            Call Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txtCidade, "", ErrorIconAlignment.MiddleLeft)
            Exit Sub
        End If

        FuncoesPraticagem.BuscaNomePesquisaSecundaria(txtCidade.Text, "TBL_ENDERECO_CIDADES", Me.lblCidade, Me.txtCidade, "DS_CIDADE", "CD_CIDADE", "", True, False)

    End Sub

    Private Sub txtCidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtNumero.KeyPress, txtCidade.KeyPress, txtCep.KeyPress
        ' Every typed character goes through the shared Numeros filter before reaching the number,
        ' city and CEP fields.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

#End Region
    ''' <summary>
    ''' Loads the current row's item into the edit panel; an empty grid is ignored.
    ''' </summary>
    Private Sub dgvDetalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgvDetalhamento.DoubleClick
        If dgvDetalhamento.RowCount > 0 Then
            Localizar(dgvDetalhamento.CurrentRow.Cells("CD_ITEM").Value)
        End If
    End Sub

    Private Sub txtCep_Validating(sender As Object, e As CancelEventArgs) Handles txtCep.Validating
        Try
            ' The hyphen is removed before checking, so "12345-678" becomes "12345678", which has
            ' 8 digits and triggers the address lookup that fills city, neighborhood and street.
            If Trim(Replace(txtCep.Text, "-", "")) = "" Then
                Call Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txtCep, "Número do CEP é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            ' When the text equals the shared txt_DescCampo value, the field is left unchecked.
            If txtCep.Text = Variaveis.txt_DescCampo Then
                Exit Sub

            ElseIf Len(Replace(txtCep.Text, "-", "")) = 8 Then
                Call Get_CEP(txtCep, txtCidade, lblCidade, txtBairro, txtEndereco, False, False, True)

            ElseIf Trim(txtCep.Text) = "" Then
                Call Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txtCep, "Número do CEP é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                ' Any other length, such as 7 digits, marks the CEP as invalid.
                Call Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txtCep, "Número do CEP Informado é Inválido.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txtInscricaoProdutor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtInscricaoProdutor.KeyPress, txtCodigoVinculado.KeyPress
        ' The registration and linked code fields accept only characters passed by Numeros.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtInscricaoProdutor_Validating(sender As Object, e As CancelEventArgs) Handles txtInscricaoProdutor.Validating
        Try
            ' The state rule depends on the city, so an empty city name blocks validation with an
            ' error.
            If lblCidade.Text = "" Then
                Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txtInscricaoProdutor, "Necessário Informar o campo Cidade para validar Inscrição Estadual.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            ' CInt on the city code throws on non-numeric text; the Catch below reports that.
            Dim strQuery As String = String.Format("SELECT DS_UF as UF FROM TBL_ENDERECO_CIDADES WHERE CD_CIDADE = {0}", CInt(txtCidade.Text))
            Dim montarUF = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(strQuery.ToString)

            ' A blank registration becomes "ISENTO" before it is checked against the city's UF.
            If Trim(txtInscricaoProdutor.Text) = "" Then txtInscricaoProdutor.Text = "ISENTO"
            Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txtInscricaoProdutor, CheckIE(txtInscricaoProdutor.Text, montarUF.UF), ErrorIconAlignment.MiddleLeft)
            ' CheckIE returns an empty message for a valid number; when it is not empty, the
            ' message is repeated with the entered text appended.
            If My.Forms.frm_Principal.ErrorProvider.GetError(txtInscricaoProdutor) <> "" Then
                Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txtInscricaoProdutor, CheckIE(txtInscricaoProdutor.Text, montarUF.UF) & " - " & txtInscricaoProdutor.Text, ErrorIconAlignment.MiddleLeft)
            Else
                Provider_Erro(My.Forms.frm_Principal.ErrorProvider, txtInscricaoProdutor, "", ErrorIconAlignment.MiddleLeft)
                ' A valid registration is reformatted with the UF mask right away, so the saved
                ' text is already masked.
                txtInscricaoProdutor.Text = Mascara_IE(montarUF.UF, txtInscricaoProdutor.Text)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btnHistoricoAlteracoes_Click(sender As Object, e As EventArgs) Handles btnHistoricoAlteracoes.Click
        ' The change history opens only when a client code is loaded in the header.
        If IsNumeric(txtCliente.Text) Then
            ' Chamar formulário para exibição do histórico de alterações realizadas.
            Variaveis.frm_Nome = Me.Name

            Call Centra_Pesquisa(My.Forms.frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub
End Class
