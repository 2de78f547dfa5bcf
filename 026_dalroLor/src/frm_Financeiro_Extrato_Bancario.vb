' Maintains one bank statement entry in TBL_FINANCEIRO_EXTRATO_BANCARIO: it loads, creates,
' updates, deletes and prints entries, and checks the branch and checking account codes typed into
' the screen. Toolbar clicks send the form's own shortcut keys, and the KeyDown handler routes
' every action to Novo, Gravar, Alterar, Excluir, Cancelar, Relatorio or the search form.
' Controla_Botoes sets the screen state through command 1 (blank new entry), command 3 (editing)
' or command 4 (a loaded entry). That state is limited by the permission flags in TbPermissoes,
' which Load must open before anything reads them. TbTitulos_APagar is shared: Localizar reopens
' it on the loaded row and Gravar writes through it. The global Codigo_Pesquisado passes the code
' to load, and Localizar sets it back to 0 once it has used it.
Imports System.ComponentModel
Imports System.Reflection
Imports ADODB
Public Class frm_Financeiro_Extrato_Bancario

    ''' <summary>
    ''' TbTitulos_APagar holds the statement row on screen: Localizar opens it and Gravar edits or
    ''' adds through it. TbPermissoes holds this user's permission row for the form, with the
    ''' X_INCLUIR, X_ALTERAR and X_EXCLUIR flags read throughout.
    ''' </summary>
    Dim TbTitulos_APagar As New ADODB.Recordset,
        TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Set in Load to 1 when the user's group, or the user when there is no group, has any row in a
    ''' checking-account access table. When it is 1, the checking account lookup accepts only
    ''' accounts in that access list.
    ''' </summary>
    Dim Usa_Controle_Conta_Corrente As Byte
    ''' <summary>
    ''' Screen-value snapshots for the change log. Controla_Botoes(1) resets both to a single
    ''' element, so the first load after a new entry writes no log. Each later load compares the
    ''' previous snapshot with the current one.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String, Vetor_Dados_Anterior(0) As String
