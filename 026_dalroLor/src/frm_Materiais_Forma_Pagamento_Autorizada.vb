' Maintains the rows that link one material, whose code and name are read from frm_Materiais, to
' payment-method codes, each row numbered by CD_ITEM within that material. Keyboard shortcuts and
' toolbar buttons go through the KeyDown handler to Novo, Gravar, Alterar, Excluir, Cancelar and
' Relatorio. Gravar writes through the shared TbEntidades_Dependentes recordset and then calls
' Localizar, which reloads the row by CD_ID, refreshes the grid and calls Controla_Botoes(4). That
' call takes a snapshot of the screen values and, when an earlier snapshot exists, records the
' changes. Load must fill TbPermissoes and set the recordset connections before any of these run,
' because every button rule reads the permission flags.
Imports ADODB
Imports System.ComponentModel
Imports System.Reflection
Imports Mivorio.Empresarial.Utilitarios

Public Class frm_Materiais_Forma_Pagamento_Autorizada
    ''' <summary>
    ''' The form's single editable recordset. Localizar reopens it on the row with the searched
    ''' CD_ID and leaves it on that row, so a later Gravar on an existing record updates that row in
    ''' place. Gravar opens it on an empty query only when it is closed. Novo(2) and FormClosed
    ''' close it.
    ''' </summary>
    Private TbEntidades_Dependentes As New ADODB.Recordset
    ''' <summary>
    ''' Gets its connection and client cursor in Load and is closed and released in FormClosed.
    ''' </summary>
    Private TbEntidades As New ADODB.Recordset
    ''' <summary>
    ''' Filled in Load by Procedures.Get_Permissao_Usuario. Controla_Botoes, Relatorio and
    ''' FormClosing read X_INCLUIR, X_ALTERAR and X_EXCLUIR from its current row, so it must be
    ''' loaded before any of them run.
    ''' </summary>
    Private TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Linha_Atual is the grid row to select again after a reload; the double-click sets it and
    ''' Excluir decrements it. Numero_Casas_Decimais_Vl_Unitario comes from the branch settings in
    ''' Carrega_Configuracoes_Filial.
    ''' </summary>
    Dim Linha_Atual, Numero_Casas_Decimais_Vl_Unitario, Numero_Casas_Decimais_DT_NASCIMENTO As Integer
    ''' <summary>
    ''' Screen snapshots used by Controla_Botoes(4) to record changes. Mode 1 resets both to one
    ''' element, which marks that no record has been loaded yet.
    ''' </summary>
    Dim Vetor_Dados_Atual As String() = New String(0) {}
    Dim Vetor_Dados_Anterior As String() = New String(0) {}

    ''' <summary>
    ''' Read once in Load from TBL_CONFIGURACOES_PADRAO_SISTEMA. It picks which lookup query
    ''' txt_FrPagto_Validating runs.
    ''' </summary>
    Private validarFiliaisCarteiraPagamento As Boolean = False

    ''' <summary>
    ''' Loads this user's permission row for this form by form Name and Codigo_Usuario. It adds a
    ''' read-only suffix to the caption when include, delete and alter are all false. No Return
    ''' statement is reached, so the Byte result is 0.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' The filter values are joined straight into the SQL text, and the flag checks below
            ' read the first row returned.
            Dim Instrucao_Sql As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, TbPermissoes, Instrucao_Sql)
            Instrucao_Sql = String.Empty

            '  NÃO TEM ACESSO DE GRAVAR
            If (TbPermissoes.Fields("X_INCLUIR").Value = False) And (TbPermissoes.Fields("X_EXCLUIR").Value = False) And (TbPermissoes.Fields("X_ALTERAR").Value = False) Then
                Me.Text += " - SOMENTE LEITURA"
            End If
        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Takes each toolbar icon from the main form's shared image list by a fixed index. If an index
    ''' is missing, the exception goes to Trata_Erros and the buttons after it get no image.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            bar_Menu.ImageList = frm_Principal.img_Menus
            btn_Novo.Image = frm_Principal.img_Menus.Images.Item(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images.Item(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images.Item(2)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images.Item(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images.Item(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images.Item(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images.Item(96)
        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets field and button state for mode 1 (new), 3 (edit) or 4 (after load, save or cancel).
    ''' Any other value only changes the status text. When the user has no include, alter or delete
    ''' right, the form stays read-only whatever the mode, and no snapshot or change record is made.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            If (TbPermissoes.Fields("X_INCLUIR").Value = False) And (TbPermissoes.Fields("X_EXCLUIR").Value = False) And (TbPermissoes.Fields("X_ALTERAR").Value = False) Then
                Call Procedures.Habilita_Campo(2, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                ' Case 1 sets up an empty entry screen. Case 3 unlocks the loaded record. Case 4
                ' locks the fields and records the change history.
                Select Case Comando
                    Case 1
                        '   NOVO, CAMPOS
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Procedures.Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Call Procedures.Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' Both snapshots go back to one element, so the next mode-4 call, after
                        ' the first save or load, only stores a baseline and writes no history.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False

                        btn_Cancelar.Enabled = True
                        If txt_FrPagto.Enabled = True Then txt_FrPagto.Focus()
                        Call Formata_Campos()

                        frm_Principal.ErrorProvider.Clear()
                    Case 3
                        '   EDITAR
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Call Procedures.Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True
                        End If
                    Case 4
                        '   GRAVAR,   CANCELAR
                        Call Procedures.Habilita_Campo(2, Me)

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

                        ' Takes a fresh snapshot of the field values now on screen, after
                        ' Localizar has filled them.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        ' History is written only when the previous snapshot came from a loaded
                        ' record. Example: a new record is saved, Localizar runs and this check
                        ' sees length 1, so it stores only the baseline. The user then edits and
                        ' saves again, and this call compares the two snapshots under the lbl_ID
                        ' key.
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Procedures.Grava_Vetor_Dados_Tela(Me, "TBL_MATERIAIS_FORMA_PAGAMENTO_AUTORIZADAS", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        ' The current snapshot becomes the baseline for the next save of the same
                        ' record.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select
            End If

            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Makes sure the record is saved before printing. An unsaved new record is saved first, and
    ''' printing stops if it still has no numeric ID. An existing record in edit mode (btn_Editar
    ''' disabled) is offered a save only when the user has alter rights.
    ''' </summary>
    Private Sub Relatorio()
        Try
            '   CHAMA ROTINA DE CONFIGURAÇÃO DE IMPRESSÃO
            If IsNumeric(lbl_ID.Text) = False Then
                Call Gravar(0)
                If IsNumeric(lbl_ID.Text) = False Then Exit Sub
            Else
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                            Call Gravar(0)
                        End If
                    End If
                End If
            End If

            st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The shared report formula filters on the header material code. CLng throws when
            ' ed_Entidade is empty or not numeric, and the error goes to Trata_Erros before the
            ' report is called.
            Ds_Formula_Relatorio = "{SEL_MATERIAIS_FORMA_PAGAMENTO_AUTORIZADAS.CD_MATERIAL} = " + CLng(ed_Entidade.Text).ToString()

            Procedures.Centra_Relatorio("rel_Dependentes.lay", "DADOS DOS DEPENDENTES.", "Relatório de Dependentes", Nothing, "", 0)
        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The guard makes the keyboard shortcut obey the same enabled state as the Editar button.
    ''' </summary>
    Private Sub Alterar()
        Try
            If btn_Editar.Enabled = False Then Exit Sub

            Call Controla_Botoes(3)

            If txt_FrPagto.Enabled = True Then txt_FrPagto.Focus()

            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' With a saved ID on screen, reloading it from the database throws away unsaved edits. Without
    ''' one, the fields are cleared and the form goes back to new-entry mode.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(lbl_ID.Text) Then
                Codigo_Pesquisado = lbl_ID.Text
                Call Localizar()
            Else
                Call Procedures.Type_Cast(Me)
                Call Controla_Botoes(1)
            End If
        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the loaded row, or drops an unsaved entry, after the user confirms. Both paths then
    ''' refresh the grid and call Novo(2), which closes the edit recordset so the next save inserts
    ''' a new row.
    ''' </summary>
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then Exit Sub

            st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(lbl_ID.Text) = True Then
                ' DefaultButton2 makes No the default answer, so pressing Enter does not delete.
                If MsgBox("Confirma Exclusão do Dependente : " + txt_FrPagto.Text + "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub

                Call Procedures.Loading_Inicia(False)

                ' Rows are deleted by material and item number, not by CD_ID, so ed_Item must
                ' still hold the loaded record's CD_ITEM.
                Call Procedures.Deleta_Dados("TBL_MATERIAIS_FORMA_PAGAMENTO_AUTORIZADAS", "(CD_MATERIAL = " + CLng(ed_Entidade.Text).ToString() + ") AND (CD_ITEM = " + CLng(ed_Item.Text).ToString() + ")")

                ' The grid then selects the row above the deleted one; deleting grid row 3 selects
                ' row 2. When the result is 0 or below, Carrega_Grid_Itens leaves its default
                ' selection.
                Linha_Atual = Linha_Atual - 1

                ' Renumbers the remaining items so CD_ITEM runs 1..n again before the grid is
                ' reloaded.
                Call Atualiza_Item()
            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.YesNo + vbQuestion + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
            End If

            Call Carrega_Totais_Itens()

            ' Mode 2 skips the save prompt and closes the recordset left on the deleted row.
            Call Novo(2)
            If txt_FrPagto.Enabled = True Then txt_FrPagto.Focus()

            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Checks the fields, inserts or updates one row, and reloads it by ID. The Comando argument is
    ''' not read inside. If the Salvar button is disabled, nothing happens, so shortcuts and the
    ''' other callers follow the same save rules as the button.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If btn_Salvar.Enabled = False Then Exit Sub

            ' The Tab key moves focus off the current field so its Validating handler runs. The
            ' DoEvents call below pumps messages, so the error provider can hold any new error
            ' before it is checked.
            SendKeys.Send("{TAB}")
            Call Formata_Campos()

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' Only presence and numeric form are checked here. Whether the code exists is checked
            ' in txt_FrPagto_Validating.
            If IsNumeric(txt_FrPagto.Text) = False Then Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

            ' Any control still flagged in the shared ErrorProvider stops the save before the
            ' database is touched, and focus moves to the first flagged control.
            If Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Procedures.Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Call Procedures.Loading_Inicia(False)

            With TbEntidades_Dependentes
                Dim Instrucao_SQL As String
                If .State = ObjectStateEnum.adStateClosed Then
                    ' CD_ID = 0 returns an empty set that gives AddNew the table's columns. The
                    ' recordset is opened this way only when closed, so a record loaded by
                    ' Localizar is updated through its open row instead.
                    Instrucao_SQL = "SELECT * FROM DBO.TBL_MATERIAIS_FORMA_PAGAMENTO_AUTORIZADAS WHERE (CD_ID = 0)"
                    .Open(Instrucao_SQL, Missing.Value, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic, -1)
                    Instrucao_SQL = String.Empty
                End If

                ' A non-numeric lbl_ID means a new record. The creator user is set only on insert,
                ' and the next item number is taken for this material only.
                If IsNumeric(lbl_ID.Text) = False Then
                    .AddNew(Missing.Value, Missing.Value)
                    .Fields("CD_USUARIO").Value = Codigo_Usuario

                    ' ed_Item is filled before the field assignments below, so CD_ITEM receives
                    ' the new number.
                    ed_Item.Text = Funcoes.Busca_MaxItem("CD_ITEM", "TBL_MATERIAIS_FORMA_PAGAMENTO_AUTORIZADAS", "CD_MATERIAL = " & CLng(ed_Entidade.Text).ToString())
                End If

                ' These columns are written on every insert and update. The update time comes from
                ' the server through Busca_DataHora_Servidor(4), not from the local clock.
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_MATERIAL").Value = ed_Entidade.Text
                .Fields("CD_ITEM").Value = ed_Item.Text
                .Fields("CD_FORMA_PAGAMENTO").Value = txt_FrPagto.Text
                .Fields("DT_ATUALIZACAO").Value = Funcoes.Busca_DataHora_Servidor(4)
                .Update(Missing.Value, Missing.Value)
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            ' A new row first gets its identity value, taken right after Update. Both branches
            ' then reload through Localizar so the screen, grid and snapshot match the database.
            If IsNumeric(lbl_ID.Text) = False Then
                lbl_ID.Text = Funcoes.Busca_Identity("TBL_MATERIAIS_FORMA_PAGAMENTO_AUTORIZADAS")
                Codigo_Pesquisado = lbl_ID.Text
                Call Localizar()
            Else
                Codigo_Pesquisado = lbl_ID.Text
                Call Localizar()
            End If

            ' When the shared X_Novo_Registro_Item option is set, pressing the New shortcut after
            ' a save opens a fresh entry at once.
            If X_Novo_Registro_Item = True Then
                SendKeys.Send("{" + Funcoes.Busca_Descricao_Tecla(Cd_Novo) + "}")
            End If
            st_Status.Text = "Pronto."
        Catch Ex As Exception
            ' Any pending edit on the current row is dropped, so a later Update does not carry
            ' failed values. It runs only when a current row exists, because CancelUpdate needs
            ' one.
            If TbEntidades_Dependentes.State = ObjectStateEnum.adStateOpen AndAlso Not TbEntidades_Dependentes.BOF AndAlso Not TbEntidades_Dependentes.EOF Then TbEntidades_Dependentes.CancelUpdate()
            Call Procedures.Trata_Erros(Ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the row whose CD_ID is in the shared Codigo_Pesquisado and does nothing when that is
    ''' 0. Each field is copied only when it holds a numeric, date or non-null value, so fields
    ''' cleared by Type_Cast stay empty for missing data.
    ''' </summary>
    Private Sub Localizar()
        Try
            If Codigo_Pesquisado = 0 Then Exit Sub

            Call Procedures.Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Call Procedures.Loading_Inicia(False)

            With TbEntidades_Dependentes
                If .State = ObjectStateEnum.adStateOpen Then .Close()
                ' The SEL_ source gives DS_LOGIN, DS_LOGINAT and DS_FORMA_PAGAMENTO next to the
                ' table columns. Gravar later updates through this same open recordset.
                Dim Instrucao_SQL As String = "SELECT * FROM DBO.SEL_MATERIAIS_FORMA_PAGAMENTO_AUTORIZADAS WHERE (CD_ID = " & Codigo_Pesquisado & ")"
                .Open(Instrucao_SQL, Missing.Value, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic, -1)
                ' The shared search code is reset at once, so a later Localizar call does not
                ' reload the same record by mistake.
                Codigo_Pesquisado = 0
                Instrucao_SQL = String.Empty

                If IsNumeric(.Fields("CD_ID").Value) Then lbl_ID.Text = .Fields("CD_ID").Value

                If IsNumeric(.Fields("CD_ITEM").Value) Then ed_Item.Text = .Fields("CD_ITEM").Value
                If IsNumeric(.Fields("CD_FORMA_PAGAMENTO").Value) Then txt_FrPagto.Text = .Fields("CD_FORMA_PAGAMENTO").Value

                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                If Not IsDBNull(.Fields("DS_FORMA_PAGAMENTO").Value) Then lbl_FrPagto.Text = .Fields("DS_FORMA_PAGAMENTO").Value

            End With

            ' txt_DescCampo keeps the loaded text. txt_FrPagto_Validating skips its database
            ' lookup when the text is unchanged.
            If Me.ActiveControl IsNot Nothing Then txt_DescCampo = Me.ActiveControl.Text

            Call Carrega_Dados_Cabecalho()
            Call Carrega_Totais_Itens()
            ' Mode 4 must run last, so its snapshot sees the fully loaded screen.
            Call Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Comando 0 is a user request: it needs btn_Novo enabled, offers to save pending edits, and
    ''' stops if errors remain. Comando 2 comes from Excluir and closes the edit recordset. Every
    ''' mode then clears the screen and enters mode 1.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub
                ' btn_Editar disabled means a record is being typed or edited, so the save prompt
                ' appears only then.
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                        Call Gravar(0)
                        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then Exit Sub
                    End If
                End If
            End If
            If Comando = 2 Then
                If TbEntidades_Dependentes.State = ObjectStateEnum.adStateOpen Then TbEntidades_Dependentes.Close()
            End If

            Call Procedures.Type_Cast(Me)
            Call Formata_Campos()
            Call Controla_Botoes(1)

            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The material code and name come from the open frm_Materiais instance. ed_Entidade must hold
    ''' a numeric code, because the grid, delete, renumber and report queries all convert it with
    ''' CLng.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()

            ed_Entidade.Text = frm_Materiais.txt_Codigo.Text
            lbl_Entidade.Text = frm_Materiais.txt_Material.Text

            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Reloads the grid for the current material and then runs field formatting.
    ''' </summary>
    Private Sub Carrega_Totais_Itens()
        Try
            Call Carrega_Grid_Itens()
            Call Formata_Campos()
        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The body only updates the status bar. Callers run it after clearing or loading fields.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads every row of the header material, ordered by CD_ITEM, into a new DataSet. The grid is
    ''' bound through a BindingSource, and the row recorded in Linha_Atual is then selected again.
    ''' Linha_Atual must be below the new row count. If it is not, Rows() throws, the error goes to
    ''' Trata_Erros and Loading_Fim is not reached.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()
        Try
            Dim Dt As New DataSet
            Dim Bs As New BindingSource
            Dim Qr As String = "SELECT * FROM DBO.SEL_MATERIAIS_FORMA_PAGAMENTO_AUTORIZADAS WHERE (CD_MATERIAL = " & CLng(ed_Entidade.Text).ToString() & ") ORDER BY CD_ITEM"

            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            Call Procedures.Loading_Inicia(False)

            Call Procedures.Set_Data_Pesquisa(Qr, Dt, "SEL_MATERIAIS_FORMA_PAGAMENTO_AUTORIZADAS", 0)

            Bs.DataSource = Dt
            Bs.DataMember = Dt.Tables("SEL_MATERIAIS_FORMA_PAGAMENTO_AUTORIZADAS").TableName
            dgv_Detalhamento.DataSource = Bs
            If Linha_Atual > 0 Then
                ' Row 0 is deselected first because it is the row selected after binding. Without
                ' this, two rows would show as selected.
                dgv_Detalhamento.Rows(0).Selected = False
                dgv_Detalhamento.Rows(Linha_Atual).Selected = True
            End If

            Call Procedures.Loading_Fim(False)

            Dim Titulo As String = String.Empty
            st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Renumbers the material's items 1, 2, 3... in their current CD_ITEM order. Example: items
    ''' 1,2,4,5 become 1,2,3,4, with 4 set to 3 and then 5 set to 4. Each new number is at most the
    ''' old one and numbers below it are already in place, so no step collides with a row not yet
    ''' processed. The client-side recordset keeps the old values it read, so the loop is not
    ''' affected by its own updates.
    ''' </summary>
    Private Sub Atualiza_Item()
        Try
            Dim TbAux As New ADODB.Recordset
            With TbAux
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Dim Codigo_Material As Long = CLng(ed_Entidade.Text)
            Dim Instrucao_SQL As String = "SELECT * FROM DBO.TBL_MATERIAIS_FORMA_PAGAMENTO_AUTORIZADAS WHERE (CD_MATERIAL = " & Codigo_Material.ToString() & ") ORDER BY CD_ITEM"
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbAux, Instrucao_SQL)
            Instrucao_SQL = String.Empty

            If TbAux.RecordCount > 0 Then
                Dim Item As Integer = 1
                TbAux.MoveFirst()
                Do While Not TbAux.EOF
                    Call ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_MATERIAIS_FORMA_PAGAMENTO_AUTORIZADAS SET CD_ITEM = " & Item & " WHERE (CD_MATERIAL = " & Codigo_Material.ToString() & ") AND (CD_ITEM = " & CLng(TbAux.Fields("CD_ITEM").Value).ToString() & ")")
                    Item += 1
                    TbAux.MoveNext()
                Loop
            End If

            TbAux.Close()
            TbAux = Nothing
        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' AutoGenerateColumns is turned off before the first binding in Load, so the grid shows only
    ''' its designer columns, including the first column whose header is centered here.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Detalhamento.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            dgv_Detalhamento.AutoGenerateColumns = False
        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the unit-value decimal places for the current branch and company. A non-numeric value
    ''' gives 2. When no row is found, the field keeps its previous value, which is 0 on first load.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Filial()
        Try
            st_Status.Text = "Aguarde... Carregando Configurações Filial."
            Application.DoEvents()

            ' CONFIGURAÇÕES DA FILIAL
            Dim TbAux As New ADODB.Recordset
            With TbAux
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Dim Instrucao_SQL As String = "SELECT NR_CASAS_DECIMAIS_VALOR_UNITARIO FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbAux, Instrucao_SQL)
            Instrucao_SQL = String.Empty

            If TbAux.RecordCount > 0 Then
                If IsNumeric(TbAux.Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value) Then
                    Numero_Casas_Decimais_Vl_Unitario = TbAux.Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value
                Else
                    Numero_Casas_Decimais_Vl_Unitario = 2
                End If
            End If

            TbAux.Close()
            TbAux = Nothing

        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#Region "Main Menu & Shortcut"
    ''' <summary>
    ''' Closes each recordset only when it is open, since closing a closed ADO recordset raises an
    ''' error. Each is then released and the form is handed to Libera_Form.
    ''' </summary>
    Private Sub frm_Materiais_Forma_Pagamento_Autorizada_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbEntidades_Dependentes.State = ObjectStateEnum.adStateOpen Then TbEntidades_Dependentes.Close()
            TbEntidades_Dependentes = Nothing

            If TbEntidades.State = ObjectStateEnum.adStateOpen Then TbEntidades.Close()
            TbEntidades = Nothing

            If TbPermissoes.State = ObjectStateEnum.adStateOpen Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Call Procedures.Libera_Form(Me)
        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The single dispatch point for shortcuts; toolbar buttons send these same keys. Each branch
    ''' needs Shift released and exits after one action, so a key never triggers two operations.
    ''' Handled stays False, so the key is not marked as consumed.
    ''' </summary>
    Private Sub frm_Materiais_Forma_Pagamento_Autorizada_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            '   NOVO
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Call Novo(0)
                If txt_FrPagto.Enabled = True Then txt_FrPagto.Focus()
                Exit Sub
            End If
            '   SALVAR
            If e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Call Gravar(0)
                Exit Sub
            End If
            '   IMPRIMIR
            If e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Call Relatorio()
                Exit Sub
            End If
            '   EDITAR
            If e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Call Alterar()
                Exit Sub
            End If
            '   EXCLUIR
            If e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Call Excluir()
                Exit Sub
            End If
            '   CANCELAR
            If e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                ' Focus moves to the payment field before the reload, so the cursor is in the
                ' entry field once Cancelar runs.
                e.Handled = False
                If txt_FrPagto.Enabled = True Then txt_FrPagto.Focus()
                Call Cancelar()
                Exit Sub
            End If
            '   INFORMAÇÃO DA TABELA
            If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Call Procedures.Informacao_Tabelas(Me, "TBL_MATERIAIS_FORMA_PAGAMENTO_AUTORIZADAS", "SEL_MATERIAIS_FORMA_PAGAMENTO_AUTORIZADAS")
                Exit Sub
            End If
            '   SAIR
            If e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
                Exit Sub
            End If
        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Enter_Tab receives every key pressed on the form.
    ''' </summary>
    Private Sub frm_Materiais_Forma_Pagamento_Autorizada_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            Call Procedures.Enter_Tab(Me, e)
        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' When the form was opened from a caller that set frm_Nome to "CHAMOU_CADASTRO" and a positive
    ''' Codigo_Pesquisado, that record is loaded and the method returns without maximizing.
    ''' Otherwise the window is maximized.
    ''' </summary>
    Private Sub frm_Materiais_Forma_Pagamento_Autorizada_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        '   efetua a pesquisa
                        Localizar()
                        Exit Sub
                    End If
            End Select
            Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The order matters. Permissions come first because Novo(0) and Controla_Botoes read them.
    ''' Connections are set before any Open. Alinha_Header runs before the grid binds. The header
    ''' loads before the grid because the grid query uses ed_Entidade. The branch flag is read
    ''' before any field can be validated.
    ''' </summary>
    Private Sub frm_Materiais_Forma_Pagamento_Autorizada_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Call Procedures.Get_Permissao_Usuario(TbPermissoes, Me)

            Call Procedures.Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()

            Call Procedures.Carrega_Configuracoes_Formulario(Me)
            Call Carrega_Configuracoes_Filial()

            Call Procedures.Cria_TxtFoco(Me)

            With TbEntidades_Dependentes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            With TbEntidades
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Call Alinha_Header()
            Call Carrega_Dados_Cabecalho()
            Call Carrega_Totais_Itens()

            validarFiliaisCarteiraPagamento = Funcoes.retornarValorConsulta(Of Boolean)("SELECT X_VALIDAR_CLIENTES_FILIAL FROM TBL_CONFIGURACOES_PADRAO_SISTEMA", False, False)

            ' The form opens in new-entry mode, subject to the button checks inside Novo for
            ' Comando 0.
            Call Novo(0)
        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Applies only to users with alter rights. btn_Editar disabled means unsaved work. Yes saves
    ''' and No discards; when the MDI parent is closing, No also disposes the form. Cancel keeps the
    ''' form open. After Yes or No, any error left in the provider, such as from a failed save,
    ''' cancels the close.
    ''' </summary>
    Private Sub frm_Materiais_Forma_Pagamento_Autorizada_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                '   CHECAR SE ESTÁ SALVO
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text + " não salvo." + Chr(13) + "Salvar Registro?", vbQuestion + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Yes
                            Call Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            '   LIBERA FORMULARIO CERREGUE
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Dispose()
                            End If
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                    End Select
                End If
                e.Cancel = Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#Region "Botões da Barra de Menu"
    ''' <summary>
    ''' Each toolbar button sends its shortcut key instead of calling the operation, so clicks go
    ''' through KeyDown with the same guards.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" + Funcoes.Busca_Descricao_Tecla(Cd_Novo) + "}")
        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" + Funcoes.Busca_Descricao_Tecla(Cd_Editar) + "}")
        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" + Funcoes.Busca_Descricao_Tecla(Cd_Excluir) + "}")
        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" + Funcoes.Busca_Descricao_Tecla(Cd_Imprimir) + "}")
        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" + Funcoes.Busca_Descricao_Tecla(Cd_Salvar) + "}")
        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" + Funcoes.Busca_Descricao_Tecla(Cd_Cancelar) + "}")
        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" + Funcoes.Busca_Descricao_Tecla(Cd_Ajuda) + "}")
        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" + Funcoes.Busca_Descricao_Tecla(Cd_InfoTab) + "}")
        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" + Funcoes.Busca_Descricao_Tecla(Cd_Sair) + "}")
        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Records the clicked row index for reselection and loads that row by its CD_ID cell. An empty
    ''' grid is ignored.
    ''' </summary>
    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub

            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ID").Value
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index
            Call Localizar()
        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' History is shown only for a saved record. frm_Nome tells the log search form which form
    ''' called it.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(lbl_ID.Text) = True Then
            frm_Nome = Me.Name()
            Procedures.Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    ''' <summary>
    ''' Shows the field's hint text while it has focus. Mode 1 is paired with the SemFocus call on
    ''' leave.
    ''' </summary>
    Private Sub txt_FrPagto_GotFocus(sender As Object, e As EventArgs) Handles txt_FrPagto.GotFocus
        Call Procedures.ComFocus(Me, txt_FrPagto, "Código da Forma de Pagamento.", 1)
    End Sub

    Private Sub txt_FrPagto_LostFocus(sender As Object, e As EventArgs) Handles txt_FrPagto.LostFocus
        Call Procedures.SemFocus(Me, txt_FrPagto, 1)
    End Sub

    Private Sub txt_FrPagto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_FrPagto.KeyDown
        Try
            ' The search key opens the same lookup as the search button.
            If e.KeyCode = Cd_Campo_Pesq Then btn_FrPagto_Click(sender, e)
        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_FrPagto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_FrPagto.KeyPress
        ' Every typed character is passed through Numeros by its code, and the character it
        ' returns replaces the one typed.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' An empty code sets an error but leaves Cancel unset, so focus can still leave the field.
    ''' Unchanged loaded text skips the lookup. An unknown code sets Cancel so focus stays. A found
    ''' code shows its description and clears the error by setting an empty message.
    ''' </summary>
    Private Sub txt_FrPagto_Validating(sender As Object, e As CancelEventArgs) Handles txt_FrPagto.Validating
        Try
            If txt_FrPagto.Text = "" Then
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                lbl_FrPagto.Text = ""
                Exit Sub
            End If

            If txt_FrPagto.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_FrPagto.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento."
                Application.DoEvents()

                ' MELHORIA 70439 - Criar parametrização sistema para contas a pagar/receber - usar nos lançamentos apena fomresdapagãombtf filial ativa
                Dim TbAux As New ADODB.Recordset
                With TbAux
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                Dim Instrucao_SQL As String

                ' With branch validation on, the query comes from ValidarFiliaisFormaPagamento and
                ' must return a DS_FORMA_PAGAMENTO column. Otherwise only payment methods with
                ' X_ATIVO = 1 are accepted.
                If validarFiliaisCarteiraPagamento Then
                    Instrucao_SQL = ValidarFiliaisFormaPagamento(CInt(txt_FrPagto.Text), False, False)
                Else
                    Instrucao_SQL = "SELECT DS_FORMA_PAGAMENTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = " & CInt(txt_FrPagto.Text).ToString() & " AND X_ATIVO = 1"
                End If

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbAux, Instrucao_SQL)
                Instrucao_SQL = String.Empty

                ' The client-side cursor gives a real RecordCount, so 0 here means the code was
                ' not found.
                If TbAux.RecordCount = 0 Then
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Nenhuma Registro com este Código", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_FrPagto.Text = TbAux.Fields("DS_FORMA_PAGAMENTO").Value
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If

                TbAux.Close()
                TbAux = Nothing
            Else
                lbl_FrPagto.Text = ""
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the shared search form, which identifies the caller by frm_Nome ending in "_FrPagto".
    ''' When the description label then shows exactly "SELEÇÃO MULTIPLA", the grid is reloaded and
    ''' Cancelar clears the current entry.
    ''' </summary>
    Private Sub btn_FrPagto_Click(sender As Object, e As EventArgs) Handles btn_FrPagto.Click
        Try
            frm_Nome = Me.Name + "_FrPagto"
            Procedures.Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)

            If lbl_FrPagto.Text = "SELEÇÃO MULTIPLA" Then
                ' Atualiza grid
                Call Carrega_Grid_Itens()

                ' limpa item selecionado
                Call Cancelar()
            End If
        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
