' Shows and manages one order-service configuration record. Load reads the user's permissions into
' TbPermissoes, ties TbConfiguracao_Pedidos to the connection and then calls Novo(0). Localizar
' loads the record whose code is in Codigo_Pesquisado by reopening that same recordset, and
' FormClosed finally releases it. KeyDown sends each shortcut key to the form's actions. The
' search shortcut shows the search form and then calls Localizar. A disabled btn_Editar is read
' throughout as "record being edited and not saved", which is why Novo, FormClosing and the search
' shortcut offer to save.
Partial Public Class frm_Ordem_Servico_Configuracoes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A zero code means no record was chosen, so the form is left untouched. The code is reset to
    ''' 0 as soon as the query opens, so a later call will not reload the same record unless a new
    ''' code is set first.
    ''' </summary>
    Private Sub Localizar()
        Try
            If Codigo_Pesquisado = 0 Then
                Exit Sub
            End If
            ' This runs before the query, so the values copied in below are written after
            ' Type_Cast(Me) and are not overwritten by it.
            Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            ' DoEvents lets the status bar repaint before the query blocks the UI thread.
            Application.DoEvents()

            Loading_Inicia(False)
            ' The inner Finally pairs Loading_Fim with Loading_Inicia even on the Exit Sub for a
            ' missing record or when a field conversion throws. The outer Catch still reports the
            ' exception.
            Try

            With TbConfiguracao_Pedidos
                Dim strSql As String = ""
                ' State 1 is ADO's open state. The recordset is reused on every search, so it must
                ' be closed before it can be opened with new SQL.
                If .State = 1 Then .Close()
                ' The numeric code is concatenated into the filter. For example, code 7 gives
                ' WHERE (CD_CONFIGURACAO = 7).
                strSql = "SELECT * FROM DBO.SEL_CONFIGURACOES_ORDEM_SERVICO WHERE (CD_CONFIGURACAO = " & Codigo_Pesquisado & ")"
                ' The recordset stays open after this method. It is closed only by Novo(2), the
                ' next search or the closing of the form.
                .Open(strSql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                Codigo_Pesquisado = 0
                strSql = String.Empty

                ' With no match, the Finally still runs, but Controla_Botoes(4) and the "Pronto."
                ' status are skipped. The status bar then keeps showing "Buscando Registro."
                If .RecordCount <= 0 Then
                    Exit Sub
                Else
                    ' Code columns are copied only when numeric, so a NULL leaves the text box as
                    ' it was instead of raising a conversion error.
                    If IsNumeric(.Fields("CD_CONFIGURACAO").Value) Then lbl_Cod.Text = .Fields("CD_CONFIGURACAO").Value
                    If IsNumeric(.Fields("CD_EMPRESA").Value) Then txt_Empresa.Text = .Fields("CD_EMPRESA").Value
                    If IsNumeric(.Fields("CD_FILIAL").Value) Then txt_Filial.Text = .Fields("CD_FILIAL").Value
                    If IsNumeric(.Fields("CD_STATUS_SITUACAO").Value) Then txt_Status_Situacao.Text = .Fields("CD_STATUS_SITUACAO").Value
                    If IsNumeric(.Fields("CD_STATUS_PADRAO").Value) Then txt_Status_Padrao.Text = .Fields("CD_STATUS_PADRAO").Value
                    If IsNumeric(.Fields("CD_SERIE_PADRAO_NF").Value) Then txt_Serie_Padrao_NF.Text = .Fields("CD_SERIE_PADRAO_NF").Value
                    If IsNumeric(.Fields("CD_SERIE_PADRAO_NFS").Value) Then txt_Serie_Padrao_NFS.Text = .Fields("CD_SERIE_PADRAO_NFS").Value
                    If IsNumeric(.Fields("CD_TIPO_DOCUMENTO_ENTRADA").Value) Then txt_TipoDoc_Entrada.Text = .Fields("CD_TIPO_DOCUMENTO_ENTRADA").Value
                    If IsNumeric(.Fields("CD_TIPO_DOCUMENTO_DEVOLUCAO").Value) Then txt_TipoDoc_Devolucao.Text = .Fields("CD_TIPO_DOCUMENTO_DEVOLUCAO").Value
                    If IsNumeric(.Fields("CD_CARTEIRA").Value) Then txt_Carteira.Text = .Fields("CD_CARTEIRA").Value
                    If IsNumeric(.Fields("CD_FORMA_PAGAMENTO").Value) Then txt_Forma_Pagamento.Text = .Fields("CD_FORMA_PAGAMENTO").Value

                    ' Dates are shown with the default string conversion of the field value.
                    If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                    If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                    ' These columns are converted without a null check, so a DBNull here throws
                    ' and stops loading at that field. Each stored number is used directly as the
                    ' item index: 0 selects the first item and 1 the second. The combo items must
                    ' therefore follow the order of the stored values, and an out-of-range number
                    ' throws.
                    cmb_Abre_Ordem_Servico.SelectedIndex = CInt(.Fields("NR_TELA_ORDEM_SERVICO_ABRIR").Value)
                    cmb_Exibir_OS_Cancelada.SelectedIndex = Convert.ToInt32(.Fields("X_EXIBIR_OS_CANCELADA").Value)
                    cmb_Validar_Estoque.SelectedIndex = Convert.ToInt32(.Fields("X_VALIDA_ESTOQUE").Value)
                    cmb_Validar_Estoque_Materia_Prima.SelectedIndex = Convert.ToInt32(.Fields("X_VALIDA_ESTOQUE_MATERIA_PRIMA").Value)
                    cmb_OBS_Transporte.SelectedIndex = Convert.ToInt32(.Fields("X_PERMITIR_ALTERAR_OBS_TRANSPORTE_OS_FATURADA").Value)
                    cmb_Validar_Pendencia_Financeira_NF.SelectedIndex = Convert.ToInt32(.Fields("X_VALIDAR_PENDENCIA_FINANCEIRA").Value)
                    Cmb_Importar_OBS_Item_OS_Para_NF.SelectedIndex = Convert.ToInt32(.Fields("X_IMPORTAR_OBS_ITEM_OS_PARA_NF").Value)
                    cmb_Obrigatorio_Informar_Cliente.SelectedIndex = Convert.ToInt32(.Fields("X_CLIENTE_OBRIGATORIO").Value)
                    cmb_Desativar_Situacao.SelectedIndex = Convert.ToInt32(.Fields("X_DESATIVAR_SITUACAO").Value)
                    cmb_Finalizar_OS_Gerar_Orcamento.SelectedIndex = Convert.ToInt32(.Fields("X_FINALIZAR_ORDEM_SERVICO_GERAR_ORCAMENTO").Value)
                    cmb_Tecnico_Vendedor.SelectedIndex = Convert.ToInt32(.Fields("X_TECNICO_VENDEDOR").Value)
                    cmb_Regra_Obs_Gerar_NF.SelectedIndex = Convert.ToInt32(.Fields("X_ATUALIZA_REGRA_OBS_GERAR_NF").Value)
                    cmb_Grava_Obs_Cadastro_Cliente_na_Obs_da_OS.SelectedIndex = Convert.ToInt32(.Fields("X_GRAVA_OBS_CADASTRO_CLIENTE_NA_OBS_DA_OS").Value)
                    cmb_Parcelas_DtEntrega.SelectedIndex = Convert.ToInt32(.Fields("X_GERAR_PARCELAS_DT_ENTREGA").Value)
                    cmb_Gerar_Anotacao_Agenda_Compromisso_Individual_Produto_Data_Entrega.SelectedIndex = Convert.ToInt32(.Fields("X_GERAR_ANOTACAO_AGENDA_COMPROMISSO_INDIVIDUAL_PRODUTO_DATA_ENTREGA").Value)
                    cmb_Validar_Estoque_Ordem_Servico.SelectedIndex = Convert.ToInt32(.Fields("X_VALIDA_ESTOQUE_QUANTIDADE_ORDEM_SERVICO_ANTERIOR").Value)
                    cmb_Gerar_OP_Somente_Produtos.SelectedIndex = Convert.ToInt32(.Fields("X_GERAR_ORDEM_PRODUCAO_SOMENTE_PRODUTOS").Value)
                    cmbVeiculoOsAgrupada.SelectedIndex = Convert.ToInt32(.Fields("X_GERAR_VEICULO_OS_AGRUPADA").Value)
                    cmbCalcularEstoqueDataEntrega.SelectedIndex = Convert.ToInt32(.Fields("X_CALCULAR_ESTOQUE_DATA_ENTREGA").Value)

                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                    Application.DoEvents()

                    ' The description columns are text, so only DBNull is tested. A NULL keeps
                    ' whatever the label already shows.
                    If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                    If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                    If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                    If Not IsDBNull(.Fields("DS_EMPRESA").Value) Then lbl_Empresa.Text = .Fields("DS_EMPRESA").Value
                    If Not IsDBNull(.Fields("DS_FILIAL").Value) Then lbl_Filial.Text = .Fields("DS_FILIAL").Value
                    If Not IsDBNull(.Fields("DS_STATUS_SITUACAO").Value) Then lbl_Status_Situacao.Text = .Fields("DS_STATUS_SITUACAO").Value
                    If Not IsDBNull(.Fields("DS_STATUS_PADRAO").Value) Then lbl_Status_Padrao.Text = .Fields("DS_STATUS_PADRAO").Value
                    If Not IsDBNull(.Fields("DS_SERIE_PADRAO_NF").Value) Then lbl_Serie_Padrao_NF.Text = .Fields("DS_SERIE_PADRAO_NF").Value
                    If Not IsDBNull(.Fields("DS_SERIE_PADRAO_NFS").Value) Then lbl_Serie_Padrao_NFS.Text = .Fields("DS_SERIE_PADRAO_NFS").Value
                    If Not IsDBNull(.Fields("DS_TIPO_DOCUMENTO_ENTRADA").Value) Then lbl_TipoDoc_Entrada.Text = .Fields("DS_TIPO_DOCUMENTO_ENTRADA").Value
                    If Not IsDBNull(.Fields("DS_TIPO_DOCUMENTO_DEVOLUCAO").Value) Then lbl_TipoDoc_Devolucao.Text = .Fields("DS_TIPO_DOCUMENTO_DEVOLUCAO").Value
                    If Not IsDBNull(.Fields("DS_CARTEIRA").Value) Then lbl_Carteira.Text = .Fields("DS_CARTEIRA").Value
                    If Not IsDBNull(.Fields("DS_FORMA_PAGAMENTO").Value) Then lbl_Forma_Pagamento.Text = .Fields("DS_FORMA_PAGAMENTO").Value
                End If
            End With
            Finally
                Loading_Fim(False)
            End Try

            ' txt_DescCampo is refreshed from the focused control so it holds that control's newly
            ' loaded text, not the text shown before the search.
            If ActiveControl IsNot Nothing Then
                txt_DescCampo = ActiveControl.Text
            End If

            Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' Every handler in the form reports errors the same way, with the message plus the
            ' name of the failing method.
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 0 is the interactive path: it respects a disabled btn_Novo and offers to save
    ''' pending edits. Comando 2 also closes the recordset. Any other value just resets the form and
    ''' the buttons.
    ''' </summary>
    Private Sub Novo(Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            ' Returning when btn_Novo is disabled also skips the reset, so the status bar keeps
            ' "Adicionando Novo Registro."
            If Comando = 0 Then
                If Not btn_Novo.Enabled Then Exit Sub
                ' AndAlso asks only while btn_Editar is disabled. Answering No discards the edits,
                ' because Type_Cast runs next.
                If btn_Editar.Enabled = False AndAlso MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                    Call Gravar(0)
                End If
            End If

            If Comando = 2 Then
                ' Closing here means the next Localizar finds the recordset already closed and
                ' opens it directly.
                If TbConfiguracao_Pedidos.State = 1 Then TbConfiguracao_Pedidos.Close()
            End If

            Type_Cast(Me)
            Controla_Botoes(1)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Each recordset is closed only if open, then the reference is dropped before Libera_Form
    ''' runs.
    ''' </summary>
    Private Sub frm_Ordem_Servico_Configuracoes_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbConfiguracao_Pedidos.State = 1 Then TbConfiguracao_Pedidos.Close()
            TbConfiguracao_Pedidos = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Call Libera_Form(Me)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Ordem_Servico_Configuracoes_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Users without change permission skip both the prompt and the error check, so their
            ' form always closes.
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    ' DefaultButton3 makes Cancel the default, so pressing Enter keeps the form
                    ' open with the edits intact.
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton3 + MsgBoxStyle.YesNoCancel, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Call Gravar(0)
                        Case MsgBoxResult.No
                            Call frm_Principal.ErrorProvider.Clear()
                            ' On No, the form disposes itself only when the MDI parent is closing.
                            If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()
                    End Select
                End If

                ' This runs after Yes or No, so errors left on the ErrorProvider after Gravar(0)
                ' keep the form open. Cancel has already exited above.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Ordem_Servico_Configuracoes_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            ' Every shortcut applies only without Shift. e.Handled stays False, so the key is not
            ' marked as consumed.
            If e.KeyCode = Cd_Novo And e.Shift = False Then
                e.Handled = False
                Call Novo(0)
                If txt_Empresa.Enabled Then txt_Empresa.Focus()
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = False Then
                e.Handled = False
                Call Gravar(0)
            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = False Then
                e.Handled = False

                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        ' The save prompt appears only for users with change permission, while
                        ' editing, and when Verifica_Localizar accepts the current code. No clears
                        ' the ErrorProvider so the check below lets the search go on.
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_CONFIGURACOES_ORDEM_SERVICO", "CD_CONFIGURACAO", 0) Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Call Gravar(0)
                            Else
                                Call frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If

                ' Validation errors left by Gravar(0) cancel the search before the search form
                ' opens.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then Exit Sub

                ' frm_Nome is set before the search form is shown.
                frm_Nome = Me.Name

                Centra_Pesquisa(frm_PesqOrdem_Servico_Configuracoes, "frm_Ordem_Servico_Configuracoes", False, False)
                ' Localizar runs after Centra_Pesquisa returns and loads nothing unless
                ' Codigo_Pesquisado was set to a non-zero code.
                Call Localizar()
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = False Then
                e.Handled = False
                Call Relatorio()
            ElseIf e.KeyCode = Cd_Editar And e.Shift = False Then
                e.Handled = False
                Call Alterar()
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = False Then
                e.Handled = False
                Call Excluir()
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = False Then
                e.Handled = False
                ' Focus moves to the first field before Cancelar runs.
                If txt_Empresa.Enabled Then txt_Empresa.Focus()
                Call Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_CONFIGURACOES_ORDEM_SERVICO", "SEL_CONFIGURACOES_ORDEM_SERVICO")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Ordem_Servico_Configuracoes_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Each key press on the form is passed to Enter_Tab.
            Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Ordem_Servico_Configuracoes_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Try
            ' Permissions are loaded first because FormClosing and the search shortcut read
            ' TbPermissoes fields.
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)

            With TbConfiguracao_Pedidos
                ' The connection and the client cursor location are set once here, and Localizar
                ' only changes the SQL on each open.
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With
            ' The flag is read once per load, so a change to the system setting takes effect only
            ' when the form is reopened.
            validarFiliaisCarteiraPagamento = retornarValorConsulta(Of Boolean)("SELECT X_VALIDAR_CLIENTES_FILIAL FROM TBL_CONFIGURACOES_PADRAO_SISTEMA", False, False)
            ' Novo(0) leaves the form ready for a new record, but only if btn_Novo is enabled at
            ' this point.
            Call Novo(0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
