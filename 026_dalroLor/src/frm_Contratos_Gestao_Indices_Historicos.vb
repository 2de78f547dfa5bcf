' Maintains the dated history values of one index, whose code, currency text and user come from
' the open frm_Contratos_Gestao_Indices screen. Every toolbar button sends its shortcut key, and
' the form's KeyDown handler routes that key to Novo, Gravar, Alterar, Excluir, Cancelar,
' Relatorio or the info and exit actions. Gravar writes through the class recordset, then calls
' Localizar, which reloads the row into the fields, refreshes the grid and calls
' Controla_Botoes(4) to lock the screen and log what changed. The permission row loaded in Load
' must exist before Novo runs, and the header values set in Shown must exist before the grid
' query, because every query here filters on ed_Indice. Shared state is the edit recordset, the
' permission flags, the remembered grid row and the two snapshot arrays used for the change log.
Imports ADODB
Imports System.Reflection

Public Class frm_Contratos_Gestao_Indices_Historicos
    ''' <summary>
    ''' The first recordset holds the single history row being added or edited, and Localizar leaves
    ''' it open so Gravar can update it; the second holds this user's permission flags for this
    ''' form, read by Controla_Botoes, Relatorio and FormClosing.
    ''' </summary>
    Dim TbContratos_Gestao_Indices_Historicos, TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Index of the grid row last opened by double-click; Carrega_Grid_Itens reselects it after a
    ''' reload, and Excluir lowers it by one so the selection stays on a row that still exists.
    ''' </summary>
    Dim Linha_Atual As Integer

#Region "Declaracao de variaveis dasta form"
    ''' <summary>
    ''' Snapshot of the screen values taken each time a record is loaded or saved (Controla_Botoes
    ''' case 4).
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    ''' <summary>
    ''' Baseline snapshot compared with the current one; ReDim to a single element marks "no
    ''' baseline yet", so nothing is logged on the first load after a new record.
    ''' </summary>
    Dim Vetor_Dados_Anterior(0) As String
#End Region

