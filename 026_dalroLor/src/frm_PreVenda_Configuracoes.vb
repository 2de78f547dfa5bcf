' Maintains the single pre-sale configuration row for a company and branch: the default customer,
' the default wallet and payment method, which pre-sale screen opens, and whether stock from other
' pre-sales is validated. Toolbar buttons only send their configured function key, so every action
' runs through the form's KeyDown handler, which dispatches to Novo, Gravar, Localizar, Alterar,
' Excluir, Cancelar and Relatorio. Two recordset fields carry the shared state. TbPermissoes is
' loaded at Load and decides which buttons and fields are enabled. TbConfiguracao_PreVenda holds
' the row on screen. Load starts the form in new mode; Shown then either loads the row for the
' logged-in company and branch or prefills those codes. Each lookup field checks its code against
' the database when focus leaves it and reports problems through the main form's ErrorProvider,
' which saving, searching and closing all check before going on.
Imports System.ComponentModel
Imports ADODB
Imports System.Reflection
Imports Mivorio.Empresarial.Design.Controles
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.BD
Public Class frm_PreVenda_Configuracoes

    ''' <summary>
    ''' The row on screen. Localizar opens it on the SEL view with a pessimistic lock and leaves it
    ''' open, so Gravar writes its fields straight into that row. Novo with command 0 or 2 closes
    ''' it, and Gravar then opens an empty set on the table to append into.
    ''' </summary>
    Dim TbConfiguracao_PreVenda As New ADODB.Recordset
    ''' <summary>
    ''' The permission row for this form and user, filled at Load by
    ''' Procedures.Get_Permissao_Usuario. Its X_INCLUIR, X_ALTERAR and X_EXCLUIR flags are read as
    ''' the current row by button control, saving, searching and closing, so it must be open before
    ''' any of those run.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Snapshot of the screen's control values, taken by Controla_Botoes(4) after each load or save
    ''' and compared with the previous snapshot to write the change log.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    ''' <summary>
    ''' Baseline snapshot from the previous load or save. It is shrunk to a single element on a new
    ''' record, so a length above 1 means a real baseline exists.
    ''' </summary>
    Dim Vetor_Dados_Anterior(0) As String
    ''' <summary>
    ''' Read once at Load from the system defaults table, with False as the fallback. When True, the
    ''' payment-method and wallet checks use SQL built by ValidarFiliaisFormaPagamento and
    ''' ValidarFiliaisCarteira instead of the fixed queries below.
    ''' </summary>
    Dim validarFiliaisCarteiraPagamento As Boolean = False

