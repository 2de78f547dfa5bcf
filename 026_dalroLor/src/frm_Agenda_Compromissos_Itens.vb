''' <summary>
''' Edits one appointment row of TBL_AGENDA_COMPROMISSOS through ADO recordsets on the shared
''' CnBanco connection, with create, edit, delete, copy, search and print. Toolbar buttons only send
''' their shortcut key, and the form's KeyDown handler dispatches to Novo, Gravar, Localizar,
''' Alterar, Excluir, Cancelar and Relatorio. The screen's mode lives in button states set by
''' Controla_Botoes: a disabled btn_Editar means a new or edited record is pending, and Gravar,
''' Novo, Relatorio and FormClosing test for it. Load must fetch TbPermissoes before calling
''' Novo(0). Shown reads the shared frm_Nome to prefill fields from a calling form and keeps it so
''' Gravar can link the saved row back to that form's record.
''' </summary>
Public Class frm_Agenda_Compromissos_Itens

#Region "Variáveis"

    ''' <summary>
    ''' Recordset shared by Gravar and Localizar. Load gives it CnBanco and a client-side cursor.
    ''' Localizar opens it on the SEL_AGENDA_COMPROMISSOS view and Gravar reopens it on the base
    ''' table before writing. Novo(2) and FormClosed close it, so any method that opens it first
    ''' checks State.
    ''' </summary>
    Private TbAgenda As New ADODB.Recordset

    ''' <summary>
    ''' Holds the current user's rights for this form, loaded by Get_Permissao_Usuario in Load.
    ''' Controla_Botoes, Relatorio, FormClosing and KeyDown read its X_INCLUIR, X_ALTERAR and
    ''' X_EXCLUIR fields, so it must be filled before any of them runs.
    ''' </summary>
    Private TbPermissoes As New ADODB.Recordset

    ''' <summary>
    ''' Name of the form that opened this screen, copied from frm_Nome in Shown. Gravar switches on
    ''' it to fill the link column for that form's record, such as CD_PEDIDO or CD_ORCAMENTO. The
    ''' search shortcut sets it to an empty string so that saving a record found through search does
    ''' not link it again.
    ''' </summary>
    Private frm_Detalhamento As String

    ''' <summary>
    ''' Per-user setting read in Load. When False, Controla_Botoes(1) disables the assigned-user
    ''' controls, so a new appointment keeps the logged-in user that it fills in.
    ''' </summary>
    Dim X_Cria_Compromisso_Outro_Usuario As Boolean

    ''' <summary>
    ''' Event code set through SetCamposClienteEventos when the form is opened from
    ''' frm_Clientes_Eventos. When greater than zero, Gravar writes it to CD_EVENTO and closes the
    ''' form right after a successful save.
    ''' </summary>
    Public cdEvento As Integer

#End Region