#Region "Variaveis/Funções/Procedimentos Locais"
    ''' <summary>
    ''' Opens this form's permission row for the current user. When include, delete and alter are
    ''' all False, it appends " - SOMENTE LEITURA" to the caption. Load calls Get_Permissao_Usuario
    ''' instead.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()
            With TbPermissoes
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            Dim SQL As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Name, 0, TbPermissoes, SQL)
            SQL = String.Empty
            If TbPermissoes.Fields("X_INCLUIR").Value = False And
               TbPermissoes.Fields("X_EXCLUIR").Value = False And
               TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Text = Me.Text & " - SOMENTE LEITURA"
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Function
    ''' <summary>
    ''' Takes the button icons from the shared ImageList on frm_Principal by fixed position.
    ''' Reordering that list changes the icons shown here.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            bar_Menu.ImageList = frm_Principal.img_Menus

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

            ' The history button uses a fixed index from the same list, far past the ten toolbar
            ' icons.
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub
    ''' <summary>
    ''' Comando 1 prepares a blank new entry, 3 enters edit mode and 4 shows a loaded entry. Any
    ''' other value only updates the status text. When the user lacks all three rights, the first
    ''' branch locks the fields and the command is ignored.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()
            ' The read-only test runs before the Select, so a user without rights never reaches
            ' the new or edit setup.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And
               TbPermissoes.Fields("X_EXCLUIR").Value = False And
               TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1
                        ' In new mode Excluir is enabled together with Salvar. Excluir on an
                        ' unsaved entry only asks "Cancelar Cadastro?" and resets the form.
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        Configura_Campos(Me)

                        ' Shrinking both snapshots to one element makes the later Case 4 skip the
                        ' log write for the first record loaded after this.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        frm_Principal.st_Status.Text = "Buscando dados da Filial."
                        ' Fills in the session's branch code, then calls the Validating handler
                        ' directly with a fresh CancelEventArgs so lbl_Filial gets its
                        ' description. Any Cancel that handler sets is not read here.
                        txt_Filial.Text = Codigo_Filial
                        Dim E As New CancelEventArgs
                        txt_Filial_Validating(Me, E)

                        ' The entry date comes from the database server, not the local clock.
                        txt_DtLancamento.Text = Busca_DataHora_Servidor(1)

                        ' The imported flag is only shown. Localizar fills it from X_IMPORTADO and
                        ' Gravar never writes it, so it stays disabled in both new and edit modes.
                        cmb_Importado_Arquivo.Enabled = False

                        Formata_Campos()
                        frm_Principal.ErrorProvider.Clear()
                    Case 3
                        ' Without X_ALTERAR this case changes nothing, and the buttons keep their
                        ' view-mode state.
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            Configura_Campos(Me)
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True

                            cmb_Importado_Arquivo.Enabled = False
                        End If
                    Case 4
                        ' View mode locks the fields and offers Novo and Editar as rights allow.
                        ' Salvar, Excluir and Cancelar stay off until the user enters a mode.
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
                        Formata_Campos()

                        ' Example: Novo then Gravar. Localizar calls this case while Anterior
                        ' still has one element, so nothing is logged, and Anterior takes the
                        ' loaded snapshot. After an edit and another Gravar, Anterior has more
                        ' than one element, so Grava_Vetor_Dados_Tela logs the differences under
                        ' lbl_Cod.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Not Vetor_Dados_Anterior.Length <= 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_FINANCEIRO_EXTRATO_BANCARIO", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub
    ''' <summary>
    ''' Makes sure the entry is saved before printing. With no code yet it saves, and it aborts if
    ''' there is still no code, for example because validation failed. With a code, in edit mode
    ''' (Editar disabled) and with alter rights, it offers to save first.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If Not IsNumeric(lbl_Cod.Text) Then
                Gravar(0)
                If Not IsNumeric(lbl_Cod.Text) Then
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
            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()
            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' The report filter holds the code, e.g. code 42 gives
            ' "{SEL_FINANCEIRO_EXTRATO_BANCARIO.CD_EXTRATO_BANCARIO} = 42".
            Ds_Formula_Relatorio = "{SEL_FINANCEIRO_EXTRATO_BANCARIO.CD_EXTRATO_BANCARIO} = " & lbl_Cod.Text
            Centra_Relatorio("rel_Financeiro_Extrato_Bancario.lay", "DADOS DO EXTRATO.", "Relatório de Extrato Bancário")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub
    Private Sub Alterar()
        Try
            ' The shortcut key reaches here even when the button is off, so the button state is
            ' the gate.
            If btn_Editar.Enabled = False Then
                Exit Sub
            End If
            Controla_Botoes(3)
            If txt_Codigo.Enabled = True Then
                txt_Codigo.Focus()
            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub
    ''' <summary>
    ''' With a saved code it reloads the row from the database and drops unsaved edits. Otherwise it
    ''' clears the screen and starts a new entry again.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(lbl_Cod.Text) Then
                Codigo_Pesquisado = lbl_Cod.Text
                Localizar()
            Else
                Type_Cast(Me)
                Controla_Botoes(1)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub
    ''' <summary>
    ''' A saved entry is deleted by code after a confirmation whose default is No
    ''' (vbDefaultButton2). An unsaved entry only asks whether to discard it. Both paths end in
    ''' Novo(2).
    ''' </summary>
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then
                Exit Sub
            End If
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()
            If IsNumeric(lbl_Cod.Text) Then
                If MsgBox("Confirma Exclusão do Título da Pagar : " & txt_Documento.Text & "?",
                          vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If
                Loading_Inicia()
                Deleta_Dados("TBL_FINANCEIRO_EXTRATO_BANCARIO", "(CD_EXTRATO_BANCARIO = " & lbl_Cod.Text & ")")
            Else
                If MsgBox("Cancelar Cadastro?",
                          vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If
            ' Novo(2) skips the save prompt and closes TbTitulos_APagar. The next Gravar then
            ' opens an empty recordset instead of writing through the row just deleted.
            Novo(2)
            If txt_Codigo.Enabled = True Then
                txt_Codigo.Focus()
            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub
    ''' <summary>
    ''' Saves the screen into TbTitulos_APagar. It runs the required-field checks first and stops
    ''' while any control still shows an error. After the write it reloads the entry through
    ''' Localizar.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If btn_Salvar.Enabled = False Then
                Exit Sub
            End If
            Formata_Campos()
            ' The queued TAB is handled by the DoEvents below. It moves focus off the current
            ' control so that control's Validating handler runs before the checks.
            SendKeys.Send("{TAB}")
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()
            ' Each failed check only marks its control. Verifica_ErrorProvider then also sees
            ' errors left by the Validating handlers, such as an unknown branch code.
            If Not IsNumeric(txt_Filial.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.")
            End If
            If Not IsNumeric(txt_Conta_Corrente.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "Código da Conta Corrente é Obrigatório.")
            End If
            If Trim(txt_Documento.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Documento, "Número do Documento é Obrigatório.")
            End If
            If Trim(txt_Identificador.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Identificador, "Identificador do Documento é Obrigatório.")
            End If
            ' CDbl is given numeric text because Formata_Campos ran above. An empty value becomes
            ' "0" and then "0.00", which this check rejects.
            If CDbl(txt_VlLancamento.Text) <= 0 Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_VlLancamento, "O Valor Título deve ser Maior que Zero.")
            End If
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If
            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            Loading_Inicia()
            With TbTitulos_APagar
                ' State 0 is closed. Selecting code 0 opens an empty recordset for AddNew. If
                ' Localizar left the recordset open on a row, the fields below overwrite that row
                ' instead.
                If .State = 0 Then
                    Dim SQL As String = "SELECT * FROM DBO.TBL_FINANCEIRO_EXTRATO_BANCARIO WHERE (CD_EXTRATO_BANCARIO = 0)"
                    .Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    SQL = String.Empty
                End If
                ' No code means a new row. CD_USUARIO records the creator only on insert, and
                ' CD_USUARIOAT is overwritten on every save.
                If Not IsNumeric(lbl_Cod.Text) Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_EMPRESA").Value = Codigo_Empresa
                .Fields("CD_FILIAL").Value = txt_Filial.Text
                If IsNumeric(txt_Conta_Corrente.Text) Then
                    .Fields("CD_CONTA_CORRENTE").Value = txt_Conta_Corrente.Text
                Else
                    .Fields("CD_CONTA_CORRENTE").Value = DBNull.Value
                End If
                .Fields("DT_LANCAMENTO").Value = txt_DtLancamento.Text
                If Trim(txt_Sequencia.Text) <> "" Then
                    .Fields("NR_SEQUENCIA").Value = txt_Sequencia.Text
                Else
                    .Fields("NR_SEQUENCIA").Value = DBNull.Value
                End If
                .Fields("NR_DOCUMENTO").Value = txt_Documento.Text
                .Fields("NR_IDENTIFICADOR").Value = txt_Identificador.Text
                .Fields("DS_BANCARIA").Value = txt_Agencia_Bancaria.Text
                ' Stores only the first character of the combo text. Localizar maps "C" to index 0
                ' and any other value to index 1.
                .Fields("DS_NATUREZA_OPERACAO").Value = Mid(cmb_Natureza_Operacao.Text, 1, 1)
                ' The conciliated flag is stored as the combo index, and Localizar reads it back
                ' into SelectedIndex through Convert.ToInt32.
                .Fields("X_LANCAMENTO_CONCILIADO").Value = cmb_Conciliado.SelectedIndex
                .Fields("VL_LANCAMENTO").Value = CDbl(txt_VlLancamento.Text)
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                If Trim(txt_OBS.Text) <> "" Then
                    .Fields("DS_OBS").Value = txt_OBS.Text
                Else
                    .Fields("DS_OBS").Value = DBNull.Value
                End If
                .Update()
            End With
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            If Not IsNumeric(lbl_Cod.Text) Then
                ' After an insert, the new key is read from the table's identity and copied into
                ' both code controls so the reload below finds the row.
                lbl_Cod.Text = Busca_Identity("TBL_FINANCEIRO_EXTRATO_BANCARIO")
                txt_Codigo.Text = lbl_Cod.Text
            End If
            ' Reloading from the view fills the descriptive labels (logins, branch, account,
            ' dates) and leads to Controla_Botoes(4), which writes the change log.
            Codigo_Pesquisado = lbl_Cod.Text
            Localizar()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' State 1 is open. The pending edit is cancelled only when the recordset is positioned
            ' on a row, so a failed save does not leave a half-filled AddNew or edit behind.
            If TbTitulos_APagar.State = 1 AndAlso Not TbTitulos_APagar.BOF AndAlso Not TbTitulos_APagar.EOF Then TbTitulos_APagar.CancelUpdate()
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the entry whose code is in Codigo_Pesquisado. A code of 0 means there is nothing to
    ''' load.
    ''' </summary>
    Private Sub Localizar()
        Try
            If Codigo_Pesquisado = 0 Then
                Exit Sub
            End If
            Type_Cast(Me)
            If TbTitulos_APagar Is Nothing Then
                Exit Sub
            End If
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()
            Loading_Inicia()
            With TbTitulos_APagar
                ' ADO cannot open a recordset that is already open, so any earlier row is closed
                ' first.
                If .State = 1 Then .Close()
                Loading_Principal(True)
                Dim SQL As String = "SELECT * FROM DBO.SEL_FINANCEIRO_EXTRATO_BANCARIO WHERE (CD_EXTRATO_BANCARIO = " & Codigo_Pesquisado & ")"
                ' The view is opened with a dynamic, pessimistic cursor. This same recordset is
                ' the one Gravar later edits.
                .Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                ' Resetting the code after use means a later call without a new code returns at
                ' the first check.
                Codigo_Pesquisado = 0
                SQL = String.Empty
                ' When no row matches, it returns without calling Controla_Botoes, so the buttons
                ' keep their previous state.
                If .RecordCount <= 0 Then
                    Loading_Fim()
                    Exit Sub
                End If

                ' Each null-check guard leaves the control as it was when the column is null.
                If IsNumeric(.Fields("CD_EXTRATO_BANCARIO").Value) Then txt_Codigo.Text = .Fields("CD_EXTRATO_BANCARIO").Value
                If IsNumeric(.Fields("CD_EXTRATO_BANCARIO").Value) Then lbl_Cod.Text = .Fields("CD_EXTRATO_BANCARIO").Value
                If IsNumeric(.Fields("CD_FILIAL").Value) Then txt_Filial.Text = .Fields("CD_FILIAL").Value
                If IsNumeric(.Fields("CD_CONTA_CORRENTE").Value) Then txt_Conta_Corrente.Text = .Fields("CD_CONTA_CORRENTE").Value
                If Not IsDBNull(.Fields("DS_BANCARIA").Value) Then txt_Agencia_Bancaria.Text = .Fields("DS_BANCARIA").Value
                If Not IsDBNull(.Fields("NR_SEQUENCIA").Value) Then txt_Sequencia.Text = .Fields("NR_SEQUENCIA").Value
                If Not IsDBNull(.Fields("NR_DOCUMENTO").Value) Then txt_Documento.Text = .Fields("NR_DOCUMENTO").Value
                If Not IsDBNull(.Fields("NR_IDENTIFICADOR").Value) Then txt_Identificador.Text = .Fields("NR_IDENTIFICADOR").Value
                If IsDate(.Fields("DT_LANCAMENTO").Value) Then txt_DtLancamento.Text = .Fields("DT_LANCAMENTO").Value
                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                If IsNumeric(.Fields("VL_LANCAMENTO").Value) Then txt_VlLancamento.Text = .Fields("VL_LANCAMENTO").Value
                If Not IsDBNull(.Fields("DS_OBS").Value) Then txt_OBS.Text = .Fields("DS_OBS").Value
                ' "C" selects the first item. Every other value, including "D", selects the
                ' second.
                If .Fields("DS_NATUREZA_OPERACAO").Value = "C" Then
                    cmb_Natureza_Operacao.SelectedIndex = 0
                Else
                    cmb_Natureza_Operacao.SelectedIndex = 1
                End If
                ' Both flags are converted to an index, so 0 selects the first item and 1 the
                ' second.
                cmb_Conciliado.SelectedIndex = Convert.ToInt32(.Fields("X_LANCAMENTO_CONCILIADO").Value)
                cmb_Importado_Arquivo.SelectedIndex = Convert.ToInt32(.Fields("X_IMPORTADO").Value)

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                If Not IsDBNull(.Fields("DS_FILIAL").Value) Then lbl_Filial.Text = .Fields("DS_FILIAL").Value
                If Not IsDBNull(.Fields("DS_CONTA_CORRENTE").Value) Then lbl_Conta_Corrente.Text = .Fields("DS_CONTA_CORRENTE").Value

                Loading_Principal(False)
            End With
            ' When the form was not opened from another cadastro, the active control's text is
            ' stored in txt_DescCampo. The Validating handlers compare against it and skip a
            ' repeat lookup when the text is unchanged.
            If frm_Chamou <> "CHAMOU_CADASTRO" And frm_Nome <> "CHAMOU_CADASTRO" Then
                If ActiveControl IsNot Nothing Then
                    txt_DescCampo = ActiveControl.Text
                End If
            End If
            Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub
    ''' <summary>
    ''' Comando 0 is a user request: it checks the Novo button and offers to save an unfinished
    ''' entry. Comando 2 follows a delete and closes the recordset. Every path then clears the
    ''' screen and runs Controla_Botoes(1).
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()
            If Comando = 0 Then
                If btn_Novo.Enabled = False Then
                    Exit Sub
                End If
                ' Editar is disabled only in new or edit mode, which is when unsaved changes may
                ' exist.
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Gravar(0)
                    End If
                End If
            End If
            If Comando = 2 Then
                If TbTitulos_APagar.State = 1 Then
                    TbTitulos_APagar.Close()
                End If
            End If
            Type_Cast(Me)
            Formata_Campos()
            Controla_Botoes(1)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub
    ''' <summary>
    ''' Keeps the amount field numeric. Text that is not numeric becomes 0, then "Standard" formats
    ''' it with two decimals and the current culture's group separator.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()
            If Not IsNumeric(txt_VlLancamento.Text) Then
                txt_VlLancamento.Text = 0
            End If
            txt_VlLancamento.Text = Format(txt_VlLancamento.Text, "Standard")
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub
#End Region
#Region "Botões"
    ''' <summary>
    ''' Closes and releases both recordsets before Libera_Form runs, so no cursor stays open after
    ''' the form is gone.
    ''' </summary>
    Private Sub frm_Financeiro_Extrato_Bancario_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbTitulos_APagar.State = 1 Then
                TbTitulos_APagar.Close()
            End If
            TbTitulos_APagar = Nothing
            If TbPermissoes.State = 1 Then
                TbPermissoes.Close()
            End If
            TbPermissoes = Nothing
            Libera_Form(Me)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub
    ''' <summary>
    ''' Central dispatcher for all actions. Each branch fires only when Shift is not held, and the
    ''' toolbar buttons reach here through SendKeys.
    ''' </summary>
    Private Sub frm_Financeiro_Extrato_Bancario_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Novo(0)
                If txt_Codigo.Enabled Then txt_Codigo.Focus()
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Gravar(0)
            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False
                ' With alter rights, in edit mode and with a code already in the table, it offers
                ' to save first (default No). Choosing No clears the errors so the check below
                ' does not block the search.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If Verifica_Localizar(txt_Codigo.Text, "TBL_FINANCEIRO_EXTRATO_BANCARIO", "CD_EXTRATO_BANCARIO") Then
                            If MsgBox("Salvar Registro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If
                ' Any control still marked in error blocks the search.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                    Exit Sub
                Else
                    frm_Nome = Name
                    ' After the search form closes, Localizar loads whatever Codigo_Pesquisado
                    ' then holds. A value of 0 leaves the screen as it is.
                    Centra_Pesquisa(frm_PesqFinanceiro_Extrato_Bancario, "frm_Financeiro_Extrato_Bancario")
                    Localizar()
                End If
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
                If txt_Codigo.Enabled Then txt_Codigo.Focus()
                ' Focus moves to the code field before Cancelar reloads or clears the screen.
                Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Informacao_Tabelas(Me, "TBL_FINANCEIRO_EXTRATO_BANCARIO", "SEL_FINANCEIRO_EXTRATO_BANCARIO")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Close()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub
    Private Sub frm_Financeiro_Extrato_Bancario_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub
    ''' <summary>
    ''' Each toolbar button looks up the name of its shortcut key and sends it, e.g. the Cd_Novo key
    ''' becomes "{name}". Click and keyboard therefore share one path through KeyDown.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As System.Object, e As System.EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub
    Private Sub btn_Editar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub
    Private Sub btn_Excluir_Click(sender As System.Object, e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub
    Private Sub btn_Pesquisar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            ' frm_Chamou is set to this form's name before the search key is sent. Localizar
            ' compares it against "CHAMOU_CADASTRO" before storing txt_DescCampo.
            frm_Chamou = Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub
    Private Sub btn_Imprimir_Click(sender As System.Object, e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub
    Private Sub btn_Salvar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub
    Private Sub btn_Cancelar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub
    Private Sub btn_Ajuda_Click(sender As System.Object, e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(sender As System.Object, e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub
    Private Sub btn_Sair_Click(sender As System.Object, e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub
#End Region
#Region "Programa"
    ''' <summary>
    ''' When another cadastro opened this form with a code in frm_Nome's "CHAMOU_CADASTRO" mode, the
    ''' entry is loaded once the form is visible.
    ''' </summary>
    Private Sub frm_Financeiro_Extrato_Bancario_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Localizar()
                    End If
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub
    ''' <summary>
    ''' Permissions are read first because Novo(0) below reaches Controla_Botoes, which reads
    ''' TbPermissoes. The main recordset gets its connection and client cursor before any Localizar
    ''' opens it.
    ''' </summary>
    Private Sub frm_Financeiro_Extrato_Bancario_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Get_Permissao_Usuario(TbPermissoes, Me)
            Dicas_BarraMenu(Me, bar_Menu)
            Carrega_Imagens()

            Carrega_Configuracoes_Formulario(Me)
            Cria_TxtFoco(Me)

            With TbTitulos_APagar
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Conta Corrente."
            Application.DoEvents()
            ' A numeric group code uses the group access table, and any other value uses the
            ' per-user table. Any matching row sets the flag to 1.
            If IsNumeric(Cod_Grupo_Usuario) Then
                If Busca_Count("TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE", "CD_GRUPO = " & Cod_Grupo_Usuario) > 0 Then
                    Usa_Controle_Conta_Corrente = 1
                Else
                    Usa_Controle_Conta_Corrente = 0
                End If
            Else
                If Busca_Count("TBL_USUARIOS_ACESSOS_CONTA_CORRENTE", "CD_CODUSUARIO = " & Codigo_Usuario) > 0 Then
                    Usa_Controle_Conta_Corrente = 1
                Else
                    Usa_Controle_Conta_Corrente = 0
                End If
            End If

            ' The form always opens on a blank new entry. When it was called from another cadastro
            ' with a code, that entry is then loaded over it.
            Novo(0)
            If frm_Chamou = "CHAMOU_CADASTRO" Then
                If Codigo_Pesquisado > 0 Then
                    Localizar()
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub
    Private Sub txt_Filial_GotFocus(sender As Object, e As EventArgs) Handles txt_Filial.GotFocus
        ComFocus(Me, txt_Filial, "Código da Filial.")
    End Sub
    Private Sub txt_Filial_LostFocus(sender As Object, e As EventArgs) Handles txt_Filial.LostFocus
        SemFocus(Me, txt_Filial)
    End Sub
    Private Sub txt_Filial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Filial.KeyPress
        ' Numeros filters each keystroke for this code field and returns the character to keep.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Filial_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Filial.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Filial_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub
    ''' <summary>
    ''' An empty field is an error. Text equal to txt_DescCampo is treated as unchanged and skipped.
    ''' A numeric code is looked up only within the current company, and a miss sets Cancel so focus
    ''' stays in the field.
    ''' </summary>
    Private Sub txt_Filial_Validating(sender As Object, e As CancelEventArgs) Handles txt_Filial.Validating
        Try
            If txt_Filial.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.")
                lbl_Filial.Text = ""
                Exit Sub
            End If
            If txt_Filial.Text = txt_DescCampo Then
                Exit Sub
            End If
            If IsNumeric(txt_Filial.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                Application.DoEvents()
                Dim TbFiliais As New ADODB.Recordset, SQL As String

                With TbFiliais
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                SQL = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & txt_Filial.Text & " AND CD_EMPRESA = " & Codigo_Empresa
                Call Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Name, 0, TbFiliais, SQL)
                SQL = String.Empty

                If TbFiliais.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Nenhuma Filial com este Código")
                    e.Cancel = True
                Else
                    lbl_Filial.Text = TbFiliais.Fields("DS_FILIAL").Value
                    ' Calling Provider_Erro without a message clears this control's error.
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Filial)
                End If

                TbFiliais.Close()
                TbFiliais = Nothing

            Else
                lbl_Filial.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.")
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub
    Private Sub btn_Filial_Click(sender As Object, e As EventArgs) Handles btn_Filial.Click
        Try
            frm_Nome = Name
            ' Opens the branch search form. frm_Nome is set just before so the search form can
            ' tell which screen called it.
            Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub
    Private Sub txt_OBS_GotFocus(sender As Object, e As EventArgs) Handles txt_OBS.GotFocus
        ComFocus(Me, txt_OBS, "Observações Gerais.", False)
    End Sub
    Private Sub txt_OBS_LostFocus(sender As Object, e As EventArgs) Handles txt_OBS.LostFocus
        SemFocus(Me, txt_OBS)
    End Sub
    Private Sub txt_Documento_GotFocus(sender As Object, e As EventArgs) Handles txt_Documento.GotFocus
        ComFocus(Me, txt_Documento, "Número do Documento fiscal.", False)
    End Sub
    Private Sub txt_Documento_LostFocus(sender As Object, e As EventArgs) Handles txt_Documento.LostFocus
        SemFocus(Me, txt_Documento)
    End Sub
    Private Sub txt_Documento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Documento.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    ''' <summary>
    ''' Unchanged text is skipped, and a blank or whitespace-only number marks the field. Cancel is
    ''' never set, so focus can leave and Gravar's check catches the error.
    ''' </summary>
    Private Sub txt_Documento_Validating(sender As Object, e As CancelEventArgs) Handles txt_Documento.Validating
        Try
            If txt_Documento.Text = txt_DescCampo Then
                Exit Sub
            End If
            If Trim(txt_Documento.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Documento, "O número do Documento é Obrigatório.")
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_Documento, "")
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub
    Private Sub txt_Sequencia_GotFocus(sender As Object, e As EventArgs) Handles txt_Sequencia.GotFocus
        ComFocus(Me, txt_Sequencia, "Sequência do Extrato.", False)
    End Sub
    Private Sub txt_Sequencia_LostFocus(sender As Object, e As EventArgs) Handles txt_Sequencia.LostFocus
        SemFocus(Me, txt_Sequencia)
    End Sub
    Private Sub txt_Sequencia_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Sequencia.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_DtLancamento_GotFocus(sender As Object, e As EventArgs) Handles txt_DtLancamento.GotFocus
        ComFocus(Me, txt_DtLancamento, "Data de Lançamento do Extrato.", False)
    End Sub
    Private Sub txt_DtLancamento_LostFocus(sender As Object, e As EventArgs) Handles txt_DtLancamento.LostFocus
        SemFocus(Me, txt_DtLancamento)
    End Sub
    Private Sub txt_DtLancamento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtLancamento.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Format_Data reformats the typed date and returns False when it is not valid. Cancel then
    ''' keeps focus in the field until the date is fixed.
    ''' </summary>
    Private Sub txt_DtLancamento_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtLancamento.Validating
        Try
            If txt_DtLancamento.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtLancamento, "A Data de Lançamento é Obrigatório.")
                Exit Sub
            End If
            If Trim(txt_DtLancamento.Text) <> "" Then
                If Not Format_Data(txt_DtLancamento, txt_DtLancamento.Text) Then e.Cancel = True
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub
    Private Sub txt_Agencia_Bancaria_GotFocus(sender As Object, e As EventArgs) Handles txt_Agencia_Bancaria.GotFocus
        ComFocus(Me, txt_Agencia_Bancaria, "Agência Bancária.", False)
    End Sub
    Private Sub txt_Agencia_Bancaria_LostFocus(sender As Object, e As EventArgs) Handles txt_Agencia_Bancaria.LostFocus
        SemFocus(Me, txt_Agencia_Bancaria)
    End Sub
    Private Sub txt_Agencia_Bancaria_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Agencia_Bancaria.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    ''' <summary>
    ''' Applies only to users with alter rights. When Editar is off (new or edit mode), the user
    ''' chooses Cancel (the default, which keeps the form open), Yes (save) or No (discard).
    ''' </summary>
    Private Sub frm_Financeiro_Extrato_Bancario_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If Not btn_Editar.Enabled Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?",
                                       vbQuestion + vbYesNoCancel + vbDefaultButton3, My.Application.Info.Title)
                        Case Is = MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case Is = MsgBoxResult.Yes
                            Gravar(0)
                        Case Is = MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                ' When the MDI parent is closing, choosing No disposes the form
                                ' directly.
                                MyBase.Dispose()
                            End If
                    End Select
                End If
                ' A failed save leaves error marks, and those marks keep the form open.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub
    Private Sub txt_VlTitulo_GotFocus(sender As Object, e As EventArgs) Handles txt_VlLancamento.GotFocus
        ComFocus(Me, txt_VlLancamento, "Valor do Título.", False)
    End Sub
    Private Sub txt_VlTitulo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlLancamento.KeyPress
        ' NumerosD gets the key together with the field's current text to decide which character
        ' to keep.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_VlTitulo_LostFocus(sender As Object, e As EventArgs) Handles txt_VlLancamento.LostFocus
        SemFocus(Me, txt_VlLancamento)
    End Sub
    ''' <summary>
    ''' Reformats the amount and clears the error only when it is above zero. It never sets an error
    ''' itself, and Gravar's check rejects zero.
    ''' </summary>
    Private Sub txt_VlTitulo_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlLancamento.Validating
        Try
            Formata_Campos()
            If CDbl(txt_VlLancamento.Text) > 0 Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_VlLancamento)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub
    Private Sub txt_Codigo_GotFocus(sender As Object, e As EventArgs) Handles txt_Codigo.GotFocus
        ComFocus(Me, txt_Codigo, "Código para Pesquisar.", False)
    End Sub
    Private Sub txt_Codigo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Codigo.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Codigo_LostFocus(sender As Object, e As EventArgs) Handles txt_Codigo.LostFocus
        SemFocus(Me, txt_Codigo)
    End Sub
    ''' <summary>
    ''' Looks up the typed code within the current company and branch. A match loads the entry. A
    ''' miss shows a message, clears the field and starts a new entry, because this field is only a
    ''' search key.
    ''' </summary>
    Private Sub txt_Codigo_Validating(sender As Object, e As CancelEventArgs) Handles txt_Codigo.Validating
        Try
            If txt_Codigo.Text = txt_DescCampo Then
                Exit Sub
            End If
            If IsNumeric(txt_Codigo.Text) Then
                Dim TbExtrato As New ADODB.Recordset
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                Application.DoEvents()
                With TbExtrato
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With
                Dim SQL As String = "SELECT CD_EXTRATO_BANCARIO FROM DBO.TBL_FINANCEIRO_EXTRATO_BANCARIO WHERE (CD_EXTRATO_BANCARIO = " & txt_Codigo.Text & ") AND (CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & Codigo_Filial & ")"
                Call Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Name, 0, TbExtrato, SQL)
                SQL = String.Empty
                If TbExtrato.RecordCount > 0 Then
                    Codigo_Pesquisado = TbExtrato.Fields("CD_EXTRATO_BANCARIO").Value
                    Localizar()
                Else
                    MsgBox("Nenhum Registro Localizado!" & vbNewLine & "O Código Digitado é Utilizado Apenas para Pesquisa.",
                           vbExclamation, My.Application.Info.Title)
                    If txt_Codigo.Enabled = True Then
                        txt_Codigo.Focus()
                    End If
                    txt_Codigo.Text = ""
                    Novo(0)
                End If

                TbExtrato.Close()
                TbExtrato = Nothing
            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(txt_Codigo.Text) Then
            frm_Nome = Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes)
        End If
    End Sub
    Private Sub txt_Conta_Corrente_GotFocus(sender As Object, e As EventArgs) Handles txt_Conta_Corrente.GotFocus
        ComFocus(Me, txt_Conta_Corrente, "Código da Conta Corrente.", False)
    End Sub
    Private Sub txt_Conta_Corrente_LostFocus(sender As Object, e As EventArgs) Handles txt_Conta_Corrente.LostFocus
        SemFocus(Me, txt_Conta_Corrente)
    End Sub
    Private Sub txt_Conta_Corrente_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Conta_Corrente.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Conta_Corrente_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub
    Private Sub txt_Conta_Corrente_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Conta_Corrente.KeyPress
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub
    ''' <summary>
    ''' An empty field is an error, and unchanged text is skipped. Text that is not numeric opens
    ''' the account search. If the text is still not numeric afterwards, the field and label are
    ''' cleared.
    ''' </summary>
    Private Sub txt_Conta_Corrente_Validating(sender As Object, e As CancelEventArgs) Handles txt_Conta_Corrente.Validating
        Try
            If txt_Conta_Corrente.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "Código da Conta Corrente é Obrigatório.")
                lbl_Conta_Corrente.Text = ""
                Exit Sub
            End If
            If txt_Conta_Corrente.Text = txt_DescCampo Then
                Exit Sub
            End If
            If IsNumeric(txt_Conta_Corrente.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Corrente."
                Application.DoEvents()
                Dim TbContaCorrente As New ADODB.Recordset, SQL As String

                With TbContaCorrente
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' The query depends on the user. With user code 0, the account must belong to the
                ' session's branch. Without access control, accounts of the branch or marked to
                ' show in all branches are accepted. With access control, the same rules apply but
                ' the account must also be in the group's or the user's access list.
                If Codigo_Usuario <> 0 Then
                    If Usa_Controle_Conta_Corrente = 0 Then
                        SQL = "SELECT DS_CONTA_CORRENTE, CD_CONTA_CTB, DS_CONTA FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE WHERE (X_ATIVO = 1) AND (CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ") AND (CD_FILIAL = " & Codigo_Filial & " OR X_EXIBIR_TODAS_FILIAIS = 1) AND (CD_EMPRESA = " & Codigo_Empresa & ")"
                    Else
                        If IsNumeric(Cod_Grupo_Usuario) Then
                            SQL = "SELECT dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE, dbo.SEL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE, dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CTB, dbo.SEL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA FROM dbo.SEL_FINANCEIRO_CONTA_CORRENTE INNER JOIN dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE ON dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE WHERE (dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_GRUPO = " & Cod_Grupo_Usuario & ") AND (dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ") AND (dbo.SEL_FINANCEIRO_CONTA_CORRENTE.X_ATIVO = 1) AND (dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_FILIAL = " & Codigo_Filial & " OR dbo.SEL_FINANCEIRO_CONTA_CORRENTE.X_EXIBIR_TODAS_FILIAIS = 1) AND (dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_EMPRESA = " & Codigo_Empresa & ") "
                        Else
                            SQL = "SELECT dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE, dbo.SEL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE, dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CTB, dbo.SEL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA FROM dbo.SEL_FINANCEIRO_CONTA_CORRENTE INNER JOIN dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE ON dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE WHERE (dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CODUSUARIO = " & Codigo_Usuario & ") AND (dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ") AND (dbo.SEL_FINANCEIRO_CONTA_CORRENTE.X_ATIVO = 1) AND (dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_FILIAL = " & Codigo_Filial & " OR dbo.SEL_FINANCEIRO_CONTA_CORRENTE.X_EXIBIR_TODAS_FILIAIS = 1) AND (dbo.SEL_FINANCEIRO_CONTA_CORRENTE.CD_EMPRESA = " & Codigo_Empresa & ") "
                        End If
                    End If
                Else
                    SQL = "SELECT DS_CONTA_CORRENTE, CD_CONTA_CTB, DS_CONTA FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE WHERE (X_ATIVO = 1) AND (CD_CONTA_CORRENTE = " & txt_Conta_Corrente.Text & ") AND (CD_FILIAL = " & Codigo_Filial & ") AND (CD_EMPRESA = " & Codigo_Empresa & ")"
                End If
                Call Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Name, 0, TbContaCorrente, SQL)
                SQL = String.Empty

                ' An unknown or unauthorized account sets Cancel, keeping focus until a valid code
                ' is typed.
                If TbContaCorrente.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "Nenhuma Conta Corrente com este Código.")
                    e.Cancel = True
                Else
                    lbl_Conta_Corrente.Text = TbContaCorrente.Fields("DS_CONTA_CORRENTE").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "")
                End If

                TbContaCorrente.Close()
                TbContaCorrente = Nothing
            Else
                If txt_Conta_Corrente.Text <> "" Then
                    frm_Nome = Name
                    Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente, "frm_Financeiro_Conta_Corrente", False)
                    If Not IsNumeric(txt_Conta_Corrente.Text) Then
                        txt_Conta_Corrente.Text = ""
                        lbl_Conta_Corrente.Text = ""
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente)
                    End If
                Else
                    lbl_Conta_Corrente.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "Código da Conta Corrente é Obrigatório.")
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub
    Private Sub btn_Conta_Corrente_Click(sender As Object, e As EventArgs) Handles btn_Conta_Corrente.Click
        Try
            frm_Nome = Name
            ' Opens the checking account search form, with frm_Nome set first as in the branch
            ' search.
            Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente, "frm_Financeiro_Conta_Corrente", False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub
    Private Sub txt_Identificador_GotFocus(sender As Object, e As EventArgs) Handles txt_Identificador.GotFocus
        ComFocus(Me, txt_Identificador, "Espécie do Documento Fiscal.", False)
    End Sub
    Private Sub txt_Identificador_LostFocus(sender As Object, e As EventArgs) Handles txt_Identificador.LostFocus
        SemFocus(Me, txt_Identificador)
    End Sub
    Private Sub txt_Identificador_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Identificador.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    ''' <summary>
    ''' Rejects an empty field, skips text equal to txt_DescCampo, and rejects whitespace-only text.
    ''' Otherwise it clears the error.
    ''' </summary>
    Private Sub txt_Identificador_Validating(sender As Object, e As CancelEventArgs) Handles txt_Identificador.Validating
        Try
            If txt_Identificador.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Identificador, "Código do Identificador é Obrigatório.")
                Exit Sub
            End If
            If txt_Identificador.Text = txt_DescCampo Then
                Exit Sub
            End If
            If Trim(txt_Identificador.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Identificador, "Código do Identificador é Obrigatório.")
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_Identificador, "")
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Name)
        End Try
    End Sub

#End Region

End Class
