' Edits the single row of email and password settings kept in
' TBL_EMPRESAS_FILIAIS_CONFIGURACOES_SERASA for the current Codigo_Filial and Codigo_Empresa, and
' uses those stored credentials to query a remote balance web service. Load binds the form-level
' recordset to CnBanco and calls Localizar, which reopens the recordset, fills the boxes and calls
' Controla_Botoes(4) to lock the fields and capture a snapshot of the screen. Toolbar buttons send
' their configured shortcut key, and the KeyDown handler routes that key to Novo, Gravar, Alterar
' or Cancelar. Gravar inserts or updates the row and then reloads it through Localizar. The two
' arrays hold before and after snapshots so edits can be written to a change history.
Imports ADODB
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Negocios

Public Class frm_Filial_Configuracoes_Serasa

    ' Modes passed to ComFocus (Cor_Code: plain hint) and SemFocus (Cor_White: white back colour).
    Private Enum Cor As Byte
        Cor_Code = 0
        Cor_White = 1
    End Enum

#Region "Recordsets"
    ''' <summary>
    ''' Shared by Gravar, Localizar, Novo and FormClosed. Load sets its connection and client-side
    ''' cursor once, so nothing may open it before Load has run.
    ''' </summary>
    Dim TbConfiguracao_Serasa As New ADODB.Recordset
#End Region

#Region "Variáveis Locais"
    ''' <summary>
    ''' Grows by one digit for each Ctrl+digit key handled in KeyDown, and Ctrl+Backspace empties
    ''' it.
    ''' </summary>
    Dim Senha_Liberar_Acessos As String
#End Region

#Region "Vetores"
    ''' <summary>
    ''' Snapshot taken by Carrega_Vetor_Dados_Tela in Controla_Botoes(4). It starts as a single
    ''' empty slot, so its Length is 1 until a capture replaces it.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    ''' <summary>
    ''' Earlier snapshot. Change history is written only when this array holds more than the single
    ''' placeholder slot.
    ''' </summary>
    Dim Vetor_Dados_Anterior(0) As String
#End Region

#Region "Carrega Imagens"
    ''' <summary>
    ''' Icons are picked by fixed index from the main form's shared image list, so reordering that
    ''' list changes these buttons.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try

            bar_Menu.ImageList = frm_Principal.img_Menus

            btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)

            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)

            btn_Serasa.Image = frm_Principal.img_Menus.Images(103)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
#End Region