#Region ""
    'Controlar o acesso do usuário por setor quais formulário ela pode acessar.
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()
            With TbPermissoes
                .ActiveConnection = CnBanco
                .CursorLocation = 3
            End With

            Dim Ssql As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

            Call Abrir_RecordSet(MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, Ssql)

            'Controle de Botoes

            Ssql = String.Empty

            If TbPermissoes.Fields.Item("X_INCLUIR").Value = False And TbPermissoes.Fields.Item("X_EXCLUIR").Value = False And TbPermissoes.Fields.Item("X_ALTERAR").Value = False Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Function

    'Objetivo: Carrear as imagens dos botões baseado no frm principal.
    Private Sub Carrega_Imagens()
        Try
            ' Icons come by position from the main form's shared image list, so reordering that
            ' list changes these buttons.
            Nav_Bar.ImageList = frm_Principal.img_Menus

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
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Comando 1 puts the screen in new-record mode, 3 in edit mode, and 4 in the locked state
    ''' after a record is loaded or saved; any other value only updates the status text.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' A user with none of the include, delete or alter rights always gets a read-only
            ' screen, whatever Comando asks for.
            If TbPermissoes.Fields.Item("X_INCLUIR").Value = False And TbPermissoes.Fields.Item("X_EXCLUIR").Value = False And TbPermissoes.Fields.Item("X_ALTERAR").Value = False Then
                Habilita_Campo(2, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                ' Habilita_Campo is called with 1 in the branches that also enable Salvar and with
                ' 2 in the branches that disable it.
                Select Case Comando
                    Case 1 'NOvo Codigo 
                        If TbPermissoes.Fields.Item("X_INCLUIR").Value = True Then
                            Habilita_Campo(1, Me)

                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)

                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' Clears both snapshots so the next case 4 does not log differences
                        ' between the previous record and the new one.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        Call Formata_Campos()

                        frm_Principal.ErrorProvider.Clear()

                    ' Without the alter right this case changes nothing, so the screen stays
                    ' locked.
                    Case 3 ' Editar
                        If TbPermissoes.Fields.Item("X_ALTERAR").Value = True Then
                            Habilita_Campo(1, Me)

                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False

                            If TbPermissoes.Fields.Item("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If

                            btn_Cancelar.Enabled = True
                        End If
                    ' Reached from Localizar after every load and save, so it is the single point
                    ' where the change history is written.
                    Case 4
                        'DADOS GRAVADOS COM SUCESSO
                        Habilita_Campo(2, Me)

                        If TbPermissoes.Fields.Item("X_INCLUIR").Value = True Then
                            btn_Novo.Enabled = True
                        Else
                            btn_Novo.Enabled = False
                        End If

                        btn_Salvar.Enabled = False

                        If TbPermissoes.Fields.Item("X_ALTERAR").Value = True Then
                            btn_Editar.Enabled = True
                        Else
                            btn_Editar.Enabled = False
                        End If

                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False

                        frm_Principal.ErrorProvider.Clear()

                        'GRAVAÇÃO DO LOG E HISTORICO DAS ALTERAÇÕES REALIZADAS NA TELA.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        ' A baseline exists only once a snapshot with more than one element has
                        ' been stored. Example: after Novo both arrays have length 1, so the first
                        ' load just stores the baseline; an edit and save then reloads and logs
                        ' the differences against it.
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_CONTRATOS_GESTAO_INDICES_HISTORICOS", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        ' The values just saved become the baseline for the next save.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' An unsaved new record is saved first, because the report filters on stored data; if
    ''' validation stops Gravar, lbl_ID stays non-numeric and no report is opened.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If IsNumeric(lbl_ID.Text) = False Then
                Call Gravar(0)

                If IsNumeric(lbl_ID.Text) = False Then
                    Exit Sub
                End If
            Else
                ' Editar being disabled means the screen is in edit mode, so a user with the alter
                ' right is offered a save before printing.
                If TbPermissoes.Fields.Item("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                            Call Gravar(0)
                        End If
                    End If
                End If
            End If

            st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The filter uses CD_INDICE only, so the report lists the whole history of the index,
            ' not just the item on screen; Val gives 0 for a blank code.
            Ds_Formula_Relatorio = "{SEL_CONTRATOS_GESTAO_INDICES_HISTORICOS.CD_INDICE} = " & Val(ed_Indice.Text)
            Call Centra_Relatorio("rel_Contratos_Gestao_Indices_Historico.lay", "HISTÓRICO DE INDÍCES.", "Relatório de Histórico de Indíces - Contratos", Nothing, "", 0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' The Editar button state is the guard, so the shortcut key obeys the same rights and mode as
    ''' the button.
    ''' </summary>
    Private Sub Alterar()
        Try
            If btn_Editar.Enabled = False Then
                Exit Sub
            End If

            Call Controla_Botoes(3)

            If txt_VlIndice.Enabled Then
                txt_VlIndice.Focus()
            End If

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub Cancelar()
        Try
            ' A stored record is reloaded from the database by its item number, discarding unsaved
            ' edits; an unsaved one is cleared and the screen returns to new-record mode.
            If IsNumeric(lbl_ID.Text) = True Then
                Codigo_Pesquisado = ed_Item.Text
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Deletion also depends on btn_Excluir, which Controla_Botoes enables only for users with the
    ''' right rights and in new or edit mode.
    ''' </summary>
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then
                Exit Sub
            End If

            If Not (IsNumeric(lbl_ID.Text)) Then
                MsgBox("Nenhuma Indíce Selecionado. Selecione um Indíce com 2 cliques na Tabela!", vbCritical, My.Application.Info.Title)
                Exit Sub
            End If

            st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(lbl_ID.Text) Then
                If MsgBox("Confirma Exclusão do Indíce Nr. : " & ed_Item.Text & "?", vbDefaultButton2 + vbQuestion + vbYesNo, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If

                Call Loading_Inicia(False)
                ' The row is identified by index code plus item number, both taken from the
                ' screen.
                Call Deleta_Dados("TBL_CONTRATOS_GESTAO_INDICES_HISTORICOS", "(CD_INDICE = " & Val(ed_Indice.Text) & ") AND (CD_ITEM = " & Val(ed_Item.Text) & ")")

                ' Keeps the remembered grid row in range now that the list is one row shorter.
                Linha_Atual = Linha_Atual - 1

                ' Item numbers are closed up to 1..n before the grid is reloaded.
                Call Atualiza_Numero_Item()

            Else
                If MsgBox("Cancelar Cadastro?", vbDefaultButton2 + vbQuestion + vbYesNo, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If
            End If

            ' Novo(2) also closes the edit recordset, so the next Gravar starts from a fresh
            ' insert template.
            Call Carrega_Grid_Itens()
            Call Novo(2)

            If txt_VlIndice.Enabled Then
                txt_VlIndice.Focus()
            End If

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Validates, inserts or updates the row, then reloads it through Localizar so the fields,
    ''' grid, buttons and change log all reflect what was stored.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If btn_Salvar.Enabled = False Then
                Exit Sub
            End If

            ' Formata_Campos turns a non-numeric value into 0 first, so the CDbl below cannot
            ' throw; SendKeys queues a Tab so focus leaves the current field and its Validating
            ' handler runs.
            Call Formata_Campos()
            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' A zero value, including the 0 put in by Formata_Campos for blank input, is flagged
            ' as an error.
            If CDbl(txt_VlIndice.Text) <= 0 Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlIndice, "Valor do Indíce deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not (IsDate(txt_DtIndice.Text)) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtIndice, "Data do Indíce Inválida.", ErrorIconAlignment.MiddleLeft)
            End If

            frm_Principal.st_Status.Text = "Aguarde... Verificando se ja Existe Indíce."
            Application.DoEvents()

            ' The duplicate-date check runs only for new records; edits of an existing row are not
            ' checked against other dates.
            If IsNumeric(lbl_ID.Text) = False And IsDate(txt_DtIndice.Text) = True Then
                ' The date is sent as yyyy-MM-dd and read with CONVERT style 102. Example: under a
                ' day-first culture, "05/03/2024" becomes '2024-03-05'.
                If Busca_Count("TBL_CONTRATOS_GESTAO_INDICES_HISTORICOS", "CD_INDICE = " & Val(ed_Indice.Text) & " AND DT_LANCAMENTO = CONVERT(DATETIME, '" & Format(CType(txt_DtIndice.Text, Date), "yyyy-MM-dd") & "', 102)") > 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtIndice, "Já Existe Indíce para a Data Digitada.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' Errors flagged here and by the fields' Validating handlers all sit on the main
            ' form's ErrorProvider, so one check covers them all and blocks the save.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)

                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Call Loading_Inicia(False)

            Dim sSQL As String = ""

            With TbContratos_Gestao_Indices_Historicos
                ' ADO state 0 is closed and 1 is open. A closed recordset is opened on CD_INDICE =
                ' 0 to get an updatable set with the table's columns to add a row to.
                If .State = 0 Then
                    'TODO MUNDO FECHADO! CRIAR SQL DE INCLUSAO POIS O REGISTRO ESTÁ ZERADO.
                    sSQL = "SELECT * FROM DBO.TBL_CONTRATOS_GESTAO_INDICES_HISTORICOS WHERE (CD_INDICE = 0)"
                    ' With a client cursor (CursorLocation 3 set in Load), 2, 2 asks for a dynamic
                    ' cursor with pessimistic locking.
                    .Open(sSQL, , 2, 2)
                    sSQL = String.Empty
                    'TODO MUNDO ABERTO.
                    'FECHA TUDO E FAZ INCLUSAO
                ElseIf Not IsNumeric(lbl_ID.Text) Then
                    .Close()
                    sSQL = "SELECT * FROM DBO.TBL_CONTRATOS_GESTAO_INDICES_HISTORICOS WHERE (CD_INDICE = 0)"
                    .Open(sSQL, , 2, 2)
                    sSQL = String.Empty
                End If

                ' Only a new row gets the creating user and a fresh item number for this index;
                ' edits keep both.
                If Not IsNumeric(lbl_ID.Text) Then
                    .AddNew()

                    'Preenche IdUsuario
                    .Fields.Item("CD_USUARIO").Value = Codigo_Usuario
                    ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_CONTRATOS_GESTAO_INDICES_HISTORICOS", "CD_INDICE = " & frm_Contratos_Gestao_Indices.lbl_Cod.Text)
                End If

                ' The same field assignments serve insert and edit; an edit writes through the row
                ' Localizar left open.
                .Fields.Item("CD_ITEM").Value = ed_Item.Text
                .Fields.Item("CD_INDICE").Value = ed_Indice.Text
                .Fields.Item("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields.Item("DT_LANCAMENTO").Value = txt_DtIndice.Text
                .Fields.Item("VL_INDICE").Value = CDbl(txt_VlIndice.Text)

                .Fields.Item("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' A new row's CD_ID is read back from the recordset after Update; both branches then
            ' reload by item number so the screen shows the stored values.
            If IsNumeric(lbl_ID.Text) = False Then
                lbl_ID.Text = TbContratos_Gestao_Indices_Historicos.Fields("CD_ID").Value

                Codigo_Pesquisado = ed_Item.Text
                Call Localizar()
            Else
                Codigo_Pesquisado = ed_Item.Text
                Call Localizar()
            End If

            Call Carrega_Grid_Itens()

            ' When the X_Novo_Registro_Item setting is on, the New shortcut is sent so another
            ' entry can start right after each save.
            If X_Novo_Registro_Item = True Then
                SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
            End If

            st_Status.Text = "Pronto."

        Catch ex As Exception
            ' A pending change is cancelled only when the recordset is open and positioned on a
            ' row, so an error does not leave a half-written row behind for the next Update.
            If TbContratos_Gestao_Indices_Historicos.State = 1 AndAlso Not TbContratos_Gestao_Indices_Historicos.BOF AndAlso Not TbContratos_Gestao_Indices_Historicos.EOF Then TbContratos_Gestao_Indices_Historicos.CancelUpdate()
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the record whose item number is in Codigo_Pesquisado for the current index, leaving
    ''' the recordset open for Gravar.
    ''' </summary>
    Private Sub Localizar()
        Try
            Dim sSQL As String

            ' Zero means nothing to look up; callers set Codigo_Pesquisado just before calling.
            If Codigo_Pesquisado = 0 Then
                Exit Sub
            End If

            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()
            Call Loading_Inicia(False)

            Dim rs = TbContratos_Gestao_Indices_Historicos

            If rs.State = 1 Then
                rs.Close()
            End If

            ' Reads from the SEL_ view, which adds the login names of the creating and updating
            ' users.
            sSQL = "SELECT * FROM DBO.SEL_CONTRATOS_GESTAO_INDICES_HISTORICOS WHERE (CD_ITEM = " & Codigo_Pesquisado & ") AND(CD_INDICE = " & Val(ed_Indice.Text) & ")"

            rs.Open(sSQL, , 2, 2)

            ' Reset at once, so a stale code cannot trigger another lookup, for example the check
            ' in Shown.
            Codigo_Pesquisado = 0
            sSQL = String.Empty

            ' With no matching row, the fields keep what they held before and the buttons are not
            ' changed.
            If rs.RecordCount <= 0 Then
                Call Loading_Fim(False)
                Exit Sub
            End If

            With rs
                ' Each field is copied only when it holds a usable value, so a null column leaves
                ' its control unchanged.
                If IsNumeric(.Fields("CD_ID").Value) = True Then
                    lbl_ID.Text = .Fields("CD_ID").Value
                End If

                If IsNumeric(.Fields("CD_ITEM").Value) = True Then
                    ed_Item.Text = .Fields("CD_ITEM").Value
                End If

                If IsNumeric(.Fields("VL_INDICE").Value) = True Then
                    txt_VlIndice.Text = .Fields("VL_INDICE").Value
                End If

                If IsDate(.Fields("DT_LANCAMENTO").Value) = True Then
                    txt_DtIndice.Text = .Fields("DT_LANCAMENTO").Value
                End If

                If IsDate(.Fields("DT_CADASTRO").Value) = True Then
                    lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                End If

                If IsDate(.Fields("DT_ATUALIZACAO").Value) = True Then
                    lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                End If

                'Relacionamentos
                st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                If Not (IsDBNull(.Fields("DS_LOGIN").Value)) Then
                    lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                End If

                If Not (IsDBNull(.Fields("DS_LOGINAT").Value)) Then
                    lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                End If

            End With

            ' The grid is refreshed before case 4 takes the snapshot and logs changes.
            Call Carrega_Grid_Itens()
            Call Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 0 is a user request and respects the New button, offering to save pending edits;
    ''' Comando 2 follows a delete and closes the recordset so Gravar opens a new insert template.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                If btn_Novo.Enabled = False Then
                    Exit Sub
                End If

                ' Editar disabled means a record is being edited or entered, so the user is
                ' offered a save before the fields are cleared.
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            If Comando = 2 Then
                'NO PROCESSO DE CANCELAMENTO DO REGISTRO ELE FECHA O CONJUTOR DE REGISTRO PERMITINDO ASSIM NOVA PESQUISA, FILTRO ENTRE OUTROS
                If TbContratos_Gestao_Indices_Historicos.State = 1 Then
                    TbContratos_Gestao_Indices_Historicos.Close()
                End If
            End If

            Call Type_Cast(Me)

            Call Formata_Campos()
            Call Controla_Botoes(1)

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
#End Region

    'Rotinas padrões do funcionamento dsta tela.
    Private Sub Carrega_Dados_Cabecalho()
        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()

            ' ed_Indice feeds every query on this screen, so this must run before
            ' Carrega_Grid_Itens; it relies on the parent screen having an index loaded.
            ed_Indice.Text = frm_Contratos_Gestao_Indices.lbl_Cod.Text
            lab_Indice.Text = frm_Contratos_Gestao_Indices.txt_Moeda.Text
            ed_Usuario.Text = frm_Contratos_Gestao_Indices.lbl_Usuario.Text

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads every history row of the index into a new local DataSet (not the class recordset),
    ''' ordered by item, and rebinds the grid and navigator to it.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()
        Try
            Dim TbContratos_Gestao_Indices_Historicos As New DataSet
            Dim bsTbContratos_Gestao_Indices_Historicos As New BindingSource
            Dim ssql As String

            ssql = "SELECT * FROM DBO.SEL_CONTRATOS_GESTAO_INDICES_HISTORICOS WHERE (CD_INDICE = " & Val(ed_Indice.Text) & ") ORDER BY CD_ITEM"

            st_Status.Text = "Aguarde... Pesquisando Indíces."
            Application.DoEvents()

            Call Loading_Inicia(False)
            ' Each call replaces the binding, so the grid always shows the database state after a
            ' save or delete.
            Call Set_Data_Pesquisa(ssql, TbContratos_Gestao_Indices_Historicos, "SEL_CONTRATOS_GESTAO_INDICES_HISTORICOS")

            bsTbContratos_Gestao_Indices_Historicos.DataSource = TbContratos_Gestao_Indices_Historicos
            bsTbContratos_Gestao_Indices_Historicos.DataMember = TbContratos_Gestao_Indices_Historicos.Tables("SEL_CONTRATOS_GESTAO_INDICES_HISTORICOS").TableName
            Nav_Bar.BindingSource = bsTbContratos_Gestao_Indices_Historicos
            dgv_Detalhamento.DataSource = bsTbContratos_Gestao_Indices_Historicos

            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            Else
                ' Row 0 is selected by default after binding, so only a later row needs an
                ' explicit selection.
                If Linha_Atual > 0 Then
                    dgv_Detalhamento.Rows(0).Selected = False
                    dgv_Detalhamento.Rows(Linha_Atual).Selected = True
                End If

                dgv_Detalhamento.Focus()
            End If

            Call Loading_Fim(False)

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Normalises the value box to a number with five decimals, the form that Gravar and the
    ''' Validating handler expect.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            If Not IsNumeric(txt_VlIndice.Text) Then
                txt_VlIndice.Text = 0
            End If

            ' Example: 1234.5 is shown as "1,234.50000" under an invariant-style culture; the
            ' group and decimal signs follow the current culture.
            txt_VlIndice.Text = Format(CDbl(txt_VlIndice.Text), "#,#####0.00000")

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Runs from Load before any data is bound, so these named columns must already exist on the
    ''' grid; a missing name is passed to Trata_Erros.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Detalhamento.Columns.Item("CD_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns.Item("DT_LANCAMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns.Item("VL_INDICE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            dgv_Detalhamento.AutoGenerateColumns = False
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Renumbers CD_ITEM for the current index to 1..n in the existing order after a delete.
    ''' Example: items 1, 2, 4, 5 become 1, 2, 3, 4.
    ''' </summary>
    Private Sub Atualiza_Numero_Item()
        Try
            Dim TbContratos_Gestao_Indices_Historicos As New ADODB.Recordset
            Dim ssql As String

            With TbContratos_Gestao_Indices_Historicos
                .ActiveConnection = CnBanco
                .CursorLocation = 3

                ' The client-side rows are read once, so the UPDATE statements sent through
                ' CnBanco do not disturb the loop.
                ssql = "SELECT * FROM DBO.TBL_CONTRATOS_GESTAO_INDICES_HISTORICOS WHERE (CD_INDICE = " & Val(ed_Indice.Text) & ") ORDER BY CD_ITEM"

                Call Abrir_RecordSet(MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbContratos_Gestao_Indices_Historicos, ssql)
                ssql = String.Empty

                If .RecordCount > 0 Then
                    Dim IntN As Integer = 1

                    .MoveFirst()
                    Do While .EOF = False
                        ' Rows are visited in ascending order and each new number is no larger
                        ' than the old one, so a row is never renumbered onto an item that has not
                        ' been processed yet.
                        ssql = "UPDATE DBO.TBL_CONTRATOS_GESTAO_INDICES_HISTORICOS SET CD_ITEM = " & IntN & " WHERE (CD_INDICE = " & Val(ed_Indice.Text) & ") AND (CD_ITEM = " & .Fields.Item("CD_ITEM").Value & ")"
                        CnBanco.Execute(ssql)

                        IntN = IntN + 1
                        .MoveNext()
                    Loop
                End If

                .Close()
                TbContratos_Gestao_Indices_Historicos = Nothing
            End With
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

#Region "FORM"
    ''' <summary>
    ''' Closes both recordsets only when they are open (state 1) before releasing them and the form.
    ''' </summary>
    Private Sub frm_Contratos_Gestao_Indices_Historicos_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbContratos_Gestao_Indices_Historicos.State = 1 Then
                TbContratos_Gestao_Indices_Historicos.Close()
            End If

            TbContratos_Gestao_Indices_Historicos = Nothing

            If TbPermissoes.State = 1 Then
                TbPermissoes.Close()
            End If

            TbPermissoes = Nothing
            Call Libera_Form(Me)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Single dispatcher for all actions; the toolbar buttons send these same keys, so a click and
    ''' its shortcut follow one path. Only unshifted keys are handled, and each handled key stops
    ''' further checks.
    ''' </summary>
    Private Sub frm_Contratos_Gestao_Indices_Historicos_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            'BOTAO NOVO.
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Novo(0)

                If txt_VlIndice.Enabled Then
                    txt_VlIndice.Focus()
                End If

                Exit Sub
            End If

            'BOTÂO GRAVAR
            If e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Gravar(0)

                Exit Sub
            End If

            'BOTÃO IMPRIMIR
            If e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Relatorio()

                Exit Sub
            End If

            'BOTÃO EDITAR
            If e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Alterar()

                Exit Sub
            End If

            'BOTAO EXCLUIR.
            If e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Excluir()

                Exit Sub
            End If

            'BOTAO CANCELAR.
            If e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False

                If txt_VlIndice.Enabled Then
                    txt_VlIndice.Focus()
                End If

                Call Cancelar()

                Exit Sub
            End If

            'BOTAO DETALHES INFORMAÇÕES GERAIS DESTA TABELA E TELA.
            If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_CONTRATOS_GESTAO_INDICES_HISTORICOS", "SEL_CONTRATOS_GESTAO_INDICES_HISTORICOS")

                Exit Sub
            End If

            'BOTÃO SAIR.
            If e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()

                Exit Sub
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub frm_Contratos_Gestao_Indices_Historicos_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' When another screen opened this one with "CHAMOU_CADASTRO" and a code to find, the record is
    ''' loaded directly and the header load, grid load and maximising are skipped.
    ''' </summary>
    Private Sub frm_Contratos_Gestao_Indices_Historicos_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            Dim Buscar As String = Variaveis.frm_Nome

            If Buscar = "CHAMOU_CADASTRO" AndAlso Codigo_Pesquisado > 0 Then
                Call Localizar()
                Exit Sub
            End If

            Call Carrega_Dados_Cabecalho()
            Call Carrega_Grid_Itens()

            Me.WindowState = FormWindowState.Maximized

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' The order matters: permissions first, because Novo reaches Controla_Botoes, which reads
    ''' TbPermissoes.
    ''' </summary>
    Private Sub frm_Contratos_Gestao_Indices_Historicos_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, Nav_Bar)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)

            'INICIA RECORDSET
            With TbContratos_Gestao_Indices_Historicos
                ' The connection and client cursor are set once here; Gravar and Localizar only
                ' open and close the recordset afterwards.
                .ActiveConnection = CnBanco
                .CursorLocation = 3
            End With

            ' Starts the screen in new-record mode before the user interacts.
            Call Novo(0)
            Call Alinha_Header()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub frm_Contratos_Gestao_Indices_Historicos_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' With an empty grid the form closes without prompts.
            If dgv_Detalhamento.RowCount <= 0 Then
                Exit Sub
            End If

            If TbPermissoes.Fields.Item("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", vbAbortRetryIgnore + vbDefaultButton3 + vbQuestion + vbOKCancel, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub

                        Case MsgBoxResult.Yes
                            Call Gravar(0)

                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()

                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                    End Select
                End If

                ' The close is cancelled while any field still shows a validation error on the
                ' ErrorProvider.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
#End Region

#Region "Botões de atalho"
    ''' <summary>
    ''' Each button sends its shortcut key, whose description comes from Busca_Descricao_Tecla, so
    ''' the action runs through the form's KeyDown handler.
    ''' </summary>
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
#End Region

#Region "Campos do Form"
    Private Sub txt_VlIndice_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlIndice.GotFocus
        Call ComFocus(Me, txt_VlIndice, "Informa o Indíce.", 0)
    End Sub

    ''' <summary>
    ''' The character returned by NumerosD, given the text already typed, replaces the typed key.
    ''' </summary>
    Private Sub txt_VlIndice_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlIndice.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlIndice_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlIndice.LostFocus
        Call SemFocus(Me, txt_VlIndice, 1)
    End Sub

    ''' <summary>
    ''' Clears the value error once a positive number is entered and reformats the value.
    ''' </summary>
    Private Sub txt_VlIndice_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlIndice.Validating
        Try
            ' When the box holds txt_DescCampo, no check or formatting is done.
            If txt_VlIndice.Text = txt_DescCampo Then Exit Sub

            ' Provider_Erro is called with an empty message only for a positive value; a
            ' non-numeric text makes CDbl throw into Trata_Erros.
            If CDbl(txt_VlIndice.Text) > 0 Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlIndice, "", ErrorIconAlignment.MiddleLeft)
            End If

            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_DtIndice_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtIndice.GotFocus
        Call ComFocus(Me, txt_DtIndice, "Data do Indíce.", 0)
    End Sub

    Private Sub txt_DtIndice_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtIndice.LostFocus
        Call SemFocus(Me, txt_DtIndice, 1)
    End Sub

    ''' <summary>
    ''' Enter in the date box offers to save. A blank date still reaches Gravar, which flags it; a
    ''' filled date must first pass Format_Data.
    ''' </summary>
    Private Sub txt_DtIndice_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_DtIndice.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Trim(txt_DtIndice.Text) = "" Then
                If MsgBox("Confirma Gravar Indíce?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                    Call Gravar(0)
                End If

            Else
                If Format_Data(txt_DtIndice, txt_DtIndice.Text) = True Then
                    If MsgBox("Confirma Gravar Indíce?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Call Gravar(0)
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub txt_DtIndice_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtIndice.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' A blank date is flagged on the ErrorProvider, so Gravar will refuse to save; a date that
    ''' Format_Data rejects cancels validation and keeps focus in the box.
    ''' </summary>
    Private Sub txt_DtIndice_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtIndice.Validating
        Try
            If txt_DtIndice.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtIndice, "A Data de Vencimento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                If Not (Trim(txt_DtIndice.Text) = "") Then
                    If Format_Data(txt_DtIndice, txt_DtIndice.Text) = False Then
                        e.Cancel = True
                    End If
                End If
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the double-clicked row: its item number becomes the lookup code and its index is
    ''' remembered for reselection after reloads.
    ''' </summary>
    Private Sub dgv_Detalhamento_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            If dgv_Detalhamento.RowCount <= 0 Then
                Exit Sub
            End If

            Codigo_Pesquisado = CType(dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value, Long)
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index

            Call Localizar()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' The change log exists only for a stored record, so the button does nothing until lbl_ID
    ''' holds an ID.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(lbl_ID.Text) = False Then
            Exit Sub
        End If

        ' The log search form reads this form's name from Variaveis.frm_Nome.
        Variaveis.frm_Nome = Me.Name

        Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
    End Sub
End Class
