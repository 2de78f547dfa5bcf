' Maintains the export-declaration items attached to the note currently open in frm_Outras_Notas,
' one row of TBL_NOTAS_EMITIDAS_EXPORTACAO per item, keyed by CD_NOTA and CD_ITEM. Keyboard
' shortcuts drive every action: menu buttons send their configured key, KeyDown dispatches to
' Novo, Gravar, Alterar, Excluir, Cancelar or Relatorio, and each action checks its own button's
' Enabled state, which Controla_Botoes sets from the user's permissions and the current mode.
' Localizar and Gravar share the TbSolicitacaoItens recordset: Localizar opens it on the selected
' item, and Gravar either appends to it or updates the row it holds, then calls Localizar to
' reload the result. The item grid is rebuilt from the SEL_NOTAS_EMITIDAS_EXPORTACAO view after
' each load, save and delete.
Imports ADODB
Imports System.ComponentModel
Public Class frm_Outras_Notas_Exportacao

    ' Commands of Busca_DataHora_Servidor: 1 date, 3 time, 4 date and time.
    Private Enum Comandos As Byte
        DataAtual = 1
        DataCompleta = 4
    End Enum
    ''' <summary>
    ''' Holds the item being viewed or edited. Localizar opens it on one row of the view, Novo(2)
    ''' closes it, and Gravar opens it itself when it is closed so AddNew has an updatable recordset
    ''' to append to.
    ''' </summary>
    Private TbSolicitacaoItens As New ADODB.Recordset
    Private TbSolicitacao_Total As New ADODB.Recordset
    ''' <summary>
    ''' Permission row for this form and user, filled in Load by Get_Permissao_Usuario.
    ''' Controla_Botoes, Relatorio and FormClosing read its X_INCLUIR, X_ALTERAR and X_EXCLUIR
    ''' flags, so it must be open before Novo runs for the first time.
    ''' </summary>
    Private TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Grid row index to reselect after the grid is rebuilt. A double click on a row sets it and a
    ''' delete moves it up by one; Carrega_Grid_Itens applies it only when it is above zero.
    ''' </summary>
    Private Linha_Atual As Integer
    Private X_Unidade_Inteira As Boolean
    ''' <summary>
    ''' Screen snapshots used for the change log. Each starts with a single element, and
    ''' Controla_Botoes writes a log entry only when the previous snapshot has more than one
    ''' element, so a freshly reset screen never produces a log comparison.
    ''' </summary>
    Private Vetor_Dados_Atual(0) As String
    Private Vetor_Dados_Anterior(0) As String

    Private Function Get_Permissao_User_OLD() As Byte
        Try

            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            With TbPermissoes

                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Dim Ds_SQL As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE " & _
                                    "(DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Variaveis.Codigo_Usuario & ")"

                Procedures.Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, Ds_SQL)

                Ds_SQL = String.Empty

                If TbPermissoes.Fields("X_INCLUIR").Value = False And _
                    TbPermissoes.Fields("X_EXCLUIR").Value = False And _
                    TbPermissoes.Fields("X_ALTERAR").Value = False Then

                    Me.Text = Me.Text & " - SOMENTE LEITURA"

                End If
            End With

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & _
                                   "Natureza do Evento: " & _
                                   System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Takes the button icons from the shared image list on the main form by position, so the
    ''' indexes used here must keep matching that list's order.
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
            Procedures.Trata_Erros(ex.Message & vbCrLf & _
                                   "Natureza do Evento: " & _
                                   System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#Region "Controle dos Botões da Interface"
    ''' <summary>
    ''' Sets field and button states for a mode: 1 prepares a new blank entry, 3 edits the loaded
    ''' item, and 4 is the idle state after loading or saving. Because the keyboard actions test
    ''' their button's Enabled property before they run, the states set here are what allows or
    ''' blocks each action.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' When the user has none of the include, delete and alter rights, every mode collapses
            ' to the same read-only state: fields in mode 2 and all editing buttons off, whatever
            ' Comando was passed.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And _
                TbPermissoes.Fields("X_EXCLUIR").Value = False And _
                TbPermissoes.Fields("X_ALTERAR").Value = False Then

                Procedures.Habilita_Campo(2, Me)

                btn_Novo.Enabled = False

                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

            Else

                Select Case Comando

                    Case 1 ' Novo
                        ' Without X_INCLUIR the fields stay in mode 2 and Salvar is off, so Gravar
                        ' leaves at its first check.
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Procedures.Habilita_Campo(1, Me)

                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True

                        Else
                            Procedures.Habilita_Campo(2, Me)

                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False

                        End If

                        ' A new entry resets both snapshots to one element, so the first mode-4
                        ' call after it takes a baseline without comparing against the previous
                        ' record.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False

                        btn_Cancelar.Enabled = True

                        If txt_DtDeclaracao.Enabled = True Then
                            txt_DtDeclaracao.Focus()
                        End If

                        Formata_Campos()

                        ' Header values come from the parent note form each time a blank entry is
                        ' prepared.
                        Carrega_Dados_Cabecalho()

                        frm_Principal.ErrorProvider.Clear()

                    ' Editing requires X_ALTERAR; without it no state changes and the screen stays
                    ' as mode 4 left it. Editar is turned off while editing, which is how
                    ' Relatorio, Novo and FormClosing recognise unsaved work.
                    Case 3 ' Alterar

                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then

                            Procedures.Habilita_Campo(1, Me)

                            btn_Salvar.Enabled = True

                            btn_Editar.Enabled = False

                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If

                            btn_Cancelar.Enabled = True

                        End If

                    ' Mode 4 disables the fields and turns on Novo and Editar only with their
                    ' rights; Excluir and Cancelar are off, so deleting an item requires entering
                    ' edit mode first.
                    Case 4 ' Salvar e Padrão
                        Procedures.Habilita_Campo(2, Me)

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

                        ' Takes a snapshot of the screen as loaded or saved. If the previous
                        ' mode-4 call left one, both are passed with the record's ID to
                        ' Grava_Vetor_Dados_Tela. Example: Localizar loads an item and this call
                        ' takes snapshot A with nothing logged, since the previous array had one
                        ' element; the user edits and saves, Gravar calls Localizar, and this call
                        ' compares the new snapshot B with A.
                        Vetor_Dados_Atual = Procedures.Carrega_Vetor_Dados_Tela(Me)

                        If Vetor_Dados_Anterior.Length > 1 Then
                            Procedures.Grava_Vetor_Dados_Tela(Me, "TBL_NOTAS_EMITIDAS_EXPORTACAO", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        ' The snapshot just taken becomes the baseline for the next save.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select

            End If

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & _
                                   "Natureza do Evento: " & _
                                   System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Rotinas do Formulário"

    ''' <summary>
    ''' Prints the report for the whole note. An entry without a numeric ID is saved first, and
    ''' printing stops if it still has none, which happens when Gravar returns on validation errors.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If Not IsNumeric(lbl_ID.Text) Then
                Gravar(0)
                If Not IsNumeric(lbl_ID.Text) Then
                    Exit Sub
                End If

            Else
                ' Editar being off while the user holds alter rights means the item is in edit or
                ' new mode, so the user is asked whether to save before printing.
                If TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Gravar(0)
                    End If
                End If
            End If


            st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' The report filter selects every item of the note by CD_NOTA, not only the item on
            ' screen; Val turns a blank note number into 0.
            Variaveis.Ds_Formula_Relatorio = "{SEL_NOTAS_EMITIDAS_EXPORTACAO.CD_NOTA} = " & Val(ed_Nota.Text)

            Procedures.Centra_Relatorio("rel_Notas_Emitidas_Exportacao.lay", "DADOS DA EXPORTAÇÃO.", "Relatório de Exportação", Nothing, "", 0)

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & _
                                   "Natureza do Evento: " & _
                                   System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Entering edit mode is gated on the Editar button because the shortcut key reaches this
    ''' method directly.
    ''' </summary>
    Private Sub Alterar()
        Try
            If btn_Editar.Enabled = False Then
                Exit Sub
            End If

            Controla_Botoes(3)

            If txt_DtDeclaracao.Enabled = True Then
                txt_DtDeclaracao.Focus()
            End If

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & _
                                   "Natureza do Evento: " & _
                                   System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Discards edits: a saved item is reloaded from the database through Localizar, while an
    ''' unsaved entry is reset to a blank new one.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(lbl_ID.Text) Then
                Codigo_Pesquisado = ed_Item.Text

                Localizar()
            Else
                Procedures.Type_Cast(Me)

                Controla_Botoes(1)
            End If

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & _
                                   "Natureza do Evento: " & _
                                   System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the item on screen or abandons an unsaved entry, each only after a confirmation.
    ''' </summary>
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then
                Exit Sub
            End If

            st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(lbl_ID.Text) Then
                ' The question defaults to No (DefaultButton2), so pressing Enter keeps the
                ' record.
                If MsgBox("Confirma Exclusão da Declaração : " & txt_DtDeclaracao.Text & "?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If

                Procedures.Loading_Inicia(False)

                Procedures.Deleta_Dados("TBL_NOTAS_EMITIDAS_EXPORTACAO", "(CD_NOTA = " & Val(ed_Nota.Text) & ") AND " & _
                                          "(CD_ITEM = " & Val(ed_Item.Text) & ")")

                ' Moves the remembered grid row up by one so the reselection after the reload
                ' lands on the row above the deleted one; for example, deleting the item shown in
                ' row 3 selects row 2.
                Linha_Atual = Linha_Atual - 1

                ' Item numbers are closed up after the delete so they stay consecutive from 1.
                Atualiza_Item()

            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If

            ' Both branches reload the grid and start a blank entry; Novo(2) also closes the item
            ' recordset so the next save reopens it for adding.
            Carrega_Grid_Itens()

            Novo(2)

            If txt_DtDeclaracao.Enabled = True Then
                txt_DtDeclaracao.Focus()
            End If

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & _
                                   "Natureza do Evento: " & _
                                   System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Validates the required fields, writes the screen to TBL_NOTAS_EMITIDAS_EXPORTACAO through
    ''' TbSolicitacaoItens and reloads the saved row. An entry without a numeric ID is added as a
    ''' new item; otherwise the row Localizar left current in the recordset is updated.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            ' Saving is allowed only while Controla_Botoes has Salvar enabled, which also covers
            ' the shortcut key path.
            If btn_Salvar.Enabled = False Then
                Exit Sub
            End If

            ' Queues a Tab keystroke so focus leaves the current field and its focus and
            ' validation handlers run.
            SendKeys.Send("{TAB}")

            Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' Each missing required value puts an error on the shared ErrorProvider. The check
            ' below stops the save if any error remains, including errors set earlier by the
            ' Validating handlers.
            If Trim(txt_NrDeclaracao.Text) = "" Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_NrDeclaracao, "Número da Declaração é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Trim(txt_Pais.Text) = "" Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Pais, "Código do País Sicomex é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsDate(txt_DtDeclaracao.Text) Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtDeclaracao, "Data da Declaração é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsDate(txt_DtAverbacao_Declaracao.Text) Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtAverbacao_Declaracao, "Data de Averbação da Declaração é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                Procedures.Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)

                Exit Sub

            End If

            Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Procedures.Loading_Inicia(False)

            With TbSolicitacaoItens
                ' State 0 means closed. The query, filtered on CD_NOTA = 0, is opened with cursor
                ' type 2 and lock type 2 (ADO's dynamic cursor and pessimistic locking) to give
                ' AddNew an updatable recordset on the table.
                If .State = 0 Then
                    Dim Ds_SQL As String = "SELECT * FROM DBO.TBL_NOTAS_EMITIDAS_EXPORTACAO WHERE " & _
                        "(CD_NOTA = 0)"

                    .Open(Ds_SQL, , 2, 2)

                    Ds_SQL = String.Empty

                End If

                If Not IsNumeric(lbl_ID.Text) Then
                    ' New items record the creating user and get their item number from
                    ' Busca_MaxItem for this note; it is shown in ed_Item and written to CD_ITEM
                    ' below.
                    .AddNew()

                    .Fields("CD_USUARIO").Value = Variaveis.Codigo_Usuario
                    ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_NOTAS_EMITIDAS_EXPORTACAO", "CD_NOTA = " & frm_Outras_Notas.lbl_Cod.Text)

                End If

                ' CD_NOTA and CD_ITEM come from the screen for both new and existing rows; ed_Nota
                ' holds the parent note code copied in Carrega_Dados_Cabecalho.
                .Fields("CD_NOTA").Value = ed_Nota.Text
                .Fields("CD_ITEM").Value = ed_Item.Text
                .Fields("CD_USUARIOAT").Value = Variaveis.Codigo_Usuario

                .Fields("NR_DECLARACAO").Value = txt_NrDeclaracao.Text
                .Fields("CD_PAIS_DESTINO").Value = txt_Pais.Text
                ' The combos' SelectedIndex is stored as the type number and Localizar restores it
                ' by index, so the order of their items must not change.
                .Fields("NR_TIPO_DOCUMENTO").Value = cmb_Tipo_Documento.SelectedIndex
                .Fields("NR_TIPO_EXPORTACAO").Value = cmb_Tipo_Exportacao.SelectedIndex

                .Fields("DT_DECLARACAO").Value = txt_DtDeclaracao.Text
                .Fields("DT_AVERBACAO_DECLARACAO_EXPORTACAO").Value = txt_DtAverbacao_Declaracao.Text
                .Fields("DS_TIPO_CONHECIMENTO_EMBARQUE").Value = cmb_Tipo_Conhecimento_Embarque.Text


                ' Optional fields are stored as NULL when blank, not as an empty string.
                If Trim(txt_DtRegistro_Exportacao.Text) <> "" Then
                    .Fields("DT_REGISTRO_EXPORTACAO").Value = txt_DtRegistro_Exportacao.Text
                Else
                    .Fields("DT_REGISTRO_EXPORTACAO").Value = DBNull.Value
                End If

                If Trim(txt_DtConhecimento_Embarque.Text) <> "" Then
                    .Fields("DT_CONHECIMENTO_EMBARQUE").Value = txt_DtConhecimento_Embarque.Text
                Else
                    .Fields("DT_CONHECIMENTO_EMBARQUE").Value = DBNull.Value
                End If

                If Trim(txt_NrConhecimento_Embarque.Text) <> "" Then
                    .Fields("NR_CONHECIMENTO_EMBARQUE").Value = txt_NrConhecimento_Embarque.Text
                Else
                    .Fields("NR_CONHECIMENTO_EMBARQUE").Value = DBNull.Value
                End If

                If Trim(txt_NrRegistro_Exportacao.Text) <> "" Then
                    .Fields("NR_REGISTRO_EXPORTACAO").Value = txt_NrRegistro_Exportacao.Text
                Else
                    .Fields("NR_REGISTRO_EXPORTACAO").Value = DBNull.Value
                End If

                ' The update time comes from the server (command 4, date and time), not from the
                ' local clock.
                .Fields("DT_ATUALIZACAO").Value = Funcoes.Busca_DataHora_Servidor(Comandos.DataCompleta)

                .Update()

            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' A new row gets its ID from Busca_Identity. In both cases the item is reloaded
            ' through Localizar, so the screen shows the stored values and Controla_Botoes(4)
            ' takes the change-log snapshot.
            If Not IsNumeric(lbl_ID.Text) Then
                lbl_ID.Text = Funcoes.Busca_Identity("TBL_NOTAS_EMITIDAS_EXPORTACAO")

                Codigo_Pesquisado = ed_Item.Text

                Localizar()

            Else
                Codigo_Pesquisado = ed_Item.Text

                Localizar()

            End If

            Carrega_Grid_Itens()

            st_Status.Text = "Pronto."

        Catch ex As Exception
            ' On failure, a pending edit is cancelled when the recordset is open and positioned on
            ' a row, so the half-written values are not carried into the next save.
            If TbSolicitacaoItens.State = 1 AndAlso Not TbSolicitacaoItens.BOF AndAlso Not TbSolicitacaoItens.EOF Then TbSolicitacaoItens.CancelUpdate()

            Procedures.Trata_Erros(ex.Message & vbCrLf & _
                                   "Natureza do Evento: " & _
                                   System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads one item of the current note into the screen. The item number comes from
    ''' Codigo_Pesquisado, which callers set beforehand; zero means there is nothing to load.
    ''' </summary>
    Private Sub Localizar()
        Try
            If Codigo_Pesquisado = 0 Then
                Exit Sub
            End If

            Procedures.Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Procedures.Loading_Inicia(False)

            With TbSolicitacaoItens
                ' Any previous item is closed so the recordset can be reopened on the view; Gravar
                ' later updates through this same recordset.
                If .State = 1 Then
                    .Close()
                End If

                ' The note code is taken from the parent form and the item from Codigo_Pesquisado,
                ' so both must be numeric for the query to run.
                Dim Ds_SQL As String = "SELECT * FROM DBO.SEL_NOTAS_EMITIDAS_EXPORTACAO WHERE " & _
                    "(CD_NOTA = " & frm_Outras_Notas.lbl_Cod.Text & ") AND " & _
                    "(CD_ITEM = " & Codigo_Pesquisado & ")"

                .Open(Ds_SQL, , 2, 2)

                ' The search code is reset so a later call without a new code does nothing.
                Codigo_Pesquisado = 0
                Ds_SQL = String.Empty

                ' When the item is not found, the screen stays as it is and the buttons go to mode
                ' 4. The loading indicator is closed here because the grid reload that normally
                ' closes it is skipped.
                If .RecordCount <= 0 Then
                    Controla_Botoes(4)

                    Procedures.Loading_Fim(False)

                    Exit Sub

                End If

                ' Each field is copied only when it holds a number, a date or a non-null value, so
                ' NULL columns leave their control unchanged.
                If IsNumeric(.Fields("CD_ID").Value) Then
                    lbl_ID.Text = .Fields("CD_ID").Value
                End If

                If IsNumeric(.Fields("CD_ITEM").Value) Then
                    ed_Item.Text = .Fields("CD_ITEM").Value
                End If

                If IsNumeric(.Fields("NR_TIPO_EXPORTACAO").Value) Then
                    ' The stored number is used directly as the combo index, mirroring how Gravar
                    ' saves it.
                    cmb_Tipo_Exportacao.SelectedIndex = .Fields("NR_TIPO_EXPORTACAO").Value
                End If

                If IsNumeric(.Fields("NR_TIPO_DOCUMENTO").Value) Then
                    cmb_Tipo_Documento.SelectedIndex = .Fields("NR_TIPO_DOCUMENTO").Value
                End If

                If Not IsDBNull(.Fields("NR_DECLARACAO").Value) Then
                    txt_NrDeclaracao.Text = .Fields("NR_DECLARACAO").Value
                End If

                If Not IsDBNull(.Fields("NR_REGISTRO_EXPORTACAO").Value) Then
                    txt_NrRegistro_Exportacao.Text = .Fields("NR_REGISTRO_EXPORTACAO").Value
                End If

                If Not IsDBNull(.Fields("NR_CONHECIMENTO_EMBARQUE").Value) Then
                    txt_NrConhecimento_Embarque.Text = .Fields("NR_CONHECIMENTO_EMBARQUE").Value
                End If

                If Not IsDBNull(.Fields("DS_TIPO_CONHECIMENTO_EMBARQUE").Value) Then
                    cmb_Tipo_Conhecimento_Embarque.Text = .Fields("DS_TIPO_CONHECIMENTO_EMBARQUE").Value
                End If

                If Not IsDBNull(.Fields("CD_PAIS_DESTINO").Value) Then
                    txt_Pais.Text = .Fields("CD_PAIS_DESTINO").Value
                End If

                If IsDate(.Fields("DT_DECLARACAO").Value) Then
                    txt_DtDeclaracao.Text = .Fields("DT_DECLARACAO").Value
                End If

                If IsDate(.Fields("DT_REGISTRO_EXPORTACAO").Value) Then
                    txt_DtRegistro_Exportacao.Text = .Fields("DT_REGISTRO_EXPORTACAO").Value
                End If

                If IsDate(.Fields("DT_CONHECIMENTO_EMBARQUE").Value) Then
                    txt_DtConhecimento_Embarque.Text = .Fields("DT_CONHECIMENTO_EMBARQUE").Value
                End If

                If IsDate(.Fields("DT_AVERBACAO_DECLARACAO_EXPORTACAO").Value) Then
                    txt_DtAverbacao_Declaracao.Text = .Fields("DT_AVERBACAO_DECLARACAO_EXPORTACAO").Value
                End If

                If IsDate(.Fields("DT_CADASTRO").Value) Then
                    lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                End If

                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then
                    lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                End If

                st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then
                    lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                End If

                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then
                    lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                End If

            End With

            ' After the fields are filled, the header, grid and buttons are refreshed; mode 4
            ' takes the change-log snapshot of what was just loaded.
            Carrega_Dados_Cabecalho()

            Carrega_Grid_Itens()

            Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & _
                                   "Natureza do Evento: " & _
                                   System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Prepares a blank entry. Comando 0 is the user action: it requires Novo to be enabled and,
    ''' while an entry is being edited (Editar off), offers to save it first. Comando 2 comes from
    ''' Excluir and closes the item recordset. Other values skip both checks.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                If btn_Novo.Enabled = False Then
                    Exit Sub
                End If

                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Gravar(0)
                    End If
                End If
            End If

            ' Closing the recordset here makes Gravar reopen it through its closed-state branch,
            ' so the next save appends a new row instead of working on the deleted one.
            If Comando = 2 Then
                If TbSolicitacaoItens.State = 1 Then
                    TbSolicitacaoItens.Close()
                End If
            End If

            Procedures.Type_Cast(Me)

            Formata_Campos()

            Controla_Botoes(1)

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf &
                                   "Natureza do Evento: " &
                                   System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Validação dos Dados da Tela"

    ''' <summary>
    ''' Copies the parent note's code, entity, issue date and user from frm_Outras_Notas, so that
    ''' form must be open with a note loaded.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()

            ed_Nota.Text = frm_Outras_Notas.lbl_Cod.Text

            lbl_Entidade.Text = frm_Outras_Notas.lbl_Entidade.Text

            If IsDate(frm_Outras_Notas.txt_DtEmissao.Text) Then
                ' A parseable issue date is rewritten as dd/MM/yyyy, keeping two digits for day
                ' and month; otherwise the server's current date (command 1) is shown.
                ed_DtEmissao.Text = Format(CDate(frm_Outras_Notas.txt_DtEmissao.Text), "dd/MM/yyyy")
            Else
                ed_DtEmissao.Text = Busca_DataHora_Servidor(Comandos.DataAtual)
            End If

            ed_Usuario.Text = frm_Outras_Notas.lbl_Usuario.Text

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & _
                                   "Natureza do Evento: " & _
                                   System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


    Private Sub Formata_Campos()
        Try
            st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf &
                                   "Natureza do Evento: " &
                                   System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Rotinas do DataGrid - Grid de Itens"
    ''' <summary>
    ''' Rebuilds the grid from the view with all items of the current note, ordered by CD_ITEM,
    ''' through a new DataSet and BindingSource each time.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()

        Try
            Dim Ds_Pesquisa As New DataSet
            Dim Tabela As New BindingSource
            Dim Ds_SQL As String

            ' Val turns a blank note code into 0.
            Ds_SQL = "SELECT * FROM DBO.SEL_NOTAS_EMITIDAS_EXPORTACAO WHERE " & _
                "(CD_NOTA = " & Val(ed_Nota.Text) & ") ORDER BY CD_ITEM"

            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            Procedures.Loading_Inicia(False)

            Procedures.Set_Data_Pesquisa(Ds_SQL, Ds_Pesquisa, "SEL_NOTAS_EMITIDAS_EXPORTACAO", 0)

            Tabela.DataSource = Ds_Pesquisa
            Tabela.DataMember = Ds_Pesquisa.Tables("SEL_NOTAS_EMITIDAS_EXPORTACAO").TableName

            dgv_Detalhamento.DataSource = Tabela

            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."

            Else
                ' Binding selects the first row, so it is deselected before the remembered row is
                ' selected; row 0 and negative values keep the default selection.
                If Linha_Atual > 0 Then
                    dgv_Detalhamento.Rows.Item(0).Selected = False
                    dgv_Detalhamento.Rows.Item(Linha_Atual).Selected = True

                End If
            End If

            Procedures.Loading_Fim(False)

            Ds_SQL = String.Empty

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & _
                                   "Natureza do Evento: " & _
                                   System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Renumbers the items of the current note to 1, 2, 3 in their existing CD_ITEM order. Example:
    ''' after item 2 of items 1, 2, 3, 4 is deleted, the rows read 1, 3, 4 and become 1, 2 and 3.
    ''' Given unique item numbers of 1 or more, each new number is never above the old one and rows
    ''' are visited in ascending order, so each target number is already free.
    ''' </summary>
    Private Sub Atualiza_Item()
        Try

            Dim TbTempo As New ADODB.Recordset
            Dim Ds_SQL As String

            With TbTempo
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Ds_SQL = "SELECT * FROM DBO.TBL_NOTAS_EMITIDAS_EXPORTACAO WHERE " & _
                    "(CD_NOTA = " & Val(ed_Nota.Text) & ") ORDER BY CD_ITEM"

                ' Reads from the table, not the view, into a client-side recordset that keeps the
                ' original numbers while the updates go straight through the connection.
                Procedures.Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbTempo, Ds_SQL)

                Ds_SQL = String.Empty

                If .RecordCount > 0 Then
                    Dim Cont As Integer

                    Cont = 1

                    .MoveFirst()

                    Do While Not .EOF

                        ' Each UPDATE matches its row by note and by the old item number read from
                        ' this recordset.
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS_EXPORTACAO SET CD_ITEM = " & Cont & " WHERE " & _
                                                  "(CD_NOTA = " & Val(ed_Nota.Text) & ") AND " & _
                                                  "(CD_ITEM = " & .Fields("CD_ITEM").Value & ")")

                        Cont = Cont + 1

                        .MoveNext()
                    Loop
                End If

                .Close()
            End With

            TbTempo = Nothing

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & _
                                   "Natureza do Evento: " & _
                                   System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Centres the first column header and turns off column generation before Shown binds the grid,
    ''' so only the designer-defined columns appear.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Detalhamento.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.AutoGenerateColumns = False

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & _
                                   "Natureza do Evento: " & _
                                   System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "Funções e Rotinas Diversas"
    ''' <summary>
    ''' Closes and releases the three recordsets and hands the form to Libera_Form.
    ''' </summary>
    Private Sub frm_Outras_Notas_Exportacao_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbSolicitacaoItens.State = 1 Then
                TbSolicitacaoItens.Close()
            End If

            TbSolicitacaoItens = Nothing

            If TbSolicitacao_Total.State = 1 Then
                TbSolicitacao_Total.Close()

            End If

            TbSolicitacao_Total = Nothing

            If TbPermissoes.State = 1 Then
                TbPermissoes.Close()
            End If

            TbPermissoes = Nothing

            Procedures.Libera_Form(Me)

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf &
                                   "Natureza do Evento: " &
                                   System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Eventos de Teclado do Form"
    ''' <summary>
    ''' Central dispatcher for the action keys configured in Variaveis. The menu buttons send the
    ''' same keys, so clicks and shortcuts follow one path, and each key is acted on only when Shift
    ''' is not held.
    ''' </summary>
    Private Sub frm_Outras_Notas_Exportacao_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                ' Focus moves to the first field before the action; the field takes it only when
                ' enabled.
                If txt_DtDeclaracao.Enabled = True Then
                    txt_DtDeclaracao.Focus()
                End If
                Novo(0)
            ElseIf e.KeyCode = Variaveis.Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Gravar(0)
            ElseIf e.KeyCode = Variaveis.Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Relatorio()
            ElseIf e.KeyCode = Variaveis.Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Alterar()
            ElseIf e.KeyCode = Variaveis.Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Excluir()
            ElseIf e.KeyCode = Variaveis.Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                If txt_DtDeclaracao.Enabled = True Then
                    txt_DtDeclaracao.Focus()
                End If
                Cancelar()
            ElseIf e.KeyCode = Variaveis.Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                ' Shows table information for both the table that is written and the view that is
                ' read.
                Informacao_Tabelas(Me, "TBL_NOTAS_EMITIDAS_EXPORTACAO", "SEL_NOTAS_EMITIDAS_EXPORTACAO")
            ElseIf e.KeyCode = Variaveis.Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & _
                                   "Natureza do Evento: " & _
                                   System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Enter_Tab receives every key press of the form.
    ''' </summary>
    Private Sub frm_Outras_Notas_Exportacao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            Procedures.Enter_Tab(Me, e)

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & _
                                   "Natureza do Evento: " & _
                                   System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' When another screen opened this form with a search code, the item is loaded directly and the
    ''' rest is skipped, since Localizar itself loads the header and grid. Otherwise the header and
    ''' the note's grid are loaded and the form is maximized.
    ''' </summary>
    Private Sub frm_Outras_Notas_Exportacao_Shown(sender As System.Object, e As System.EventArgs) Handles MyBase.Shown
        Try

            Select Case Variaveis.frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Variaveis.Codigo_Pesquisado > 0 Then
                        Localizar()

                        Exit Sub
                    End If

            End Select

            Alinha_Header()
            Carrega_Dados_Cabecalho()
            Carrega_Grid_Itens()
            Me.WindowState = FormWindowState.Maximized

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & _
                                   "Natureza do Evento: " & _
                                   System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Order matters: permissions must be loaded before Novo(0) because Controla_Botoes reads
    ''' TbPermissoes, and both recordsets get the shared connection and a client-side cursor before
    ''' either is opened.
    ''' </summary>
    Private Sub frm_Outras_Notas_Exportacao_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Procedures.Get_Permissao_Usuario(TbPermissoes, Me)

            Procedures.Dicas_BarraMenu(Me, bar_Menu)

            Carrega_Imagens()

            Procedures.Carrega_Configuracoes_Formulario(Me)

            Procedures.Cria_TxtFoco(Me)

            With TbSolicitacaoItens
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            With TbSolicitacao_Total
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Novo(0)

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & _
                                   "Natureza do Evento: " & _
                                   System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' For a user with alter rights and an entry being edited (Editar off), asks whether to save
    ''' before closing; Cancel keeps the form open. Users without alter rights close without any
    ''' prompt.
    ''' </summary>
    Private Sub frm_Outras_Notas_Exportacao_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case Is = MsgBoxResult.Cancel
                            e.Cancel = True

                            Exit Sub

                        Case Is = MsgBoxResult.Yes
                            Gravar(0)

                        Case Is = MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()

                            ' When the main MDI form is closing, this form is disposed directly
                            ' after the user declines to save.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()

                            End If
                    End Select
                End If

                ' The close is cancelled whenever the ErrorProvider still holds errors, including
                ' after a Yes answer, so a save that failed validation keeps the form open.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)

            End If

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & _
                                   "Natureza do Evento: " & _
                                   System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Menu"
    ''' <summary>
    ''' Each menu button sends its configured key name from Busca_Descricao_Tecla, so the action
    ''' runs through KeyDown with the same checks as the shortcut.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As Object, e As System.EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Novo) & "}")

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & _
                                   "Natureza do Evento: " & _
                                   System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Editar) & "}")

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & _
                                   "Natureza do Evento: " & _
                                   System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(sender As System.Object, e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Excluir) & "}")

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & _
                                   "Natureza do Evento: " & _
                                   System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(sender As System.Object, e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Imprimir) & "}")

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & _
                                   "Natureza do Evento: " & _
                                   System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Salvar) & "}")

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & _
                                   "Natureza do Evento: " & _
                                   System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Cancelar) & "}")

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & _
                                   "Natureza do Evento: " & _
                                   System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(sender As System.Object, e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Ajuda) & "}")

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & _
                                   "Natureza do Evento: " & _
                                   System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(sender As System.Object, e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_InfoTab) & "}")

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & _
                                   "Natureza do Evento: " & _
                                   System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As System.Object, e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Sair) & "}")

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & _
                                   "Natureza do Evento: " & _
                                   System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Validação de Textoboxes"

    ''' <summary>
    ''' The field handlers below follow one pattern: ComFocus on entry with a hint text, SemFocus on
    ''' exit, and KeyPress passing each typed character through Funcoes.Letras or Funcoes.Numeros,
    ''' whose result replaces the typed character.
    ''' </summary>
    Private Sub txt_NrDeclaracao_GotFocus(sender As Object, e As EventArgs) Handles txt_NrDeclaracao.GotFocus
        Procedures.ComFocus(Me, txt_NrDeclaracao, "Número da Declaração.", 0)
    End Sub

    Private Sub txt_NrDeclaracao_LostFocus(sender As Object, e As EventArgs) Handles txt_NrDeclaracao.LostFocus
        Procedures.SemFocus(Me, txt_NrDeclaracao, 1)
    End Sub

    Private Sub txt_NrDeclaracao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrDeclaracao.KeyPress
        e.KeyChar = Funcoes.Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_NrRegistro_Exportacao_GotFocus(sender As Object, e As EventArgs) Handles txt_NrRegistro_Exportacao.GotFocus
        Procedures.ComFocus(Me, txt_NrRegistro_Exportacao, "Número Registro de Exportação.", 0)
    End Sub

    Private Sub txt_NrRegistro_Exportacao_LostFocus(sender As Object, e As EventArgs) Handles txt_NrRegistro_Exportacao.LostFocus
        Procedures.SemFocus(Me, txt_NrRegistro_Exportacao, 1)
    End Sub

    Private Sub txt_NrRegistro_Exportacao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrRegistro_Exportacao.KeyPress
        ' Numeric field: the character goes to Numeros as its code and comes back as a character.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_NrConhecimento_Embarque_GotFocus(sender As Object, e As EventArgs) Handles txt_NrConhecimento_Embarque.GotFocus
        Procedures.ComFocus(Me, txt_NrConhecimento_Embarque, "Número Conhecimento de Embarque.", 0)
    End Sub

    Private Sub txt_NrConhecimento_Embarque_LostFocus(sender As Object, e As EventArgs) Handles txt_NrConhecimento_Embarque.LostFocus
        Procedures.SemFocus(Me, txt_NrConhecimento_Embarque, 1)
    End Sub

    Private Sub txt_NrConhecimento_Embarque_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrConhecimento_Embarque.KeyPress
        e.KeyChar = Funcoes.Letras(e.KeyChar, False)

    End Sub

    Private Sub txt_Pais_GotFocus(sender As Object, e As EventArgs) Handles txt_Pais.GotFocus
        Procedures.ComFocus(Me, txt_Pais, "Código do País (SISCOMEX).", 0)
    End Sub

    Private Sub txt_Pais_LostFocus(sender As Object, e As EventArgs) Handles txt_Pais.LostFocus
        Procedures.SemFocus(Me, txt_Pais, 1)
    End Sub

    Private Sub txt_Pais_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Pais.KeyPress
        e.KeyChar = Funcoes.Letras(e.KeyChar, False)

    End Sub

    ''' <summary>
    ''' Pressing Enter in the country code, the last field, offers to save the declaration.
    ''' </summary>
    Private Sub txt_Pais_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Pais.KeyDown
        If e.KeyCode = Keys.Enter Then
            Formata_Campos()

            If MsgBox("Confirma Gravar Declaração?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                Gravar(0)
            End If
        End If

    End Sub
#End Region

#Region "Control Datagrid de Itens do Pedido de Compras"
    ''' <summary>
    ''' Loads the double-clicked item and remembers its row so the grid reselects it after the
    ''' reload; an empty grid is ignored.
    ''' </summary>
    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            If dgv_Detalhamento.RowCount <= 0 Then
                Exit Sub
            End If

            ' CD_ITEM must be a column of the bound view; its value becomes the item to load.
            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells.Item("CD_ITEM").Value

            Linha_Atual = dgv_Detalhamento.CurrentRow.Index

            Localizar()

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & _
                                   "Natureza do Evento: " & _
                                   System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
#End Region

#Region "Metódo de Log / Histórico de Alterações"
    ''' <summary>
    ''' The change history applies only to a saved item; frm_Nome passes this form's name to the log
    ''' search screen.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(lbl_ID.Text) Then
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If

    End Sub
#End Region

#Region "Validação dos Datas - Datetimepicker"

    Private Sub txt_DtAverbacao_Declaracao_GotFocus(sender As Object, e As EventArgs) Handles txt_DtAverbacao_Declaracao.GotFocus
        Procedures.ComFocus(Me, txt_DtAverbacao_Declaracao, "Data de Averbação da Declaração.", 0)
    End Sub

    Private Sub txt_DtAverbacao_Declaracao_LostFocus(sender As Object, e As EventArgs) Handles txt_DtAverbacao_Declaracao.LostFocus
        Procedures.SemFocus(Me, txt_DtAverbacao_Declaracao, 1)
    End Sub

    Private Sub txt_DtAverbacao_Declaracao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtAverbacao_Declaracao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Date check pattern used by all four date fields: a field whose text equals
    ''' Variaveis.txt_DescCampo is skipped, and a filled field must pass Format_Data.
    ''' </summary>
    Private Sub txt_DtAverbacao_Declaracao_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtAverbacao_Declaracao.Validating
        Try
            If txt_DtAverbacao_Declaracao.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If Trim(txt_DtAverbacao_Declaracao.Text) <> "" Then
                ' A False result from Format_Data cancels Validating, which keeps focus in the
                ' date field.
                If Not Format_Data(txt_DtAverbacao_Declaracao, txt_DtAverbacao_Declaracao.Text) Then
                    e.Cancel = True
                    Exit Sub
                End If

            Else
                ' An empty averbação date gets the required-field error, which the save check in
                ' Gravar then finds.
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtAverbacao_Declaracao, "Data de Averbação é Obrigatório", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & _
                                   "Natureza do Evento: " & _
                                   System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtDeclaracao_GotFocus(sender As Object, e As EventArgs) Handles txt_DtDeclaracao.GotFocus
        Procedures.ComFocus(Me, txt_DtDeclaracao, "Data da Declaração.", 0)
    End Sub

    Private Sub txt_DtDeclaracao_LostFocus(sender As Object, e As EventArgs) Handles txt_DtDeclaracao.LostFocus
        Procedures.SemFocus(Me, txt_DtDeclaracao, 1)
    End Sub

    Private Sub txt_DtDeclaracao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtDeclaracao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_DtDeclaracao_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtDeclaracao.Validating
        Try
            ' The declaration date is required, like the averbação date, so an empty field gets an
            ' error message.
            If txt_DtDeclaracao.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If Trim(txt_DtDeclaracao.Text) <> "" Then
                If Not Format_Data(txt_DtDeclaracao, txt_DtDeclaracao.Text) Then
                    e.Cancel = True
                    Exit Sub
                End If

            Else
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtDeclaracao, "Data da Declaração é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & _
                                   "Natureza do Evento: " & _
                                   System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtConhecimento_Embarque_GotFocus(sender As Object, e As EventArgs) Handles txt_DtConhecimento_Embarque.GotFocus
        Procedures.ComFocus(Me, txt_DtConhecimento_Embarque, "Data do Conhecimento de Embarque.", 0)
    End Sub

    Private Sub txt_DtConhecimento_Embarque_LostFocus(sender As Object, e As EventArgs) Handles txt_DtConhecimento_Embarque.LostFocus
        Procedures.SemFocus(Me, txt_DtConhecimento_Embarque, 1)
    End Sub

    Private Sub txt_DtConhecimento_Embarque_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtConhecimento_Embarque.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_DtConhecimento_Embarque_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtConhecimento_Embarque.Validating
        Try
            If txt_DtConhecimento_Embarque.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If Trim(txt_DtConhecimento_Embarque.Text) <> "" Then
                If Not Format_Data(txt_DtConhecimento_Embarque, txt_DtConhecimento_Embarque.Text) Then
                    e.Cancel = True
                    Exit Sub
                End If

            Else
                ' The bill-of-lading date is optional, so an empty field gets an empty message,
                ' the same call used elsewhere to clear a field's error.
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtConhecimento_Embarque, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & _
                                   "Natureza do Evento: " & _
                                   System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtRegistro_Exportacao_GotFocus(sender As Object, e As EventArgs) Handles txt_DtRegistro_Exportacao.GotFocus
        Procedures.ComFocus(Me, txt_DtRegistro_Exportacao, "Data do Registro de Exportação.", 0)
    End Sub

    Private Sub txt_DtRegistro_Exportacao_LostFocus(sender As Object, e As EventArgs) Handles txt_DtRegistro_Exportacao.LostFocus
        Procedures.SemFocus(Me, txt_DtRegistro_Exportacao, 1)
    End Sub

    Private Sub txt_DtRegistro_Exportacao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtRegistro_Exportacao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_DtRegistro_Exportacao_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtRegistro_Exportacao.Validating

        Try
            If txt_DtRegistro_Exportacao.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If Trim(txt_DtRegistro_Exportacao.Text) <> "" Then
                If Not Format_Data(txt_DtRegistro_Exportacao, txt_DtRegistro_Exportacao.Text) Then
                    e.Cancel = True
                    Exit Sub
                End If

            Else
                ' The export registration date is optional in the same way, so an empty field
                ' clears its error.
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtRegistro_Exportacao, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & _
                                   "Natureza do Evento: " & _
                                   System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The declaration number is required; a filled field clears its error so the check in Gravar
    ''' passes.
    ''' </summary>
    Private Sub txt_NrDeclaracao_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrDeclaracao.Validating
        Try
            If txt_NrDeclaracao.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If


            If Trim(txt_NrDeclaracao.Text) = "" Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_NrDeclaracao, "Número da Declaração é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_NrDeclaracao, "", ErrorIconAlignment.MiddleLeft)
            End If


        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & _
                                   "Natureza do Evento: " & _
                                   System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The country code follows the same rule: empty sets the required error, filled clears it.
    ''' </summary>
    Private Sub txt_Pais_Validating(sender As Object, e As CancelEventArgs) Handles txt_Pais.Validating
        Try
            If txt_Pais.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If


            If Trim(txt_Pais.Text) = "" Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Pais, "Código do País Sicomex é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Pais, "", ErrorIconAlignment.MiddleLeft)
            End If


        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & _
                                   "Natureza do Evento: " & _
                                   System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
End Class
