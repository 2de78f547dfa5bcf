' Maintains the rows of TBL_PLANO_CONTAS_AFI_OT, each pairing a company code with an accounting
' account code and two flags stored from combo box indexes. Toolbar buttons never run an action
' directly: they send the matching shortcut key with SendKeys, so every action passes through the
' form's KeyDown handler. The permission recordset TbPermissoes is loaded at Load and read later
' by Controla_Botoes, FormClosing and the search key to decide what is enabled. A record reaches
' the screen only through Localizar, which reads the shared Codigo_Pesquisado, fills the controls
' and calls Controla_Botoes(4); that call also compares screen snapshots to log changes.
' Throughout, a numeric lbl_ID means a saved record, and a disabled btn_Editar means the form is
' in new or edit mode.
Imports System.ComponentModel
Imports System.Reflection
Imports nMivorio.TabOrder

Public Class frm_Plano_Contas_AFI_OT

    ' Mode passed to SemFocus: white back colour.
    Private Enum TipoCampo As Byte
        NaoRequerido = 1
    End Enum
    ''' <summary>
    ''' Held open for the form's lifetime; the X_INCLUIR, X_ALTERAR and X_EXCLUIR fields are read on
    ''' demand by several methods, so it must be filled in Load before Novo(0) reaches
    ''' Controla_Botoes.
    ''' </summary>
    Private TbPermissoes As New ADODB.Recordset

    ''' <summary>
    ''' Snapshot of the screen values taken in Controla_Botoes(4) after a record is loaded.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    ''' <summary>
    ''' Snapshot from the previous load; a length of 1 (the state after ReDim (0)) means there is no
    ''' earlier snapshot, so no change log is written.
    ''' </summary>
    Dim Vetor_Dados_Anterior(0) As String
    ''' <summary>
    ''' Opens the permissions view row for this form's name and the current user into TbPermissoes,
    ''' and appends a read-only tag to the title when include, delete and alter are all denied.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            'Verificando as Permissões do Usuário
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' Lets the status bar repaint before the query blocks the UI thread.
            Application.DoEvents()
            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                Dim Sql_Select As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
                Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, Sql_Select) : Sql_Select = String.Empty
                'Somente Leitura
                If (TbPermissoes.Fields("X_INCLUIR").Value = False) And (TbPermissoes.Fields("X_EXCLUIR").Value = False) And (TbPermissoes.Fields("X_ALTERAR").Value = False) Then
                    Me.Text = Me.Text & " - SOMENTE LEITURA"
                End If
            End With
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Function
    ''' <summary>
    ''' Images come from the main form's shared image list by fixed index, so these indexes must
    ''' follow that list's order; an index out of range throws, and any buttons after it keep no
    ''' image while the error goes to Trata_Erros.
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
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images.Item(96)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Only users with alter permission are asked about unsaved work; a disabled btn_Editar marks
    ''' new or edit mode, because Controla_Botoes(1) and (3) disable it and (4) enables it.
    ''' </summary>
    Private Sub frm_Plano_Contas_AFI_OT_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    ' Yes saves, No discards and clears the shared error markers, Cancel keeps the
                    ' form open; the default button is the third one, Cancel.
                    Select Case MsgBox(Me.Text & " não salvo." & vbCr & _
                                             "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton3 + MsgBoxStyle.YesNoCancel, My.Application.Info.Title)
                        Case MsgBoxResult.Yes
                            Gravar(0)
                        Case MsgBoxResult.No
                            'Não Salva o Registro
                            frm_Principal.ErrorProvider.Clear()
                            ' When the MDI parent is closing, the form is disposed here directly
                            ' after the user discards.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Dispose()
                            End If
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                    End Select
                End If
                ' Runs after the prompt, so a save that left validation errors on the shared
                ' ErrorProvider still cancels the close and keeps the form open.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Central dispatcher for every toolbar action, since the button handlers only send these keys;
    ''' each branch needs Shift to be released, so a Shift chord with the same key does nothing
    ''' here.
    ''' </summary>
    Private Sub frm_Plano_Contas_AFI_OT_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And Not e.Shift Then
                e.Handled = False
                Novo(0)
                If txt_Codigo.Enabled Then txt_Codigo.Focus()
            ElseIf e.KeyCode = Cd_Salvar And Not e.Shift Then
                e.Handled = False
                Gravar(0)
            ElseIf e.KeyCode = Cd_Pesquisar And Not e.Shift Then
                e.Handled = False
                ' Before opening the search, a user who can alter and is in edit mode with a
                ' record that Verifica_Localizar finds by lbl_ID is offered a save; answering No
                ' only clears the error markers.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If Verifica_Localizar(lbl_ID.Text, "TBL_PLANO_CONTAS_AFI_OT", "CD_ID", 0) = True Then
                            Dim Resp As Integer = MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, My.Application.Info.Title)
                            If Resp = MsgBoxResult.Yes Then
                                Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If
                ' Pending validation errors stop the search so the user is not moved away from a
                ' field still marked as wrong.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then Exit Sub
                'Chama Tela de Pesquisa
                frm_Nome = Me.Name
                ' Localizar then loads whatever code is in the shared Codigo_Pesquisado after the
                ' search window returns; if it is still 0, Localizar does nothing and the screen
                ' stays as it was.
                Centra_Pesquisa(frm_Pesq_Plano_Contas_AFI_OT, Me.Name)
                'Executa Pesquisa no Banco Passando o Codigo Selecionado
                Localizar()
            ElseIf e.KeyCode = Cd_Imprimir And Not e.Shift Then
                ' The print key has no action on this form beyond leaving the key unhandled.
                e.Handled = False

            ElseIf e.KeyCode = Cd_Editar And Not e.Shift Then
                e.Handled = False
                Alterar()
            ElseIf e.KeyCode = Cd_Excluir And Not e.Shift Then
                e.Handled = False
                Excluir()
            ElseIf e.KeyCode = Cd_Cancelar And Not e.Shift Then
                e.Handled = False
                If txt_Codigo.Enabled Then txt_Codigo.Focus()
                ' With a saved record, Cancelar reloads it from the database and drops the edits;
                ' otherwise it clears the screen for a new record.
                Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And Not e.Shift Then
                e.Handled = False
                ' Shows table details for the base table and the view that Localizar reads from.
                Informacao_Tabelas(Me, "TBL_PLANO_CONTAS_AFI_OT", "SEL_PLANO_CONTAS_AFI_OT")
            ElseIf e.KeyCode = Cd_Sair And Not e.Shift Then
                e.Handled = False
                Me.Close()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub frm_Plano_Contas_AFI_OT_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub frm_Plano_Contas_AFI_OT_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Tab order is set before anything else so the AcrossFirst order applies to all controls
        ' when the form first shows.
        Dim tabOrderManager As TabOrderManager = New TabOrderManager(Me)
        Try
            Const AutoAssign As TabOrderManager.TabScheme = TabOrderManager.TabScheme.AcrossFirst
            tabOrderManager.SetTabOrder(AutoAssign)
            '
            Get_Permissao_Usuario(TbPermissoes, Me)
            Dicas_BarraMenu(Me, bar_Menu)
            Carrega_Imagens()
            Carrega_Configuracoes_Formulario(Me)
            Cria_TxtFoco(Me)
            ' The company is fixed: Controla_Botoes(1) fills it with Codigo_Empresa, and these two
            ' controls are disabled again at the end of every Controla_Botoes call.
            txt_Empresa.Enabled = False
            btn_Empresa.Enabled = False
            ' Comando 0 goes through the same btn_Novo and unsaved-record checks as the New key
            ' before starting a blank record.
            Novo(0)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Sets field and button state by Comando: 1 starts a new record, 3 enters edit mode, 4 follows
    ''' a load, save or delete; other values only run the shared tail that disables the company
    ''' controls. A user with no include, delete or alter rights gets locked fields and four
    ''' disabled buttons whatever Comando is.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1 'Novo Registro
                        ' Without include rights the form still moves to new mode but with locked
                        ' fields, so nothing can be saved or discarded.
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        ' Clearing both snapshots to one element makes the next Controla_Botoes(4)
                        ' skip change logging, so loading the first record after Novo is not
                        ' recorded as an edit.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        If Trim(txt_Empresa.Text) = "" Then
                            txt_Empresa.Text = Codigo_Empresa
                        End If
                        ' Calls the Validating handler directly so the company description label
                        ' is filled even though txt_Empresa is disabled and never takes focus; the
                        ' Cancel value it sets in X is ignored.
                        Dim X As New CancelEventArgs With {.Cancel = False}
                        txt_Empresa_Validating(Me, X)
                        ' Shows the next ID from Busca_MaxItem in txt_Codigo only; lbl_ID is not
                        ' set here, so Gravar still treats the record as new and takes the real ID
                        ' from Busca_Identity after the insert.
                        txt_Codigo.Text = Busca_MaxItem("CD_ID", "TBL_PLANO_CONTAS_AFI_OT", "")
                        frm_Principal.ErrorProvider.Clear()
                    Case 3 'Alterar Registro
                        ' Without alter rights, Comando 3 changes nothing, and Alterar cannot
                        ' normally reach here then, because Comando 4 leaves btn_Editar disabled
                        ' for such users.
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then btn_Excluir.Enabled = True Else btn_Excluir.Enabled = False
                            btn_Cancelar.Enabled = True
                        End If
                    Case 4 'Demais Ações (Salvar, Excluir, ...)
                        Habilita_Campo(2, Me)
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then btn_Novo.Enabled = True Else btn_Novo.Enabled = False
                        btn_Salvar.Enabled = False
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then btn_Editar.Enabled = True Else btn_Editar.Enabled = False
                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False
                        frm_Principal.ErrorProvider.Clear()

                        ' Example: load record 5, and the snapshot becomes Anterior with nothing
                        ' logged if Anterior was empty; edit and save, Localizar calls this again,
                        ' Atual holds the new values, Anterior has more than one element, and both
                        ' go to Grava_Vetor_Dados_Tela for record 5.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_PLANO_CONTAS_AFI_OT", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If
            ' Runs after every branch, overriding whatever Habilita_Campo(1) enabled, so the
            ' company can only change through the default in Comando 1.
            txt_Empresa.Enabled = False
            btn_Empresa.Enabled = False

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' The btn_Editar check makes the edit key obey the toolbar state, so the shortcut cannot enter
    ''' edit mode while the button is disabled.
    ''' </summary>
    Private Sub Alterar()
        Try
            If btn_Editar.Enabled = False Then Exit Sub
            Controla_Botoes(3)
            If txt_Codigo.Enabled Then txt_Codigo.Focus()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub Cancelar()
        Try
            ' A numeric lbl_ID means the record exists in the table, so it is reloaded through
            ' Localizar via the shared Codigo_Pesquisado; otherwise the unsaved screen is reset to
            ' a new record.
            If IsNumeric(lbl_ID.Text) = True Then
                'Executa Pesquisa no Banco Passando o Codigo Pesquisado
                Codigo_Pesquisado = lbl_ID.Text
                Localizar()
            Else
                Type_Cast(Me)
                Controla_Botoes(1)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' For a saved record, confirms and then refuses deletion while purchase orders or requisitions
    ''' use the account code stored on that row; for an unsaved one it only asks to discard. Both
    ''' paths end by starting a new record.
    ''' </summary>
    Private Sub Excluir()
        Try
            If Me.btn_Excluir.Enabled = False Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()
            If IsNumeric(lbl_ID.Text) = True Then
                If MsgBox("Confirma Excluir a Conta : " & txt_Conta_Contabil.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbNo Then Exit Sub
                Dim Ordem_Compra As String = ""
                Dim Cd_Requisicao As String = ""

                Dim Conta As String = ""
                ' The account code is read back from the table by CD_ID rather than from the text
                ' box, so the link check uses the stored value even if the field was edited.
                Conta = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "CD_CONTA_CONTABIL", "TBL_PLANO_CONTAS_AFI_OT", "CD_ID = " & lbl_ID.Text, "", "")
                'Verifica Compras
                If IsNumeric(Conta) Then
                    Dim Tb_Movimentos As New ADODB.Recordset
                    Dim Sql_ As String = ""
                    With Tb_Movimentos
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                        ' Matches on the account code alone, not on the company of this row.
                        Sql_ = "SELECT CD_ORDEM_COMPRA FROM DBO.TBL_COMPRAS_ORDEM_COMPRA WHERE (CD_CONTA_CONTABIL = " & Conta & ")"
                        Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, Tb_Movimentos, Sql_) : Sql_ = String.Empty
                        ' Builds one line per order; the first entry has no leading spaces.
                        ' Example: orders 10 and 12 give "Ordem de Compra Nr.: 10", then "  Ordem
                        ' de Compra Nr.: 12" on the next line.
                        If .RecordCount > 0 Then
                            Do While .EOF = False
                                If Trim(Ordem_Compra) <> "" Then
                                    If IsNumeric(.Fields("CD_ORDEM_COMPRA").Value) Then Ordem_Compra = Ordem_Compra & "  Ordem de Compra Nr.: " & .Fields("CD_ORDEM_COMPRA").Value & vbNewLine
                                Else
                                    If IsNumeric(.Fields("CD_ORDEM_COMPRA").Value) Then Ordem_Compra = "Ordem de Compra Nr.: " & .Fields("CD_ORDEM_COMPRA").Value & vbNewLine
                                End If
                                .MoveNext()
                            Loop
                        End If
                        ' 1 is the ADO open state; the recordset is closed so the same object can
                        ' be reopened with the requisition query.
                        If .State = 1 Then .Close()
                        Sql_ = "SELECT CD_REQUISICAO FROM DBO.TBL_REQUISICAO WHERE CD_CONTA_CONTABIL = " & Conta
                        Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, Tb_Movimentos, Sql_) : Sql_ = String.Empty
                        ' Only the current row of this result is read, so at most one requisition
                        ' number appears in the message; any non-empty text is enough to block.
                        If .RecordCount > 0 Then
                            If Trim(Cd_Requisicao) <> "" Then
                                If IsNumeric(.Fields("CD_REQUISICAO").Value) Then Cd_Requisicao = Cd_Requisicao & "   Requisição Nr.: " & .Fields("CD_REQUISICAO").Value
                            Else
                                If IsNumeric(.Fields("CD_REQUISICAO").Value) Then Cd_Requisicao = "Requisição Nr.: " & .Fields("CD_REQUISICAO").Value
                            End If
                        End If
                    End With
                    If Tb_Movimentos.State = 1 Then Tb_Movimentos.Close()
                    Tb_Movimentos = Nothing
                    Dim Resultado As String = ""
                    ' Either kind of link blocks the delete; the message lists requisitions first,
                    ' then orders.
                    If Trim(Cd_Requisicao) <> "" Or Trim(Ordem_Compra) <> "" Then
                        Resultado = "Existem Lançamentos Vinculados a essa Conta: " & vbNewLine & vbNewLine
                    End If
                    If Trim(Resultado) <> "" Then
                        If Trim(Cd_Requisicao) <> "" Then Resultado = Resultado & vbNewLine & Cd_Requisicao
                        If Trim(Ordem_Compra) <> "" Then Resultado = Resultado & vbNewLine & Ordem_Compra
                        MsgBox(Resultado & " Não é possível realizar a exclusão!", MsgBoxStyle.Information, My.Application.Info.Title)
                        Exit Sub
                    End If
                End If
                Loading_Inicia(False)
                ' Deletes by CD_ID only; the confirmation above is the sole prompt.
                Deleta_Dados("TBL_PLANO_CONTAS_AFI_OT", "(CD_ID = " & Me.lbl_ID.Text & ") ")
            Else
                Dim Resp As Integer = MsgBox("Cancelar Cadastro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title)
                If Resp = vbNo Then Exit Sub
            End If
            'Prepara Form para Novo Cadastro
            Novo(2)
            If txt_Codigo.Enabled Then txt_Codigo.Focus()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Validates, checks for a duplicate company and account pair, then inserts or updates by
    ''' whether lbl_ID is numeric, and finally reloads the row through Localizar so the screen,
    ''' buttons and change log follow the stored values. The Comando argument is not read.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If Me.btn_Salvar.Enabled = False Then Exit Sub
            ' Moves focus off the current field so its Validating handler runs; the DoEvents below
            ' lets the queued TAB be processed before the checks read the error markers.
            SendKeys.Send("{TAB}")
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()
            If Trim(txt_Empresa.Text) = "" Then Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Empresa é Obrigatório.")
            If IsNumeric(txt_Conta_Contabil.Text) = False Then Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil, "Conta Contabil é Obrigatório.")

            ' The duplicate check runs only when both codes are numeric; otherwise the error
            ' markers set just above stop the save further down.
            If IsNumeric(txt_Empresa.Text) AndAlso IsNumeric(txt_Conta_Contabil.Text) Then
                If IsNumeric(lbl_ID.Text) = False Then
                    Dim CodigoConta As String = ""
                    ' New record: any row with the same company and account is a duplicate.
                    ' Example: company 1 with account 300 already stored returns 300, which
                    ' matches the text box and blocks the save.
                    CodigoConta = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "CD_CONTA_CONTABIL", "TBL_PLANO_CONTAS_AFI_OT", "CD_EMPRESA = " & txt_Empresa.Text & " AND CD_CONTA_CONTABIL = " & txt_Conta_Contabil.Text, "", "")
                    If IsNumeric(CodigoConta) = True Then
                        If CodigoConta = txt_Conta_Contabil.Text Then
                            MsgBox("Já existe Conta cadastrada para a Empresa " & txt_Empresa.Text & " !", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            Exit Sub
                        End If
                    End If
                Else
                    Dim CodigoConta As String = ""
                    ' Existing record: the lookup returns the CD_ID of a row with the same pair,
                    ' and only a different row counts. Editing ID 7 and getting 7 passes; getting
                    ' 9 blocks.
                    CodigoConta = Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "CD_ID", "TBL_PLANO_CONTAS_AFI_OT", "CD_EMPRESA = " & txt_Empresa.Text & " AND CD_CONTA_CONTABIL = " & txt_Conta_Contabil.Text, "", "")
                    If IsNumeric(CodigoConta) = True AndAlso CodigoConta <> lbl_ID.Text Then
                        MsgBox("Já existe Conta cadastrada para a Empresa " & txt_Empresa.Text & " !", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Exit Sub
                    End If

                End If
            End If
            ' Any remaining marker on the shared ErrorProvider stops the save, and focus goes to a
            ' field that has an error.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If
            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            Loading_Inicia(False)

            Dim Tb_Gravacao As New ADODB.Recordset
            Dim Sql_Select As String = ""
            With Tb_Gravacao
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                ' A newly created recordset is always closed, so this opens a query used only to
                ' get an updatable recordset with the table's columns for AddNew; 2, 2 are the ADO
                ' dynamic cursor and pessimistic lock.
                If .State = 0 Then
                    Sql_Select = "SELECT * FROM DBO.TBL_PLANO_CONTAS_AFI_OT WHERE (CD_ID  = 0)"
                    .Open(Sql_Select, , 2, 2) : Sql_Select = String.Empty
                End If
                ' Only inserts set the creating user and creation date; updates reopen the
                ' recordset on the row itself and keep those columns as stored.
                If IsNumeric(lbl_ID.Text) = False Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    .Fields("DT_CADASTRO").Value = Busca_DataHora_Servidor(4)
                Else
                    Tb_Gravacao.Close()
                    Sql_Select = "SELECT * FROM DBO.TBL_PLANO_CONTAS_AFI_OT WHERE (CD_ID  = " & lbl_ID.Text & ")"
                    .Open(Sql_Select, , 2, 2) : Sql_Select = String.Empty
                End If
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_CONTA_CONTABIL").Value = txt_Conta_Contabil.Text
                .Fields("CD_EMPRESA").Value = txt_Empresa.Text
                ' The flags store the combo SelectedIndex, and Localizar sets the index back from
                ' the stored number, so the order of the combo items defines what each stored
                ' value means.
                .Fields("X_OBRIGA_AFI").Value = cmb_Obriga_AFI.SelectedIndex
                .Fields("X_OBRIGA_OT").Value = cmb_Obriga_OT.SelectedIndex
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                .Update()
                .Close()
            End With
            Tb_Gravacao = Nothing
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            ' The ID comes from Busca_Identity right after the insert, then Localizar reloads the
            ' row and moves the form out of edit mode through Controla_Botoes(4).
            If IsNumeric(lbl_ID.Text) = False Then lbl_ID.Text = Busca_Identity("TBL_PLANO_CONTAS_AFI_OT")
            'Executa Pesquisa no Banco Passando o Codigo
            Codigo_Pesquisado = lbl_ID.Text
            Localizar()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the row whose CD_ID is in the shared Codigo_Pesquisado into the controls, then sets
    ''' the buttons for a saved record. A value of 0 means nothing to load.
    ''' </summary>
    Private Sub Localizar()
        Try
            If Codigo_Pesquisado = 0 Then Exit Sub
            ' Type_Cast runs before filling, so any field whose column is null keeps what
            ' Type_Cast left rather than the previous record's value.
            Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()
            Loading_Inicia(False)
            Dim Sql_Select As String = String.Empty
            Dim Tb_Pesquisa As New ADODB.Recordset
            With Tb_Pesquisa
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                Sql_Select = "SELECT CD_ID, CD_CONTA_CONTABIL, DS_CONTA, CD_EMPRESA, DS_EMPRESA, X_OBRIGA_AFI, X_OBRIGA_OT, DT_CADASTRO, DT_ATUALIZACAO, DS_LOGIN, DS_LOGINAT FROM DBO.SEL_PLANO_CONTAS_AFI_OT WHERE (CD_ID = " & Codigo_Pesquisado & ")"
                Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, Tb_Pesquisa, Sql_Select)
                ' Reset right after the query so a later call without a new code returns at the
                ' guard instead of loading this row again.
                Codigo_Pesquisado = 0
                Sql_Select = String.Empty
                If IsNumeric(.Fields("CD_ID").Value) = True Then lbl_ID.Text = .Fields("CD_ID").Value
                If IsNumeric(.Fields("CD_ID").Value) = True Then txt_Codigo.Text = .Fields("CD_ID").Value
                If IsNumeric(.Fields("CD_CONTA_CONTABIL").Value) = True Then txt_Conta_Contabil.Text = .Fields("CD_CONTA_CONTABIL").Value
                If IsDBNull(.Fields("DS_CONTA").Value) = False Then lbl_Conta_Contabil.Text = .Fields("DS_CONTA").Value
                If IsDBNull(.Fields("CD_EMPRESA").Value) = False Then txt_Empresa.Text = .Fields("CD_EMPRESA").Value
                If IsDBNull(.Fields("DS_EMPRESA").Value) = False Then lbl_Empresa.Text = .Fields("DS_EMPRESA").Value
                ' Converted without a null check, so both flag columns need a value for the load
                ' to complete.
                cmb_Obriga_AFI.SelectedIndex = Convert.ToInt32(.Fields("X_OBRIGA_AFI").Value)
                cmb_Obriga_OT.SelectedIndex = Convert.ToInt32(.Fields("X_OBRIGA_OT").Value)
                If IsDate(.Fields("DT_CADASTRO").Value) = True Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) = True Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                If IsDBNull(.Fields("DS_LOGIN").Value) = False Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If IsDBNull(.Fields("DS_LOGINAT").Value) = False Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                .Close()
            End With
            Tb_Pesquisa = Nothing
            ' The Validating handlers of txt_Codigo and txt_Conta_Contabil exit early when their
            ' text equals txt_DescCampo, so storing the focused control's text here stops the
            ' reload from triggering a new lookup.
            If Me.ActiveControl IsNot Nothing Then txt_DescCampo = Me.ActiveControl.Text()
            'Ativando Controles
            Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Comando 0 is a user request: it obeys btn_Novo and, in new or edit mode, offers to save
    ''' first; answering No drops the edits. Any other value, as sent after a delete, skips those
    ''' checks.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()
            If Comando = 0 Then
                If Me.btn_Novo.Enabled = False Then Exit Sub
                If Me.btn_Editar.Enabled = False Then
                    Dim Resp As Integer = MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title)
                    If Resp = vbYes Then
                        Gravar(0)
                    End If
                End If
            End If
            Type_Cast(Me)
            Controla_Botoes(1)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Each button sends its shortcut key, with the key name wrapped in braces as SendKeys expects
    ''' for named keys, so the action runs in KeyDown with the same permission and state checks as
    ''' the keyboard.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Try
            ' frm_Chamou is set only when search starts from the button; the search key itself
            ' sets frm_Nome in KeyDown.
            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_Empresa_GotFocus(sender As Object, e As EventArgs) Handles txt_Empresa.GotFocus
        Try
            ComFocus(Me, txt_Empresa, "Empresa.")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_Empresa_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Empresa.KeyDown
        'Nenhum Processamento...
    End Sub
    Private Sub txt_Empresa_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Empresa.KeyPress
        'Nenhum Processamento...
    End Sub
    Private Sub txt_Empresa_LostFocus(sender As Object, e As EventArgs) Handles txt_Empresa.LostFocus
        Try
            SemFocus(Me, txt_Empresa, TipoCampo.NaoRequerido)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' An empty or non-numeric code shows an error but lets focus leave; only a numeric code with
    ''' no matching company sets e.Cancel, which keeps focus in the field. A found company fills the
    ''' label and clears the marker with an empty message.
    ''' </summary>
    Private Sub txt_Empresa_Validating(sender As Object, e As CancelEventArgs) Handles txt_Empresa.Validating
        Try
            If txt_Empresa.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Código da Empresa é Obrigatório.")
                lbl_Empresa.Text = ""
            ElseIf IsNumeric(txt_Empresa.Text) Then
                Application.DoEvents()
                Dim Tb_Pesquisa As New ADODB.Recordset
                'Preparando Campos para Pesquisa
                Dim Sql_Select As String = String.Empty
                With Tb_Pesquisa
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    Sql_Select = "SELECT CD_EMPRESA, DS_EMPRESA FROM DBO.TBL_EMPRESAS WHERE CD_EMPRESA = " & txt_Empresa.Text
                    Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, Tb_Pesquisa, Sql_Select) : Sql_Select = String.Empty
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Nenhuma Empresa com este Código.")
                        e.Cancel = True
                    Else
                        lbl_Empresa.Text = .Fields("DS_EMPRESA").Value

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "")
                    End If
                    .Close()
                End With
                Tb_Pesquisa = Nothing
            Else
                lbl_Empresa.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Código da Empresa é Obrigatório.")
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_Codigo_GotFocus(sender As Object, e As EventArgs) Handles txt_Codigo.GotFocus
        ComFocus(Me, txt_Codigo, "Código da Conta.")
    End Sub
    Private Sub txt_Codigo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Codigo.KeyPress
        ' Each typed character is replaced by whatever Numeros returns for its code, so this field
        ' accepts only what that mapping lets through.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Codigo_LostFocus(sender As Object, e As EventArgs) Handles txt_Codigo.LostFocus
        SemFocus(Me, txt_Codigo, TipoCampo.NaoRequerido)
    End Sub
    ''' <summary>
    ''' Typing the ID of an existing row and leaving the field loads that row; an unknown or
    ''' non-numeric ID leaves the screen as it is with no error marker.
    ''' </summary>
    Private Sub txt_Codigo_Validating(sender As Object, e As CancelEventArgs) Handles txt_Codigo.Validating
        Try
            If txt_Codigo.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Codigo.Text) = True Then
                Dim Tb_Pesquisa As New ADODB.Recordset
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                Application.DoEvents()
                'Preparando Campos Para Pesquisa
                Dim Sql_Select As String = String.Empty
                With Tb_Pesquisa
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    Sql_Select = "SELECT CD_ID FROM DBO.TBL_PLANO_CONTAS_AFI_OT WHERE (CD_ID = " & txt_Codigo.Text & ") "
                    Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, Tb_Pesquisa, Sql_Select) : Sql_Select = String.Empty
                    'BD com Dados Registro Encontrado
                    If .RecordCount > 0 Then
                        Codigo_Pesquisado = .Fields("CD_ID").Value
                        Localizar()
                    End If
                    .Close()
                End With
                Tb_Pesquisa = Nothing
            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' The change-history search opens only when a code is shown; frm_Nome is set first for the
    ''' search window to read.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(txt_Codigo.Text) Then
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes)
        End If
    End Sub
    Private Sub btn_Empresa_Click(sender As Object, e As EventArgs) Handles btn_Empresa.Click
        Try
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqEmpresa, "frm_Empresa")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_Conta_Contabil_GotFocus(sender As Object, e As EventArgs) Handles txt_Conta_Contabil.GotFocus
        ComFocus(Me, txt_Conta_Contabil, "Código da Conta Contábil.", 1)
    End Sub
    Private Sub txt_Conta_Contabil_LostFocus(sender As Object, e As EventArgs) Handles txt_Conta_Contabil.LostFocus
        SemFocus(Me, txt_Conta_Contabil, TipoCampo.NaoRequerido)
    End Sub
    Private Sub txt_Conta_Contabil_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Conta_Contabil.KeyDown
        Try
            ' The field search key opens the account search as if its button were clicked.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Conta_Contabil_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    Private Sub txt_Conta_Contabil_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Conta_Contabil.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' An empty code shows an error without keeping focus; an unchanged value is skipped; a numeric
    ''' code must exist, be active and not be synthetic; non-numeric text clears both the label and
    ''' the marker, leaving Gravar's numeric check to reject it.
    ''' </summary>
    Private Sub txt_Conta_Contabil_Validating(sender As Object, e As CancelEventArgs) Handles txt_Conta_Contabil.Validating
        Try
            If txt_Conta_Contabil.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil, "Código da Conta Crédito é Obrigatório.")
                lbl_Conta_Contabil.Text = ""
            ElseIf txt_Conta_Contabil.Text = txt_DescCampo Then
                Exit Sub
            ElseIf IsNumeric(txt_Conta_Contabil.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Crédito."
                Application.DoEvents()
                Dim Banco As New ADODB.Recordset
                Dim Sql_Banco As String = ""
                With Banco
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' The account is looked up for Codigo_Empresa, the company of the current
                    ' session, not for the code in txt_Empresa.
                    Sql_Banco = "SELECT DS_CONTA, X_TIPO_CONTA, CD_EMPRESA, DS_ATIVO_EXTENSO FROM DBO.SEL_CONTABIL_PLANO_CONTAS WHERE CD_CONTA = " & txt_Conta_Contabil.Text & " AND CD_EMPRESA = " & Codigo_Empresa
                    Abrir_RecordSet(MethodBase.GetCurrentMethod.Name, Me.Name, 0, Banco, Sql_Banco) : Sql_Banco = String.Empty
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil, "Nenhuma Conta Contábil com este Código")
                        e.Cancel = True
                    Else
                        ' Only the exact text "SIM" counts as active; inactive and synthetic ("S")
                        ' accounts get the same error marker as an unknown code, and focus stays
                        ' in the field.
                        If .Fields("DS_ATIVO_EXTENSO").Value <> "SIM" Then
                            MsgBox("Conta Selecionada está Desativada!" & vbCr & _
                                   "Para Reativá-lo Verifique as Configurações do Plano de Contas." & vbCr & _
                                   "[Menu / Contabilidade / Plano de Contas].", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil, "Nenhuma Conta Contábil com este Código")
                            e.Cancel = True
                        ElseIf .Fields("X_TIPO_CONTA").Value = "S" Then
                            MsgBox("Não é Possível Selecionar Conta do Tipo Sintética!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil, "Nenhuma Conta Contábil com este Código")
                            e.Cancel = True
                        Else
                            lbl_Conta_Contabil.Text = .Fields("DS_CONTA").Value
                            Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil, "")
                        End If
                    End If
                    .Close()
                End With
                Banco = Nothing
            Else
                lbl_Conta_Contabil.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil, "")
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' Opens the account search window, with frm_Nome set first for that window to read.
    ''' </summary>
    Private Sub btn_Conta_Contabil_Click(sender As Object, e As EventArgs) Handles btn_Conta_Contabil.Click
        Try
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqContabil_Plano_Contas)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub
End Class
