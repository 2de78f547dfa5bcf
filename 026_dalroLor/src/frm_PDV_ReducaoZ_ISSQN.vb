''' <summary>
''' Maintains the ISSQN rate lines (rate, calculation base, ISSQN value, ECF index) of the single Z
''' reduction open in frm_PDV_ReducaoZ, whose code, date and printer are read from that parent form.
''' Load fills TbPermissoes, binds the recordsets to ConexaoBd.CnBanco, reads the printer series
''' number and calls Novo(0); Shown fills the header and the item grid. Toolbar clicks send the
''' configured shortcut keys, so mouse and keyboard both reach KeyDown, which dispatches to Novo,
''' Gravar, Relatorio, Alterar, Excluir and Cancelar. Controla_Botoes sets field and button state
''' for modes 1 (new), 3 (edit) and 4 (browse), and in mode 4 snapshots the screen for change
''' logging. A disabled btn_Editar marks work in progress, which Novo, Relatorio and FormClosing
''' check before offering to save; TbSolicitacaoItens carries the current row from Localizar to
''' Gravar.
''' </summary>
Public Class frm_PDV_ReducaoZ_ISSQN

    ''' <summary>
    ''' Recordset for the one line being shown or edited. Localizar opens it on a single item,
    ''' Gravar updates through it or opens it empty for AddNew, and Novo(2) closes it so a deleted
    ''' row is not kept as the edit target.
    ''' </summary>
    Dim TbSolicitacaoItens As New ADODB.Recordset
    ''' <summary>
    ''' Count of lines for the current reduction. It is opened once by Carrega_Totais_Itens and only
    ''' requeried afterwards.
    ''' </summary>
    Dim TbSolicitacao_Total As New ADODB.Recordset
    ''' <summary>
    ''' Permission row for this form and user, filled in Load. Controla_Botoes, Relatorio and
    ''' FormClosing read its X_INCLUIR, X_EXCLUIR and X_ALTERAR fields directly, so it must be
    ''' loaded before any of them run.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Grid index of the last double-clicked row. Carrega_Grid_Itens reselects it after each
    ''' reload, and Excluir decrements it so the selection moves to the preceding row.
    ''' </summary>
    Dim Linha_Atual As Integer
    Dim X_Unidade_Inteira As Boolean
    ''' <summary>
    ''' Series number of the parent form's printer, read once in Load and written into every saved
    ''' line.
    ''' </summary>
    Dim Nr_Serie As String = ""
    ''' <summary>
    ''' Screen snapshots taken in browse mode. A length of 1, as set by ReDim(0), means there is no
    ''' baseline yet, so the next mode 4 pass only records one instead of logging a change.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' Queries the permission view for this form name and user, then appends a read-only suffix to
    ''' the caption when the insert, delete and alter flags are all False.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try

            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            Dim SQL As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Name, 0, TbPermissoes, SQL)
            SQL = String.Empty

            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then Text += " - SOMENTE LEITURA"

        Catch excecao As Exception
            Trata_Erros(excecao.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Takes the toolbar icons from the main form's shared ImageList by position, so these indexes
    ''' must follow that list's order.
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


        Catch excecao As Exception
            Trata_Erros(excecao.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Applies one UI mode. 1 prepares a blank line, 3 unlocks the loaded line for editing, and 4
    ''' locks the fields for browsing; any other value only refreshes the status text. A user
    ''' without any of the three edit permissions always gets locked fields and disabled edit
    ''' buttons, whatever the mode, and no snapshot is taken for them.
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

                    'Novo Cadastro
                    Case 1
                        ' Excluir is enabled on a new line so that it can discard the unsaved
                        ' entry through its "Cancelar Cadastro?" branch.
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' Resetting both snapshots means the first mode 4 pass after a new line is
                        ' saved records a baseline only, instead of logging the blank form against
                        ' the saved values.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        If txt_Aliquota.Enabled = True Then txt_Aliquota.Focus()

                        ' Formata_Campos runs first so the empty value fields show 0.00 before the
                        ' header is copied from the parent form.
                        Formata_Campos()
                        Carrega_Dados_Cabecalho()
                        frm_Principal.ErrorProvider.Clear()

                        'Editando Registro
                    Case 3
                        ' Without alter permission nothing changes here, so the buttons stay as
                        ' mode 4 left them and the record stays read-only.
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then

                            Habilita_Campo(1, Me)

                            btn_Salvar.Enabled = True

                            ' Disabling Editar is what later marks the record as having pending
                            ' edits.
                            btn_Editar.Enabled = False

                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If

                            btn_Cancelar.Enabled = True

                        End If

                        'Navegando / Inicializando
                    Case 4
                        Habilita_Campo(2, Me)

                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then btn_Novo.Enabled = True Else btn_Novo.Enabled = False
                        btn_Salvar.Enabled = False
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then btn_Editar.Enabled = True Else btn_Editar.Enabled = False
                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False

                        frm_Principal.ErrorProvider.Clear()

                        ' The snapshot is taken after the record has been placed on screen, so it
                        ' reflects the stored values.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        ' A log entry is written only when a real previous snapshot exists. For
                        ' example, Localizar loads item 1 and stores a baseline; the user edits
                        ' and saves; Gravar calls Localizar again, and this pass compares the new
                        ' screen with that baseline under the current CD_ID.
                        If Vetor_Dados_Anterior.Length > 1 Then Grava_Vetor_Dados_Tela(Me, "TBL_PDV_REDUCAO_Z_ALIQUOTAS_ISSQN", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)

                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select

            End If

            st_Status.Text = "Pronto."

        Catch excecao As Exception
            Trata_Erros(excecao.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Makes sure the line is stored before printing. An unsaved new line is saved first, and
    ''' printing stops if it still has no numeric ID (for example, after validation failed). A saved
    ''' line with pending edits prompts for a save.
    ''' </summary>
    Private Sub Relatorio()
        Try

            If Not IsNumeric(lbl_ID.Text) Then
                Gravar(0)
                If Not IsNumeric(lbl_ID.Text) Then Exit Sub
            Else
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If Not btn_Editar.Enabled Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then Gravar(0)
                    End If
                End If
            End If

            st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The report formula filters on the reduction code, not on the item, so it covers
            ' every line of that reduction. Val turns an empty code into 0.
            Ds_Formula_Relatorio = "{SEL_COMPRAS_SOLICITACAO.CD_LANCAMENTO} = " & Val(ed_Reducao.Text)
            Centra_Relatorio("rel_Compras_Socilitacao.lay", "DADOS DA SOLICITAÇÃO DE COMPRA.", "Relatório de Solicitação de Compra", Nothing, "", 0)

        Catch excecao As Exception
            Trata_Erros(excecao.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Acts only while Editar is enabled, which is mode 4 for a user with alter permission, so a
    ''' second press during an edit does nothing.
    ''' </summary>
    Private Sub Alterar()

        Try

            If btn_Editar.Enabled Then

                Controla_Botoes(3)
                If txt_Aliquota.Enabled = True Then txt_Aliquota.Focus()

                st_Status.Text = "Pronto."

            End If

        Catch excecao As Exception
            Trata_Erros(excecao.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' For a stored line, discards edits by reloading it from the database by item number. For an
    ''' unsaved line, clears the fields and starts a blank entry again.
    ''' </summary>
    Private Sub Cancelar()
        Try

            If IsNumeric(lbl_ID.Text) Then
                Codigo_Pesquisado = ed_Item.Text
                Localizar()
            Else
                Type_Cast(Me)
                Controla_Botoes(1)
            End If

        Catch excecao As Exception
            Trata_Erros(excecao.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Serves two purposes. On a stored line it deletes the line and closes the numbering gap. On
    ''' an unsaved line it only asks for confirmation to discard it. Both paths then refresh the
    ''' grid and reset to a blank line.
    ''' </summary>
    Private Sub Excluir()
        Try

            If Not btn_Excluir.Enabled Then Exit Sub

            st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(lbl_ID.Text) Then

                'Pergunta para Excluir.
                If MsgBox("Confirma Exclusão do Item : " + txt_Aliquota.Text + "?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

                Loading_Inicia(False)

                ' The delete uses reduction code plus item number rather than CD_ID, so
                ' Atualiza_Item must renumber afterwards to keep item numbers contiguous.
                Deleta_Dados("TBL_PDV_REDUCAO_Z_ALIQUOTAS_ISSQN", "(CD_LANCAMENTO = " & Val(ed_Reducao.Text) & ") AND (CD_ITEM = " & Val(ed_Item.Text) & ")")
                ' Moves the remembered row up by one. Deleting the row at index 3 leaves 2.
                ' Deleting index 0 gives -1, which Carrega_Grid_Itens ignores because it only
                ' reselects when the index is above 0.
                Linha_Atual = Linha_Atual - 1

                Atualiza_Item()

            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            End If

            ' Runs after renumbering, so the grid shows the compacted item numbers.
            Carrega_Totais_Itens()
            ' Novo(2) skips the save prompt and closes the item recordset, which still points at
            ' the deleted row.
            Novo(2)
            If txt_Aliquota.Enabled = True Then txt_Aliquota.Focus()

            st_Status.Text = "Pronto."

        Catch excecao As Exception
            Trata_Erros(excecao.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Validates the fields, inserts or updates one line through TbSolicitacaoItens, then reloads
    ''' it with Localizar, refreshes the totals and grid, and calls GravarMD5 for the whole
    ''' reduction. It does nothing unless Salvar is enabled, which happens only in modes 1 and 3.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)

        Try

            If Not btn_Salvar.Enabled Then Exit Sub

            ' Moves focus off the field being typed in before the values are formatted and read.
            SendKeys.Send("{TAB}")

            Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' Any error still registered on the shared ErrorProvider blocks the save and moves
            ' focus to the offending control.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            Else

                Formata_Campos()

                frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
                Application.DoEvents()

                Loading_Inicia(False)

                With TbSolicitacaoItens
                    ' State 0 means closed, which happens for a new line after Novo(2) or on the
                    ' first save. The recordset is then opened on the table with a CD_LANCAMENTO =
                    ' 0 filter to get an updatable cursor for AddNew. After Localizar it is
                    ' already open on the loaded line, and the fields below update that row.
                    If .State = 0 Then

                        Dim SQL As String = "SELECT * FROM DBO.TBL_PDV_REDUCAO_Z_ALIQUOTAS_ISSQN WHERE (CD_LANCAMENTO = 0)"
                        ' No connection argument is passed, so this relies on the ActiveConnection
                        ' set in Load.
                        .Open(SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                        SQL = String.Empty

                    End If


                    ' A non-numeric ID marks a line never stored. Only then is a row added, the
                    ' creating user set and the next item number taken for the parent reduction.
                    If Not IsNumeric(lbl_ID.Text) Then
                        .AddNew()   'Função para Criar um Novo Registro
                        .Fields("CD_USUARIO").Value = Codigo_Usuario
                        ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_PDV_REDUCAO_Z_ALIQUOTAS_ISSQN", "CD_LANCAMENTO = " & Val(frm_PDV_ReducaoZ.lbl_Cod.Text))
                    End If

                    .Fields("CD_LANCAMENTO").Value = ed_Reducao.Text
                    .Fields("CD_ITEM").Value = ed_Item.Text
                    .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                    ' CDbl parses the text that Formata_Campos has just normalized, so each value
                    ' field holds a number such as "1,234.50", formatted for the current culture.
                    .Fields("NR_ALIQUOTA").Value = CDbl(txt_Aliquota.Text)
                    .Fields("VL_BASE_CALCULO").Value = CDbl(txt_VlBase_ISSQN.Text)
                    .Fields("VL_ISSQN").Value = CDbl(txt_VlISSQN.Text)
                    .Fields("NR_SERIE").Value = Nr_Serie
                    .Fields("NR_INDICE_ECF").Value = cmb_Indice_Aliquota.Text
                    .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                    .Update()   'Função para Gravar o Registro
                End With

                frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

                ' For a new line, the generated identity is read back into lbl_ID so the next save
                ' updates instead of inserting. Both branches then reload by item number so the
                ' screen shows the stored row and mode 4 takes its snapshot.
                If Not IsNumeric(lbl_ID.Text) Then
                    lbl_ID.Text = Busca_Identity("TBL_PDV_REDUCAO_Z_ALIQUOTAS_ISSQN")
                    Codigo_Pesquisado = ed_Item.Text
                    Localizar()
                Else
                    Codigo_Pesquisado = ed_Item.Text
                    Localizar()
                End If

                Carrega_Totais_Itens()

                ' When the global new-item flag is set, the New shortcut is sent so entry
                ' continues straight into a blank line.
                If X_Novo_Registro_Item Then SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Novo) + "}")

                GravarMD5(String.Format("CD_LANCAMENTO = {0}", Val(frm_PDV_ReducaoZ.lbl_Cod.Text)), "TBL_PDV_REDUCAO_Z_ALIQUOTAS_ISSQN", "")

            End If

            st_Status.Text = "Pronto."

        Catch excecao As Exception
            ' State 1 means open. Cancelling a pending AddNew or edit keeps a failed Update from
            ' leaving the recordset in edit mode for the next save.
            If TbSolicitacaoItens.State = 1 AndAlso Not TbSolicitacaoItens.BOF AndAlso Not TbSolicitacaoItens.EOF Then TbSolicitacaoItens.CancelUpdate()
            Trata_Erros(excecao.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the line whose item number is in the global Codigo_Pesquisado, within the parent
    ''' form's reduction. A value of 0 means there is nothing to load.
    ''' </summary>
    Private Sub Localizar()

        Try

            If Codigo_Pesquisado = 0 Then Exit Sub
            Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Loading_Inicia(False)

            With TbSolicitacaoItens
                If .State = 1 Then .Close()

                Dim SQL As String = "SELECT * FROM DBO.SEL_PDV_REDUCAO_Z_ALIQUOTAS_ISSQN WHERE (CD_LANCAMENTO = " & Val(frm_PDV_ReducaoZ.lbl_Cod.Text) & ") AND (CD_ITEM = " & Val(Codigo_Pesquisado) & ")"
                .Open(SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                ' The search key is cleared right after use so that a later call cannot reload the
                ' same item by accident.
                Codigo_Pesquisado = 0
                SQL = String.Empty


                ' When nothing matches, the fields cleared by Type_Cast stay empty and the form
                ' goes to browse mode.
                If .RecordCount <= 0 Then
                    Controla_Botoes(4)
                    Exit Sub
                End If

                ' Each control is filled only when the column holds a usable value, so database
                ' nulls leave the cleared defaults in place.
                If IsNumeric(.Fields("CD_ID").Value) Then lbl_ID.Text = .Fields("CD_ID").Value
                If IsNumeric(.Fields("CD_ITEM").Value) Then ed_Item.Text = .Fields("CD_ITEM").Value
                If IsNumeric(.Fields("NR_ALIQUOTA").Value) Then txt_Aliquota.Text = .Fields("NR_ALIQUOTA").Value
                If IsNumeric(.Fields("VL_BASE_CALCULO").Value) Then txt_VlBase_ISSQN.Text = .Fields("VL_BASE_CALCULO").Value
                If IsNumeric(.Fields("VL_ISSQN").Value) Then txt_VlISSQN.Text = .Fields("VL_ISSQN").Value
                If Not IsDBNull(.Fields("NR_INDICE_ECF").Value) Then cmb_Indice_Aliquota.Text = .Fields("NR_INDICE_ECF").Value

                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value

            End With

            ' Header and totals are refreshed before mode 4, so the snapshot sees the fully loaded
            ' screen.
            Carrega_Dados_Cabecalho()
            Carrega_Totais_Itens()

            Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."

        Catch excecao As Exception
            Trata_Erros(excecao.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Comando 0 is the user's request: it checks the New button and offers to save pending edits.
    ''' Comando 2 is used after a delete and closes the item recordset. Every value then clears the
    ''' fields and enters mode 1.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try

            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then

                If Not btn_Novo.Enabled Then Exit Sub

                ' A disabled Editar button means a new or edited line has not been saved.
                If Not btn_Editar.Enabled Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then Gravar(0)
                End If

            End If

            If Comando = 2 Then
                If TbSolicitacaoItens.State = 1 Then TbSolicitacaoItens.Close()
            End If

            Type_Cast(Me)
            Formata_Campos()
            Controla_Botoes(1)

            st_Status.Text = "Pronto."

        Catch excecao As Exception
            Trata_Erros(excecao.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the reduction code, movement date and user from the open parent form. CDate throws on
    ''' an empty or invalid parent date; Trata_Erros then handles it and ed_Usuario is not filled.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try

            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()

            ed_Reducao.Text = frm_PDV_ReducaoZ.lbl_Cod.Text
            ed_DtMovimento.Text = Format(CDate(frm_PDV_ReducaoZ.txt_DtMovimento.Text), "dd/MM/yyyy")
            ed_Usuario.Text = frm_PDV_ReducaoZ.lbl_Usuario.Text

            st_Status.Text = "Pronto."

        Catch excecao As Exception
            Trata_Erros(excecao.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the count query only on the first call, while Source is still empty. Later calls just
    ''' Requery, so the count keeps the reduction code present at that first call. The grid and
    ''' field formatting are refreshed every time.
    ''' </summary>
    Private Sub Carrega_Totais_Itens()

        Try

            st_Status.Text = "Aguarde... Atualizando Totais dos Itens."
            Application.DoEvents()

            If TbSolicitacao_Total.Source = "" Then

                With TbSolicitacao_Total
                    If .State = 1 Then .Close()

                    Dim SQL As String = "SELECT ISNULL(COUNT(*), 0) AS NR_QUANTIDADE FROM DBO.TBL_PDV_REDUCAO_Z_ALIQUOTAS_ISSQN WHERE (CD_LANCAMENTO = " & Val(ed_Reducao.Text) & ")"
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Name, 0, TbSolicitacao_Total, SQL)
                    SQL = String.Empty

                End With

            End If

            TbSolicitacao_Total.Requery()

            Carrega_Grid_Itens()

            Formata_Campos()

        Catch excecao As Exception
            Trata_Erros(excecao.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces any non-numeric value field with 0, then applies the "Standard" format: thousands
    ''' separators and two decimals. For example, "5" becomes "5.00", and "1234.5" becomes
    ''' "1,234.50" under a culture that uses a comma for thousands.
    ''' </summary>
    Private Sub Formata_Campos()
        Try

            st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            If Not IsNumeric(txt_Aliquota.Text) Then txt_Aliquota.Text = 0
            If Not IsNumeric(txt_VlBase_ISSQN.Text) Then txt_VlBase_ISSQN.Text = 0
            If Not IsNumeric(txt_VlISSQN.Text) Then txt_VlISSQN.Text = 0

            txt_Aliquota.Text = Format(txt_Aliquota.Text, "Standard")
            txt_VlBase_ISSQN.Text = Format(txt_VlBase_ISSQN.Text, "Standard")
            txt_VlISSQN.Text = Format(txt_VlISSQN.Text, "Standard")

            st_Status.Text = "Pronto."

        Catch excecao As Exception
            Trata_Erros(excecao.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from the view on every call with a new DataSet and BindingSource, ordered
    ''' by item number, then reselects the remembered row.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()
        Try

            Dim Ds_Pesquisa As New Data.DataSet
            Dim SQL_Itens As String
            Dim Bind_Itens As New BindingSource

            SQL_Itens = "SELECT * FROM DBO.SEL_PDV_REDUCAO_Z_ALIQUOTAS_ISSQN WHERE (CD_LANCAMENTO = " & Val(ed_Reducao.Text) & ") ORDER BY CD_ITEM"

            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            Loading_Inicia(False)
            Set_Data_Pesquisa(SQL_Itens, Ds_Pesquisa, "SEL_PDV_REDUCAO_Z_ALIQUOTAS_ISSQN", 0)

            Bind_Itens.DataSource = Ds_Pesquisa
            Bind_Itens.DataMember = Ds_Pesquisa.Tables("SEL_PDV_REDUCAO_Z_ALIQUOTAS_ISSQN").TableName
            dgv_Detalhamento.DataSource = Bind_Itens

            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."

            Else
                ' Row 0 is selected by default, so only a later row needs reselecting. Linha_Atual
                ' has to stay below RowCount, which the decrement in Excluir preserves after a
                ' delete.
                If Linha_Atual > 0 Then
                    dgv_Detalhamento.Rows(0).Selected = False
                    dgv_Detalhamento.Rows(Linha_Atual).Selected = True
                End If

            End If

            Loading_Fim(False)

            SQL_Itens = String.Empty

            st_Status.Text = "Pronto."

        Catch excecao As Exception
            Trata_Erros(excecao.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Renumbers the reduction's lines as 1..n after a delete, then calls GravarMD5 for that
    ''' reduction when any lines remain.
    ''' </summary>
    Private Sub Atualiza_Item()

        Try

            Dim Recordset_Atualiza As New ADODB.Recordset
            Dim SQL_Itens As String

            With Recordset_Atualiza
                .ActiveConnection = ConexaoBd.CnBanco
                ' 3 is adUseClient, which gives a usable RecordCount and keeps the rows already
                ' fetched while the UPDATEs run through the connection.
                .CursorLocation = 3

                SQL_Itens = "SELECT * FROM DBO.TBL_PDV_REDUCAO_Z_ALIQUOTAS_ISSQN WHERE (CD_LANCAMENTO = " & Val(ed_Reducao.Text) & ") ORDER BY CD_ITEM"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Recordset_Atualiza, SQL_Itens)

                SQL_Itens = String.Empty

                ' Ascending order matters. With items 1, 3, 4 left, 3 becomes 2 and then 4 becomes
                ' 3, and each target number has already been vacated when it is reused.
                If .RecordCount > 0 Then
                    Dim I As Integer = 1

                    .MoveFirst()
                    Do While Not .EOF
                        ' Each row's CD_ITEM is rewritten to its position among the rows already
                        ' read. After deleting item 2 from items 1, 2, 3, the remaining items 1
                        ' and 3 become 1 and 2. The query orders by CD_ITEM, so positions follow
                        ' the current item order.
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_PDV_REDUCAO_Z_ALIQUOTAS_ISSQN SET CD_ITEM = " & I & " WHERE (CD_LANCAMENTO = " & Val(ed_Reducao.Text) & ") AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")")
                        I = I + 1
                        .MoveNext()

                    Loop
                    GravarMD5(String.Format("(CD_LANCAMENTO = {0})", Val(ed_Reducao.Text)), "TBL_PDV_REDUCAO_Z_ALIQUOTAS_ISSQN", "")

                End If

                .Close()

            End With

            Recordset_Atualiza = Nothing

        Catch excecao As Exception
            Trata_Erros(excecao.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Uses fixed column positions 0 to 3, so the grid's columns must exist before binding. Turning
    ''' off AutoGenerateColumns keeps binding from adding extra columns; DoubleClick also relies on
    ''' a column named CD_ITEM.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Detalhamento.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Detalhamento.Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.AutoGenerateColumns = False
        Catch excecao As Exception
            Trata_Erros(excecao.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Closes each recordset only when it is open (State 1), then drops the reference and releases
    ''' the form.
    ''' </summary>
    Private Sub frm_PDV_ReducaoZ_ISSQN_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try

            If TbSolicitacaoItens.State = 1 Then TbSolicitacaoItens.Close()
            TbSolicitacaoItens = Nothing

            If TbSolicitacao_Total.State = 1 Then TbSolicitacao_Total.Close()
            TbSolicitacao_Total = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Libera_Form(Me)

        Catch excecao As Exception
            Trata_Erros(excecao.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Single dispatcher for the global shortcut codes, which the toolbar buttons also reach
    ''' through SendKeys. Presses with Shift held are ignored.
    ''' </summary>
    Private Sub frm_PDV_ReducaoZ_ISSQN_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try

            ' Focus goes to the rate field before Novo so that a blank entry starts there.
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                If txt_Aliquota.Enabled = True Then txt_Aliquota.Focus()
                Novo(0)

            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Gravar(0)

            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Relatorio()

            ElseIf e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Alterar()

            ElseIf e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Excluir()

            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                If txt_Aliquota.Enabled = True Then txt_Aliquota.Focus()
                Cancelar()

            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Informacao_Tabelas(Me, "TBL_PDV_REDUCAO_Z_ALIQUOTAS_ISSQN", "SEL_PDV_REDUCAO_Z_ALIQUOTAS_ISSQN")

            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Close()

            End If

        Catch excecao As Exception
            Trata_Erros(excecao.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_PDV_ReducaoZ_ISSQN_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            Enter_Tab(Me, e)
        Catch excecao As Exception
            Trata_Erros(excecao.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' When a caller set frm_Nome to "CHAMOU_CADASTRO" with an item number, that line is loaded
    ''' directly and the form is not maximized. Otherwise the header and grid are loaded and the
    ''' window is maximized.
    ''' </summary>
    Private Sub frm_PDV_ReducaoZ_ISSQN_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try

            Select Case frm_Nome

                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Alinha_Header()
                        Localizar()
                        Exit Sub
                    End If
            End Select

            Alinha_Header()
            Carrega_Dados_Cabecalho()
            Carrega_Totais_Itens()
            Me.WindowState = FormWindowState.Maximized

        Catch excecao As Exception
            Trata_Erros(excecao.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Order matters here. Permissions must be read before Novo(0) calls Controla_Botoes, and both
    ''' recordsets need their connection before anything opens them.
    ''' </summary>
    Private Sub frm_PDV_ReducaoZ_ISSQN_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try

            Get_Permissao_Usuario(TbPermissoes, Me)
            Dicas_BarraMenu(Me, bar_Menu)
            Carrega_Imagens()
            Carrega_Configuracoes_Formulario(Me)
            Cria_TxtFoco(Me)

            With TbSolicitacaoItens
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            With TbSolicitacao_Total
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            frm_Principal.st_Status.Text = "Aguarde... Buscando Número de Série."
            Application.DoEvents()

            ' The printer code comes from the parent form; Val turns an empty code into 0 before
            ' the lookup.
            Nr_Serie = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Name, "NR_SERIE", "TBL_PDV_IMPRESSORAS", "CD_IMPRESSORA = " & Val(frm_PDV_ReducaoZ.txt_Impressora.Text), "", "")

            Novo(0)

        Catch excecao As Exception
            Trata_Erros(excecao.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Applies only to users with alter permission. With pending edits, Yes saves, No clears the
    ''' errors (disposing the form when the MDI parent is closing), and Cancel, the default button,
    ''' keeps the form open.
    ''' </summary>
    Private Sub frm_PDV_ReducaoZ_ISSQN_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try

            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If Not btn_Editar.Enabled Then
                    Select Case MsgBox(Text + " não salvo." + Chr(13) + "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Yes
                            Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()

                            If e.CloseReason = CloseReason.MdiFormClosing Then Dispose()

                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub

                    End Select
                End If


                ' After a Yes whose save failed validation, the errors remain and the close is
                ' cancelled. After a No they were cleared, so the form closes.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch excecao As Exception
            Trata_Erros(excecao.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Each toolbar button only sends its shortcut key, so clicks and key presses follow the same
    ''' path through KeyDown.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Novo) + "}")
        Catch excecao As Exception
            Trata_Erros(excecao.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Editar) + "}")
        Catch excecao As Exception
            Trata_Erros(excecao.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Excluir) + "}")
        Catch excecao As Exception
            Trata_Erros(excecao.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Imprimir) + "}")
        Catch excecao As Exception
            Trata_Erros(excecao.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Salvar) + "}")
        Catch excecao As Exception
            Trata_Erros(excecao.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Cancelar) + "}")
        Catch excecao As Exception
            Trata_Erros(excecao.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Ajuda) + "}")
        Catch excecao As Exception
            Trata_Erros(excecao.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_InfoTab) + "}")
        Catch excecao As Exception
            Trata_Erros(excecao.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Sair) + "}")
        Catch excecao As Exception
            Trata_Erros(excecao.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Aliquota_GotFocus(sender As Object, e As EventArgs) Handles txt_Aliquota.GotFocus
        ComFocus(Me, txt_Aliquota, "Informa a Alíquota.", 0)
    End Sub

    Private Sub txt_Aliquota_LostFocus(sender As Object, e As EventArgs) Handles txt_Aliquota.LostFocus
        SemFocus(Me, txt_Aliquota, 1)
    End Sub

    ''' <summary>
    ''' Handles txt_Aliquota despite its name. NumerosD receives the typed character and the active
    ''' control's text and returns the character to keep.
    ''' </summary>
    Private Sub txt_NrQuantidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Aliquota.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_Aliquota_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Aliquota.Validating
        Try
            ' When the field holds the txt_DescCampo text, formatting is skipped.
            If txt_Aliquota.Text = txt_DescCampo Then Exit Sub
            Formata_Campos()
        Catch excecao As Exception
            Trata_Erros(excecao.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlBase_ISSQN_GotFocus(sender As Object, e As EventArgs) Handles txt_VlBase_ISSQN.GotFocus
        ComFocus(Me, txt_VlBase_ISSQN, "Valor da Base do ISSQN.", 0)
    End Sub

    Private Sub txt_VlBase_ISSQN_LostFocus(sender As Object, e As EventArgs) Handles txt_VlBase_ISSQN.LostFocus
        SemFocus(Me, txt_VlBase_ISSQN, 1)
    End Sub

    Private Sub txt_VlBase_ISSQN_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlBase_ISSQN.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlBase_ISSQN_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlBase_ISSQN.Validating
        Try
            If txt_VlBase_ISSQN.Text = txt_DescCampo Then Exit Sub
            Formata_Campos()
        Catch excecao As Exception
            Trata_Erros(excecao.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlISSQN_GotFocus(sender As Object, e As EventArgs) Handles txt_VlISSQN.GotFocus
        ComFocus(Me, txt_VlISSQN, "Valor do ISSQN.", 0)
    End Sub

    Private Sub txt_VlISSQN_LostFocus(sender As Object, e As EventArgs) Handles txt_VlISSQN.LostFocus
        SemFocus(Me, txt_VlISSQN, 1)
    End Sub

    Private Sub txt_VlISSQN_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlISSQN.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    ''' <summary>
    ''' Pressing Enter in the last value field formats the values and offers to save the line.
    ''' </summary>
    Private Sub txt_VlISSQN_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_VlISSQN.KeyDown
        If e.KeyCode = Keys.Enter Then
            Formata_Campos()
            If MsgBox("Confirma Gravar o Item?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbYes Then Gravar(0)
        End If
    End Sub

    Private Sub txt_VlISSQN_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlISSQN.Validating
        Try
            If txt_VlISSQN.Text = txt_DescCampo Then Exit Sub
            Formata_Campos()
        Catch excecao As Exception
            Trata_Erros(excecao.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the clicked row's item and remembers its index, so the grid reselects that row after
    ''' Localizar reloads it.
    ''' </summary>
    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try

            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub

            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index
            Localizar()

        Catch excecao As Exception
            Trata_Erros(excecao.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' History exists only for stored lines. frm_Nome tells the log search form which form opened
    ''' it.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(lbl_ID.Text) Then
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub
End Class
