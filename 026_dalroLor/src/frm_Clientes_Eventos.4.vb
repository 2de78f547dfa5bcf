' Saves, edits, cancels and deletes client event rows in TBL_ENTIDADES_EVENTOS through the form's
' ADODB recordset TbEntidadeEvento. Gravar flags every invalid required field on the main form's
' ErrorProvider and stops if any flag remains. Otherwise it fills the recordset row, writing blank
' optional fields as DBNull, then reloads the record through Codigo_Pesquisado and Localizar and
' refreshes the grid. Whether lbl_ID holds a number decides between insert and update in Gravar,
' reload and reset in Cancelar, and delete and abandoning a draft in Excluir. Errors in all four
' methods go to Trata_Erros with the method's name.
Imports ADODB
Partial Public Class frm_Clientes_Eventos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Validates, writes one event row (new or current) and reloads it on screen; on any exception
    ''' the pending recordset changes are cancelled.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)

        Try
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            ' DoEvents lets the status bar repaint before the validation and database work block
            ' the UI thread.
            Application.DoEvents()

            '-----------------------------------------------------------------------------------------------------------------------------------------------------
            'VALIDAÇÃO DE CAMPOS
            '-----------------------------------------------------------------------------------------------------------------------------------------------------
            If Not IsNumeric(txt_Tipo_Evento.Text) Then
                ' The checks do not exit early, so every failing field is flagged in one pass
                ' before the summary check below.
                Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Evento, "Código do Tipo de Evento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_Status_Evento.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Status_Evento, "Código do Status do Evento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_Origem_Evento.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Origem_Evento, "Código da Origem do Evento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsDate(txt_DtEvento.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtEvento, "Data do Evento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_Usuario_Compromisso.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Usuario_Compromisso, "Usuario do evento  é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            '-----------------------------------------------------------------------------------------------------------------------------------------------------
            'PASSO 1 - CONFIRMANDO QUE EXISTAM DADOS SER GRAVADOS 
            '-----------------------------------------------------------------------------------------------------------------------------------------------------
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                ' Nothing has touched the recordset yet, so leaving here keeps the database and
                ' the recordset unchanged.
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Loading_Inicia(False)

            '-----------------------------------------------------------------------------------------------------------------------------------------------------
            'PASSO 2 - INICIANDO COM AS GRAVAÇOES DO BD, POIS OS DADOS DOS CAMPOS JÁ FORAM CONFIRMADOS E VALIDADOS.
            '-----------------------------------------------------------------------------------------------------------------------------------------------------
            '----------------------------------------------------------------------------------
            'CONFIRMANDO SE RSTABELA DO BD ESTA ABERTA. SE NAO TIVER ABRE COM A SQL CONFIGURADA
            '----------------------------------------------------------------------------------
            Dim Sql As String
            With TbEntidadeEvento

                ' The recordset is opened only when closed, filtered on CD_ENTIDADE = 0, with a
                ' dynamic cursor and pessimistic locking; if it is already open it keeps its
                ' current row, and an update without AddNew writes to that row.
                If .State = ADODB.ObjectStateEnum.adStateClosed Then
                    Sql = "SELECT * FROM DBO.TBL_ENTIDADES_EVENTOS WHERE (CD_ENTIDADE = 0)"
                    .Open(Sql, , CursorTypeEnum.adOpenDynamic, _
                          LockTypeEnum.adLockPessimistic)
                    Sql = String.Empty
                End If


                '----------------------------------------------------------------------------------
                'INICIANDO INCLUSAO DE NOVO REGISTRO. SE O CAMPO LBL_ID FOR VAZIO
                '----------------------------------------------------------------------------------
                If Not IsNumeric(lbl_ID.Text) Then
                    ' CD_USUARIO and DT_CADASTRO are set only on insert, so editing keeps the
                    ' original creator and creation time, while CD_USUARIOAT and DT_ATUALIZACAO
                    ' below are rewritten on every save.
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    .Fields("DT_CADASTRO").Value = Busca_DataHora_Servidor(4)
                End If


                '----------------------------------------------------------------------------------
                'GRAVANDO CAMPOS DA TABELA
                '----------------------------------------------------------------------------------
                .Fields("CD_ENTIDADE").Value = ed_Cliente.Text
                ' Start and end hours are not checked above and are assigned exactly as typed,
                ' unlike the optional fields below that turn blank text into DBNull.
                .Fields("HR_INICIO").Value = txt_Hora_Inicio.Text
                .Fields("HR_FINAL").Value = txt_Hora_Termino.Text
                .Fields("DT_EVENTO").Value = txt_DtEvento.Text
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)


                ' A value of only spaces counts as blank and is stored as NULL, while non-blank
                ' text is stored as typed, including its surrounding spaces.
                If Trim(txt_Nr_Telefone.Text) <> "" Then
                    .Fields("NR_TELEFONE").Value = txt_Nr_Telefone.Text
                Else
                    .Fields("NR_TELEFONE").Value = DBNull.Value
                End If

                If Trim(txt_Email.Text) <> "" Then
                    .Fields("DS_EMAIL").Value = txt_Email.Text
                Else
                    .Fields("DS_EMAIL").Value = DBNull.Value
                End If

                If Trim(txt_Contato_Digitado.Text) <> "" Then
                    .Fields("DS_CONTATO").Value = txt_Contato_Digitado.Text
                Else
                    .Fields("DS_CONTATO").Value = DBNull.Value
                End If


                If Trim(txt_OBJ.Text) <> "" Then
                    .Fields("DS_OBJETIVO").Value = txt_OBJ.Text
                Else
                    .Fields("DS_OBJETIVO").Value = DBNull.Value
                End If

                ' Validation has already flagged non-numeric codes; if this guard is false the
                ' field is left unassigned and keeps its prior value, or the column default on
                ' insert.
                If IsNumeric(txt_Origem_Evento.Text) Then
                    .Fields("CD_ORIGEM_EVENTO").Value = txt_Origem_Evento.Text
                End If

                If IsNumeric(txt_Status_Evento.Text) Then
                    .Fields("CD_STATUS_EVENTO").Value = txt_Status_Evento.Text
                End If

                If IsNumeric(txt_Tipo_Evento.Text) Then
                    .Fields("CD_TIPO_EVENTO").Value = txt_Tipo_Evento.Text
                End If

                If Trim(txt_OBS.Text) <> "" Then
                    .Fields("DS_ATIVIDADES").Value = txt_OBS.Text
                Else
                    .Fields("DS_ATIVIDADES").Value = DBNull.Value
                End If

                If IsNumeric(txt_Usuario_Compromisso.Text) Then
                    .Fields("CD_USUARIO_EVENTO").Value = txt_Usuario_Compromisso.Text
                End If

                If Trim(txt_Departamento.Text) <> "" Then
                    .Fields("CD_DEPARTAMENTO").Value = txt_Departamento.Text
                Else
                    .Fields("CD_DEPARTAMENTO").Value = DBNull.Value
                End If

                ' Stores the zero-based position of the selected item, not its text: the third
                ' item stores 2, and no selection stores -1.
                .Fields("NR_PRIORIDADE").Value = cmb_Prioridade.SelectedIndex


                If Trim(txt_Contato.Text) <> "" Then
                    .Fields("CD_CONTATO").Value = txt_Contato.Text
                Else
                    .Fields("CD_CONTATO").Value = DBNull.Value
                End If

                If Trim(txt_Nr_DDD.Text) <> "" Then
                    .Fields("NR_DDD").Value = txt_Nr_DDD.Text
                Else
                    .Fields("NR_DDD").Value = DBNull.Value

                End If

                '----------------------------------------------------------------------------------
                'SALVANDO REGISTRO E FINALIZADO GRAVAÇÃO
                '----------------------------------------------------------------------------------
                .Update()

            End With

            '-----------------------------------------------------------------------------------------------------------------------------------------------------
            'PASSO 3 - APÓS GRAVAÇÕES DOS DADOS, SETANDO A FORM PARA GRAVADA COM SUCESSO
            '-----------------------------------------------------------------------------------------------------------------------------------------------------
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            '-----------------------------------------------------------------------------------------------------------------------------------------------------
            'PASSO 4 - APÓS GRAVAÇÕES DOS DADOS, LIMPAR AS VARIÁVEIS DE CODIGOS 
            '-----------------------------------------------------------------------------------------------------------------------------------------------------
            If Not IsNumeric(lbl_ID.Text) Then
                ' lbl_ID is still blank after an insert, so the new key is read back with
                ' Busca_Identity for the table and shown before Localizar reloads the row.
                lbl_ID.Text = Busca_Identity("TBL_ENTIDADES_EVENTOS")
                Codigo_Pesquisado = CLng(lbl_ID.Text)
                Localizar()
            Else
                ' For an update the key is unchanged; reloading still refreshes the screen from
                ' the saved row.
                Codigo_Pesquisado = CLng(lbl_ID.Text)
                Localizar()
            End If
            ' The grid is refreshed after either branch so it shows the row just saved.
            Carrega_Grid_Itens()

        Catch ex As Exception
            ' Discards the pending AddNew or field edits so the open recordset is not left
            ' mid-edit for the next save.
            If TbEntidadeEvento.State <> ADODB.ObjectStateEnum.adStateClosed Then TbEntidadeEvento.CancelUpdate() 'Atenção importante neste caminho

            ' The message is joined to the current method's name so the error report shows which
            ' action failed.
            Trata_Erros(ex.Message + vbNewLine & "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Enters edit mode only when the edit button is enabled, switching buttons with
    ''' Controla_Botoes(3) and placing the cursor on the event date.
    ''' </summary>
    Private Sub Alterar()
        Try
            If Not btn_Editar.Enabled Then Exit Sub

            Controla_Botoes(3)

            ' Focus is moved only when the date box is enabled, because focusing a disabled
            ' control does nothing.
            If txt_DtEvento.Enabled = True Then txt_DtEvento.Focus()

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine & "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A numeric lbl_ID means a saved record exists, so it is reloaded through Localizar and any
    ''' unsaved edits on screen are dropped; otherwise the form goes through Type_Cast and
    ''' Controla_Botoes(1).
    ''' </summary>
    Private Sub Cancelar()
        Try
            '0 - IMPORTANTE É AQUI QUE SEMPRE DEVE VOLTAR A SITUAÇÃO ORIGINAL, MENOS SE FOR INCLUSÃO EMBRANCO.
            '-------------------------------------------------------------------------------------------------------
            'SE FOR INCLUSAO = VOLTA PARA ID ANTERIOR
            '-------------------------------------------------------------------------------------------------------
            If IsNumeric(lbl_ID.Text) Then
                Codigo_Pesquisado = CLng(lbl_ID.Text)
                Localizar()
            Else
                '-------------------------------------------------------------------------------------------------------
                'SE FOR CANCELAMENTO DE EDIÇÃO = VOLTA PARA QUE ESTAVA ANTES
                '-------------------------------------------------------------------------------------------------------
                Call Type_Cast(Me)
                Controla_Botoes(1)
            End If


        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine & "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the shown event after confirmation, or with no saved key asks whether to drop the
    ''' unsaved entry, then resets the form with Novo(2).
    ''' </summary>
    Private Sub Excluir()
        Try

            ' Same guard as Alterar: the button's enabled state is the permission check for this
            ' action.
            If Not btn_Excluir.Enabled Then Exit Sub

            '------------------------------------------------------------------------------------------
            'CONFIRMAÇÃO PARA EXCLUSÃO.
            '------------------------------------------------------------------------------------------
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            '------------------------------------------------------------------------------------------
            'INICIANDO EXCLUSÃO
            '------------------------------------------------------------------------------------------
            If IsNumeric(lbl_ID.Text) Then
                ' DefaultButton2 makes No the default answer, so pressing Enter does not delete;
                ' answering No leaves the form as it was.
                If MsgBox("Confirma Exclusão o Evento : " + lbl_ID.Text + "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
                Loading_Inicia(False)
                ' Both keys are passed through CLng, so the condition is built from whole numbers:
                ' ID 15 and client 7 give "CD_EVENTO = 15 AND CD_ENTIDADE = 7"; a non-numeric
                ' client code throws and goes to Trata_Erros before anything is deleted.
                Deleta_Dados("TBL_ENTIDADES_EVENTOS", "CD_EVENTO = " + CStr(CLng(lbl_ID.Text)) + " AND CD_ENTIDADE = " + CStr(CLng(ed_Cliente.Text)))
            Else
                ' With no saved key there is nothing in the database to remove, so only the
                ' on-screen entry is abandoned.
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            End If

            '------------------------------------------------------------------------------------------
            'APÓS EXCLUSÃO DO REGISTRO, LIMPAR CAMPOS E ID
            '------------------------------------------------------------------------------------------
            Novo(2)

            ' After Novo clears the form, the cursor returns to the event date for the next entry.
            If txt_DtEvento.Enabled = True Then txt_DtEvento.Focus()

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine & "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