#Region "Rotinas de Funções"

    'Rotina criada para buscar as permissôes pré-definidas para o grupo.
    'Estes dados serão usados para controlar o menu.
    Private Function Get_Permissao_User_OLD() As Byte

        Try

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            With TbPermissoes

                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                ' Filters the permissions view by this form's Name and the current user's code.
                ' The recordset stays open in the shared field so that later flag checks read this
                ' row.
                Dim SQL As String = "SELECT * " & _
                                    "FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS " & _
                                    "WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

                Call Procedures.Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, SQL)
                SQL = String.Empty

                ' The read-only suffix is added only when all three rights are False; a user with
                ' any one of them keeps the normal caption.
                If TbPermissoes!X_INCLUIR = False And _
                   TbPermissoes!X_EXCLUIR = False And _
                   TbPermissoes!X_ALTERAR = False Then

                    Me.Text = Me.Text & " - SOMENTE LEITURA"

                End If

            End With

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Function

    'Carrega as imagens do Menu
    Private Sub Carrega_Imagens()

        Try

            'Carregando Imagens do Menu
            bar_Menu.ImageList = frm_Principal.img_Menus
            ' Icons are picked by position in the main form's shared image list, so reordering
            ' that list changes which icon each button shows.
            btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    'Controla o botões e os campos da tela    
    Private Sub Controla_Botoes(ByVal Comando As Byte)

        Try

            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' A user with none of the three rights gets locked fields and all edit buttons
            ' switched off whatever Comando is, so the Select below never runs for them.
            If TbPermissoes!X_INCLUIR = False And _
               TbPermissoes!X_EXCLUIR = False And _
               TbPermissoes!X_ALTERAR = False Then

                Call Procedures.Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

            Else

                ' Comando 1 is a new record, 3 is editing, and 4 is the browse state after a save
                ' or search. Any other value changes nothing here except the status text.
                Select Case Comando

                    'Novo Cadastro
                    Case 1

                        If TbPermissoes!X_INCLUIR = True Then

                            ' Throughout this method, Habilita_Campo(1) goes with Save enabled and
                            ' Habilita_Campo(2) with Save disabled.
                            Call Procedures.Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            ' Delete stays enabled on a new record because Excluir, when no code
                            ' exists yet, only offers to cancel the unsaved entry.
                            btn_Excluir.Enabled = True

                        Else

                            Call Procedures.Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False

                        End If

                        'Limpando o Type Cast
                        ReDim Vetor_Dados_Atual(0)
                        ' Shrinking the baseline to one element makes the Length > 1 test in case
                        ' 4 false. As a result, the first save of a new record writes no change
                        ' log.
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        frm_Principal.ErrorProvider.Clear()

                        'Editar Cadastro
                    Case 3

                        ' Without alter rights this case does nothing, and the form stays in its
                        ' browse state.
                        If TbPermissoes!X_ALTERAR = True Then

                            Call Procedures.Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False

                            If TbPermissoes!X_EXCLUIR = True Then

                                btn_Excluir.Enabled = True

                            Else

                                btn_Excluir.Enabled = False

                            End If

                            btn_Cancelar.Enabled = True

                        End If

                        'Salvar / Pesquisa
                    Case 4

                        ' After a save or search the fields are locked and Save, Delete and Cancel
                        ' are turned off. Novo and Editar follow the include and alter rights.
                        Call Procedures.Habilita_Campo(2, Me)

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

                        'Seta o Vetor com os Dados Atuais dos Controles na Tela
                        Vetor_Dados_Atual = Procedures.Carrega_Vetor_Dados_Tela(Me)

                        'Verifica se o Vetor de Dados Anterior está Preenchido. Somente Faz LOG se Já Tiver Feito Alguma Modificação
                        If Vetor_Dados_Anterior.Length > 1 Then

                            ' The log is keyed by the code in lbl_Cod. For example, after loading
                            ' record 5 the baseline holds the loaded values, so saving an edit
                            ' logs the differences between that baseline and the new values.
                            Call Procedures.Grava_Vetor_Dados_Tela(Me, "TBL_CONFIGURACOES_PDV_PRE_VENDA", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)

                        End If

                        ' The current snapshot becomes the baseline for the next save or reload.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select

            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    'Relatório
    Private Sub Relatorio()

        Try

            ' A record that has no code yet is saved first. If validation stops that save, lbl_Cod
            ' is still not numeric and no report is printed.
            If IsNumeric(lbl_Cod.Text) = False Then

                Call Gravar(0)

                If IsNumeric(lbl_Cod.Text) = False Then

                    Exit Sub

                End If

            ElseIf TbPermissoes!X_ALTERAR = True Then

                ' A user with alter rights who is mid-edit (Editar disabled) is offered a save
                ' first. Declining prints the values stored in the database, not the ones on
                ' screen.
                If btn_Editar.Enabled = False Then

                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then

                        Call Gravar(0)

                    End If

                End If

            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            ' The print-settings form is shown before the report is set up.
            Call Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' Shared selection formula that limits the report to the shown configuration. For
            ' example, code 7 gives "{SEL_CONFIGURACOES_PDV_PRE_VENDA.CD_CONFIGURACAO} = 7".
            Ds_Formula_Relatorio = "{SEL_CONFIGURACOES_PDV_PRE_VENDA.CD_CONFIGURACAO} = " & lbl_Cod.Text

            Call Procedures.Centra_Relatorio("rel_Configuracoes_PreVenda.lay", "RELAÇÃO DA CONFIGURAÇÃO DE PRÉ-VENDA.", "Relatório de Configurações de Pré-Venda", Nothing, "", 0)

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    'Alteracao
    Private Sub Alterar()

        Try

            ' A disabled Editar means the form is already in new or edit mode, or the user has no
            ' alter right, so the key press is ignored.
            If btn_Editar.Enabled = False Then

                Exit Sub

            End If

            Call Controla_Botoes(3)

            ' Focus is set only when the field is enabled, that is, when Controla_Botoes(3)
            ' actually unlocked the fields.
            If txt_Empresa.Enabled = True Then

                txt_Empresa.Focus()

            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    'Cancelar
    Private Sub Cancelar()

        Try

            ' A saved record is reloaded from the database, which discards the edits. An unsaved
            ' entry is cleared and stays in new mode.
            If IsNumeric(lbl_Cod.Text) = True Then

                ' Codigo_Pesquisado is the shared value that Localizar reads and then resets to 0.
                Codigo_Pesquisado = lbl_Cod.Text
                Call Localizar()

            Else

                Call Procedures.Type_Cast(Me)
                Call Controla_Botoes(1)

            End If

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    'Excluir
    Private Sub Excluir()

        Try

            ' Delete is only enabled in new or edit mode, and only with the matching rights.
            If btn_Excluir.Enabled = False Then

                Exit Sub

            End If

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            ' With a code, the row is deleted after a confirmation that defaults to No. Without a
            ' code, nothing is deleted; the user is only asked whether to drop the unsaved entry.
            If IsNumeric(lbl_Cod.Text) = True Then

                If MsgBox("Confirma Exclusão da Configuração : " & lbl_Cod.Text & "?", vbYesNo + vbQuestion + vbDefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then

                    Exit Sub

                End If

                Call Procedures.Loading_Inicia(False)
                Call Procedures.Deleta_Dados("TBL_CONFIGURACOES_PDV_PRE_VENDA", "(CD_CONFIGURACAO = " & lbl_Cod.Text & ")")

            ElseIf MsgBox("Cancelar Cadastro?", vbYesNo + vbQuestion + vbDefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then

                Exit Sub

            End If

            ' Novo(2) skips the save prompt and closes the configuration recordset, so the deleted
            ' row is never written to again.
            Call Novo(2)

            If txt_Empresa.Enabled = True Then

                txt_Empresa.Focus()

            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    'Rotina de Gravação
    Private Sub Gravar(ByVal Comando As Byte)

        Try

            ' Save is disabled outside new and edit mode, so the key press is ignored there.
            If btn_Salvar.Enabled = False Then

                Exit Sub

            End If

            'Da um TAB para que o Controle Atual perca o Foco e venha a Deflagrar as Devidas Validações.
            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' These checks only place error icons. The single Verifica_ErrorProvider test below
            ' also catches icons left by the fields' Validating handlers.
            If IsNumeric(txt_Empresa.Text) = False Then

                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Código da Empresa é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            End If

            If IsNumeric(txt_Filial.Text) = False Then

                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            End If

            If IsNumeric(txt_Cliente.Text) = False Then

                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente Padrão é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            End If

            ' Any pending error icon on the form stops the save, and focus moves to the field in
            ' error.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then

                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Procedures.Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)

                Exit Sub

            End If

            ' The duplicate check runs only on insert, enforcing one configuration per company and
            ' branch pair. Busca_Campo_Tabela returns a non-empty value when such a row exists.
            If IsNumeric(lbl_Cod.Text) = False Then

                frm_Principal.st_Status.Text = "Aguarde... Verificando se já Existe Configuração para a Filial."
                Application.DoEvents()

                If Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "CD_FILIAL", "TBL_CONFIGURACOES_PDV_PRE_VENDA", "CD_EMPRESA = " & txt_Empresa.Text & " AND CD_FILIAL = " & txt_Filial.Text, "", "") <> "" Then

                    MsgBox("Já Existe uma Configuração de Pré-Venda para a Filial Atual.", MsgBoxStyle.Critical, My.Application.Info.Title)

                    Exit Sub

                End If

            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Call Procedures.Loading_Inicia(False)

            'Gravação da Configuração
            With TbConfiguracao_PreVenda

                Dim SQL As String = ""

                ' State 0 (closed) happens after Novo. In that case the table is opened filtered
                ' on code 0 as a writable set for AddNew. When the recordset is open, it holds the
                ' row loaded by Localizar, and the assignments below update that row.
                If .State = 0 Then

                    SQL = "SELECT * " & _
                          "FROM DBO.TBL_CONFIGURACOES_PDV_PRE_VENDA " & _
                          "WHERE (CD_CONFIGURACAO = 0)"
                    .Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    SQL = String.Empty

                End If

                'Inserindo Novo Registro
                If IsNumeric(lbl_Cod.Text) = False Then

                    ' CD_USUARIO records the creator only on insert, while CD_USUARIOAT is
                    ' overwritten on every save.
                    .AddNew()
                    !CD_USUARIO = Codigo_Usuario

                End If

                !CD_USUARIOAT = Codigo_Usuario
                !CD_EMPRESA = txt_Empresa.Text
                !CD_FILIAL = txt_Filial.Text
                !CD_CLIENTE_PADRAO = txt_Cliente.Text

                !NR_TELA_PREVENDA_ABRIR = cmb_Abre_PreVendas.SelectedIndex
                ' Combo index 0 stores 1 and any other index stores 0. Localizar maps True back to
                ' index 0 and anything else to index 1.
                If cmbValidarEstoqueOutras.SelectedIndex = 0 Then

                    !X_VALIDA_ESTOQUE_OUTRAS_PREVENDA = 1

                Else

                    !X_VALIDA_ESTOQUE_OUTRAS_PREVENDA = 0

                End If

                ' Wallet and payment method are optional: an empty or non-numeric code is stored
                ' as NULL, unlike company, branch and customer, which were required above.
                If IsNumeric(txt_Carteira.Text) Then

                    !CD_CARTEIRA_PADRAO = txt_Carteira.Text

                Else

                    !CD_CARTEIRA_PADRAO = System.DBNull.Value

                End If

                If IsNumeric(txt_FrPagto.Text) Then

                    !CD_FORMA_PAGAMENTO_PADRAO = txt_FrPagto.Text

                Else

                    !CD_FORMA_PAGAMENTO_PADRAO = System.DBNull.Value

                End If

                !DT_ATUALIZACAO = Busca_DataHora_Servidor(4)

                ' If Update raises, the Catch below cancels the pending edit.
                .Update()

            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            'Busca a Identity para Apresentar o Número da Nova Configuração
            If IsNumeric(lbl_Cod.Text) = False Then

                ' A new record gets its code from the table's identity. Localizar then reloads it,
                ' so the descriptions, dates and buttons reflect what was stored.
                lbl_Cod.Text = Busca_Identity("TBL_CONFIGURACOES_PDV_PRE_VENDA")

            End If

            'Localizando Registro
            Codigo_Pesquisado = lbl_Cod.Text
            Call Localizar()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            ' The pending update is cancelled only when the recordset is open and on a row, so a
            ' failed save does not carry half-assigned fields into the next Update.
            If TbConfiguracao_PreVenda.State = 1 AndAlso Not TbConfiguracao_PreVenda.BOF AndAlso Not TbConfiguracao_PreVenda.EOF Then TbConfiguracao_PreVenda.CancelUpdate()
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    'Localizar Registro
    Private Sub Localizar()

        Try

            ' Codigo_Pesquisado is set by the caller (Cancelar, Gravar, Shown or the search form);
            ' 0 means nothing was chosen.
            If Codigo_Pesquisado = 0 Then

                Exit Sub

            End If

            ' The screen is cleared first, so any field that the loaded row leaves empty does not
            ' keep values from the previous record.
            Call Procedures.Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Call Procedures.Loading_Inicia(False)

            'Localizando Registro
            With TbConfiguracao_PreVenda

                Dim SQL As String = ""

                ' ADO raises an error when Open is called on a recordset that is already open, so
                ' any previous row is closed first.
                If .State = 1 Then .Close()
                SQL = "SELECT * " & _
                      "FROM DBO.SEL_CONFIGURACOES_PDV_PRE_VENDA " & _
                      "WHERE (CD_CONFIGURACAO = " & Codigo_Pesquisado & ")"

                .Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                ' Reset right away, so a later call without a new selection exits at the check
                ' above.
                Codigo_Pesquisado = 0
                SQL = String.Empty

                ' When no row matches, the screen stays cleared and the buttons are left
                ' unchanged.
                If .RecordCount <= 0 Then

                    Call Procedures.Loading_Fim(False)
                    Exit Sub

                End If

                If IsNumeric(.Fields("CD_CONFIGURACAO").Value) Then

                    lbl_Cod.Text = .Fields("CD_CONFIGURACAO").Value

                End If

                If IsNumeric(.Fields("CD_EMPRESA").Value) Then

                    txt_Empresa.Text = .Fields("CD_EMPRESA").Value

                End If

                If IsNumeric(.Fields("CD_FILIAL").Value) Then

                    txt_Filial.Text = .Fields("CD_FILIAL").Value

                End If

                If IsNumeric(.Fields("CD_CLIENTE_PADRAO").Value) Then

                    txt_Cliente.Text = .Fields("CD_CLIENTE_PADRAO").Value

                End If

                If IsDate(.Fields("DT_CADASTRO").Value) Then

                    lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value

                End If

                If IsDate(.Fields("DT_ATUALIZACAO").Value) = True Then

                    lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                End If

                ' The stored number is used directly as the combo index, matching how Gravar saves
                ' SelectedIndex.
                cmb_Abre_PreVendas.SelectedIndex = .Fields("NR_TELA_PREVENDA_ABRIR").Value

                ' Wallet and payment-method descriptions are copied only when their codes are
                ' present, because both are stored as NULL when left blank.
                If Not IsDBNull(.Fields("CD_CARTEIRA_PADRAO").Value) Then

                    txt_Carteira.Text = .Fields("CD_CARTEIRA_PADRAO").Value
                    lbl_Carteira.Text = .Fields("DS_CARTEIRA_PADRAO").Value

                End If

                If Not IsDBNull(.Fields("CD_FORMA_PAGAMENTO_PADRAO").Value) Then

                    txt_FrPagto.Text = .Fields("CD_FORMA_PAGAMENTO_PADRAO").Value
                    lbl_FrPagto.Text = .Fields("DS_FORMA_PAGAMENTO_PADRAO").Value

                End If

                If .Fields("X_VALIDA_ESTOQUE_OUTRAS_PREVENDA").Value = True Then

                    cmbValidarEstoqueOutras.SelectedIndex = 0

                Else

                    cmbValidarEstoqueOutras.SelectedIndex = 1

                End If


                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then

                    lbl_Usuario.Text = .Fields("DS_LOGIN").Value

                End If

                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then

                    lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value

                End If

                If Not IsDBNull(.Fields("DS_EMPRESA").Value) Then

                    lbl_Empresa.Text = .Fields("DS_EMPRESA").Value

                End If

                If Not IsDBNull(.Fields("DS_FILIAL").Value) Then

                    lbl_Filial.Text = .Fields("DS_FILIAL").Value

                End If

                If Not IsDBNull(.Fields("DS_CLIENTE_PADRAO").Value) Then

                    lbl_Cliente.Text = .Fields("DS_CLIENTE_PADRAO").Value

                End If

            End With

            ' The Validating handlers skip their lookup when a field's text equals txt_DescCampo.
            ' Recording the focused control's loaded text avoids a needless re-query when focus
            ' leaves it unchanged.
            If Not Me.ActiveControl Is Nothing Then

                txt_DescCampo = Me.ActiveControl.Text

            End If

            ' Locks the fields, sets the buttons from the user's rights and takes the change-log
            ' snapshot.
            Call Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    'Novo Cadastro
    Private Sub Novo(ByVal Comando As Byte)

        Try

            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            ' Comando 0 comes from Load and the Novo key. It respects the button state and offers
            ' to save an entry still being edited; Comando 2 skips both.
            If Comando = 0 Then

                If btn_Novo.Enabled = False Then

                    Exit Sub

                End If

                ' Editar is disabled while a record is being entered or edited, which is when
                ' unsaved changes can exist.
                If btn_Editar.Enabled = False Then

                    'Salvando Registro Anterior
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then

                        Call Gravar(0)

                    End If

                End If

            End If

            ' Comando 2 comes from Excluir and Comando 0 from the Novo key. Closing here makes
            ' the next Gravar take the closed-recordset path and insert a new row, instead of
            ' writing through the row loaded before.
            If Comando = 0 Or Comando = 2 Then

                'Fechando Tabela de Configurações
                If TbConfiguracao_PreVenda.State = 1 Then

                    TbConfiguracao_PreVenda.Close()

                End If

            End If

            ' Clears the screen and enters new-record mode.
            Call Procedures.Type_Cast(Me)
            Call Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region "Eventos de Formulário"

    Private Sub frm_PreVenda_Configuracoes_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try

            ' Both recordsets are closed only if open, then released along with the form.
            If TbConfiguracao_PreVenda.State = 1 Then

                TbConfiguracao_PreVenda.Close()

            End If

            TbConfiguracao_PreVenda = Nothing

            If TbPermissoes.State = 1 Then

                TbPermissoes.Close()

            End If

            TbPermissoes = Nothing

            Call Procedures.Libera_Form(Me)

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub frm_PreVenda_Configuracoes_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Try

            ' Only users with alter rights are asked about unsaved data or kept open by error
            ' icons.
            If TbPermissoes!X_Alterar = True Then

                If btn_Editar.Enabled = False Then

                    Select Case MsgBox(Me.Text & " não salvo." & vbCr & "Salvar Registro?", vbQuestion + vbYesNoCancel + vbDefaultButton3, My.Application.Info.Title)

                        ' Cancel keeps the form open with the data intact.
                        Case MsgBoxResult.Cancel

                            e.Cancel = True

                            Exit Sub

                        Case MsgBoxResult.Yes

                            Call Gravar(0)

                        Case MsgBoxResult.No

                            'Limpa o Error Provider para que o Foco Não Saia da Rotina
                            frm_Principal.ErrorProvider.Clear()

                            ' When the MDI parent is closing, the form is disposed directly.
                            If e.CloseReason = CloseReason.MdiFormClosing Then

                                MyBase.Dispose()

                            End If

                    End Select

                End If

                'Verifica se Existe Erro para Fechar a Tela
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)

            End If

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub frm_PreVenda_Configuracoes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' Every toolbar button ends up here through SendKeys with its configured Cd_ key. Each
        ' branch requires that Shift is not held and runs one action.
        Try

            'Novo
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then

                e.Handled = False
                Call Novo(0)

                If txt_Empresa.Enabled = True Then

                    txt_Empresa.Focus()

                End If

                'Salvar
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then

                e.Handled = False
                Call Gravar(0)

                'Pesquisar
            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then

                e.Handled = False

                ' Before the search opens, a user with alter rights in the middle of an edit is
                ' offered a save whenever Verifica_Localizar returns True for the current code.
                ' Declining clears the error icons so they do not block the search.
                If TbPermissoes!X_ALTERAR = True Then

                    If btn_Editar.Enabled = False Then

                        If Verifica_Localizar(lbl_Cod.Text, "TBL_CONFIGURACOES_PDV_PRE_VENDA", "CD_CONFIGURACAO", 0) = True Then

                            If MsgBox("Salvar Registro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbYes Then

                                Call Gravar(0)

                            Else

                                frm_Principal.ErrorProvider.Clear()

                            End If

                        End If

                    End If

                End If

                ' Error icons still present, for example after a save that failed validation, keep
                ' the search from opening.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then

                    Exit Sub

                End If

                'Centraliza o Formulário de Pesquisa
                frm_Nome = Me.Name
                ' After the search form closes, Localizar reads Codigo_Pesquisado and does nothing
                ' while it is 0.
                Call Procedures.Centra_Pesquisa(frm_PesqPreVenda_Configuracoes, "frm_PreVenda_Configuracoes", False, False)
                Call Localizar()

                'Imprimir
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = 0 Then

                e.Handled = False
                Call Relatorio()

                'Alterar
            ElseIf e.KeyCode = Cd_Editar And e.Shift = 0 Then

                e.Handled = False
                Call Alterar()

                'Excluir
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = 0 Then

                e.Handled = False
                Call Excluir()

                'Cancelar
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then

                e.Handled = False

                ' Focus is moved before Cancelar runs, while the field may still be enabled.
                If txt_Empresa.Enabled = True Then

                    txt_Empresa.Focus()

                End If

                Call Cancelar()

                'Informações das Tabelas
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then

                e.Handled = False
                Call Procedures.Informacao_Tabelas(Me, "TBL_CONFIGURACOES_PDV_PRE_VENDA", "SEL_CONFIGURACOES_PDV_PRE_VENDA")

                'Sair
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then

                e.Handled = False
                ' Goes through FormClosing, so the unsaved-data prompt and the error check still
                ' apply.
                Me.Close()

            End If

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub frm_PreVenda_Configuracoes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        Try

            Call Procedures.Enter_Tab(Me, e)

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub frm_PreVenda_Configuracoes_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            ' Permissions must be loaded first, because Novo(0) below reaches Controla_Botoes,
            ' which reads TbPermissoes.
            Call Procedures.Get_Permissao_Usuario(TbPermissoes, Me)
            Call Procedures.Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Procedures.Carrega_Configuracoes_Formulario(Me)
            Call Procedures.Cria_TxtFoco(Me)

            With TbConfiguracao_PreVenda

                ' Sets the connection and client cursor once, so later Open calls in Gravar and
                ' Localizar pass only the SQL and lock settings.
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

            End With

            validarFiliaisCarteiraPagamento = retornarValorConsulta(Of Boolean)("SELECT X_VALIDAR_CLIENTES_FILIAL FROM TBL_CONFIGURACOES_PADRAO_SISTEMA", False, False)

            ' Starts the form in new mode. Shown then decides whether to load an existing row.
            Call Novo(0)

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click

        Try

            ' Buttons do not call the routines themselves. They send the key mapped to their
            ' action, so button and keyboard follow the same checks in KeyDown.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click

        Try

            ' frm_Chamou records this form as the caller before the search key is sent.
            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub frm_PreVenda_Configuracoes_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        Try

            ' When another screen opened this one with "CHAMOU_CADASTRO" and a positive code, that
            ' record is loaded directly and the company/branch lookup is skipped.
            Select Case frm_Nome

                Case "CHAMOU_CADASTRO"

                    If Codigo_Pesquisado > 0 Then

                        Call Localizar()

                        Exit Sub

                    End If

            End Select

            frm_Principal.st_Status.Text = "Aguarde... Verificando se já Existe Configuração."
            Application.DoEvents()

            ' Otherwise, the configuration for the logged-in company and branch is loaded if one
            ' exists. For example, company 1 and branch 2 with one matching row reads its
            ' CD_CONFIGURACAO and loads it. With no match, the codes and their descriptions are
            ' prefilled for a new entry.
            If Busca_Count("TBL_CONFIGURACOES_PDV_PRE_VENDA", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial) > 0 Then

                Codigo_Pesquisado = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "CD_CONFIGURACAO", "TBL_CONFIGURACOES_PDV_PRE_VENDA", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", "")
                Call Localizar()

            Else

                txt_Empresa.Text = Codigo_Empresa
                txt_Filial.Text = Codigo_Filial

                If IsNumeric(txt_Empresa.Text) = True Then

                    lbl_Empresa.Text = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "DS_EMPRESA", "TBL_EMPRESAS", "CD_EMPRESA = " & txt_Empresa.Text, "", "")

                End If

                If IsNumeric(txt_Filial.Text) = True Then

                    lbl_Filial.Text = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "DS_FILIAL", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & txt_Filial.Text, "", "")

                End If

            End If

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region "Empresa"

    Private Sub txt_Empresa_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Empresa.GotFocus

        Call Procedures.ComFocus(Me, txt_Empresa, "Código da Empresa.", 1)

    End Sub

    Private Sub txt_Empresa_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Empresa.LostFocus

        Call Procedures.SemFocus(Me, txt_Empresa, 1)

    End Sub

    Private Sub txt_Empresa_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Empresa.KeyPress

        ' Each typed character is replaced by the one Numeros returns for its character code. The
        ' same filter is applied on every code field.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Empresa_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Empresa.KeyDown

        Try

            ' The field's search key opens the same lookup as the button beside it.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Empresa_Click(sender, e)

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Empresa_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Empresa.Validating

        Try

            ' Text unchanged since the field took focus skips the database lookup.
            If txt_Empresa.Text = txt_DescCampo Then

                Exit Sub

            End If

            ' An empty or non-numeric company clears the description and places the required icon
            ' without cancelling, so focus may leave but Gravar will refuse to save.
            If IsNumeric(txt_Empresa.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Empresa."
                Application.DoEvents()

                Dim TbEmpresa As New ADODB.Recordset
                Dim SQL As String

                With TbEmpresa

                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    SQL = "SELECT CD_EMPRESA, " & _
                          "DS_EMPRESA " & _
                          "FROM DBO.TBL_EMPRESAS " & _
                          "WHERE CD_EMPRESA = " & txt_Empresa.Text

                    Call Procedures.Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbEmpresa, SQL)
                    SQL = String.Empty

                    ' An unknown code places an error and cancels validation, which keeps focus in
                    ' the field.
                    If .RecordCount = 0 Then

                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Nenhuma Empresa com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True

                    Else

                        lbl_Empresa.Text = .Fields("DS_EMPRESA").Value
                        ' Passing an empty message clears this field's error icon.
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()

                End With

                TbEmpresa = Nothing

            Else

                lbl_Empresa.Text = ""
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Código da Empresa é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Empresa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Empresa.Click

        Try

            'Centraliza o Formulário de Pesquisa
            frm_Nome = Me.Name
            Call Procedures.Centra_Pesquisa(frm_PesqEmpresa, "frm_Empresa", False, False)

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Filial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Filial.GotFocus

        Call Procedures.ComFocus(Me, txt_Filial, "Código da Filial.", 1)

    End Sub

    Private Sub txt_Filial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Filial.LostFocus

        Call Procedures.SemFocus(Me, txt_Filial, 1)

    End Sub

    Private Sub txt_Filial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Filial.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Filial_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Filial.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then btn_Filial_Click(sender, e)

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Filial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Filial.Validating

        Try

            ' A blank branch is flagged before the unchanged-text check, so it is reported even if
            ' it was already blank when focused.
            If txt_Filial.Text = "" Then

                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Filial.Text = ""

                Exit Sub

            End If

            If txt_Filial.Text = txt_DescCampo Then

                Exit Sub

            End If

            If IsNumeric(txt_Filial.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                Application.DoEvents()

                Dim TbFilial As New ADODB.Recordset
                Dim SQL As String

                With TbFilial

                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The branch must belong to the typed company, or to the logged-in company
                    ' when the company field is not numeric.
                    SQL = "SELECT DS_FILIAL " & _
                          "FROM DBO.TBL_EMPRESAS_FILIAIS " & _
                          "WHERE CD_FILIAL = " & txt_Filial.Text & " AND CD_EMPRESA = " & IIf(IsNumeric(txt_Empresa.Text), txt_Empresa.Text, Codigo_Empresa)
                    Call Procedures.Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbFilial, SQL)
                    SQL = String.Empty

                    If .RecordCount = 0 Then

                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True

                    Else

                        lbl_Filial.Text = .Fields("DS_FILIAL").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()

                End With

                TbFilial = Nothing

            Else

                lbl_Filial.Text = ""
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Filial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Filial.Click

        Try

            'Centraliza o Formulário de Pesquisa
            frm_Nome = Me.Name
            Call Procedures.Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click

        ' Change history exists only for a saved record, so nothing opens before a code is
        ' assigned.
        If IsNumeric(lbl_Cod.Text) Then

            frm_Nome = Me.Name
            Call Procedures.Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)

        End If

    End Sub

