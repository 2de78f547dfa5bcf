' Edits the commission lines of one service item on an invoice: each row links a seller code and a
' commission percentage to a launch (CD_LANCAMENTO) and a sale item (CD_ITEM_VENDA). Those keys
' are copied from whichever invoice form opened this one, as chosen by frm_Chamou. Load reads the
' permissions and enters new-entry mode, and Shown then fills the header and grid or, when opened
' from a register form, loads one row through Localizar. Toolbar buttons only send function keys,
' so every action goes through the KeyDown dispatcher into Novo, Gravar, Alterar, Excluir,
' Cancelar or Relatorio. Controla_Botoes is the single place that toggles fields and buttons from
' the permission recordset, and its state 4 also writes the change log by comparing screen
' snapshots. A save, a delete and a successful lookup all end by refreshing the totals and the
' grid.
Imports ADODB

Public Class frm_Notas_Faturamento_Servicos_Comissao

    Private Const Vazio As String = ""

    '|================================================================================================================================================================================|
    '|                                                                        DECLARACAO DE VARIAVEIS                                                                                 |
    '|================================================================================================================================================================================|     
    Dim TbComissaoServicos As New ADODB.Recordset
    ''' <summary>
    ''' Single-value recordset holding the count of commission rows for the launch.
    ''' Carrega_Totais_Itens opens it once and only requeries it afterwards.
    ''' </summary>
    Dim TbComissao_Total As New ADODB.Recordset
    ''' <summary>
    ''' Filled by Get_Permissao_Usuario in Load. Its X_INCLUIR, X_ALTERAR and X_EXCLUIR fields are
    ''' then read by Controla_Botoes, Relatorio and FormClosing, so it must stay open until
    ''' FormClosed.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset                        'Guarda as Permissões do Usuário.
    ''' <summary>
    ''' Set by a grid double-click and decremented after a delete. Carrega_Grid_Itens reselects this
    ''' row only when the value is above zero.
    ''' </summary>
    Private Linha_Atual As Integer                                 'Guarda a Linha Selecionada no Grid.
    Private Vetor_Dados_Atual(0) As String                   'Vetor que Guarda os Dados Atuais da Tela.
    ''' <summary>
    ''' Both vectors stay at one element until a record has been loaded. Controla_Botoes treats a
    ''' previous snapshot longer than one element as a real earlier state worth logging against.
    ''' </summary>
    Private Vetor_Dados_Anterior(0) As String                   'Vetor que Guarda os Dados Anteriores da Tela.

    ''' <summary>
    ''' Normalises a numeric text value before it is spliced into SQL. It trims the text, parses it
    ''' as a Long and prints it back, so " 0042 " becomes "42" and "0000003" becomes "3". Empty or
    ''' non-integer text throws, and the caller's Try block then reports the error through
    ''' Trata_Erros.
    ''' </summary>
    Private Function Codigo_Sql(ByVal Texto As String) As String
        Return Long.Parse(Texto.Trim()).ToString()
    End Function

    '|================================================================================================================================================================================|
    '|                                                                      PERMISSÕES DE ACESSO                                                                                      |
    '|=============================================================================================================================================================================== |
    Private Function Get_Permissao_User_OLD() As Byte

        Try
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()
            With TbPermissoes
                ' A client-side cursor fetches the rows locally, which gives a usable RecordCount
                ' and free field access.
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Dim Sql As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, Sql)

            Sql = vazio

            ' If the query returned no row, reading these fields raises an ADO error that ends up
            ' in the Catch block.
            If TbPermissoes!X_INCLUIR = False And TbPermissoes!X_EXCLUIR = False And TbPermissoes!X_ALTERAR = False Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Assigns toolbar icons by fixed position in the main form's shared image list. Reordering
    ''' that list therefore changes the icons here. Index 3 is not used by this form.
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
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    '|================================================================================================================================================================================|
    '|                                                                         CONTROLA OS BOTOES                                                                                     |
    '|================================================================================================================================================================================|  
    Private Sub Controla_Botoes(ByVal Comando As Byte)

        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            If TbPermissoes!X_INCLUIR = False And TbPermissoes!X_EXCLUIR = False And TbPermissoes!X_ALTERAR = False Then
                Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

            Else
                Select Case Comando

                    ' New mode: fields open only with the insert right. Both snapshots are reset
                    ' so the first Controla_Botoes(4) after saving the new row has nothing to
                    ' compare against and writes no log.
                    Case 1  'NOVO
                        If TbPermissoes!X_INCLUIR = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            ' Delete stays enabled in new mode so Excluir can abandon the unsaved
                            ' entry, which then asks "Cancelar Cadastro?" instead of deleting.
                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        If txt_Vendedor.Enabled Then
                            txt_Vendedor.Focus()
                        End If

                        ' Formata_Campos puts zeros into the numeric boxes that were cleared for
                        ' the new entry.
                        Formata_Campos()
                        frm_Principal.ErrorProvider.Clear()

                    ' Edit mode is entered only with the alter right. Without it nothing changes,
                    ' and the buttons keep the state left by the last Controla_Botoes(4).
                    Case 3 'ALTERAR
                        If TbPermissoes!X_ALTERAR = True Then
                            Habilita_Campo(1, Me)

                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False

                            If TbPermissoes!X_EXCLUIR = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If

                            btn_Cancelar.Enabled = True

                        End If

                    ' Read state: fields are locked, Save and Cancel are off, and New and Edit
                    ' follow the user's rights. Alterar later relies on Edit being enabled here.
                    Case 4 'GRAVAR - EXCLUIR - CANCELAR
                        Habilita_Campo(2, Me)

                        If TbPermissoes!X_INCLUIR = True Then
                            btn_Novo.Enabled = True
                        Else
                            btn_Novo.Enabled = False
                        End If

                        btn_Salvar.Enabled = False

                        If TbPermissoes!X_ALTERAR = True Then
                            btn_Editar.Enabled = True
                        Else
                            btn_Editar.Enabled = False
                        End If

                        btn_Excluir.Enabled = False

                        btn_Cancelar.Enabled = False
                        frm_Principal.ErrorProvider.Clear()

                        '|---------FAZ A GRAVAÇÃO DO LOG DE ALTERAÇÕES NA TABELA.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        ' A log is written only when a previous snapshot exists, that is, when an
                        ' earlier Controla_Botoes(4) ran for this record. For example, load a row
                        ' (baseline taken), change the percentage from 5 to 7 and save: Gravar
                        ' calls Localizar, which lands here with two different snapshots that
                        ' Grava_Vetor_Dados_Tela records against lbl_ID. A freshly inserted row
                        ' only sets the baseline.
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_NOTAS_FATURAMENTO_SERVICOS_COMISSOES", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        ' The current screen becomes the baseline for the next save of this
                        ' record.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select
            End If
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Print path. An unsaved row is saved first, and printing stops if that save produced no ID,
    ''' for example because validation failed. A saved row still in edit mode offers to save. The
    ''' report filter is then set from the launch number and Centra_Relatorio opens the layout.
    ''' </summary>
    Private Sub Relatorio()

        Try
            If IsNumeric(lbl_ID.Text) = False Then
                Gravar(0)
                If IsNumeric(lbl_ID.Text) = False Then
                    Exit Sub
                End If
            Else
                ' An alter right together with a disabled Edit button means the form is in edit or
                ' new mode. FormClosing uses the same test to detect unsaved changes.
                If TbPermissoes!X_ALTERAR = True AndAlso btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Gravar(0)
                    End If
                End If
            End If

            st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()
            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' Ds_Formula_Relatorio is a shared variable read by the report routine. Codigo_Sql
            ' throws on a non-numeric launch, so the report is not opened in that case.
            Ds_Formula_Relatorio = "{SEL_COMPRAS_SOLICITACAO.CD_LANCAMENTO} = " & Codigo_Sql(ed_Lancamento.Text)

            Centra_Relatorio("rel_Compras_Socilitacao.lay", "DADOS DA SOLICITAÇÃO DE COMPRA.", "Relatório de Solicitação de Compra", Nothing, "", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Editing is refused when the calling invoice's status is "2" or "99". The status is read from
    ''' the NFS-e form or the plain invoice form, depending on frm_Chamou.
    ''' </summary>
    Private Sub Alterar()
        Try
            Dim Status_Nota As String = If(frm_Chamou = "frm_Notas_Faturamento_NFSe", frm_Notas_Faturamento_NFSe.ed_Status.Text, frm_Notas_Faturamento.ed_Status.Text)
            If Status_Nota = "2" Or Status_Nota = "99" Then
                MsgBox("Atenção... Nota Fiscal Nr. " & frm_Notas_Faturamento.ed_Documento.Text & " FINALIZADA OU FATURADA." & Chr(13) & "IMPOSSÍVEL FAZER ALTERAÇÕES.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            Else
                ' Edit mode is entered only when the Edit button is enabled, so the permission and
                ' mode rules in Controla_Botoes also gate the keyboard shortcut.
                If btn_Editar.Enabled = True Then

                    Controla_Botoes(3)

                    If txt_Vendedor.Enabled Then
                        txt_Vendedor.Focus()
                    End If

                Else

                    Exit Sub

                End If
            End If

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' A saved row is reloaded from the database by its item number, which discards the screen
    ''' edits. An unsaved entry is cleared instead, and the form returns to new mode.
    ''' </summary>
    Private Sub Cancelar()

        Try
            If IsNumeric(lbl_ID.Text) Then
                ' Localizar reads Codigo_Pesquisado and resets it to zero right after its query.
                Codigo_Pesquisado = ed_Item.Text
                Localizar()
            Else
                Type_Cast(Me)
                Controla_Botoes(1)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' A delete needs the Delete button enabled. A saved row is deleted by launch, sale item and
    ''' item number, and the remaining items are then renumbered. An unsaved entry only asks to be
    ''' abandoned. Both paths refresh the totals and grid and then open a new entry.
    ''' </summary>
    Private Sub Excluir()

        Try
            If btn_Excluir.Enabled = False Then
                Exit Sub
            End If

            st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(lbl_ID.Text) Then

                ' DefaultButton2 makes No the default answer, so a stray Enter does not delete
                ' anything.
                If MsgBox("Confirma Exclusão da Comissão do Vendedor : " & lbl_Vendedor.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                Else

                    Loading_Inicia(False)
                    Deleta_Dados("TBL_NOTAS_FATURAMENTO_SERVICOS_COMISSOES", "(CD_LANCAMENTO = " & Codigo_Sql(ed_Lancamento.Text) & ") AND (CD_ITEM_VENDA = " & Codigo_Sql(lab_NrItem_Venda.Text) & ") AND (CD_ITEM = " & Codigo_Sql(ed_Item.Text) & ")")
                    ' Moves the remembered grid row up by one, so the row before the deleted one
                    ' is selected after the reload. From row 0 or 1 the value drops to zero or
                    ' below, and then no row is reselected.
                    Linha_Atual = Linha_Atual - 1
                    ' Renumbering runs after the delete and before the grid reload, so the grid
                    ' shows contiguous item numbers.
                    Atualiza_Item()

                End If

            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If

            Carrega_Totais_Itens()

            ' Comando 2 skips the save prompt and closes TbComissaoServicos. The next Gravar then
            ' opens a fresh recordset instead of writing into the deleted row.
            Novo(2)

            If txt_Vendedor.Enabled Then
                txt_Vendedor.Focus()
            End If

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Validates the fields, writes the row through TbComissaoServicos, then reloads it with
    ''' Localizar. After that the screen, grid and log baseline match what the database holds.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)

        Dim Item As String = vazio
        Try
            ' Returning early when Save is disabled makes the calls from Relatorio, Novo,
            ' FormClosing and the Enter key do nothing outside edit or new mode.
            If btn_Salvar.Enabled = False Then Exit Sub
            ' Queues a Tab keystroke so focus leaves the field being edited.
            SendKeys.Send("{TAB}")

            'VALIDA OS CAMPOS OBRIGATÓRIOS
            Formata_Campos()
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' Errors are recorded on the shared ErrorProvider instead of being returned.
            ' Verifica_ErrorProvider then checks whether any control on the form still carries
            ' one, including errors set earlier by the Validating handlers.
            If IsNumeric(txt_Vendedor.Text) = False Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Código do Vendedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' The formatted text is compared with zero through VB's implicit conversion.
            ' Formata_Campos has just turned non-numeric text into zero, so an empty box fails
            ' this check.
            If txt_PrComissao.Text <= 0 Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_PrComissao, "O Percental de Comissão deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)
            End If

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            Loading_Inicia(False)

            Dim Sql As String
            With TbComissaoServicos

                ' Opening with the CD_ID = 0 filter gives an updatable recordset over the table to
                ' serve as a target for AddNew. When Localizar left a row open, that row is
                ' reused, and the assignments below overwrite it.
                If .State = ObjectStateEnum.adStateClosed Then
                    Sql = "SELECT * FROM DBO.TBL_NOTAS_FATURAMENTO_SERVICOS_COMISSOES WHERE (CD_ID = 0)"
                    .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    Sql = vazio
                End If

                ' No ID on screen means an insert. The creating user is stamped, and the next item
                ' number is taken within the launch.
                If IsNumeric(lbl_ID.Text) = False Then

                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario

                    'BUSCA O MAX CÓDIGO DO ITEM
                    Item = Busca_MaxItem("CD_ITEM", "TBL_NOTAS_FATURAMENTO_SERVICOS_COMISSOES", "CD_LANCAMENTO = " & Codigo_Sql(ed_Lancamento.Text))

                    ' The new item number goes on screen because the field assignments below and
                    ' the reload after saving both read it from ed_Item.
                    ed_Item.Text = Item

                End If

                ' These fields are written on both insert and update. CD_ITEM gets the same number
                ' again when editing, while CD_USUARIOAT and DT_ATUALIZACAO record the latest
                ' editor and the server time.
                .Fields("CD_LANCAMENTO").Value = ed_Lancamento.Text
                .Fields("CD_ITEM").Value = ed_Item.Text
                .Fields("CD_ITEM_VENDA").Value = lab_NrItem_Venda.Text
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_VENDEDOR").Value = txt_Vendedor.Text

                ' CDbl parses the formatted percentage text using the current culture.
                .Fields("PR_COMISSAO").Value = CDbl(txt_PrComissao.Text)
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                ' Update commits the insert or the edit. If it throws, the pending change stays on
                ' the recordset until the Catch block cancels it.
                .Update()

            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' After an insert, the identity value is read back into lbl_ID. Both branches then
            ' reload the row by item number, which also runs Controla_Botoes(4) and takes the log
            ' snapshot.
            If IsNumeric(lbl_ID.Text) = False Then
                lbl_ID.Text = Busca_Identity("TBL_NOTAS_FATURAMENTO_SERVICOS_COMISSOES")
                Codigo_Pesquisado = ed_Item.Text
                Call Localizar()
            Else
                Codigo_Pesquisado = ed_Item.Text
                Call Localizar()
            End If

            Carrega_Totais_Itens()

            ' When X_Novo_Registro_Item is set, the New key is sent so the form starts another
            ' entry at once.
            If X_Novo_Registro_Item = True Then
                SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
            End If

            st_Status.Text = "Pronto."
        Catch ex As Exception
            ' State 1 is adStateOpen. CancelUpdate drops a pending AddNew or edit, so the next
            ' save does not start on a half-changed recordset.
            If TbComissaoServicos.State = 1 AndAlso Not TbComissaoServicos.BOF AndAlso Not TbComissaoServicos.EOF Then TbComissaoServicos.CancelUpdate()
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Loads one commission row identified by launch, sale item and Codigo_Pesquisado (the item
    ''' number) and copies it to the screen. It then rebuilds the header, totals and grid and
    ''' returns to read mode. A zero code does nothing.
    ''' </summary>
    Private Sub Localizar()

        Dim Sql As String
        Try
            If Codigo_Pesquisado = 0 Then
                Exit Sub
            End If

            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Loading_Inicia(False)

            With TbComissaoServicos
                ' ADO cannot Open a recordset that is already open, so it is closed first.
                If .State = ObjectStateEnum.adStateOpen Then .Close()

                ' The launch number is read from the calling invoice form, not from ed_Lancamento,
                ' because Carrega_Dados_Cabecalho only refreshes the header after this query.
                If frm_Chamou = "frm_Notas_Faturamento_NFSe" Then
                    Sql = "SELECT * FROM DBO.SEL_NOTAS_FATURAMENTO_SERVICOS_COMISSOES WHERE (CD_LANCAMENTO = " & Codigo_Sql(frm_Notas_Faturamento_NFSe.lbl_Cod.Text) & ") AND (CD_ITEM_VENDA = " & Codigo_Sql(lab_NrItem_Venda.Text) & ") AND (CD_ITEM = " & Codigo_Sql(Codigo_Pesquisado) & ")"

                Else
                    Sql = "SELECT * FROM DBO.SEL_NOTAS_FATURAMENTO_SERVICOS_COMISSOES WHERE (CD_LANCAMENTO = " & Codigo_Sql(frm_Notas_Faturamento.lbl_Cod.Text) & ") AND (CD_ITEM_VENDA = " & Codigo_Sql(lab_NrItem_Venda.Text) & ") AND (CD_ITEM = " & Codigo_Sql(Codigo_Pesquisado) & ")"
                End If

                .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

                ' Codigo_Pesquisado is shared with other forms, so it is cleared at once. That
                ' keeps a later Localizar or Shown from acting on a stale code.
                Codigo_Pesquisado = 0
                Sql = vazio

                ' When no row matches, filling the screen and refreshing the header and grid are
                ' skipped, and the form only switches to read mode.
                If .RecordCount <= 0 Then
                    Call Controla_Botoes(4)
                    Loading_Fim(False)
                    Exit Sub
                End If

                ' Each column is copied only when it holds a numeric or date value, so a null
                ' column leaves its control unchanged.
                If IsNumeric(.Fields("CD_ID").Value) Then
                    lbl_ID.Text = .Fields("CD_ID").Value
                End If

                If IsNumeric(!CD_ITEM) Then
                    ed_Item.Text = !CD_ITEM
                End If

                If IsNumeric(!CD_VENDEDOR) Then
                    txt_Vendedor.Text = !CD_VENDEDOR
                End If

                If IsNumeric(!PR_COMISSAO) Then
                    txt_PrComissao.Text = !PR_COMISSAO
                End If

                If IsDate(!DT_CADASTRO) Then
                    lbl_DtCadastro.Text = !DT_CADASTRO
                End If

                If IsDate(!DT_ATUALIZACAO) Then
                    lbl_DtAtualizacao.Text = !DT_ATUALIZACAO
                End If



                st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                ' Name columns are checked with IsDBNull because a missing user or seller comes
                ' back as DBNull, and assigning that to a label would throw.
                If IsDBNull(.Fields("DS_LOGIN").Value) = False Then
                    lbl_Usuario.Text = !DS_LOGIN
                End If

                If IsDBNull(.Fields("DS_LOGINAT").Value) = False Then
                    lbl_UsuarioAt.Text = !DS_LOGINAT
                End If

                If IsDBNull(.Fields("DS_VENDEDOR").Value) = False Then
                    lbl_Vendedor.Text = !DS_VENDEDOR
                End If


            End With


            '|---------CARREGA O CABEÇALHO E OS ITENS NO GRID 
            Carrega_Dados_Cabecalho()
            ' Totals and grid come after the header because their queries use ed_Lancamento and
            ' lab_NrItem_Venda, which Carrega_Dados_Cabecalho has just set.
            Carrega_Totais_Itens()
            ' Switching to read mode here also takes the change-log snapshot in
            ' Controla_Botoes(4).
            Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Prepares a blank entry. It does nothing while the calling invoice has status "2" or its NFE
    ''' status text starts with 101, 301 or 302. Comando 0 (from the keyboard and from Load)
    ''' requires New to be enabled and offers to save a pending edit. Comando 2 (after a delete)
    ''' closes the edit recordset.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)

        Try
            If frm_Chamou = "frm_Notas_Faturamento_NFSe" Then
                ' An empty status skips the check, so an invoice that has no status yet still
                ' accepts commissions.
                If Not String.IsNullOrWhiteSpace(frm_Notas_Faturamento_NFSe.ed_Status.Text) Then
                    ' Mid(...,1,3) takes the first three characters of the NFE status text. Or
                    ' evaluates every operand, which is harmless here because the operands only
                    ' read text.
                    If frm_Notas_Faturamento_NFSe.ed_Status.Text = "2" Or Mid(frm_Notas_Faturamento_NFSe.ed_Status_NFE.Text, 1, 3) = "101" _
                Or Mid(frm_Notas_Faturamento_NFSe.ed_Status_NFE.Text, 1, 3) = "301" Or Mid(frm_Notas_Faturamento_NFSe.ed_Status_NFE.Text, 1, 3) = "302" Then

                        Exit Sub
                    End If
                End If

            Else

                If Not String.IsNullOrWhiteSpace(frm_Notas_Faturamento.ed_Status.Text) Then
                    If frm_Notas_Faturamento.ed_Status.Text = "2" Or Mid(frm_Notas_Faturamento.ed_Status_NFE.Text, 1, 3) = "101" _
                Or Mid(frm_Notas_Faturamento.ed_Status_NFE.Text, 1, 3) = "301" Or Mid(frm_Notas_Faturamento.ed_Status_NFE.Text, 1, 3) = "302" Then

                        Exit Sub
                    End If
                End If

            End If

            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then

                ' With New enabled and Edit disabled, an edit is in progress, so the user is
                ' offered to save it before the screen is cleared.
                If btn_Novo.Enabled = False Then
                    Exit Sub

                ElseIf btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Gravar(0)
                    End If
                End If

            End If

            If Comando = 2 Then
                If TbComissaoServicos.State = ObjectStateEnum.adStateOpen Then TbComissaoServicos.Close()
            End If

            ' The previous item number is cleared so it does not show against the new entry.
            ed_Item.Text = vazio

            Type_Cast(Me)
            Formata_Campos()
            Controla_Botoes(1)

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Copies the invoice header (launch, client, issue date, user, service) and the sale item
    ''' number from the calling forms. The NFS-e path takes the user from the NFS-e form, and the
    ''' other path takes it from the services form.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()

        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."

            Application.DoEvents()

            If frm_Chamou = "frm_Notas_Faturamento_NFSe" Then

                ed_Lancamento.Text = frm_Notas_Faturamento_NFSe.lbl_Cod.Text
                lab_Cliente.Text = frm_Notas_Faturamento_NFSe.lbl_Cliente.Text
                ' An empty issue date stays empty instead of reaching CDate, which would throw.
                ' Otherwise the date is shown again as dd/MM/yyyy.
                ed_DtEmissao.Text = If(String.IsNullOrWhiteSpace(frm_Notas_Faturamento_NFSe.txt_DtEmissao.Text), "", Format(CDate(frm_Notas_Faturamento_NFSe.txt_DtEmissao.Text), "dd/MM/yyyy"))
                ed_Usuario.Text = frm_Notas_Faturamento_NFSe.lbl_Usuario.Text
                lab_Servico.Text = frm_Notas_Faturamento_Servicos.txt_Servico.Text & " - " & frm_Notas_Faturamento_Servicos.lbl_Servico.Text
                ' The sale item is zero-padded to seven digits, so 3 becomes "0000003". Codigo_Sql
                ' turns it back into 3 whenever it goes into SQL.
                lab_NrItem_Venda.Text = Format(CDbl(frm_Notas_Faturamento_Servicos.ed_Item.Text), "0000000")

            Else

                ed_Lancamento.Text = frm_Notas_Faturamento.lbl_Cod.Text
                lab_Cliente.Text = frm_Notas_Faturamento.lbl_Cliente.Text
                ed_DtEmissao.Text = If(String.IsNullOrWhiteSpace(frm_Notas_Faturamento.txt_DtEmissao.Text), "", Format(CDate(frm_Notas_Faturamento.txt_DtEmissao.Text), "dd/MM/yyyy"))
                ed_Usuario.Text = frm_Notas_Faturamento_Servicos.lbl_Usuario.Text
                lab_Servico.Text = frm_Notas_Faturamento_Servicos.txt_Servico.Text & " - " & frm_Notas_Faturamento_Servicos.lbl_Servico.Text
                lab_NrItem_Venda.Text = Format(CDbl(frm_Notas_Faturamento_Servicos.ed_Item.Text), "0000000")

            End If

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Refreshes the count shown in ed_TotalQuantidade, then reloads the grid and reformats the
    ''' numeric boxes.
    ''' </summary>
    Private Sub Carrega_Totais_Itens()

        Try
            st_Status.Text = "Aguarde... Atualizando Totais dos Itens."
            Application.DoEvents()

            Dim Sql As String

            ' Source is empty only before the first open, so the SQL is built once. Later calls
            ' only Requery it, which keeps the launch number from that first call.
            If TbComissao_Total.Source = vazio Then

                With TbComissao_Total
                    If .State = ObjectStateEnum.adStateOpen Then .Close()
                    ' COUNT(*) counts every commission row of the launch across all of its sale
                    ' items, under the alias PR_COMISSAO that the next block reads.
                    Sql = "SELECT ISNULL(COUNT(*),0) AS PR_COMISSAO" & _
                              " FROM DBO.TBL_NOTAS_FATURAMENTO_SERVICOS_COMISSOES " & _
                              "WHERE (CD_LANCAMENTO = " & Codigo_Sql(ed_Lancamento.Text) & ")"

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbComissao_Total, Sql)

                    Sql = vazio

                End With

            End If

            With TbComissao_Total

                ' Requery runs the stored query again, so a save or delete made since then is
                ' reflected in the count.
                .Requery()
                ed_TotalQuantidade.Text = .Fields("PR_COMISSAO").Value

            End With


            Carrega_Grid_Itens()
            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Text that is not numeric in any of the three numeric boxes becomes 0, and each box is then
    ''' passed through Format with the named "Standard" format. It is called after loads, saves and
    ''' on leaving the percentage field, so it has to accept any text.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()
            If IsNumeric(txt_PrComissao.Text) = False Then
                txt_PrComissao.Text = 0
            End If

            If IsNumeric(ed_TotalQuantidade.Text) = False Then
                ed_TotalQuantidade.Text = 0
            End If

            If IsNumeric(ed_TotalVl_Servicos.Text) = False Then
                ed_TotalVl_Servicos.Text = 0
            End If

            txt_PrComissao.Text = Format(txt_PrComissao.Text, "Standard")
            ed_TotalQuantidade.Text = Format(ed_TotalQuantidade.Text, "Standard")
            ed_TotalVl_Servicos.Text = Format(ed_TotalVl_Servicos.Text, "Standard")

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub
    ''' <summary>
    ''' Reloads the grid with every commission row for the current launch and sale item, ordered by
    ''' item number. Each call builds a new DataSet and binds it through a new BindingSource.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()
        '|================================================================================================================================================================================|
        '|                                                                           CARREGA GRID DE ITENS                                                                                |
        '|================================================================================================================================================================================|  
        Dim Ds_Dados_Grid As New Data.DataSet
        Dim BS_Grid As New BindingSource
        Dim Sql As String

        Try
            Sql = "SELECT * FROM DBO.SEL_NOTAS_FATURAMENTO_SERVICOS_COMISSOES WHERE (CD_LANCAMENTO = " & Codigo_Sql(ed_Lancamento.Text) & ")" &
                    " AND (CD_ITEM_VENDA = " & Codigo_Sql(lab_NrItem_Venda.Text) & ")" &
                  " ORDER BY CD_ITEM"

            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            '|---------EXECUTA A CONSULTA. 
            Loading_Inicia(False)
            Set_Data_Pesquisa(Sql, Ds_Dados_Grid, "SEL_NOTAS_FATURAMENTO_SERVICOS_COMISSOES", 0)

            BS_Grid.DataSource = Ds_Dados_Grid
            BS_Grid.DataMember = Ds_Dados_Grid.Tables("SEL_NOTAS_FATURAMENTO_SERVICOS_COMISSOES").TableName
            dgv_Detalhamento.DataSource = BS_Grid

            ' When rows exist, the row remembered in Linha_Atual is reselected, and row 0 is
            ' deselected first so only one row shows as selected.
            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."

            ElseIf Linha_Atual > 0 Then
                dgv_Detalhamento.Rows(0).Selected = False
                dgv_Detalhamento.Rows(Linha_Atual).Selected = True
            End If

            Loading_Fim(False)
            Sql = vazio

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Renumbers CD_ITEM for the current launch and sale item to 1, 2, 3... in their existing
    ''' order. For example, items 1, 3 and 4 left after deleting 2 become 1, 2 and 3.
    ''' </summary>
    Private Sub Atualiza_Item()
        Dim TbItem As New ADODB.Recordset
        Dim Sql As String
        Try
            With TbItem

                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                Sql = "SELECT * FROM DBO.TBL_NOTAS_FATURAMENTO_SERVICOS_COMISSOES WHERE (CD_LANCAMENTO = " & Codigo_Sql(ed_Lancamento.Text) & ") AND (CD_ITEM_VENDA = " & Codigo_Sql(lab_NrItem_Venda.Text) & ") ORDER BY CD_ITEM"

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbItem, Sql)

                Sql = vazio

                ' Rows are walked in ascending order, so each new number is never above the old
                ' one and never equals a row not yet renumbered. The client-side snapshot keeps
                ' the old values used in each WHERE clause.
                If .RecordCount > 0 Then
                    Dim i As Integer = 1
                    .MoveFirst()

                    While .EOF = False
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_SERVICOS_COMISSOES SET CD_ITEM = " & i & " WHERE (CD_LANCAMENTO = " & Codigo_Sql(ed_Lancamento.Text) & ") AND (CD_ITEM_VENDA = " & Codigo_Sql(lab_NrItem_Venda.Text) & ") AND (CD_ITEM = " & !CD_ITEM & ")")
                        i += 1
                        .MoveNext()
                    End While
                End If

                ' Only the local recordset is closed. The shared connection stays open for the
                ' rest of the form.
                .Close()

            End With

            TbItem = Nothing

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try


    End Sub
    ''' <summary>
    ''' Aligns the first four column headers. This runs from Shown before any data is bound, so
    ''' these four columns must already exist in the grid.
    ''' </summary>
    Private Sub Alinha_Header()

        Try

            dgv_Detalhamento.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
            dgv_Detalhamento.Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            ' With AutoGenerateColumns off, later bindings do not add a column for every field of
            ' the view.
            dgv_Detalhamento.AutoGenerateColumns = False

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    '|================================================================================================================================================================================|
    '|                                                                         EVENTOS DE TELA                                                                                        |
    '|================================================================================================================================================================================|  
    '|---------CLAUSULA FORM CLOSED
    Private Sub frm_Notas_Faturamento_Servicos_Comissao_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        '|=============================================================================================================================================================================== |
        '|                                                                          EVENTO CLOSE                                                                                         |
        '|=============================================================================================================================================================================== |
        Try
            ' Each recordset is closed only if it is open, because closing an already closed
            ' recordset raises an ADO error. Libera_Form then releases the form.
            If TbComissaoServicos.State = ObjectStateEnum.adStateOpen Then TbComissaoServicos.Close()
            TbComissaoServicos = Nothing

            If TbComissao_Total.State = ObjectStateEnum.adStateOpen Then TbComissao_Total.Close()
            TbComissao_Total = Nothing

            If TbPermissoes.State = ObjectStateEnum.adStateOpen Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Call Libera_Form(Me)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    '|---------CLAUSULA FORM KEYDOWN  
    Private Sub frm_Notas_Faturamento_Servicos_Comissao_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        '|=============================================================================================================================================================================== |
        '|                                                          EVENTO TECLAS DE FUNÇÃO PADRÃO WINDOWS                                                                               |
        '|=============================================================================================================================================================================== |
        Try

            ' Each action key is acted on only without Shift. The toolbar buttons send these same
            ' keys, so this handler is the single dispatch point for every action on the form.
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False

                If txt_Vendedor.Enabled Then
                    txt_Vendedor.Focus()
                End If

                ' Focus moves to the seller box before Novo resets the screen, so the cursor is
                ' ready for the new entry.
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

                If txt_Vendedor.Enabled Then
                    txt_Vendedor.Focus()
                End If

                Cancelar()

            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                ' Shows details for the edited table and its reading view.
                Informacao_Tabelas(Me, "TBL_NOTAS_FATURAMENTO_SERVICOS_COMISSOES", "SEL_NOTAS_FATURAMENTO_SERVICOS_COMISSOES")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                ' Close raises FormClosing, which may prompt to save or cancel the close.
                Me.Close()
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    '|---------CLAUSULA FORM KEYPRESS   
    Private Sub frm_Notas_Faturamento_Servicos_Comissao_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        '|=============================================================================================================================================================================== |
        '|                                                        EVENTO PRESSIONAMENTO DOS CLIQUES DAS TECLAS                                                                           |
        '|=============================================================================================================================================================================== |
        Try
            ' Every key press on the form goes through Enter_Tab.
            Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    '|---------CLAUSULA FORM SHOW    
    Private Sub frm_Notas_Faturamento_Servicos_Comissao_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        '|=============================================================================================================================================================================== |
        '|                                                                     EVENTO DE CARGA DE TELA     (SHOWN)                                                                    |
        '|=============================================================================================================================================================================== |
        Try
            ' When a register form opened this one with a code (frm_Nome "CHAMOU_CADASTRO"),
            ' Localizar loads that row together with its header, totals and grid. Otherwise the
            ' header and the list are loaded with no row selected, and the window is maximized.
            If frm_Nome = "CHAMOU_CADASTRO" AndAlso Codigo_Pesquisado > 0 Then
                Localizar()
            Else
                Alinha_Header()
                Call Carrega_Dados_Cabecalho()
                Call Carrega_Totais_Itens()
                Me.WindowState = FormWindowState.Maximized
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    '|---------CLAUSULA FORM LOAD  
    Private Sub frm_Notas_Faturamento_Servicos_Comissao_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '|=============================================================================================================================================================================== |
        '|                                                     EVENTO DE CARGA DE TELA     (LOAD)                                                                                     |
        '|=============================================================================================================================================================================== |
        Try
            ' Permissions are read first because Controla_Botoes, reached through Novo(0) below,
            ' reads the TbPermissoes fields.
            Get_Permissao_Usuario(TbPermissoes, Me)
            Dicas_BarraMenu(Me, bar_Menu)
            Carrega_Imagens()
            Carrega_Configuracoes_Formulario(Me)
            Cria_TxtFoco(Me)

            ' Both recordsets get the shared connection and a client cursor here. Later code opens
            ' them without passing a connection.
            With TbComissaoServicos
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            With TbComissao_Total
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With


            ' The form starts in new-entry mode, with buttons set by Controla_Botoes(1).
            Call Novo(0)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    '|---------CLAUSULA FORM CLOSING  
    Private Sub frm_Notas_Faturamento_Servicos_Comissao_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        '|=============================================================================================================================================================================== |
        '|                                                          EVENTO DE FORM CLOSING                                                                                               |
        '|=============================================================================================================================================================================== |
        Try
            ' Only a user with the alter right can reach edit or new mode. With Edit disabled,
            ' Cancel keeps the form open, Yes saves, and No discards and also disposes this form
            ' when the MDI parent is closing.
            If TbPermissoes!X_Alterar = True Then

                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If

                    End Select

                End If

                ' Closing is still cancelled while any control carries an error, for example when
                ' the save chosen with Yes failed validation.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)

            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    '|================================================================================================================================================================================|
    '|                                                                     CLAUSULAS DE BOTÕES                                                                                        |
    '|================================================================================================================================================================================|
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        '|---------NOVO BOTAO DA ESQUERDA OU ALT+N
        Try
            ' Each button sends its function key, so mouse and keyboard follow the same KeyDown
            ' path. Busca_Descricao_Tecla supplies the key name placed inside braces, as SendKeys
            ' expects.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        '|---------EDITAR BOTAO DA ESQUERDA OU ALT+E
        Try
            ' Edit goes through Alterar by way of KeyDown.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub
    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        '|---------EXCLUIR BOTAO DA ESQUERDA ALT+L  
        Try
            ' Delete goes through Excluir by way of KeyDown.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub
    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        '|---------IMPRIMIR BOTAO DA ESQUERDA OU ALT+I 
        Try
            ' Print goes through Relatorio by way of KeyDown.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub
    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        '|---------SALVAR BOTAO DA ESQUERDA OU ALT+S
        Try
            ' Save goes through Gravar by way of KeyDown.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub
    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        '|---------CANCELAR BOTAO DA ESQUERDA OU ALT+C   
        Try
            ' Cancel goes through Cancelar by way of KeyDown.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub
    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        '|---------OPCOES DA AJUDA
        Try
            ' The help key has no branch in this form's KeyDown.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub
    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        '|---------SOBRE O FOCUS 
        Try
            ' Goes through Informacao_Tabelas by way of KeyDown.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub
    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        '|---------SAIR DO FOCUS. 
        Try
            ' Exit goes through Me.Close by way of KeyDown, so the FormClosing prompt still
            ' applies.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    '|================================================================================================================================================================================|
    '|                                                                          CAMPOS E SAIDAS DE FOCO                                                                               |
    '|================================================================================================================================================================================| 
    '|---------  PERCENTUAL DE COMISSÃO 
    Private Sub txt_PrComissao_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_PrComissao.GotFocus

        ' ComFocus shows the hint for the field that has focus.
        ComFocus(Me, txt_PrComissao, "Informa o Percentual de Comissão.", 0)

    End Sub
    Private Sub txt_PrComissao_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_PrComissao.LostFocus

        ' SemFocus runs the shared handling for the field losing focus.
        SemFocus(Me, txt_PrComissao, 1)

    End Sub
    Private Sub txt_PrComissao_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrComissao.KeyPress
        ' NumerosD receives the typed character code and the current text and returns the
        ' character that is kept.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub
    Private Sub txt_PrComissao_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_PrComissao.KeyDown
        ' Enter in the percentage box formats the fields and offers to save, which makes this box
        ' the last step of an entry.
        If e.KeyCode = Keys.Enter Then

            Formata_Campos()

            If MsgBox("Confirma Gravar o Item?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                Gravar(0)
            End If

        End If
    End Sub
    Private Sub txt_PrComissao_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_PrComissao.Validating
        '|=============================================================================================================================================================================|
        '| Clausula validando Valores das comissões.                                                                                                                             |
        '|=============================================================================================================================================================================|  
        Try
            ' Nothing is checked while the text equals txt_DescCampo.
            If txt_PrComissao.Text = txt_DescCampo Then Exit Sub

            ' The error is only cleared for a positive value. A zero or negative value is flagged
            ' later by Gravar, not here.
            If txt_PrComissao.Text > 0 Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_PrComissao, vazio, ErrorIconAlignment.MiddleLeft)
            End If

            Formata_Campos()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    '|---------DETALHAMENTO     
    Private Sub dgv_Detalhamento_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgv_Detalhamento.DoubleClick
        '|=============================================================================================================================================================================|
        '|EVENTO DA DUPLO CLICK DO MOUSE GRID                                                                                                                                                        |
        '|=============================================================================================================================================================================|
        Try
            ' An empty grid has no current row to read.
            If dgv_Detalhamento.RowCount <= 0 Then
                Exit Sub
            End If

            ' The grid cell supplies the item number, and Linha_Atual remembers the row so the
            ' grid reselects it after Localizar reloads it.
            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index
            Localizar()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Vendedor_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Vendedor.GotFocus

        ' Shows the hint for the seller code field.
        ComFocus(Me, txt_Vendedor, "Código do Vendedor.", 0)

    End Sub
    Private Sub txt_Vendedor_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Vendedor.LostFocus

        ' Shared handling for the seller box losing focus.
        SemFocus(Me, txt_Vendedor, 1)

    End Sub
    Private Sub txt_Vendedor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Vendedor.KeyPress
        ' Numeros filters each typed character of the seller code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Vendedor_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Vendedor.Validating
        '|=============================================================================================================================================================================|
        '| Clausula Perdendo o Foco VENDEDOR                                                                                                                                             |
        '|=============================================================================================================================================================================|  
        Try

            ' An empty code is flagged but focus may still move on. Gravar and
            ' Verifica_ErrorProvider are what block the save.
            If txt_Vendedor.Text = vazio Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Código do Vendedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            If txt_Vendedor.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Vendedor.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendedor."
                Application.DoEvents()

                Dim TbVendedor As New ADODB.Recordset
                Dim Sql As String
                With TbVendedor
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The lookup accepts only entities flagged X_VENDEDOR = 1, and
                    ' Get_Filtro_Entidade_Filial appends a further restriction for this form.
                    Sql = "SELECT DS_ENTIDADE FROM " & _
                               "DBO.TBL_ENTIDADES " & _
                                 "WHERE CD_ENTIDADE = " & txt_Vendedor.Text & " AND X_VENDEDOR = 1" & _
                               Get_Filtro_Entidade_Filial(Me)

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbVendedor, Sql)

                    Sql = vazio
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Nenhum Vendedor com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' e.Cancel keeps focus in the box until the code matches a seller.
                        e.Cancel = True
                    Else

                        lbl_Vendedor.Text = !DS_ENTIDADE
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, vazio, ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()

                End With
                TbVendedor = Nothing
            Else
                ' Text that is not numeric clears the seller name shown next to the box.
                lbl_Vendedor.Text = vazio
                Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Código do Vendedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Opens the seller search dialog and reads its pick from codigos_Pesquisados. The name lookup
    ''' runs only when something was picked.
    ''' </summary>
    Private Sub btn_Vendedor_Click(sender As Object, e As EventArgs) Handles btn_Vendedor.Click
        Try
            ChamarTelaPesquisaVendedores()

            If codigos_Pesquisados = Nothing Then
                Exit Sub
            Else

                txt_Vendedor.Text = codigos_Pesquisados

                If codigos_Pesquisados.Length > 0 Then

                    BuscarNome(txt_Vendedor, lbl_Vendedor, "TBL_ENTIDADES", "DS_ENTIDADE", "X_VENDEDOR = 1 AND CD_ENTIDADE", "")

                End If

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, vazio, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A code list separated by ";" is labelled "SELEÇÃO MULTIPLA" instead of being looked up.
    ''' Otherwise BuscaNomePesquisaSecundaria fills the name, and the field's error is cleared when
    ''' it returns True.
    ''' </summary>
    Private Sub BuscarNome(ByRef campoCodigo As TextBox, ByRef campoNome As Label, nomeTabela As String, campoPesquisa As String, campoPesquisaNome As String, Optional filtroAdicional As String = "")

        If campoCodigo.Text.Contains(";") Then
            campoNome.Text = "SELEÇÃO MULTIPLA"
        Else

            If FuncoesPraticagem.BuscaNomePesquisaSecundaria(campoCodigo.Text, nomeTabela, campoNome, campoCodigo, campoPesquisa, campoPesquisaNome, "", True, False) Then
                Provider_Erro(frm_Principal.ErrorProvider, campoCodigo, vazio, ErrorIconAlignment.MiddleLeft)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Sets the shared frm_Nome and resets Codigo_Pesquisado before showing the modal search. The
    ''' search SQL lists only entities flagged as sellers.
    ''' </summary>
    Private Sub ChamarTelaPesquisaVendedores()

        frm_Nome = Me.Name
        Codigo_Pesquisado = 0

        Dim parametroPesquisa As New ParametrosPesquisa

        parametroPesquisa.tituloFormulario = "Pesquisa de Vendedores"

        parametroPesquisa.AdicionarColunaGrid("Codigo Vendedor", "CD_ENTIDADE", False, 1100, True, False, DataGridViewContentAlignment.NotSet)
        parametroPesquisa.AdicionarColunaGrid("Descrição Vendedor", "DS_ENTIDADE", False, 1100, True, True, DataGridViewContentAlignment.NotSet)

        parametroPesquisa.tabelaPesquisa = "TBL_ENTIDADES"
        parametroPesquisa.sqlPesquisa = "SELECT CD_ENTIDADE,DS_ENTIDADE FROM TBL_ENTIDADES WHERE X_VENDEDOR = 1"

        Dim telaPesquisa As New frmPesquisaPadraoPraticagem(parametroPesquisa, 0)
        telaPesquisa.ShowDialog()

    End Sub

    ''' <summary>
    ''' Opens the seller register modally, flagged CHAMOU_CADASTRO and carrying the current code
    ''' when it is numeric. After it closes, the Validating handler runs with a throwaway
    ''' CancelEventArgs only to refresh the name and the error mark.
    ''' </summary>
    Private Sub lkb_Vendedor_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Vendedor.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Me.Name

        If IsNumeric(txt_Vendedor.Text) Then
            Codigo_Pesquisado = txt_Vendedor.Text
        End If

        CentraMDIFilho_Modal(frm_Vendedor)

        If IsNumeric(txt_Vendedor.Text) Then
            Dim valida As New System.ComponentModel.CancelEventArgs
            txt_Vendedor_Validating(Me, valida)
            txt_Vendedor.Focus()
        End If

    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' Change history is available only for a saved row, identified by lbl_ID.
        If IsNumeric(lbl_ID.Text) Then

            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)

        End If
    End Sub
End Class
