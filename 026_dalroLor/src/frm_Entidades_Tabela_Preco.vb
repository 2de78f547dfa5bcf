Imports System.Windows.Forms
Imports System.ComponentModel

Public Class frm_Entidades_Tabela_Preco

    ''' <summary>
    ''' Holds the row being shown or written. Localizar reopens it on the view for one CD_ID. Gravar
    ''' writes to that open row for a saved record, or reopens it with the CD_ID = 0 query and calls
    ''' AddNew for a new one. Novo(2) closes it so the next save starts from a fresh insert set.
    ''' </summary>
    Dim TbEntidades_Dependentes As New ADODB.Recordset
    Dim TbEntidades As New ADODB.Recordset 'Tabela Cadastro de Entidades 
    ''' <summary>
    ''' Holds the flags X_INCLUIR, X_ALTERAR and X_EXCLUIR for this form and user, filled at Load.
    ''' Controla_Botoes, Relatorio, FormClosing and the multi-delete handler read its Fields
    ''' directly, so it must be open before any of them runs.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset

    ''' <summary>
    ''' Set to the grid row index on double-click and decremented by one after a single delete, so
    ''' deleting from row 0 leaves it at -1.
    ''' </summary>
    Dim Linha_Atual As Integer 'Armazena o numero da linha atual do Grid
    ''' <summary>
    ''' Filled by Carrega_Configuracoes_Filial: the branch setting when numeric, 2 when the column
    ''' is not numeric, and left at 0 when no branch row is found.
    ''' </summary>
    Dim Numero_Casas_Decimais_Vl_Unitario As Integer
    Dim Numero_Casas_Decimais_DT_NASCIMENTO As Integer

    ''' <summary>
    ''' A private copy of the caller's name, taken at Load. Carrega_Dados_Cabecalho switches on it
    ''' to decide which caller form supplies the entity code, name and CNPJ.
    ''' </summary>
    Dim frm_Detalhamento As String = ""

    ''' <summary>
    ''' Screen snapshots compared by Controla_Botoes(4). Atual is retaken each time a record is
    ''' shown. When Anterior holds more than one element, the pair goes to
    ''' Procedures.Grava_Vetor_Dados_Tela. Insert mode shrinks both arrays back to one element, so a
    ''' new record never compares against the one shown before it.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String