#Region "Rotinas do Sistema"

    '------------------------------------------------------------
    'Rotina Para Carregar as Imagens do ToolBar Principal
    '------------------------------------------------------------
    Private Sub Carrega_Imagens()
        Try
            ' The toolbar uses the main form's shared ImageList, and each button takes a fixed
            ' position in it. Positions 0 to 9 follow the button order, so reordering img_Menus
            ' changes these icons.
            bar_Menu.ImageList = frm_Principal.img_Menus
            btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            ' The copy button jumps to position 31 instead of continuing the sequence from 0 to 9.
            btn_Copiar.Image = frm_Principal.img_Menus.Images(31)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                         "Natureza do Evento: " & CStr(System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub

    '------------------------------------------------------------
    'Rotina para Controlar os Botões do ToolBar Principal
    '------------------------------------------------------------
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            ' The status text is set and DoEvents runs before the work starts, so the message is
            ' painted while the buttons are reconfigured.
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            System.Windows.Forms.Application.DoEvents()
            '--------------------------------------------
            'Verifica se o Usuário Tem Permissão de Acesso ao Form.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                'Trava Todos os Componentes do Form.
                Call Habilita_Campo(2, Me)
                'Desabilita Botões de Manipulação de Dados.
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
                '--------------------------------------------
                'Verifica o Comando Solicitado Para Tomar as Ações a seguir.
            Else
                ' Comando 1 prepares a new record, 3 enters edit mode on a loaded record, and 4
                ' shows a saved record read-only. Any other value only updates the status text.
                Select Case Comando
                    Case 1
                        ' Without X_INCLUIR the new-record screen stays locked, but btn_Novo and
                        ' btn_Editar are still disabled below, so the form remains in the pending
                        ' state that other methods test.
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            ' Excluir is enabled in new mode so that the delete key can discard an
                            ' unsaved entry: Excluir's non-numeric branch asks "Cancelar
                            ' Cadastro?" instead of deleting.
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        ' A disabled btn_Editar is the marker for "record pending". Gravar, Novo,
                        ' Relatorio, FormClosing and the search shortcut test btn_Editar.Enabled =
                        ' False to decide whether to offer saving.
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        ' A new appointment defaults its assigned user to the logged-in user,
                        ' taking the code from Codigo_Usuario and the name from the main form's
                        ' status bar.
                        txt_Usuario_Compromisso.Text = Codigo_Usuario
                        lbl_Usuario_Compromisso.Text = frm_Principal.st_Usuario.Text

                        If X_Cria_Compromisso_Outro_Usuario = False Then
                            txt_Usuario_Compromisso.Enabled = False
                            lbl_Usuario_Compromisso.Enabled = False
                            lab_Usuario_Compromisso.Enabled = False
                            btn_Usuario_Compromisso.Enabled = False

                        Else
                            txt_Usuario_Compromisso.Enabled = True
                            lbl_Usuario_Compromisso.Enabled = True
                            lab_Usuario_Compromisso.Enabled = True
                            btn_Usuario_Compromisso.Enabled = True

                        End If

                        ' The default date is the start of the selection on
                        ' frm_Agenda_Compromissos's calendar, formatted as dd/MM/yyyy. This reads
                        ' that form, so it expects the calendar form to be available.
                        txt_DtEmissao.Text = Format(CDate(frm_Agenda_Compromissos.calendario.SelectionRange.Start.Date.ToString), "dd/MM/yyyy")
                        ' Start and end times both take the server's time through
                        ' Busca_DataHora_Servidor(2), so a new appointment begins with equal start
                        ' and end times until the user changes them.
                        txt_Hora_Inicio.Text = Busca_DataHora_Servidor(2)
                        txt_Hora_Termino.Text = Busca_DataHora_Servidor(2)
                        frm_Principal.ErrorProvider.Clear()
                    Case 3
                        ' Without X_ALTERAR this branch leaves every control and button as it was,
                        ' so Alterar's request has no effect.
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            ' Delete is enabled during edit only when X_EXCLUIR is granted. Mode 4
                            ' always disables it, so a saved record can only be deleted after
                            ' entering edit mode.
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True
                        End If
                    Case 4
                        ' View mode: fields are locked, and only New and Edit can be enabled, each
                        ' according to its own right. Save, Delete and Cancel are always disabled
                        ' here.
                        Call Habilita_Campo(2, Me)
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            btn_Novo.Enabled = True
                        Else
                            btn_Novo.Enabled = False
                        End If
                        btn_Salvar.Enabled = False
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            btn_Editar.Enabled = True
                        Else
                            btn_Editar.Enabled = False
                        End If
                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False
                        ' Clears any validation marks left from the edit that has just been saved
                        ' or reloaded.
                        frm_Principal.ErrorProvider.Clear()
                End Select
            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                         "Natureza do Evento: " & CStr(System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub

    '------------------------------------------------------------
    'Rotina para imprimir o Relatório do Registro Atual
    '------------------------------------------------------------
    Private Sub Relatorio()
        Try
            'Chama Rotina Para Abrir Registro Para Análise.
            If IsNumeric(lbl_Cod.Text) = False Then
                Call Gravar(0)
                If IsNumeric(lbl_Cod.Text) = False Then
                    Exit Sub
                End If
            ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True Then
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If
                End If
            End If
            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            System.Windows.Forms.Application.DoEvents()
            '-----------------------------------------------------
            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' Sets the shared report selection formula to the current code. With code 42 the
            ' formula becomes "{SEL_AGENDA_COMPROMISSOS.CD_COMPROMISSO} = 42", so the report
            ' covers only this appointment.
            ds_Formula_Relatorio = "{SEL_AGENDA_COMPROMISSOS.CD_COMPROMISSO} = " & lbl_Cod.Text
            Call Centra_Relatorio("rel_Agenda_Compromissos.lay", "RELAÇÃO DE COMPROMISSOS.", "Relatório de Compromissos", Nothing, "", 0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                                  "Natureza do Evento: " & CStr(System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub

    '------------------------------------------------------------
    'Rotina Para Alterar os Dados Atuais
    '------------------------------------------------------------
    Private Sub Alterar()
        Try
            ' Alterar is reached from the keyboard shortcut as well as from the button, so the
            ' button state is checked again here to enforce the permission and mode rules.
            If btn_Editar.Enabled = False Then Exit Sub
            Call Controla_Botoes(3)
            ' Focus is set only if Controla_Botoes(3) actually enabled the field. It does not when
            ' X_ALTERAR is false.
            If txt_Assunto.Enabled = True Then txt_Assunto.Focus()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                                  "Natureza do Evento: " & CStr(System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub

    '------------------------------------------------------------
    'Rotina Para Cancelar as Ações
    '------------------------------------------------------------
    Private Sub Cancelar()
        Try
            ' Cancel on a saved record discards the edits by reloading it from the database.
            ' Localizar takes its code from the shared Codigo_Pesquisado, so that variable is set
            ' first.
            If IsNumeric(lbl_Cod.Text) = True Then
                Codigo_Pesquisado = lbl_Cod.Text
                Call Localizar()
            Else
                ' An unsaved record has nothing to reload, so the fields are cleared and the form
                ' goes back to new-record mode.
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                                  "Natureza do Evento: " & CStr(System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub

    '------------------------------------------------------------
    'Rotina Para Excluir o Registro Atual
    '------------------------------------------------------------
    Private Sub Excluir()
        Try
            ' Checked again because the delete shortcut key bypasses the button. Mode 4 disables
            ' this button, so deletion needs edit or new mode.
            If btn_Excluir.Enabled = False Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            System.Windows.Forms.Application.DoEvents()
            If IsNumeric(lbl_Cod.Text) = True Then
                ' Choosing No exits before Loading_Inicia, so nothing else needs to be undone.
                If MsgBox("Confirma Exclusão da Região : " & txt_Assunto.Text & "?", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
                Call Loading_Inicia(0)

                ' A temporary recordset checks SEL_ENTIDADES_EVENTOS for rows that link an event
                ' to this appointment. If any row exists, the deletion is refused.
                Dim TbCompromisso As New ADODB.Recordset
                With TbCompromisso
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0,
                                         TbCompromisso, $"SELECT CD_EVENTO, DS_ENTIDADE FROM SEL_ENTIDADES_EVENTOS WHERE CD_COMPROMISSO = {lbl_Cod.text}")


                    If .RecordCount > 0 Then
                        ' Names the event and client from the first matching row. If several
                        ' events are linked, only that first one is shown.
                        MsgBox($"O registro atual possui vinculo com o Evento {.fields("CD_EVENTO").value} do Cliente {.fields("DS_ENTIDADE").value}. Impossível excluir.", vbCritical + vbOKOnly, My.Application.Info.Title)
                        .Close()

                        ' This early exit has to end the loading indicator started above, because
                        ' control does not reach the common path at the end.
                        Loading_Fim(False)
                        Exit Sub

                    End If

                    .Close()

                    ' Deletes by key through Deleta_Dados, using the same CD_COMPROMISSO value
                    ' that was shown in the confirmation.
                    Call Deleta_Dados("TBL_AGENDA_COMPROMISSOS", $"CD_COMPROMISSO = {lbl_Cod.Text}")

                End With


            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            End If
            ' After a delete or a confirmed cancel, Novo(2) closes TbAgenda, clears the fields and
            ' puts the form in new-record mode.
            Call Novo(2)
            If txt_Assunto.Enabled = True Then txt_Assunto.Focus()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                                  "Natureza do Evento: " & CStr(System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub

    '------------------------------------------------------------
    'Rotina Para Gravar os Dados
    '------------------------------------------------------------
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            ' Save is enabled only in new or edit mode, so a shortcut press in view mode does
            ' nothing. Novo and Relatorio check the button or lbl_Cod after calling Gravar,
            ' because Gravar returns nothing to say whether it saved.
            If btn_Salvar.Enabled = False Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            '------------------------------------------------------------------------------------
            'Abaixo Tratar as Mensagens de Erro e Validações dos Campos para Gravar os Dados
            If Trim(txt_Assunto.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Assunto, "O Assunto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            If Trim(txt_Local.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Local, "O Local é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            ' The date and both times are checked with IsDate. Empty text fails, so values that
            ' SetCamposClienteEventos cleared must be filled in before saving.
            If Not IsDate(txt_DtEmissao.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao, "A Data do Compromisso é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            If Not IsDate(txt_Hora_Inicio.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Hora_Inicio, "A Hora Inicial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            If Not IsDate(txt_Hora_Termino.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Hora_Termino, "A Hora Término é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' A blank or non-numeric assigned user falls back to the logged-in user, so
            ' CD_USUARIO_COMPROMISSO is always written with a code on this path.
            If IsNumeric(txt_Usuario_Compromisso.Text) = False Then
                txt_Usuario_Compromisso.Text = Codigo_Usuario
                lbl_Usuario_Compromisso.Text = frm_Principal.st_Usuario.Text
            End If

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                ' Moves focus to a field that has an error mark, and the method returns before any
                ' database work or the loading indicator starts.
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If
            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            System.Windows.Forms.Application.DoEvents()
            '----------------------------------------
            'Inicia as Ações do Banco de Dados
            Call Loading_Inicia(0)
            '----------------------------------------
            'Define o Objeto de Recordset e Verifica se é Inclusão ou Edição
            Dim sqlAgenda As String = ""
            With TbAgenda
                ' When TbAgenda is closed, after Novo(2) or on the first save, it is opened
                ' filtered on code 0. This gives AddNew the table's columns with a pessimistic
                ' lock.
                If .State = ADODB.ObjectStateEnum.adStateClosed Then
                    sqlAgenda = "SELECT * FROM DBO.TBL_AGENDA_COMPROMISSOS WHERE (CD_COMPROMISSO = 0)"
                    .Open(sqlAgenda, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                    sqlAgenda = String.Empty
                Else
                    ' An open TbAgenda is always reopened. After Localizar it points at the
                    ' SEL_AGENDA_COMPROMISSOS view, and writes must go to TBL_AGENDA_COMPROMISSOS.
                    .Close()
                    If IsNumeric(lbl_Cod.Text) = False Then
                        sqlAgenda = "SELECT * FROM DBO.TBL_AGENDA_COMPROMISSOS WHERE (CD_COMPROMISSO = 0)"
                        .Open(sqlAgenda, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                        sqlAgenda = String.Empty
                    Else
                        ' An existing record is reopened on its own row so the field assignments
                        ' below update it in place.
                        sqlAgenda = "SELECT * FROM DBO.TBL_AGENDA_COMPROMISSOS WHERE (CD_COMPROMISSO = " & lbl_Cod.Text & ")"
                        .Open(sqlAgenda, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                        sqlAgenda = String.Empty
                    End If
                End If
                '----------------------------------------
                'Inicializa os Dados para Inserir ou Editar
                If IsNumeric(lbl_Cod.Text) = False Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("DS_ASSUNTO").Value = txt_Assunto.Text
                .Fields("DS_LOCAL").Value = txt_Local.Text
                ' The date and times are written as the text typed in the form, and ADO converts
                ' them when assigning the fields.
                .Fields("DT_COMPROMISSO").Value = txt_DtEmissao.Text
                .Fields("HR_INICIAL").Value = txt_Hora_Inicio.Text
                .Fields("HR_FINAL").Value = txt_Hora_Termino.Text
                ' Stores the combo's position, not its text. Localizar puts the value back into
                ' SelectedIndex, so the order of the combo's items defines the stored codes.
                .Fields("X_CONFIDENCIAL").Value = cmb_Confidencial.SelectedIndex

                ' The optional codes become database nulls when their boxes are blank or not
                ' numeric, instead of writing 0.
                If IsNumeric(txt_Usuario_Compromisso.Text) = True Then
                    .Fields("CD_USUARIO_COMPROMISSO").Value = txt_Usuario_Compromisso.Text
                Else
                    .Fields("CD_USUARIO_COMPROMISSO").Value = DBNull.Value
                End If
                If IsNumeric(txt_Entidade.Text) = True Then
                    .Fields("CD_ENTIDADE").Value = txt_Entidade.Text
                Else
                    .Fields("CD_ENTIDADE").Value = DBNull.Value
                End If
                If IsNumeric(txt_Departamento.Text) = True Then
                    .Fields("CD_DEPARTAMENTO").Value = txt_Departamento.Text
                Else
                    .Fields("CD_DEPARTAMENTO").Value = DBNull.Value
                End If
                If Trim(txt_OBS.Text) = "" Then
                    .Fields("DS_OBS").Value = DBNull.Value
                Else
                    .Fields("DS_OBS").Value = txt_OBS.Text
                End If
                '----------------------------------------------------------------------
                'Se Houver Detalhamento de Outro Formulário Executar Abaixo.
                Select Case frm_Detalhamento
                    Case "frm_Financeiro_Baixa_Titulos_CR"

                        ' Reads the current row of the receivables grid on
                        ' frm_Financeiro_Baixa_Titulos. If that grid has no current row, the
                        ' access raises an error and the Catch cancels the pending update.
                        .Fields("CD_LANCAMENTO_CR").Value = frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.CurrentRow.Cells("_CD_LANCAMENTO").Value
                        .Fields("NR_PARCELA").Value = frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.CurrentRow.Cells("NR_PARCELA").Value
                    Case "frm_Financeiro_Baixa_Titulos_CP"
                        .Fields("CD_LANCAMENTO_CP").Value = frm_Financeiro_Baixa_Titulos.dgv_Contas_APagar.CurrentRow.Cells("_CD_LANCAMENTO_CP").Value
                        .Fields("NR_PARCELA").Value = frm_Financeiro_Baixa_Titulos.dgv_Contas_APagar.CurrentRow.Cells("NR_PARCELA_CP").Value
                    Case "frm_Pedidos_Rapido"
                        ' The link codes are read from the calling forms' lbl_Cod labels at save
                        ' time, so they reflect whatever those forms show at that moment.
                        .Fields("CD_PEDIDO").Value = frm_Pedidos_Rapido.lbl_Cod.Text
                    Case "frm_Ordem_Servico"
                        .Fields("CD_ORDEM_SERVICO").Value = frm_Ordem_Servico.lbl_Cod.Text
                    Case "frm_Ordem_Servico_Simplificado"
                        .Fields("CD_ORDEM_SERVICO").Value = frm_Ordem_Servico_Simplificado.lbl_Cod.Text
                    Case "frm_Orcamentos"
                        .Fields("CD_ORCAMENTO").Value = frm_Orcamentos.lbl_Cod.Text

                End Select

                ' Set only when opened from an event. Other saves leave CD_EVENTO as it was.
                If cdEvento > 0 Then .Fields("CD_EVENTO").Value = cdEvento

                ' The update stamp uses the server clock through Busca_DataHora_Servidor(4), not
                ' the client's time.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                .Update()
            End With
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            ' With Comando 0 the form returns to read-only view mode after saving. Every call to
            ' Gravar in this class passes 0.
            If Comando = 0 Then
                Call Controla_Botoes(4)
            End If
            If IsNumeric(lbl_Cod.Text) = False Then
                ' For a new row, the generated CD_COMPROMISSO is read back from the client-side
                ' recordset after Update and becomes the form's current code.
                lbl_Cod.Text = TbAgenda.Fields("CD_COMPROMISSO").Value
            End If
            Codigo_Pesquisado = lbl_Cod.Text
            ' Reloads the row through the view, so the user and entity description labels are
            ' refreshed and TbAgenda ends up pointing at the view.
            Call Localizar()
            If IsNumeric(lbl_Cod.Text) = True Then MsgBox("Anotação na Agenda de Compromissos Código " & lbl_Cod.Text & ", Gerada com Sucesso!", MsgBoxStyle.Information, My.Application.Info.Title)
            ' When created from an event, the form closes right after saving. This skips the
            ' new-record shortcut and the final status update.
            If cdEvento > 0 Then Me.Close() : Exit Sub

            If X_Novo_Registro_Item = True Then
                ' With the shared X_Novo_Registro_Item flag set, a save chains straight into a new
                ' entry by sending the New shortcut key to the form.
                SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' State 1 is adStateOpen. A pending AddNew or edit is cancelled only when the
            ' recordset is open and positioned on a row, so a failed save leaves no half-written
            ' row in the buffer.
            If TbAgenda.State = 1 AndAlso Not TbAgenda.BOF AndAlso Not TbAgenda.EOF Then TbAgenda.CancelUpdate()
            Call Trata_Erros(ex.Message & vbNewLine & _
                                  "Natureza do Evento: " & CStr(System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub

    '------------------------------------------------------------
    'Rotina para Localizar as Informações do Registro Atual
    '------------------------------------------------------------
    Private Sub Localizar()
        Try
            ' A code of 0 means nothing was selected, for example a search that was closed without
            ' choosing a record, so the form is left unchanged.
            If Codigo_Pesquisado = 0 Then Exit Sub
            ' The fields are reset before loading because each one below is assigned only when its
            ' column has a usable value. Without the reset, a null column would leave the previous
            ' record's text on screen.
            Call Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            System.Windows.Forms.Application.DoEvents()
            '----------------------------------------
            'Inicia as Ações do Banco de Dados.
            Call Loading_Inicia(0)
            '----------------------------------------
            'Localiza na Tabela Principal
            With TbAgenda
                If .State = ADODB.ObjectStateEnum.adStateOpen Then
                    .Close()
                End If
                ' The SEL view is used instead of the base table because it also supplies the
                ' joined names, such as DS_LOGIN, DS_ENTIDADE and DS_DEPARTAMENTO, that fill the
                ' labels below.
                Dim sqlAgenda As String = "SELECT * FROM DBO.SEL_AGENDA_COMPROMISSOS WHERE (CD_COMPROMISSO = " & Codigo_Pesquisado & ")"
                .Open(sqlAgenda, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                ' Reset right after use, so a later call that nobody prepared returns at the first
                ' check instead of reloading this record again.
                Codigo_Pesquisado = 0
                sqlAgenda = String.Empty
                If IsNumeric(.Fields("CD_COMPROMISSO").Value) = True Then lbl_Cod.Text = .Fields("CD_COMPROMISSO").Value
                If IsNumeric(.Fields("CD_ENTIDADE").Value) = True Then txt_Entidade.Text = .Fields("CD_ENTIDADE").Value
                If IsNumeric(.Fields("CD_USUARIO_COMPROMISSO").Value) = True Then txt_Usuario_Compromisso.Text = .Fields("CD_USUARIO_COMPROMISSO").Value
                If Not IsDBNull(.Fields("DS_ASSUNTO").Value) Then txt_Assunto.Text = .Fields("DS_ASSUNTO").Value
                If Not IsDBNull(.Fields("DS_LOCAL").Value) Then txt_Local.Text = .Fields("DS_LOCAL").Value
                If Not IsDBNull(.Fields("DS_OBS").Value) Then txt_OBS.Text = .Fields("DS_OBS").Value
                If IsNumeric(.Fields("CD_DEPARTAMENTO").Value) = True Then txt_Departamento.Text = .Fields("CD_DEPARTAMENTO").Value
                If IsDate(.Fields("DT_COMPROMISSO").Value) = True Then txt_DtEmissao.Text = .Fields("DT_COMPROMISSO").Value
                ' Times are shown as HH:mm:ss, so a stored 14:05 is displayed as "14:05:00", the
                ' format that the time fields' validation works with.
                If IsDate(.Fields("HR_INICIAL").Value) = True Then txt_Hora_Inicio.Text = Format(.Fields("HR_INICIAL").Value, "HH:mm:ss")
                If IsDate(.Fields("HR_FINAL").Value) = True Then txt_Hora_Termino.Text = Format(.Fields("HR_FINAL").Value, "HH:mm:ss")
                If IsDate(.Fields("DT_CADASTRO").Value) = True Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) = True Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                ' X_CONFIDENCIAL is read back as an index into the combo, mirroring what Gravar
                ' writes from SelectedIndex.
                cmb_Confidencial.SelectedIndex = Convert.ToInt32(.Fields("X_CONFIDENCIAL").Value)
                '----------------------------------------
                'Atualiza Dados dos Relacionamentos
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                System.Windows.Forms.Application.DoEvents()
                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                If Not IsDBNull(.Fields("DS_ENTIDADE").Value) Then lbl_Entidade.Text = .Fields("DS_ENTIDADE").Value
                If Not IsDBNull(.Fields("DS_DEPARTAMENTO").Value) Then lbl_Departamento.Text = .Fields("DS_DEPARTAMENTO").Value
                If Not IsDBNull(.Fields("DS_USUARIO_COMPROMISSO").Value) Then lbl_Usuario_Compromisso.Text = .Fields("DS_USUARIO_COMPROMISSO").Value

            End With
            '----------------------------------------
            'Grava Texto Para Controle de Campos
            If IsNothing(ActiveControl) = False Then
                txt_DescCampo = ActiveControl.Text
            End If
            ' A freshly loaded record is shown read-only. Edit mode requires Alterar.
            Call Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                                  "Natureza do Evento: " & CStr(System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub

    '------------------------------------------------------------
    'Rotina para Inserir Novo Registro
    '------------------------------------------------------------
    Private Sub Novo(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            System.Windows.Forms.Application.DoEvents()
            '----------------------------------------
            'Se Origem Principal, Salva Atual e Reseta Tudo, Senão Reseta e inicia de Novo.
            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                        ' Save is still enabled only when Gravar did not finish, for example after
                        ' failed validation. The user then stays on the current record with its
                        ' error marks instead of losing the edits.
                        If btn_Salvar.Enabled = True Then Exit Sub
                    End If
                End If
            End If
            '----------------------------------------
            'Fecha o RecordSet se Origem Lista ou para Cancelar
            If Comando = 2 Then
                If TbAgenda.State = ADODB.ObjectStateEnum.adStateOpen Then TbAgenda.Close()
            End If
            '----------------------------------------
            'Limpa Campos e Controla Botões
            Call Type_Cast(Me)
            Call Controla_Botoes(1)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                                  "Natureza do Evento: " & CStr(System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Tratamento do Formulário"

    Private Sub frm_Agenda_Compromissos_Itens_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            '------------------------------------------------------------
            'Fecha os Recordsets
            If TbAgenda.State = ADODB.ObjectStateEnum.adStateOpen Then TbAgenda.Close()
            ' Both recordsets are closed and their references released. After this point no other
            ' handler of this form may read TbAgenda or TbPermissoes.
            TbAgenda = Nothing
            If TbPermissoes.State = ADODB.ObjectStateEnum.adStateOpen Then TbPermissoes.Close()
            TbPermissoes = Nothing
            '----------------------------------------
            'Libera Memória Ocupada pelo Form
            Call Libera_Form(Me)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                                  "Natureza do Evento: " & CStr(System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Agenda_Compromissos_Itens_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Only users with X_ALTERAR are asked about unsaved data. For other users the form
            ' closes without any check.
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    ' The result is compared with Cancel, Yes and No. Cancel aborts the close, Yes
                    ' saves, and No drops the edits.
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.OkCancel + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case Is = MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case Is = MsgBoxResult.Yes
                            Call Gravar(0)
                        Case Is = MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            ' When the MDI parent is closing and the user declines to save, this
                            ' form is disposed right away.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                MyBase.Dispose()
                            End If
                    End Select
                End If
                ' Any error mark left, such as a failed save on Yes, cancels the close, so the
                ' user stays on the form to correct it.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                                  "Natureza do Evento: " & CStr(System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Agenda_Compromissos_Itens_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Each shortcut is handled only without Shift, so Shift combinations of the same keys
            ' fall through untouched. The toolbar buttons reach these branches by sending the same
            ' keys.
            If e.KeyCode = Cd_Novo And e.Shift = False Then
                e.Handled = False
                Call Novo(0)
                If txt_Assunto.Enabled = True Then txt_Assunto.Focus()
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = False Then
                e.Handled = False
                Call Gravar(0)
            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = False Then
                e.Handled = False
                '------------------------------------------------------
                'Verifica Registro Não Pode Estar em Modo de Edição
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    ' Before searching, a pending edit of a record that Verifica_Localizar finds
                    ' in TBL_AGENDA_COMPROMISSOS is offered for saving. A never-saved new entry
                    ' gets no prompt and is discarded by the search.
                    If btn_Editar.Enabled = False Then
                        '---------------------------------------------------
                        'Se Houver Dados o Sistema Verifica se Existe
                        'Registro Gravado para Permitir a Pesquisa
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_AGENDA_COMPROMISSOS", "CD_COMPROMISSO", 0) = True Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Call Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If
                '----------------------------------
                'No Caso de Não Haver Registro Não
                'Interessa com os Dados Retornados
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then Exit Sub
                frm_Nome = Me.Name
                ' frm_Nome tells the search form which screen called it. frm_Detalhamento is
                ' cleared so that saving a record opened through search adds no link to a calling
                ' form.
                frm_Detalhamento = ""
                Call Centra_Pesquisa(frm_PesqAgenda_Compromissos_Itens, "frm_Agenda_Compromissos_Itens", False, False)
                ' Localizar runs right after the search form, reading the shared
                ' Codigo_Pesquisado. If no record was chosen and it is 0, the current screen stays
                ' as it is.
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
                If txt_Assunto.Enabled = True Then txt_Assunto.Focus()
                Call Cancelar()
            ElseIf e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                ' Close raises FormClosing, which runs the save prompt and the error-mark check.
                Close()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                                  "Natureza do Evento: " & CStr(System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Agenda_Compromissos_Itens_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Every key press on the form goes through Enter_Tab, which receives the form and the
            ' event arguments.
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                                  "Natureza do Evento: " & CStr(System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Agenda_Compromissos_Itens_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            '------------------------------------------------------------
            'Localiza Permissões do Usuário da Tela e Controla os Botões do ToobBar.
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            '----------------------------------------------------------------------------------
            'Cria MS Tool Tip Para os Botões da Barra de Menu Superior Criando eventos a Postriores.
            Call Dicas_BarraMenu(Me, bar_Menu)
            '----------------------------------------
            'Carrega Imagens dos Botões e da Barra de Menu
            Call Carrega_Imagens()
            '----------------------------------------
            'Carrega Configurações Salvas para o Form
            Call Carrega_Configuracoes_Formulario(Me)
            '----------------------------------------
            'Cria Efeito de Foco para os Txts deste Form
            Call Cria_TxtFoco(Me)
            ' TbAgenda is configured only once, here. Gravar and Localizar later open it with just
            ' a query, relying on this connection and client-side cursor.
            TbAgenda.ActiveConnection = CnBanco
            TbAgenda.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            Dim DsConfiguraUsuarios As New DataSet
            DsConfiguraUsuarios = Get_Configuracoes_Usuario()
            If DsConfiguraUsuarios.Tables.Count > 0 Then
                If DsConfiguraUsuarios.Tables(0).Rows.Count > 0 Then
                    ' The configuration value is turned into text and then converted to Boolean by
                    ' Visual Basic, so "True" or "False" work. Text that cannot be converted jumps
                    ' to the Catch and skips Novo(0).
                    X_Cria_Compromisso_Outro_Usuario = DsConfiguraUsuarios.Tables(0).Rows(0).Item("X_PERMITIR_CRIAR_COMPROMISSOS_OUTROS_USUARIOS").ToString
                End If
            End If
            '----------------------------------------------------------
            'Tratamento Específico do Form
            Call Novo(0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                                  "Natureza do Evento: " & CStr(System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Resets the editable fields to defaults without touching the button states. It is used when
    ''' the form is opened from frm_Agenda_Compromissos.
    ''' </summary>
    Private Sub LimparCampos()
        lbl_Cod.Text = String.Empty
        txt_Usuario_Compromisso.Text = String.Empty
        lbl_Usuario_Compromisso.Text = String.Empty
        txt_Assunto.Text = String.Empty
        txt_Local.Text = String.Empty
        txt_Entidade.Text = String.Empty
        lbl_Entidade.Text = String.Empty
        txt_Departamento.Text = String.Empty
        lbl_Departamento.Text = String.Empty
        ' Since Shown runs after Load, this replaces the calendar date that Controla_Botoes(1) put
        ' in txt_DtEmissao with the client machine's current date.
        txt_DtEmissao.Text = Now.Date
        txt_Hora_Inicio.Text = Funcoes.Busca_DataHora_Servidor(2)
        txt_Hora_Termino.Text = Funcoes.Busca_DataHora_Servidor(2)
        cmb_Confidencial.SelectedIndex = 0
        txt_OBS.Text = String.Empty
    End Sub

    Private Sub Copiar_Registro()
        Try
            '-------------------------------------------------------------------
            'Impede Cópia Sem Haver Registro Na Tela
            If IsNumeric(lbl_Cod.Text) = False Then
                MsgBox("Nenhum Registro Carregado.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Exit Sub
            Else
                If MsgBox("Confirma Copiar Registro Atual?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            End If
            '----------------------------------------------------------------------
            'Dá Início a Tratativa da Cópia e Pega Código para Pesquisar na Sequência
            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro."
            System.Windows.Forms.Application.DoEvents()
            '-----------------------------------------------------------
            Dim sSQL As String = "INSERT INTO DBO.TBL_AGENDA_COMPROMISSOS  " & _
                                  "(CD_ENTIDADE, CD_USUARIO, CD_USUARIOAT, DS_ASSUNTO, DS_LOCAL, DT_COMPROMISSO, HR_INICIAL, HR_FINAL, DT_CADASTRO, DT_ATUALIZACAO, X_FINALIZADO, X_CONFIDENCIAL, DS_OBS, CD_DEPARTAMENTO, CD_USUARIO_COMPROMISSO)" & _
                                  "SELECT									   CD_ENTIDADE, CD_USUARIO, CD_USUARIOAT, DS_ASSUNTO, DS_LOCAL, DT_COMPROMISSO, HR_INICIAL, HR_FINAL, DT_CADASTRO, DT_ATUALIZACAO,			  0, X_CONFIDENCIAL, DS_OBS, CD_DEPARTAMENTO, CD_USUARIO_COMPROMISSO FROM TBL_AGENDA_COMPROMISSOS " & _
                                  "WHERE (CD_COMPROMISSO =  " & lbl_Cod.Text & ")"

            CnBanco.Execute(sSQL)


            ' The new key is taken with Busca_Identity for the table. Localizar then loads the
            ' copy, so the screen switches to the new row in view mode.
            Codigo_Pesquisado = Busca_Identity("TBL_AGENDA_COMPROMISSOS")
            MsgBox("Cópia Efetuada com Sucesso!", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, My.Application.Info.Title)
            Call Localizar()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                                  "Natureza do Evento: " & CStr(System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Tratamento dos Botões"

    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            ' The button does not act by itself: it sends its shortcut key, and the form's KeyDown
            ' handler does the work. Busca_Descricao_Tecla supplies the key's name for the
            ' SendKeys braces.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                                  "Natureza do Evento: " & CStr(System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                                  "Natureza do Evento: " & CStr(System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                                  "Natureza do Evento: " & CStr(System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
    End Sub
    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                                  "Natureza do Evento: " & CStr(System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                                  "Natureza do Evento: " & CStr(System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                                  "Natureza do Evento: " & CStr(System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                                  "Natureza do Evento: " & CStr(System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            ' The information button sends Cd_InfoTab, which the KeyDown handler in this class has
            ' no branch for.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                                  "Natureza do Evento: " & CStr(System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                                  "Natureza do Evento: " & CStr(System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Agenda_Compromissos_Itens_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try

            '-------------------------------------------------------------------------
            'Tratativa Específica Para os Formulários que Geram Compromisos Internos.
            frm_Detalhamento = frm_Nome

            Select Case frm_Nome
                ' A caller that passes a code in Codigo_Pesquisado with frm_Nome set to
                ' "CHAMOU_CADASTRO" gets that appointment loaded in view mode.
                Case Is = "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Localizar()
                    End If
                ' Prefills from the open service order: the client only when its code is numeric,
                ' midnight for both times, a placeholder place that passes the required Local
                ' check, and a note with the order number and issue date.
                Case Is = "frm_Ordem_Servico"
                    If IsNumeric(frm_Ordem_Servico.txt_Cliente.Text) Then
                        txt_Entidade.Text = frm_Ordem_Servico.txt_Cliente.Text
                        lbl_Entidade.Text = frm_Ordem_Servico.txt_Cliente_Digitado.Text
                    End If
                    txt_Hora_Inicio.Text = "00:00:00"
                    txt_Hora_Termino.Text = "00:00:00"
                    txt_Local.Text = "NAO MENCIONADO"
                    txt_OBS.Text = "Referento Ordem de Serviço Nr.: " & frm_Ordem_Servico.lbl_Cod.Text & vbNewLine & _
                                       "Emissão : " & frm_Ordem_Servico.txt_DtEmissao.Text


                Case Is = "frm_Ordem_Servico_Simplificado"
                    If IsNumeric(frm_Ordem_Servico_Simplificado.txt_Cliente.Text) Then
                        txt_Entidade.Text = frm_Ordem_Servico_Simplificado.txt_Cliente.Text
                        lbl_Entidade.Text = frm_Ordem_Servico_Simplificado.txt_Cliente_Digitado.Text
                    End If
                    txt_Hora_Inicio.Text = "00:00:00"
                    txt_Hora_Termino.Text = "00:00:00"
                    txt_Local.Text = "NAO MENCIONADO"
                    txt_OBS.Text = "Referento Ordem de Serviço Nr.: " & frm_Ordem_Servico_Simplificado.lbl_Cod.Text & vbNewLine & _
                                       "Emissão : " & frm_Ordem_Servico_Simplificado.txt_DtEmissao.Text

                Case Is = "frm_Pedidos_Rapido"
                    ' Unlike the service order cases, the client code is copied without a numeric
                    ' check. A blank or non-numeric code is stored as null by Gravar.
                    txt_Entidade.Text = frm_Pedidos_Rapido.txt_Cliente.Text
                    lbl_Entidade.Text = frm_Pedidos_Rapido.lbl_Cliente.Text
                    txt_Hora_Inicio.Text = "00:00:00"
                    txt_Hora_Termino.Text = "00:00:00"
                    txt_Local.Text = "NAO MENCIONADO"
                    txt_OBS.Text = "Referento Pedido Nr.: " & frm_Pedidos_Rapido.lbl_Cod.Text & vbNewLine & _
                                       "Emissão : " & frm_Pedidos_Rapido.txt_DtEmissao.Text

                Case Is = "frm_Financeiro_Baixa_Titulos_CR"
                    ' The receivables and payables cases read the grid's current row, and the same
                    ' row must still be current when Gravar reads the lancamento and parcela
                    ' columns.
                    txt_Entidade.Text = frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.CurrentRow.Cells("CD_CLIENTE").Value
                    lbl_Entidade.Text = frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.CurrentRow.Cells("DS_CLIENTE").Value
                    txt_Hora_Inicio.Text = "00:00:00"
                    txt_Hora_Termino.Text = "00:00:00"
                    txt_Local.Text = "NAO MENCIONADO"
                    txt_OBS.Text = "Documento: " & frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.CurrentRow.Cells("NR_DOCUMENTO").Value & vbNewLine & _
                                   "Vencimento: " & frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.CurrentRow.Cells("DT_VENCIMENTO").Value & vbNewLine & _
                                   "Valor: " & frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.CurrentRow.Cells("VL_SALDO").Value & vbNewLine & _
                                   "Parcela: " & frm_Financeiro_Baixa_Titulos.dgv_Contas_AReceber.CurrentRow.Cells("NR_PARCELA").Value

                Case Is = "frm_Financeiro_Baixa_Titulos_CP"
                    txt_Entidade.Text = frm_Financeiro_Baixa_Titulos.dgv_Contas_APagar.CurrentRow.Cells("CD_FORNECEDOR_CP").Value
                    lbl_Entidade.Text = frm_Financeiro_Baixa_Titulos.dgv_Contas_APagar.CurrentRow.Cells("DS_FORNECEDOR_CP").Value
                    txt_Hora_Inicio.Text = "00:00:00"
                    txt_Hora_Termino.Text = "00:00:00"
                    txt_Local.Text = "NAO MENCIONADO"
                    txt_OBS.Text = "Documento: " & frm_Financeiro_Baixa_Titulos.dgv_Contas_APagar.CurrentRow.Cells("NR_DOCUMENTO_CP").Value & vbNewLine & _
                                   "Vencimento: " & frm_Financeiro_Baixa_Titulos.dgv_Contas_APagar.CurrentRow.Cells("DT_VENCIMENTO_CP").Value & vbNewLine & _
                                   "Valor: " & frm_Financeiro_Baixa_Titulos.dgv_Contas_APagar.CurrentRow.Cells("VL_SALDO_CP").Value & vbNewLine & _
                                   "Parcela: " & frm_Financeiro_Baixa_Titulos.dgv_Contas_APagar.CurrentRow.Cells("NR_PARCELA_CP").Value

                Case Is = "frm_Orcamentos"
                    Dim CD_DEPARTAMENTO As String = ""
                    ' The department comes from the logged-in user's record in TBL_USUARIOS and is
                    ' applied below only when the returned text is numeric.
                    CD_DEPARTAMENTO = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "CD_DEPARTAMENTO", "DBO.TBL_USUARIOS", "CD_CODUSUARIO = " & Codigo_Usuario, "", "")
                    If IsNumeric(frm_Orcamentos.txt_Cliente.Text) Then
                        txt_Entidade.Text = frm_Orcamentos.txt_Cliente.Text
                        lbl_Entidade.Text = frm_Orcamentos.txt_Cliente_Digitado.Text
                    End If
                    txt_Assunto.Text = "Referente ao Orçamento Nr.: " & frm_Orcamentos.lbl_Cod.Text
                    ' The appointment date is the quote's return date, not the calendar selection.
                    txt_DtEmissao.Text = frm_Orcamentos.txt_DtRetorno.Text
                    txt_Hora_Inicio.Text = "00:00:00"
                    txt_Hora_Termino.Text = "00:00:00"
                    If Not IsDBNull(CD_DEPARTAMENTO) Then
                        If IsNumeric(CD_DEPARTAMENTO) Then
                            txt_Departamento.Text = CD_DEPARTAMENTO
                        End If
                    End If
                    txt_Local.Text = "NAO MENCIONADO"
                    txt_OBS.Text = "Referente ao Orçamento Nr.: " & frm_Orcamentos.lbl_Cod.Text & vbNewLine & _
                                       "Emissão : " & frm_Orcamentos.txt_DtEmissao.Text

                Case Is = "frm_Clientes_Eventos"

                    ' Event prefill goes through the public SetCamposClienteEventos, which also
                    ' sets cdEvento so Gravar writes the link and closes the form after saving.
                    SetCamposClienteEventos($"Referente ao Evento Nr.: {frm_Clientes_Eventos.lbl_Id.text}",
                                             "NAO MENCIONADO",
                                             frm_Clientes_Eventos.ed_Cliente.text,
                                             frm_Clientes_Eventos.lbl_Cliente.text,
                                             frm_Clientes_Eventos.txt_Departamento.text,
                                             frm_Clientes_Eventos.lbl_Departamento.text,
                                             $"Referente ao Evento Nr. {frm_Clientes_Eventos.lbl_Id.text} Emissão: {frm_Clientes_Eventos.txt_DtEvento.text}",
                                             frm_Clientes_Eventos.txt_Usuario_Compromisso.Text,
                                             frm_Clientes_Eventos.lbl_Usuario_Compromisso.Text,
                                             frm_Clientes_Eventos.lbl_id.text)

                Case Is = "frm_Agenda_Compromissos"
                    ' Opened from the agenda screen, the fields are reset with LimparCampos.
                    LimparCampos()
            End Select

            '-------------------------------------------------------------------------
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                                  "Natureza do Evento: " & CStr(System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)

        End Try
    End Sub
#End Region

#Region "Controle Campos Cód. Compromisso"

    Private Sub txt_Entidade_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Entidade.GotFocus
        ' Each field's GotFocus and LostFocus pair calls ComFocus with a hint text and a number,
        ' and SemFocus on leaving.
        Call ComFocus(Me, txt_Entidade, "Código da Entidade.", 1)
    End Sub
    Private Sub txt_Entidade_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Entidade.LostFocus
        Call SemFocus(Me, txt_Entidade, 1)
    End Sub
    Private Sub txt_Entidade_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Entidade.KeyPress
        ' The typed character is replaced by whatever NumerosP returns for its code, so the key
        ' filter decides what the entity box accepts.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Entidade_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Entidade.KeyDown
        Try
            ' The field-search key opens the same lookup as the entity button.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Entidade_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                                  "Natureza do Evento: " & CStr(System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Entidade_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Entidade.Validating
        Try
            ' Text unchanged since the field got focus, as recorded in txt_DescCampo, skips the
            ' database lookup.
            If txt_Entidade.Text = Variaveis.txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Entidade.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Entidade."
                System.Windows.Forms.Application.DoEvents()

                Dim TbEntidade As New ADODB.Recordset
                With TbEntidade
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    Dim sSQL As String = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Entidade.Text
                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbEntidade, sSQL)
                    sSQL = String.Empty
                    ' An unknown code gets an error mark, and cancelling Validating keeps focus in
                    ' the box until the code is fixed or cleared.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Nenhuma Entidade com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Entidade.Text = .Fields("DS_ENTIDADE").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                TbEntidade = Nothing
            Else
                lbl_Entidade.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                                  "Natureza do Evento: " & CStr(System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Entidade_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Entidade.Click
        Try
            ' frm_Nome tells the entity search which screen to return its choice to.
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                                  "Natureza do Evento: " & CStr(System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub

    '----------------------------------------------------
    Private Sub txt_Assunto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Assunto.GotFocus
        Call ComFocus(Me, txt_Assunto, "Assunto do Compromisso.", 0)
    End Sub
    Private Sub txt_Assunto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Assunto.LostFocus
        Call SemFocus(Me, txt_Assunto, 1)
    End Sub
    Private Sub txt_Assunto_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Assunto.KeyPress
        ' Letras filters each typed character, with False as its second argument.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Assunto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Assunto.Validating
        Try
            If txt_Assunto.Text = Variaveis.txt_DescCampo Then Exit Sub
            ' Only blank text is rejected here. Gravar repeats the same check, so a field never
            ' visited is still caught on save.
            If Trim(txt_Assunto.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Assunto, "O Assunto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Assunto, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                                  "Natureza do Evento: " & CStr(System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub
    '----------------------------------------------------
    Private Sub txt_Local_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Local.GotFocus
        Call ComFocus(Me, txt_Local, "Local do Compromisso.", 0)
    End Sub
    Private Sub txt_Local_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Local.LostFocus
        Call SemFocus(Me, txt_Local, 1)
    End Sub
    Private Sub txt_Local_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Local.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Local_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Local.Validating
        Try
            If txt_Local.Text = Variaveis.txt_DescCampo Then Exit Sub
            If Trim(txt_Local.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Local, "O Local é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Local, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                                  "Natureza do Evento: " & CStr(System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub
    '----------------------------------------------------
    Private Sub txt_DtEmissao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtEmissao.GotFocus
        Call ComFocus(Me, txt_DtEmissao, "Data de Emissão.", 0)
    End Sub
    Private Sub txt_DtEmissao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtEmissao.LostFocus
        Call SemFocus(Me, txt_DtEmissao, 1)
    End Sub
    Private Sub txt_DtEmissao_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtEmissao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_DtEmissao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtEmissao.Validating
        Try
            ' An empty date gets an error mark but focus may still leave the box. Text that
            ' Format_Data rejects cancels the move so focus stays.
            If txt_DtEmissao.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao, "A Data do Compromisso é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                If Trim(txt_DtEmissao.Text) <> "" Then
                    If Format_Data(txt_DtEmissao, txt_DtEmissao.Text) = False Then
                        e.Cancel = True
                    End If
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                                  "Natureza do Evento: " & CStr(System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub
    '----------------------------------------------------
    Private Sub txt_Hora_Inicio_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Hora_Inicio.GotFocus
        Call ComFocus(Me, txt_Hora_Inicio, "Hora de Saida.", 0)
    End Sub
    Private Sub txt_Hora_Inicio_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Hora_Inicio.LostFocus
        Call SemFocus(Me, txt_Hora_Inicio, 1)
    End Sub
    Private Sub txt_Hora_Inicio_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Hora_Inicio.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Hora_Inicio_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Hora_Inicio.Validating
        Try
            ' An empty time is allowed while typing. Gravar's IsDate check marks it on save. Any
            ' other text must pass Format_Hora or focus stays in the box.
            If Trim(txt_Hora_Inicio.Text) <> "" Then
                If Format_Hora(txt_Hora_Inicio, txt_Hora_Inicio.Text) = False Then
                    e.Cancel = True
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                                  "Natureza do Evento: " & CStr(System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub
    '----------------------------------------------------
    Private Sub txt_Hora_Termino_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Hora_Termino.GotFocus
        Call ComFocus(Me, txt_Hora_Termino, "Hora do Término do Compromisso.", 0)
    End Sub
    Private Sub txt_Hora_Termino_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Hora_Termino.LostFocus
        Call SemFocus(Me, txt_Hora_Termino, 1)
    End Sub
    Private Sub txt_Hora_Termino_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Hora_Termino.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Hora_Termino_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Hora_Termino.Validating
        Try
            If Trim(txt_Hora_Termino.Text) <> "" Then
                If Format_Hora(txt_Hora_Termino, txt_Hora_Termino.Text) = False Then
                    e.Cancel = True
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                                  "Natureza do Evento: " & CStr(System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_OBS_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_OBS.GotFocus
        Call ComFocus(Me, txt_OBS, "Observações Gerais.", 0)
    End Sub

    Private Sub txt_OBS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_OBS.KeyDown
        ' Enter in the notes box asks to save instead of moving on, with No as the default button.
        If e.KeyCode = System.Windows.Forms.Keys.Enter Then
            If MsgBox("Confirma Gravar o Item?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                Call Gravar(0)
            End If
        End If

    End Sub

    Private Sub txt_OBS_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_OBS.LostFocus
        Call SemFocus(Me, txt_OBS, 1)
    End Sub

    Private Sub txt_Departamento_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Departamento.GotFocus
        Call ComFocus(Me, txt_Departamento, "Código do Departamento.", 0)
    End Sub
    Private Sub txt_Departamento_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Departamento.LostFocus
        Call SemFocus(Me, txt_Departamento, 1)
    End Sub
    Private Sub txt_Departamento_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Departamento.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Departamento_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                                  "Natureza do Evento: " & CStr(System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub


    Private Sub txt_Departamento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Departamento.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Departamento_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Departamento.Validating
        Try
            ' Works like the entity check: an unchanged text is skipped, an unknown numeric code
            ' keeps focus with an error mark, and blank text clears the description.
            If txt_Departamento.Text = Variaveis.txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Departamento.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Departamento."
                System.Windows.Forms.Application.DoEvents()

                Dim TbDepartamento As New ADODB.Recordset
                With TbDepartamento
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    Dim sSQL As String = "SELECT DS_DEPARTAMENTO FROM DBO.TBL_DEPARTAMENTOS WHERE CD_DEPARTAMENTO = " & txt_Departamento.Text
                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbDepartamento, sSQL)
                    sSQL = String.Empty
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Departamento, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Departamento.Text = .Fields("DS_DEPARTAMENTO").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Departamento, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                TbDepartamento = Nothing
            Else
                lbl_Departamento.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Departamento, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                                  "Natureza do Evento: " & CStr(System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Departamento_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Departamento.Click
        Try
            ' The "_Departamentos" suffix tells the shared frm_PesqPadrao search which field of
            ' this form its choice belongs to.
            frm_Nome = Me.Name & "_Departamentos"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Departamentos", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                                  "Natureza do Evento: " & CStr(System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Usuario_Compromisso_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Usuario_Compromisso.GotFocus
        Call ComFocus(Me, txt_Usuario_Compromisso, "Código da Entidade.", 1)
    End Sub

    Private Sub txt_Usuario_Compromisso_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Usuario_Compromisso.LostFocus
        Call SemFocus(Me, txt_Usuario_Compromisso, 1)
    End Sub

    Private Sub txt_Usuario_Compromisso_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Usuario_Compromisso.KeyPress
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Usuario_Compromisso_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Usuario_Compromisso.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Usuario_Compromisso_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                                  "Natureza do Evento: " & CStr(System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Usuario_Compromisso_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Usuario_Compromisso.Validating
        Try
            ' Looks the typed code up in TBL_USUARIOS and shows its DS_LOGIN. An unknown code
            ' keeps focus. Blank text clears the label, and Gravar then falls back to the
            ' logged-in user.
            If txt_Usuario_Compromisso.Text = Variaveis.txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Usuario_Compromisso.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Usuário."
                System.Windows.Forms.Application.DoEvents()

                Dim TbUsuario_Compromisso As New ADODB.Recordset
                With TbUsuario_Compromisso
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    Dim sSQL As String = "SELECT CD_CODUSUARIO, DS_LOGIN FROM DBO.TBL_USUARIOS WHERE CD_CODUSUARIO = " & txt_Usuario_Compromisso.Text
                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbUsuario_Compromisso, sSQL)
                    sSQL = String.Empty
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Usuario_Compromisso, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Usuario_Compromisso.Text = .Fields("DS_LOGIN").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Usuario_Compromisso, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                TbUsuario_Compromisso = Nothing
            Else
                lbl_Usuario_Compromisso.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Usuario_Compromisso, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                                  "Natureza do Evento: " & CStr(System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Usuario_Compromisso_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Usuario_Compromisso.Click
        Try
            ' The "_Usuarios" suffix distinguishes this lookup from the department lookup, since
            ' both go through frm_PesqPadrao.
            frm_Nome = Me.Name & "_Usuarios"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Usuarios", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                                  "Natureza do Evento: " & CStr(System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Copiar_Click(sender As Object, e As EventArgs) Handles btn_Copiar.Click
        ' Calls Copiar_Registro directly instead of sending a shortcut key like the other toolbar
        ' buttons.
        Call Copiar_Registro()
    End Sub


#End Region

    ''' <summary>
    ''' Prefills the form for an appointment tied to a client event. Shown calls it for
    ''' frm_Clientes_Eventos. Every argument is a string, and the assignments below copy them
    ''' straight into the text boxes and labels.
    ''' </summary>
    Public Sub SetCamposClienteEventos(assunto As String,
                                       local As String,
                                       cdEntidade As String, dsEntidade As String,
                                       cdDepartamento As String, dsDepartamento As String,
                                       obs As String, cdUsuario As String, dsUsuario As String, cdEvento As String)

        Try

            txt_Assunto.Text = assunto
            txt_Local.Text = local

            txt_Entidade.Text = cdEntidade
            lbl_Entidade.Text = dsEntidade

            txt_Departamento.Text = cdDepartamento
            lbl_Departamento.Text = dsDepartamento

            txt_OBS.Text = obs

            txt_Usuario_Compromisso.Text = cdUsuario
            lbl_Usuario_Compromisso.Text = dsUsuario

            ' The string code is converted to the Integer field. Text that cannot be converted
            ' jumps to the Catch and leaves the date and times as they were.
            Me.cdEvento = cdEvento

            ' The date and both times are blanked so they must be entered by hand. Gravar's IsDate
            ' checks refuse to save while any of them is empty.
            txt_DtEmissao.Text = ""
            txt_Hora_Inicio.Text = ""
            txt_Hora_Termino.Text = ""


        Catch ex As Exception
            Call Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {CStr(System.Reflection.MethodInfo.GetCurrentMethod.Name)}", Me.Name, Nothing)
        End Try

    End Sub

End Class