#End Region

#Region "Forma de Pagamento"

    Private Sub txt_FrPagto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_FrPagto.GotFocus

        Call Procedures.ComFocus(Me, txt_FrPagto, "Código da Forma de Pagamento.", 1)

    End Sub

    Private Sub txt_FrPagto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_FrPagto.LostFocus

        Call Procedures.SemFocus(Me, txt_FrPagto, 1)

    End Sub

    Private Sub txt_FrPagto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_FrPagto.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then btn_FrPagto_Click(sender, e)

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_FrPagto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_FrPagto.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_FrPagto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_FrPagto.Validating

        Try

            ' Text unchanged since focus skips the lookup.
            If txt_FrPagto.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_FrPagto.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento."
                Application.DoEvents()

                Dim Tb_FrPagto As New ADODB.Recordset
                Dim Sql As String = ""

                Tb_FrPagto.ActiveConnection = ConexaoBd.CnBanco
                Tb_FrPagto.CursorLocation = CursorLocationEnum.adUseClient

                ' With the branch rule on, the query comes from ValidarFiliaisFormaPagamento;
                ' otherwise only active, sale-only payment methods are accepted.
                If validarFiliaisCarteiraPagamento Then

                    Sql = ValidarFiliaisFormaPagamento(txt_FrPagto.Text, True, False)

                Else

                    Sql = "SELECT DS_FORMA_PAGAMENTO " & _
                          "FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO " & _
                          "WHERE CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text & " AND (X_SOMENTE_VENDA = 1) AND (X_ATIVO = 1)"

                End If
                Call Procedures.Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, Tb_FrPagto, Sql)
                Sql = String.Empty

                If Tb_FrPagto.RecordCount = 0 Then

                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Nenhuma Forma de Pagamento com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True

                Else

                    lbl_FrPagto.Text = Tb_FrPagto.Fields("DS_FORMA_PAGAMENTO").Value
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)

                End If

                Tb_FrPagto.Close() : Tb_FrPagto = Nothing

            Else

                ' A blank payment method is allowed: the description is cleared and no error icon
                ' is placed.
                lbl_FrPagto.Text = ""

            End If

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_FrPagto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_FrPagto.Click

        Try

            'Centraliza o Formulário de Pesquisa
            frm_Nome = Me.Name & "_FrPagto"
            Call Procedures.Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region "Carteira"

    Private Sub txt_Carteira_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Carteira.GotFocus

        Call Procedures.ComFocus(Me, txt_Carteira, "Código da Carteira.", 1)

    End Sub

    Private Sub txt_Carteira_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Carteira.LostFocus

        Call Procedures.SemFocus(Me, txt_Carteira, 1)

    End Sub

    Private Sub txt_Carteira_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Carteira.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Carteira_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Carteira.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then btn_Carteira_Click(sender, e)

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Carteira_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Carteira.Validating

        Try

            ' Text unchanged since focus skips the lookup.
            If txt_Carteira.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Carteira.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira."
                Call Application.DoEvents()

                Dim Tb_Carteira As New ADODB.Recordset

                Tb_Carteira.ActiveConnection = ConexaoBd.CnBanco
                Tb_Carteira.CursorLocation = CursorLocationEnum.adUseClient

                Dim Sql As String
                ' With the branch rule on, the query comes from ValidarFiliaisCarteira; otherwise
                ' only active wallets are accepted.
                If validarFiliaisCarteiraPagamento Then

                    Sql = ValidarFiliaisCarteira(txt_Carteira.Text, False, False)

                Else

                    Sql = "SELECT DS_CARTEIRA " & _
                          "FROM DBO.TBL_FINANCEIRO_CARTEIRA " & _
                          "WHERE CD_CARTEIRA = " & txt_Carteira.Text & " AND (X_ATIVO = 1)"

                End If
                Call Procedures.Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, Tb_Carteira, Sql)
                Sql = String.Empty

                If Tb_Carteira.RecordCount = 0 Then

                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Nenhuma Carteira com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True

                Else

                    lbl_Carteira.Text = Tb_Carteira.Fields("DS_CARTEIRA").Value
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)

                End If

                Tb_Carteira.Close() : Tb_Carteira = Nothing

            Else

                ' A blank wallet is allowed: the description is cleared without an error icon.
                lbl_Carteira.Text = ""

            End If

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Carteira_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Carteira.Click

        Try

            'Centraliza o Formulário de Pesquisa
            frm_Nome = Me.Name & "_Carteira"
            Call Procedures.Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region "Cliente Padrão"

    Private Sub txt_Cliente_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Cliente.GotFocus

        Call Procedures.ComFocus(Me, txt_Cliente, "Código do Fornecedor.", 1)

    End Sub

    Private Sub txt_Cliente_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Cliente.LostFocus

        Call Procedures.SemFocus(Me, txt_Cliente, 1)

    End Sub

    Private Sub txt_Cliente_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Cliente.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Cliente_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Cliente.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then btn_Cliente_Click(sender, e)

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Cliente_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Cliente.Validating

        Try

            ' A blank customer is flagged before the unchanged-text check, because the default
            ' customer is required.
            If txt_Cliente.Text = "" Then

                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Cliente.Text = ""

                Exit Sub

            End If

            If txt_Cliente.Text = txt_DescCampo Then

                Exit Sub

            End If

            If IsNumeric(txt_Cliente.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Cliente."
                Application.DoEvents()

                Dim Tb_Cliente As New ADODB.Recordset
                Dim SQL As String

                With Tb_Cliente

                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    SQL = "SELECT CD_ENTIDADE, " & _
                          "DS_ENTIDADE, " & _
                          "NR_CPFCNPJ, " & _
                          "DS_OBS, " & _
                          "DS_CIDADE, " & _
                          "DS_UF, " & _
                          "X_FATURAMENTO_BLOQUEADO " & _
                          "FROM DBO.SEL_CLIENTES " & _
                          "WHERE CD_ENTIDADE = " & txt_Cliente.Text
                    Call Procedures.Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, Tb_Cliente, SQL)
                    SQL = String.Empty

                    ' An unknown customer places an error and cancels validation, keeping focus
                    ' here. Only DS_ENTIDADE is shown on the form.
                    If .RecordCount = 0 Then

                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True

                    Else

                        lbl_Cliente.Text = .Fields("DS_ENTIDADE").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "", ErrorIconAlignment.MiddleLeft)

                    End If

                    .Close()

                End With

                Tb_Cliente = Nothing

            Else

                lbl_Cliente.Text = ""
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Cliente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cliente.Click

        Try

            'Centraliza o Formulário de Pesquisa
            frm_Nome = Me.Name
            Call Procedures.Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)

        Catch ex As Exception

            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

    Private Sub lkb_Cliente_Padrao_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Cliente_Padrao.LinkClicked

        ' Marks the screen being opened as called from a cadastro and passes the code, using the
        ' same convention this form's Shown handler reads.
        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Me.Name

        If IsNumeric(txt_Cliente.Text) Then

            Codigo_Pesquisado = txt_Cliente.Text

        End If

        ' The customer screen opens through Get_Tela_Padrao rather than CentraMDIFilho, and only
        ' this link also sets frm_Chamou.
        Call Procedures.Get_Tela_Padrao(0)

    End Sub

    Private Sub lkb_Carteira_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Carteira.LinkClicked

        frm_Nome = "CHAMOU_CADASTRO"

        ' When the field is blank, Codigo_Pesquisado keeps whatever value it already had.
        If IsNumeric(txt_Carteira.Text) Then

            Codigo_Pesquisado = txt_Carteira.Text

        End If

        ' Opens the wallet screen as an MDI child of the main form.
        Call Procedures.CentraMDIFilho(frm_Principal, frm_Carteira, 0)

    End Sub

    Private Sub lkb_Forma_Pagamento_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Forma_Pagamento.LinkClicked

        frm_Nome = "CHAMOU_CADASTRO"

        If IsNumeric(txt_FrPagto.Text) Then

            Codigo_Pesquisado = txt_FrPagto.Text

        End If

        ' Opens the payment-method screen as an MDI child of the main form.
        Call Procedures.CentraMDIFilho(frm_Principal, frm_Forma_Pagamento, 0)

    End Sub

    Private Sub lkb_Filial_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Filial.LinkClicked

        frm_Nome = "CHAMOU_CADASTRO"

        If IsNumeric(txt_Filial.Text) Then

            Codigo_Pesquisado = txt_Filial.Text

        End If

        ' Opens the branch screen as an MDI child of the main form.
        Call Procedures.CentraMDIFilho(frm_Principal, frm_Filial, 0)

    End Sub

    Private Sub lkb_Empresa_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Empresa.LinkClicked

        frm_Nome = "CHAMOU_CADASTRO"

        If IsNumeric(txt_Empresa.Text) Then

            Codigo_Pesquisado = txt_Empresa.Text

        End If

        ' Opens the company screen as an MDI child of the main form.
        Call Procedures.CentraMDIFilho(frm_Principal, frm_Empresa, 0)

    End Sub
End Class