#Region "       PROCEDIMENTOS PRIVADOS"

    ''' <summary>
    ''' Turns code text into a plain integer string before it is placed in SQL or a report formula.
    ''' It trims the text, parses it as a Long with the invariant culture and formats it again, so "
    ''' 0042 " becomes "42" and "-7" stays "-7". Empty or non-integer text throws FormatException,
    ''' and a value outside the Long range throws OverflowException, which the callers' Try blocks
    ''' pass to Trata_Erros.
    ''' </summary>
    Private Function Codigo_Numerico(ByVal Valor As String) As String
        Return Long.Parse(Valor.Trim(), Globalization.NumberStyles.Integer, Globalization.CultureInfo.InvariantCulture).ToString(Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Opens TbPermissoes on the permissions view for this form's name and the current user, and
    ''' appends " - SOMENTE LEITURA" to the title when none of the three rights is granted. It has
    ''' no Return, so it yields the Byte default of 0.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            System.Windows.Forms.Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                Dim SQL As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
                Procedures.Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, SQL)
                SQL = String.Empty
                ' The title is marked read-only only when all three flags are False; any one
                ' granted right leaves it unchanged.
                If .Fields("X_INCLUIR").Value = False And .Fields("X_EXCLUIR").Value = False And .Fields("X_ALTERAR").Value = False Then
                    Me.Text &= " - SOMENTE LEITURA"
                End If
            End With
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function

    Private Sub Carrega_Imagens()
        Try
            Me.bar_Menu.ImageList = frm_Principal.img_Menus 'Carrega a ImageList com as imagens do menu
            ' Each button takes its icon by a fixed index into the main form's shared ImageList,
            ' so the indices must follow that list's order. An index past the end throws, and the
            ' Catch below handles it.
            Me.btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            Me.btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            Me.btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            Me.btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            Me.btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            Me.btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            Me.btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            Me.btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
            Me.btn_Excluir_Multiplo.Image = frm_Principal.img_Menus.Images(135)
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Applies one screen mode. 1 is insert, 3 is edit and 4 is view, as the inline comments say;
    ''' any other value only resets the status text. Insert and view also clear the shared
    ''' ErrorProvider, and view also records the screen snapshot for the change log.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            System.Windows.Forms.Application.DoEvents()

            With TbPermissoes
                ' The all-three-False check comes before the Select. A user with no rights
                ' therefore gets locked fields and disabled New/Save/Edit/Delete in every mode,
                ' and the snapshot logic in mode 4 never runs for them.
                If .Fields("X_INCLUIR").Value = False And .Fields("X_EXCLUIR").Value = False And .Fields("X_ALTERAR").Value = False Then
                    Procedures.Habilita_Campo(2, Me)
                    Me.btn_Novo.Enabled = False
                    Me.btn_Salvar.Enabled = False
                    Me.btn_Editar.Enabled = False
                    Me.btn_Excluir.Enabled = False
                Else
                    Select Case Comando

                        Case 1 'Modo de Inclusão dos Dados
                            If .Fields("X_INCLUIR").Value = True Then
                                Procedures.Habilita_Campo(1, Me)
                                Me.btn_Salvar.Enabled = True
                                ' Delete stays enabled while inserting because Excluir, on a
                                ' record with no numeric ID, asks "Cancelar Cadastro?" instead of
                                ' deleting from the database.
                                Me.btn_Excluir.Enabled = True
                            Else
                                Procedures.Habilita_Campo(2, Me)
                                Me.btn_Salvar.Enabled = False
                                Me.btn_Excluir.Enabled = False
                            End If

                            ' Shrinking both arrays to a single element means the next mode-4 pass
                            ' only takes a baseline and does not log a comparison against the
                            ' previously shown record.
                            ReDim Vetor_Dados_Atual(0)
                            ReDim Vetor_Dados_Anterior(0)

                            Me.btn_Novo.Enabled = False
                            Me.btn_Editar.Enabled = False
                            Me.btn_Cancelar.Enabled = True

                            If Me.txt_Tabela_Preco.Enabled = True Then
                                Me.txt_Tabela_Preco.Focus()
                            End If
                            Formata_Campos()
                            frm_Principal.ErrorProvider.Clear()

                        ' Without X_ALTERAR nothing changes here, and the buttons keep the state
                        ' mode 4 gave them. Alterar can only get here through an enabled Edit
                        ' button, which mode 4 enables only with X_ALTERAR.
                        Case 3 'Modo de Alteração dos Dados
                            If .Fields("X_ALTERAR").Value = True Then
                                Procedures.Habilita_Campo(1, Me)
                                Me.btn_Salvar.Enabled = True
                                Me.btn_Editar.Enabled = False
                                If .Fields("X_EXCLUIR").Value = True Then
                                    Me.btn_Excluir.Enabled = True
                                Else
                                    Me.btn_Excluir.Enabled = False
                                End If
                                Me.btn_Cancelar.Enabled = True
                            End If

                        ' View mode locks the fields and enables New and Edit only according to
                        ' their own flags. Save, Delete and Cancel are disabled, so Excluir and
                        ' Gravar exit early until Edit or New is used.
                        Case 4 'Modo de Visualização dos Dados
                            Procedures.Habilita_Campo(2, Me)
                            If .Fields("X_INCLUIR").Value = True Then
                                Me.btn_Novo.Enabled = True
                            Else
                                Me.btn_Novo.Enabled = False
                            End If
                            Me.btn_Salvar.Enabled = False
                            If .Fields("X_ALTERAR").Value = True Then
                                Me.btn_Editar.Enabled = True
                            Else
                                Me.btn_Editar.Enabled = False
                            End If
                            Me.btn_Excluir.Enabled = False
                            Me.btn_Cancelar.Enabled = False
                            frm_Principal.ErrorProvider.Clear()

                            'Grava o vetor Anterior para referencia futura quando existirem 2 ou mais
                            'atualizações no mesmo formulário.
                            Vetor_Dados_Atual = Procedures.Carrega_Vetor_Dados_Tela(Me)
                            ' Logging only happens once Anterior already holds a snapshot of more
                            ' than one element. Trace: a record is shown, Anterior has one
                            ' element, nothing is logged and the snapshot becomes Anterior; the
                            ' user edits and saves; Gravar calls Localizar, which comes back here,
                            ' and the before/after pair is written under lbl_ID.
                            If Vetor_Dados_Anterior.Length > 1 Then
                                Procedures.Grava_Vetor_Dados_Tela(Me, "TBL_ENTIDADES_TABELA_PRECOS", Me.lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                            End If
                            ' The snapshot just taken becomes the baseline for the next time the
                            ' record is shown.
                            Vetor_Dados_Anterior = Vetor_Dados_Atual
                    End Select 'Fim do Controle
                End If
                st_Status.Text = "Pronto."
            End With 'Fim do With
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Prints all price tables of the header entity. An unsaved record is saved first. With an ID,
    ''' a user who may alter and is still editing (Edit disabled) is asked whether to save before
    ''' printing.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If IsNumeric(lbl_ID.Text) = False Then
                ' Gravar can return without assigning an ID, for example when Save is disabled or
                ' validation fails. Re-checking lbl_ID stops printing in that case.
                Gravar(0)
                If IsNumeric(lbl_ID.Text) = False Then
                    Exit Sub
                End If
            Else
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Gravar(0)
                        End If
                    End If
                End If
            End If

            st_Status.Text = "Aguarde... Configurando Relatório."
            System.Windows.Forms.Application.DoEvents()

            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' The report filter is on CD_ENTIDADE, not on the shown record's CD_ID, so every price
            ' table of the entity is printed. A non-integer entity code makes Codigo_Numerico
            ' throw, and nothing is printed.
            Ds_Formula_Relatorio = "{SEL_ENTIDADES_TABELA_PRECOS.CD_ENTIDADE} = " & Codigo_Numerico(ed_Entidade.Text)
            Procedures.Centra_Relatorio("rel_Entidades_Tabela_Preco.lay", "DADOS TABELA DE PREÇOS.", "Relatório de Tabela de Preço por Filial", Nothing, String.Empty, 0)

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The state of btn_Editar, not the permission table, gates editing. The shortcut key reaches
    ''' this method even when the button is disabled, so the check here is what blocks it.
    ''' </summary>
    Private Sub Alterar()
        Try

            If btn_Editar.Enabled = False Then
                Exit Sub
            End If

            Controla_Botoes(3)

            If txt_Tabela_Preco.Enabled = True Then
                txt_Tabela_Preco.Focus()
            End If

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Discards unsaved changes by reloading. A saved record is read again from the database
    ''' through Localizar. An unsaved one runs Type_Cast on the form and returns to insert mode.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(Me.lbl_ID.Text) = True Then
                Codigo_Pesquisado = Me.lbl_ID.Text
                Localizar() 'Localiza o ultimo registro cancelado
            Else
                Procedures.Type_Cast(Me)
                Controla_Botoes(1)
            End If
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the shown link after confirmation, or abandons an unsaved one after "Cancelar
    ''' Cadastro?". Both paths then reload the grid and call Novo(2), which closes the working
    ''' recordset and starts a new insert without the save prompt.
    ''' </summary>
    Private Sub Excluir()
        Try
            If Me.btn_Excluir.Enabled = False Then
                Exit Sub
            End If

            st_Status.Text = "Aguarde... Excluíndo Dados."
            System.Windows.Forms.Application.DoEvents()

            If IsNumeric(Me.lbl_ID.Text) = True Then
                ' DefaultButton2 makes No the default, so pressing Enter on the prompt does not
                ' delete.
                If MsgBox("Confirma Exclusão da Tabela de Preço : " & Me.txt_Tabela_Preco.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If
                Procedures.Loading_Inicia(False)
                ' The delete is keyed on entity plus item number, both read from the fields, not
                ' on CD_ID. The fields must therefore still show the loaded row when this runs.
                Procedures.Deleta_Dados("TBL_ENTIDADES_TABELA_PRECOS", "(CD_ENTIDADE = " & Codigo_Numerico(Me.ed_Entidade.Text) & ") AND (CD_ITEM = " & Codigo_Numerico(Me.ed_Item.Text) & ")")
                Linha_Atual -= 1
                ' Closes the numbering gap left by the delete before the grid reloads.
                ' Carrega_Grid_Itens picks the selected row by item number, so the numbers need to
                ' be 1..n.
                Atualiza_Item()
            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If
            End If

            Carrega_Totais_Itens()

            Novo(2)
            If Me.txt_Tabela_Preco.Enabled = True Then
                Me.txt_Tabela_Preco.Focus()
            End If

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts or updates one row of TBL_ENTIDADES_TABELA_PRECOS from the fields, then reloads it
    ''' through Localizar. It returns silently when Save is disabled or validation fails, which is
    ''' why Relatorio checks lbl_ID afterwards to find out whether it worked.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            Dim SQL As String

            If btn_Salvar.Enabled = False Then
                Exit Sub
            End If

            ' SendKeys.Send only queues the Tab. It is processed when messages are pumped, for
            ' example at the DoEvents calls below, and it moves focus out of the current field so
            ' that field's leave and validating handlers run.
            SendKeys.Send("{TAB}") 'Retira o foco do campo atual forçando a saida do campo para formatacao dos mesmos

            Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' Only the price-table code is checked here. Any other error comes from what the
            ' Validating handler has already posted to the shared ErrorProvider, which
            ' Verifica_ErrorProvider then inspects.
            If IsNumeric(txt_Tabela_Preco.Text) = False Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Tabela_Preco, "Código da Tabela de Preço é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then 'Força o usuario validar os campos
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Procedures.Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            Else

                frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
                Application.DoEvents()

                Procedures.Loading_Inicia(False)

                With TbEntidades_Dependentes

                    ' Open is called without a connection argument and uses the ActiveConnection
                    ' set at Load. A saved record keeps the row Localizar opened, so the
                    ' assignments below overwrite it in place. An unsaved one gets a set from the
                    ' CD_ID = 0 query to append to.
                    If .State = ADODB.ObjectStateEnum.adStateClosed Then
                        SQL = "SELECT * FROM DBO.TBL_ENTIDADES_TABELA_PRECOS WHERE (CD_ID = 0)"
                        .Open(SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                        SQL = String.Empty
                    Else
                        If IsNumeric(Me.lbl_ID.Text) = False Then
                            .Close()
                            SQL = "SELECT * FROM DBO.TBL_ENTIDADES_TABELA_PRECOS WHERE (CD_ID = 0)"
                            .Open(SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                            SQL = String.Empty
                        End If
                    End If

                    If IsNumeric(Me.lbl_ID.Text) = False Then
                        ' CD_USUARIO is written only on insert, so the creating user is kept on
                        ' later edits. The item number returned by Funcoes.Busca_MaxItem for this
                        ' entity is placed in ed_Item so it is saved below and later used to pick
                        ' the grid row.
                        .AddNew()
                        .Fields("CD_USUARIO").Value = Variaveis.Codigo_Usuario
                        Me.ed_Item.Text = Funcoes.Busca_MaxItem("CD_ITEM", "TBL_ENTIDADES_TABELA_PRECOS", "CD_ENTIDADE = " & Codigo_Numerico(ed_Entidade.Text))
                    End If

                    ' These fields are written on both insert and update. CD_USUARIOAT always
                    ' records the user of the latest save.
                    .Fields("CD_USUARIOAT").Value = Variaveis.Codigo_Usuario
                    .Fields("CD_ENTIDADE").Value = ed_Entidade.Text
                    .Fields("CD_ITEM").Value = ed_Item.Text
                    .Fields("CD_TABELA_PRECO").Value = Me.txt_Tabela_Preco.Text
                    .Fields("DT_ATUALIZACAO").Value = Funcoes.Busca_DataHora_Servidor(4)

                    ' The insert or update is sent here in a single call. A failure jumps to the
                    ' Catch, which cancels the pending edit.
                    .Update()

                End With

                frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

                'Carrega a tela com os dados gravados no banco
                If IsNumeric(Me.lbl_ID.Text) = False Then
                    ' CD_ID is read back from the recordset after Update. Both branches then
                    ' reload the row through Localizar, which fills the descriptions joined by the
                    ' view and switches to view mode.
                    Me.lbl_ID.Text = TbEntidades_Dependentes.Fields("CD_ID").Value
                    Codigo_Pesquisado = Me.lbl_ID.Text
                    Localizar()
                Else
                    Codigo_Pesquisado = Me.lbl_ID.Text
                    Localizar()
                End If

                Carrega_Totais_Itens()

                ' When the global X_Novo_Registro_Item is set, the New shortcut is sent so the
                ' form goes straight to another insert after a successful save.
                If X_Novo_Registro_Item = True Then
                    SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Cd_Novo) & "}")
                End If

                st_Status.Text = "Pronto."
            End If
        Catch ex As Exception
            ' State 1 is adStateOpen. Pending field assignments are cancelled only when the set is
            ' open and positioned on a row, so a later save does not carry half-written values.
            If TbEntidades_Dependentes.State = 1 AndAlso Not TbEntidades_Dependentes.BOF AndAlso Not TbEntidades_Dependentes.EOF Then TbEntidades_Dependentes.CancelUpdate()
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the record whose CD_ID is in the global Codigo_Pesquisado, fills the fields, refreshes
    ''' the header and grid, and ends in view mode. The ID is cleared right after the query so a
    ''' stale value is not reused. If the query returns no row, reading Fields throws and the Catch
    ''' handles it.
    ''' </summary>
    Private Sub Localizar()
        Try
            Dim SQL As String

            ' Zero means no record is pending, and the method does nothing.
            If Codigo_Pesquisado = 0 Then
                Exit Sub
            End If

            Procedures.Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Procedures.Loading_Inicia(False)

            With TbEntidades_Dependentes
                If .State = ADODB.ObjectStateEnum.adStateOpen Then
                    .Close()
                End If

                SQL = "SELECT * FROM DBO.SEL_ENTIDADES_TABELA_PRECOS WHERE (CD_ID = " & Codigo_Pesquisado & ")"
                ' The view is opened with a dynamic cursor and pessimistic locking. For a saved
                ' record, Gravar later writes to this same open set, so edits go through the view.
                .Open(SQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                Codigo_Pesquisado = 0
                SQL = String.Empty

                ' Each value is copied only when it is numeric, a date or non-null. A missing
                ' value therefore leaves whatever text Type_Cast left in the control.
                If IsNumeric(.Fields("CD_ID").Value) = True Then
                    Me.lbl_ID.Text = .Fields("CD_ID").Value
                End If

                If IsNumeric(.Fields("CD_ITEM").Value) = True Then
                    ed_Item.Text = .Fields("CD_ITEM").Value
                End If

                If IsNumeric(.Fields("CD_TABELA_PRECO").Value) = True Then
                    txt_Tabela_Preco.Text = .Fields("CD_TABELA_PRECO").Value
                End If

                If IsDate(.Fields("DT_CADASTRO").Value) = True Then
                    lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                End If

                If IsDate(.Fields("DT_ATUALIZACAO").Value) = True Then
                    lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                End If

                st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                If IsDBNull(.Fields("DS_LOGIN").Value) = False Then
                    lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                End If

                If IsDBNull(.Fields("DS_LOGINAT").Value) = False Then
                    lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                End If

                If IsDBNull(.Fields("DS_TABELA_PRECO").Value) = False Then
                    lbl_Tabela_Preco.Text = .Fields("DS_TABELA_PRECO").Value
                End If

            End With 'Final do Recordset

            ' Stores the focused control's text as a baseline. txt_Tabela_Preco_Validating skips
            ' its database lookup when the code still equals this value, so showing a record does
            ' not query an unchanged code again.
            If Not Me.ActiveControl Is Nothing Then txt_DescCampo = Me.ActiveControl.Text

            'Carrega as informações do Cabeçalho
            Carrega_Dados_Cabecalho()

            'Carrega o totais do Grid
            Carrega_Totais_Itens()

            ' View mode is what lets Controla_Botoes compare the before and after snapshots for
            ' the change log.
            Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Starts a blank record in insert mode. Comando 0 is the user's New action: it requires
    ''' btn_Novo to be enabled and, while a record is still being edited (Edit disabled), offers to
    ''' save it first. Comando 2 is used after deletes: it skips those checks and closes the working
    ''' recordset so the next Gravar opens a fresh insert set.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                If Me.btn_Novo.Enabled = False Then
                    Exit Sub
                End If

                If Me.btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Gravar(0)
                    End If
                End If
            End If

            If Comando = 2 Then
                If Me.TbEntidades_Dependentes.State = ADODB.ObjectStateEnum.adStateOpen Then
                    Me.TbEntidades_Dependentes.Close()
                End If
            End If

            Procedures.Type_Cast(Me)

            Formata_Campos()

            ' Insert mode also resets the snapshot arrays, so the first view of the new record
            ' only takes a baseline.
            Controla_Botoes(1)

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the entity code, name and CNPJ from the caller form recorded in frm_Detalhamento. For
    ''' any other caller name nothing is copied, and ed_Entidade keeps its current text. The grid
    ''' query, deletes and saves all build their SQL from ed_Entidade.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()

            Select Case frm_Detalhamento

                Case "frm_Clientes"
                    Me.ed_Entidade.Text = frm_Clientes.lbl_Cod.Text
                    Me.lbl_Entidade.Text = frm_Clientes.txt_Entidade.Text
                    Me.ed_NrCNPJ.Text = frm_Clientes.txt_NrCNPJ.Text

                Case "frm_Vendedor"
                    ' Only the vendor case changes the caption; the client case keeps whatever
                    ' text the label already has.
                    lab_Entidade.Text = "Vendedor"
                    Me.ed_Entidade.Text = frm_Vendedor.lbl_Cod.Text
                    Me.lbl_Entidade.Text = frm_Vendedor.txt_Entidade.Text
                    Me.ed_NrCNPJ.Text = frm_Vendedor.txt_NrCNPJ.Text

            End Select

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Refreshes the grid and then runs Formata_Campos, which only updates the status text.
    ''' </summary>
    Private Sub Carrega_Totais_Itens()
        Try

            Carrega_Grid_Itens()
            Formata_Campos()

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Formata_Campos()
        Try
            st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Binds every price-table row of the header entity, ordered by CD_ITEM, to the grid through a
    ''' new DataSet and BindingSource, then selects the row for ed_Item.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()
        Try
            Dim CDS As New DataSet
            Dim BS As New BindingSource
            Dim SQL As String = "SELECT * FROM DBO.SEL_ENTIDADES_TABELA_PRECOS WHERE (CD_ENTIDADE = " & Codigo_Numerico(ed_Entidade.Text) & ") ORDER BY CD_ITEM"

            st_Status.Text = "Aguarde... Pesquisando Itens."
            System.Windows.Forms.Application.DoEvents()

            Procedures.Loading_Inicia(False)

            Procedures.Set_Data_Pesquisa(SQL, CDS, "SEL_ENTIDADES_TABELA_PRECOS", 0)

            BS.DataSource = CDS
            BS.DataMember = CDS.Tables("SEL_ENTIDADES_TABELA_PRECOS").TableName
            dgv_Detalhamento.DataSource = BS

            ' Item k is selected as row k-1, because Atualiza_Item keeps the numbers at 1..n in
            ' the same order as the query. With 3 rows, ed_Item = 2 selects index 1 and ed_Item =
            ' 5 selects the last row, index 2. An item of 0 or less gives a negative index, which
            ' throws and is caught.
            If dgv_Detalhamento.RowCount > 0 Then
                dgv_Detalhamento.ClearSelection()
                If IsNumeric(ed_Item.Text) Then
                    If CDbl(ed_Item.Text) > dgv_Detalhamento.RowCount Then
                        dgv_Detalhamento.Rows(dgv_Detalhamento.RowCount - 1).Selected = True
                    Else
                        dgv_Detalhamento.Rows(CDbl(ed_Item.Text) - 1).Selected = True
                    End If
                End If
            End If

            Procedures.Loading_Fim(False)

            SQL = String.Empty
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Renumbers the entity's items to 1..n in CD_ITEM order, running one UPDATE per row keyed on
    ''' the entity and the old number. Example: items 1, 3, 4 become 1, 2, 3. Going in ascending
    ''' order matters: with distinct numbers, each new number is no larger than the old one and
    ''' smaller than every number still to be visited, so each UPDATE matches only its own row.
    ''' </summary>
    Private Sub Atualiza_Item()
        Try
            Dim TbAuxiliar As New ADODB.Recordset
            Dim SQL As String

            With TbAuxiliar
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                SQL = "SELECT * FROM DBO.TBL_ENTIDADES_TABELA_PRECOS WHERE (CD_ENTIDADE = " & Codigo_Numerico(ed_Entidade.Text) & ") ORDER BY CD_ITEM"
                Procedures.Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbAuxiliar, SQL)
                SQL = String.Empty
                If .RecordCount > 0 Then
                    Dim Numero_Item As Integer = 1
                    .MoveFirst()
                    While Not .EOF
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ENTIDADES_TABELA_PRECOS SET CD_ITEM = " & Numero_Item & " WHERE (CD_ENTIDADE = " & Codigo_Numerico(ed_Entidade.Text) & ") AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")")
                        Numero_Item += 1
                        .MoveNext()
                    End While
                End If
                .Close()
                TbAuxiliar = Nothing
            End With
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Centres the first column's header and turns off AutoGenerateColumns, so binding fills only
    ''' the columns already defined on the grid. Load runs this before the first bind. The
    ''' double-click handler reads a column named CD_ID, so the grid needs one.
    ''' </summary>
    Private Sub Alinha_Header()
        Try

            'Alinha os headers das colunas
            dgv_Detalhamento.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            'Seta o grid para AutoGenerateColumns-False
            dgv_Detalhamento.AutoGenerateColumns = False

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the unit-value decimal places for the current company and branch into
    ''' Numero_Casas_Decimais_Vl_Unitario, using 2 when the stored value is not numeric.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Filial()
        Try
            st_Status.Text = "Aguarde... Carregando Configurações Filial."
            System.Windows.Forms.Application.DoEvents()

            Dim TbAuxiliar As New ADODB.Recordset
            Dim SQL As String

            With TbAuxiliar
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                SQL = "SELECT NR_CASAS_DECIMAIS_VALOR_UNITARIO FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa
                Procedures.Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbAuxiliar, SQL)
                SQL = String.Empty
                If .RecordCount > 0 Then
                    If IsNumeric(.Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value) Then
                        Me.Numero_Casas_Decimais_Vl_Unitario = .Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value
                    Else
                        Me.Numero_Casas_Decimais_Vl_Unitario = 2
                    End If
                End If
                .Close()
                TbAuxiliar = Nothing
            End With
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "         FUNÇÕES INTERNAS DO FORMULÁRIO        "

    ''' <summary>
    ''' Closes each recordset that is still open, drops the references and hands the form to
    ''' Procedures.Libera_Form.
    ''' </summary>
    Private Sub frm_Entidades_Tabela_Preco_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            If Me.TbEntidades_Dependentes.State = ADODB.ObjectStateEnum.adStateOpen Then
                Me.TbEntidades_Dependentes.Close()
            End If
            Me.TbEntidades_Dependentes = Nothing

            If Me.TbEntidades.State = ADODB.ObjectStateEnum.adStateOpen Then
                Me.TbEntidades.Close()
            End If
            Me.TbEntidades = Nothing

            If Me.TbPermissoes.State = ADODB.ObjectStateEnum.adStateOpen Then
                Me.TbPermissoes.Close()
            End If
            Me.TbPermissoes = Nothing

            Procedures.Libera_Form(Me)
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Every toolbar button ends up here through its SendKeys call, so mouse and keyboard take the
    ''' same path. Each Cd_* global holds the key configured for that action. e.Handled is left
    ''' False, so the key keeps travelling as usual.
    ''' </summary>
    Private Sub frm_Entidades_Tabela_Preco_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown 'Trata o evento quando uma tecla Fun qualquer for pressionada. A tecla deve ser programada no frm_ConfiguraAtalhos e chamada pela variavel publica KeyCodes() Handles MyBase.KeyDown

        Try
            ' e.Shift is a Boolean, and comparing it with 0 means "Shift not held". Shift plus the
            ' same key is therefore ignored by every branch.
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Novo(0)
                If Me.txt_Tabela_Preco.Enabled = True Then
                    Me.txt_Tabela_Preco.Focus()
                End If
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
                If Me.txt_Tabela_Preco.Enabled = True Then
                    Me.txt_Tabela_Preco.Focus()
                End If
                Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Informacao_Tabelas(Me, "TBL_ENTIDADES_TABELA_PRECOS", "SEL_ENTIDADES_TABELA_PRECOS")
                'Exibe uma MsgBox com o nome das tabelas usadas no formulário
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close() 'Fecha o formulario
            End If
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub frm_Entidades_Tabela_Preco_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress 'Faz o Enter funcionar como Tab
        Try
            Procedures.Enter_Tab(Me, e)
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A caller that sets frm_Nome to "CHAMOU_CADASTRO" and a positive Codigo_Pesquisado gets that
    ''' record loaded over the blank one started in Load, and the window state is left as it is.
    ''' Every other case only maximises the window.
    ''' </summary>
    Private Sub frm_Entidades_Tabela_Preco_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Localizar()
                    Else
                        Me.WindowState = FormWindowState.Maximized
                    End If
                Case Else
                    Me.WindowState = FormWindowState.Maximized
            End Select
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Entidades_Tabela_Preco_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' Permissions are loaded first because Novo(0), at the end of Load, reaches
            ' Controla_Botoes, which reads TbPermissoes fields directly.
            Procedures.Get_Permissao_Usuario(TbPermissoes, Me)

            'Carrega o nome dos botões do menu no ToolStrip menu
            Procedures.Dicas_BarraMenu(Me, bar_Menu)
            ' frm_Nome is a shared global that this form later overwrites with Me.Name before
            ' opening the history and price-table searches, so the caller's name is kept here.
            frm_Detalhamento = frm_Nome 'Armazena o nome do Chamador
            'Carrega as Imagens no Botões
            Carrega_Imagens()
            'Configurações do Formulário
            Procedures.Carrega_Configuracoes_Formulario(Me)
            'Carrega tabelas de Configurações
            Carrega_Configuracoes_Filial()
            'Seta o foco dos campos ao receberem o foco
            Procedures.Cria_TxtFoco(Me)
            'Configura Tabelas 
            Me.TbEntidades_Dependentes.ActiveConnection = ConexaoBd.CnBanco
            ' Localizar and Gravar call Open without a connection argument. This ActiveConnection
            ' and the client cursor must be set before either runs.
            Me.TbEntidades_Dependentes.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            Me.TbEntidades.ActiveConnection = ConexaoBd.CnBanco
            Me.TbEntidades.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            'Faz o Alinhamento dos Header das colunas
            Alinha_Header()
            'Atualiza o Cabeçalho da tela 
            Carrega_Dados_Cabecalho()
            'Atualiza os itens da grid 
            Carrega_Totais_Itens()
            'Começa inserindo um novo registro
            Novo(0)

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Only users who may alter are asked anything. While a record is still being edited (Edit
    ''' disabled), a Yes/No/Cancel prompt with Cancel as the default appears: Yes saves, No clears
    ''' the shared ErrorProvider, and Cancel keeps the form open.
    ''' </summary>
    Private Sub frm_Entidades_Tabela_Preco_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If Me.btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & vbCr & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            ' MdiFormClosing means the MDI parent is closing; after the user
                            ' declines to save, the form disposes itself.
                            If e.CloseReason = System.Windows.Forms.CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                        Case MsgBoxResult.Yes
                            Gravar(0)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                    End Select
                End If
                ' After Yes or No, closing is blocked while the ErrorProvider still flags a
                ' control on this form. A save that failed validation therefore keeps the form
                ' open.
                e.Cancel = Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try
            ' Sends the key configured for New instead of calling Novo. The Edit, Delete, Print,
            ' Save, Cancel, Help, Info and Exit buttons below work the same way, each with its own
            ' Cd_* key, so KeyDown does the work.
            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            If dgv_Detalhamento.RowCount <= 0 Then
                Exit Sub
            End If

            ' The CD_ID cell of the current row becomes Codigo_Pesquisado, and the row index is
            ' kept in Linha_Atual before Localizar loads the record.
            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ID").Value
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index
            Localizar()

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' The history search opens only for a saved record. frm_Nome is overwritten with this
        ' form's name first, which is why Load keeps its own copy in frm_Detalhamento.
        If IsNumeric(lbl_ID.Text) = True Then
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes, String.Empty, False, False)
        End If
    End Sub

    Private Sub txt_Tabela_Preco_GotFocus(sender As Object, e As EventArgs) Handles txt_Tabela_Preco.GotFocus
        Procedures.ComFocus(Me, txt_Tabela_Preco, "Código da Tabela de Preço.", 1)
    End Sub

    Private Sub txt_Tabela_Preco_LostFocus(sender As Object, e As EventArgs) Handles txt_Tabela_Preco.LostFocus
        Procedures.SemFocus(Me, txt_Tabela_Preco, 1)
    End Sub

    Private Sub txt_Tabela_Preco_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Tabela_Preco.KeyDown
        Try
            ' The configured search key opens the same price-table lookup as the button next to
            ' the field.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Tabela_Preco_Click(sender, e)
            End If
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Tabela_Preco_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Tabela_Preco.KeyPress
        'Aceita somente numeros no campo
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' An empty code posts the required-field error but does not cancel, so focus can still leave.
    ''' A code equal to txt_DescCampo skips the lookup. A numeric code is checked against price
    ''' tables with X_ATIVO = 1: no match posts an error and cancels, which keeps focus in the
    ''' field; a match shows the description and posts an empty message. Non-numeric text posts the
    ''' required error without cancelling.
    ''' </summary>
    Private Sub txt_Tabela_Preco_Validating(sender As Object, e As CancelEventArgs) Handles txt_Tabela_Preco.Validating
        Try
            If txt_Tabela_Preco.Text = "" Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Tabela_Preco, "Código da Tabela de Preço é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Tabela_Preco.Text = ""
            Else
                If txt_Tabela_Preco.Text = txt_DescCampo Then
                    Exit Sub
                End If
                If IsNumeric(txt_Tabela_Preco.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela de Preço."
                    System.Windows.Forms.Application.DoEvents()

                    Dim TbAuxiliar As New ADODB.Recordset
                    Dim SQL As String

                    With TbAuxiliar
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                        SQL = "SELECT DS_TABELA_PRECO FROM DBO.TBL_TABELA_PRECOS WHERE CD_TABELA_PRECO = " & Codigo_Numerico(txt_Tabela_Preco.Text) & " AND X_ATIVO = 1 "
                        Procedures.Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbAuxiliar, SQL)
                        SQL = String.Empty
                        If .RecordCount = 0 Then
                            Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Tabela_Preco, "Nenhuma Registro com este Código", ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else
                            lbl_Tabela_Preco.Text = .Fields("DS_TABELA_PRECO").Value
                            Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Tabela_Preco, "", ErrorIconAlignment.MiddleLeft)
                        End If
                        .Close()
                        TbAuxiliar = Nothing
                    End With
                Else
                    lbl_Tabela_Preco.Text = ""
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Tabela_Preco, "Código da Tabela de Preço é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets frm_Nome to this form's name and opens the price-table search. txt_Tabela_Preco_KeyDown
    ''' also reaches this handler and passes its KeyEventArgs as the EventArgs.
    ''' </summary>
    Private Sub btn_Tabela_Preco_Click(sender As Object, e As EventArgs) Handles btn_Tabela_Preco.Click
        Try
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqTabela_Preco, "frm_Tabela_Precos", False, False)
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Multiplo_Click(sender As Object, e As EventArgs) Handles btn_Excluir_Multiplo.Click
        Try
            If dgv_Detalhamento.RowCount <= 0 Then
                Exit Sub
            End If

            ' The check uses the X_EXCLUIR flag directly, not btn_Excluir. Users with delete
            ' rights can therefore use it in any mode, including insert.
            If TbPermissoes.Fields("X_EXCLUIR").Value = False Then
                Exit Sub
            End If

            If MsgBox("Confirma Exclusão de Todas as Tabela de Preço Autorizadas?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If

            ' The grid lists only rows of the header entity, and it is not reloaded until after
            ' the loop. Each listed CD_ID is deleted in turn, and no renumbering is done
            ' afterwards.
            For Item As Integer = 0 To dgv_Detalhamento.RowCount - 1
                st_Status.Text = "Aguarde... Excluíndo Dados."
                System.Windows.Forms.Application.DoEvents()
                Deleta_Dados("TBL_ENTIDADES_TABELA_PRECOS", "(CD_ID = " & dgv_Detalhamento.Rows(Item).Cells("CD_ID").Value & ")")
            Next

            MsgBox("EXCLUSÃO DOS DADOS EFETUADA COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)

            Carrega_Totais_Itens()

            ' Novo(2) closes the working recordset, skips the save prompt and returns to insert
            ' mode with the grid already refreshed.
            Novo(2)
            If Me.txt_Tabela_Preco.Enabled = True Then
                Me.txt_Tabela_Preco.Focus()
            End If

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
