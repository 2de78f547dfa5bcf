' Edits one row of TBL_FINANCEIRO_BOLETOS_COMANDOS, identified by a command code plus a bank
' number, and keeps the screen, the toolbar and the user's rights in step. Load reads the rights
' into TbPermissoes, fills the bank combo, gives TbBoleto_Carteira its connection and then opens a
' blank record with Novo(0), so those steps must precede any save or search. Toolbar clicks send
' shortcut keys that the form's KeyDown handler routes to Novo, Gravar, Localizar, Alterar,
' Excluir, Cancelar or Relatorio. Localizar reads the row from the SEL_ view, and Gravar writes
' the table and then reloads through Localizar. Controla_Botoes sets the buttons for new, edit or
' loaded mode and keeps before and after snapshots of the screen so that changes can be logged.
' The shared Codigo_Pesquisado carries the code to load into Localizar, which resets it to 0.
Imports ADODB
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.BD

''' <summary>
''' Form state lives in the fields below: two ADODB recordsets opened on the shared connection, a
''' factory whose bank list feeds the combo, and two string arrays that hold screen snapshots
''' between loads.
''' </summary>
Public Class frm_Financeiro_Boletos_Comando

    ' Banks in the order of ListaBancos.BancosAtendidos, which fills cmb_Boleto.
    Private Enum Boleto
        ''' <summary>
        ''' Members number from 0 upward, so BRASIL is 0 and NORDESTE is 22; Verifica_Tipo_Boleto
        ''' compares them directly with cmb_Boleto.SelectedIndex, and the combo indices 23 to 30 are
        ''' matched there as bare numbers.
        ''' </summary>
        BRASIL
        BRADESCO
        CAIXA
        HSBC
        ITAU
        SANTANDER
        SICREDI
        UNIBANCO
        BANRISUL
        SICOOB
        REAL
        ''' <summary>
        ''' CAIXA_SIGCB has the value 11 and gets the same bank number as CAIXA, so the two choices
        ''' differ in the combo but not in ed_NrBanco.
        ''' </summary>
        CAIXA_SIGCB
        MERCANTIL
        SAFRA
        CITIBANK
        PARANÁ_BANCO
        DAYCOVAL
        VIACRED
        SOFISA
        SUL_INVEST
        CECRED
        SULCREDI
        NORDESTE
    End Enum
    '
    Dim Lista_De_Bancos As New FactoryBancos
    '
    Dim TbBoleto_Carteira As New ADODB.Recordset
    '
    Dim TbPermissoes As New ADODB.Recordset
    '
    Dim Vetor_Dados_Atual(0) As String
    ''' <summary>
    ''' Both arrays start with one element. Controla_Botoes treats a length above 1 as a real
    ''' earlier snapshot, and resetting the array with ReDim (0) is how the other routines stop the
    ''' next load from logging a difference.
    ''' </summary>
    Dim Vetor_Dados_Anterior(0) As String
    '
    Private Function Get_Permissao_User_OLD() As Byte
        '
        Try
            '
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status bar repaint before the permission query blocks the UI
            ' thread.
            System.Windows.Forms.Application.DoEvents()
            '
            With TbPermissoes
                ' A client-side cursor gives a usable RecordCount, and the other recordsets in
                ' this form are set up the same way.
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                '
                Dim VarSQL As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
                ' The permission row is found by this form's Name and the logged user's code, and
                ' the method and form names go to Abrir_RecordSet together with the SQL.
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, VarSQL)
                VarSQL = String.Empty
                '
                If TbPermissoes!X_INCLUIR.Value = False And TbPermissoes!X_EXCLUIR.Value = False And TbPermissoes!X_ALTERAR.Value = False Then
                    ' When include, delete and alter are all false, the caption gets a read-only
                    ' suffix; the test reads the current row, so the query has to return one.
                    Me.Text &= (" - SOMENTE LEITURA")
                End If
            End With
            '
        Catch ex As Exception
            ' Every handler in this form sends the exception text and its own method name to
            ' Trata_Erros instead of letting the exception escape.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
        '
    End Function ' FIM ROTINA.
    '
    Private Sub Carrega_Imagens()
        '
        Try
            ' Icons are taken by position from frm_Principal.img_Menus, slots 0 to 9 in toolbar
            ' order plus slot 96 for history, so reordering that list changes these buttons.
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
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images.Item(96)
            '
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
        '
    End Sub ' FIM ROTINA.
    '
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        '
        Try
            ' Comando chooses the mode: 1 for a new record, 3 for editing and 4 for a record just
            ' loaded. Other values only update the status text. A user with none of the three
            ' rights skips the mode choice entirely and gets Habilita_Campo(2) with the editing
            ' buttons off.
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            System.Windows.Forms.Application.DoEvents()
            '
            If TbPermissoes!X_INCLUIR.Value = False And TbPermissoes!X_EXCLUIR.Value = False And TbPermissoes!X_ALTERAR.Value = False Then
                ' This branch applies whatever mode was requested, so a read-only user cannot
                ' reach an editable state through Novo, Alterar or Localizar.
                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1 ' Novo.
                        ' In new mode the include right decides between Habilita_Campo(1) with
                        ' Salvar on and Habilita_Campo(2) with Salvar off.
                        If TbPermissoes!X_INCLUIR.Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            ' Excluir is enabled on an unsaved record so the user can abandon it,
                            ' because Excluir asks "Cancelar Cadastro?" when txt_Codigo is not
                            ' numeric.
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        ' Clearing both snapshots means the first load after a new record logs no
                        ' difference against whatever record was on screen before.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)
                        btn_Novo.Enabled = False
                        ' A disabled Editar button is the form's marker for unsaved work;
                        ' Relatorio, Novo, FormClosing and the search key all check it before
                        ' offering to save.
                        btn_Editar.Enabled = False
                        ' With Cancelar on, the bank number is then refilled from the current
                        ' combo choice and any leftover field error icons are cleared.
                        btn_Cancelar.Enabled = True
                        '
                        Call Verifica_Tipo_Boleto()
                        '
                        Call frm_Principal.ErrorProvider.Clear()
                    Case 3 ' Editar.
                        ' Without the alter right, edit mode leaves every control as it was, so
                        ' the record stays read-only.
                        If TbPermissoes!X_ALTERAR.Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            ' The delete right is checked on its own, so an editor may still lack
                            ' the Excluir button.
                            If TbPermissoes!X_EXCLUIR.Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True
                        End If
                    Case 4
                        ' Loaded mode locks the fields and offers Novo and Editar according to the
                        ' include and alter rights.
                        Call Habilita_Campo(2, Me)
                        If TbPermissoes!X_INCLUIR.Value = True Then
                            btn_Novo.Enabled = True
                        Else
                            btn_Novo.Enabled = False
                        End If
                        btn_Salvar.Enabled = False
                        If TbPermissoes!X_ALTERAR.Value = True Then
                            btn_Editar.Enabled = True
                        Else
                            btn_Editar.Enabled = False
                        End If
                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False
                        Call frm_Principal.ErrorProvider.Clear()
                        ' The screen is captured after the load so the snapshot matches what the
                        ' database returned.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        ' Changes are logged only when an earlier snapshot exists. Example: the
                        ' first Localizar on code 5 leaves Anterior with length 1, so nothing is
                        ' logged; after an edit, Gravar reloads through Localizar, Anterior now
                        ' holds the first load, and Grava_Vetor_Dados_Tela receives both arrays
                        ' for code 5.
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_FINANCEIRO_BOLETOS_COMANDOS", txt_Codigo.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        ' The current capture becomes the baseline for the next reload's
                        ' comparison.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If
            '
            frm_Principal.st_Status.Text = "Pronto."
            '
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
        '
    End Sub ' FIM ROTINA.
    '
    Private Sub Relatorio()
        '
        Try
            '
            If Not IsNumeric(txt_Codigo.Text) Then
                ' A record with no numeric code is saved first. If validation keeps the code
                ' non-numeric, there is nothing to print and the report is skipped.
                Call Gravar(0)
                If Not IsNumeric(txt_Codigo.Text) Then
                    Exit Sub
                End If
            ElseIf TbPermissoes!X_ALTERAR.Value = True Then
                ' An existing record in edit state, with Editar disabled, is offered a save first,
                ' and only to users with the alter right.
                If Not btn_Editar.Enabled Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If
                End If
            End If
            '
            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            ' The report is then restricted to this record by a formula on the view's CD_COMANDO,
            ' built from txt_Codigo and placed in the shared Ds_Formula_Relatorio before
            ' Centra_Relatorio runs.
            System.Windows.Forms.Application.DoEvents()
            '
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            '
            Ds_Formula_Relatorio = "{SEL_FINANCEIRO_BOLETOS_COMANDOS.CD_COMANDO} = " & txt_Codigo.Text
            '
            Call Centra_Relatorio("rel_Boletos_Carteira.lay", _
                                  "RELAÇÃO DE CARTEIRA DE BOLETOS CADASTRADAS.", _
                                  "Relatório de Carteira de Boletos Cadastradas", _
                                  Nothing, _
                                  "", _
                                  0)
            '
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
        '
    End Sub ' FIM ROTINA.
    '
    Private Sub Alterar()
        '
        Try
            '
            If Not btn_Editar.Enabled Then
                ' A disabled Editar button means the user is already editing or lacks the right,
                ' so the key is ignored.
                Exit Sub
            End If
            '
            Call Controla_Botoes(3)
            '
            If Me.txt_Carteira.Enabled Then
                ' Focus goes to the name field only when edit mode actually enabled it.
                Me.txt_Carteira.Focus()
            End If
            '
            frm_Principal.st_Status.Text = "Pronto."
            '
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
        '
    End Sub ' FIM ROTINA.
    '
    Private Sub Cancelar()
        '
        Try
            If IsNumeric(txt_Codigo.Text) Then
                ' Discarding edits reloads the saved row. Localizar filters on the current
                ' ed_NrBanco text as well as on this code, so a changed bank number can make the
                ' reload find nothing.
                Codigo_Pesquisado = txt_Codigo.Text
                '
                Call Localizar()
            Else
                ' Without a saved code, cancelling clears the fields with Type_Cast and returns to
                ' new mode.
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
        '
    End Sub ' FIM.
    '
    Private Sub Excluir()
        '
        Try
            If Not btn_Excluir.Enabled Then
                ' Excluir is disabled for users without the delete right and in loaded mode, so
                ' the key does nothing then.
                Exit Sub
            End If
            '
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            System.Windows.Forms.Application.DoEvents()
            '
            If IsNumeric(Me.txt_Codigo.Text) Then
                ' DefaultButton2 makes "No" the default answer, so pressing Enter does not delete.
                If MsgBox(("Confirma Exclusão da Carteira : " & Me.txt_Carteira.Text & "?"), _
                          MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, _
                          My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                Else
                    '
                    Call Loading_Inicia(False)
                    ' The delete filters on CD_COMANDO and NR_BANCO, so only the row shown on
                    ' screen is removed.
                    Call Deleta_Dados("TBL_FINANCEIRO_BOLETOS_COMANDOS", "(CD_COMANDO = " & txt_Codigo.Text & ") AND (NR_BANCO = '" & Replace(Me.ed_NrBanco.Text, "'", "''") & "')")
                    '
                End If
            ElseIf MsgBox("Cancelar Cadastro?", _
                          MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, _
                          My.Application.Info.Title) = MsgBoxResult.No Then
                ' For an unsaved record the prompt asks whether to abandon it, and both branches
                ' end in Novo(2).
                Exit Sub
            End If
            '
            Call Novo(2)
            '
            If Me.txt_Carteira.Enabled Then
                Me.txt_Carteira.Focus()
            End If
            '
            frm_Principal.st_Status.Text = "Pronto."
            '
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
        '
    End Sub ' FIM ROTINA.
    '
    Private Sub Gravar(ByVal Comando As Byte)
        '
        Dim VarSQL As String
        '
        Try
            '
            If Not btn_Salvar.Enabled Then
                Exit Sub
            End If
            '
            Call SendKeys.Send("{TAB}")
            '
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            System.Windows.Forms.Application.DoEvents()
            '
            If Not IsNumeric(Me.txt_Codigo.Text) Then
                ' The three required fields are marked through the shared ErrorProvider; the check
                ' below also catches errors left by the Validating handlers.
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Codigo, "Código do Comando é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
            If Trim(Me.txt_Carteira.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Carteira, "Nome do Comando é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
            If Not IsNumeric(Me.ed_NrBanco.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.ed_NrBanco, "Número do Banco no Bacen é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
            ' Verifica_ErrorProvider decides whether any error is still shown on the form, and if
            ' so the save stops and Seta_Foco_Erro receives the provider and this form.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If
            '
            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            System.Windows.Forms.Application.DoEvents()
            '
            Call Loading_Inicia(False)
            '
            With TbBoleto_Carteira
                '
                If .State = ADODB.ObjectStateEnum.adStateClosed Then
                    ' When the recordset is closed, after Novo(2) or on the first save, a query on
                    ' CD_COMANDO = 0 opens it on the table to supply the columns for AddNew.
                    VarSQL = "SELECT * FROM DBO.TBL_FINANCEIRO_BOLETOS_COMANDOS WHERE (CD_COMANDO = 0)"
                    .Open(VarSQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                    VarSQL = String.Empty
                End If
                ' The row is keyed by code plus bank number. A count of 0 inserts a new row and
                ' records the creating user in CD_USUARIO; otherwise the recordset is reopened on
                ' that exact row and updated in place.
                If Busca_Count("TBL_FINANCEIRO_BOLETOS_COMANDOS", "CD_COMANDO = " & Me.txt_Codigo.Text & " AND (NR_BANCO = '" & Replace(Me.ed_NrBanco.Text, "'", "''") & "')") <= 0 Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                Else
                    .Close()
                    VarSQL = "SELECT * FROM DBO.TBL_FINANCEIRO_BOLETOS_COMANDOS WHERE CD_COMANDO = " & Me.txt_Codigo.Text & " AND (NR_BANCO = '" & Replace(Me.ed_NrBanco.Text, "'", "''") & "')"
                    .Open(VarSQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                    VarSQL = String.Empty
                End If
                ' These fields are written on both insert and update, and the modifying user and
                ' DT_ATUALIZACAO come from the current session and from
                ' Busca_DataHora_Servidor(4).
                .Fields("CD_COMANDO").Value = Me.txt_Codigo.Text
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("DS_COMANDO").Value = Me.txt_Carteira.Text
                .Fields("NR_BANCO").Value = Me.ed_NrBanco.Text
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                .Update()
                '
            End With
            '
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            ' Reloading through Localizar refreshes the view-only columns such as logins and dates
            ' and runs Controla_Botoes(4), which logs the edit.
            Codigo_Pesquisado = txt_Codigo.Text
            Call Localizar()
            frm_Principal.st_Status.Text = "Pronto."
            '
        Catch ex As Exception
            ' State 1 is adStateOpen; a pending AddNew or edit is cancelled so that the next save
            ' does not find the recordset in edit mode.
            If TbBoleto_Carteira.State = 1 AndAlso Not TbBoleto_Carteira.BOF AndAlso Not TbBoleto_Carteira.EOF Then TbBoleto_Carteira.CancelUpdate()
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
        '
    End Sub ' FIM ROTINA.
    '
    Private Sub Localizar()
        '
        Dim VarSQL As String
        '
        Try
            '
            If Codigo_Pesquisado < 0 Then
                ' A negative Codigo_Pesquisado is treated as no request and leaves the screen
                ' untouched.
                Exit Sub
            End If
            '
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            System.Windows.Forms.Application.DoEvents()
            '
            Call Loading_Inicia(False)
            '
            With TbBoleto_Carteira
                '
                If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()
                ' The lookup uses the shared code and the current ed_NrBanco text, so callers must
                ' set the bank field first, as the search key does by calling
                ' Verifica_Tipo_Boleto.
                VarSQL = "SELECT * FROM DBO.SEL_FINANCEIRO_BOLETOS_COMANDOS WHERE (CD_COMANDO = " & Codigo_Pesquisado & ") AND (NR_BANCO = '" & Replace(Me.ed_NrBanco.Text, "'", "''") & "')"
                .Open(VarSQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                ' The shared code is reset at once so a later Shown event or call does not reload
                ' the same record.
                Codigo_Pesquisado = 0
                VarSQL = String.Empty
                ' With no matching row, the screen and buttons stay as they were and only the
                ' loading indicator is ended.
                If .RecordCount <= 0 Then
                    Call Loading_Fim(False)
                    Exit Sub
                End If
                '
                If IsNumeric(.Fields("CD_COMANDO").Value) Then
                    Me.txt_Codigo.Text = .Fields("CD_COMANDO").Value
                End If
                If IsNumeric(.Fields("NR_BANCO").Value) Then
                    Me.ed_NrBanco.Text = .Fields("NR_BANCO").Value
                End If
                If Not IsDBNull(.Fields("DS_COMANDO").Value) Then
                    Me.txt_Carteira.Text = .Fields("DS_COMANDO").Value
                End If
                If IsDate(.Fields("DT_CADASTRO").Value) Then
                    Me.lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                End If
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then
                    Me.lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                End If
                ' The login names of the creating and updating users come from the SEL_ view,
                ' which is why the lookup reads the view and not the table.
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                System.Windows.Forms.Application.DoEvents()
                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then
                    Me.lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                End If
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then
                    Me.lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                End If
                '
            End With
            '
            If Me.ActiveControl IsNot Nothing Then txt_DescCampo = Me.ActiveControl.Text
            ' txt_DescCampo receives the focused control's loaded text, which the Validating
            ' handlers compare against to skip unchanged fields; loaded mode then locks the form
            ' and snapshots it.
            Call Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."
            '
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
        '
    End Sub ' FIM ROTINA.
    '
    Private Sub Novo(ByVal Comando As Byte)
        '
        Try
            '
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            System.Windows.Forms.Application.DoEvents()
            '
            If Comando = 0 Then ' Botão NOVO.
                ' Comando 0 comes from the New key and from Load. It respects the button state and
                ' offers to save unsaved work first, while other values skip these checks.
                If Not btn_Novo.Enabled Then
                    Exit Sub
                ElseIf Not btn_Editar.Enabled Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If
                End If
            End If
            '
            If Comando = 2 Then
                ' After a delete (Comando 2) the recordset is closed, so the next Gravar reopens
                ' it on the empty query instead of reusing a removed row.
                If TbBoleto_Carteira.State = ADODB.ObjectStateEnum.adStateOpen Then TbBoleto_Carteira.Close()
            End If
            '
            Call Type_Cast(Me)
            ' Type_Cast clears the fields before new mode resets the snapshots and refills the
            ' bank number.
            Call Controla_Botoes(1)
            '
            frm_Principal.st_Status.Text = "Pronto."
            '
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
        '
    End Sub ' FIM ROTINA.
    '
    Private Sub Verifica_Tipo_Boleto()
        '
        Try
            ' The combo index selects a three-digit bank number for ed_NrBanco. Example: index 1
            ' equals Boleto.BRADESCO and writes "237". Some entries share a number: CAIXA and
            ' CAIXA_SIGCB give "104", VIACRED and CECRED give "085", and SUL_INVEST gives "237".
            ' An index with no case, such as -1 when nothing is selected, leaves the field
            ' unchanged.
            Select Case cmb_Boleto.SelectedIndex
                Case Boleto.BRASIL
                    ed_NrBanco.Text = "001"
                Case Boleto.BRADESCO
                    ed_NrBanco.Text = "237"
                Case Boleto.CAIXA, Boleto.CAIXA_SIGCB
                    ed_NrBanco.Text = "104"
                Case Boleto.HSBC
                    ed_NrBanco.Text = "399"
                Case Boleto.ITAU
                    ed_NrBanco.Text = "341"
                Case Boleto.SANTANDER
                    ed_NrBanco.Text = "033"
                Case Boleto.SICREDI
                    ed_NrBanco.Text = "748"
                Case Boleto.UNIBANCO
                    ed_NrBanco.Text = "409"
                Case Boleto.BANRISUL
                    ed_NrBanco.Text = "041"
                Case Boleto.SICOOB
                    ed_NrBanco.Text = "756"
                Case Boleto.REAL
                    ed_NrBanco.Text = "356"
                Case Boleto.MERCANTIL
                    ed_NrBanco.Text = "389"
                Case Boleto.SAFRA
                    ed_NrBanco.Text = "422"
                Case Boleto.CITIBANK
                    ed_NrBanco.Text = "745"
                Case Boleto.PARANÁ_BANCO
                    ed_NrBanco.Text = "254"
                Case Boleto.DAYCOVAL
                    ed_NrBanco.Text = "707"
                Case Boleto.VIACRED
                    ed_NrBanco.Text = "085"
                Case Boleto.CECRED
                    ed_NrBanco.Text = "085"
                Case Boleto.SOFISA
                    ed_NrBanco.Text = "637"
                Case Boleto.SUL_INVEST
                    ed_NrBanco.Text = "237"
                Case Boleto.NORDESTE
                    ed_NrBanco.Text = "004"
                ' Indices past NORDESTE (22) have no enum member and are matched as plain numbers;
                ' index 23 writes the same "756" as SICOOB.
                Case 23
                    ed_NrBanco.Text = "756"
                Case 24
                    ed_NrBanco.Text = "070"
                Case 25
                    ed_NrBanco.Text = "091"
                Case 26
                    ed_NrBanco.Text = "136"
                Case 27
                    ed_NrBanco.Text = "084"
                Case 28
                    ed_NrBanco.Text = "376"
                Case 29
                    ed_NrBanco.Text = "077"
                Case 30
                    ed_NrBanco.Text = "133"
            End Select
            '
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
        '
    End Sub ' FIM ROTINA.
    '
    Private Sub frm_Financeiro_Boletos_Comando_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        '
        Try
            ' Both recordsets are closed and released before Libera_Form runs, so no cursor stays
            ' open on the shared connection after the form goes.
            If TbBoleto_Carteira.State = ADODB.ObjectStateEnum.adStateOpen Then TbBoleto_Carteira.Close()
            TbBoleto_Carteira = Nothing
            If TbPermissoes.State = ADODB.ObjectStateEnum.adStateOpen Then TbPermissoes.Close()
            TbPermissoes = Nothing
            Call Libera_Form(Me)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
        '
    End Sub ' FIM ROTINA.
    '
    Private Sub frm_Financeiro_Boletos_Comando_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        '
        Try
            '
            If TbPermissoes!X_Alterar.Value = True Then
                ' Only users with the alter right who have unsaved work, shown by a disabled
                ' Editar button, are asked to save when closing.
                If Not btn_Editar.Enabled Then
                    Select Case MsgBox(Me.Text & " não salvo." & vbCr & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            ' Cancel keeps the form open with its contents intact.
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Call Gravar(0)
                        Case MsgBoxResult.No
                            Call frm_Principal.ErrorProvider.Clear()
                            ' When the MDI parent is closing and the user declines to save, the
                            ' form is disposed here.
                            If e.CloseReason = System.Windows.Forms.CloseReason.MdiFormClosing Then
                                MyBase.Dispose()
                            End If
                    End Select
                End If
                ' Closing is blocked while any field error remains, which includes a Yes answer
                ' whose save failed validation.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) ' Verifica se algum campo está incorreto.
            End If
            '
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
        '
    End Sub ' FIM ROTINA.
    '
    Private Sub frm_Financeiro_Boletos_Comando_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        '
        Try
            ' Toolbar clicks reach this handler as sent keys, so keyboard and mouse take the same
            ' path, and e.Shift = 0 accepts only the unshifted key.
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Call Novo(0)
                If txt_Carteira.Enabled Then
                    txt_Carteira.Focus()
                End If
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Call Gravar(0)
            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False
                ' Before searching, unsaved work is offered a save when Verifica_Localizar accepts
                ' the current code; answering No clears the error icons instead.
                If TbPermissoes!X_ALTERAR.Value = True Then
                    If Not btn_Editar.Enabled Then
                        If Verifica_Localizar(txt_Codigo.Text, "TBL_FINANCEIRO_BOLETOS_COMANDOS", "CD_COMANDO", 0) Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Call Gravar(0)
                            Else
                                Call frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If
                ' The search is not opened while any field still shows an error.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then Exit Sub
                '
                frm_Nome = Me.Name
                ' frm_Nome tells the search form which form called it, and Codigo_Pesquisado is
                ' read after the search form returns.
                Call Centra_Pesquisa(frm_PesqFinanceiro_Boletos_Comandos, "frm_Financeiro_Boletos_Comando", False, False)
                ' A record picked in the search starts with no previous snapshot.
                If Codigo_Pesquisado > 0 Then ReDim Vetor_Dados_Anterior(0)
                ' The bank number is refreshed from the combo before Localizar, because the lookup
                ' filters on it.
                Call Verifica_Tipo_Boleto()
                Call Localizar()
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Call Relatorio()
            ElseIf e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Call Alterar()
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Call Excluir()
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                ' Focus moves to the name field before Cancelar reloads or clears the record.
                If txt_Carteira.Enabled Then
                    txt_Carteira.Focus()
                End If
                Call Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                ' The table and view names are handed to Informacao_Tabelas for the info key.
                Call Informacao_Tabelas(Me, "TBL_FINANCEIRO_BOLETOS_COMANDOS", "SEL_FINANCEIRO_BOLETOS_COMANDOS")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If
            '
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
        '
    End Sub ' FIM ROTINA.
    '
    Private Sub frm_Financeiro_Boletos_Comando_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        '
        Try
            ' Enter_Tab receives every key press on the form.
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
        '
    End Sub ' FIM ROTINA.
    '
    Private Sub frm_Financeiro_Boletos_Comando_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        '
        Try
            ' Permissions must be read first, because Controla_Botoes and the save prompts read
            ' TbPermissoes on every call.
            Call Get_Permissao_Usuario(TbPermissoes, Me) ' =>> Pesquisa Permissões do Usuário Sobre o Formulário.
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)
            ' The combo is filled from the factory's bank list, so its index order must match the
            ' Boleto enum and the numeric cases in Verifica_Tipo_Boleto.
            cmb_Boleto.DataSource = Lista_De_Bancos.ListaDeBancos
            cmb_Boleto.DisplayMember = "NomeBanco"
            cmb_Boleto.ValueMember = "IdBanco"
            ' The connection and cursor location are set here once, because Gravar and Localizar
            ' call Open without passing a connection.
            TbBoleto_Carteira.ActiveConnection = ConexaoBd.CnBanco
            TbBoleto_Carteira.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            ' The form opens on a blank record in new mode.
            Call Novo(0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
        '
    End Sub ' FIM ROTINA.
    '
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        '
        Try
            ' Busca_Descricao_Tecla turns the shortcut code into SendKeys text, and the click then
            ' goes through the KeyDown handler like a key press.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
        '
    End Sub ' FIM ROTINA.
    '
    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        '
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
        '
    End Sub ' FIM ROTINA.
    '
    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        '
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
        '
    End Sub ' FIM ROTINA.
    '
    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        '
        Try
            ' frm_Chamou is set before the search key is sent.
            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
        '
    End Sub ' FIM ROTINA.
    '
    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        '
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
        '
    End Sub ' FIM ROTINA.
    '
    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        '
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
        '
    End Sub ' FIM ROTINA.
    '
    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        '
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
        '
    End Sub ' FIM ROTINA.
    '
    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        '
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
        '
    End Sub ' FIM ROTINA.
    '
    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        '
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
        '
    End Sub ' FIM ROTINA.
    '
    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        '
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
        '
    End Sub ' FIM ROTINA.
    '
#Region "CHAMADAS ESPECIAIS"
    '
    Private Sub frm_Financeiro_Boletos_Comando_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        '
        Try
            '
            Select Case frm_Nome
                ' When another form opened this one with frm_Nome set to "CHAMOU_CADASTRO" and a
                ' positive code, that record is loaded as soon as the form is shown.
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()
                    End If
            End Select
            '
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
        '
    End Sub ' FIM ROTINA.
    '
#End Region
    '
#Region "CONTROLE DE CAMPOS"
    '
    Private Sub txt_Carteira_GotFocus(sender As Object, e As EventArgs) Handles txt_Carteira.GotFocus
        ' ComFocus receives the hint text for the focused field, and SemFocus is called when it
        ' loses focus.
        Call ComFocus(Me, txt_Carteira, "Nome do Comando.", 0)
    End Sub
    '
    Private Sub txt_Carteira_LostFocus(sender As Object, e As EventArgs) Handles txt_Carteira.LostFocus
        Call SemFocus(Me, txt_Carteira, 1)
    End Sub
    '
    Private Sub txt_Carteira_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Carteira.KeyPress
        ' Letras filters each typed character for the name field.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    '
    Private Sub txt_Carteira_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Carteira.Validating
        '
        Try
            ' An unchanged value, equal to txt_DescCampo, is not checked again.
            If txt_Carteira.Text = txt_DescCampo Then Exit Sub
            If Trim(txt_Carteira.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "O Nome da Carteira é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            Else
                ' An empty message clears the error icon set earlier for this field.
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
            '
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
        '
    End Sub ' FIM ROTINA.
    '
    Private Sub txt_NrBanco_GotFocus(sender As Object, e As EventArgs) Handles ed_NrBanco.GotFocus
        Call ComFocus(Me, ed_NrBanco, "Número do Banco no Bacen (Ex.: 001).", 0)
    End Sub
    '
    Private Sub txt_NrBanco_LostFocus(sender As Object, e As EventArgs) Handles ed_NrBanco.LostFocus
        Call SemFocus(Me, ed_NrBanco, 1)
    End Sub
    '
    Private Sub txt_NrBanco_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ed_NrBanco.KeyPress
        ' Numeros maps each key code, so only the characters it returns reach the bank number
        ' field.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    '
    Private Sub txt_NrBanco_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ed_NrBanco.Validating
        '
        Try
            ' As with the name field, text equal to txt_DescCampo skips the check.
            If ed_NrBanco.Text = txt_DescCampo Then Exit Sub
            If Trim(ed_NrBanco.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, ed_NrBanco, "O Número do Banco é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, ed_NrBanco, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
            '
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
        '
    End Sub ' FIM ROTINA.
    '
    Private Sub txt_Codigo_GotFocus(sender As Object, e As EventArgs) Handles txt_Codigo.GotFocus
        Call ComFocus(Me, txt_Codigo, "Código do Comando.", 0)
    End Sub
    '
    Private Sub txt_Codigo_LostFocus(sender As Object, e As EventArgs) Handles txt_Codigo.LostFocus
        Call SemFocus(Me, txt_Codigo, 1)
    End Sub
    '
    Private Sub txt_Codigo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Codigo.KeyPress
        ' The code field uses the same Numeros filter as the bank number.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    '
    Private Sub txt_Codigo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating
        '
        Dim VarSQL As String
        '
        Try
            '
            If txt_Codigo.Text = txt_DescCampo Then Exit Sub
            '
            If IsNumeric(txt_Codigo.Text) Then
                ' A temporary recordset checks the code alone, without the bank. When a row
                ' exists, that code is loaded through Localizar using the current bank text.
                ' Example: typing 5 for an existing command sets Codigo_Pesquisado to 5 and clears
                ' the previous snapshot so no difference is logged.
                Dim TbRecordset As New ADODB.Recordset
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                System.Windows.Forms.Application.DoEvents()
                With TbRecordset
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    VarSQL = "SELECT CD_COMANDO FROM DBO.TBL_FINANCEIRO_BOLETOS_COMANDOS WHERE (CD_COMANDO = " & Me.txt_Codigo.Text & ")"
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbRecordset, VarSQL)
                    VarSQL = String.Empty
                    If .RecordCount > 0 Then
                        Codigo_Pesquisado = .Fields("CD_COMANDO").Value
                        ' Clearing the earlier snapshot keeps the record that was on screen from
                        ' being compared with the one being loaded.
                        ReDim Vetor_Dados_Anterior(0)
                        Call Localizar()
                    End If
                    ' The temporary recordset is closed and released inside the With block.
                    .Close()
                    TbRecordset = Nothing
                End With
            End If
            '
            frm_Principal.st_Status.Text = "Pronto."
            '
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
        '
    End Sub ' FIM ROTINA.
    '
    Private Sub cmb_Boleto_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_Boleto.SelectedIndexChanged
        ' Changing the bank in the combo rewrites ed_NrBanco at once.
        Call Verifica_Tipo_Boleto()
    End Sub
    '
#End Region
    '
    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        ' The change history opens only for a record with a numeric code, and frm_Nome tells the
        ' log search form which form called it.
        If IsNumeric(txt_Codigo.Text) Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub
    '
End Class
