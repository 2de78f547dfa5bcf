''' <summary>
''' Edits the chemical-characteristic rows that belong to the lot currently open in frm_Lotes, one
''' row at a time, with a grid listing every row of that lot. Load reads the user's permission row
''' into TbPermissoes, and Controla_Botoes checks it on each state change (new, edit, located) to
''' decide which fields and buttons are active. The main toolbar buttons only send their shortcut
''' key, so the KeyDown handler is the one entry point into Novo, Gravar, Alterar, Excluir, Cancelar
''' and Relatorio. Saving, cancelling an edit and double-clicking the grid all go through the shared
''' Codigo_Pesquisado value into Localizar, which reloads the row, header and grid. Localizar then
''' calls Controla_Botoes(4), which snapshots the screen so that changes can be logged.
''' </summary>
Public Class frm_Laudo_Analise_Caracteristicas_Quimicas
    ''' <summary>
    ''' TbLaudoItens holds the single row being edited: Localizar opens it on the SEL_ view, or
    ''' Gravar opens it on the base table for a new row. TbPermissoes holds the permission flags
    ''' that Controla_Botoes, Relatorio and FormClosing read, so it must be open before any of them
    ''' run. TbLaudo_Total is only given a connection in Load and closed on exit.
    ''' </summary>
    Dim TbLaudoItens, TbLaudo_Total, TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Grid index of the last double-clicked row. Carrega_Grid_Itens reselects it and Excluir moves
    ''' it up one after a delete.
    ''' </summary>
    Dim Linha_Atual As Integer

    ''' <summary>
    ''' Screen snapshots used for change logging. A one-element array means "no previous snapshot",
    ''' which the Length &gt; 1 test in Controla_Botoes treats as nothing to compare.
    ''' </summary>
    Dim Vetor_Dados_Atual() As String = New String(0) {}
    Dim Vetor_Dados_Anterior() As String = New String(0) {}

    ''' <summary>
    ''' Opens the permission view row for this form and user into TbPermissoes. It appends " -
    ''' SOMENTE LEITURA" to the caption when the include, delete and alter flags are all false. The
    ''' function has no Return statement, so it yields the Byte default of 0.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            Dim Comando As String

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' The form is matched by its Name property, so renaming the form changes which
                ' permission row is found.
                Comando = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE " & "(DS_NOMEFORM = '" & Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, TbPermissoes, Comando)

                Comando = String.Empty

                ' The caption is marked read-only only when all three rights are missing. Any
                ' single right leaves it unchanged.
                If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                    Text = Text & " - SOMENTE LEITURA"
                End If
            End With
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Icons are picked by position in frm_Principal.img_Menus (index 3 is not used here), so
    ''' reordering that image list changes every button icon on this form.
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
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando selects the state: 1 is a new blank record, 3 is editing a loaded record, and 4 is a
    ''' record just located. Any other value only updates the status text. A user with none of the
    ''' three rights gets fields in Habilita_Campo mode 2 and the edit buttons disabled, whatever
    ''' Comando is.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Habilita_Campo(2, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

            Else
                Select Case Comando
                    Case 1 'NOVO

                        ' Without include rights the new record stays in mode 2 with Save
                        ' disabled. Novo and Editar are also turned off below, which leaves
                        ' Cancelar as the only action.
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Habilita_Campo(1, Me)

                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)

                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' Shrinking both snapshots back to one element means the next
                        ' Controla_Botoes(4) stores a baseline instead of logging a comparison
                        ' against the record shown before.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        ' Focus is set only when the field is enabled, because focusing a disabled
                        ' control does nothing.
                        If txt_Caracteristica.Enabled = True Then txt_Caracteristica.Focus()

                        Formata_Campos()
                        frm_Principal.ErrorProvider.Clear()

                    Case 3 'Alterar
                        ' Without the alter right this case changes nothing and the buttons keep
                        ' their previous state. Alterar cannot normally reach this point without
                        ' that right, because Case 4 enables Editar only when X_ALTERAR is true.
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

                    ' Reached at the end of every Localizar, whether or not the row was found. It
                    ' puts the form in browse mode: fields in mode 2, Save and Cancel off, and
                    ' Novo and Editar set by the user's rights.
                    Case 4 'Localizar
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

                        frm_Principal.ErrorProvider.Clear()

                        ' Snapshots the located record and logs a diff only when an earlier
                        ' snapshot exists. For example, after opening an item, Anterior has length
                        ' 1, so nothing is logged and that snapshot becomes Anterior. Pressing
                        ' Alterar does not reset the arrays. Gravar then calls Localizar, and the
                        ' new snapshot is compared against the old one and written with lbl_ID.
                        Vetor_Dados_Atual = (Carrega_Vetor_Dados_Tela(Me))
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_LAUDO_ANALISE_CARACTERISTICAS_QUIMICAS", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        ' Array assignment shares the reference rather than copying it.
                        ' Vetor_Dados_Atual gets a new value only from the next
                        ' Carrega_Vetor_Dados_Tela result.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select
            End If

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Makes sure a saved record exists before printing. An unsaved record is saved first, and
    ''' printing stops if it still has no ID, for example when validation fails or Save is disabled.
    ''' A record under edit (Editar disabled) is offered a save only to users with the alter right.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If Not IsNumeric(lbl_ID.Text) Then
                Gravar(0)

                If Not IsNumeric(lbl_ID.Text) Then Exit Sub
            Else
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If Not btn_Editar.Enabled Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Gravar(0)
                        End If
                    End If
                End If
            End If

            st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' The report filter is built from the lot number. CLng throws on a non-numeric lot,
            ' and the Catch sends that to Trata_Erros before any report opens.
            Ds_Formula_Relatorio = "{SEL_COMPRAS_SOLICITACAO.CD_LOTE} = " & CLng(ed_Lote.Text)
            Centra_Relatorio("rel_Compras_Socilitacao.lay", "DADOS DA SOLICITAÇÃO DE COMPRA.", "Relatório de Solicitação de Compra", Nothing, "", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Acts only when Editar is enabled, which Controla_Botoes(4) allows only after a record is
    ''' located and only with the alter right.
    ''' </summary>
    Private Sub Alterar()
        Try
            If Not btn_Editar.Enabled Then
                Exit Sub
            End If

            Controla_Botoes(3)

            If txt_Caracteristica.Enabled = True Then txt_Caracteristica.Focus()

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' For a saved record, edits are discarded by reloading the row from the database through
    ''' Localizar. For an unsaved one, the fields are reset and the form goes back to the new-record
    ''' state.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(lbl_ID.Text) Then
                ' Localizar reads this shared value and resets it to 0 after the query, so it has
                ' to be set immediately before each call.
                Codigo_Pesquisado = ed_Item.Text
                Localizar()
            Else
                Type_Cast(Me)
                Controla_Botoes(1)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the saved item after confirmation, or just abandons an unsaved one. Both paths then
    ''' refresh the grid and return to a blank new record.
    ''' </summary>
    Private Sub Excluir()
        Try
            If Not btn_Excluir.Enabled Then
                Exit Sub
            End If

            st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            Dim Msg As String

            If IsNumeric(lbl_ID.Text) Then
                Msg = "Confirma Exclusão do Item : " & txt_Nome_Caracteristica.Text & "?"

                ' DefaultButton2 makes No the default, so pressing Enter on the prompt does not
                ' delete.
                If MsgBox(Msg, MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                Else
                    Loading_Inicia(False)

                    ' Rows are deleted by lot and item number, not by CD_ID, so item numbers must
                    ' be unique within a lot. Atualiza_Item keeps them that way.
                    Deleta_Dados("TBL_LAUDO_ANALISE_CARACTERISTICAS_QUIMICAS", "(CD_LOTE = " & CLng(ed_Lote.Text) & ") AND (CD_ITEM = " & CLng(ed_Item.Text) & ")")
                    ' Moves the grid selection to the row above the deleted one. Deleting row 0
                    ' gives -1, which the Linha_Atual > 0 test in Carrega_Grid_Itens skips.
                    Linha_Atual = Linha_Atual - 1
                    ' Renumbers the remaining items so that the gap left by the deletion closes
                    ' before the grid reloads.
                    Atualiza_Item()
                End If
            Else
                Msg = "Cancelar Cadastro?"

                If MsgBox(Msg, MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            End If

            Carrega_Grid_Itens()
            ' Mode 2 tells Novo to close TbLaudoItens, so the next save opens a fresh cursor for
            ' AddNew instead of reusing the deleted row's cursor.
            Novo(2)

            If txt_Caracteristica.Enabled = True Then txt_Caracteristica.Focus()

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Validates the required fields, then inserts or updates the row through TbLaudoItens,
    ''' depending on whether lbl_ID already holds a saved ID. It finishes by reloading the row
    ''' through Localizar.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If Not btn_Salvar.Enabled Then Exit Sub

            ' Queues a Tab keystroke to move focus off the field being typed in, so that field's
            ' Validating handler can run and record its error on the shared ErrorProvider.
            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' Errors are gathered on frm_Principal.ErrorProvider. An unknown characteristic code
            ' flagged earlier by txt_Caracteristica_Validating blocks the save here as well.
            If Not IsNumeric(txt_Caracteristica.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txt_Caracteristica, "Código da Característica é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Trim(txt_Nome_Caracteristica.Text) = "" Then Provider_Erro(frm_Principal.ErrorProvider, txt_Nome_Caracteristica, "Nome da Característica é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Loading_Inicia(False)

            Dim Comando_Sql As String

            With TbLaudoItens
                ' With no record loaded (first save, or after Novo(2) closed the cursor), the base
                ' table is opened with the CD_LOTE = 0 filter to get an updatable cursor for
                ' AddNew. An existing record instead updates through the SEL_ view cursor that
                ' Localizar opened.
                If .State = ADODB.ObjectStateEnum.adStateClosed Then
                    Comando_Sql = "SELECT * FROM DBO.TBL_LAUDO_ANALISE_CARACTERISTICAS_QUIMICAS WHERE (CD_LOTE = 0)"
                    .Open(Comando_Sql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                    Comando_Sql = String.Empty
                End If

                ' A new row gets its creator and the next item number for the lot. Existing rows
                ' keep their item number and creator.
                If Not IsNumeric(lbl_ID.Text) Then
                    .AddNew()

                    .Fields("CD_USUARIO").Value = Codigo_Usuario

                    ' The lot comes from frm_Lotes here and from ed_Lote below. These agree only
                    ' because Carrega_Dados_Cabecalho copies frm_Lotes.lbl_Cod into ed_Lote.
                    ed_Item.Text = Busca_MaxItem("CD_ITEM", "SEL_LAUDO_ANALISE_CARACTERISTICAS_QUIMICAS", "CD_LOTE = " & CLng(frm_Lotes.lbl_Cod.Text))
                End If

                .Fields("CD_LOTE").Value = ed_Lote.Text
                .Fields("CD_ITEM").Value = ed_Item.Text
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario


                .Fields("CD_CARACTERISTICA").Value = txt_Caracteristica.Text
                .Fields("DS_CARACTERISTICA").Value = txt_Nome_Caracteristica.Text

                .Fields("DS_UNIDADE").Value = txt_Unidade.Text
                .Fields("DS_ESPECIFICACAO").Value = txt_Especificacao.Text
                .Fields("DS_RESULTADO").Value = txt_Resultado.Text
                .Fields("DS_METODO").Value = txt_Metodo.Text


                ' The update timestamp comes from the server clock, not the workstation's.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' Both branches reload the row so the screen shows the stored values and the grid
            ' refreshes. A new row first gets its generated ID, so that later saves take the
            ' update path.
            If Not IsNumeric(lbl_ID.Text) Then
                lbl_ID.Text = Busca_Identity("TBL_LAUDO_ANALISE_CARACTERISTICAS_QUIMICAS")

                Codigo_Pesquisado = ed_Item.Text
                Localizar()
            Else
                Codigo_Pesquisado = ed_Item.Text
                Localizar()
            End If

            ' When X_Novo_Registro_Item is set, the New shortcut key is sent so the user goes
            ' straight on to entering another characteristic.
            If X_Novo_Registro_Item = True Then
                SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
            End If

            st_Status.Text = "Pronto."
        Catch ex As Exception
            ' On failure, pending changes on the current row are discarded when the cursor is open
            ' (state 1) and positioned on a row, so that a later Update does not resubmit them.
            If TbLaudoItens.State = 1 AndAlso Not TbLaudoItens.BOF AndAlso Not TbLaudoItens.EOF Then TbLaudoItens.CancelUpdate()

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the item whose number is in Codigo_Pesquisado for the lot open in frm_Lotes. A value
    ''' of 0 means there is nothing to search, and the method returns at once.
    ''' </summary>
    Private Sub Localizar()
        Try
            If Codigo_Pesquisado = 0 Then Exit Sub

            Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Loading_Inicia(False)

            Dim Comando As String

            With TbLaudoItens
                ' Closing first is required because the cursor is reopened with a different query
                ' on each call.
                If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()

                Comando = "SELECT * " & _
                          "FROM DBO.SEL_LAUDO_ANALISE_CARACTERISTICAS_QUIMICAS " & _
                          "WHERE (CD_LOTE = " & CLng(frm_Lotes.lbl_Cod.Text) & ") " & _
                          "AND (CD_ITEM = " & CLng(Codigo_Pesquisado) & ")"

                .Open(Comando, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

                ' Resetting the shared code stops a later call from reloading the same item by
                ' accident.
                Codigo_Pesquisado = 0

                Comando = String.Empty

                ' With the client-side cursor set in Load, RecordCount is an exact count. Each
                ' field is copied only when it holds a usable value, so a null column leaves the
                ' control as Type_Cast left it.
                If .RecordCount > 0 Then
                    If IsNumeric(.Fields("CD_ID").Value) Then lbl_ID.Text = .Fields("CD_ID").Value

                    If IsNumeric(.Fields("CD_ITEM").Value) Then ed_Item.Text = .Fields("CD_ITEM").Value

                    If IsNumeric(.Fields("CD_CARACTERISTICA").Value) Then txt_Caracteristica.Text = .Fields("CD_CARACTERISTICA").Value

                    If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                    If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                    If Not IsDBNull(.Fields("DS_UNIDADE").Value) Then txt_Unidade.Text = .Fields("DS_UNIDADE").Value
                    If Not IsDBNull(.Fields("DS_ESPECIFICACAO").Value) Then txt_Especificacao.Text = .Fields("DS_ESPECIFICACAO").Value
                    If Not IsDBNull(.Fields("DS_RESULTADO").Value) Then txt_Resultado.Text = .Fields("DS_RESULTADO").Value
                    If Not IsDBNull(.Fields("DS_METODO").Value) Then txt_Metodo.Text = .Fields("DS_METODO").Value

                    'SE HOUVER RELACIONAMENTOS
                    st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                    Application.DoEvents()

                    If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                    If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value

                    ' When the stored row has no characteristic name but the related register
                    ' does, that name is written back to the base table and shown. Apostrophes are
                    ' doubled to keep the SQL literal intact.
                    If Not IsDBNull(.Fields("DS_CARACTERISTICA").Value) Then
                        txt_Nome_Caracteristica.Text = .Fields("DS_CARACTERISTICA").Value
                    Else
                        If IsNumeric(txt_Caracteristica.Text) Then
                            Dim Nome_Caracteristica As String = ""

                            If Not IsDBNull(.Fields("DS_CARACTERISTICA_CADASTRO").Value) Then Nome_Caracteristica = .Fields("DS_CARACTERISTICA_CADASTRO").Value

                            If Trim(Nome_Caracteristica) <> "" Then
                                st_Status.Text = "Aguarde... Atualizando Nome da Característica."
                                Application.DoEvents()

                                With ConexaoBd.CnBanco
                                    .Execute("UPDATE DBO.TBL_LAUDO_ANALISE_CARACTERISTICAS_QUIMICAS " & _
                                             "SET DS_CARACTERISTICA = '" & Replace(Nome_Caracteristica, "'", "''") & "' " & _
                                             "WHERE (CD_LOTE = " & CLng(frm_Lotes.lbl_Cod.Text) & ") " & _
                                             "AND (CD_ITEM = " & CLng(ed_Item.Text) & ")")

                                    txt_Nome_Caracteristica.Text = Nome_Caracteristica
                                End With
                            End If
                        End If
                    End If
                Else
                    ' If the item is not found, the form switches to browse mode and returns
                    ' without touching the header or the grid. Loading_Fim closes the indicator
                    ' opened above.
                    Controla_Botoes(4)
                    Loading_Fim(False)
                    Exit Sub
                End If
            End With

            ' Order matters here. The header sets ed_Lote, which Carrega_Grid_Itens parses for its
            ' query, and Controla_Botoes(4) runs last so its snapshot includes the fields loaded
            ' above.
            Carrega_Dados_Cabecalho()
            Carrega_Grid_Itens()

            Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 0 comes from the New key or from Load: it requires Novo to be enabled and offers to
    ''' save a record under edit. Comando 2 comes from Excluir and closes the item cursor. All modes
    ''' then clear the fields and enter the new-record state.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                If Not btn_Novo.Enabled Then Exit Sub

                ' A disabled Editar means the form is in the new or edit state, so there may be
                ' unsaved input.
                If Not btn_Editar.Enabled Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Gravar(0)
                    End If
                End If
            End If

            If Comando = 2 Then ' CHAMADO DO CANCELAR DO GRID
                If TbLaudoItens.State = ADODB.ObjectStateEnum.adStateOpen Then TbLaudoItens.Close()
            End If

            Type_Cast(Me)
            Formata_Campos()
            Controla_Botoes(1)
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the lot header from the open frm_Lotes form. When the lot's date cannot be parsed,
    ''' the emission date falls back to the server date from Busca_DataHora_Servidor(1).
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()

            ed_Lote.Text = frm_Lotes.lbl_Cod.Text

            lbl_Descricao_Tecnica.Text = frm_Lotes.txt_NomeTecnico.Text

            If IsDate(frm_Lotes.lbl_DtCadastro.Text) Then
                ed_DtEmissao.Text = Format(CDate(frm_Lotes.lbl_DtCadastro.Text), "dd/MM/yyyy")
            Else
                ed_DtEmissao.Text = Busca_DataHora_Servidor(1)
            End If

            ed_Usuario.Text = frm_Lotes.lbl_Usuario.Text

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Only sets status text. Callers run it after the fields are reset and before a save.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Queries every item of the lot in ed_Lote, ordered by item number, and binds the result to
    ''' the grid through a new BindingSource on each call.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()
        Try
            Dim Ds_Pesquisa As New DataSet
            Dim bs_Origem As New BindingSource
            Dim Comando As String

            Comando = "SELECT * " & _
                        "FROM DBO.SEL_LAUDO_ANALISE_CARACTERISTICAS_QUIMICAS " & _
                        "WHERE (CD_LOTE = " & CLng(ed_Lote.Text) & ") " & _
                        "ORDER BY CD_ITEM"

            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            Loading_Inicia(False)
            Set_Data_Pesquisa(Comando, Ds_Pesquisa, "SEL_LAUDO_ANALISE_CARACTERISTICAS_QUIMICAS", 0)

            bs_Origem.DataSource = Ds_Pesquisa
            bs_Origem.DataMember = Ds_Pesquisa.Tables("SEL_LAUDO_ANALISE_CARACTERISTICAS_QUIMICAS").TableName

            dgv_Detalhamento.DataSource = bs_Origem

            ' An empty lot leaves the grid blank and shows a status message instead of selecting a
            ' row.
            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            Else
                'O SELECTED FALSE NO ITEM 0 EVITA QUE A PRIMEIRA LINHA FIQUE MARCADA
                If Linha_Atual > 0 Then
                    dgv_Detalhamento.Rows(0).Selected = False

                    ' Reselects the last used row. Example: with items in rows 0–2, deleting row 2
                    ' sets Linha_Atual to 1, and the reloaded two-row grid selects row 1.
                    dgv_Detalhamento.Rows(Linha_Atual).Selected = True
                End If
            End If

            Loading_Fim(False)

            Comando = String.Empty

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Rewrites the lot's item numbers as 1, 2, 3… in their current order. Example: items 1, 3 and
    ''' 4 become 1, 2 and 3. Walking in ascending order means each new number is either already free
    ''' or the row's own number, so no two rows share a number mid-loop.
    ''' </summary>
    Private Sub Atualiza_Item()
        Try
            Dim TbPesquisa As New ADODB.Recordset
            Dim Contador As Integer
            Dim Comando As String

            With TbPesquisa
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Comando = "SELECT * FROM DBO.SEL_LAUDO_ANALISE_CARACTERISTICAS_QUIMICAS WHERE (CD_LOTE = " & CLng(ed_Lote.Text) & ") ORDER BY CD_ITEM"

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, TbPesquisa, Comando)

                Comando = String.Empty

                If .RecordCount > 0 Then
                    Contador = 1

                    .MoveFirst()

                    Do While Not .EOF
                        With ConexaoBd.CnBanco
                            ' The loop reads CD_ITEM from the client-side snapshot, so the updates
                            ' sent to the database do not move the cursor or change the values
                            ' still to be read.
                            .Execute("UPDATE DBO.SEL_LAUDO_ANALISE_CARACTERISTICAS_QUIMICAS SET CD_ITEM = " & Contador & " WHERE (CD_LOTE = " & CLng(ed_Lote.Text) & ") AND (CD_ITEM = " & CLng(TbPesquisa.Fields("CD_ITEM").Value) & ")")
                        End With

                        Contador = Contador + 1

                        .MoveNext()
                    Loop
                End If
                .Close()

                TbPesquisa = Nothing
            End With
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets header alignment for the first four columns. Shown calls it before Carrega_Grid_Itens
    ''' so that AutoGenerateColumns is already false when data binds, and only the designer's
    ''' columns appear.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Detalhamento.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Detalhamento.Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            dgv_Detalhamento.AutoGenerateColumns = False
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Closes whichever recordsets are still open (state 1) and drops them before handing the form
    ''' to Libera_Form.
    ''' </summary>
    Private Sub frm_Laudo_Analise_Caracteristicas_Quimicas_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            If TbLaudoItens.State = 1 Then TbLaudoItens.Close()
            TbLaudoItens = Nothing
            If TbLaudo_Total.State = 1 Then TbLaudo_Total.Close()
            TbLaudo_Total = Nothing
            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Libera_Form(Me)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Central command dispatcher, fed both by real keystrokes and by the keys that the toolbar
    ''' buttons send. Each command runs only when Shift is not held, and e.Handled stays False so
    ''' the key is not swallowed.
    ''' </summary>
    Private Sub frm_Laudo_Analise_Caracteristicas_Quimicas_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Novo And e.Shift = vbFalse Then
                e.Handled = False

                If txt_Caracteristica.Enabled = True Then txt_Caracteristica.Focus()

                Novo(0)
            ElseIf e.KeyCode = Variaveis.Cd_Salvar And e.Shift = vbFalse Then
                e.Handled = False
                Gravar(0)
            ElseIf e.KeyCode = Variaveis.Cd_Imprimir And e.Shift = vbFalse Then
                e.Handled = False
                Relatorio()
            ElseIf e.KeyCode = Variaveis.Cd_Editar And e.Shift = vbFalse Then
                e.Handled = False
                Alterar()
            ElseIf e.KeyCode = Variaveis.Cd_Excluir And e.Shift = vbFalse Then
                e.Handled = False
                Excluir()
            ElseIf e.KeyCode = Variaveis.Cd_Cancelar And e.Shift = vbFalse Then
                e.Handled = False

                If txt_Caracteristica.Enabled = True Then txt_Caracteristica.Focus()

                Cancelar()
            ElseIf e.KeyCode = Variaveis.Cd_InfoTab And e.Shift = vbFalse Then
                e.Handled = False
                Informacao_Tabelas(Me, "TBL_LAUDO_ANALISE_CARACTERISTICAS_QUIMICAS", "SEL_LAUDO_ANALISE_CARACTERISTICAS_QUIMICAS")
            ElseIf e.KeyCode = Variaveis.Cd_Sair And e.Shift = vbFalse Then
                e.Handled = False
                Me.Close()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Enter_Tab receives every keypress on the form.
    ''' </summary>
    Private Sub frm_Laudo_Analise_Caracteristicas_Quimicas_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' When opened from a register screen with an item code, the form goes straight to Localizar,
    ''' which fills the header and grid itself. Otherwise it loads the lot header and its grid for a
    ''' fresh entry.
    ''' </summary>
    Private Sub frm_Laudo_Analise_Caracteristicas_Quimicas_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    ' Localizar loads the header and grid itself, so those setup steps are
                    ' skipped on this path.
                    If Codigo_Pesquisado > 0 Then
                        Alinha_Header()
                        Localizar()
                        WindowState = FormWindowState.Maximized
                        Exit Sub
                    End If
            End Select

            Alinha_Header()
            Carrega_Dados_Cabecalho()

            Carrega_Grid_Itens()

            Formata_Campos()

            WindowState = FormWindowState.Maximized
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Permissions must load first, because Novo(0) at the end reaches Controla_Botoes, which reads
    ''' TbPermissoes fields. The cursor settings must be applied before Localizar or Gravar open the
    ''' recordsets.
    ''' </summary>
    Private Sub frm_Laudo_Analise_Caracteristicas_Quimicas_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Get_Permissao_Usuario(TbPermissoes, Me)

            Dicas_BarraMenu(Me, bar_Menu)
            Carrega_Imagens()
            Carrega_Configuracoes_Formulario(Me)

            Cria_TxtFoco(Me)

            With TbLaudoItens
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            With TbLaudo_Total
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            ' Leaves the form in the new-record state with buttons matching the user's rights.
            Novo(0)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Only users with the alter right are prompted, and only while Editar is disabled, meaning new
    ''' or edited input may be unsaved. Cancel keeps the form open, Yes saves, and No clears pending
    ''' errors so the close can proceed.
    ''' </summary>
    Private Sub frm_Laudo_Analise_Caracteristicas_Quimicas_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If Not btn_Editar.Enabled Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True

                            Exit Sub
                        Case MsgBoxResult.Yes
                            Gravar(0)

                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()

                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                MyBase.Dispose()
                            End If
                    End Select
                End If

                ' Any error still on the shared ErrorProvider (for example after a failed save)
                ' cancels the close, so invalid input is not silently dropped.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    'Eventos da Tela
    Private Sub txt_Caracteristica_GotFocus(sender As Object, e As EventArgs) Handles txt_Caracteristica.GotFocus
        ' ComFocus and SemFocus are paired on each field's focus events. ComFocus receives the
        ' field's hint text.
        ComFocus(Me, txt_Caracteristica, "Código do Produto.", 0)
    End Sub

    Private Sub txt_Caracteristica_LostFocus(sender As Object, e As EventArgs) Handles txt_Caracteristica.LostFocus
        SemFocus(Me, txt_Caracteristica, 1)
    End Sub

    Private Sub txt_Caracteristica_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Caracteristica.KeyPress
        ' Each keystroke is replaced by the result of Letras before the box accepts it.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Caracteristica_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Caracteristica.KeyDown
        Try
            ' The search key opens the same lookup as the search button.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Caracteristica_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' An empty code flags an error and clears the name. A code equal to txt_DescCampo skips the
    ''' lookup. Otherwise a numeric code is looked up in the characteristic register: a miss keeps
    ''' focus in the field through e.Cancel, and a hit fills the name and clears the error.
    ''' </summary>
    Private Sub txt_Caracteristica_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Caracteristica.Validating
        Try
            If txt_Caracteristica.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Caracteristica, "Código da Característica é Obrigatório.", ErrorIconAlignment.MiddleLeft)

                txt_Nome_Caracteristica.Text = ""

            ElseIf txt_Caracteristica.Text <> txt_DescCampo Then
                If IsNumeric(txt_Caracteristica.Text) Then
                    Dim Comando As String

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Característica."
                    Application.DoEvents()

                    Dim Tblocal As New ADODB.Recordset

                    With Tblocal
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                        ' The code is concatenated into the SQL only after IsNumeric has passed.
                        Comando = "SELECT CD_CARACTERISTICA, DS_CARACTERISTICA FROM DBO.TBL_LAUDO_ANALISE_CARACTERISTICAS WHERE CD_CARACTERISTICA = " & Me.txt_Caracteristica.Text
                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, Tblocal, Comando)

                        Comando = String.Empty

                        If .RecordCount = 0 Then
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Caracteristica, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)

                            e.Cancel = True
                        Else
                            txt_Nome_Caracteristica.Text = .Fields("DS_CARACTERISTICA").Value

                            ' Rewriting the box with the stored code normalises what the user
                            ' typed to the register's value.
                            Me.txt_Caracteristica.Text = .Fields("CD_CARACTERISTICA").Value
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Caracteristica, "", ErrorIconAlignment.MiddleLeft)
                        End If
                        .Close()

                        Tblocal = Nothing
                    End With
                Else
                    txt_Nome_Caracteristica.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Caracteristica, "Código do Característica é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Caracteristica_Click(sender As Object, e As EventArgs) Handles btn_Caracteristica.Click
        Try
            ' frm_Nome tells the shared search form which caller and field should receive the
            ' chosen code.
            frm_Nome = Me.Name & "_Caracteristicas"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Laudo_Analise_Caracteristicas", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Toolbar clicks send the matching shortcut key, so every command goes through the KeyDown
    ''' dispatcher and follows the same rules as the keyboard.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the double-clicked item. An empty grid is ignored.
    ''' </summary>
    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub

            ' Reads the grid column named CD_ITEM, so that column must be present among the
            ' designer's columns. The row index is remembered so the reload reselects it.
            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index

            Localizar()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The unit, specification, result and method fields share the same pattern: a hint on focus,
    ''' restore on leaving, and keystroke filtering through Letras.
    ''' </summary>
    Private Sub txt_Unidade_GotFocus(sender As Object, e As EventArgs) Handles txt_Unidade.GotFocus
        ComFocus(Me, txt_Unidade, "Unidade do Produto.", 0)
    End Sub

    Private Sub txt_Unidade_LostFocus(sender As Object, e As EventArgs) Handles txt_Unidade.LostFocus
        SemFocus(Me, txt_Unidade, 1)
    End Sub

    Private Sub txt_Unidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Unidade.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Especificacao_GotFocus(sender As Object, e As EventArgs) Handles txt_Especificacao.GotFocus
        ComFocus(Me, txt_Especificacao, "Específicação do Item.", 0)
    End Sub

    Private Sub txt_Especificacao_LostFocus(sender As Object, e As EventArgs) Handles txt_Especificacao.LostFocus
        SemFocus(Me, txt_Especificacao, 1)
    End Sub

    Private Sub txt_Especificacao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Especificacao.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Resultado_GotFocus(sender As Object, e As EventArgs) Handles txt_Resultado.GotFocus
        ComFocus(Me, txt_Resultado, "Resultado da Análise.", 0)
    End Sub

    Private Sub txt_Resultado_LostFocus(sender As Object, e As EventArgs) Handles txt_Resultado.LostFocus
        SemFocus(Me, txt_Resultado, 1)
    End Sub

    Private Sub txt_Resultado_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Resultado.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Metodo_GotFocus(sender As Object, e As EventArgs) Handles txt_Metodo.GotFocus
        ComFocus(Me, txt_Metodo, "Método Utilizado.", 0)
    End Sub

    Private Sub txt_Metodo_LostFocus(sender As Object, e As EventArgs) Handles txt_Metodo.LostFocus
        SemFocus(Me, txt_Metodo, 1)
    End Sub

    Private Sub txt_Metodo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Metodo.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    ''' <summary>
    ''' Enter in the last field offers to save. No is the default button, so a stray Enter does not
    ''' save.
    ''' </summary>
    Private Sub txt_Metodo_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Metodo.KeyDown
        If e.KeyCode = Keys.Enter Then
            If MsgBox("Confirma Gravar Característica?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                Gravar(0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The change history opens only for a saved record. frm_Nome passes this form's name to the
    ''' log viewer.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(lbl_ID.Text) Then
            frm_Nome = Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub
End Class
