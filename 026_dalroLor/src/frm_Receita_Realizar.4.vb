' Maintains rows of TBL_RECEITA_REALIZAR through the shared ADODB connection CnBanco: starting a
' new entry, looking one up by code, copying the loaded one, and checking the company code typed
' for it. Toolbar buttons do not act directly; each sends the keystroke bound to its action, and
' the form's KeyDown handler dispatches every action, so mouse and keyboard follow one path. Load
' must run first, because it fills TbPermissoes and attaches TbReceita, which the key, closing and
' closed handlers all read. A disabled btn_Editar is taken to mean the current record is unsaved,
' which triggers save prompts. Codigo_Pesquisado is set before each Localizar call.
Imports ADODB
Imports System.Reflection
Imports System.ComponentModel
Imports Ninject

Partial Public Class frm_Receita_Realizar
    Inherits System.Windows.Forms.Form

#Region "Declarações"

#End Region

#Region "Rotinas"
    ''' <summary>
    ''' Resets the form to a blank entry. With Comando 0 (the user path) it does nothing while
    ''' btn_Novo is disabled, and offers to save first when btn_Editar is disabled. With Comando 2
    ''' it closes TbReceita instead. Any other value skips both checks and only clears the fields
    ''' and sets the buttons to state 1.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            ' Lets the status bar repaint before the work below starts; the same pattern recurs
            ' throughout the form.
            Application.DoEvents()
            If Comando = 0 Then
                If btn_Novo.Enabled = False Then
                    Exit Sub
                End If
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If
                End If
            End If
            If Comando = 2 Then
                ' A State of 1 is ADO's open state; Close is only called then, because closing an
                ' already closed recordset raises an error.
                If TbReceita.State = 1 Then
                    TbReceita.Close()
                End If
            End If
            ' Field clearing, formatting and button state run in this order, so the buttons
            ' reflect the freshly blanked fields.
            Call Type_Cast(Me)
            Call Formata_Campos()
            Call Controla_Botoes(1)
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Botoes Locais"
    ''' <summary>
    ''' Duplicates the loaded row on the server and then shows the copy. A non-numeric lbl_Cod means
    ''' nothing is loaded, so the copy is refused before any prompt.
    ''' </summary>
    Private Sub Copiar_Registro()
        Try
            If IsNumeric(lbl_Cod.Text) = False Then
                MsgBox("Nenhum Registro Carregado.", MsgBoxStyle.Critical, My.Application.Info.Title)
                Exit Sub
            End If
            If MsgBox("Confirma Copiar Registro Atual?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If
            frm_Principal.st_Status.Text = "Aguarde... Gerando Código Centro Custo."
            Application.DoEvents()
            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro."
            Application.DoEvents()
            ' INSERT ... SELECT keeps company, branch, cost center and both dates from the source
            ' row, stamps the current user into both user columns and resets the amount to 0. For
            ' example, copying CD_ID 40 with amount 1500 yields a new row with the same period and
            ' an amount of 0.
            CnBanco.Execute("INSERT INTO DBO.TBL_RECEITA_REALIZAR " &
                            "(CD_EMPRESA, " &
                            "CD_FILIAL, " &
                            "CD_CENTRO_CUSTO, " &
                            "CD_USUARIO, " &
                            "CD_USUARIOAT, " &
                            "DT_INICIO, " &
                            "DT_FIM, " &
                            "VL_RECEITA_REALIZAR)" &
                            "SELECT " &
                            "CD_EMPRESA, " &
                            "CD_FILIAL, " &
                            "CD_CENTRO_CUSTO, " &
                            Codigo_Usuario & ", " &
                            Codigo_Usuario & ", " &
                            "DT_INICIO, " &
                            "DT_FIM, " &
                            "0 " &
                            "FROM DBO.TBL_RECEITA_REALIZAR " &
                            "WHERE (CD_ID = " & lbl_Cod.Text & ")")
            ' The identity fetched right after the insert becomes Codigo_Pesquisado, so the
            ' Localizar call below loads the new copy rather than the source row.
            Codigo_Pesquisado = Busca_Identity("TBL_RECEITA_REALIZAR")
            MsgBox("Cópia Efetuada com Sucesso!", MsgBoxStyle.Information, My.Application.Info.Title)
            Call Localizar()
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Eventos de Formularios"
    ''' <summary>
    ''' Releases both recordsets opened for this form, closing each only if open, and then hands the
    ''' form to Libera_Form.
    ''' </summary>
    Private Sub frm_Receita_Realizar_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbReceita.State = 1 Then
                TbReceita.Close()
            End If
            TbReceita = Nothing
            If TbPermissoes.State = 1 Then
                TbPermissoes.Close()
            End If
            TbPermissoes = Nothing
            Call Libera_Form(Me)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Central dispatcher for every toolbar and shortcut action; each branch fires only when Shift
    ''' is not held. Setting Handled to False leaves the key free to continue to other handlers.
    ''' </summary>
    Private Sub frm_Receita_Realizar_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Call Novo(0)
                If txt_Codigo.Enabled Then
                    txt_Codigo.Focus()
                End If
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Call Gravar(0)
            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False
                ' Before searching, a user who may alter records and has unsaved changes on a code
                ' that exists in the table is asked to save; the default answer is No, and
                ' declining clears the error marks.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If Verifica_Localizar(txt_Codigo.Text, "TBL_RECEITA_REALIZAR", "CD_ID", 0) Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Call Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If
                ' Any error mark still showing, for example after a save that failed validation,
                ' stops the search so the bad entry is not silently replaced.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                    Exit Sub
                End If
                ' frm_Nome tells the search form which form called it; Localizar then loads
                ' whatever the search left in Codigo_Pesquisado.
                frm_Nome = Me.Name
                Call Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, Me.Name, False, False)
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
                ' Focus moves to the code box before Cancelar runs, so the cancel starts from the
                ' search field.
                If txt_Codigo.Enabled Then
                    txt_Codigo.Focus()
                End If
                Call Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_RECEITA_REALIZAR", "SEL_RECEITA_REALIZAR")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Receita_Realizar_KeyPress(sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Routes Enter through Enter_Tab on every key press so the Enter key can move between
            ' fields.
            Call Enter_Tab(Me, e)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Botoes da Barra de Ferramentas"
    ''' <summary>
    ''' Each toolbar button sends its action's key name in braces through SendKeys, so the click is
    ''' handled by the KeyDown dispatcher exactly like the shortcut.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As System.Object, e As System.EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Editar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Excluir_Click(sender As System.Object, e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Pesquisar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            ' The caller name is recorded before the key is sent, because the search branch of
            ' KeyDown runs only after this handler returns.
            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Imprimir_Click(sender As System.Object, e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Salvar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Cancelar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Ajuda_Click(sender As System.Object, e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(sender As System.Object, e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Sair_Click(sender As System.Object, e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Abreviacao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Replaces the typed character with what Letras returns for it.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

#End Region

#Region "Eventos do Form"
    ''' <summary>
    ''' Builds the data service, sets the tab order, loads permissions and screen settings, and
    ''' attaches TbReceita to CnBanco before anything reads them. It then defaults company and
    ''' branch to the session values and ends by calling Novo(0), so the form opens on a blank
    ''' entry.
    ''' </summary>
    Private Sub frm_Receita_Realizar_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim tabScheme = New nMivorio.TabOrder.TabOrderManager(Me)
        Try

            _contextoIoc = Mivorio.Empresarial.Negocios.IoC.Kernel.Get(Of Mivorio.Empresarial.BD.BancoContexto)()
            ' The cost breakdown service is created with the current user, branch and company
            ' codes, so everything it returns is scoped to this session.
            _custosDesdobradosServico = New Mivorio.Empresarial.Negocios.Contabilidade.OrcadoRealizado.BuscarCustoDesdobradoServico(_contextoIoc, Codigo_Usuario, Codigo_Filial, Codigo_Empresa)

            tabScheme.SetTabOrder(nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst)

            ' Permissions are loaded here because the KeyDown and FormClosing handlers read
            ' X_ALTERAR from TbPermissoes without checking whether it is open.
            Call Get_Permissao_Usuario(TbPermissoes, Me)

            Call Dicas_BarraMenu(Me, bar_Menu)

            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)
            TbReceita.ActiveConnection = CnBanco
            ' A client-side cursor makes RecordCount return the real row count, which the lookups
            ' below rely on; a server-side forward-only cursor reports -1.
            TbReceita.CursorLocation = CursorLocationEnum.adUseClient
            Me.txt_Empresa.Text = Codigo_Empresa
            Me.txt_Filial.Text = Codigo_Filial

            ' The used and balance fields and their labels are shown only when the company's
            ' X_CONTROLAR_SALDO_ORCADO_REALIZADO flag is true, and are hidden otherwise.
            If retornarValorConsulta(Of Boolean)($"SELECT X_CONTROLAR_SALDO_ORCADO_REALIZADO FROM TBL_EMPRESAS  WHERE CD_EMPRESA = {Codigo_Empresa}", False, False) Then
                txt_VlUsado.Visible = True
                txt_VlSaldo.Visible = True
                Label6.Visible = True
                Label8.Visible = True
            Else
                txt_VlUsado.Visible = False
                txt_VlSaldo.Visible = False
                Label6.Visible = False
                Label8.Visible = False
            End If

            Call Novo(0)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Only users allowed to alter are checked. With unsaved changes, Cancel (the default) keeps
    ''' the form open, Yes saves, and No discards the changes, disposing the form at once when the
    ''' MDI parent is closing. Afterwards any remaining error mark also cancels the close.
    ''' </summary>
    Private Sub frm_Receita_Realizar_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            ' Leaves immediately so the error-provider check below cannot
                            ' overwrite the cancellation.
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Call Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                    End Select
                End If
                ' Runs after the save prompt, so a save that left fields marked invalid keeps the
                ' form open.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Codigo_GotFocus(sender As Object, e As EventArgs) Handles txt_Codigo.GotFocus
        Try
            ' Shows the hint text for the code field while it has focus; SemFocus on LostFocus
            ' undoes it.
            Call ComFocus(Me, Me.txt_Codigo, "Código da Conta.", 0)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Codigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Codigo.KeyPress
        ' Passes the key code through Numeros and converts the result back to a character, so only
        ' what Numeros allows reaches the box.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Codigo_LostFocus(sender As Object, e As EventArgs) Handles txt_Codigo.LostFocus
        Try
            Call SemFocus(Me, Me.txt_Codigo, 1)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Looks up the typed code. Text equal to txt_DescCampo, or non-numeric text, skips the lookup.
    ''' A match loads the row; no match warns that the code is for searching only, then clears the
    ''' box and resets the form with Novo(0).
    ''' </summary>
    Private Sub txt_Codigo_Validating(sender As Object, e As CancelEventArgs) Handles txt_Codigo.Validating
        Try
            If txt_Codigo.Text = txt_DescCampo Then
                Exit Sub
            End If
            If IsNumeric(txt_Codigo.Text) Then
                Dim tb1 As New ADODB.Recordset
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                Application.DoEvents()
                With tb1
                    Dim STR As String
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    STR = "SELECT CD_ID FROM DBO.TBL_RECEITA_REALIZAR WHERE (CD_ID = " & txt_Codigo.Text & ")"
                    Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, tb1, STR)
                    STR = ""
                    ' For example, typing 15 when CD_ID 15 exists sets Codigo_Pesquisado to 15 and
                    ' loads it; typing 999 with no such row shows the warning.
                    If .RecordCount > 0 Then
                        Codigo_Pesquisado = .Fields("CD_ID").Value
                        Call Localizar()
                    Else
                        MsgBox("Nenhum Registro Localizado!" & vbCrLf &
                               "O Código Digitado é Utilizado Apenas para Pesquisa.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Me.txt_Codigo.Text = ""
                        Call Novo(0)
                    End If
                    .Close()
                End With
                tb1 = Nothing
            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' History is only offered for a numeric code, meaning a record is loaded; frm_Nome tells the
    ''' log form which form is asking.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(txt_Codigo.Text) = False Then
            Exit Sub
        End If
        frm_Nome = Me.Name
        Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
    End Sub

    Private Sub btn_Copiar_Click(sender As Object, e As EventArgs) Handles btn_Copiar.Click
        Call Copiar_Registro()
    End Sub

    Private Sub txt_Empresa_GotFocus(sender As Object, e As EventArgs) Handles txt_Empresa.GotFocus
        Call ComFocus(Me, txt_Empresa, "Código da Empresa.", 1)
    End Sub
    Private Sub txt_Empresa_LostFocus(sender As Object, e As EventArgs) Handles txt_Empresa.LostFocus
        Call SemFocus(Me, txt_Empresa, 1)
    End Sub
    Private Sub txt_Empresa_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Empresa.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Empresa_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Empresa.KeyDown
        Try
            ' The field-search key on the company box opens the same company search as its button.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Empresa_Click(sender, e)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Empty text marks the field as required but does not cancel, so focus may still leave.
    ''' Numeric text is looked up: an unknown code is marked and cancels the move, while a known
    ''' code fills lbl_Empresa and clears the mark with an empty message. Other text clears the
    ''' label and marks the field.
    ''' </summary>
    Private Sub txt_Empresa_Validating(sender As Object, e As CancelEventArgs) Handles txt_Empresa.Validating
        Try
            If txt_Empresa.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Código da Empresa é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            ElseIf txt_Empresa.Text = txt_DescCampo Then
                Exit Sub
            ElseIf IsNumeric(txt_Empresa.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                Application.DoEvents()
                Dim TB1 As New Recordset
                Dim STR As String
                With TB1
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    STR = "SELECT DS_EMPRESA FROM DBO.TBL_EMPRESAS WHERE CD_EMPRESA = " & txt_Empresa.Text
                    Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, TB1, STR)
                    STR = ""
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Nenhuma Empresa com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Empresa.Text = .Fields("DS_EMPRESA").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                TB1 = Nothing
            Else
                lbl_Empresa.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Código da Empresa é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Opens the company search for this form; frm_Nome is set so the result returns here.
    ''' </summary>
    Private Sub btn_Empresa_Click(sender As Object, e As EventArgs) Handles btn_Empresa.Click
        frm_Nome = Me.Name
        Call Centra_Pesquisa(frm_PesqEmpresa, "frm_Empresa", False, False)
    End Sub

    ''' <summary>
    ''' The branch box gets the same hint, release and digit filter as the company box, but no
    ''' lookup or validation of its own.
    ''' </summary>
    Private Sub txt_Filial_GotFocus(sender As Object, e As EventArgs) Handles txt_Filial.GotFocus
        Call ComFocus(Me, txt_Filial, "Código da Filial.", 1)
    End Sub
    Private Sub txt_Filial_LostFocus(sender As Object, e As EventArgs) Handles txt_Filial.LostFocus
        Call SemFocus(Me, txt_Filial, 1)
    End Sub
    ''' <summary>
    ''' Same digit filter as the code and company boxes, applied through Numeros.
    ''' </summary>
    Private Sub txt_Filial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Filial.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

End Class