#Region "Botões"
    ''' <summary>
    ''' Mode 1 prepares a blank new record and resets both snapshots. Mode 3 opens an existing
    ''' record for editing and keeps the snapshots so the next save can be logged. Mode 4 returns to
    ''' view mode and records history. Any other value only updates the status text.
    ''' </summary>
    Private Sub Controla_Botoes(Comando As Byte)
        Try


            st_Status.Text = "Aguarde... Configurando Menu."
            ' DoEvents lets the status label repaint before the slower work below starts.
            Application.DoEvents()

            Select Case Comando
                Case 1
                    Call Habilita_Campo(1, Me)
                    btn_Salvar.Enabled = True
                    btn_Editar.Enabled = False
                    btn_Cancelar.Enabled = True

                    ReDim Vetor_Dados_Atual(0) : ReDim Vetor_Dados_Anterior(0)
                    frm_Principal.ErrorProvider.Clear()

                Case 3
                    Call Habilita_Campo(1, Me)
                    btn_Salvar.Enabled = True
                    btn_Editar.Enabled = False
                    btn_Cancelar.Enabled = True
                Case 4
                    Call Habilita_Campo(2, Me)
                    btn_Editar.Enabled = True
                    btn_Salvar.Enabled = False
                    btn_Cancelar.Enabled = False
                    frm_Principal.ErrorProvider.Clear()

                    frm_Principal.st_Status.Text = "Aguarde... Buscando Código de Configuração"
                    Application.DoEvents()
                    '' ___________________________________
                    '' Começa a Procurar Código Gerado ao Gravar
                    Dim id As String = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "CD_ID", "TBL_EMPRESAS_FILIAIS_CONFIGURACOES_SERASA", "CD_FILIAL = " & Codigo_Filial & " AND " & _
                                                                                                                                                                                   "CD_EMPRESA = " & Codigo_Empresa, "", "")

                    '' ___________________________________
                    '' Se Foi gravado com Sucesso...
                    If IsNumeric(id) = False Then Return

                    ' This point is reached only when the row id lookup returned a number. A
                    ' non-numeric id (no saved row) returns early, skipping the capture and the
                    ' final "Pronto." status.
                    Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                    ' Trace: on first load, Anterior is still the one-slot placeholder, so nothing
                    ' is logged and Anterior takes the snapshot. After an edit, Gravar enters mode
                    ' 4 again, and Anterior now holds the pre-edit values, so both arrays go to
                    ' Grava_Vetor_Dados_Tela. Mode 1 shrinks both arrays back to one slot, so the
                    ' first save of a new record logs nothing.
                    If Vetor_Dados_Anterior.Length > 1 Then
                        Call Grava_Vetor_Dados_Tela(Me, "TBL_EMPRESAS_FILIAIS_CONFIGURACOES_SERASA", id, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                    End If

                    ' Arrays are reference types, so both names refer to the same array until the
                    ' next capture assigns a new one to Vetor_Dados_Atual.
                    Vetor_Dados_Anterior = Vetor_Dados_Atual


            End Select


            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' The guard on btn_Editar means the shortcut acts only in view mode. Pressing it again while
    ''' already editing does nothing.
    ''' </summary>
    Private Sub Alterar()
        Try

            If btn_Editar.Enabled = False Then Exit Sub
            Call Controla_Botoes(3)

            If txt_Email.Enabled = True Then txt_Email.Focus()

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' When a stored row exists, pending edits are thrown away by reloading it. Otherwise the boxes
    ''' are cleared and the form stays in new-record mode, because there is nothing to revert to.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If Busca_Count("TBL_EMPRESAS_FILIAIS_CONFIGURACOES_SERASA", "CD_FILIAL = " & Codigo_Filial & " AND " & _
                                                                        "CD_EMPRESA = " & Codigo_Empresa) > 0 Then

                Call Localizar()

            Else

                Call Type_Cast(Me)
                Call Controla_Botoes(1)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 0 switches to view mode before the reload. Localizar also calls Controla_Botoes(4)
    ''' once it finds the row, so any successful save ends in view mode.
    ''' </summary>
    Private Sub Gravar(Comando As Byte)
        Try

            If btn_Salvar.Enabled = False Then Exit Sub

            ' Sends a Tab keystroke to move focus off the box being edited before the
            ' required-field checks run.
            SendKeys.Send("{TAB}")

            ' A blank or whitespace-only value flags the box on the shared ErrorProvider.
            ' Verifica_ErrorProvider then blocks the save if any flag is set on this form,
            ' including flags set elsewhere.
            If Trim(txt_Email.Text) = "" Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Email, "Endereço de Email é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Trim(txt_Email_Senha.Text) = "" Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Email_Senha, "Senha do Email é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            Call Loading_Inicia(False)

            With TbConfiguracao_Serasa

                Dim strSQL As String

                ' The recordset is usually still open from Localizar. It is reopened here only
                ' when closed, for example after Novo(2).
                If .State = ObjectStateEnum.adStateClosed Then
                    strSQL = "SELECT * FROM DBO.TBL_EMPRESAS_FILIAIS_CONFIGURACOES_SERASA WHERE (CD_FILIAL = " & Codigo_Filial & " AND " & _
                                     "CD_EMPRESA = " & Codigo_Empresa & ")"
                    .Open(strSQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
                    strSQL = String.Empty
                End If

                ' Existence is checked in the database, not in the recordset. Zero rows means
                ' AddNew and an insert. Otherwise the current row that Localizar loaded is
                ' overwritten. So a branch's first save inserts, and later saves update that same
                ' row.
                If Busca_Count("TBL_EMPRESAS_FILIAIS_CONFIGURACOES_SERASA", "CD_FILIAL = " & Codigo_Filial & " AND " & _
                                                                           "CD_EMPRESA = " & Codigo_Empresa) <= 0 Then .AddNew()

                Dim objCrypt As New Cryptografia

                .Fields("CD_FILIAL").Value = Codigo_Filial
                .Fields("CD_EMPRESA").Value = Codigo_Empresa

                .Fields("DS_EMAIL").Value = txt_Email.Text
                ' The password is stored only after passing through clsCrypto with True. Localizar
                ' and the balance query reverse it with False.
                .Fields("DS_EMAIL_SENHA").Value = objCrypt.clsCrypto(txt_Email_Senha.Text, True)

                '' __________________________________
                '' Grava Registro
                .Update()

            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            If Comando = 0 Then Call Controla_Botoes(4)
            Call Localizar()

            st_Status.Text = "Pronto."

        Catch ex As Exception
            ' CancelUpdate runs only when the recordset is open (State 1) and positioned on a
            ' record, dropping the field changes made above. The buttons are not touched, so the
            ' form stays in edit mode with the user's input.
            If TbConfiguracao_Serasa.State = 1 AndAlso Not TbConfiguracao_Serasa.BOF AndAlso Not TbConfiguracao_Serasa.EOF Then TbConfiguracao_Serasa.CancelUpdate()
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Type_Cast runs first, so a missing row or a DBNull column leaves the boxes empty instead of
    ''' showing stale values. The recordset is always closed and reopened so the boxes match the
    ''' stored row.
    ''' </summary>
    Private Sub Localizar()
        Try

            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()
            Call Loading_Inicia(False)
            '' ___________________________________________
            '' Começa a Carregar Informações no Formulário
            With TbConfiguracao_Serasa
                Dim strSql As String

                If .State = 1 Then .Close()

                '' ______________________________
                '' Carregar Informações Principais
                strSql = "SELECT * FROM DBO.TBL_EMPRESAS_FILIAIS_CONFIGURACOES_SERASA WHERE " & _
                                         "(CD_FILIAL = " & Codigo_Filial & " AND " & _
                                         "CD_EMPRESA = " & Codigo_Empresa & ")"

                .Open(strSql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
                ' Zeroing the global Codigo_Pesquisado consumes any pending search request.
                Codigo_Pesquisado = 0 : strSql = String.Empty

                '' _________________________________________
                '' Se Não Encontra Nada, Encerra a Busca...
                If .RecordCount <= 0 Then
                    ' With no stored row, the button state is left as it was and no snapshot is
                    ' taken.
                    Call Loading_Fim(False)
                    Exit Sub
                End If

                Dim objCrypt As New Cryptografia

                If IsDBNull(.Fields("DS_EMAIL").Value) = False Then txt_Email.Text = .Fields("DS_EMAIL").Value
                ' The stored value is encrypted, so it is decoded with clsCrypto(False) before
                ' display.
                If IsDBNull(.Fields("DS_EMAIL_SENHA").Value) = False Then txt_Email_Senha.Text = objCrypt.clsCrypto(.Fields("DS_EMAIL_SENHA").Value, False)

            End With

            Call Loading_Fim(False)
            Call Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' With Comando 0 while editing (Editar disabled), the user is offered a save first. If Gravar
    ''' fails validation, Salvar stays enabled and Novo stops, keeping what was typed. Comando 2
    ''' closes the recordset, so the next Gravar reopens it.
    ''' </summary>
    Private Sub Novo(Comando As Byte)
        Try


            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                        If btn_Salvar.Enabled Then Exit Sub
                    End If
                End If
            End If

            If Comando = 2 Then
                If TbConfiguracao_Serasa.State = 1 Then TbConfiguracao_Serasa.Close()
            End If

            '___________________
            'Habilita Controles
            Call Type_Cast(Me)
            ' Resets both snapshot arrays, so a new record starts without history.
            Call Controla_Botoes(1)

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
#End Region

#Region "Eventos  do Controle"

    Private Sub frm_Filial_Configuracoes_Serasa_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try


            ' The recordset is closed before its reference is dropped, and Libera_Form then runs
            ' its own teardown of the form.
            If TbConfiguracao_Serasa.State = 1 Then TbConfiguracao_Serasa.Close()
            TbConfiguracao_Serasa = Nothing

            Call Libera_Form(Me)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub frm_Filial_Configuracoes_Serasa_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try


#Region "Liberar Acessos Senha"
            ' Only Ctrl held alone matches, so Ctrl+Shift+digit is ignored. Example: Ctrl+1 then
            ' Ctrl+2 leaves "12". Any key pressed with Ctrl, digit or not, also turns on password
            ' masking for the password box.
            If Control.ModifierKeys = Keys.Control Then
                Select Case e.KeyCode

                    Case Keys.D0, Keys.NumPad0
                        Senha_Liberar_Acessos = Senha_Liberar_Acessos & "0"

                    Case Keys.D1, Keys.NumPad1
                        Senha_Liberar_Acessos = Senha_Liberar_Acessos & "1"

                    Case Keys.D2, Keys.NumPad2
                        Senha_Liberar_Acessos = Senha_Liberar_Acessos & "2"

                    Case Keys.D3, Keys.NumPad3
                        Senha_Liberar_Acessos = Senha_Liberar_Acessos & "3"

                    Case Keys.D4, Keys.NumPad4
                        Senha_Liberar_Acessos = Senha_Liberar_Acessos & "4"

                    Case Keys.D5, Keys.NumPad5
                        Senha_Liberar_Acessos = Senha_Liberar_Acessos & "5"

                    Case Keys.D6, Keys.NumPad6
                        Senha_Liberar_Acessos = Senha_Liberar_Acessos & "6"

                    Case Keys.D7, Keys.NumPad7
                        Senha_Liberar_Acessos = Senha_Liberar_Acessos & "7"

                    Case Keys.D8, Keys.NumPad8
                        Senha_Liberar_Acessos = Senha_Liberar_Acessos & "8"

                    Case Keys.D9, Keys.NumPad9
                        Senha_Liberar_Acessos = Senha_Liberar_Acessos & "9"

                    Case Keys.Back
                        Senha_Liberar_Acessos = ""

                End Select

                txt_Email_Senha.UseSystemPasswordChar = True
            End If

#End Region

#Region "Teclas de Atalhos Windows"
            ' The shortcut codes Cd_* are shared settings, checked independently of the Ctrl block
            ' above. A shortcut fires only without Shift, and e.Handled stays False so the key
            ' still reaches other handlers.
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then

                e.Handled = False

                ' Focus goes to the email box before Novo so a new record starts on its first
                ' field.
                If txt_Email.Enabled = True Then txt_Email.Focus()

                Call Novo(0)


            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then

                e.Handled = False

                Call Gravar(0)


            ElseIf e.KeyCode = Cd_Editar And e.Shift = 0 Then

                e.Handled = False

                Call Alterar()


            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then

                e.Handled = False

                If txt_Email.Enabled = True Then txt_Email.Focus()

                Call Cancelar()


            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then

                e.Handled = False

                ' The same table name is passed twice to Informacao_Tabelas.
                Call Informacao_Tabelas(Me, "TBL_EMPRESAS_FILIAIS_CONFIGURACOES_SERASA", "TBL_EMPRESAS_FILIAIS_CONFIGURACOES_SERASA")


            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then

                e.Handled = False

                Me.Close()


            End If
#End Region


        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub frm_Filial_Configuracoes_Serasa_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Every character typed on the form is passed to Enter_Tab.
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub frm_Filial_Configuracoes_Serasa_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try


            ' A reload happens here only when the caller set the global frm_Nome to
            ' "CHAMOU_CADASTRO" and Codigo_Pesquisado is above zero.
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"

                    If Codigo_Pesquisado > 0 Then Call Localizar()

            End Select

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub frm_Filial_Configuracoes_Serasa_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try

            Call Dicas_BarraMenu(Me, bar_Menu)

            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)

            ' The connection and client cursor must be set before Localizar opens the recordset. A
            ' client-side ADO cursor also gives Localizar a usable RecordCount.
            With TbConfiguracao_Serasa

                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

            End With

            Call Localizar()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

