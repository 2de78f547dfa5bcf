' Event handlers of the item form for other notes. Load takes one BancoContexto from the IoC
' kernel, gives it to every service, loads permissions and screen settings, and points the two
' item recordsets at CnBanco. Shown runs after Load: it clears to a new item, or loads the item in
' Codigo_Pesquisado when frm_Nome is "CHAMOU_CADASTRO". Key shortcuts route to Novo, Gravar,
' Relatorio, Alterar, Excluir and Cancelar. Code fields are checked through Valida_Codigo against
' frm_Principal's shared ErrorProvider, and value fields are reformatted by Formata_Campos, which
' keeps the discount percent and value in step; handlers set the globals frm_Nome, frm_Chamou and
' Codigo_Pesquisado before opening a search or register form.
Imports System.ComponentModel
Imports System.Reflection
Imports ADODB
Imports nMivorio.TabOrder
Imports Ninject
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Contabilidade
Imports Mivorio.Empresarial.Negocios.Faturamento.Outras_Notas
Imports Mivorio.Empresarial.Negocios.Fcp
Imports Mivorio.Empresarial.Negocios.ReformaTributaria
Imports Mivorio.Empresarial.Repositorio.Faturamentos.OutrasNotas
Imports Mivorio.Empresarial.DBO

Partial Public Class frm_Outras_Notas_Itens
    Inherits System.Windows.Forms.Form

