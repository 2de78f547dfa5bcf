' Runs a requisition entry form mostly from the keyboard. The KeyDown handler maps configured key
' codes to the form's actions: new, save, search, print, edit, delete, cancel, table info and
' exit. Each toolbar button only replays its matching key through SendKeys, so a click and a
' shortcut take the same branch. Load binds three ADODB recordsets to the shared connection and
' copies requisition, user and system settings into form fields. Shown then checks that a
' requisition configuration exists for the current company and branch before it locates a record
' or starts a new one. The client, branch and issue date handlers show focus hints, filter typed
' keys and, on validation, look codes up in the database, setting or clearing icons on the main
' form's ErrorProvider.
Imports ADODB

Partial Public Class frm_Requisicao_Simplificada
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every branch needs e.Shift to be False (0), so a Shift combination never triggers an action.
    ''' e.Handled stays False, so the key still reaches the focused control. The Cd_ values are
    ''' shared key codes. The buttons below send these same codes, so changing one constant moves
    ''' both the shortcut and the button.
    ''' </summary>
    Private Sub frm_Requisicao_Simplificada_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Call Novo(0)
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Call Gravar(0)
            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False
                ' Before opening the search, a user with X_ALTERAR permission is offered a save
                ' while btn_Editar is disabled, but only if the current code already exists in
                ' TBL_REQUISICAO. Declining clears the main ErrorProvider, so pending field errors
                ' do not block the check below.
                If TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso Not btn_Editar.Enabled Then
                    If Verifica_Localizar(lbl_Cod.Text, "TBL_REQUISICAO", "CD_REQUISICAO", 0) Then
                        If MsgBox("Salvar Registro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbYes Then
                            Call Gravar(0)
                        Else
                            frm_Principal.ErrorProvider.Clear()
                        End If
                    End If
                End If
                ' When Verifica_ErrorProvider returns True for this form, the search is abandoned.
                ' An error icon left by a failed save or an unanswered field therefore keeps the
                ' user on the current record.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then Exit Sub
                ' frm_Nome is shared state set to this form's name before the search dialog opens.
                ' The row position values iTopRow and Linha_Atual are reset to 0 before Localizar
                ' loads the chosen requisition.
                frm_Nome = Me.Name
                Call Centra_Pesquisa(frm_PesqRequisicao, "frm_Requisicao_Simplificada", False, False)
                iTopRow = 0
                Linha_Atual = 0
                Call Localizar()
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Call Relatorio()
            ElseIf e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Call Alterar()
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Call Excluir()
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                ' Focus goes back to the client box only when that box is enabled, and only then
                ' does Cancelar run.
                If txt_Cliente.Enabled = True Then txt_Cliente.Focus()
                Call Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                ' Shows table details using both the base table and the selection view name for
                ' requisitions.
                Call Informacao_Tabelas(Me, "TBL_REQUISICAO", "SEL_REQUISICAO")

            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Call Me.Close()
            End If
        Catch Ex As Exception
            ' Every handler reports errors this way: the exception message, a line break and the
            ' current method's name, passed with the form name to Trata_Erros, so the report shows
            ' which event failed.
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Requisicao_Simplificada_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Passes every key press on the form to Enter_Tab together with the form itself.
            ' Because Enter_Tab gets the form, its handling of the key applies to all controls,
            ' not just one.
            Call Enter_Tab(Me, e)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Novo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            ' Busca_Descricao_Tecla turns the key code into its SendKeys name, and braces are
            ' added around it; a description of F2 would give "{F2}". The keystroke is queued to
            ' the active window and lands in KeyDown above, so the button runs exactly the
            ' shortcut's code.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            ' frm_Chamou is set only on this button path; pressing the search shortcut directly
            ' leaves it with whatever value it held before.
            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Requisicao_Simplificada_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            Dim xValida As Boolean = False

            ' Busca_Count is filtered by the global Codigo_Empresa and Codigo_Filial. A count of 0
            ' or less means this branch has no requisition configuration: the user is told which
            ' menu to use and the form is disposed.
            If Busca_Count("TBL_CONFIGURACOES_REQUISICAO", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial) <= 0 Then
                MsgBox("Atenção!" & vbCrLf & vbCrLf &
                       "Não existe CONFIGURAÇÃO gravada para as requisições na FILIAL ATUAL." & vbCrLf & vbCrLf &
                       "Favor acessar menu: [ Estoque \ Requisições \ Configurações ] para configurar.", MsgBoxStyle.Information, My.Application.Info.Title)

                ' xValida marks the disposed case so the code below never tries to load or reset a
                ' record on that form.
                xValida = True

                Me.Dispose()
            End If

            If Not xValida Then
                ' "CHAMOU_CADASTRO" in frm_Nome means the caller wants a known record shown.
                ' Localizar runs only for a positive Codigo_Pesquisado; with 0 the form stays as
                ' loaded. Any other frm_Nome value starts a blank requisition through Novo(0).
                Select Case frm_Nome
                    Case "CHAMOU_CADASTRO"
                        If Codigo_Pesquisado > 0 Then
                            Call Localizar()
                        End If
                    Case Else
                        Call Novo(0)
                End Select
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Requisicao_Simplificada_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Operations and permissions come first. TbPermissoes, filled here, is read by the
            ' search shortcut's X_ALTERAR check in KeyDown.
            Call Get_Operacoes_Requisicao(Me, cmb_Operacao)
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)

            ' Connection and cursor location are set before any Open, because ADO accepts a cursor
            ' location change only on a closed recordset. A client-side cursor also lets
            ' RecordCount report the real row count.
            TbRequisicao.ActiveConnection = CnBanco
            TbRequisicao.CursorLocation = CursorLocationEnum.adUseClient

            TbRequisicaoItens.ActiveConnection = CnBanco
            TbRequisicaoItens.CursorLocation = CursorLocationEnum.adUseClient

            TbRequisicao_Total.ActiveConnection = CnBanco
            TbRequisicao_Total.CursorLocation = CursorLocationEnum.adUseClient

            Dim dtConfig As New DataSet
            dtConfig = Get_Configuracoes_Requisicao()

            ' Both checks guard against an empty result: with no table or no row, these default
            ' fields keep their earlier values. ToString turns a DBNull column into an empty
            ' string instead of raising an error.
            If dtConfig.Tables.Count > 0 Then
                If dtConfig.Tables(0).Rows.Count > 0 Then
                    ' Only row 0 is read, so one configuration row is expected for the current
                    ' company and branch.
                    Me.X_Gerar_Item_OS = dtConfig.Tables(0).Rows(0).Item("X_GERAR_ITEM_ORDEM_SERVICO_VINCULADA").ToString
                    Me.Cod_Carteira_Padrao = dtConfig.Tables(0).Rows(0).Item("CD_CARTEIRA").ToString
                    Me.Cod_FrPagto_Padrao = dtConfig.Tables(0).Rows(0).Item("CD_FORMA_PAGAMENTO").ToString
                    Me.Cod_Frete_Padrao = dtConfig.Tables(0).Rows(0).Item("CD_FRETE").ToString
                    Me.Cod_PrEntrega_Padrao = dtConfig.Tables(0).Rows(0).Item("CD_PRAZO_ENTREGA").ToString
                    Me.Cod_Cliente_Padrao = dtConfig.Tables(0).Rows(0).Item("CD_CLIENTE_PADRAO").ToString
                    Me.Cod_Vendedor_Padrao = dtConfig.Tables(0).Rows(0).Item("CD_VENDEDOR_PADRAO").ToString
                    Me.Ds_Cliente_Padrao = dtConfig.Tables(0).Rows(0).Item("DS_CLIENTE_PADRAO").ToString
                    Me.Ds_Vendedor_Padrao = dtConfig.Tables(0).Rows(0).Item("DS_VENDEDOR_PADRAO").ToString
                    X_Gravar_Item_Requisicao_Pesquisa = dtConfig.Tables(0).Rows(0).Item("X_GRAVAR_ITENS_PESQUISA").ToString
                    X_Valida_Estoque = dtConfig.Tables(0).Rows(0).Item("X_VALIDA_ESTOQUE").ToString
                End If
            End If

            Dim dtConfigUsuario As New DataSet
            ' User settings are read the same way. An empty result leaves these flags unchanged.
            dtConfigUsuario = Get_Configuracoes_Usuario()

            If dtConfigUsuario.Tables.Count > 0 Then
                If dtConfigUsuario.Tables(0).Rows.Count > 0 Then
                    X_Bloquear_Janela_Orcamento = dtConfigUsuario.Tables(0).Rows(0).Item("X_BLOQUEAR_TELA_REQUISICAO_AUTORIZACAO_PENDENTE").ToString
                    X_Altera_Valor_Requisicao = dtConfigUsuario.Tables(0).Rows(0).Item("X_ALTERA_VALOR_REQUISICAO").ToString
                    X_Altera_Requisicao_Parcial = dtConfigUsuario.Tables(0).Rows(0).Item("X_ALTERA_REQUISICAO_PARCIAL").ToString
                    X_Permitir_Alterar_Carteira_Requisicao = dtConfigUsuario.Tables(0).Rows(0).Item("X_PERMITIR_ALTERAR_CARTEIRA_REQUISICAO").ToString
                    X_Permitir_Alterar_Forma_Pgto_Requisicao = dtConfigUsuario.Tables(0).Rows(0).Item("X_PERMITIR_ALTERAR_FORMA_PGTO_REQUISICAO").ToString
                End If
            End If

            Dim dtConfigPadrao As New DataSet
            dtConfigPadrao = Get_Configuracoes_Padrao_Sistema()

            If dtConfigPadrao.Tables.Count > 0 Then
                If dtConfigPadrao.Tables(0).Rows.Count > 0 Then
                    X_Pesquisa_Cod_Identificacao_Vinculado = dtConfigPadrao.Tables(0).Rows(0).Item("X_PESQUISA_CODIGO_IDENTIFICACAO_VINCULADOS").ToString
                    ' Unlike the other values, this one is assigned without ToString, so its
                    ' conversion follows the declared type of validarFiliaisCarteiraPagamento.
                    Me.validarFiliaisCarteiraPagamento = dtConfigPadrao.Tables(0).Rows(0).Item("X_VALIDAR_CLIENTES_FILIAL")
                End If
            End If

            ' Branch settings load after the requisition, user and system defaults, so they are
            ' read once those values are in place.
            Call Carrega_Configuracoes_Filial()

            ' Resetting the change flag after all loading means nothing done during Load counts as
            ' a user edit to values.
            X_Alterou_Valores = False
            Call Alinha_Header()

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Cliente_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Cliente.GotFocus
        ' Shows the hint text for the client box while it has focus; SemFocus below undoes it when
        ' focus leaves.
        Call ComFocus(Me, txt_Cliente, "Código do Cliente.", 1)
    End Sub

    Private Sub txt_Cliente_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Cliente.LostFocus
        Call SemFocus(Me, txt_Cliente, 1)
    End Sub

    Private Sub txt_Cliente_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Cliente.KeyPress
        ' Each typed character is passed through Letras with True and replaced by its result, so
        ' the box only receives what Letras returns.
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub

    Private Sub txt_Cliente_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Cliente.Validating
        Try
            Dim SQL As String

            ' When the box still holds the shared text txt_DescCampo, no lookup or error marking
            ' happens.
            If txt_Cliente.Text = txt_DescCampo Then Exit Sub

            ' A numeric code is looked up directly. Any other text, including a name fragment,
            ' goes to the entity search dialog in the Else branch.
            If IsNumeric(txt_Cliente.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Cliente."
                ' DoEvents lets the status bar text paint before the blocking query runs.
                Application.DoEvents()

                Dim TbCliente As New Recordset
                With TbCliente
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The entity view is queried by exact code, and only the first row is used for
                    ' the caption.
                    SQL = "SELECT CD_ENTIDADE, DS_ENTIDADE, DS_CIDADE, DS_UF" &
                        " FROM DBO.SEL_ENTIDADES_PESQUISA" &
                        " WHERE CD_ENTIDADE = " & txt_Cliente.Text

                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbCliente, SQL)
                    SQL = ""

                    ' No match puts an error icon on the box but does not set e.Cancel, so focus
                    ' may still leave the field.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                    Else
                        ' The caption is built as name, two spaces, dash, two spaces, then
                        ' city/state, for example "NAME  -  CITY/UF". The client's default data is
                        ' then loaded through Get_Dados_Padrao_Cliente.
                        lbl_Cliente.Text = .Fields("DS_ENTIDADE").Value & "  -  " & .Fields("DS_CIDADE").Value & "/" & .Fields("DS_UF").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "", ErrorIconAlignment.MiddleLeft)

                        Call Get_Dados_Padrao_Cliente()
                    End If

                    ' The recordset is closed and released inside the handler, so each validation
                    ' opens a fresh query.
                    .Close()
                End With
                TbCliente = Nothing
            Else
                If txt_Cliente.Text <> "" Then
                    frm_Nome = Me.Name
                    ' After the search dialog returns, the box is checked again. If it now holds a
                    ' numeric code, the client's defaults are loaded; otherwise the text and
                    ' caption are cleared and the field is marked as required.
                    Call Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
                    If Not IsNumeric(txt_Cliente.Text) Then
                        txt_Cliente.Text = ""
                        lbl_Cliente.Text = ""
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                    Else
                        Call Get_Dados_Padrao_Cliente()
                    End If
                Else
                    ' An empty box clears the caption and marks the client as required; this is
                    ' also without cancelling validation.
                    lbl_Cliente.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Fornecedor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Cliente.Click
        Try
            frm_Nome = Me.Name
            ' Opens the same entity search as the validation path. Defaults are loaded only when
            ' the box holds a numeric code afterwards, so cancelling the search leaves the current
            ' client data untouched.
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
            If IsNumeric(txt_Cliente.Text) Then Call Get_Dados_Padrao_Cliente()
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Filial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Filial.GotFocus
        Try
            Call Procedures.ComFocus(Me, txt_Filial, "Código da Filial.", 1)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Filial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Filial.LostFocus
        Try
            Call Procedures.SemFocus(Me, txt_Filial, 1)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Filial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Filial.KeyPress
        ' The typed character is sent to Numeros as its numeric code, and the code returned is
        ' converted back into the key the box receives.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Filial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Filial.Validating
        Try
            Dim SQL As String

            ' An empty branch code is flagged before the txt_DescCampo check, so a blank box is
            ' always reported as required.
            If txt_Filial.Text = "" Then
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            If txt_Filial.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Filial.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                Application.DoEvents()

                Dim TbFilial As New Recordset
                With TbFilial
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The branch must belong to the current company (Codigo_Empresa); the same
                    ' branch number under another company is not accepted.
                    SQL = "SELECT DS_FILIAL" &
                        " FROM DBO.TBL_EMPRESAS_FILIAIS" &
                        " WHERE CD_FILIAL = " & txt_Filial.Text & " AND" &
                        " CD_EMPRESA = " & Codigo_Empresa
                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbFilial, SQL)
                    SQL = ""

                    ' Unlike the client lookup, an unknown branch sets e.Cancel, which keeps focus
                    ' in the box until a valid code is entered.
                    If .RecordCount = 0 Then
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Filial.Text = .Fields("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With
                TbFilial = Nothing
            Else
                ' Non-numeric text clears the caption and marks the field as required, but
                ' validation is not cancelled.
                lbl_Filial.Text = ""
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtEmissao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtEmissao.GotFocus
        Try
            ' The issue date hint is shown with 0 as the last argument, while leaving focus below
            ' passes 1, unlike the other fields, which use 1 for both.
            Call Procedures.ComFocus(Me, txt_DtEmissao, "Data de Emissão.", 0)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtEmissao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtEmissao.LostFocus
        Try
            Call Procedures.SemFocus(Me, txt_DtEmissao, 1)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtEmissao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtEmissao.KeyPress
        ' Filters issue date keys the same way as the branch box: each character is replaced by
        ' whatever Numeros returns for its code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

End Class
