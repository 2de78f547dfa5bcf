' Lets the user attach service orders to one maintenance appointment and browse the orders already
' attached to it. The constructor loads the user's permissions and the appointment header, fills
' the grid, and picks a mode from the status string: "1" opens the form ready to add orders, any
' other value leaves it in lookup mode. Order codes are typed as a semicolon-separated list in
' txtOrdem and checked against the database by ValidarCodigoOrdens. Gravar then inserts one row
' per distinct code inside a single transaction. ControlarBotoes switches buttons and fields
' between add and lookup states, and _tbPermissoes and statusApontamento gate every change.
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Repositorio.Funcoes
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Utilitarios.Procedures
Imports System.ComponentModel
Public Class frmPraticagemManutencaoApontamentoViagens

    ''' <summary>
    ''' Commands passed to ControlarBotoes, whose Select Case has branches only for 1 and 3; a value
    ''' of 2 only skips its all-permissions-denied check.
    ''' </summary>
    Private Const ADICIONAR_REGISTRO As Byte = 1
    Private Const ALTERAR_REGISTRO As Byte = 2
    Private Const LOCALIZAR_REGISTRO As Byte = 3

    ''' <summary>
    ''' ADO recordset of the user's permission flags, filled in the constructor, read by
    ''' ControlarBotoes and Evento_FormClosing, and closed in LiberarRecursos.
    ''' </summary>
    Private _tbPermissoes As ADODB.Recordset
    ''' <summary>
    ''' Set to "NOVO", "NORMAL" or "EXCLUINDO" as the form changes mode.
    ''' </summary>
    Private estado As String
    ''' <summary>
    ''' Declared without a type, so it holds the constructor's string as Object; only "1" unlocks
    ''' adding, saving and deleting in Novo, Gravar, Excluir and Cancelar.
    ''' </summary>
    Private statusApontamento

    Public Sub New(codigoApontamento As String, statusApontamento As String)
        InitializeComponent()
        ShowInTaskbar = False
        MinimizeBox = False
        WindowState = FormWindowState.Maximized
        AutoScroll = True
        KeyPreview = True

        Dim alteraTabOrder As New nMivorio.TabOrder.TabOrderManager(Me)
        Me.statusApontamento = statusApontamento

        Try
            alteraTabOrder.SetTabOrder(nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst)

            ' Permissions are loaded before anything else because ControlarBotoes, reached later
            ' in this constructor through Novo or directly, reads _tbPermissoes fields.
            Get_Permissao_Usuario(_tbPermissoes, Me)
            Dicas_BarraMenu(Me, bar_Menu)
            Carrega_Configuracoes_Formulario(Me)


            CarregarIconeBotoes()

            lblClienteOrdem.Text = ""
            ' The appointment code is placed unquoted in the WHERE clause, so it must be numeric
            ' text for the query to run.
            Dim slqLocalizar As String = String.Format("select CD_APONTAMENTO,
                            	    TBL_PRATICAGEM_LANCHA.CD_PRATICAGEM_LANCHA,
                            		DS_PRATICAGEM_LANCHA,
                            		CD_FUNCIONARIO,
                            		TBL_ENTIDADES.DS_ENTIDADE as DS_FUNCIONARIO
                            from TBL_PRATICAGEM_MANUTENCAO_APONTAMENTO
                            inner join TBL_PRATICAGEM_LANCHA on TBL_PRATICAGEM_LANCHA.CD_PRATICAGEM_LANCHA = TBL_PRATICAGEM_MANUTENCAO_APONTAMENTO.CD_PRATICAGEM_LANCHA
                            inner join TBL_ENTIDADES on TBL_ENTIDADES.CD_ENTIDADE = TBL_PRATICAGEM_MANUTENCAO_APONTAMENTO.CD_FUNCIONARIO
                            where CD_APONTAMENTO = {0}", codigoApontamento)

            ' The grid query, Localizar and Gravar all read txtApontamento.Text, so the header is
            ' loaded before PesquisarDadosGrid runs.
            FuncoesPraticagem.LocalizarDadosPorTag(gpxCabecalho.Controls, "TBL_PRATICAGEM_MANUTENCAO_APONTAMENTO", slqLocalizar)
            PesquisarDadosGrid()

            ' Status "1" puts the form into add mode; any other status leaves the buttons in
            ' lookup mode with Save disabled.
            If statusApontamento = "1" Then
                Novo()
            Else
                ControlarBotoes(LOCALIZAR_REGISTRO)
            End If


        Catch ex As Exception
            Trata_Erros($"{ex.Message}{ControlChars.NewLine}" &
                        $"Natureza Do Evento: {System.Reflection.MethodInfo.GetCurrentMethod.Name}",
                        Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frmPraticagemManutencaoApontamentoViagens_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ExecutarAcaoTeclaAtalho(e.KeyCode, e.Shift)
    End Sub

    Private Sub frmPraticagemManutencaoApontamentoViagens_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Enter_Tab(Me, e)
    End Sub

    Private Sub frmPraticagemManutencaoApontamentoViagens_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        LiberarRecursos()
    End Sub

    Private Sub Evento_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' The save prompt appears only for users with alter permission who still have Save
            ' enabled, meaning an entry is pending.
            If _tbPermissoes.Fields("X_Alterar").Value = True Then
                If btnSalvar.Enabled Then
                    Select Case MsgBox(Text & " não salvo." & ControlChars.Cr &
                                 "Salvar Registro?", vbOKCancel + vbAbortRetryIgnore + vbQuestion + vbDefaultButton3,
                                 My.Application.Info.Title)
                        Case vbCancel
                            ' Exit Sub here keeps the ErrorProvider check below from overwriting
                            ' the cancel.
                            e.Cancel = True
                            Exit Sub
                        Case vbYes
                            Gravar()
                        Case vbNo
                            frm_Principal.ErrorProvider.Clear()
                            ' When the MDI parent is closing, the form is disposed directly.
                            If e.CloseReason = CloseReason.MdiFormClosing Then Dispose()
                    End Select
                End If
                ' Reached on every path through the Select except Cancel, so the close is blocked
                ' whenever an error icon remains on this form.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " &
                        System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnNovo_Click(sender As Object, e As EventArgs) Handles btnNovo.Click
        Novo()
    End Sub

    Private Sub btnSalvar_Click(sender As Object, e As EventArgs) Handles btnSalvar.Click
        Gravar()
    End Sub

    Private Sub btnExcluir_Click(sender As Object, e As EventArgs) Handles btnExcluir.Click
        Excluir()
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Cancelar()
    End Sub

    Private Sub btnInformacao_Click(sender As Object, e As EventArgs) Handles btnInformacao.Click
        Informacao_Tabelas(Me, "TBL_PRATICAGEM_MANUTENCAO_APONTAMENTO_VIAGENS", "")
    End Sub

    Private Sub btnSair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub

    Private Sub dgvDetalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgvDetalhamento.DoubleClick
        ' The RowCount guard avoids reading CurrentRow on an empty grid; the row's CD_ORDEM is
        ' loaded into the edit panel.
        If dgvDetalhamento.RowCount > 0 Then
            Localizar(dgvDetalhamento.CurrentRow.Cells("CD_ORDEM").Value)
        End If
    End Sub

    ''' <summary>
    ''' Wired to MouseClick despite its name; sending Tab moves focus on from the search button
    ''' after it is clicked.
    ''' </summary>
    Private Sub TirarFocoBotaoPesquisa_GotFocus(sender As Object, e As EventArgs) Handles btnOrdem.MouseClick
        SendKeys.Send("{TAB}")
    End Sub

    Private Sub btnOrdem_Click(sender As Object, e As EventArgs) Handles btnOrdem.Click
        Dim frm As New frmPraticagemManutencaoApontamentoViagensConsultaOrdem
        ' The lookup form is shown from here, and the codes are copied back only when
        ' Variaveis.SelecionouRegistroPesquisa reports a selection.
        Centra_Detalhamento(frm, 0L)

        If Variaveis.SelecionouRegistroPesquisa Then
            txtOrdem.Text = frm.codigoSelecionados
        End If

        ' An empty message clears any error icon on txtOrdem, whether or not a selection was made.
        Provider_Erro(frm_Principal.ErrorProvider, txtOrdem, "", ErrorIconAlignment.MiddleLeft)
    End Sub

    Private Sub txtObservacao_KeyDown(sender As Object, e As KeyEventArgs) Handles txtObservacao.KeyDown
        ' Pressing Enter in the observation box saves straight away, going through the same guards
        ' as the Save button.
        If e.KeyCode = Keys.Enter Then
            Gravar()
        End If
    End Sub

    Private Sub CamposNumericoMultiplos_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtOrdem.KeyPress
        ' The semicolon passes unchanged so several codes can be typed; every other key is
        ' replaced by the character Numeros returns for its code.
        If e.KeyChar <> ";" Then
            e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
        End If
    End Sub

    Private Sub txtOrdem_Validating(sender As Object, e As CancelEventArgs) Handles txtOrdem.Validating
        ' The codes are rechecked against the database every time the field loses focus.
        ValidarCodigoOrdens()
    End Sub

    '---------------------------------------------------------------------------------------
    ' ----------------------- Rotinas Adicionais do Formulario ----------------------------
    '---------------------------------------------------------------------------------------
    'Rotina para verificação das teclas deteladas
    Private Sub bar_Menu_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles bar_Menu.PreviewKeyDown
        If e.KeyCode = Keys.Escape Then 'tecla escape
            ' Escape on the menu bar runs the closing checks directly with a synthetic event whose
            ' Cancel starts as True; the form is not closed from here.
            Dim ev As New FormClosingEventArgs(CloseReason.FormOwnerClosing, True)
            Evento_FormClosing(Me, ev)
        End If
    End Sub

    Private Sub CarregarIconeBotoes()
        ' Button icons are taken by fixed index from the main form's shared image list.
        btnAjuda.Image = frm_Principal.img_Menus.Images(7)
        btnCancelar.Image = frm_Principal.img_Menus.Images(6)
        btnExcluir.Image = frm_Principal.img_Menus.Images(2)
        btnInformacao.Image = frm_Principal.img_Menus.Images(8)
        bar_Menu.ImageList = frm_Principal.img_Menus
        btnNovo.Image = frm_Principal.img_Menus.Images(0)
        btn_Sair.Image = frm_Principal.img_Menus.Images(9)
        btnSalvar.Image = frm_Principal.img_Menus.Images(5)
    End Sub

    'Rotina para localizar o campo
    Private Sub Localizar(codigoOrdem As String)
        ' Loads the client name and observation for one order, limited to the current appointment;
        ' both codes are inserted unquoted.
        Dim sql As String = String.Format("select TBL_ORDEM_SERVICO.CD_ORDEM, DS_ENTIDADE,TBL_PRATICAGEM_MANUTENCAO_APONTAMENTO_VIAGENS.DS_OBSERVACAO
                        from TBL_PRATICAGEM_MANUTENCAO_APONTAMENTO_VIAGENS
                        inner join TBL_ORDEM_SERVICO on TBL_ORDEM_SERVICO.CD_ORDEM = TBL_PRATICAGEM_MANUTENCAO_APONTAMENTO_VIAGENS.CD_ORDEM 
                        inner join TBL_ENTIDADES on TBL_ENTIDADES.CD_ENTIDADE = TBL_ORDEM_SERVICO.CD_CLIENTE
                        where TBL_PRATICAGEM_MANUTENCAO_APONTAMENTO_VIAGENS.CD_ORDEM = {0} and CD_apontamento = {1}", codigoOrdem, txtApontamento.Text)

        ' When the tag lookup reports no match, the order box is cleared and the form returns to
        ' add mode, leaving early so the menu bar does not take focus.
        If FuncoesPraticagem.LocalizarDadosPorTag(pnlOrdem.Controls, "TBL_PRATICAGEM_PLANO_MANUTENCAO_PRODUTOS", sql) Then
            ControlarBotoes(LOCALIZAR_REGISTRO)
        Else
            If txtOrdem.Enabled Then
                txtOrdem.Focus()
            End If

            txtOrdem.Text = ""
            Novo()

            Exit Sub
        End If

        ' Focus moves to the menu bar only when this form is the active MDI child, so a form in
        ' the background does not steal focus.
        If frm_Principal.ActiveMdiChild Is Me Then bar_Menu.Focus()
    End Sub

    'Rotina para execucao da tecla de atalho 
    Private Sub ExecutarAcaoTeclaAtalho(KeyCode As Keys, Shift As Boolean)
        ' Shortcuts work only without Shift; the key codes for each action come from Variaveis,
        ' and F5 opens the search for the focused field.
        If Not Shift Then
            Select Case KeyCode
                Case Variaveis.Cd_Cancelar '-> Cancelar Cadastro.
                    Cancelar()
                Case Variaveis.Cd_Excluir '-> Excluir Cadastro.
                    Excluir()
                Case Variaveis.Cd_InfoTab '-> Informação de Campos.
                    Informacao_Tabelas(Me, "TBL_PRATICAGEM_MANUTENCAO_APONTAMENTO_VIAGENS", "")
                Case Variaveis.Cd_Novo '-> Adicionar Novo Cadastro.
                    Novo()
                Case Variaveis.Cd_Sair '-> Sair da Tela.
                    Me.Close()
                Case Variaveis.Cd_Salvar '-> Salvar / Atualizar.
                    Gravar()
                Case Keys.F5 'Chamar pesquisas com campo selecionado
                    ChamarPesquisasSecundariosDigitacao()
            End Select
        End If

    End Sub

    Private Function Gravar() As Boolean
        ' Returns False without touching the database unless the status is "1", Save is enabled
        ' and validation passes; validation reruns ValidarCodigoOrdens.
        If statusApontamento <> "1" OrElse Not btnSalvar.Enabled OrElse Not ValidarDadosInformados() Then Return False

        ' Tracks whether BeginTrans succeeded, so the Catch rolls back only an open transaction.
        Dim emTransacao As Boolean = False
        Try
            ' Split("12;15;12", ";") gives 12, 15, 12; Distinct reduces this to 12 and 15, so two
            ' rows are inserted.
            Dim listaOrdens() As String = Split(txtOrdem.Text, ";")

            ConexaoBd.CnBanco.BeginTrans()
            emTransacao = True
            For Each codigoOrdem In listaOrdens.Distinct()
                ' Columns are filled by position: appointment, order, observation with single
                ' quotes doubled, the user code twice and the server date-time twice.
                ConexaoBd.CnBanco.Execute(String.Format("INSERT INTO TBL_PRATICAGEM_MANUTENCAO_APONTAMENTO_VIAGENS VALUES({0},{1},'{2}',{3},{4},'{5}','{6}')",
                                txtApontamento.Text, codigoOrdem, txtObservacao.Text.Replace("'", "''"), Variaveis.Codigo_Usuario, Variaveis.Codigo_Usuario,
                                Busca_DataHora_Servidor(4), Busca_DataHora_Servidor(4)))
            Next
            ' The commit comes only after every insert, so a failure on any order rolls back the
            ' whole list.
            ConexaoBd.CnBanco.CommitTrans()
            emTransacao = False

            ' After a successful save the form moves to lookup mode and the grid is reloaded to
            ' show the new rows.
            estado = "NORMAL"
            ControlarBotoes(LOCALIZAR_REGISTRO)
            PesquisarDadosGrid()

            Return True
        Catch ex As Exception
            If emTransacao Then ConexaoBd.CnBanco.RollbackTrans()
            Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " &
                        System.Reflection.MethodInfo.GetCurrentMethod.Name, "", Nothing)
        End Try
    End Function

    Private Sub Excluir()
        ' Deletion needs Delete enabled, txtOrdem disabled as after a lookup, and status "1"; any
        ' other state offers to cancel the entry instead.
        If btnExcluir.Enabled And Not txtOrdem.Enabled And statusApontamento = "1" Then
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            estado = "EXCLUINDO"
            ' DoEvents lets the status bar repaint before the dialogs and the database work.
            Application.DoEvents()

            If txtOrdem.Text = "" Then
                MsgBox("Selecione uma ordem para excluir", vbExclamation)
                Exit Sub
            End If

            ' No is the default button, so pressing Enter on the prompt keeps the record.
            If MsgBox(String.Format("Confirma Exclusão da ordem {0}?", txtOrdem.Text), vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub

            Loading_Inicia(False)
            Try
                ' Semicolons become commas for the IN list, so "12;15" becomes CD_ORDEM IN (12,15)
                ' for this appointment only.
                Deleta_Dados("TBL_PRATICAGEM_MANUTENCAO_APONTAMENTO_VIAGENS",
                             String.Format("CD_ORDEM IN ({0}) and CD_APONTAMENTO = {1}", txtOrdem.Text.Replace(";", ","), txtApontamento.Text))
            Catch ex As Exception
                Trata_Erros($"{ex.Message}{ControlChars.NewLine}" &
                            $"Natureza do Evento: {Reflection.MethodInfo.GetCurrentMethod.Name}", Me.Name, Nothing)
            End Try

            ' The reset and grid refresh run even when the delete raised an error, after that
            ' error has been reported.
            Novo()
            PesquisarDadosGrid()
        Else
            If MsgBox("Cancelar Cadastro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
            Novo()
        End If
    End Sub

    Private Function ValidarDadosInformados() As Boolean
        ' --> Verifica se os dados foram informados:

        frm_Principal.st_Status.Text = "Aguarde... Validando Dados Informados."
        Application.DoEvents()

        ' The order check is rerun here so that codes saved elsewhere since the field was left are
        ' caught.
        ValidarCodigoOrdens()

        frm_Principal.st_Status.Text = "Pronto."

        ' Any error icon still on the form fails validation, and focus moves to the field that has
        ' one.
        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            Return False
        Else
            Return True
        End If

    End Function

    Private Sub Novo()
        ' Outside status "1" this does nothing, so the form cannot enter add mode for a read-only
        ' appointment.
        If statusApontamento = "1" Then
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            estado = "NOVO"
            Application.DoEvents()

            ControlarBotoes(ADICIONAR_REGISTRO)
            frm_Principal.st_Status.Text = "Pronto."
        End If
    End Sub

    Private Sub Cancelar()
        ' IsNumeric is False for a list such as "12;15", so only a single code is reloaded;
        ' otherwise the fields are reset for a new entry.
        If IsNumeric(txtOrdem.Text) And statusApontamento = "1" Then
            Localizar(txtOrdem.Text)
        Else
            estado = "NOVO"

            ControlarBotoes(ADICIONAR_REGISTRO)
        End If
    End Sub

    Private Sub ControlarBotoes(ByVal Comando As Byte)
        ' --> Configura a barra de botões adequando o usuário de acordo com suas permissões de acesso:
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' Unless the command is 2, a user with none of the include, delete or alter
            ' permissions gets every action button and the order panel disabled.
            If Comando <> 2 AndAlso Not _tbPermissoes.Fields("X_INCLUIR").Value AndAlso Not _
               _tbPermissoes.Fields("X_EXCLUIR").Value AndAlso Not _tbPermissoes.Fields("X_ALTERAR").Value Then

                btnNovo.Enabled = False
                btnSalvar.Enabled = False
                btnExcluir.Enabled = False
                btnCancelar.Enabled = False
                FuncoesPraticagem.DesabilitarControles(pnlOrdem.Controls, False)
            Else
                Select Case Comando
                    Case 1 '-> Adicionar.
                        ' Add mode clears and enables the order fields only with include
                        ' permission; Loading_Fim runs either way.
                        If _tbPermissoes.Fields("X_INCLUIR").Value Then
                            btnCancelar.Enabled = True
                            btnExcluir.Enabled = False
                            btnNovo.Enabled = False
                            btnSalvar.Enabled = True
                            btnOrdem.Enabled = True
                            txtOrdem.Text = ""
                            txtObservacao.Text = ""
                            txtOrdem.Enabled = True
                            txtObservacao.Enabled = True
                            frm_Principal.ErrorProvider.Clear()
                        End If
                        Loading_Fim(False)
                    Case 3 '-> Localizar.
                        ' Lookup mode disables the panel controls and turns on New and Delete;
                        ' Excluir relies on txtOrdem being disabled at this point.
                        FuncoesPraticagem.DesabilitarControles(pnlOrdem.Controls, False)
                        btnCancelar.Enabled = False
                        btnExcluir.Enabled = True
                        btnNovo.Enabled = True
                        btnSalvar.Enabled = False
                        frm_Principal.ErrorProvider.Clear()
                End Select
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros($"{ex.Message}{ControlChars.NewLine}" &
                        $"Natureza do Evento: {System.Reflection.MethodInfo.GetCurrentMethod.Name}", Me.Name, Nothing)
        End Try
    End Sub

    Private Sub LiberarRecursos()
        ' State 1 is ADO's open state, so Close is called only on an open recordset before the
        ' reference is released.
        If _tbPermissoes.State = 1 Then _tbPermissoes.Close()
        _tbPermissoes = Nothing
        ' --> Finaliza o Formulário:
        Libera_Form(Me)
    End Sub

    Private Function PesquisarDadosGrid() As Boolean
        'Localizacao da tabela principal do formulario:
        Try
            ' ROW_NUMBER over CD_ORDEM DESC numbers the rows, so the highest order code gets
            ' CD_ITEM 1.
            Dim sql As String = String.Format("select ROW_NUMBER() OVER (ORDER BY TBL_PRATICAGEM_MANUTENCAO_APONTAMENTO_VIAGENS.CD_ORDEM DESC) as CD_ITEM, TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS.CD_ORDEM, TBL_MATERIAIS.CD_MATERIAL, DS_MATERIAL, TBL_PRATICAGEM_NAVIO.CD_PRATICAGEM_NAVIO,DS_PRATICAGEM_NAVIO, DS_OBSERVACOES
                                          from TBL_PRATICAGEM_MANUTENCAO_APONTAMENTO_VIAGENS
                                          inner join TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS ON TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS.CD_ORDEM = TBL_PRATICAGEM_MANUTENCAO_APONTAMENTO_VIAGENS.CD_ORDEM
                                          inner join TBL_MATERIAIS on TBL_MATERIAIS.CD_MATERIAL = TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS.CD_MATERIAL
                                          inner join TBL_PRATICAGEM_NAVIO on TBL_PRATICAGEM_NAVIO.CD_PRATICAGEM_NAVIO = TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS.CD_PRATICAGEM_NAVIO
                                           WHERE CD_APONTAMENTO = {0} ", txtApontamento.Text)

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
            Application.DoEvents()

            Dim ds As New DataSet
            Dim bs As New BindingSource

            ' The DataSet table name and the BindingSource DataMember must match, or the grid
            ' binds to nothing.
            Set_Data_Pesquisa(sql, ds, "TBL_PRATICAGEM_MANUTENCAO_APONTAMENTO_VIAGENS", 0L)

            bs = New BindingSource With {.DataSource = ds, .DataMember = "TBL_PRATICAGEM_MANUTENCAO_APONTAMENTO_VIAGENS"}

            ' The user's saved sort order is applied to the BindingSource before it is given to
            ' the grid.
            Ordenar_Dados_Configuracao_Usuario(bs)

            dgvDetalhamento.DataSource = bs
            frm_Principal.st_Status.Text = "Pronto."
            ' Returns True when the appointment has rows; on an error the Catch falls through and
            ' the result is False.
            Return If(bs.Count <> 0, True, False)
        Catch ex As Exception
            Trata_Erros($"{ex.Message}{ControlChars.NewLine}" &
                        $"Natureza do Evento: {Reflection.MethodInfo.GetCurrentMethod.Name}", Me.Name, Nothing)
        End Try
    End Function

    Private Sub ValidarCodigoOrdens()
        Try
            ' An empty box sets a "codes required" error instead of passing, so saving with no
            ' orders fails validation.
            If txtOrdem.Text <> "" Then
                Dim listaOrdens() As String = Split(txtOrdem.Text, ";")

                For Each codigoOrdem In listaOrdens
                    ' An empty item comes from a doubled or trailing semicolon, such as "12;;15"
                    ' or "12;".
                    If codigoOrdem = "" Then
                        Provider_Erro(frm_Principal.ErrorProvider, txtOrdem, "Existem simbolos de ponto e virgula desnecessários", ErrorIconAlignment.MiddleLeft)
                        Exit Sub
                    End If

                    ' Non-digit items are rejected before any query, so only digit strings are
                    ' placed in the SQL below.
                    If Not codigoOrdem.All(AddressOf Char.IsDigit) Then
                        Provider_Erro(frm_Principal.ErrorProvider, txtOrdem, $"Não existe ordem com o código {codigoOrdem}", ErrorIconAlignment.MiddleLeft)
                        Exit Sub
                    End If

                    ' Checks stop at the first failure: the order must exist in the manoeuvres
                    ' table and must not already belong to any appointment, including this one.
                    If retornarValorConsulta(Of String)(String.Format("Select cd_ordem from TBL_ORDEM_SERVICO_PRATICAGEM_MANOBRAS where CD_ORDEM = {0}", codigoOrdem), "", False) = "" Then
                        Provider_Erro(frm_Principal.ErrorProvider, txtOrdem, $"Não existe ordem com o código {codigoOrdem}", ErrorIconAlignment.MiddleLeft)
                        Exit Sub
                    ElseIf retornarValorConsulta(Of String)(String.Format("Select cd_ordem from TBL_PRATICAGEM_MANUTENCAO_APONTAMENTO_VIAGENS where CD_ORDEM = {0}", codigoOrdem), "", False) <> "" Then
                        Provider_Erro(frm_Principal.ErrorProvider, txtOrdem, $"A ordem de código {codigoOrdem} já está cadastrada em um apontamento", ErrorIconAlignment.MiddleLeft)
                        Exit Sub
                    End If
                Next

                ' Reached only when every code passes, and it clears the error icon on txtOrdem.
                Provider_Erro(frm_Principal.ErrorProvider, txtOrdem, "", ErrorIconAlignment.MiddleLeft)
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txtOrdem, "É necessário informar o(s) código(s) da(s) ordem(ns).", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros($"{ex.Message}{ControlChars.NewLine}" &
                        $"Natureza do Evento: {Reflection.MethodInfo.GetCurrentMethod.Name}", "", Nothing)
        End Try
    End Sub

    'PESQUISAR DADOS SECUNDARIOS GRATIS COM TECLA F5 DO DESENVOLVIMENTO
    Sub ChamarPesquisasSecundariosDigitacao()
        ' F5 opens the order search only while the order box has focus.
        If txtOrdem.Focused = True Then btnOrdem.PerformClick()

    End Sub

End Class