#End Region

#Region "Eventos do Menu"

    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try

            ' Each toolbar click sends its shortcut key name in braces, so clicks and keys share
            ' the KeyDown path and its guards.
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Editar) + "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try

            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Salvar) + "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try

            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Cancelar) + "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try

            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Ajuda) + "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try

            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_InfoTab) + "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try

            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Sair) + "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub


#End Region

#Region "Eventos dos Controles"

    Private Sub txt_Email_GotFocus(sender As Object, e As EventArgs) Handles txt_Email.GotFocus
        Call ComFocus(Me, txt_Email, "Endereço de Email.", Cor.Cor_Code)
    End Sub

    Private Sub txt_Email_LostFocus(sender As Object, e As EventArgs) Handles txt_Email.LostFocus
        Call SemFocus(Me, txt_Email, Cor.Cor_White)
    End Sub

    Private Sub txt_Email_Senha_GotFocus(sender As Object, e As EventArgs) Handles txt_Email_Senha.GotFocus
        Call ComFocus(Me, txt_Email_Senha, "Senha do Email.", Cor.Cor_Code)
    End Sub

    Private Sub txt_Email_Senha_LostFocus(sender As Object, e As EventArgs) Handles txt_Email_Senha.LostFocus
        Call SemFocus(Me, txt_Email_Senha, Cor.Cor_White)
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' The change log is opened only when a row exists. frm_Nome tells the search form which
        ' screen called it.
        If Busca_Count("TBL_EMPRESAS_FILIAIS_CONFIGURACOES_SERASA", "CD_FILIAL = " & Codigo_Filial & " AND " & _
                                                                    "CD_EMPRESA = " & Codigo_Empresa) <= 0 Then Exit Sub
        frm_Nome = Me.Name
        Call Centra_Pesquisa(frm_PesqLog_Alteracoes)
    End Sub


    Private Sub btn_Serasa_Consulta_Saldo_Click(sender As Object, e As EventArgs) Handles btn_Serasa_Consulta_Saldo.Click
        Try


            Me.Cursor = Cursors.WaitCursor

            frm_Principal.st_Status.Text = "Aguarde... Buscando Usuário Serasa."
            Application.DoEvents()

            ' Credentials are read from the database, not from the boxes, so unsaved edits are
            ' never used in the query.
            Dim Serasa_Conta As String = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "DS_EMAIL", "TBL_EMPRESAS_FILIAIS_CONFIGURACOES_SERASA", "CD_FILIAL = " & Codigo_Filial & " AND " & _
                                                                                                                                                                                     "CD_EMPRESA = " & Codigo_Empresa, "", "")

            frm_Principal.st_Status.Text = "Aguarde... Buscando Senha Serasa."
            Application.DoEvents()

            Dim Serasa_Senha As String = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, "DS_EMAIL_SENHA", "TBL_EMPRESAS_FILIAIS_CONFIGURACOES_SERASA", "CD_FILIAL = " & Codigo_Filial & " AND " & _
                                                                                                                                                                                               "CD_EMPRESA = " & Codigo_Empresa, "", "")

            ' Both values are tested as stored. The password is still encrypted here and is
            ' decoded only when the request is built.
            If Trim(Serasa_Conta) = "" Or Trim(Serasa_Senha) = "" Then
                Call MsgBox("Dados para Consulta Serasa não Configurados! Verifique as Configurações." & vbNewLine & "[Menu / Gerenciador Empresa / Configurações Serasa].", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

            Dim objCrypt As New Cryptografia

            Dim Webservice_Saldo As ConsultaSaldoAdm_Serasa.Administracao = New ConsultaSaldoAdm_Serasa.Administracao
            Webservice_Saldo.Url = "https://www.soawebservices.com.br/webservices/producao/sws/administracao.asmx"

            frm_Principal.st_Status.Text = "Aguarde... Buscando Saldo Consulta Serasa."
            Application.DoEvents()

            Dim Saldo_Consulta_Serasa As ConsultaSaldoAdm_Serasa.Saldo
            ' The password is decoded with clsCrypto(False) just before it is placed in the
            ' request credentials.
            Saldo_Consulta_Serasa = Webservice_Saldo.Saldo(New ConsultaSaldoAdm_Serasa.Credenciais With {.Email = Serasa_Conta, .Senha = objCrypt.clsCrypto(Serasa_Senha, False)})

            Dim Saldo_Consulta As String = Saldo_Consulta_Serasa.Saldo1
            ' A non-numeric balance becomes "0" so the CDbl in the INSERT below cannot fail.
            If IsNumeric(Saldo_Consulta) = False Then Saldo_Consulta = "0"

            ' When the status code equals this fixed value, only the service message is shown and
            ' no history row is written. Any other status logs the balance and shows it.
            If Saldo_Consulta_Serasa.Transacao.CodigoStatus = "G000M000" Then
                Call MsgBox(String.Format("{0}", Saldo_Consulta_Serasa.Mensagem), MsgBoxStyle.Information, My.Application.Info.Title)
            Else

                frm_Principal.st_Status.Text = "Aguarde... Gravando Histórico Consulta Serasa."
                Application.DoEvents()

                ' The row is written with entity 0 and the current user. The balance goes through
                ' CDbl and then back to text, which follows the current culture, so a comma
                ' decimal becomes a dot for SQL: 12.5 renders as "12,5" and is sent as 12.5.
                Call CnBanco.Execute("INSERT INTO DBO.TBL_ENTIDADES_HISTORICO_CONSULTA_SERASA (CD_ENTIDADE, " & _
                                            "   CD_USUARIO, " & _
                                            "   DS_TIPO_CONSULTA, " & _
                                            "   VL_SALDO_ANTES_CONSULTA)" & _
                                            "VALUES                   " & _
                                            "  (0, " & _
                                            "    " & Codigo_Usuario & ", " & _
                                            " 'CONSULTA SALDO', " & _
                                            Replace(CDbl(Saldo_Consulta), ",", ".") & ")")

                ' The "Standard" format gives two decimals with group separators, applied to the
                ' raw Saldo1 rather than the "0" fallback.
                Call MsgBox("Conta: " & Serasa_Conta & vbCr & vbCr & _
                            "Seu Saldo Atual é de : " & Format(Saldo_Consulta_Serasa.Saldo1, "Standard") & vbNewLine & vbNewLine & "Taxa Cobrança Serasa: 0,00", MsgBoxStyle.Information, My.Application.Info.Title)

            End If

            frm_Principal.st_Status.Text = "Pronto."
            Me.Cursor = Cursors.Default

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name)
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub lkb_Serasa_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Serasa.LinkClicked
        ' Passes the link label's own text to Process.Start, which opens it with the system's
        ' default handler.
        Process.Start(lkb_Serasa.Text)
    End Sub
#End Region

End Class
