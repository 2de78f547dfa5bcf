' Edits the accounting assignment of each item of the requisition open in frm_Requisicao: a debit
' and a credit account, a debit and a credit cost centre, and an optional history code. Toolbar
' buttons replay shortcut keys through SendKeys, and the form's KeyDown handler sends each key to
' Novo, Gravar, Alterar, Excluir, Cancelar, Relatorio or Close. The mode is kept in control state:
' a numeric lbl_ID means a stored row is on screen, and a disabled btn_Editar means a new or edit
' session is open. Localizar leaves TbRequisicao_Contabilizacao on the current row, and Gravar
' writes through it. Load reads permissions first because Controla_Botoes depends on them.
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.BD

Public Class frm_Requisicao_Contabilizacao

    ' Commands of Busca_DataHora_Servidor: 1 date, 3 time, 4 date and time.
    Private Enum Datas As Byte
        Hora = 4
    End Enum

    ''' <summary>
    ''' Holds the one row being viewed or edited. Localizar reopens it on the chosen item, and
    ''' Gravar updates or inserts through it. Novo(2) closes it, so the next save opens an empty set
    ''' and inserts instead of editing the last row.
    ''' </summary>
    Dim TbRequisicao_Contabilizacao As New ADODB.Recordset
    Dim TbRequisicao_Total As New ADODB.Recordset
    ''' <summary>
    ''' This user's permission row for the form. Controla_Botoes, Relatorio and FormClosing read its
    ''' X_INCLUIR, X_ALTERAR and X_EXCLUIR flags, so it must be open before any of them runs.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Grid row index to reselect after the grid is rebound. A double-click sets it and Excluir
    ''' lowers it by one. Carrega_Grid_Itens skips the reselection when it is negative.
    ''' </summary>
    Dim Linha_Atual As Integer
    ''' <summary>
    ''' First visible grid row, saved before Localizar rebinds the grid so the scroll position can
    ''' be put back afterwards.
    ''' </summary>
    Dim iTopRow As Integer
    ''' <summary>
    ''' Company and branch setting loaded in Load. When True, Gravar also treats a non-numeric
    ''' history code as a required-field error.
    ''' </summary>
    Dim X_Gerar_Lancamento_Contabil As Boolean = False
    ''' <summary>
    ''' Screen snapshots for the change log. Controla_Botoes(4) captures the current screen and logs
    ''' it against the previous snapshot. A one-element array means there is no previous snapshot
    ''' yet.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' Normalises a code string by converting it to Long and back, so "0045" becomes "45". A blank
    ''' or non-numeric value throws InvalidCastException, which the calling method's Try block
    ''' passes to Trata_Erros.
    ''' </summary>
    Private Function Codigo_Numerico(ByVal Valor As String) As String
        Return CLng(Valor).ToString()
    End Function

    ''' <summary>
    ''' Reads this user's permission row for the form into TbPermissoes. Nothing changes on screen
    ''' unless insert, delete and alter are all denied. In that case the caption gets a read-only
    ''' suffix.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte

        Try
            'Aguarde ... Verificar as Permissões de Acesso	
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            With TbPermissoes
                ' The client-side cursor makes the permission row available offline once fetched.
                ' The field reads below then work against that local copy.
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            Dim sSQL As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

            Call Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                            Me.Name,
                                            0,
                                            TbPermissoes,
                                            sSQL)

            sSQL = String.Empty

            ' Only the caption changes here. The three flags are read again by Controla_Botoes to
            ' decide which buttons and fields open.
            If (TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False) Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If

        Catch
            Dim Ex As Exception = Err.GetException
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Function

    Private Sub Carrega_Imagens()

        Try
            ' Icons are picked by fixed index from frm_Principal's shared image list, so
            ' reordering that list changes the icon of every button here.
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
        Catch
            Dim Ex As Exception = Err.GetException
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Sets fields and buttons for a mode: 1 new, 3 edit, 4 view after a load or save. A user with
    ''' none of the three rights gets the locked layout whatever Comando is. Other Comando values
    ''' change no buttons and only set the status text.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)

        Try
            'Aguarde ... Configurando Menu
            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            If (TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False) Then
                ' Locked layout: fields go through Habilita_Campo with 2 and the writing actions
                ' are switched off. Cancelar and the remaining buttons keep whatever state they
                ' had.
                Habilita_Campo(2, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

            Else

                Select Case Comando
                    Case 1    'Novo
                        ' New mode opens the fields only with insert rights. Excluir is enabled so
                        ' the unsaved entry can be abandoned through the "Cancelar Cadastro?"
                        ' branch of Excluir.
                        If (TbPermissoes.Fields("X_INCLUIR").Value = True) Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' Shrinking both snapshots to one element stops the next Case 4 from
                        ' logging a change for the insert. The first save after Novo therefore
                        ' records only a baseline.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        If txt_Conta_Credito.Enabled = True Then
                            txt_Conta_Credito.Focus()
                        End If

                        ' Busca_MaxItem proposes the item number from CD_ITEM of this
                        ' requisition's rows, so the entry is numbered before it is saved.
                        ed_Item.Text = Busca_MaxItem("CD_ITEM",
                                                     "TBL_REQUISICAO_CONTABILIZACAO",
                                                     "CD_REQUISICAO = " & frm_Requisicao.lbl_Cod.Text)

                        frm_Principal.ErrorProvider.Clear()

                    Case 3
                        ' Edit mode needs X_ALTERAR. Without it nothing changes and the screen
                        ' stays as it was. Excluir is also offered only with X_EXCLUIR.
                        If (TbPermissoes.Fields("X_ALTERAR").Value = True) Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            If (TbPermissoes.Fields("X_EXCLUIR").Value = True) Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True
                        End If

                    Case 4
                        ' View mode locks the fields. Novo and Editar follow the insert and alter
                        ' rights, and Salvar, Excluir and Cancelar are switched off. Gravar's
                        ' callers read btn_Salvar being off as a successful save.
                        Call Habilita_Campo(2, Me)

                        If (TbPermissoes.Fields("X_INCLUIR").Value = True) Then
                            btn_Novo.Enabled = True
                        Else
                            btn_Novo.Enabled = False
                        End If

                        btn_Salvar.Enabled = False

                        If (TbPermissoes.Fields("X_ALTERAR").Value = True) Then
                            btn_Editar.Enabled = True
                        Else
                            btn_Editar.Enabled = False
                        End If

                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False

                        frm_Principal.ErrorProvider.Clear()

                        ' Snapshot taken once the screen shows stored values. Example: after Novo,
                        ' saving stores a baseline only. Editing that row and saving again
                        ' compares the new screen with the baseline and logs it against the row in
                        ' lbl_ID.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me,
                                                        "TBL_REQUISICAO_CONTABILIZACAO",
                                                        lbl_ID.Text,
                                                        Vetor_Dados_Atual,
                                                        Vetor_Dados_Anterior)

                        End If

                        ' The snapshot just taken becomes the baseline for the next Case 4.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select

            End If

            st_Status.Text = "Pronto."

        Catch
            Dim Ex As Exception = Err.GetException
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Prints the requisition report. An unsaved entry is saved first, and printing stops if no ID
    ''' results. A stored row with an open edit session (Editar off) is saved only when the user
    ''' agrees. The print options form opens before the report.
    ''' </summary>
    Private Sub Relatorio()

        Try

            If IsNumeric(lbl_ID.Text) = False Then
                Call Gravar(0)
                If IsNumeric(lbl_ID.Text) = False Then Exit Sub
            ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True Then
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            'Aguarde ... Configurando relatorio de Registros.	
            st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            'Abre tela para escolher o tipo de Impressao da Nota
            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The shared Ds_Formula_Relatorio carries the filter to Centra_Relatorio.
            ' Codigo_Numerico normalises the number, so a requisition shown as "0045" filters on
            ' 45.
            Ds_Formula_Relatorio = "{SEL_COMPRAS_SOLICITACAO.CD_REQUISICAO} = " & Codigo_Numerico(ed_Requisicao.Text)

            Call Centra_Relatorio("rel_Compras_Socilitacao.lay", "DADOS DA SOLICITAÇÃO DE COMPRA.", "Relatório de Solicitação de Compra", Nothing, "", 0)

        Catch
            Dim Ex As Exception = Err.GetException
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub Alterar()

        Try

            ' The button check matters because the shortcut key reaches this method even while the
            ' button is disabled.
            If btn_Editar.Enabled = False Then Exit Sub

            Call Controla_Botoes(3)

            If txt_Conta_Credito.Enabled = True Then
                txt_Conta_Credito.Focus()
            End If

            'Pronto ...
            st_Status.Text = "Pronto."

        Catch
            Dim Ex As Exception = Err.GetException
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Undoes edits. A stored row is reloaded from the database by its item number. An unsaved
    ''' entry is cleared and put back into new mode, which also proposes a fresh item number.
    ''' </summary>
    Private Sub Cancelar()

        Try

            If IsNumeric(lbl_ID.Text) = True Then
                ' Localizar reads the shared Codigo_Pesquisado and resets it to 0, so it must be
                ' set right before each call.
                Codigo_Pesquisado = ed_Item.Text
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If

        Catch
            Dim Ex As Exception = Err.GetException
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes the shown item, or for an unsaved entry only confirms abandoning it. Both
    ''' confirmations default to No. The screen then returns to a new entry while the requisition
    ''' header stays filled.
    ''' </summary>
    Private Sub Excluir()

        Try

            ' Checked here because the delete shortcut arrives through KeyDown whatever the button
            ' state.
            If btn_Excluir.Enabled = False Then Exit Sub

            'Aguarde... Excluindo o Registro.
            st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(lbl_ID.Text) Then

                'Confirma Exclusão
                If MsgBox("Confirma Exclusão do Item : " & ed_Item.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

                'Aguarde, verificando registros...
                Call Loading_Inicia(False)

                ' Rows are deleted by requisition and item number, not by CD_ID, so ed_Item must
                ' still hold the number of the row on screen.
                Call Deleta_Dados("TBL_REQUISICAO_CONTABILIZACAO",
                                  "(CD_REQUISICAO = " & Codigo_Numerico(ed_Requisicao.Text) & ") AND (CD_ITEM = " & Codigo_Numerico(ed_Item.Text) & ")")

                ' Moves the reselect index one row up so the grid highlights the previous row
                ' after reloading. Deleting the first row gives -1, which the grid reload skips.
                Linha_Atual = Linha_Atual - 1

                ' Renumbering runs before the grid reload so the grid shows the closed-up numbers.
                Call Atualiza_Item()

            Else

                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

            End If

            Call Carrega_Totais_Itens()

            'Mantém os relacionamentos para poder cadastrar um item diretamente na tela sem precisar informar o pai
            'dos dados.
            Call Novo(2)

            If txt_Conta_Credito.Enabled = True Then
                txt_Conta_Credito.Focus()
            End If

            'Aguarde... Pronto
            st_Status.Text = "Pronto."

        Catch
            Dim Ex As Exception = Err.GetException
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Validates and saves the current item. Every caller in this form passes 0, which switches the
    ''' screen to view mode after the write. Each required code failing IsNumeric is marked before
    ''' stopping, so the user sees all errors at once.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)

        Try
            Const OBG_CONTA_CREDITO As String = "Código da Conta Crédito é Obrigatório."
            Const OBG_CONTA_DEBITO As String = "Código da Conta Débito é Obrigatório."
            Const OBG_CENTRO_CUSTO_CREDITO As String = "Código do Centro Custo Crédito é Obrigatório."
            Const OBG_CENTRO_CUSTO_DEBITO As String = "Código do Centro Custo Débito é Obrigatório."
            Const OBG_HISTORICO As String = "Configuração Exige Histórico Contábil."

            ' Callers (Novo, Relatorio, FormClosing) check btn_Salvar afterwards to learn whether
            ' the save went through. It stays enabled on this exit, on a validation stop and on an
            ' error, and is switched off only by Controla_Botoes(4).
            If btn_Salvar.Enabled = False Then Exit Sub

            SendKeys.Send("{TAB}") ' Muda o Foco para cadastrar possível valor digitado e não lançado

            'Aguarde... Validando Campos Obrigatórios
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            If IsNumeric(txt_Conta_Credito.Text) = False Then
                Provider_Erro(frm_Principal.ErrorProvider,
                              txt_Conta_Credito,
                              OBG_CONTA_CREDITO,
                              ErrorIconAlignment.MiddleLeft)
            End If

            If IsNumeric(txt_Conta_Debito.Text) = False Then
                Provider_Erro(frm_Principal.ErrorProvider,
                              txt_Conta_Debito,
                              OBG_CONTA_DEBITO,
                              ErrorIconAlignment.MiddleLeft)
            End If

            If IsNumeric(txt_Centro_Custo_Credito.Text) = False Then
                Provider_Erro(frm_Principal.ErrorProvider,
                              txt_Centro_Custo_Credito,
                              OBG_CENTRO_CUSTO_CREDITO,
                              ErrorIconAlignment.MiddleLeft)
            End If

            If IsNumeric(txt_Centro_Custo_Debito.Text) = False Then
                Provider_Erro(frm_Principal.ErrorProvider,
                              txt_Centro_Custo_Debito,
                              OBG_CENTRO_CUSTO_DEBITO,
                              ErrorIconAlignment.MiddleLeft)
            End If

            ' The history code is required only when the company setting asks for accounting
            ' entries. Otherwise a blank or non-numeric value is stored as NULL further down.
            If X_Gerar_Lancamento_Contabil = True And IsNumeric(txt_Historico_Contabil.Text) = False Then
                Provider_Erro(frm_Principal.ErrorProvider,
                              txt_Historico_Contabil,
                              OBG_HISTORICO,
                              ErrorIconAlignment.MiddleLeft)
            End If

            ' The check runs over the shared frm_Principal.ErrorProvider, which the Validating
            ' handlers also write to, so a failed lookup also blocks the save.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)

                Exit Sub
            End If

            'Aguarde... Iniciando Gravação
            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Call Loading_Inicia(False)

            With TbRequisicao_Contabilizacao

                ' With no row loaded, the recordset is opened with a filter on requisition 0. This
                ' supplies an updatable set to AddNew into, not rows to read.
                If .State = 0 Then
                    Dim sSQL As String = "SELECT * FROM DBO.TBL_REQUISICAO_CONTABILIZACAO WHERE (CD_REQUISICAO = 0)"
                    .Open(sSQL, Reflection.Missing.Value, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                    sSQL = String.Empty
                End If
                ' For a stored row, the fields are written into the row Localizar left current, so
                ' Update edits that record. CD_USUARIO is set only on insert, while CD_USUARIOAT
                ' is stamped on every save.
                If IsNumeric(lbl_ID.Text) = False Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If
                .Fields("CD_REQUISICAO").Value = ed_Requisicao.Text
                .Fields("CD_ITEM").Value = ed_Item.Text
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_CONTA_DEBITO").Value = txt_Conta_Debito.Text
                .Fields("CD_CONTA_CREDITO").Value = txt_Conta_Credito.Text
                .Fields("CD_CENTRO_CUSTO_DEBITO").Value = txt_Centro_Custo_Debito.Text
                .Fields("CD_CENTRO_CUSTO_CREDITO").Value = txt_Centro_Custo_Credito.Text
                ' IIf evaluates both branches before choosing. Both are plain values here, so a
                ' non-numeric history code simply becomes DBNull.
                .Fields("CD_HISTORICO").Value = IIf(IsNumeric(txt_Historico_Contabil.Text), txt_Historico_Contabil.Text, DBNull.Value)
                ' The update time comes from the server clock, not the workstation clock.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(Datas.Hora)
                .Update()

            End With

            'Gravacao concluida com Sucesso	
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            If Comando = 0 Then
                Call Controla_Botoes(4)
            End If

            ' After an insert, the new identity is read into lbl_ID. Both branches then reload the
            ' item by its number, so the screen shows view columns such as logins and
            ' descriptions.
            If IsNumeric(lbl_ID.Text) = False Then
                'Pesquisa o ID do registro incluído
                lbl_ID.Text = CStr(Busca_Identity("TBL_REQUISICAO_CONTABILIZACAO"))

                Codigo_Pesquisado = ed_Item.Text

                Call Localizar()

            Else

                Codigo_Pesquisado = ed_Item.Text

                Call Localizar()

            End If

            'Atualiza grid de Totais:
            Call Carrega_Totais_Itens()

            st_Status.Text = "Pronto."

        Catch
            Dim Ex As Exception = Err.GetException
            ' Discards a pending AddNew or field edit, so a failed save does not leave the shared
            ' recordset in edit mode for the next attempt.
            TbRequisicao_Contabilizacao.CancelUpdate()
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the item chosen by Codigo_Pesquisado in the requisition open in frm_Requisicao. It
    ''' fills fields and description labels, then refreshes the header, grid and buttons. A value of
    ''' 0 means there is nothing to load.
    ''' </summary>
    Private Sub Localizar()

        Try

            If Codigo_Pesquisado = 0 Then Exit Sub

            ' Fields are cleared first because each one below is assigned only when its column
            ' holds a value. A NULL column therefore shows blank, not the previous item's text.
            Call Type_Cast(Me)

            'Aguarde ... Buscando Registro
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Call Loading_Inicia(False)

            With TbRequisicao_Contabilizacao

                Dim sSQL As String

                ' ADO cannot open a recordset that is already open, so the previous item is closed
                ' before the new query.
                If .State = 1 Then .Close()

                sSQL = "SELECT * FROM DBO.SEL_REQUISICAO_CONTABILIZACAO WHERE (CD_REQUISICAO = " & frm_Requisicao.lbl_Cod.Text & ") AND (CD_ITEM = " & Codigo_Pesquisado & ")"

                ' The dynamic pessimistic cursor keeps this row open and current for Gravar to
                ' update later.
                .Open(sSQL, Reflection.Missing.Value, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

                ' Reset at once so a later Cancelar or Shown does not reload a stale item number.
                Codigo_Pesquisado = 0
                sSQL = String.Empty

                ' No matching row: the cleared fields stay, and view mode is applied without
                ' touching the grid or header.
                If .RecordCount <= 0 Then
                    Call Controla_Botoes(4)

                    Call Loading_Fim(False)

                    Exit Sub
                End If

                'Carrega dados da tabela TBL_REQUISICAO_CONTABILIZACAO
                If IsNumeric(.Fields("CD_ID").Value) = True Then lbl_ID.Text = .Fields("CD_ID").Value

                If IsNumeric(.Fields("CD_ITEM").Value) = True Then ed_Item.Text = .Fields("CD_ITEM").Value

                If IsNumeric(.Fields("CD_CONTA_DEBITO").Value) = True Then txt_Conta_Debito.Text = .Fields("CD_CONTA_DEBITO").Value

                If IsNumeric(.Fields("CD_CONTA_CREDITO").Value) = True Then txt_Conta_Credito.Text = .Fields("CD_CONTA_CREDITO").Value

                If IsNumeric(.Fields("CD_CENTRO_CUSTO_DEBITO").Value) = True Then txt_Centro_Custo_Debito.Text = .Fields("CD_CENTRO_CUSTO_DEBITO").Value

                If IsNumeric(.Fields("CD_CENTRO_CUSTO_CREDITO").Value) = True Then txt_Centro_Custo_Credito.Text = .Fields("CD_CENTRO_CUSTO_CREDITO").Value

                If IsDBNull(.Fields("CD_HISTORICO").Value) = False Then txt_Historico_Contabil.Text = .Fields("CD_HISTORICO").Value

                If IsDate(.Fields("DT_CADASTRO").Value) = True Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value

                If IsDate(.Fields("DT_ATUALIZACAO").Value) = True Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                'Carrega dados de Relacionamentos..
                st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                If IsDBNull(.Fields("DS_LOGIN").Value) = False Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value

                If IsDBNull(.Fields("DS_LOGINAT").Value) = False Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value

                If IsDBNull(.Fields("DS_CONTA_DEBITO").Value) = False Then lbl_Conta_Debito.Text = .Fields("DS_CONTA_DEBITO").Value

                If IsDBNull(.Fields("DS_CONTA_CREDITO").Value) = False Then lbl_Conta_Credito.Text = .Fields("DS_CONTA_CREDITO").Value

                If IsDBNull(.Fields("DS_CENTRO_CUSTO_DEBITO").Value) = False Then lbl_Centro_Custo_Debito.Text = .Fields("DS_CENTRO_CUSTO_DEBITO").Value

                If IsDBNull(.Fields("DS_CENTRO_CUSTO_CREDITO").Value) = False Then lbl_Centro_Custo_Credito.Text = .Fields("DS_CENTRO_CUSTO_CREDITO").Value

                If IsDBNull(.Fields("DS_HISTORICO").Value) = False Then lbl_Historico_Contabil.Text = .Fields("DS_HISTORICO").Value

            End With

            ' Header values come from frm_Requisicao and must be in place before the grid reload,
            ' which filters on ed_Requisicao.
            Call Carrega_Dados_Cabecalho()

            Call Carrega_Totais_Itens()

            'Controla Botões ...
            Call Controla_Botoes(4)

            'Pronto ...
            frm_Principal.st_Status.Text = "Pronto."
        Catch
            Dim Ex As Exception = Err.GetException
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub Novo(ByVal Comando As Byte)

        Try
            'Aguarde... Criando Novo Lançamento.
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then

                If btn_Novo.Enabled = False Then Exit Sub

                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                        If btn_Salvar.Enabled = True Then Exit Sub
                    End If
                End If

            End If

            If Comando = 2 Then
                If TbRequisicao_Contabilizacao.State = 1 Then TbRequisicao_Contabilizacao.Close()
            End If

            'Limpa os Campos
            Call Type_Cast(Me)

            'Configura os Botões da Tela
            Call Controla_Botoes(1)

            'Pronto
            st_Status.Text = "Pronto."

        Catch
            Dim Ex As Exception = Err.GetException
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Copies the requisition number, requester, issue date and user from the open frm_Requisicao.
    ''' That form must stay loaded, because ed_Requisicao drives every grid query, delete and
    ''' renumbering here.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()

        Try
            'Aguarde ...
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()

            'Carrega dados da tela mãe (Requisição)
            ed_Requisicao.Text = frm_Requisicao.lbl_Cod.Text
            lbl_Solicitante.Text = frm_Requisicao.txt_Requisitante.Text
            ed_DtEmissao.Text = frm_Requisicao.txt_DtEmissao.Text
            ed_Usuario.Text = frm_Requisicao.lbl_Usuario.Text

            'Pronto	
            st_Status.Text = "Pronto."

        Catch
            Dim Ex As Exception = Err.GetException
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Thin wrapper that reloads the items grid, with its own error report.
    ''' </summary>
    Private Sub Carrega_Totais_Itens()

        Try

            Call Carrega_Grid_Itens()

        Catch
            Dim Ex As Exception = Err.GetException
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Reloads all items of this requisition, ordered by CD_ITEM, through a new DataSet and
    ''' BindingSource each time. It then reselects Linha_Atual and restores the scroll to iTopRow.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()

        Try

            Dim bs_Pesquisa As New BindingSource
            Dim ds_Dados As New DataSet
            Dim sSQL As String = "SELECT * FROM DBO.SEL_REQUISICAO_CONTABILIZACAO WHERE (CD_REQUISICAO = " & Codigo_Numerico(ed_Requisicao.Text) & ")" &
                " ORDER BY CD_ITEM"

            'Aguarde... Pesquisando Itens
            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            Call Loading_Inicia(False)

            Call Set_Data_Pesquisa(sSQL,
                                   ds_Dados,
                                   "SEL_REQUISICAO_CONTABILIZACAO",
                                   0)

            bs_Pesquisa.DataSource = ds_Dados
            bs_Pesquisa.DataMember = ds_Dados.Tables("SEL_REQUISICAO_CONTABILIZACAO").TableName

            dgv_Detalhamento.DataSource = bs_Pesquisa

            ' With no rows only the status text changes. Linha_Atual and iTopRow keep their values
            ' for the next reload.
            If dgv_Detalhamento.RowCount = 0 Then
                'Nenhum Registro Localizado	
                st_Status.Text = "Nenhum Registro Localizado."

            ElseIf Linha_Atual >= 0 Then

                ' Clears the selection that binding leaves on the first row, then selects the
                ' remembered row and its first cell.
                dgv_Detalhamento.Rows(0).Selected = False
                dgv_Detalhamento.Rows(Linha_Atual).Selected = True
                dgv_Detalhamento.Rows(Linha_Atual).Cells(0).Selected = True

                dgv_Detalhamento.FirstDisplayedScrollingRowIndex = iTopRow
            End If

            Call Loading_Fim(False)

            sSQL = String.Empty

            'Pronto	
            st_Status.Text = "Pronto."

        Catch
            Dim Ex As Exception = Err.GetException
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Renumbers the requisition's items to 1..n in their current CD_ITEM order, one UPDATE per row
    ''' matched by its old number. Example: after deleting item 2 of 1,2,3,4, rows 1,3,4 become
    ''' 1,2,3. Rows are read in ascending order, so each new number is no larger than the old one
    ''' and is already free.
    ''' </summary>
    Private Sub Atualiza_Item()

        Try

            Dim TbAuxiliar As New ADODB.Recordset
            Dim sSQL As String
            Dim iItem As Integer

            With TbAuxiliar
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            sSQL = "SELECT * FROM DBO.TBL_REQUISICAO_CONTABILIZACAO WHERE (CD_REQUISICAO = " & Codigo_Numerico(ed_Requisicao.Text) & ") ORDER BY CD_ITEM"

            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                 Me.Name,
                                 0,
                                 TbAuxiliar,
                                 sSQL)

            sSQL = String.Empty

            ' The client-side recordset keeps the old CD_ITEM values while the UPDATEs run. Each
            ' WHERE clause therefore still finds its row by the number it had before renumbering.
            If TbAuxiliar.RecordCount > 0 Then
                iItem = 1

                TbAuxiliar.MoveFirst()

                While TbAuxiliar.EOF = False

                    ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_REQUISICAO_CONTABILIZACAO SET CD_ITEM = " & iItem &
                                              " WHERE (CD_REQUISICAO = " & Codigo_Numerico(ed_Requisicao.Text) &
                                              ") AND (CD_ITEM = " & TbAuxiliar.Fields("CD_ITEM").Value & ")")

                    iItem = iItem + 1

                    TbAuxiliar.MoveNext()

                End While
            End If

            TbAuxiliar.Close()

            TbAuxiliar = Nothing

        Catch
            Dim Ex As Exception = Err.GetException
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Centres the headers of columns 0, 1, 3, 5 and 7 by index. Turning off AutoGenerateColumns
    ''' means rebinding uses the designer columns instead of adding one per query column.
    ''' </summary>
    Private Sub Alinha_Header()

        Try

            dgv_Detalhamento.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(5).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(7).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter


            dgv_Detalhamento.AutoGenerateColumns = False

        Catch
            Dim Ex As Exception = Err.GetException
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub


    ''' <summary>
    ''' Closes whichever recordsets are open, drops the references and hands the form to
    ''' Libera_Form.
    ''' </summary>
    Private Sub frm_Requisicao_Contabilizacao_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try

            If TbRequisicao_Contabilizacao.State = 1 Then TbRequisicao_Contabilizacao.Close()
            TbRequisicao_Contabilizacao = Nothing

            If TbRequisicao_Total.State = 1 Then TbRequisicao_Total.Close()
            TbRequisicao_Total = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Call Libera_Form(Me)

        Catch
            Dim Ex As Exception = Err.GetException
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Maps the shared shortcut codes to actions. The toolbar buttons send these same keys, so each
    ''' action has one entry point. Every branch requires Shift not held, since e.Shift = 0 compares
    ''' against False.
    ''' </summary>
    Private Sub frm_Requisicao_Contabilizacao_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try

            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False

                If txt_Conta_Credito.Enabled = True Then
                    txt_Conta_Credito.Focus()
                End If
                ' Novo(0) may first offer to save an open session and stays in that session if the
                ' save fails.
                Call Novo(0)
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then 'Salvar
                e.Handled = False
                Call Gravar(0)
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = 0 Then 'Relatório
                e.Handled = False
                Call Relatorio()
            ElseIf e.KeyCode = Cd_Editar And e.Shift = 0 Then 'Alterar
                e.Handled = False
                Call Alterar()
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Call Excluir()
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                If txt_Conta_Credito.Enabled = True Then
                    txt_Conta_Credito.Focus()
                End If
                ' Focus moves to the credit account field before Cancelar reloads or clears the
                ' screen.
                Call Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                ' Opens the table information view for both the base table and the view this form
                ' reads from.
                Call Informacao_Tabelas(Me, "TBL_REQUISICAO_CONTABILIZACAO", "SEL_REQUISICAO_CONTABILIZACAO")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                ' Close runs FormClosing, whose save prompt can still cancel the close.
                Me.Close()
            End If

        Catch
            Dim Ex As Exception = Err.GetException
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub frm_Requisicao_Contabilizacao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        Try

            Call Enter_Tab(Me, e)

        Catch
            Dim Ex As Exception = Err.GetException
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' With frm_Nome "CHAMOU_CADASTRO" and an item number already set, the item is loaded directly;
    ''' that path skips header alignment and maximising. Otherwise the header and item grid are
    ''' shown beside the empty new entry created in Load.
    ''' </summary>
    Private Sub frm_Requisicao_Contabilizacao_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try

            Select Case frm_Nome

                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()
                    Else
                        Call Alinha_Header()
                        Call Carrega_Dados_Cabecalho()
                        Call Carrega_Totais_Itens()
                        Me.WindowState = FormWindowState.Maximized
                    End If

                Case Else
                    'Alinha Headers do grid de Itens
                    Call Alinha_Header()

                    'Carrega os dados padrão da tela de requisição
                    Call Carrega_Dados_Cabecalho()

                    'Carrega os itens da Requisição
                    Call Carrega_Totais_Itens()

                    Me.WindowState = FormWindowState.Maximized

            End Select

        Catch
            Dim Ex As Exception = Err.GetException
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' Order matters: permissions load before Novo(0) because Controla_Botoes reads TbPermissoes.
    ''' Both recordsets are bound to the connection before Localizar or Gravar open them.
    ''' </summary>
    Private Sub frm_Requisicao_Contabilizacao_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Try

            'Permissao de Acesso do Usuário
            Call Get_Permissao_Usuario(TbPermissoes, Me)

            'Configura as Dicas de Tela
            Call Dicas_BarraMenu(Me, bar_Menu)

            'Carrega Imagens
            Call Carrega_Imagens()

            Call Carrega_Configuracoes_Formulario(Me)

            Call Cria_TxtFoco(Me)

            ' Read once per opening for the current company and branch. Changing the setting takes
            ' effect only when the form is reopened.
            X_Gerar_Lancamento_Contabil = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                                             Me.Name,
                                                             "X_GERAR_LANCAMENTO_CONTABIL",
                                                             "TBL_CONFIGURACOES_REQUISICAO",
                                                             "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", "")

            With TbRequisicao_Contabilizacao
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            With TbRequisicao_Total
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            ' Starts in new mode, which proposes the next item number for the requisition.
            Call Novo(0)

        Catch
            Dim Ex As Exception = Err.GetException
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Asks to save only for users with X_Alterar, and only while new or edit mode is active
    ''' (Editar off). Cancel keeps the form open. No clears the error marks so the check below does
    ''' not block the close. After Yes, the form stays open if the save did not complete.
    ''' </summary>
    Private Sub frm_Requisicao_Contabilizacao_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Try

            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()

                            ' When the MDI parent is closing, the form is disposed at once after
                            ' the user declines to save.
                            If e.CloseReason = CloseReason.MdiFormClosing Then Dispose()
                        Case MsgBoxResult.Yes
                            Call Gravar(0)
                            If btn_Salvar.Enabled = True Then
                                e.Cancel = True
                                Exit Sub
                            End If
                    End Select

                End If
                ' Users without X_Alterar skip both the prompt and this check, so they can always
                ' close.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch
            Dim Ex As Exception = Err.GetException
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Each toolbar button sends its shortcut key so that KeyDown performs the action.
    ''' Busca_Descricao_Tecla gives the key's SendKeys name, which is wrapped in braces as SendKeys
    ''' expects for named keys.
    ''' </summary>
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch
            Dim Ex As Exception = Err.GetException
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch
            Dim Ex As Exception = Err.GetException
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch
            Dim Ex As Exception = Err.GetException
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch
            Dim Ex As Exception = Err.GetException
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch
            Dim Ex As Exception = Err.GetException
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch
            Dim Ex As Exception = Err.GetException
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch
            Dim Ex As Exception = Err.GetException
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click

        Try
            ' The information button maps to Cd_InfoTab, the table-information shortcut handled in
            ' KeyDown.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch
            Dim Ex As Exception = Err.GetException
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click

        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch
            Dim Ex As Exception = Err.GetException
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try

            ' The scroll position is taken before Localizar, whose grid reload moves it.
            iTopRow = dgv_Detalhamento.FirstDisplayedScrollingRowIndex

            If dgv_Detalhamento.RowCount > 0 Then
                ' The grid's CD_ITEM column gives the item number, which Localizar pairs with
                ' frm_Requisicao's requisition number.
                Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value
                Linha_Atual = dgv_Detalhamento.CurrentRow.Index
                Call Localizar()

                ' Selection and scroll are restored after the reload that Localizar triggered.
                dgv_Detalhamento.Rows(Linha_Atual).Cells(0).Selected = True

                dgv_Detalhamento.FirstDisplayedScrollingRowIndex = iTopRow
            End If

        Catch
            Dim Ex As Exception = Err.GetException
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The account fields pass 1 as the last ComFocus argument, while the cost centre and history
    ''' fields pass 0.
    ''' </summary>
    Private Sub txt_Conta_Credito_GotFocus(sender As Object, e As EventArgs) Handles txt_Conta_Credito.GotFocus

        Call ComFocus(Me, txt_Conta_Credito, "Código da Conta Contábil para Crédito.", 1)

    End Sub
    Private Sub txt_Conta_Credito_LostFocus(sender As Object, e As EventArgs) Handles txt_Conta_Credito.LostFocus

        Call SemFocus(Me, txt_Conta_Credito, 1)

    End Sub

    Private Sub txt_Conta_Credito_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Conta_Credito.KeyDown

        Try

            ' The Cd_Campo_Pesq key opens the same account search as the button beside the field.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Conta_Credito_Click(sender, e)
            End If

        Catch
            Dim Ex As Exception = Err.GetException
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Conta_Credito_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Conta_Credito.KeyPress

        ' Each typed character is passed by code through Numeros and replaced by the character it
        ' returns.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Conta_Credito_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Credito.Validating

        Try

            ' In Visual Basic an empty string equals Nothing, so a cleared field takes this
            ' branch, gets the required mark and loses its description.
            If txt_Conta_Credito.Text = Nothing Then
                Provider_Erro(frm_Principal.ErrorProvider,
                              txt_Conta_Credito,
                              "Código da Conta Crédito é Obrigatório.",
                              ErrorIconAlignment.MiddleLeft)

                lbl_Conta_Credito.Text = ""

                Exit Sub

            ElseIf txt_Conta_Credito.Text = txt_DescCampo Then
                Exit Sub

            ElseIf IsNumeric(txt_Conta_Credito.Text) = True Then
                'Aguarde ... Pesquisando Registro.		
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Crédito."
                Application.DoEvents()

                Dim TbAuxiliar As New ADODB.Recordset
                Dim sSQL As String

                With TbAuxiliar
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                ' The code is placed in the query only after the IsNumeric check above has passed.
                sSQL = "SELECT DS_CONTA FROM DBO.TBL_CONTABIL_PLANO_CONTAS WHERE CD_CONTA = " & txt_Conta_Credito.Text

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                     Me.Name,
                                     0,
                                     TbAuxiliar,
                                     sSQL)

                sSQL = String.Empty

                If TbAuxiliar.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider,
                                  txt_Conta_Credito,
                                  "Nenhuma Conta Contábil com este Código",
                                  ErrorIconAlignment.MiddleLeft)
                    ' Cancelling validation keeps focus in the field until the code is found,
                    ' cleared or made non-numeric.
                    e.Cancel = True
                Else
                    lbl_Conta_Credito.Text = TbAuxiliar.Fields("DS_CONTA").Value
                    ' An empty message removes the mark, so a previously failed lookup stops
                    ' blocking Gravar.
                    Provider_Erro(frm_Principal.ErrorProvider,
                                  txt_Conta_Credito,
                                  "",
                                  ErrorIconAlignment.MiddleLeft)
                End If

                TbAuxiliar.Close()

                TbAuxiliar = Nothing

            Else
                ' Non-numeric text clears both the description and the mark here. Gravar's own
                ' IsNumeric check still rejects it on save.
                lbl_Conta_Credito.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider,
                              txt_Conta_Credito,
                              "",
                              ErrorIconAlignment.MiddleLeft)
            End If

        Catch
            Dim Ex As Exception = Err.GetException
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Conta_Credito_Click(sender As Object, e As EventArgs) Handles btn_Conta_Credito.Click

        Try
            Const sClass As String = "_Credito"

            ' The suffix appended to frm_Nome is the only thing that tells the credit call apart
            ' from the debit call to the same search form.
            frm_Nome = Me.Name & sClass

            Call Centra_Pesquisa(frm_PesqContabil_Plano_Contas,
                                 String.Empty,
                                 False,
                                 False)
        Catch
            Dim Ex As Exception = Err.GetException
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Conta_Debito_GotFocus(sender As Object, e As EventArgs) Handles txt_Conta_Debito.GotFocus

        Call ComFocus(Me, txt_Conta_Debito, "Código da Conta Contábil para Débito.", 1)

    End Sub
    Private Sub txt_Conta_Debito_LostFocus(sender As Object, e As EventArgs) Handles txt_Conta_Debito.LostFocus

        Call SemFocus(Me, txt_Conta_Debito, 1)

    End Sub

    Private Sub txt_Conta_Debito_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Conta_Debito.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Conta_Debito_Click(sender, e)
            End If

        Catch
            Dim Ex As Exception = Err.GetException
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Conta_Debito_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Conta_Debito.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' Follows the same rules as the credit account field: blank is required, a numeric code must
    ''' exist in the chart of accounts, and other text clears the mark.
    ''' </summary>
    Private Sub txt_Conta_Debito_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Debito.Validating

        Try

            If txt_Conta_Debito.Text = Nothing Then
                Provider_Erro(frm_Principal.ErrorProvider,
                              txt_Conta_Debito,
                              "Código da Conta Débito é Obrigatório.",
                              ErrorIconAlignment.MiddleLeft)

                lbl_Conta_Debito.Text = ""

                Exit Sub

            ElseIf txt_Conta_Debito.Text = txt_DescCampo Then
                Exit Sub

            ElseIf IsNumeric(txt_Conta_Debito.Text) = True Then
                'Aguarde ... Pesquisando Registro.		
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Débito."
                Application.DoEvents()

                Dim TbAuxiliar As New ADODB.Recordset
                Dim sSQL As String

                With TbAuxiliar
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                sSQL = "SELECT DS_CONTA FROM DBO.TBL_CONTABIL_PLANO_CONTAS WHERE CD_CONTA = " & txt_Conta_Debito.Text

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                     Me.Name,
                                     0,
                                     TbAuxiliar,
                                     sSQL)

                sSQL = String.Empty

                If TbAuxiliar.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider,
                                  txt_Conta_Debito,
                                  "Nenhuma Conta Contábil com este Código",
                                  ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Conta_Debito.Text = TbAuxiliar.Fields("DS_CONTA").Value
                    Provider_Erro(frm_Principal.ErrorProvider,
                                  txt_Conta_Debito,
                                  "",
                                  ErrorIconAlignment.MiddleLeft)
                End If

                TbAuxiliar.Close()

                TbAuxiliar = Nothing

            Else
                lbl_Conta_Debito.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider,
                              txt_Conta_Debito,
                              "",
                              ErrorIconAlignment.MiddleLeft)
            End If

        Catch
            Dim Ex As Exception = Err.GetException
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Conta_Debito_Click(sender As Object, e As EventArgs) Handles btn_Conta_Debito.Click

        Try
            Const sClass As String = "_Debito"

            frm_Nome = Me.Name & sClass

            Call Centra_Pesquisa(frm_PesqContabil_Plano_Contas,
                                 String.Empty,
                                 False,
                                 False)
        Catch
            Dim Ex As Exception = Err.GetException
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Centro_Custo_Credito_GotFocus(sender As Object, e As EventArgs) Handles txt_Centro_Custo_Credito.GotFocus

        Call ComFocus(Me, txt_Centro_Custo_Credito, "Código do Centro de Custo de Crédito.", 0)

    End Sub
    Private Sub txt_Centro_Custo_Credito_LostFocus(sender As Object, e As EventArgs) Handles txt_Centro_Custo_Credito.LostFocus

        Call SemFocus(Me, txt_Centro_Custo_Credito, 1)

    End Sub

    Private Sub txt_Centro_Custo_Credito_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Centro_Custo_Credito.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Centro_Custo_Credito_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Centro_Custo_Credito.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Centro_Custo_Credito_Click(sender, e)
            End If

        Catch
            Dim Ex As Exception = Err.GetException
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Same flow as the account fields, but the lookup is limited to the current company and X_TIPO
    ''' = 0 in SEL_CUSTOS_CENTRO_CUSTOS.
    ''' </summary>
    Private Sub txt_Centro_Custo_Credito_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Centro_Custo_Credito.Validating

        Try

            If txt_Centro_Custo_Credito.Text = Nothing Then
                Provider_Erro(frm_Principal.ErrorProvider,
                              txt_Centro_Custo_Credito,
                              "Código do Centro Crédito é Obrigatório.",
                              ErrorIconAlignment.MiddleLeft)

                lbl_Centro_Custo_Credito.Text = ""

                Exit Sub

            ElseIf txt_Centro_Custo_Credito.Text = txt_DescCampo Then
                Exit Sub

            ElseIf IsNumeric(txt_Centro_Custo_Credito.Text) = True Then
                'Aguarde ... Pesquisando Registro.		
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Centro Custo Crédito."
                Application.DoEvents()

                Dim TbAuxiliar As New ADODB.Recordset
                Dim sSQL As String

                With TbAuxiliar
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                sSQL = "SELECT DS_CENTRO_CUSTO FROM DBO.SEL_CUSTOS_CENTRO_CUSTOS WHERE CD_CENTRO_CUSTO = " & txt_Centro_Custo_Credito.Text &
                    " AND CD_EMPRESA = " & Codigo_Empresa &
                    " AND X_TIPO = 0"

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                     Me.Name,
                                     0,
                                     TbAuxiliar,
                                     sSQL)

                sSQL = String.Empty

                If TbAuxiliar.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider,
                                  txt_Centro_Custo_Credito,
                                  "Nenhum Registro com este Código.",
                                  ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Centro_Custo_Credito.Text = TbAuxiliar.Fields("DS_CENTRO_CUSTO").Value
                    Provider_Erro(frm_Principal.ErrorProvider,
                                  txt_Centro_Custo_Credito,
                                  "",
                                  ErrorIconAlignment.MiddleLeft)
                End If

                TbAuxiliar.Close()

                TbAuxiliar = Nothing

            Else
                lbl_Centro_Custo_Credito.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider,
                              txt_Centro_Custo_Credito,
                              "",
                              ErrorIconAlignment.MiddleLeft)
            End If

        Catch
            Dim Ex As Exception = Err.GetException
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Centro_Custo_Credito_Click(sender As Object, e As EventArgs) Handles btn_Centro_Custo_Credito.Click

        Try
            Const sClass As String = "_Credito"

            frm_Nome = Me.Name & sClass

            ' Both cost centre buttons pass "frm_Centro_Custos" to the search. The suffix in
            ' frm_Nome tells credit from debit.
            Call Centra_Pesquisa(frm_PesqCentro_Custos,
                                 "frm_Centro_Custos",
                                 False,
                                 False)
        Catch
            Dim Ex As Exception = Err.GetException
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Centro_Custo_Debito_GotFocus(sender As Object, e As EventArgs) Handles txt_Centro_Custo_Debito.GotFocus

        Call ComFocus(Me, txt_Centro_Custo_Debito, "Código do Centro de Custo de Débito.", 0)

    End Sub
    Private Sub txt_Centro_Custo_Debito_LostFocus(sender As Object, e As EventArgs) Handles txt_Centro_Custo_Debito.LostFocus

        Call SemFocus(Me, txt_Centro_Custo_Debito, 1)

    End Sub

    Private Sub txt_Centro_Custo_Debito_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Centro_Custo_Debito.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Centro_Custo_Debito_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Centro_Custo_Debito.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Centro_Custo_Debito_Click(sender, e)
            End If

        Catch
            Dim Ex As Exception = Err.GetException
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Centro_Custo_Debito_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Centro_Custo_Debito.Validating

        Try

            If txt_Centro_Custo_Debito.Text = Nothing Then
                Provider_Erro(frm_Principal.ErrorProvider,
                              txt_Centro_Custo_Debito,
                              "Código do Centro Débito é Obrigatório.",
                              ErrorIconAlignment.MiddleLeft)

                lbl_Centro_Custo_Debito.Text = ""

                Exit Sub

            ElseIf txt_Centro_Custo_Debito.Text = txt_DescCampo Then
                Exit Sub

            ElseIf IsNumeric(txt_Centro_Custo_Debito.Text) = True Then
                'Aguarde ... Pesquisando Registro.		
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Centro Custo Débito."
                Application.DoEvents()

                Dim TbAuxiliar As New ADODB.Recordset
                Dim sSQL As String

                With TbAuxiliar
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                sSQL = "SELECT DS_CENTRO_CUSTO FROM DBO.SEL_CUSTOS_CENTRO_CUSTOS WHERE CD_CENTRO_CUSTO = " & txt_Centro_Custo_Debito.Text &
                    " AND CD_EMPRESA = " & Codigo_Empresa &
                    " AND X_TIPO = 0"

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                     Me.Name,
                                     0,
                                     TbAuxiliar,
                                     sSQL)

                sSQL = String.Empty

                If TbAuxiliar.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider,
                                  txt_Centro_Custo_Debito,
                                  "Nenhum Registro com este Código.",
                                  ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Centro_Custo_Debito.Text = TbAuxiliar.Fields("DS_CENTRO_CUSTO").Value
                    Provider_Erro(frm_Principal.ErrorProvider,
                                  txt_Centro_Custo_Debito,
                                  "",
                                  ErrorIconAlignment.MiddleLeft)
                End If

                TbAuxiliar.Close()

                TbAuxiliar = Nothing

            Else
                lbl_Centro_Custo_Debito.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider,
                              txt_Centro_Custo_Debito,
                              "",
                              ErrorIconAlignment.MiddleLeft)
            End If

        Catch
            Dim Ex As Exception = Err.GetException
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Centro_Custo_Debito_Click(sender As Object, e As EventArgs) Handles btn_Centro_Custo_Debito.Click

        Try
            Const sClass As String = "_Debito"

            frm_Nome = Me.Name & sClass

            Call Centra_Pesquisa(frm_PesqCentro_Custos,
                                 "frm_Centro_Custos",
                                 False,
                                 False)
        Catch
            Dim Ex As Exception = Err.GetException
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' The change history opens only for a stored row; frm_Nome identifies this form to the log
    ''' search.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click

        If IsNumeric(lbl_ID.Text) = True Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes,
                                 String.Empty,
                                 False,
                                 False)
        End If

    End Sub

#Region "Histórico Contábil"

    Private Sub txt_Historico_Contabil_GotFocus(sender As Object, e As EventArgs) Handles txt_Historico_Contabil.GotFocus

        Call ComFocus(Me, txt_Historico_Contabil, "Histórico Contábil.", 0)

    End Sub

    Private Sub txt_Historico_Contabil_LostFocus(sender As Object, e As EventArgs) Handles txt_Historico_Contabil.LostFocus

        Call SemFocus(Me, txt_Historico_Contabil, 1)

    End Sub

    Private Sub txt_Historico_Contabil_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Historico_Contabil.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Historico_Contabil_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Historico_Contabil.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Historico_Contabil_Click(sender, e)
            End If

        Catch
            Dim Ex As Exception = Err.GetException
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' The history code has no blank check, because it is optional unless
    ''' X_Gerar_Lancamento_Contabil is set. A valid, active code offers to save the item at once by
    ''' calling Gravar(0) inside validation.
    ''' </summary>
    Private Sub txt_Historico_Contabil_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Historico_Contabil.Validating

        Try

            If txt_Historico_Contabil.Text = txt_DescCampo Then
                Exit Sub

            ElseIf IsNumeric(txt_Historico_Contabil.Text) = True Then
                'Aguarde ... Pesquisando Registro.		
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Histórico Contábil."
                Application.DoEvents()

                Dim TbAuxiliar As New ADODB.Recordset
                Dim sSQL As String

                With TbAuxiliar
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                ' Only history codes with X_ATIVO = 1 are accepted, so an inactive code is marked
                ' as not found.
                sSQL = "SELECT DS_HISTORICO FROM DBO.SEL_CONTABIL_HISTORICO WHERE CD_HISTORICO = " & txt_Historico_Contabil.Text & " AND X_ATIVO = 1"

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                     Me.Name,
                                     0,
                                     TbAuxiliar,
                                     sSQL)

                sSQL = String.Empty

                If TbAuxiliar.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider,
                                  txt_Historico_Contabil,
                                  "Nenhum Registro com este Código.",
                                  ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Historico_Contabil.Text = TbAuxiliar.Fields("DS_HISTORICO").Value
                    Provider_Erro(frm_Principal.ErrorProvider,
                                  txt_Historico_Contabil,
                                  "",
                                  ErrorIconAlignment.MiddleLeft)

                    If MsgBox("Confirma Gravar o Item?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If

                End If

                TbAuxiliar.Close()

                TbAuxiliar = Nothing

            Else
                lbl_Historico_Contabil.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider,
                              txt_Historico_Contabil,
                              "",
                              ErrorIconAlignment.MiddleLeft)
            End If

        Catch
            Dim Ex As Exception = Err.GetException
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The generic search form receives this form's name both in frm_Nome and as its second
    ''' argument.
    ''' </summary>
    Private Sub btn_Historico_Contabil_Click(sender As Object, e As EventArgs) Handles btn_Historico_Contabil.Click

        Try
            Const sClass As String = "frm_Requisicao_Contabilizacao"

            frm_Nome = Me.Name

            Call Centra_Pesquisa(frm_PesqPadrao,
                                 sClass,
                                 False,
                                 False)
        Catch
            Dim Ex As Exception = Err.GetException
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

End Class
