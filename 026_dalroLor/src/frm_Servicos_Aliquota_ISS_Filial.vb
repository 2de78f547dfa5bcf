''' <summary>
''' Maintains the per-branch ISS rates of the service open on frm_Servicos, one row per item in
''' TBL_MATERIAIS_SERVICOS_ALIQUOTA_ISS_FILIAL keyed by service code and item number, with the whole
''' list shown in a grid. Load reads the user's permissions into TbPermissoes, binds TbServicos_ISS
''' to CnBanco and starts a blank entry through Novo. Toolbar buttons only send the configured
''' shortcut keys, so every action runs through the KeyDown handler, which dispatches to Novo,
''' Gravar, Relatorio, Alterar, Excluir or Cancelar. Controla_Botoes switches the form between new
''' entry (1), editing (3) and viewing a stored row (4), and in mode 4 compares screen snapshots to
''' record changes. The shared Codigo_Pesquisado names the item that Localizar loads, and
''' Linha_Atual remembers the grid row to reselect.
''' </summary>
Public Class frm_Servicos_Aliquota_ISS_Filial
    '*****************************************
    '* ROTINA DESTINADA A CRIAR AS VARIAVEIS *
    '*****************************************
    Dim TbServicos_ISS As New ADODB.Recordset
    ''' <summary>
    ''' Permission row for this form and user, passed to Get_Permissao_Usuario in Load;
    ''' Controla_Botoes, Relatorio and FormClosing read its X_INCLUIR, X_EXCLUIR and X_ALTERAR
    ''' fields, so it must be open on a row before any of them runs.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Grid row index taken on double-click; Excluir lowers it by one and Carrega_Grid_Itens
    ''' reselects it only when it is above zero.
    ''' </summary>
    Dim Linha_Atual As Integer
    ''' <summary>
    ''' Snapshot of the screen values taken each time Controla_Botoes enters mode 4.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    ''' <summary>
    ''' Snapshot from the previous mode-4 pass; mode 1 resets both arrays to one element, so the
    ''' first record viewed after a new entry is never compared with the record shown before it.
    ''' </summary>
    Dim Vetor_Dados_Anterior(0) As String

    '*************************************
    '* Funcao Permissao dos Usuários     *
    '*************************************
    Private Function Get_Permissao_User_OLD() As Byte
        ' Opens the permission view filtered by this form's Name and the current user code, and
        ' appends a read-only marker to the caption when all three flags are False.
        Try
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status label repaint before the query blocks the UI thread; the
            ' same pattern recurs throughout the form.
            System.Windows.Forms.Application.DoEvents()
            Dim Sql As String = ""
            With TbPermissoes
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                Sql = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing, TbPermissoes, Sql)
                Sql = String.Empty
                If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                    Me.Text = Me.Text & " - SOMENTE LEITURA"
                End If
            End With
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Function

    '******************************************
    '* ROTINA DE CARREGAMENTO DOS BOTOES      *
    '******************************************
    Private Sub Carrega_Imagens()
        Try
            ' Every image comes by position from the shared list on frm_Principal, so the list
            ' must hold at least 97 images; an index past its end raises an error that goes to
            ' Trata_Erros, and the buttons after that line keep no image.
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
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub

    '*****************************************
    '* Função para Controle dos Botões       *
    '* Recebe um valor numerico,             *
    '* -1 = Botão Novo Registro/Inclusão     *
    '* -2 = Localização Registro/Alteração   *
    '* -3 = Botão Editar/Alterar             *
    '* -4 = Botão Novo ou Localização        *
    '*****************************************
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        ' Modes used are 1 (new entry), 3 (edit) and 4 (viewing a stored row); any other value
        ' changes only the status text, and the read-only branch below takes precedence over every
        ' mode.
        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            System.Windows.Forms.Application.DoEvents()

            ' A user with none of the three rights gets locked fields and disabled edit buttons
            ' whatever mode was asked for.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1
                        ' Excluir stays enabled in a new entry so the same key can abandon the
                        ' unsaved record (the else branch in Excluir).
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        ' Clearing both snapshots stops mode 4 from logging the new record against
                        ' the record that was shown before it.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        ' Formata_Campos guarantees numeric text in the rate fields before the
                        ' user types, so Gravar's CDbl calls always get a number.
                        Formata_Campos()
                        If txt_Filial.Enabled = True Then txt_Filial.Focus()
                        ' Busca_MaxItem works over CD_ITEM of this service's rows and reads the
                        ' service code from frm_Servicos, which must still be open.
                        ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_MATERIAIS_SERVICOS_ALIQUOTA_ISS_FILIAL", "CD_SERVICO = " & Val(frm_Servicos.txt_Codigo.Text))

                        frm_Principal.ErrorProvider.Clear()
                    Case 3
                        ' Without X_ALTERAR nothing changes, so the form stays in view mode;
                        ' delete rights are checked separately with X_EXCLUIR.
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True
                        End If

                    ' View mode: fields locked, Novo and Editar follow the user's rights, and
                    ' Salvar, Excluir and Cancelar are off until the user picks an action.
                    Case 4
                        Habilita_Campo(2, Me)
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
                        Formata_Campos()
                        frm_Principal.ErrorProvider.Clear()
                        ' The snapshot is taken last, after Localizar has filled the fields, the
                        ' header and the grid, so it reflects what is stored.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        ' A snapshot from Carrega_Vetor_Dados_Tela is expected to hold more than
                        ' one element, so Length > 1 separates it from the reset one-element
                        ' array. Trace: after Novo the first Localizar logs nothing and only
                        ' stores its snapshot; after an edit and save, Gravar calls Localizar
                        ' again and this call gets both the old and the new values.
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_MATERIAIS_SERVICOS_ALIQUOTA_ISS_FILIAL", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        ' The current snapshot becomes the baseline for the next comparison.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub

    ''' <summary>
    ''' Makes sure the record is saved before it is printed, then opens the print settings and runs
    ''' the report filtered to the current service.
    ''' </summary>
    Private Sub Relatorio()
        Try
            ' An unsaved record is saved first; if it still has no numeric ID (validation failed
            ' or Salvar was disabled), there is nothing to print and the method stops.
            If IsNumeric(lbl_ID.Text) = False Then
                Call Gravar(0)
                If IsNumeric(lbl_ID.Text) = False Then Exit Sub
            Else
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    ' Editar is disabled only in modes 1 and 3, so this asks to save only while
                    ' the user may be holding unsaved edits.
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Call Gravar(0)
                        End If
                    End If
                End If
            End If
            st_Status.Text = "Aguarde... Configurando Relatório."
            System.Windows.Forms.Application.DoEvents()
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' The filter stays in the shared Ds_Formula_Relatorio for the report call; with
            ' ed_Material showing 15 it reads
            ' {SEL_MATERIAIS_SERVICOS_ALIQUOTA_ISS_FILIAL.CD_SERVICO} = 15.
            Ds_Formula_Relatorio = "{SEL_MATERIAIS_SERVICOS_ALIQUOTA_ISS_FILIAL.CD_SERVICO} = " & ed_Material.Text
            Call Centra_Relatorio("rel_Servicos_Aliquota_ISS_Filial.lay", "ALÍQUOTA DE ISS POR FILIAL.", "Alíquota de ISS por Filial")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub

    '***********************************************
    '* Rotina para Alterar o Registro Selecionado  *
    '***********************************************
    Private Sub Alterar()
        Try
            ' The guard makes the keyboard shortcut obey the button state set by Controla_Botoes,
            ' so users without edit rights cannot reach mode 3 by key.
            If btn_Editar.Enabled = False Then Exit Sub
            Controla_Botoes(3)
            If txt_Filial.Enabled = True Then txt_Filial.Focus()
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub

    '***********************************************
    '* ROTINA QUE RETORNA AO ULTIMO REGISTRO       *
    '* COLOCADO NA TELA OU NOVO DEPENDENDO DO CASO *
    '***********************************************
    Private Sub Cancelar()
        Try
            ' A saved record is reloaded from the database by its item number, which discards any
            ' edits on screen; an unsaved one is cleared and a fresh new entry begins.
            If IsNumeric(lbl_ID.Text) = True Then
                Codigo_Pesquisado = ed_Item.Text
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub

    '*************************************************************
    '* Rotina de Exclusão                                        *
    '* Confirmar a Exclusão e Caso Positivo Exclui o Registro    *
    '*************************************************************
    Private Sub Excluir()
        Try
            ' Same guard as Alterar: the shortcut works only while Controla_Botoes leaves the
            ' button enabled.
            If btn_Excluir.Enabled = False Then Exit Sub
            st_Status.Text = "Aguarde... Excluíndo Dados."
            System.Windows.Forms.Application.DoEvents()
            If IsNumeric(lbl_ID.Text) = True Then
                ' DefaultButton2 makes No the default, so pressing Enter does not delete the item.
                If MsgBox("Confirma Exclusão do Item : " & ed_Item.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
                ' Loading_Fim is reached inside Carrega_Grid_Itens below.
                Call Loading_Inicia()
                ' The row is identified by service and item, not by CD_ID.
                Call Deleta_Dados("TBL_MATERIAIS_SERVICOS_ALIQUOTA_ISS_FILIAL", "(CD_SERVICO = " & Val(ed_Material.Text) & ") AND (CD_ITEM = " & Val(ed_Item.Text) & ")")
                ' Moves the grid selection to the row above the deleted one: deleting the row at
                ' index 3 reselects index 2, and deleting index 0 gives -1, which
                ' Carrega_Grid_Itens treats as no selection.
                Linha_Atual = Linha_Atual - 1
                ' Renumbers the remaining items so they run 1..n again before the grid is
                ' reloaded.
                Call Atualiza_Item()
            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            End If
            ' Both paths end the same way: the grid is reloaded and Novo(2) closes TbServicos_ISS
            ' and starts a blank entry without asking to save.
            Call Carrega_Grid_Itens()
            Call Novo(2)
            If txt_Filial.Enabled = True Then txt_Filial.Focus()
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub

    '*****************************************
    '* Rotina para a Gravação dos Dados      *
    '*****************************************
    Private Sub Gravar(ByVal Comando As Byte)
        ' Writes the screen into TbServicos_ISS, inserting when lbl_ID has no numeric ID and
        ' updating the open row otherwise, then reloads the item through Localizar.
        Try
            If btn_Salvar.Enabled = False Then Exit Sub
            ' The Tab moves focus out of the current field so its Validating handler (formatting,
            ' branch or city lookup, error icon) can run.
            System.Windows.Forms.SendKeys.Send("{TAB}")
            Call Formata_Campos()

            ' The branch is the only required field checked here; city and NFS-e code may be
            ' empty.
            If IsNumeric(txt_Filial.Text) = False Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            ' Any error icon still set on this form, from this check or from an earlier Validating
            ' handler, blocks the save and sends focus to a flagged field.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If
            Dim Sql As String = ""
            ' Loading_Fim is reached through Localizar, in Carrega_Grid_Itens or in its no-row
            ' branch.
            Call Loading_Inicia()
            With TbServicos_ISS
                ' State 0 is ADO's closed state: after Load, Novo(2) or a failed search there is
                ' no recordset open, so one is opened on the table with the filter CD_SERVICO = 0
                ' to give AddNew the table's columns; 2, 2 are adOpenDynamic and
                ' adLockPessimistic.
                If .State = 0 Then
                    Sql = "SELECT * FROM DBO.TBL_MATERIAIS_SERVICOS_ALIQUOTA_ISS_FILIAL WHERE (CD_SERVICO = 0)"
                    .Open((Sql), , 2, 2)
                    Sql = String.Empty
                End If
                ' Only new rows get AddNew and a creating user; otherwise the fields below
                ' overwrite the row that Localizar left current, so an update depends on Localizar
                ' having opened exactly that row.
                If IsNumeric(lbl_ID.Text) = False Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If
                .Fields("CD_SERVICO").Value = ed_Material.Text
                .Fields("CD_ITEM").Value = ed_Item.Text
                .Fields("CD_FILIAL").Value = txt_Filial.Text
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                ' Safe to convert because Formata_Campos above replaced non-numeric text with 0;
                ' the conversion follows the current culture, matching the Standard format it
                ' applied.
                .Fields("AL_ISS").Value = CDbl(txt_AlISS.Text)
                .Fields("NR_PORCENTAGEM_REDUCAO_ISS").Value = CDbl(txtPorcentagemReducaoIss.Text)
                ' Update time comes from the server rather than the local clock.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                ' A blank NFS-e code and a non-numeric city are stored as NULL, so both columns
                ' stay optional.
                If Trim(txt_Codigo_Tributacao_NFSe.Text) <> "" Then
                    .Fields("DS_CODIGO_TRIBUTACAO_NFSE").Value = txt_Codigo_Tributacao_NFSe.Text
                Else
                    .Fields("DS_CODIGO_TRIBUTACAO_NFSE").Value = DBNull.Value
                End If

                If IsNumeric(txt_Cidade.Text) = True Then
                    .Fields("CD_CIDADE").Value = txt_Cidade.Text
                Else
                    .Fields("CD_CIDADE").Value = DBNull.Value
                End If
                .Update()
            End With
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' After an insert, CD_ID is read back from the updated row; in both branches Localizar
            ' then reopens the recordset on that single item, refreshes the grid and switches to
            ' mode 4, which also logs the change.
            If IsNumeric(lbl_ID.Text) = False Then
                lbl_ID.Text = TbServicos_ISS.Fields("CD_ID").Value
                Codigo_Pesquisado = ed_Item.Text
                Call Localizar()
            Else
                Codigo_Pesquisado = ed_Item.Text
                Call Localizar()
            End If
            st_Status.Text = "Pronto."
        Catch ex As Exception
            ' Cancels a pending AddNew or edit only when the recordset is open (state 1) and on a
            ' row, so a failed Update is not carried into the next save.
            If TbServicos_ISS.State = 1 AndAlso Not TbServicos_ISS.BOF AndAlso Not TbServicos_ISS.EOF Then TbServicos_ISS.CancelUpdate()
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub

    '*************************************************
    '* ROTINA PARA LOCALIZAR UM REGISTRO NO BD       *
    '*************************************************
    Private Sub Localizar()
        ' Loads the item in Codigo_Pesquisado for the service on frm_Servicos into the fields,
        ' then refreshes the header and grid and switches to view mode.
        Try
            ' Zero means no item was chosen, and the form is left as it is.
            If Codigo_Pesquisado = 0 Then Exit Sub
            Call Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            System.Windows.Forms.Application.DoEvents()
            Call Loading_Inicia()
            Dim Sql As String
            With TbServicos_ISS
                ' The recordset is reopened on every search, so after Localizar TbServicos_ISS
                ' holds only this item, the row that Gravar later updates.
                If .State = 1 Then .Close()
                Sql = "SELECT * FROM DBO.SEL_MATERIAIS_SERVICOS_ALIQUOTA_ISS_FILIAL WHERE (CD_SERVICO = " & Val(frm_Servicos.txt_Codigo.Text) & ") AND (CD_ITEM = " & Codigo_Pesquisado & ")"
                .Open((Sql), , 2, 2)
                ' Cleared once used, so the value from one search is not reused by the next
                ' caller.
                Codigo_Pesquisado = Nothing
                Sql = String.Empty

                ' No matching row: the form goes to view mode with the fields as Type_Cast left
                ' them, and Loading_Fim is called here because Carrega_Grid_Itens is skipped.
                If .RecordCount <= 0 Then
                    Call Controla_Botoes(4)
                    Loading_Fim()
                    Exit Sub
                Else
                    ' Each field is copied only when it holds a number, a date or a non-null
                    ' value, so NULL columns leave the control as Type_Cast left it instead of
                    ' raising an error.
                    If IsNumeric(.Fields("CD_ID").Value) = True Then lbl_ID.Text = .Fields("CD_ID").Value
                    If IsNumeric(.Fields("CD_ITEM").Value) = True Then ed_Item.Text = .Fields("CD_ITEM").Value
                    If IsNumeric(.Fields("CD_FILIAL").Value) = True Then txt_Filial.Text = .Fields("CD_FILIAL").Value
                    If IsNumeric(.Fields("AL_ISS").Value) = True Then txt_AlISS.Text = .Fields("AL_ISS").Value
                    If IsNumeric(.Fields("NR_PORCENTAGEM_REDUCAO_ISS").Value) = True Then txtPorcentagemReducaoIss.Text = .Fields("NR_PORCENTAGEM_REDUCAO_ISS").Value
                    If IsDate(.Fields("DT_CADASTRO").Value) = True Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                    If IsDate(.Fields("DT_ATUALIZACAO").Value) = True Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                    If IsDBNull(.Fields("DS_CODIGO_TRIBUTACAO_NFSE").Value) = False Then txt_Codigo_Tributacao_NFSe.Text = .Fields("DS_CODIGO_TRIBUTACAO_NFSE").Value
                    If IsDBNull(.Fields("CD_CIDADE").Value) = False Then
                        txt_Cidade.Text = .Fields("CD_CIDADE").Value
                        ' Only the city name is shown here, while txt_Cidade_Validating shows name
                        ' and state as "city/UF".
                        lbl_Cidade.Text = retornarValorConsulta(Of String)($"SELECT DS_CIDADE FROM TBL_ENDERECO_CIDADES WHERE CD_CIDADE = {txt_Cidade.Text}")
                    End If

                    st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                    System.Windows.Forms.Application.DoEvents()

                    If IsDBNull(.Fields("DS_LOGIN").Value) = False Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                    If IsDBNull(.Fields("DS_LOGINAT").Value) = False Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                    If IsDBNull(.Fields("DS_FILIAL").Value) = False Then lbl_Filial.Text = .Fields("DS_FILIAL").Value

                End If
            End With
            ' Header and grid are loaded before Controla_Botoes(4) so the mode-4 snapshot sees the
            ' finished screen.
            Call Carrega_Dados_Cabecalho()
            Call Carrega_Grid_Itens()
            Call Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 0 is a user request (key or Load) and is guarded and may prompt; Excluir passes 2,
    ''' which skips the prompt and closes TbServicos_ISS so the next save starts from a fresh
    ''' recordset.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            System.Windows.Forms.Application.DoEvents()
            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub
                ' Editar disabled means mode 1 or 3, the only states with possibly unsaved input.
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                        ' A successful save ends in mode 4 with Salvar disabled, so Salvar still
                        ' enabled means validation failed, and the new entry is abandoned to keep
                        ' the user's input.
                        If btn_Salvar.Enabled = True Then Exit Sub
                    End If
                End If
            End If
            If Comando = 2 Then If TbServicos_ISS.State = 1 Then TbServicos_ISS.Close()
            Call Type_Cast(Me)
            Call Controla_Botoes(1)
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub

    '*****************************************
    '* Rotina para carga dos Dados de Caba-  *
    '* ceçalho, Buscando o Registro Principal*
    '*****************************************
    Private Sub Carrega_Dados_Cabecalho()
        ' Copies the service code, description, user and date from frm_Servicos into the header;
        ' that form must be open, since every query here uses its code.
        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            System.Windows.Forms.Application.DoEvents()
            ed_Material.Text = frm_Servicos.txt_Codigo.Text
            lbl_Material.Text = frm_Servicos.txt_Servico.Text
            If IsDate(frm_Servicos.lbl_DtCadastro.Text) = True Then
                ' The service registration date is shown as dd/MM/yyyy; if that label holds no
                ' date the server's date is used.
                ed_DtEmissao.Text = Format(CDate(frm_Servicos.lbl_DtCadastro.Text), "dd/MM/yyyy")
            Else
                ed_DtEmissao.Text = Busca_DataHora_Servidor(1)
            End If
            ed_Usuario.Text = frm_Servicos.lbl_Usuario.Text
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub

    '*****************************************
    '* Rotina para carga dos dados da Grid   *
    '*****************************************
    Private Sub Carrega_Grid_Itens()
        ' Rebuilds the grid from every row of the current service, ordered by item, in a new
        ' DataSet bound through a BindingSource.
        Try
            Dim Itens As New DataSet
            Dim Parte_Itens As New BindingSource
            Dim Sql As String
            Sql = "SELECT * FROM DBO.SEL_MATERIAIS_SERVICOS_ALIQUOTA_ISS_FILIAL WHERE (CD_SERVICO = " & Val(ed_Material.Text) & ") ORDER BY CD_ITEM"
            st_Status.Text = "Aguarde... Pesquisando Itens."
            System.Windows.Forms.Application.DoEvents()
            Call Loading_Inicia()
            Call Set_Data_Pesquisa(Sql, Itens, "SEL_MATERIAIS_SERVICOS_ALIQUOTA_ISS_FILIAL")

            Parte_Itens.DataSource = Itens
            Parte_Itens.DataMember = Itens.Tables("SEL_MATERIAIS_SERVICOS_ALIQUOTA_ISS_FILIAL").TableName
            dgv_Detalhamento.DataSource = Parte_Itens
            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            Else
                ' Row 0's selection is cleared first so only Linha_Atual is highlighted;
                ' Linha_Atual must be a valid row index of the reloaded grid.
                If Linha_Atual > 0 Then
                    dgv_Detalhamento.Rows(0).Selected = False
                    dgv_Detalhamento.Rows(Linha_Atual).Selected = True
                End If
            End If
            Call Loading_Fim()
            Sql = String.Empty
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub

    ''' <summary>
    ''' Renumbers the service's items to 1..n in CD_ITEM order, used after a deletion; items 1, 2,
    ''' 4, 5 become 1, 2, 3, 4.
    ''' </summary>
    Private Sub Atualiza_Item()
        Try
            Dim RsAux As New ADODB.Recordset
            Dim Sql As String
            With RsAux
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                Sql = "SELECT * FROM DBO.TBL_MATERIAIS_SERVICOS_ALIQUOTA_ISS_FILIAL WHERE (CD_SERVICO = " & Val(ed_Material.Text) & ") ORDER BY CD_ITEM"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing, RsAux, Sql)
                Sql = String.Empty
                ' Each UPDATE matches the old number read from this client-side recordset, whose
                ' values do not change while the table does; with distinct numbers processed in
                ' ascending order, each row moves into a number that is either its own or already
                ' vacated, so no two rows share a number mid-run.
                If .RecordCount > 0 Then
                    Dim Cont_Item As Integer = 1

                    .MoveFirst()
                    Do While .EOF = False
                        CnBanco.Execute("UPDATE DBO.TBL_MATERIAIS_SERVICOS_ALIQUOTA_ISS_FILIAL SET CD_ITEM = " & Cont_Item & " WHERE (CD_SERVICO = " & Val(ed_Material.Text) & ") AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")")
                        Cont_Item += 1
                        .MoveNext()
                    Loop
                End If
                .Close()
            End With
            RsAux = Nothing
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub

    ' *****************************************
    ' * Rotina para Formatação dos Campos     *
    ' *****************************************
    Private Sub Formata_Campos()
        ' Replaces non-numeric text in the two rate fields with 0 and shows both in the Standard
        ' format (thousands separator, two decimals), e.g. 1234.5 becomes 1,234.50 under en-US.
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            System.Windows.Forms.Application.DoEvents()
            If IsNumeric(txt_AlISS.Text) = False Then txt_AlISS.Text = 0
            If IsNumeric(txtPorcentagemReducaoIss.Text) = False Then txtPorcentagemReducaoIss.Text = 0
            txt_AlISS.Text = Format(txt_AlISS.Text, "Standard")
            txtPorcentagemReducaoIss.Text = Format(txtPorcentagemReducaoIss.Text, "Standard")
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub

    '********************************************
    '* ROTINA PARA ALINHAR AS COLUNAS DA GRID   *
    '********************************************
    Private Sub Alinha_Header()
        ' Columns CD_ITEM and AL_ISS must already exist in the grid, because this runs in Shown
        ' before any data is bound.
        Try
            dgv_Detalhamento.Columns("CD_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("AL_ISS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            ' Turning off AutoGenerateColumns keeps binding from adding a column for every other
            ' field of the view.
            dgv_Detalhamento.AutoGenerateColumns = False
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub

    ''' <summary>
    ''' Closes the two recordsets if open (state 1) and releases them before Libera_Form.
    ''' </summary>
    Private Sub frm_Servicos_Aliquota_ISS_Filial_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            If TbServicos_ISS.State = 1 Then TbServicos_ISS.Close()
            TbServicos_ISS = Nothing
            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing
            Call Libera_Form(Me)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub
    ''' <summary>
    ''' Single dispatch point for every action: each test matches a configured shortcut code pressed
    ''' without Shift, and the toolbar buttons send the same keys, so a button and its key behave
    ''' the same way.
    ''' </summary>
    Private Sub frm_Servicos_Aliquota_ISS_Filial_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            If (e.KeyCode = Cd_Novo) And (e.Shift = 0) Then
                e.Handled = False
                If txt_Filial.Enabled = True Then txt_Filial.Focus()
                Call Novo(0)
                Exit Sub
            End If
            If (e.KeyCode = Cd_Salvar) And (e.Shift = 0) Then
                e.Handled = False
                Call Gravar(0)
                Exit Sub
            End If
            If (e.KeyCode = Cd_Imprimir) And (e.Shift = 0) Then
                e.Handled = False
                Call Relatorio()
                Exit Sub
            End If
            If (e.KeyCode = Cd_Editar) And (e.Shift = 0) Then
                e.Handled = False
                Call Alterar()
                Exit Sub
            End If
            If (e.KeyCode = Cd_Excluir) And (e.Shift = 0) Then
                e.Handled = False
                Call Excluir()
                Exit Sub
            End If
            If (e.KeyCode = Cd_Cancelar) And (e.Shift = 0) Then
                e.Handled = False
                If txt_Filial.Enabled = True Then txt_Filial.Focus()
                Call Cancelar()
                Exit Sub
            End If
            If (e.KeyCode = Cd_InfoTab) And (e.Shift = 0) Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_MATERIAIS_SERVICOS_ALIQUOTA_ISS_FILIAL", "SEL_MATERIAIS_SERVICOS_ALIQUOTA_ISS_FILIAL")
                Exit Sub
            End If
            If (e.KeyCode = Cd_Sair) And (e.Shift = 0) Then
                e.Handled = False
                Me.Close()
                Exit Sub
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub
    ''' <summary>
    ''' Every key pressed on the form is passed to Enter_Tab.
    ''' </summary>
    Private Sub frm_Servicos_Aliquota_ISS_Filial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        Try
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub

    ''' <summary>
    ''' When opened from the registration screen with an item to show, Localizar loads the header,
    ''' grid and buttons itself, and the method returns after aligning the headers and maximizing.
    ''' </summary>
    Private Sub frm_Servicos_Aliquota_ISS_Filial_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Try
            ' frm_Nome is the shared marker set by the form that opened this one.
            Dim AUX_String As String = frm_Nome
            Call Alinha_Header()
            Select Case AUX_String
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()
                        Me.WindowState = FormWindowState.Maximized
                        Exit Sub
                    End If
            End Select

            ' Without an item to show, only the header and grid load and the blank entry started
            ' by Load stays on screen.
            Call Carrega_Dados_Cabecalho()
            Call Carrega_Grid_Itens()

            Me.WindowState = FormWindowState.Maximized
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try

    End Sub

    ''' <summary>
    ''' Permissions must be loaded first because Novo(0) below reaches Controla_Botoes, which reads
    ''' TbPermissoes.
    ''' </summary>
    Private Sub frm_Servicos_Aliquota_ISS_Filial_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)
            ' Connection and client-side cursor are set once here, so every later Open in Gravar
            ' and Localizar uses CnBanco and gets a usable RecordCount.
            With TbServicos_ISS
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With
            Call Novo(0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub

    Private Sub frm_Servicos_Aliquota_ISS_Filial_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            ' Only users allowed to edit are asked about unsaved data, and only while Editar is
            ' disabled (modes 1 and 3).
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    ' The style values add up to 3, the Yes/No/Cancel set (1 + 2), so Yes, No and
                    ' Cancel are shown and DefaultButton3 makes Cancel the default.
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Call Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            ' When the MDI parent is closing, No also disposes the form at once.
                            If e.CloseReason = CloseReason.MdiFormClosing Then MyBase.Dispose()
                    End Select
                End If
                ' Whatever the answer, closing is cancelled while any error icon remains, so Yes
                ' with a failed validation keeps the form open.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub

    '**************************
    '* EVENTOS DOS BOTÕES MENU*
    '**************************
    Private Sub btn_Novo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            ' Each toolbar button only sends its shortcut key, named by Busca_Descricao_Tecla and
            ' wrapped in braces for SendKeys, so the action runs in the form's KeyDown handler.
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub
    Private Sub btn_Editar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub
    Private Sub btn_Excluir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub
    Private Sub btn_Imprimir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub
    Private Sub btn_Salvar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub
    Private Sub btn_Cancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub
    Private Sub btn_Ajuda_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub
    Private Sub btn_Sair_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub


    Private Sub dgv_Detalhamento_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            ' An empty grid has no current row to read.
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub
            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value
            ' The row index is remembered so the grid reselects this row after Localizar reloads
            ' it.
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index
            Call Localizar()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try

    End Sub

    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        ' History exists only for saved records; frm_Nome tells the log search form which form
        ' called it.
        If IsNumeric(lbl_ID.Text) = True Then
            frm_Nome = Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes)
        End If
    End Sub

    ''' <summary>
    ''' These handlers are attached to txt_AlISS.
    ''' </summary>
    Private Sub txt_NrQuantidade_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_AlISS.GotFocus
        Call ComFocus(Me, txt_AlISS, "Informe a Quantidade.", 0)
    End Sub
    Private Sub txt_NrQuantidade_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_AlISS.LostFocus
        Call SemFocus(Me, txt_AlISS, 1)
    End Sub
    Private Sub txt_NrQuantidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_AlISS.KeyPress
        ' Each typed character is replaced by NumerosD's result, given the key code and the
        ' field's current text.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub
    Private Sub txt_NrQuantidade_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_AlISS.Validating
        ' Reformats both rate fields whenever the rate field is left.
        Call Formata_Campos()
    End Sub

    Private Sub txt_Filial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Filial.GotFocus
        Call ComFocus(Me, txt_Filial, "Código da Filial.", 1)
    End Sub
    Private Sub txt_Filial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Filial.LostFocus
        Call SemFocus(Me, txt_Filial, 1)
    End Sub
    Private Sub txt_Filial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Filial.KeyPress
        ' Each typed character is replaced by Numeros' result for the key code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Filial_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Filial.KeyDown
        Try
            ' The search key opens the same branch search as the button.
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Filial_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub
    ''' <summary>
    ''' Empty text flags the required branch; text equal to txt_DescCampo is left alone; a number is
    ''' looked up among the branches of Codigo_Empresa; anything else flags an error.
    ''' </summary>
    Private Sub txt_Filial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Filial.Validating
        Try
            If txt_Filial.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.",
 ErrorIconAlignment.MiddleLeft)
                lbl_Filial.Text = ""
            ElseIf txt_Filial.Text = txt_DescCampo Then
                Exit Sub
            ElseIf IsNumeric(txt_Filial.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                System.Windows.Forms.Application.DoEvents()
                Dim Sql As String
                Dim RsAux As New ADODB.Recordset
                With RsAux
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    Sql = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & txt_Filial.Text & " AND CD_EMPRESA = " & Codigo_Empresa
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing, RsAux, Sql)
                    Sql = String.Empty
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Nenhuma Filial com este Código",
 ErrorIconAlignment.MiddleLeft)
                        ' e.Cancel keeps focus in the field until an existing branch is entered.
                        e.Cancel = True
                    Else
                        lbl_Filial.Text = .Fields("DS_FILIAL").Value
                        ' An empty message is passed to clear the field's error icon once the
                        ' branch is found.
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                RsAux = Nothing
            Else
                lbl_Filial.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.",
 ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub
    ''' <summary>
    ''' Stores the caller name and current text before opening the branch search, which
    ''' txt_Filial_Validating later compares against.
    ''' </summary>
    Private Sub btn_Filial_Click(sender As Object, e As EventArgs) Handles btn_Filial.Click
        Try
            frm_Nome = Name
            txt_DescCampo = txt_Filial.Text
            Call Centra_Pesquisa(frm_PesqFilial, "frm_Filial")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub


    Private Sub txt_Codigo_Tributacao_NFSe_GotFocus(sender As Object, e As EventArgs) Handles txt_Codigo_Tributacao_NFSe.GotFocus
        ComFocus(Me, txt_Codigo_Tributacao_NFSe, "Código da Tributação NFS-e.", 0)
    End Sub

    Private Sub txt_Codigo_Tributacao_NFSe_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Codigo_Tributacao_NFSe.KeyPress
        ' Each typed character is replaced by Letras' result with False as its second argument.
        e.KeyChar = CChar(Letras(e.KeyChar, False))
    End Sub

    Private Sub txt_Codigo_Tributacao_NFSe_LostFocus(sender As Object, e As EventArgs) Handles txt_Codigo_Tributacao_NFSe.LostFocus
        SemFocus(Me, txt_Codigo_Tributacao_NFSe, 1)
    End Sub

    Private Sub txt_Cidade_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Cidade.GotFocus
        Call ComFocus(Me, txt_Cidade, "Código da Cidade do Serviço.", 1)
    End Sub
    Private Sub txt_Cidade_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Cidade.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Cidade_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub
    Private Sub txt_Cidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Cidade.KeyPress
        ' Same filter as the NFS-e field, but with True as the second argument.
        e.KeyChar = CChar(Letras(e.KeyChar, True))
    End Sub
    Private Sub txt_Cidade_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Cidade.LostFocus
        Call SemFocus(Me, txt_Cidade, 1)
    End Sub
    ''' <summary>
    ''' A numeric code is looked up and shown as "city/UF"; other non-empty text opens the city
    ''' search pre-filled with it; if the field is still not numeric afterwards it is emptied with
    ''' no error, so the city stays optional and Gravar stores NULL.
    ''' </summary>
    Private Sub txt_Cidade_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Cidade.Validating
        Try
            ' Skips validation while the text equals the shared txt_DescCampo.
            If txt_Cidade.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Cidade.Text) = True Then
                Dim Sql As String
                Dim RsAux As New ADODB.Recordset
                With RsAux
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    Sql = "SELECT CD_CIDADE, DS_CIDADE, DS_UF FROM DBO.SEL_ENDERECO_CIDADES WHERE CD_CIDADE = " & txt_Cidade.Text
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Name, Nothing, RsAux, Sql)
                    Sql = String.Empty
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade, "Nenhum Registro com este Código.",
 ErrorIconAlignment.MiddleLeft)
                        ' An unknown code keeps focus in the field until it is corrected or
                        ' cleared.
                        e.Cancel = True
                    Else
                        lbl_Cidade.Text = .Fields("DS_CIDADE").Value & "/" & .Fields("DS_UF").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                RsAux = Nothing
            ElseIf txt_Cidade.Text <> "" Then
                frm_Nome = Name
                frm_PesqCidade.valorPesquisar = txt_Cidade.Text
                Call Centra_Pesquisa(frm_PesqCidade, "frm_Servicos_Aliquota_ISS_Filial")
            End If
            If IsNumeric(txt_Cidade.Text) = False Then
                txt_Cidade.Text = ""
                lbl_Cidade.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cidade, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub
    Private Sub btn_Cidade_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cidade.Click
        Try
            ' Unlike btn_Filial_Click, txt_DescCampo is not set here.
            frm_Nome = Name
            Centra_Pesquisa(frm_PesqCidade, "frm_Cidade")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub

    Private Sub txtPorcentagemReducaoIss_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtPorcentagemReducaoIss.Validating
        ' Same formatting as when leaving the rate field.
        Call Formata_Campos()
    End Sub

    Private Sub txtPorcentagemReducaoIss_KeyDown(sender As Object, e As KeyEventArgs) Handles txtPorcentagemReducaoIss.KeyDown
        Try
            ' Enter on this field formats both rates and offers to save at once, as a quick end to
            ' data entry.
            If e.KeyCode = Keys.Enter Then
                Call Formata_Campos()
                If MsgBox("Confirma Gravar o Item?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                    Call Gravar(0)
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub
End Class
