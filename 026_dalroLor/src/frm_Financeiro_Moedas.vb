' Maintains currency records in TBL_FINANCEIRO_MOEDAS through ADODB recordsets. Every toolbar
' button sends its configured shortcut key with SendKeys, so all actions pass through the form's
' KeyDown handler and then reach Novo, Gravar, Localizar, Alterar, Excluir, Cancelar or Relatorio.
' The form keeps its mode in the buttons themselves: a disabled btn_Editar means the record is
' being created or edited, and a non-numeric lbl_Cod means the record has not been saved yet.
' TbMoeda is shared by Localizar, which positions it on the loaded row, and Gravar, which writes
' to that row. The global Codigo_Pesquisado carries the key into Localizar, and Load must fill
' TbPermissoes before any button logic reads it.
Imports ADODB
Imports nMivorioEmpresarial.Mivorio.Empresarial.Design
Imports Mivorio.Empresarial.Servico

Public Class frm_Financeiro_Moedas

    ''' <summary>
    ''' Shared editable recordset. Localizar reopens it on the record shown, and Gravar updates that
    ''' current row or appends a new one. Its connection and client cursor are set once in Load,
    ''' because the Open calls here pass no connection.
    ''' </summary>
    Dim TbMoeda As New ADODB.Recordset
    ''' <summary>
    ''' Permission row for this form and user, filled in Load by Get_Permissao_Usuario. Its
    ''' X_INCLUIR, X_EXCLUIR and X_ALTERAR flags decide which buttons and fields are enabled.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Snapshot of the screen values taken after a record is loaded. A ReDim to (0) gives length 1,
    ''' which the code treats as "no snapshot".
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    ''' <summary>
    ''' The previous snapshot of the same record. When it holds more than one item,
    ''' Controla_Botoes(4) compares it with the current one to log the changes.
    ''' </summary>
    Dim Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' Queries the permission view for this form's name and the logged user, then marks the title
    ''' read-only when include, delete and alter are all false. It has no Return statement, so it
    ''' yields the Byte default 0.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                ' The filter is built by concatenating the form name and the numeric user code
                ' directly into the SQL text.
                Dim vSql As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND " &
                                     "(CD_CODUSUARIO = " & Codigo_Usuario & ")"
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, vSql)

                vSql = String.Empty

                ' Read-only means all three flags are false. Any single true flag leaves the title
                ' unchanged.
                If TbPermissoes.Fields("X_INCLUIR").Value = False And
                   TbPermissoes.Fields("X_EXCLUIR").Value = False And
                   TbPermissoes.Fields("X_ALTERAR").Value = False Then

                    Me.Text = Me.Text & " - SOMENTE LEITURA"
                End If
            End With

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)       'Mensagem de Erro
        End Try
    End Function

    ''' <summary>
    ''' Assigns toolbar icons by fixed position in the main form's shared image list, so these
    ''' indices must match that list's order.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            bar_Menu.ImageList = frm_Principal.img_Menus
            btn_Novo.Image = frm_Principal.img_Menus.Images.Item(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images.Item(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images.Item(2)
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images.Item(3)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images.Item(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images.Item(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images.Item(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
            btn_Detalhamento.Image = frm_Principal.img_Menus.Images.Item(10)
            ' The history button uses index 96 of the same list, not the sequence used by the
            ' other buttons.
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images.Item(96)   'Log
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)       'Mensagem de Erro
        End Try
    End Sub

    ''' <summary>
    ''' Sets field and button states for a mode: 1 for a new record, 3 for editing, and 4 for
    ''' viewing a freshly loaded record. In mode 4 it also records the change log. A user with none
    ''' of the three permissions gets every field disabled and skips all mode handling.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' Read-only users jump straight to the end, so the snapshot and log step in case 4
            ' never runs for them.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
                GoTo CONTR_BOTOES_02
            End If

            ' Jumps to the label on the next line, which is the path every user with at least one
            ' permission takes.
            GoTo CONTR_BOTOES_01
            'Tratamento de Alteração
CONTR_BOTOES_01:
            Select Case Comando
                Case 1 'Novo
                    ' Clears the Banco Central description, because a new record starts with no
                    ' linked code.
                    lablMoedaBancoCentral.Text = ""
                    If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                        Call Habilita_Campo(1, Me)
                        btn_Salvar.Enabled = True
                        ' In new mode Excluir stays enabled so it can abandon the unsaved record;
                        ' Excluir asks "Cancelar Cadastro?" when lbl_Cod is not numeric.
                        btn_Excluir.Enabled = True
                    Else
                        Call Habilita_Campo(2, Me)
                        btn_Salvar.Enabled = False
                        btn_Excluir.Enabled = False
                    End If

                    ' Both snapshots are reset, so the first load after a save starts a fresh
                    ' comparison instead of diffing against another record.
                    ReDim Vetor_Dados_Atual(0)
                    ReDim Vetor_Dados_Anterior(0)

                    btn_Novo.Enabled = False
                    btn_Editar.Enabled = False
                    btn_Cancelar.Enabled = True
                    ' txt_Codigo shows the value Busca_MaxItem returns for CD_MOEDA. The real key
                    ' is only known after saving, through Busca_Identity in Gravar.
                    txt_Codigo.Text = Busca_MaxItem("CD_MOEDA", "TBL_FINANCEIRO_MOEDAS", "")
                    frm_Principal.ErrorProvider.Clear()

                    ' Default for new records: the commission combo starts at index 1, which
                    ' Gravar stores as X_GERA_COMISSAO_REC = 1.
                    cmb_Gera_Comissao_Rec.SelectedIndex = 1

                Case 3 'Alterar
                    ' Without alter permission this case changes nothing, so the form stays in
                    ' view mode.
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

                ' View mode: fields are locked, and btn_Editar is re-enabled when allowed. A
                ' re-enabled btn_Editar is the signal other methods read as "nothing pending to
                ' save".
                Case 4 'Cancelar
                    Call Habilita_Campo(2, Me)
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

                    'Tratamento de Log de Alteração
                    Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me) 'Carrega vetor atual com dados da tela
                    If Vetor_Dados_Anterior.Length > 1 Then
                        Call Grava_Vetor_Dados_Tela(Me, "TBL_FINANCEIRO_MOEDAS", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                    End If
                    ' The current snapshot becomes the baseline for the next save of this record.
                    Vetor_Dados_Anterior = Vetor_Dados_Atual

            End Select

CONTR_BOTOES_02:
            ' Reached by every path, including the read-only jump, so the Banco Central label is
            ' shown in all modes.
            lablMoedaBancoCentral.Visible = True

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)       'Mensagem de Erro
        End Try
    End Sub

    ''' <summary>
    ''' Opens the report filtered on the current currency code. An unsaved record is saved first,
    ''' and the method stops if that save did not produce a numeric code. A record in edit mode
    ''' prompts to save before printing.
    ''' </summary>
    Private Sub Relatorio()
        Try
            '0-Verifica se o Cadastro está sendo Criado
            If IsNumeric(lbl_Cod.Text) = False Then
                Call Gravar(0)
                If IsNumeric(lbl_Cod.Text) = False Then
                    Exit Sub
                End If
            Else
                ' Only users who can alter are offered the save. A disabled btn_Editar means there
                ' are pending edits.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                            Call Gravar(0)
                        End If
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' Global selection formula read by the report engine. It restricts the report to the
            ' single CD_MOEDA in lbl_Cod.
            Ds_Formula_Relatorio = "{SEL_FINANCEIRO_MOEDAS.CD_MOEDA} = " & lbl_Cod.Text

            Call Centra_Relatorio("rel_Regiao.lay", "RELAÇÃO DE REGIÕES CADASTRADAS.", "Relatório de Regiões Cadastradas", Nothing, "", 0)

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)       'Mensagem de Erro
        End Try
    End Sub

    ''' <summary>
    ''' Switches to edit mode. The guard matters because the shortcut key reaches this method even
    ''' when the button is disabled.
    ''' </summary>
    Private Sub Alterar()
        Try
            If btn_Editar.Enabled = False Then Exit Sub

            Call Controla_Botoes(3)

            ' Focus moves to the name only if Controla_Botoes actually enabled the fields, which
            ' depends on the alter permission.
            If txt_Moeda.Enabled = True Then txt_Moeda.Focus()

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)       'Mensagem de Erro
        End Try
    End Sub

    ''' <summary>
    ''' Discards edits. A saved record is reloaded from the database through Localizar, and an
    ''' unsaved one is cleared back to new mode.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(lbl_Cod.Text) = True Then
                Codigo_Pesquisado = lbl_Cod.Text
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)       'Mensagem de Erro
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the saved record after a confirmation whose default is No, or abandons an unsaved
    ''' one. Either way the form ends in new mode through Novo(2).
    ''' </summary>
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(lbl_Cod.Text) = True Then
                ' vbDefaultButton2 makes No the default, so pressing Enter on the prompt keeps the
                ' record.
                If MsgBox("Confirma Exclusão da Moeda : " & txt_Moeda.Text & "?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
                Call Loading_Inicia(False)
                ' Deletes by primary key taken from lbl_Cod, which was checked as numeric just
                ' above.
                Call Deleta_Dados("TBL_FINANCEIRO_MOEDAS", "(CD_MOEDA = " & lbl_Cod.Text & ")")
            Else
                If MsgBox("Cancelar Cadastro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
            End If

            ' Comando 2 makes Novo close TbMoeda, so the recordset no longer sits on the deleted
            ' row.
            Call Novo(2)

            If txt_Moeda.Enabled = True Then txt_Moeda.Focus()

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)       'Mensagem de Erro
        End Try
    End Sub

    ''' <summary>
    ''' Validates and saves the form into TbMoeda, then reloads the record. Callers detect success
    ''' by btn_Salvar turning disabled or lbl_Cod becoming numeric, because a successful save ends
    ''' in Localizar and then Controla_Botoes(4).
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If btn_Salvar.Enabled = False Then Exit Sub

            ' The queued TAB is handled by the DoEvents below. It moves focus off the current
            ' control so that control's Validating handler sets or clears its error before the
            ' ErrorProvider check.
            SendKeys.Send("{TAB}")
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            If Trim(txt_Moeda.Text) = "" Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "Nome da Região é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            ' Any control still flagged in the shared ErrorProvider blocks the save and receives
            ' focus.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbOKOnly + vbExclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Call Loading_Inicia(False)
            With TbMoeda
                ' When Localizar has not opened the recordset, as for a new record, it is opened
                ' with a CD_MOEDA = 0 filter only to get the table's columns for AddNew.
                If .State = ADODB.ObjectStateEnum.adStateClosed Then
                    Dim vSql As String = "SELECT * FROM DBO.TBL_FINANCEIRO_MOEDAS WHERE (CD_MOEDA = 0)"
                    .Open(vSql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                    vSql = String.Empty
                End If

                ' A non-numeric lbl_Cod means a new row, which gets the creating user. Otherwise
                ' the row TbMoeda is currently positioned on is overwritten, so Localizar must
                ' have loaded this same record.
                If IsNumeric(lbl_Cod.Text) = False Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("DS_MOEDA").Value = txt_Moeda.Text
                If IsDBNull(txt_Moeda_Singular.Text) = False Then
                    .Fields("DS_MOEDA_SINGULAR").Value = txt_Moeda_Singular.Text
                Else
                    .Fields("DS_MOEDA_SINGULAR").Value = DBNull.Value
                End If
                ' Combo positions are stored as the flag values, and Localizar sets them back with
                ' Convert.ToInt32. The combo item order must therefore match the stored numbers,
                ' for example index 0 for value 0.
                .Fields("X_CHEQUE").Value = cmb_Cheque.SelectedIndex
                .Fields("X_ABRIR_CHEQUE_CONTAS_APAGAR").Value = cmb_Abrir_Cheque_CP.SelectedIndex
                .Fields("X_GERA_COMISSAO_REC").Value = cmb_Gera_Comissao_Rec.SelectedIndex
                .Fields("X_MOVIMENTA_LIMITE_CREDITO").Value = cmb_Movimenta_Limite_Credito.SelectedIndex
                ' An empty text is stored as NULL. Any other text is stored as typed; KeyPress
                ' limits it to what Numeros allows.
                .Fields("CD_MOEDA_BANCO_CENTRAL").Value = If(txtMoedaBancoCentral.Text = "", DBNull.Value, txtMoedaBancoCentral.Text)
                ' The update time comes from the database server, not from the local clock.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            If IsNumeric(lbl_Cod.Text) = False Then
                ' For a new record the generated key is read back from the table's identity right
                ' after Update.
                lbl_Cod.Text = Busca_Identity("TBL_FINANCEIRO_MOEDAS")
            End If

            ' Reloading puts the form in view mode and refreshes the values the database fills,
            ' such as dates and login names. It also writes the change log.
            Codigo_Pesquisado = lbl_Cod.Text
            Call Localizar()

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' State 1 is adStateOpen. Pending field edits on a valid current row are discarded so
            ' the recordset does not keep a half-written row.
            If TbMoeda.State = 1 AndAlso Not TbMoeda.BOF AndAlso Not TbMoeda.EOF Then TbMoeda.CancelUpdate()
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)       'Mensagem de Erro
        End Try
    End Sub

    ''' <summary>
    ''' Loads the record whose key is in Codigo_Pesquisado into the form and leaves TbMoeda open and
    ''' editable on it. A zero key does nothing.
    ''' </summary>
    Private Sub Localizar()
        Try
            If Codigo_Pesquisado = 0 Then Exit Sub
            ' Loading a different record drops the old snapshot, so the change log never compares
            ' two different currencies.
            If lbl_Cod.Text <> CStr(Codigo_Pesquisado) Then ReDim Vetor_Dados_Anterior(0)

            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Call Loading_Inicia(False)
            With TbMoeda
                Dim vSql As String = ""
                ' The previous record is closed first, so TbMoeda holds only the row being shown.
                If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()
                vSql = "SELECT * FROM DBO.SEL_FINANCEIRO_MOEDAS WHERE (CD_MOEDA = " & Codigo_Pesquisado & ")"
                ' A dynamic, optimistic cursor keeps the row updatable for a later Gravar. No
                ' connection is passed, so the one set in Load is used.
                .Open(vSql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                ' Clears the global key so a later Shown or search does not reload this record by
                ' accident.
                Codigo_Pesquisado = 0
                vSql = String.Empty

                ' When no row matches, the form is left as it was and the button states are not
                ' changed.
                If .RecordCount <= 0 Then
                    Call Loading_Fim(False)
                    Exit Sub
                End If

                If IsNumeric(.Fields("CD_MOEDA").Value) = True Then lbl_Cod.Text = .Fields("CD_MOEDA").Value

                ' A linked Banco Central code also fills the description label through
                ' BuscarDadosMoedaBancoCentral. Without a code the label is cleared.
                If IsNumeric(.Fields("CD_MOEDA_BANCO_CENTRAL").Value) = True Then
                    txtMoedaBancoCentral.Text = .Fields("CD_MOEDA_BANCO_CENTRAL").Value
                    BuscarDadosMoedaBancoCentral(txtMoedaBancoCentral.Text)
                Else
                    lablMoedaBancoCentral.Text = ""
                End If

                If IsNumeric(.Fields("CD_MOEDA").Value) = True Then txt_Codigo.Text = .Fields("CD_MOEDA").Value
                If IsDBNull(.Fields("DS_MOEDA").Value) = False Then txt_Moeda.Text = .Fields("DS_MOEDA").Value
                If IsDBNull(.Fields("DS_MOEDA_SINGULAR").Value) = False Then txt_Moeda_Singular.Text = .Fields("DS_MOEDA_SINGULAR").Value
                '--------------Datas Gerais-------------
                If IsDate(.Fields("DT_CADASTRO").Value) = True Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) = True Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                ' A NULL in any of these flag columns makes Convert.ToInt32 throw, so the error
                ' handler runs before Controla_Botoes(4) is reached.
                cmb_Cheque.SelectedIndex = Convert.ToInt32(.Fields("X_CHEQUE").Value)
                cmb_Abrir_Cheque_CP.SelectedIndex = Convert.ToInt32(.Fields("X_ABRIR_CHEQUE_CONTAS_APAGAR").Value)
                cmb_Gera_Comissao_Rec.SelectedIndex = Convert.ToInt32(.Fields("X_GERA_COMISSAO_REC").Value)
                cmb_Movimenta_Limite_Credito.SelectedIndex = Convert.ToInt32(.Fields("X_MOVIMENTA_LIMITE_CREDITO").Value)

                'Busca Relacionamentos
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                ' Login names of the creator and the last editor come from the
                ' SEL_FINANCEIRO_MOEDAS view, not from the table.
                If IsDBNull(.Fields("DS_LOGIN").Value) = False Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If IsDBNull(.Fields("DS_LOGINAT").Value) = False Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
            End With

            ' Moves to view mode and, when the same record was loaded before, logs the edits just
            ' saved.
            Call Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)       'Mensagem de Erro
        End Try
    End Sub

    ''' <summary>
    ''' Resets the form to an empty new record. Comando 0 comes from the button, key or Load and is
    ''' guarded by btn_Novo. Comando 2 comes from Excluir and skips the save prompt.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then 'Veio do Botão Novo
                If btn_Novo.Enabled = False Then Exit Sub
                ' A disabled btn_Editar means unsaved edits, so the user is asked to save first.
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Call Gravar(0)
                        ' Still-enabled Salvar means Gravar failed validation. The form stays on
                        ' the record so the user can correct it.
                        If btn_Salvar.Enabled = True Then Exit Sub
                    End If
                End If
            End If

            If Comando = 2 Then
                ' Closing TbMoeda here makes the next Gravar reopen a fresh column-only recordset
                ' for AddNew.
                If TbMoeda.State = 1 Then TbMoeda.Close()
            End If

            Call Type_Cast(Me)
            ' Controla_Botoes(1) resets both snapshots and fills the suggested code.
            Call Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)       'Mensagem de Erro
        End Try
    End Sub

    ''' <summary>
    ''' Closes and releases both recordsets, then hands the form to Libera_Form.
    ''' </summary>
    Private Sub frm_Financeiro_Moedas_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbMoeda.State = 1 Then TbMoeda.Close()
            TbMoeda = Nothing
            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing
            Call Libera_Form(Me)
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)       'Mensagem de Erro
        End Try
    End Sub

    ''' <summary>
    ''' For users who can alter, an unsaved record triggers a Yes/No/Cancel prompt whose default is
    ''' Cancel. The close is then blocked if validation errors remain, so a failed save keeps the
    ''' form open.
    ''' </summary>
    Private Sub frm_Financeiro_Moedas_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            'Se tiver Permissão de Alterar Verifica se Foram Feitas Alterações e é Preciso Salvar --------------
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", vbQuestion + vbYesNoCancel + vbDefaultButton3, My.Application.Info.Title)
                        Case vbCancel
                            ' Cancel keeps the form open without saving.
                            e.Cancel = True
                            Exit Sub
                        Case vbYes
                            Call Gravar(0)
                        Case vbNo
                            ' No clears the errors so the ErrorProvider check below does not block
                            ' the close.
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()
                    End Select
                End If
                ' After Yes, a save that failed validation leaves errors set, so the close is
                ' cancelled. The same check also runs when nothing was pending.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)       'Mensagem de Erro
        End Try
    End Sub

    ''' <summary>
    ''' Central dispatcher for all actions. Each configured key without Shift runs one action and
    ''' exits, and the toolbar buttons reach here by sending the same keys.
    ''' </summary>
    Private Sub frm_Financeiro_Moedas_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            'Novo
            If e.KeyCode = Cd_Novo And e.Shift = False Then
                e.Handled = False
                Call Novo(0)
                If txt_Moeda.Enabled = True Then txt_Moeda.Focus()
                Exit Sub
            End If

            'Salvar
            If e.KeyCode = Cd_Salvar And e.Shift = False Then
                e.Handled = False
                Call Gravar(0)
                Exit Sub
            End If

            'Pesquisar
            If e.KeyCode = Cd_Pesquisar And e.Shift = False Then
                e.Handled = False

                'Verifica se Deseja Salvar
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        ' The save prompt before searching is shown only when Verifica_Localizar
                        ' returns True for the current code.
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_FINANCEIRO_MOEDAS", "CD_MOEDA", 0) = True Then
                            If MsgBox("Salvar Registro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbYes Then
                                Call Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If

                ' Unresolved validation errors stop the search, so the user cannot leave a record
                ' with invalid fields.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then Exit Sub

                ' The search form reads frm_Nome, here the form name plus "_Moeda", and sets
                ' Codigo_Pesquisado. If nothing is chosen the key stays 0 and Localizar does
                ' nothing.
                frm_Nome = Me.Name & "_Moeda"
                Call Centra_Pesquisa(frm_PesqPadrao, "frm_Financeiro_Moedas", False, False)
                Call Localizar()

                Exit Sub
            End If

            'Imprimir
            If e.KeyCode = Cd_Imprimir And e.Shift = False Then
                e.Handled = False
                Call Relatorio()
                Exit Sub
            End If

            'Editar
            If e.KeyCode = Cd_Editar And e.Shift = False Then
                e.Handled = False
                Call Alterar()
                Exit Sub
            End If

            'Excluir
            If e.KeyCode = Cd_Excluir And e.Shift = False Then
                e.Handled = False
                Call Excluir()
                Exit Sub
            End If

            'Cancelar
            If e.KeyCode = Cd_Cancelar And e.Shift = False Then
                e.Handled = False
                ' Focus is moved before cancelling, so Cancelar runs after the name field has
                ' received focus.
                If txt_Moeda.Enabled = True Then txt_Moeda.Focus()
                Call Cancelar()
                Exit Sub
            End If

            'InfoTab
            If e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_FINANCEIRO_MOEDAS", "SEL_FINANCEIRO_MOEDAS")
                Exit Sub
            End If

            'Sair
            If e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                ' Closing goes through FormClosing, which may cancel it when there are unsaved
                ' edits.
                Me.Close()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)       'Mensagem de Erro
        End Try
    End Sub

    Private Sub frm_Financeiro_Moedas_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Passes every key press to Enter_Tab, the shared keyboard handler of the project.
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)       'Mensagem de Erro
        End Try
    End Sub

    ''' <summary>
    ''' Order matters here. Permissions load first because Novo(0) calls Controla_Botoes, which
    ''' reads TbPermissoes. TbMoeda's connection is set before any Open. The form then starts empty
    ''' in new mode.
    ''' </summary>
    Private Sub frm_Financeiro_Moedas_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)

            With TbMoeda
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Call Novo(0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)       'Mensagem de Erro
        End Try
    End Sub

    Private Sub txt_Moeda_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Moeda.GotFocus
        ' Shows the help text for the plural name while the field has focus.
        Call ComFocus(Me, txt_Moeda, "Nome da Moeda no Plural.", 0)
    End Sub
    Private Sub txt_Moeda_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Moeda.LostFocus
        Call SemFocus(Me, txt_Moeda, 1)
    End Sub
    Private Sub txt_Moeda_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Moeda.KeyPress
        ' Each typed character is passed through Letras before it is accepted.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    ''' <summary>
    ''' Flags an empty plural name in the shared ErrorProvider and clears the flag otherwise. Gravar
    ''' relies on this flag to block the save.
    ''' </summary>
    Private Sub txt_Moeda_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Moeda.Validating
        Try
            ' No check is done when the text equals txt_DescCampo.
            If txt_Moeda.Text = txt_DescCampo Then Exit Sub

            If Trim(txt_Moeda.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "Nome da Moeda no Plural é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                ' An empty message removes any earlier error icon from this field.
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)       'Mensagem de Erro
        End Try
    End Sub
    'Menus
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            ' Sends the key configured for this action, so the click runs exactly the same path as
            ' pressing the shortcut in KeyDown.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)       'Mensagem de Erro
        End Try
    End Sub
    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)       'Mensagem de Erro
        End Try
    End Sub
    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)       'Mensagem de Erro
        End Try
    End Sub
    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            ' Records which form called the search before sending the search key.
            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)       'Mensagem de Erro
        End Try
    End Sub
    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)       'Mensagem de Erro
        End Try
    End Sub
    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)       'Mensagem de Erro
        End Try
    End Sub
    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)       'Mensagem de Erro
        End Try
    End Sub
    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)       'Mensagem de Erro
        End Try
    End Sub
    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)       'Mensagem de Erro
        End Try
    End Sub
    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)       'Mensagem de Erro
        End Try
    End Sub

    Private Sub txt_Moeda_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Moeda.TextChanged

    End Sub

    ''' <summary>
    ''' When another form opened this one with frm_Nome set to "CHAMOU_CADASTRO" and a key preset,
    ''' the record is loaded after Load has reset the form.
    ''' </summary>
    Private Sub frm_Financeiro_Moedas_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then Call Localizar()
            End Select

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)       'Mensagem de Erro
        End Try
    End Sub


    Private Sub txt_Moeda_Singular_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Moeda_Singular.GotFocus
        Call ComFocus(Me, txt_Moeda_Singular, "Nome da Moeda no Singular.", 0)
    End Sub
    Private Sub txt_Moeda_Singular_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Moeda_Singular.LostFocus
        Call SemFocus(Me, txt_Moeda_Singular, 1)
    End Sub

    ''' <summary>
    ''' Opens the quotation detail form for this currency. As in Relatorio, an unsaved record is
    ''' saved first and the method stops without a key; afterwards the record is reloaded to show
    ''' any changes.
    ''' </summary>
    Private Sub btn_Detalhamento_Cotacao_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Detalhamento_Cotacao.Click
        Try
            If IsNumeric(lbl_Cod.Text) = False Then
                Call Gravar(0)
                If IsNumeric(lbl_Cod.Text) = False Then
                    Exit Sub
                End If
            Else
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                            Call Gravar(0)
                        End If
                    End If
                End If
            End If

            Call Centra_Detalhamento(frm_Financeiro_Moedas_Cotacao, 0)

            ' lbl_Cod is numeric here, because the unsaved case returned above when the save
            ' failed.
            Codigo_Pesquisado = lbl_Cod.Text
            Call Localizar()
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)       'Mensagem de Erro
        End Try
    End Sub
    ''' <summary>
    ''' The history log needs a saved record, so nothing opens while lbl_Cod is not numeric.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(lbl_Cod.Text) = True Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    Private Sub txt_Codigo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.GotFocus
        Call ComFocus(Me, txt_Codigo, "Código para Pesquisar.", 0)
    End Sub
    ''' <summary>
    ''' Shared by the code and Banco Central fields. Each character goes through Numeros, so these
    ''' fields accept only what Numeros lets through.
    ''' </summary>
    Private Sub txt_Codigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Codigo.KeyPress, txtMoedaBancoCentral.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Codigo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.LostFocus
        Call SemFocus(Me, txt_Codigo, 1)
    End Sub
    ''' <summary>
    ''' The code field is only for lookup. An existing code loads that record, and an unknown code
    ''' shows a notice, clears the field and starts a new record.
    ''' </summary>
    Private Sub txt_Codigo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating
        Try
            If txt_Codigo.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Codigo.Text) = True Then
                ' A local recordset is used so the check does not move TbMoeda off the record
                ' currently shown.
                Dim TbLocal As New ADODB.Recordset
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                Application.DoEvents()

                Dim vSql As String
                With TbLocal
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    vSql = "SELECT CD_MOEDA FROM DBO.TBL_FINANCEIRO_MOEDAS WHERE (CD_MOEDA = " & txt_Codigo.Text & ")"
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbLocal, vSql)
                    vSql = String.Empty
                    If .RecordCount > 0 Then
                        ' The key is taken from the found row and handed to Localizar through the
                        ' global.
                        Codigo_Pesquisado = .Fields("CD_MOEDA").Value
                        Call Localizar()
                    Else
                        MsgBox("Nenhum Registro Localizado!" & Chr(13) & Chr(10) & "O Código Digitado é Utilizado Apenas para Pesquisa.", vbOKOnly Or vbExclamation, My.Application.Info.Title)
                        If txt_Moeda.Enabled = True Then txt_Moeda.Focus()
                        txt_Codigo.Text = ""
                        Call Novo(0)
                    End If
                    .Close()
                End With

                ' The local recordset is closed above and released here. On the non-numeric path
                ' it is never created.
                TbLocal = Nothing
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)       'Mensagem de Erro
        End Try
    End Sub


    ''' <summary>
    ''' Opens the shared multi-selection search over the currency table and returns whatever the
    ''' dialog puts in codigoSelecionados after it closes.
    ''' </summary>
    Function ChamarFormularioPesquisa() As String
        frm_Nome = Me.Name
        ' The global key is zeroed so a value left over from this form cannot be mistaken for a
        ' selection.
        Codigo_Pesquisado = 0
        Dim parametro As New ParametrosPesquisa
        parametro.tituloFormulario = "Pesquisa de Empresas"

        parametro.AdicionarColunaGrid("Código", "CD_MOEDA", False, 160, True, False, DataGridViewContentAlignment.NotSet)
        parametro.AdicionarColunaGrid("Descrição", "DS_MOEDA", True, 400, True, True, DataGridViewContentAlignment.NotSet)

        parametro.tabelaPesquisa = "TBL_FINANCEIRO_MOEDAS"
        parametro.sqlPesquisa = "SELECT CD_MOEDA, DS_MOEDA FROM TBL_FINANCEIRO_MOEDAS"
        parametro.habilitaMultSelecao = True
        Dim frm As New frmPesquisaPadraoPraticagem(parametro, 0)
        frm.ShowDialog()
        Return frm.codigoSelecionados
    End Function

    ''' <summary>
    ''' Fills the Banco Central description label for the given code. The label text is built by SQL
    ''' as name, last quotation and its date, with '0,00' and empty text when those are NULL. With
    ''' no code the field's error and the label are cleared.
    ''' </summary>
    Private Sub BuscarDadosMoedaBancoCentral(codigo As Integer)
        ' Text that is not empty or a positive code both lead to a lookup. For example, text ""
        ' and code 0 take the clearing branch.
        If txtMoedaBancoCentral.Text <> "" Or codigo > 0 Then
            Call FuncoesPraticagem.BuscaNomePesquisaSecundaria(
                codigo,
                "TBL_FINANCEIRO_MOEDAS_BANCO_CENTRAL",
                lablMoedaBancoCentral,
                txtMoedaBancoCentral, "(DS_MOEDA+' | Última Cotação : R$'+ISNULL(CONVERT(VARCHAR,VL_ULTIMA_COTACAO),'0,00')+' |Data Última Cotação: '+ISNULL(FORMAT(DT_ULTIMA_COTACAO,'dd/MM/yyyy'),''))", "CD_MOEDA_BANCO_CENTRAL", "", True, False)
            lablMoedaBancoCentral.Visible = True
        Else
            Call Provider_Erro(frm_Principal.ErrorProvider, txtMoedaBancoCentral, "", ErrorIconAlignment.MiddleLeft)
            lablMoedaBancoCentral.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Before the search opens, FinanceiroMoeda.CadastrarTodasMoedas runs for the current user. The
    ''' Banco Central search then runs with quotations shown as 0 when NULL.
    ''' </summary>
    Private Sub btnMoedaBancoCentral_Click(sender As Object, e As EventArgs) Handles btnMoedaBancoCentral.Click
        frm_Nome = Me.Name
        Codigo_Pesquisado = 0
        Call New FinanceiroMoeda(Codigo_Usuario).CadastrarTodasMoedas()
        Dim parametro As New ParametrosPesquisa
        parametro.tituloFormulario = "Pesquisa de Moedas Banco Central"

        parametro.AdicionarColunaGrid("Código", "CD_MOEDA_BANCO_CENTRAL", False, 160, True, False, DataGridViewContentAlignment.NotSet)
        parametro.AdicionarColunaGrid("Sigla", "DS_SIGRA", False, 100, True, True, DataGridViewContentAlignment.NotSet)
        parametro.AdicionarColunaGrid("Descrição", "DS_MOEDA", True, 400, True, True, DataGridViewContentAlignment.NotSet)
        parametro.AdicionarColunaGrid("Pais", "DS_PAIS", False, 250, True, True, DataGridViewContentAlignment.NotSet)
        parametro.AdicionarColunaGrid("Cotação", "VL_ULTIMA_COTACAO", False, 250, True, False, DataGridViewContentAlignment.NotSet)

        parametro.tabelaPesquisa = "TBL_FINANCEIRO_MOEDAS_BANCO_CENTRAL"
        parametro.sqlPesquisa = "SELECT CD_MOEDA_BANCO_CENTRAL,DS_MOEDA,DS_SIGRA,DS_PAIS, ISNULL(VL_ULTIMA_COTACAO,0) as VL_ULTIMA_COTACAO" & vbCrLf &
                                "                                   FROM TBL_FINANCEIRO_MOEDAS_BANCO_CENTRAL"
        Dim frm As New frmPesquisaPadraoPraticagem(parametro, 0)
        frm.ShowDialog()
        ' SelecionouRegistroPesquisa and Codigo_Pesquisado are set by the search form. Here the
        ' global holds a Banco Central code, not a CD_MOEDA, and it is passed straight to the
        ' description lookup.
        If SelecionouRegistroPesquisa Then
            Call BuscarDadosMoedaBancoCentral(Codigo_Pesquisado)
        End If
        txtMoedaBancoCentral.Focus()
    End Sub

    Private Sub txtMoedaBancoCentral_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtMoedaBancoCentral.Validating
        ' Blank or space-only text is passed as 0, which clears the label. Other text is converted
        ' to the Integer parameter, and KeyPress limits it to what Numeros allows.
        Call BuscarDadosMoedaBancoCentral(If(txtMoedaBancoCentral.Text.Trim <> "", txtMoedaBancoCentral.Text, 0))
    End Sub

    Private Sub txtMoedaBancoCentral_KeyDown(sender As Object, e As KeyEventArgs) Handles txtMoedaBancoCentral.KeyDown
        ' F5 opens the Banco Central search through the button's click, and Enter saves the whole
        ' form directly.
        If e.KeyCode = Keys.F5 Then
            btnMoedaBancoCentral.PerformClick()
        ElseIf e.KeyCode = Keys.Enter Then
            Call Gravar(0)
        End If
    End Sub
End Class