#Region "FORMULÁRIO"

    Private Sub frm_Outras_Notas_Itens_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim Tab As New TabOrderManager(Me)
        Try
            Tab.SetTabOrder(TabOrderManager.TabScheme.AcrossFirst)

            ' Every service below receives this same context instance, so they share one database
            ' context for the life of the form.
            _contexto = IoC.Kernel.Get(Of BancoContexto)()
            _buscarOutrasNotasServico = New BuscarOutrasNotasServico(_contexto)
            _reformaTributariaServico = New ReformaTributariaServico(RepositorioBaseEmpresarial.ObterInstancia, _contexto)
            _classificacaoTributariaServico = New ClassificacaoTributariaServico(_contexto)
            _outrasNotasServico = New OutrasNotasServico(_contexto, RepositorioBaseEmpresarial.ObterInstancia)
            ' The FCP service is tied to the branch and company current when the form loads.
            _fcpServico = New FcpServico(_contexto, Codigo_Filial, Codigo_Empresa)

            ' Pegar Configurações de Permissões que o Usuário possui para esta tela
            Get_Permissao_Usuario(TbPermissoes, Me)
            Dicas_BarraMenu(Me, bar_Menu)
            Alinha_Header()
            Carrega_Imagens()
            Carrega_Configuracoes_Formulario(Me)
            Cria_TxtFoco(Me)

            ' Bound here in Load, with a client cursor, before Shown calls Novo or Localizar.
            TbNotaEmitidaItens.ActiveConnection = CnBanco
            TbNotaEmitidaItens.CursorLocation = CursorLocationEnum.adUseClient
            TbNotaEmitida_Total.ActiveConnection = CnBanco
            TbNotaEmitida_Total.CursorLocation = CursorLocationEnum.adUseClient

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Outras_Notas_Itens_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            ' The form is always cleared first; a register call then loads its record over that
            ' fresh state.
            Novo(0)

            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    ' Needs a positive code; Localizar then takes over, and the totals and focus
                    ' steps below are skipped.
                    If Codigo_Pesquisado > 0 Then
                        Localizar()
                        Exit Sub
                    End If
            End Select

            Carrega_Totais_Itens()

            If txt_Produto.Enabled Then txt_Produto.Focus()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Outras_Notas_Itens_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            ' Each shortcut fires only without Shift, and the first matching key ends the handler;
            ' a key that matches none does nothing.
            If e.KeyCode = Cd_Novo And e.Shift = False Then
                e.Handled = False
                Novo(0)
                If txt_Produto.Enabled Then txt_Produto.Focus()
                Exit Sub
            End If

            If e.KeyCode = Cd_Salvar And e.Shift = False Then
                e.Handled = False
                Gravar(0)
                Exit Sub
            End If

            If e.KeyCode = Cd_Imprimir And e.Shift = False Then
                e.Handled = False
                Relatorio()
                Exit Sub
            End If

            If e.KeyCode = Cd_Editar And e.Shift = False Then
                e.Handled = False
                Alterar()
                Exit Sub
            End If

            If e.KeyCode = Cd_Excluir And e.Shift = False Then
                e.Handled = False
                Excluir()
                Exit Sub
            End If

            If e.KeyCode = Cd_Cancelar And e.Shift = False Then
                ' Focus moves to the product field before Cancelar runs.
                e.Handled = False
                If txt_Produto.Enabled Then txt_Produto.Focus()
                Cancelar()
                Exit Sub
            End If

            If e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                Informacao_Tabelas(Me, "TBL_NOTAS_EMITIDAS_ITENS", "SEL_NOTAS_EMITIDAS_ITENS")
                Exit Sub
            End If

            If e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Outras_Notas_Itens_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        ' Every key pressed on the form is passed to Enter_Tab.
        Enter_Tab(Me, e)
    End Sub

    Private Sub frm_Outras_Notas_Itens_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Users without edit permission close with no prompt and no error check.
            If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                ' A disabled Edit button is read as an item being edited and not yet saved.
                If Not btn_Editar.Enabled Then
                    ' Cancel is the default button, so pressing Enter keeps the form open.
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3 + MsgBoxStyle.Question, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            ' Yes saves, but the close can still be blocked below.
                            Gravar(0)
                        Case MsgBoxResult.No
                            ' No clears the pending errors so they do not block the close.
                            frm_Principal.ErrorProvider.Clear()
                    End Select
                End If

                ' The close is cancelled while Verifica_ErrorProvider reports an error on the
                ' form, even after a save.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Outras_Notas_Itens_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' Each recordset is closed only when open, since ADO raises an error on Close of a
            ' recordset that is already closed.
            If TbNotaEmitidaItens.State = ObjectStateEnum.adStateOpen Then TbNotaEmitidaItens.Close()
            If TbNotaEmitida_Total.State = ObjectStateEnum.adStateOpen Then TbNotaEmitida_Total.Close()
            If TbPermissoes.State = ObjectStateEnum.adStateOpen Then TbPermissoes.Close()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            ' An empty grid has nothing to open.
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub

            ' The scroll position and row index are kept because Localizar reloads the item; both
            ' are restored after it.
            iTopRow = dgv_Detalhamento.FirstDisplayedScrollingRowIndex
            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index

            Localizar()

            dgv_Detalhamento.FirstDisplayedScrollingRowIndex = iTopRow
            dgv_Detalhamento.Rows(Linha_Atual).Cells(0).Selected = True
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "BOTÕES"

    Private Sub btn_Custos_Click(sender As Object, e As EventArgs) Handles btn_Custos.Click
        ' Os custos desdobrados são do item carregado (ed_Item) da nota aberta.
        If IsNumeric(lbl_ID.Text) Then
            frm_Chamou = Me.Name
            Centra_Detalhamento(frm_Custos_Desdobramentos)
        End If
    End Sub

    Private Sub btn_Dados_Importacao_Adicao_Click(sender As Object, e As EventArgs) Handles btn_Dados_Importacao_Adicao.Click
        Try
            ' Works only on a loaded item with a numeric code.
            If Not IsNumeric(ed_Item.Text) Then Return

            Centra_Detalhamento(frm_Outras_Notas_Itens_Declaracao_Importacao_Adicao, 0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Vendedor_Click(sender As Object, e As EventArgs) Handles btn_Vendedor.Click
        Try
            frm_Nome = Me.Name
            ' The shared entity search is titled for sellers and opened with "frm_Vendedor".
            frm_PesqEntidades.Text = "Pesquisa Vendedores"
            Centra_Pesquisa(frm_PesqEntidades, "frm_Vendedor", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Lote_Click(sender As Object, e As EventArgs) Handles btn_Lote.Click
        Try
            ' A lot search needs a product code.
            If Not IsNumeric(txt_Produto.Text) Then Exit Sub

            frm_Chamou = Me.Name
            frm_Nome = Me.Name
            Centra_Pesquisa_Sem_Maximizar(frm_Consulta_Estoque_Lotes)

            ' After the search the lot is validated as if the user had left the field; the fresh
            ' CancelEventArgs means a failed check shows its error but does not hold focus.
            txt_Lote_Validating(sender, New CancelEventArgs)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Tipo_Acesso_Click(sender As Object, e As EventArgs) Handles btn_Tipo_Acesso.Click
        Try
            ' A distinct frm_Nome value per field, since access type, exit purpose and technician
            ' open search forms also used by other fields.
            frm_Nome = Me.Name & "_Tipo_Acesso"
            Centra_Pesquisa(frm_PesqPadrao, "frm_TipoAcesso", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Finalidade_Saida_Click(sender As Object, e As EventArgs) Handles btn_Finalidade_Saida.Click
        Try
            frm_Nome = Me.Name & "_Finalidade_Saida"
            Centra_Pesquisa(frm_PesqPadrao, "frm_FinalidadeSaida", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Tecnico_Click(sender As Object, e As EventArgs) Handles btn_Tecnico.Click
        Try
            frm_Nome = Me.Name & "_Tecnico"
            ' Same entity search as the seller button, but with an empty second argument.
            Centra_Pesquisa(frm_PesqEntidades, "", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "CADASTROS (LINKS)"

    ''' <summary>
    ''' Abre o cadastro do campo; ao voltar, um código escolhido é validado de novo como se o
    ''' usuário tivesse saído do campo, e sem escolha o erro anterior volta.
    ''' </summary>
    Private Sub Abrir_Cadastro(ByVal Campo As TextBox, ByVal Cadastro As Form, ByVal Validar As CancelEventHandler)
        ' frm_Nome marks the register call, and Codigo_Pesquisado carries the current code only
        ' when the field holds a number.
        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Me.Name
        If IsNumeric(Campo.Text) Then
            Codigo_Pesquisado = Campo.Text
        End If
        ' The field's current error is kept so it can be restored if the user returns without
        ' choosing.
        txt_Provider = Trim(frm_Principal.ErrorProvider.GetError(Campo))
        ' Modal, so the lines below run only after the register form closes.
        CentraMDIFilho_Modal(Cadastro)
        ' Text still equal to txt_DescCampo means nothing was chosen: the saved error comes back
        ' and no validation runs.
        If Campo.Text = txt_DescCampo Then
            Provider_Erro(frm_Principal.ErrorProvider, Campo, txt_Provider, ErrorIconAlignment.MiddleLeft)
            Exit Sub
        End If
        If IsNumeric(Campo.Text) Then
            ' A chosen code runs the field's own Validating handler; its CancelEventArgs is
            ' discarded, so focus is moved back here instead.
            Validar(Me, New CancelEventArgs)
            Campo.Focus()
        End If
    End Sub

    Private Sub lkb_Produto_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Produto.LinkClicked
        Abrir_Cadastro(txt_Produto, frm_Materiais, AddressOf txt_Produto_Validating)
    End Sub

    Private Sub lkb_CME_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_CME.LinkClicked
        Abrir_Cadastro(txt_CME, frm_CME, AddressOf txt_CME_Validating)
    End Sub

    Private Sub lkb_Vendedor_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Vendedor.LinkClicked
        Abrir_Cadastro(txt_Vendedor, frm_Vendedor, AddressOf txt_Vendedor_Validating)
    End Sub

    Private Sub lkb_Lote_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Lote.LinkClicked
        Abrir_Cadastro(txt_Lote, frm_Lotes, AddressOf txt_Lote_Validating)
    End Sub

#End Region

#Region "CAMPOS DE PESQUISA"

    ''' <summary>
    ''' Descrição do código pela consulta Sql (um "?" para o código). Código não numérico limpa a
    ''' descrição (com erro quando obrigatório); código sem registro prende o foco no campo.
    ''' </summary>
    Private Sub Valida_Codigo(ByVal Campo As TextBox, ByVal Rotulo As Label, ByVal Ds_Campo As String, ByVal Sql As String,
                              ByVal X_Obrigatorio As Boolean, ByVal e As CancelEventArgs)
        Try
            ' A field showing txt_DescCampo is skipped only when that text is not empty, so an
            ' empty field always goes on to the numeric check.
            If Campo.Text = txt_DescCampo AndAlso Campo.Text <> "" Then Exit Sub

            ' Blank or non-numeric text clears the label and raises an error only when the field
            ' is mandatory; focus may still leave.
            If Not IsNumeric(Campo.Text) Then
                Rotulo.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, Campo, If(X_Obrigatorio, "Código do " & Ds_Campo & " é Obrigatório.", ""), ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando " & Ds_Campo & "."
            ' Paints the status text before the lookup runs.
            Application.DoEvents()

            ' The single ? in Sql gets the code as Long; Nothing means no row was found.
            Dim Descricao As Object = Busca_Valor_Parametros(Sql, CLng(Campo.Text))
            If Descricao Is Nothing Then
                Rotulo.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, Campo, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                ' An unknown code keeps focus in the field.
                e.Cancel = True
            Else
                Rotulo.Text = CStr(Descricao)
                ' A found code shows its description and clears any earlier error.
                Provider_Erro(frm_Principal.ErrorProvider, Campo, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Vendedor_GotFocus(sender As Object, e As EventArgs) Handles txt_Vendedor.GotFocus
        ComFocus(Me, txt_Vendedor, "Código do Vendedor.", 0)
    End Sub

    Private Sub txt_Vendedor_LostFocus(sender As Object, e As EventArgs) Handles txt_Vendedor.LostFocus
        SemFocus(Me, txt_Vendedor, 1)
    End Sub

    Private Sub txt_Vendedor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Vendedor.KeyPress
        ' The typed key is replaced by the character whose code Numeros returns for it.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Vendedor_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Vendedor.KeyDown
        ' The search key on the field opens the same search as the button.
        If e.KeyCode = Cd_Campo_Pesq Then btn_Vendedor_Click(sender, e)
    End Sub

    Private Sub txt_Lote_GotFocus(sender As Object, e As EventArgs) Handles txt_Lote.GotFocus
        ComFocus(Me, txt_Lote, "Código do Lote.", 0)
    End Sub

    Private Sub txt_Lote_LostFocus(sender As Object, e As EventArgs) Handles txt_Lote.LostFocus
        SemFocus(Me, txt_Lote, 1)
    End Sub

    Private Sub txt_Lote_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Lote.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Lote_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Lote.KeyDown
        If e.KeyCode = Cd_Campo_Pesq Then btn_Lote_Click(sender, e)
    End Sub

    ''' <summary>O lote do item (SEL_LOTES), conferido depois pelo serviço de lotes (ValidarLote).</summary>
    Private Sub txt_Lote_Validating(sender As Object, e As CancelEventArgs) Handles txt_Lote.Validating
        Valida_Codigo(txt_Lote, lbl_Lote, "Lote", "SELECT DS_LOTE FROM DBO.SEL_LOTES WHERE CD_LOTE = ?", False, e)
        ' The lot-service check runs only when the lookup passed and lot, CME and
        ' frm_Outras_Notas' note code are all numeric; a failed check holds focus.
        If Not e.Cancel AndAlso IsNumeric(txt_Lote.Text) AndAlso IsNumeric(txt_CME.Text) AndAlso IsNumeric(frm_Outras_Notas.txt_Codigo.Text) Then
            If Not ValidarLote(False) Then e.Cancel = True
        End If
    End Sub

    Private Sub txt_Tipo_Acesso_GotFocus(sender As Object, e As EventArgs) Handles txt_Tipo_Acesso.GotFocus
        ComFocus(Me, txt_Tipo_Acesso, "Código do Tipo de Acesso.", 1)
    End Sub

    Private Sub txt_Tipo_Acesso_LostFocus(sender As Object, e As EventArgs) Handles txt_Tipo_Acesso.LostFocus
        SemFocus(Me, txt_Tipo_Acesso, 1)
    End Sub

    Private Sub txt_Tipo_Acesso_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Tipo_Acesso.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Tipo_Acesso_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Tipo_Acesso.KeyDown
        If e.KeyCode = Cd_Campo_Pesq Then btn_Tipo_Acesso_Click(sender, e)
    End Sub

    Private Sub txt_Tipo_Acesso_Validating(sender As Object, e As CancelEventArgs) Handles txt_Tipo_Acesso.Validating
        ' Whether an empty code is an error comes from X_Obrigatorio_Tipo_Acesso.
        Valida_Codigo(txt_Tipo_Acesso, lbl_Tipo_Acesso, "Tipo de Acesso", "SELECT DS_TIPO_ACESSO FROM DBO.TBL_TIPO_ACESSOS WHERE CD_TIPO_ACESSO = ?", X_Obrigatorio_Tipo_Acesso, e)
    End Sub

    Private Sub txt_Finalidade_Saida_GotFocus(sender As Object, e As EventArgs) Handles txt_Finalidade_Saida.GotFocus
        ComFocus(Me, txt_Finalidade_Saida, "Código da Finalidade de Saída.", 1)
    End Sub

    Private Sub txt_Finalidade_Saida_LostFocus(sender As Object, e As EventArgs) Handles txt_Finalidade_Saida.LostFocus
        SemFocus(Me, txt_Finalidade_Saida, 1)
    End Sub

    Private Sub txt_Finalidade_Saida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Finalidade_Saida.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Finalidade_Saida_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Finalidade_Saida.KeyDown
        If e.KeyCode = Cd_Campo_Pesq Then btn_Finalidade_Saida_Click(sender, e)
    End Sub

    Private Sub txt_Finalidade_Saida_Validating(sender As Object, e As CancelEventArgs) Handles txt_Finalidade_Saida.Validating
        ' Whether an empty code is an error comes from X_Obrigatorio_Finalidade_Saida.
        Valida_Codigo(txt_Finalidade_Saida, lbl_Finalidade_Saida, "Finalidade de Saída", "SELECT DS_FINALIDADE_SAIDA FROM DBO.TBL_FINALIDADE_SAIDA WHERE CD_FINALIDADE_SAIDA = ?", X_Obrigatorio_Finalidade_Saida, e)
    End Sub

    Private Sub txt_Tecnico_GotFocus(sender As Object, e As EventArgs) Handles txt_Tecnico.GotFocus
        ComFocus(Me, txt_Tecnico, "Código do Técnico.", 1)
    End Sub

    Private Sub txt_Tecnico_LostFocus(sender As Object, e As EventArgs) Handles txt_Tecnico.LostFocus
        SemFocus(Me, txt_Tecnico, 1)
    End Sub

    Private Sub txt_Tecnico_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Tecnico.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Tecnico_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Tecnico.KeyDown
        If e.KeyCode = Cd_Campo_Pesq Then btn_Tecnico_Click(sender, e)
    End Sub

    ''' <summary>
    ''' The text from Get_Filtro_Entidade_Filial is concatenated after X_FUNCIONARIO = 1, inside the
    ''' same WHERE.
    ''' </summary>
    Private Sub txt_Tecnico_Validating(sender As Object, e As CancelEventArgs) Handles txt_Tecnico.Validating
        ' Só as entidades marcadas como funcionário são técnicos.
        Valida_Codigo(txt_Tecnico, lbl_Tecnico, "Técnico", "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = ? AND X_FUNCIONARIO = 1" & Get_Filtro_Entidade_Filial(Me), X_Obrigatorio_Tecnico, e)
    End Sub

    Private Sub txt_Protocolo_ISP_Validating(sender As Object, e As CancelEventArgs) Handles txt_Protocolo_ISP.Validating
        ' Only the error icon is set; an empty protocol never holds focus.
        If X_Obrigatorio_Protocolo_ISP AndAlso Trim(txt_Protocolo_ISP.Text) = "" Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_Protocolo_ISP, "O Protocolo ISP é Obrigatório.", ErrorIconAlignment.MiddleLeft)
        Else
            Provider_Erro(frm_Principal.ErrorProvider, txt_Protocolo_ISP, "", ErrorIconAlignment.MiddleLeft)
        End If
    End Sub

    Private Sub txt_OBS_GotFocus(sender As Object, e As EventArgs) Handles txt_OBS.GotFocus
        ComFocus(Me, txt_OBS, "Informações Adicionais do Produto. [NF-e]", 0)
    End Sub

    Private Sub txt_OBS_LostFocus(sender As Object, e As EventArgs) Handles txt_OBS.LostFocus
        SemFocus(Me, txt_OBS, 1)
    End Sub

    Private Sub txt_OBS_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_OBS.KeyDown
        ' Ctrl+Enter quebra a linha sem perguntar pela gravação.
        If e.Modifiers = Keys.Control Then Exit Sub

        ' Plain Enter asks before saving, with No as the default; Ctrl+Enter has already returned
        ' above.
        If e.KeyCode = Keys.Enter Then
            If MsgBox("Confirma Gravar o Item?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbYes Then
                Gravar(0)
            End If
        ElseIf e.KeyCode = Cd_Campo_Pesq Then
            ' The identification-code search needs a numeric product.
            If IsNumeric(txt_Produto.Text) Then
                frm_Nome = Me.Name
                Centra_Pesquisa(frm_PesqMateriais_Codigos_Identificacao, "frm_Materiais_Codigos_Identificacao", False, False)
            End If
        End If
    End Sub

    Private Sub txt_Motivo_VlUnitario_GotFocus(sender As Object, e As EventArgs) Handles txt_Motivo_VlUnitario.GotFocus
        ComFocus(Me, txt_Motivo_VlUnitario, "Motivo Valor Unitário Abaixo Valor Mínimo Permitido", 0)
    End Sub

    Private Sub txt_Motivo_VlUnitario_LostFocus(sender As Object, e As EventArgs) Handles txt_Motivo_VlUnitario.LostFocus
        SemFocus(Me, txt_Motivo_VlUnitario, 1)
    End Sub

    Private Sub txt_Motivo_VlUnitario_Validating(sender As Object, e As CancelEventArgs) Handles txt_Motivo_VlUnitario.Validating
        ' Placeholder text is skipped; any other blank is flagged, but focus is not held.
        If txt_Motivo_VlUnitario.Text = txt_DescCampo Then Exit Sub
        If Trim(txt_Motivo_VlUnitario.Text) = "" Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_Motivo_VlUnitario, "Motivo Valor Unitário é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Exit Sub
        End If
        Provider_Erro(frm_Principal.ErrorProvider, txt_Motivo_VlUnitario, "", ErrorIconAlignment.MiddleLeft)
    End Sub

#End Region

#Region "CAMPOS DE VALORES"

    ''' <summary>Campo de valor: só números e a vírgula decimal.</summary>
    Private Sub Campo_Valor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Aliquota_ICMS.KeyPress, txt_AliquotaFunrural.KeyPress,
        txtAliquotaSenar.KeyPress, txt_IOF.KeyPress, txt_VlAduaneiro.KeyPress, txt_VlDesconto.KeyPress, txt_PrDesconto.KeyPress,
        txtQuantidadeReal.KeyPress, txtVlCustoComplementar.KeyPress, txtValorAjusteCBS.KeyPress, txtValorAjusteIBS.KeyPress,
        txtValorTransferenciaCBS.KeyPress, txtValorTransferenciaIBS.KeyPress, txtEstornoCbs.KeyPress, txtEstornoIbs.KeyPress
        ' NumerosD receives the key and the current text of the active control, not of sender.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    ''' <summary>Campo de valor alterado: a tela é formatada e os totais do item refeitos.</summary>
    Private Sub Campo_Valor_Validating(sender As Object, e As CancelEventArgs) Handles txt_Aliquota_ICMS.Validating, txt_AliquotaFunrural.Validating,
        txt_IOF.Validating, txt_VlAduaneiro.Validating, txtQuantidadeReal.Validating, txtVlCustoComplementar.Validating,
        txtValorAjusteCBS.Validating, txtValorAjusteIBS.Validating, txtValorTransferenciaCBS.Validating, txtValorTransferenciaIBS.Validating,
        txtEstornoCbs.Validating, txtEstornoIbs.Validating, txtValorBaseICMSSubstRetido.Validating, txtValorICMSSubstRetido.Validating
        ' Shared by the listed value fields; Senar and the two discount fields have their own
        ' handlers, which also fill other values.
        Try
            If CType(sender, TextBox).Text = txt_DescCampo Then Exit Sub

            Formata_Campos()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Campo_Valor_LostFocus(sender As Object, e As EventArgs) Handles txt_Aliquota_ICMS.LostFocus, txt_AliquotaFunrural.LostFocus,
        txtAliquotaSenar.LostFocus, txt_IOF.LostFocus, txt_VlAduaneiro.LostFocus, txt_VlDesconto.LostFocus, txt_PrDesconto.LostFocus,
        txtQuantidadeReal.LostFocus
        ' Only these value fields get the leave-focus formatting; the other fields with Validating
        ' handlers are not listed here.
        SemFocus(Me, CType(sender, TextBox), 1)
    End Sub

    Private Sub txt_Aliquota_ICMS_GotFocus(sender As Object, e As EventArgs) Handles txt_Aliquota_ICMS.GotFocus
        ComFocus(Me, txt_Aliquota_ICMS, "Aliquota de ICMS.", 0)
    End Sub

    Private Sub txt_AliquotaFunrural_GotFocus(sender As Object, e As EventArgs) Handles txt_AliquotaFunrural.GotFocus
        ComFocus(Me, txt_AliquotaFunrural, "Aliquota de Funrural.", 0)
    End Sub

    Private Sub txtAliquotaSenar_GotFocus(sender As Object, e As EventArgs) Handles txtAliquotaSenar.GotFocus
        ComFocus(Me, txtAliquotaSenar, "Aliquota de Senar.", 0)
    End Sub

    Private Sub txt_IOF_GotFocus(sender As Object, e As EventArgs) Handles txt_IOF.GotFocus
        ComFocus(Me, txt_IOF, "Valor do IOF.", 0)
    End Sub

    Private Sub txt_VlAduaneiro_GotFocus(sender As Object, e As EventArgs) Handles txt_VlAduaneiro.GotFocus
        ComFocus(Me, txt_VlAduaneiro, "Valor Aduaneiro.", 0)
    End Sub

    Private Sub txt_PrDesconto_GotFocus(sender As Object, e As EventArgs) Handles txt_PrDesconto.GotFocus
        ComFocus(Me, txt_PrDesconto, "Percentual de Desconto.", 0)
    End Sub

    Private Sub txt_VlDesconto_GotFocus(sender As Object, e As EventArgs) Handles txt_VlDesconto.GotFocus
        ComFocus(Me, txt_VlDesconto, "Valor do Desconto.", 0)
    End Sub

    Private Sub txtQuantidadeReal_GotFocus(sender As Object, e As EventArgs) Handles txtQuantidadeReal.GotFocus
        ComFocus(Me, txtQuantidadeReal, "Quantidade Real.", 0)
    End Sub

    ''' <summary>Alíquota do Senar: vazia volta à da entidade ou da configuração de impostos.</summary>
    Private Sub txtAliquotaSenar_Validating(sender As Object, e As CancelEventArgs) Handles txtAliquotaSenar.Validating
        Try
            If txtAliquotaSenar.Text = txt_DescCampo Then Exit Sub

            ' Only a blank Senar rate with a numeric CME is refilled by ValidarAliquotaSenar
            ' before formatting.
            If Trim(txtAliquotaSenar.Text) = "" AndAlso IsNumeric(txt_CME.Text) Then ValidarAliquotaSenar()

            Formata_Campos()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>O percentual dá o valor do desconto sobre o total do item.</summary>
    Private Sub txt_PrDesconto_Validating(sender As Object, e As CancelEventArgs) Handles txt_PrDesconto.Validating
        Try
            If txt_PrDesconto.Text = txt_DescCampo Then Exit Sub

            ' Formatting runs first so CDbl reads the formatted text.
            Formata_Campos()

            ' Above 100%, both percent and value reset to 0 and focus is held.
            If CDbl(txt_PrDesconto.Text) > 100 Then
                MsgBox("Percentual de Desconto não pode ser Maior que 100%", vbExclamation, My.Application.Info.Title)
                txt_PrDesconto.Text = 0
                txt_VlDesconto.Text = 0
                Formata_Campos()
                e.Cancel = True
                Exit Sub
            End If

            ' Example: item total 200 and 10% give a discount value of 200 × 10 / 100 = 20;
            ' formatting then runs on the new value.
            txt_VlDesconto.Text = CDbl(ed_VlTotal.Text) * CDbl(txt_PrDesconto.Text) / 100
            Formata_Campos()
            Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto, "", ErrorIconAlignment.MiddleLeft)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>O valor do desconto, até o total do item, dá o percentual.</summary>
    Private Sub txt_VlDesconto_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlDesconto.Validating
        Try
            If txt_VlDesconto.Text = txt_DescCampo Then Exit Sub

            Formata_Campos()

            ' A value above the item total resets both fields to 0 and moves focus back, without
            ' cancelling validation.
            If CDbl(txt_VlDesconto.Text) > CDbl(ed_VlTotal.Text) Then
                MsgBox("Valor do Desconto não pode ser Maior que o Valor Total", vbExclamation, My.Application.Info.Title)
                txt_VlDesconto.Text = 0
                txt_PrDesconto.Text = 0
                txt_VlDesconto.Focus()
                Formata_Campos()
                Exit Sub
            End If

            ' A zero total skips the division and leaves the percent as it was. Example: 20 off
            ' 200 gives 20 / 200 × 100 = 10%.
            If CDbl(ed_VlTotal.Text) > 0 Then
                txt_PrDesconto.Text = CDbl(txt_VlDesconto.Text) / CDbl(ed_VlTotal.Text) * 100
            End If

            Formata_Campos()
            ' The two fields now agree, so errors on both are cleared.
            Provider_Erro(frm_Principal.ErrorProvider, txt_VlDesconto, "", ErrorIconAlignment.MiddleLeft)
            Provider_Erro(frm_Principal.ErrorProvider, txt_PrDesconto, "", ErrorIconAlignment.MiddleLeft)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>Competência de apuração no formato mês/ano, como Gravar a lê.</summary>
    Private Sub txtDataCompetenciaApuracao_Validating(sender As Object, e As CancelEventArgs) Handles txtDataCompetenciaApuracao.Validating
        ' An empty competence is accepted.
        If txtDataCompetenciaApuracao.Text = txt_DescCampo OrElse Trim(txtDataCompetenciaApuracao.Text) = "" Then Exit Sub

        Dim Partes As String() = txtDataCompetenciaApuracao.Text.Trim().Split("/"c)
        ' Needs exactly two numeric parts with a month from 1 to 12, and the year part is not
        ' range-checked. A month part of 13 fails, and a trailing slash leaves an empty,
        ' non-numeric second part.
        If Partes.Length = 2 AndAlso IsNumeric(Partes(0)) AndAlso IsNumeric(Partes(1)) AndAlso Val(Partes(0)) >= 1 AndAlso Val(Partes(0)) <= 12 Then
            Provider_Erro(frm_Principal.ErrorProvider, txtDataCompetenciaApuracao, "", ErrorIconAlignment.MiddleLeft)
        Else
            Provider_Erro(frm_Principal.ErrorProvider, txtDataCompetenciaApuracao, "Informe a Competência no formato MM/AAAA.", ErrorIconAlignment.MiddleLeft)
            ' Focus stays in the field until the format is right.
            e.Cancel = True
        End If
    End Sub

#End Region

End Class
