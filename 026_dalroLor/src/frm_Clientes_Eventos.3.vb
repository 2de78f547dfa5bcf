' Runs a customer's events screen: fills the menu images, enables buttons by user permission and
' screen mode, loads one event into the form, prepares a blank event, and lists the customer's
' events in a grid. A grid double-click sets the shared Codigo_Pesquisado and Linha_Atual and
' calls Localizar, which reads the event through the shared TbEntidadeEvento recordset, fills the
' controls, refreshes the header and grid, and ends in Controla_Botoes(4). Novo resets the form
' and calls Controla_Botoes(1). Controla_Botoes keeps before and after snapshots in
' Vetor_Dados_Anterior and Vetor_Dados_Atual so that changes can be written to history.
Imports ADODB
Imports Mivorio.Empresarial.DesignViewModels.ClientesTabOrders
Imports Mivorio.Empresarial.Entities.Negocios
Imports Mivorio.Empresarial.IntegracaoBigData.Integrador.Dtos
Imports Mivorio.Empresarial.IntegracaoBigData.Integra
Imports Mivorio.Empresarial.Negocios.ModuloClientes
Imports Mivorio.Empresarial.Repositorio
Imports nMivorio.TabOrder.Reaproveitamento

Partial Public Class frm_Clientes_Eventos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes each button image by fixed index from the main form's shared image list. Index 3 is
    ''' not used. If an index is out of range, the exception goes to Trata_Erros and the buttons
    ''' after it get no image.
    ''' </summary>
    Private Sub Carrega_Imagens()

        Try

            bar_Menu.ImageList = frm_Principal.img_Menus
            btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
            btn_Pedido.Image = frm_Principal.img_Menus.Images(116)
            btn_Ordem_Servico.Image = frm_Principal.img_Menus.Images(115)
            btn_Orcamento.Image = frm_Principal.img_Menus.Images(114)
            btn_Detalhamento.Image = frm_Principal.img_Menus.Images(10)

        Catch ex As Exception
            ' The message and this method's name go to Trata_Erros and the exception is not
            ' rethrown, so the caller carries on as if the call returned normally.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Comando 1 prepares a new event (called from Novo) and 4 sets view mode after a load (called
    ''' from Localizar). 3 opens the loaded event for editing. Any other value only refreshes the
    ''' header and status text.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)

        Try

            st_Status.Text = "Aguarde... Configurando Menu."
            ' DoEvents lets the status label repaint before the slower header and database work
            ' runs.
            Application.DoEvents()
            Carrega_Dados_Cabecalho()

            ' With none of the include, delete or alter permissions the form is locked and all
            ' four edit buttons are disabled, whatever Comando asks for. Habilita_Campo mode 1 is
            ' used alongside enabling Save and mode 2 alongside disabling it.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then

                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

            Else

                Select Case Comando

                    Case 1

                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then

                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True

                        Else

                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False

                        End If

                        ' ReDim (0) leaves one-element arrays. Case 4 writes history only when
                        ' Vetor_Dados_Anterior has more than one element, so the first mode-4 pass
                        ' after a new record writes no comparison against stale data.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        ' The date, start time and end time default to the server's clock, so
                        ' start and end begin equal.
                        txt_DtEvento.Text = Busca_DataHora_Servidor(1)
                        txt_Hora_Inicio.Text = Busca_DataHora_Servidor(2)
                        txt_Hora_Termino.Text = Busca_DataHora_Servidor(2)
                        ' The logged-in user becomes the event's user by default. Login and
                        ' department are then looked up from that user code.
                        txt_Usuario_Compromisso.Text = Codigo_Usuario
                        Dim usuario As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_LOGIN", "SEL_USUARIOS", "CD_CODUSUARIO = " & Codigo_Usuario, "", "")

                        Dim departamento As String = ""

                        Dim ds_departamento As String = ""

                        departamento = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_DEPARTAMENTO", "SEL_USUARIOS", "CD_CODUSUARIO = " & Codigo_Usuario, "", "")

                        If IsDBNull(departamento) = False Then

                            ' The department description is fetched only when the returned code is
                            ' numeric. Otherwise the department fields keep their current text.
                            If IsNumeric(departamento) Then

                                ds_departamento = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_DEPARTAMENTO", "TBL_DEPARTAMENTOS", "CD_DEPARTAMENTO = " & departamento, "", "")
                                txt_Departamento.Text = departamento
                                lbl_Departamento.Text = ds_departamento

                            End If

                        End If
                        lbl_Usuario_Compromisso.Text = usuario
                        ' This index is stored and read back as NR_PRIORIDADE, and the grid query
                        ' shows a stored value of 1 as 'Normal'.
                        cmb_Prioridade.SelectedIndex = 1
                        frm_Principal.ErrorProvider.Clear()

                    ' Without alter permission this case changes nothing, so the buttons stay as
                    ' the previous mode left them.
                    Case 3

                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then

                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False

                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True

                        End If

                    ' This is view mode. Fields are locked, New follows the include permission,
                    ' and Save, Delete and Cancel are disabled.
                    Case 4

                        Call Habilita_Campo(2, Me)

                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then btn_Novo.Enabled = True Else btn_Novo.Enabled = False
                        btn_Salvar.Enabled = False
                        ' Edit is enabled only when the user has alter permission and is either an
                        ' administrator or the event's status allows editing. Val(txt_Codigo.Text)
                        ' turns an empty code into 0, so a blank form queries event 0. OrElse
                        ' skips the query entirely for administrators.
                        If (TbPermissoes.Fields("X_ALTERAR").Value And (X_Usuario_Administrador OrElse retornarValorConsulta(Of Boolean)("SELECT STATUS_EVENTOS.X_PERMITE_EDITAR_EVENTO " & _
                            "  FROM TBL_ENTIDADES_EVENTOS EVENTOS " & _
                            "  JOIN TBL_STATUS_EVENTOS STATUS_EVENTOS " & _
                            "    ON STATUS_EVENTOS.CD_STATUS_EVENTOS = EVENTOS.CD_STATUS_EVENTO " & _
                            " WHERE EVENTOS.CD_EVENTO = " & Val(txt_Codigo.Text), False, False))) Then
                            btn_Editar.Enabled = True
                        Else
                            btn_Editar.Enabled = False
                        End If
                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False
                        frm_Principal.ErrorProvider.Clear()
                        ' Snapshots the current field values after loading, so the next pass can
                        ' compare against them.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        ' History is written only when a real earlier snapshot exists. For
                        ' example, after Localizar loads event A, Anterior holds A's values; a
                        ' later mode-4 pass compares the new values with them and records the
                        ' differences under lbl_ID.
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_ENTIDADES_EVENTOS", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        ' The current snapshot becomes the baseline for the next comparison.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select

            End If
            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Needs Codigo_Pesquisado to be set beforehand (the grid double-click does this). A value of 0
    ''' returns at once without touching the form.
    ''' </summary>
    Private Sub Localizar()

        Dim TbEventos As Recordset, SQL As String = ""

        Try

            If Codigo_Pesquisado = 0 Then Exit Sub

            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()
            Call Loading_Inicia(False)

            ' Reuses the shared event recordset and closes it first if it is open (State 1),
            ' because Open fails on an already-open recordset.
            TbEventos = TbEntidadeEvento
            If TbEventos.State = 1 Then TbEventos.Close()

            ' Filters by both the current customer and the event code, so an event code from
            ' another customer finds nothing.
            SQL = "SELECT * FROM DBO.SEL_ENTIDADES_EVENTOS WHERE (CD_ENTIDADE = " & Val(ed_Cliente.Text) & ") AND (CD_EVENTO = " & Codigo_Pesquisado & ")"
            ' Cursor type 2 and lock type 2 are ADODB's dynamic cursor and pessimistic locking.
            TbEventos.Open(SQL, , 2, 2)
            ' Cleared right away so that a later call does not reload the same event unless a new
            ' code is chosen.
            Codigo_Pesquisado = 0
            SQL = String.Empty

            ' When no row is found, the form goes to view mode with whatever it holds, the grid is
            ' refreshed and the loading indicator is closed before leaving.
            If TbEventos.RecordCount <= 0 Then Controla_Botoes(4) : Carrega_Grid_Itens() : Call Loading_Fim(False) : Exit Sub

            ' Each control is written only when its column passes the numeric, date or non-null
            ' test. A null column leaves that control's existing text untouched here.
            If IsNumeric(TbEventos.Fields("CD_EVENTO").Value) Then lbl_ID.Text = TbEventos.Fields("CD_EVENTO").Value
            If IsNumeric(TbEventos.Fields("CD_EVENTO").Value) Then txt_Codigo.Text = TbEventos.Fields("CD_EVENTO").Value
            If IsDate(TbEventos.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = TbEventos.Fields("DT_CADASTRO").Value
            If IsDate(TbEventos.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = TbEventos.Fields("DT_ATUALIZACAO").Value
            If IsDate(TbEventos.Fields("DT_EVENTO").Value) Then txt_DtEvento.Text = TbEventos.Fields("DT_EVENTO").Value
            ' Times are shown in 24-hour HH:mm:ss form. For example, 14:05 stored as a time
            ' becomes "14:05:00".
            If IsDate(TbEventos.Fields("HR_INICIO").Value) Then txt_Hora_Inicio.Text = Format(TbEventos.Fields("HR_INICIO").Value, "HH:mm:ss")
            If IsDate(TbEventos.Fields("HR_FINAL").Value) Then txt_Hora_Termino.Text = Format(TbEventos.Fields("HR_FINAL").Value, "HH:mm:ss")
            If IsDBNull(TbEventos.Fields("DS_LOGIN").Value) = False Then lbl_Usuario.Text = TbEventos.Fields("DS_LOGIN").Value
            If IsDBNull(TbEventos.Fields("DS_LOGINAT").Value) = False Then lbl_UsuarioAt.Text = TbEventos.Fields("DS_LOGINAT").Value
            If IsNumeric(TbEventos.Fields("CD_TIPO_EVENTO").Value) Then txt_Tipo_Evento.Text = TbEventos.Fields("CD_TIPO_EVENTO").Value
            If IsNumeric(TbEventos.Fields("CD_ORIGEM_EVENTO").Value) Then txt_Origem_Evento.Text = TbEventos.Fields("CD_ORIGEM_EVENTO").Value
            If IsNumeric(TbEventos.Fields("CD_STATUS_EVENTO").Value) Then txt_Status_Evento.Text = TbEventos.Fields("CD_STATUS_EVENTO").Value
            If IsDBNull(TbEventos.Fields("DS_TIPO_EVENTOS").Value) = False Then lbl_Tipo_Evento.Text = TbEventos.Fields("DS_TIPO_EVENTOS").Value
            If IsDBNull(TbEventos.Fields("DS_ORIGEM_EVENTOS").Value) = False Then lbl_Origem.Text = TbEventos.Fields("DS_ORIGEM_EVENTOS").Value
            If IsDBNull(TbEventos.Fields("DS_STATUS_EVENTOS").Value) = False Then lbl_Status_Evento.Text = TbEventos.Fields("DS_STATUS_EVENTOS").Value
            If IsDBNull(TbEventos.Fields("NR_DDD").Value) = False Then txt_Nr_DDD.Text = TbEventos.Fields("NR_DDD").Value
            If IsDBNull(TbEventos.Fields("NR_TELEFONE").Value) = False Then txt_Nr_Telefone.Text = TbEventos.Fields("NR_TELEFONE").Value
            If IsNumeric(TbEventos.Fields("CD_CONTATO").Value) = True Then txt_Contato.Text = TbEventos.Fields("CD_CONTATO").Value
            If IsDBNull(TbEventos.Fields("DS_CONTATO").Value) = False Then txt_Contato_Digitado.Text = TbEventos.Fields("DS_CONTATO").Value
            If IsDBNull(TbEventos.Fields("DS_EMAIL").Value) = False Then txt_Email.Text = TbEventos.Fields("DS_EMAIL").Value
            If IsDBNull(TbEventos.Fields("DS_OBJETIVO").Value) = False Then txt_OBJ.Text = TbEventos.Fields("DS_OBJETIVO").Value
            If IsDBNull(TbEventos.Fields("DS_ATIVIDADES").Value) = False Then txt_OBS.Text = TbEventos.Fields("DS_ATIVIDADES").Value
            If IsDBNull(TbEventos.Fields("DS_LOGIN_USUARIO_EVENTO").Value) = False Then lbl_Usuario_Compromisso.Text = TbEventos.Fields("DS_LOGIN_USUARIO_EVENTO").Value
            If IsNumeric(TbEventos.Fields("CD_USUARIO_EVENTO").Value) Then txt_Usuario_Compromisso.Text = TbEventos.Fields("CD_USUARIO_EVENTO").Value
            If IsNumeric(TbEventos.Fields("CD_DEPARTAMENTO").Value) Then txt_Departamento.Text = TbEventos.Fields("CD_DEPARTAMENTO").Value
            If IsDBNull(TbEventos.Fields("DS_DEPARTAMENTO").Value) = False Then lbl_Departamento.Text = TbEventos.Fields("DS_DEPARTAMENTO").Value
            If IsDBNull(TbEventos.Fields("DS_ATIVIDADES").Value) = False Then txt_OBS.Text = TbEventos.Fields("DS_ATIVIDADES").Value
            cmb_Prioridade.SelectedIndex = Convert.ToInt32(TbEventos.Fields("NR_PRIORIDADE").Value)
            X_Permite_Gerar_Orcamento = TbEventos.Fields("X_GERAR_ORCAMENTO").Value
            X_Permite_Gerar_Pedido = TbEventos.Fields("X_GERAR_PEDIDO").Value
            X_Permite_Gerar_Ordem = TbEventos.Fields("X_GERAR_ORDEM_SERVICO").Value

            ' Only this local reference is dropped. The shared TbEntidadeEvento stays open with
            ' the row.
            TbEventos = Nothing
            Carrega_Dados_Cabecalho()
            Carrega_Grid_Itens()
            ' Called last so that the mode-4 snapshot captures the values just loaded.
            Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."

            Me.Focus()

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Comando 0 is the button path: it does nothing while New is disabled, and when Edit is
    ''' disabled (a record is being entered) it offers to save through Gravar(0) first. Comando 2
    ''' closes the shared recordset before resetting.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)

        Try

            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()
            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Call Gravar(0)
                    End If
                End If
            End If
            If Comando = 2 Then If TbEntidadeEvento.State = 1 Then TbEntidadeEvento.Close()
            Call Type_Cast(Me)
            ' Mode 1 fills defaults and empties the snapshot arrays. The grid is then reloaded for
            ' the current customer.
            Controla_Botoes(1)
            Carrega_Grid_Itens()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub Carrega_Grid_Itens()

        Dim Tb_Itens_Aux As New DataSet
        Dim Select_Itens_AUX As String = "", SQL As String = ""
        Dim bs_Ent_Evento As New BindingSource
        Dim condicao As String = ""
        Dim Filtro_Aplicado As String = ""

        Try

            ' The permitted-events filter for this form is ANDed onto the customer condition. When
            ' it is blank, only the customer filter applies.
            Filtro_Aplicado = Carregar_Filtro_Eventos_Permitidos("frm_Clientes_Eventos")

            If Trim(Filtro_Aplicado) <> "" Then
                condicao = "(CD_ENTIDADE = " & Val(ed_Cliente.Text) & ") AND " & Filtro_Aplicado
            Else
                condicao = "(CD_ENTIDADE = " & Val(ed_Cliente.Text) & ")"
            End If


            ' Priority is shown as text: 1 is 'Normal', 0 is 'Baixa' and any other value is
            ' 'Urgente'. Rows are sorted newest first by date, then by start time.
            SQL = "SELECT DT_EVENTO, CD_EVENTO, DS_LOGIN_USUARIO_EVENTO, DS_OBJETIVO, " & _
                  "(CASE WHEN NR_PRIORIDADE = 1 THEN 'Normal' ELSE ( CASE WHEN NR_PRIORIDADE = 0 THEN 'Baixa' ELSE 'Urgente' END) END) AS NR_PRIORIDADE, DS_TIPO_EVENTOS FROM DBO.SEL_ENTIDADES_EVENTOS WHERE " & condicao & " ORDER BY DT_EVENTO DESC, HR_INICIO DESC"
            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()
            Call Loading_Inicia(False)
            Call Set_Data_Pesquisa(SQL, Tb_Itens_Aux, "SEL_ENTIDADES_EVENTOS", 0)
            bs_Ent_Evento.DataSource = Tb_Itens_Aux
            bs_Ent_Evento.DataMember = Tb_Itens_Aux.Tables("SEL_ENTIDADES_EVENTOS").TableName
            dgv_Detalhamento.DataSource = bs_Ent_Evento
            ' Reselects the row last double-clicked, so the user stays on the same line after a
            ' reload. Row 0 is deselected only when another row is chosen, so index 0 keeps the
            ' grid's default selection.
            If dgv_Detalhamento.RowCount <> 0 Then
                If Linha_Atual > 0 Then
                    dgv_Detalhamento.Rows(0).Selected = False
                    dgv_Detalhamento.Rows(Linha_Atual).Selected = True
                End If
            End If

            Call Loading_Fim(False)

            Select_Itens_AUX = String.Empty
            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the clicked event into the form and remembers its row index so that Carrega_Grid_Itens
    ''' can reselect it after the reload.
    ''' </summary>
    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick

        Try

            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub

            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_EVENTO").Value
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index
            Localizar()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
