' Edits the header of a stock count (company, branch, status, date and notes) in
' TBL_MATERIAIS_CONTAGEM_ESTOQUE, and finishes or cancels a count by changing its status and
' recalculating stock for each item through stored procedures inside a transaction. Toolbar
' buttons only send their configured key with SendKeys, so every action runs through the form's
' KeyDown handler, which calls Novo, Gravar, Localizar, Relatorio, Alterar, Excluir or Cancelar.
' Controla_Botoes sets the screen mode (1 new, 3 edit, 4 view) from the TbPermissoes flags, and a
' disabled btn_Editar is read throughout as a record being entered or edited. Records arrive
' through the shared Variaveis.Codigo_Pesquisado, which Localizar consumes and clears. Gravar
' saves and then reloads through Localizar, so every successful save ends in view mode.
Imports ADODB
Imports CrystalDecisions.Shared

Public Class frm_Materiais_Contagem_Estoque
    ''' <summary>
    ''' Header recordset shared by Localizar and Gravar. Localizar leaves it open on the loaded row,
    ''' so a later Gravar updates that row in place. When it is closed, at start or after Novo(2),
    ''' Gravar opens it on the empty set CD_LANCAMENTO = 0 and adds a row. FormClosed closes it.
    ''' </summary>
    Private TbContagem_Estoque As New ADODB.Recordset
    Private TbContagem_Estoque_Total As New ADODB.Recordset
    ''' <summary>
    ''' Permission row for this form and the current user, filled by Get_Permissao_Usuario in Load.
    ''' Its X_INCLUIR, X_ALTERAR and X_EXCLUIR flags are read by KeyDown, FormClosing,
    ''' Controla_Botoes and the save prompts, so it must be filled before any of them run.
    ''' </summary>
    Private TbPermissoes As New ADODB.Recordset
    Private X_Alterou_Valores As Boolean
    ''' <summary>
    ''' Read once in Load from the user configuration. When True, Finaliza_Contagem refuses to
    ''' finish a count whose X_CONFERIDO column reads False.
    ''' </summary>
    Private X_Conferencia_Produto As Boolean = False
    ''' <summary>
    ''' Releases the three form-level recordsets and then calls Libera_Form. Each is closed only
    ''' when State is 1 (adStateOpen), because ADO raises an error when Close is called on a
    ''' recordset that is not open, and that error would skip Libera_Form.
    ''' </summary>
    Private Sub frm_Contagem_Estoque_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbContagem_Estoque.State = 1 Then
                TbContagem_Estoque.Close()
            End If
            TbContagem_Estoque = Nothing

            If TbContagem_Estoque_Total.State = 1 Then
                TbContagem_Estoque_Total.Close()
            End If
            TbContagem_Estoque_Total = Nothing

            If TbPermissoes.State = 1 Then
                TbPermissoes.Close()
            End If
            TbPermissoes = Nothing

            Libera_Form(Me)
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Single dispatcher for every toolbar action. The buttons send their key through SendKeys and
    ''' land here, so a shortcut and a click run the same code. Each branch requires Shift to be up,
    ''' so the shifted key does not trigger the action, and each leaves e.Handled False.
    ''' </summary>
    Private Sub frm_Contagem_Estoque_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = False Then
                e.Handled = False
                ' Novo(0) is the user-requested form of Novo. It does nothing when btn_Novo is
                ' disabled, and it offers to save first when a record is being edited.
                Novo(0)
                If txt_DtEmissao.Enabled = True Then txt_DtEmissao.Focus()

            ElseIf e.KeyCode = Cd_Salvar And e.Shift = False Then
                e.Handled = False
                Gravar(0)

            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = False Then
                e.Handled = False
000:
                ' Before searching, a record in edit mode is offered for saving, with No as the
                ' default answer. Edit mode is btn_Editar disabled, which Controla_Botoes sets for
                ' new and edited records. When Verifica_Localizar returns False for the current
                ' key, the jump to 001 skips the prompt. Answering No clears the error icons, so
                ' the check at 001 does not block the search.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_MATERIAIS_CONTAGEM_ESTOQUE", "CD_LANCAMENTO", 0) = False Then
                            GoTo 001
                        End If
                        If MsgBox("Salvar Registro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Gravar(0)
                        Else
                            frm_Principal.ErrorProvider.Clear()
                        End If
                    End If
                End If
001:            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then Exit Sub

                ' Any field still flagged in the shared ErrorProvider aborts the search at label
                ' 001, so this path cannot move past a record with invalid fields. frm_Nome tells
                ' the search form which form called it.
                Variaveis.frm_Nome = Me.Name
                ' Localizar then loads whatever key Variaveis.Codigo_Pesquisado holds. When that
                ' key is unset, Localizar returns without touching the screen.
                Centra_Pesquisa(frm_PesqMateriais_Contagem_Estoque, "frm_Materiais_Contagem_Estoque", False, False)
                Localizar()

            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = False Then
                e.Handled = False
                Relatorio()

            ElseIf e.KeyCode = Cd_Editar And e.Shift = False Then
                e.Handled = False
                Alterar()

            ElseIf e.KeyCode = Cd_Excluir And e.Shift = False Then
                e.Handled = False
                Excluir()

            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = False Then
                e.Handled = False
                If txt_DtEmissao.Enabled = True Then txt_DtEmissao.Focus()
                Cancelar()

            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                ' Passes the base table and the SEL_ view that Localizar and the report read.
                Informacao_Tabelas(Me, "TBL_MATERIAIS_CONTAGEM_ESTOQUE", "SEL_MATERIAIS_CONTAGEM_ESTOQUE")

            ElseIf e.KeyCode = Variaveis.Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Contagem_Estoque_KeyPress(sender As Object, e As KeyPressEventArgs) Handles MyBase.KeyPress
        Try
            Enter_Tab(Me, e)
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try
            ' Each toolbar button only sends the key configured for its action, wrapped in braces
            ' as SendKeys expects, so the KeyDown handler does the work. Changing a Cd_ key in
            ' Variaveis changes the shortcut and the button together.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Novo) & "}")
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Editar) & "}")
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Excluir) & "}")
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Try
            ' Marks this form as the caller before the key reaches KeyDown. Together with
            ' frm_Nome, which KeyDown sets to this form's name, it makes Localizar's
            ' CHAMOU_CADASTRO test pass, so txt_DescCampo is refreshed after the search.
            Variaveis.frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Pesquisar) & "}")
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Imprimir) & "}")
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Salvar) & "}")
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Cancelar) & "}")
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Ajuda) & "}")
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_InfoTab) & "}")
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Sair) & "}")
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Contagem_Estoque_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            ' When another screen opened this form with CHAMOU_CADASTRO in frm_Nome and a pending
            ' key, the record is loaded once the form is visible. Load makes the same check on
            ' frm_Chamou. Localizar clears Codigo_Pesquisado, so whichever of the two runs second
            ' finds it unset and does nothing.
            Select Case Variaveis.frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Variaveis.Codigo_Pesquisado > 0 Then Localizar()
            End Select
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Contagem_Estoque_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Order matters here. Permissions come first, because Novo below reaches
            ' Controla_Botoes, which reads TbPermissoes. The connections must be set before Novo
            ' or Localizar open any recordset.
            Get_Permissao_Usuario(TbPermissoes, Me)
            Dicas_BarraMenu(Me, bar_Menu)
            Carrega_Imagens()

            Carrega_Configuracoes_Formulario(Me)
            Cria_TxtFoco(Me)

            TbContagem_Estoque.ActiveConnection = ConexaoBd.CnBanco
            ' A client-side cursor gives the real RecordCount that Localizar and the validators
            ' test; a server-side forward-only cursor would report -1.
            TbContagem_Estoque.CursorLocation = CursorLocationEnum.adUseClient

            TbContagem_Estoque_Total.ActiveConnection = ConexaoBd.CnBanco
            TbContagem_Estoque_Total.CursorLocation = CursorLocationEnum.adUseClient

            Dim ds As New DataSet

            ' Only the first row of the first table is read. An empty dataset leaves
            ' X_Conferencia_Produto at False.
            ds = Funcoes.Get_Configuracoes_Usuario()

            If ds.Tables.Count > 0 Then
                If ds.Tables(0).Rows.Count > 0 Then

                    ' A DBNull value leaves the default False.
                    If Not IsDBNull(ds.Tables(0).Rows(0)("X_CONFERENCIA_PRODUTOS_CONTAGEM")) Then X_Conferencia_Produto = CBool(ds.Tables(0).Rows(0)("X_CONFERENCIA_PRODUTOS_CONTAGEM").ToString)

                End If
            End If

            X_Alterou_Valores = False

            ' Sets up a blank record with session defaults through Controla_Botoes(1). Novo
            ' returns early if btn_Novo is disabled at this point.
            Novo(0)

            If Variaveis.frm_Chamou = "CHAMOU_CADASTRO" Then
                If Variaveis.Codigo_Pesquisado > 0 Then Call Localizar()
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub ed_Filial_GotFocus(sender As Object, e As EventArgs) Handles ed_Filial.GotFocus
        ComFocus(Me, ed_Filial, "Código da Filial.", 1)
    End Sub
    Private Sub ed_Filial_LostFocus(sender As Object, e As EventArgs) Handles ed_Filial.LostFocus
        SemFocus(Me, ed_Filial, 1)
    End Sub
    Private Sub ed_Filial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ed_Filial.KeyPress
        ' Each typed character is replaced by the one Numeros returns for its code. The code,
        ' company, branch, status and date boxes all use this same filter.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Branch check. Empty or non-numeric text only sets the error icon and lets focus leave; that
    ''' icon then blocks Gravar through Verifica_ErrorProvider. An unknown numeric code also sets
    ''' e.Cancel, so focus stays in the field.
    ''' </summary>
    Private Sub ed_Filial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ed_Filial.Validating
        Try
            If ed_Filial.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
            If IsNumeric(ed_Filial.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                ' DoEvents repaints the status bar text before the blocking query. The other
                ' validators follow the same pattern.
                Application.DoEvents()

                Dim TbBusca_Campos As New ADODB.Recordset
                Dim Tabela As String

                TbBusca_Campos.ActiveConnection = ConexaoBd.CnBanco
                TbBusca_Campos.CursorLocation = CursorLocationEnum.adUseClient

                ' The branch is looked up within Variaveis.Codigo_Empresa, the session company,
                ' not the code typed in ed_Empresa. For branch 3 in company 1 the query ends
                ' "WHERE CD_FILIAL = 3 AND CD_EMPRESA = 1".
                Tabela = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & ed_Filial.Text & " AND CD_EMPRESA = " & Variaveis.Codigo_Empresa

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbBusca_Campos, Tabela)
                Tabela = String.Empty

                If TbBusca_Campos.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Filial.Text = TbBusca_Campos.Fields("DS_FILIAL").Value
                    ' Calling Provider_Erro with an empty message is how every validator here
                    ' clears the field's icon after a successful lookup.
                    Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                End If
                TbBusca_Campos.Close()
                TbBusca_Campos = Nothing
            Else
                lbl_Filial.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_DtEmissao_GotFocus(sender As Object, e As EventArgs) Handles txt_DtEmissao.GotFocus
        Try
            ComFocus(Me, txt_DtEmissao, "Data de Emissão.", 0)
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_DtEmissao_LostFocus(sender As Object, e As EventArgs) Handles txt_DtEmissao.LostFocus
        Try
            SemFocus(Me, txt_DtEmissao, 1)
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_DtEmissao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtEmissao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_DtEmissao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtEmissao.Validating
        Try
            ' An empty date flags the error without cancelling, so the user may tab on. Text made
            ' only of spaces passes this test, exits at the Trim check with no icon, and is later
            ' caught by the IsDate test in Gravar.
            If txt_DtEmissao.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao, "A Data de Emissão é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
            If Trim(txt_DtEmissao.Text) = "" Then Exit Sub
            ' Format_Data is handed the control as well as its text. A False result cancels, so
            ' focus stays on the date.
            If Format_Data(txt_DtEmissao, txt_DtEmissao.Text) = False Then
                e.Cancel = True
                Exit Sub
            End If


        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Filial_Click(sender As Object, e As EventArgs) Handles btn_Filial.Click
        Try
            Variaveis.frm_Nome = Me.Name
            ' The branch search opens with frm_Nome set to this form's name. The company and
            ' record searches use the same convention.
            Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Contagem_Estoque_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' The save prompt appears only when the user may alter records and the form is in edit
            ' mode (btn_Editar disabled). Without alter permission, no prompt appears and e.Cancel
            ' is left unchanged, so the form closes.
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then

                    ' vbDefaultButton3 makes Cancel the default button, so pressing Enter keeps
                    ' the form open.
                    Select Case MsgBox(Me.Text & " não salvo." & vbCr & "Salvar Registro?", vbQuestion + vbYesNoCancel + vbDefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Try
                        Case MsgBoxResult.Yes
                            Gravar(0)
                            ' After Yes, the form stays open if the save did not complete, and the
                            ' error check at 011 still runs.
                            If btn_Salvar.Enabled = True Then
                                e.Cancel = True
                                Exit Try
                            End If
                            ' Label 011 sets e.Cancel straight from Verifica_ErrorProvider, so any
                            ' icon left after the save keeps the form open.
                            GoTo 011
                        Case MsgBoxResult.No
                            ' Answering No discards the edit. Label 010 clears the icons, so the
                            ' check at 011 finds no errors and lets the form close.
                            GoTo 010
                        Case Else
                            GoTo 011
                    End Select
010:                frm_Principal.ErrorProvider.Clear()
                    ' When the MDI parent is closing, the form is disposed here explicitly after
                    ' the icons are cleared.
                    If e.CloseReason = CloseReason.MdiFormClosing Then
                        MyBase.Dispose()
                    End If
                End If

011:            e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub ed_Filial_KeyDown(sender As Object, e As KeyEventArgs) Handles ed_Filial.KeyDown
        Try
            ' The field-search key on the branch code opens the same branch search as its button.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then btn_Filial_Click(sender, e)
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_OBS_GotFocus(sender As Object, e As EventArgs) Handles txt_OBS.GotFocus
        ComFocus(Me, txt_OBS, "Observações Gerais.", 0)
    End Sub
    ''' <summary>
    ''' Enter in the notes field, the last field, acts as save-and-continue.
    ''' </summary>
    Private Sub txt_OBS_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_OBS.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                ' SuppressKeyPress stops the Enter from reaching the text box, so no line break is
                ' added and KeyPress never sees it.
                e.SuppressKeyPress = True
                ' A new record is saved straight away. If lbl_Cod is still not numeric afterwards,
                ' the save failed or was refused, and nothing more happens. A stored record in
                ' edit mode is saved only on a Yes answer.
                If Not IsNumeric(lbl_Cod.Text) Then
                    Gravar(0)
                    If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
                Else
                    If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                        If btn_Editar.Enabled = False Then
                            If MsgBox("Salvar Registro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then Gravar(0)
                        End If
                    End If
                End If

                ' btn_Salvar is disabled in view mode, which a successful Gravar reaches through
                ' Localizar and Controla_Botoes(4). Only then is the user offered the item screen.
                If btn_Salvar.Enabled = False Then
                    If MsgBox("Deseja Informar os Itens?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then btn_Detalhamento_Itens_Click(Me, e)

                End If
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_OBS_LostFocus(sender As Object, e As EventArgs) Handles txt_OBS.LostFocus
        SemFocus(Me, txt_OBS, 1)
    End Sub
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' The change history needs a stored record, so the button does nothing while lbl_Cod holds
        ' no number.
        If IsNumeric(lbl_Cod.Text) = True Then
            Variaveis.frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub
    Private Sub btn_Finalizar_Click(sender As Object, e As EventArgs) Handles btn_Finalizar.Click
        Finaliza_Contagem()
    End Sub
    Private Sub btn_Cancela_Contagem_Click(sender As Object, e As EventArgs) Handles btn_Cancela_Contagem.Click
        Cancela_Contagem()
    End Sub
    Private Sub ed_Status_GotFocus(sender As Object, e As EventArgs) Handles ed_Status.GotFocus
        ComFocus(Me, ed_Status, "Código do Status.", 1)
    End Sub
    Private Sub ed_Status_LostFocus(sender As Object, e As EventArgs) Handles ed_Status.LostFocus
        SemFocus(Me, ed_Status, 1)
    End Sub
    Private Sub ed_Status_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ed_Status.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Status check. Unlike the branch and company checks, it never sets e.Cancel, so an unknown
    ''' code only leaves the error icon, which still blocks Gravar. Non-numeric text clears both the
    ''' label and the icon.
    ''' </summary>
    Private Sub ed_Status_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ed_Status.Validating
        Try
            If IsNumeric(ed_Status.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Status."
                Application.DoEvents()

                Dim TbBusca_Campos As New ADODB.Recordset
                Dim Tabela As String

                TbBusca_Campos.ActiveConnection = ConexaoBd.CnBanco
                TbBusca_Campos.CursorLocation = CursorLocationEnum.adUseClient

                ' The status lookup uses the code alone, with no company or branch filter.
                Tabela = "SELECT CD_STATUS, DS_STATUS FROM DBO.TBL_STATUS WHERE CD_STATUS = " & ed_Status.Text
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbBusca_Campos, Tabela)
                Tabela = String.Empty

                If TbBusca_Campos.RecordCount() = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, ed_Status, "Nenhum Status com este Código", ErrorIconAlignment.MiddleLeft)
                Else
                    lbl_Status.Text = TbBusca_Campos.Fields("DS_STATUS").Value
                    Provider_Erro(frm_Principal.ErrorProvider, ed_Status, "", ErrorIconAlignment.MiddleLeft)
                End If
                TbBusca_Campos.Close()
                TbBusca_Campos = Nothing
            Else
                lbl_Status.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, ed_Status, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Detalhamento_Itens_Click(sender As Object, e As EventArgs) Handles btn_Detalhamento_Itens.Click
        Try
            ' Items belong to a stored header, so a new header is saved first and an edited one is
            ' offered for saving. The item form opens only once lbl_Cod holds a number. If the
            ' user declines to save an edited header, the item form still opens, and the stored
            ' header keeps its previous values.
            If Not IsNumeric(lbl_Cod.Text) Then
                Gravar(0)
                If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            Else
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then Gravar(0)

                    End If
                End If
            End If

            Centra_Detalhamento(frm_Materiais_Contagem_Estoque_Itens, 3)

        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Codigo_GotFocus(sender As Object, e As EventArgs) Handles txt_Codigo.GotFocus
        ComFocus(Me, txt_Codigo, "Código da Modelo.", 0)
    End Sub
    Private Sub txt_Codigo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Codigo.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Codigo_LostFocus(sender As Object, e As EventArgs) Handles txt_Codigo.LostFocus
        SemFocus(Me, txt_Codigo, 1)
    End Sub
    Private Sub txt_Codigo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating
        Try
            ' The code box is for search only. When its text equals Variaveis.txt_DescCampo, which
            ' Localizar sets from the active control, no lookup runs, so leaving the box unchanged
            ' does not reload the record.
            If txt_Codigo.Text = Variaveis.txt_DescCampo Then Exit Try
            If IsNumeric(txt_Codigo.Text) Then
                Dim TbBusca_Campos As New ADODB.Recordset

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                Application.DoEvents()

                Dim Tabela As String

                TbBusca_Campos.ActiveConnection = ConexaoBd.CnBanco
                TbBusca_Campos.CursorLocation = CursorLocationEnum.adUseClient

                Tabela = "SELECT CD_LANCAMENTO  FROM DBO.TBL_MATERIAIS_CONTAGEM_ESTOQUE WHERE (CD_LANCAMENTO  = " & txt_Codigo.Text & ")"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbBusca_Campos, Tabela)
                Tabela = String.Empty

                ' A matching key is passed through Variaveis.Codigo_Pesquisado and loaded. Any
                ' other number shows a message, clears the box and starts a new record, and
                ' Novo(0) may first ask to save an edit in progress.
                If TbBusca_Campos.RecordCount > 0 Then
                    Variaveis.Codigo_Pesquisado = TbBusca_Campos.Fields("CD_LANCAMENTO").Value

                    Localizar()
                Else
                    MsgBox("Nenhum Registro Localizado!" & vbCrLf & "O Código Digitado é Utilizado Apenas para Pesquisa.", vbOKOnly + vbExclamation, My.Application.Info.Title)
                    If txt_Codigo.Enabled = True Then txt_Codigo.Focus()
                    txt_Codigo.Text = ""
                    Novo(0)

                End If
                TbBusca_Campos.Close()
                TbBusca_Campos = Nothing
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Empresa_GotFocus(sender As Object, e As EventArgs) Handles ed_Empresa.GotFocus
        ComFocus(Me, ed_Empresa, "Código da Empresa.", 1)
    End Sub
    Private Sub txt_Empresa_LostFocus(sender As Object, e As EventArgs) Handles ed_Empresa.LostFocus
        SemFocus(Me, ed_Empresa, 1)
    End Sub
    Private Sub txt_Empresa_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ed_Empresa.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Empresa_KeyDown(sender As Object, e As KeyEventArgs) Handles ed_Empresa.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then btn_Empresa_Click(sender, e)
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Empresa_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ed_Empresa.Validating
        Try
            ' Company check. An unknown code sets e.Cancel so focus stays. Non-numeric text clears
            ' the label and the icon without flagging an error, which leaves the IsNumeric test in
            ' Gravar to catch it.
            If ed_Empresa.Text = Variaveis.txt_DescCampo Then Exit Try
            If IsNumeric(ed_Empresa.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Empresa."
                Application.DoEvents()

                Dim TbBusca_Campos As New ADODB.Recordset
                Dim Tabela As String

                TbBusca_Campos.ActiveConnection = ConexaoBd.CnBanco
                TbBusca_Campos.CursorLocation = CursorLocationEnum.adUseClient

                Tabela = "SELECT CD_EMPRESA, DS_EMPRESA FROM DBO.TBL_EMPRESAS WHERE CD_EMPRESA = " & ed_Empresa.Text
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbBusca_Campos, Tabela)
                Tabela = String.Empty

                If TbBusca_Campos.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, ed_Empresa, "Nenhuma Empresa com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Empresa.Text = TbBusca_Campos.Fields("DS_EMPRESA").Value
                    Provider_Erro(frm_Principal.ErrorProvider, ed_Empresa, "", ErrorIconAlignment.MiddleLeft)
                End If
                TbBusca_Campos.Close()
                TbBusca_Campos = Nothing
            Else
                lbl_Empresa.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, ed_Empresa, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Empresa_Click(sender As Object, e As EventArgs) Handles btn_Empresa.Click
        Try
            Variaveis.frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqEmpresa, "frm_Empresa", False, False)
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#Region "Rotinas Públicas"
#Region "Rotinas Privadas"
    ''' <summary>
    ''' Opens TbPermissoes on the permission view for this form's name and the current user. It
    ''' appends " - SOMENTE LEITURA" to the title when the include, delete and alter flags are all
    ''' False.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            Dim Tabela As String

            TbPermissoes.ActiveConnection = ConexaoBd.CnBanco
            TbPermissoes.CursorLocation = CursorLocationEnum.adUseClient

            Tabela = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" + Me.Name + "') AND (CD_CODUSUARIO = " & Variaveis.Codigo_Usuario & ")"

            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, Tabela)
            Tabela = String.Empty

            If TbPermissoes.Fields("X_INCLUIR").Value = False And
                TbPermissoes.Fields("X_EXCLUIR").Value = False And
                    TbPermissoes.Fields("X_ALTERAR").Value = False Then Me.Text = Me.Text & " - SOMENTE LEITURA"

        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Function
    Private Sub Carrega_Imagens()
        Try
            ' Button images come from the main form's shared image list by fixed position. An
            ' index beyond the list throws, and because one Catch covers the whole block, every
            ' button after that one keeps its designer image.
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
            btn_Detalhamento.Image = frm_Principal.img_Menus.Images(10)
            btn_Finalizar.Image = frm_Principal.img_Menus.Images(11)
            btn_Cancela_Contagem.Image = frm_Principal.img_Menus.Images(22)

            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)


        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Sets which fields can be edited and which buttons are enabled for a mode: 1 for a new
    ''' record, 3 for edit, 4 for view. Any other value only refreshes the status text. When the
    ''' user has none of the three permissions, every mode calls Habilita_Campo(2), as view mode
    ''' does, and disables New, Save, Edit and Delete.
    ''' </summary>
    Private Sub Controla_Botoes(Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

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
                    Case 1 'Inicializacao
                        ' Include permission decides whether the blank record can be edited. With
                        ' it, Save and Delete are enabled, so the new record can be stored, or
                        ' discarded through Excluir.
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' Both snapshots shrink to one element, so the Length > 1 test in mode 4
                        ' skips the change log for the first record loaded after this.
                        ReDim Me.Vetor_Dados_Atual(0)
                        ReDim Me.Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        Dim ex As New System.ComponentModel.CancelEventArgs

                        ' Defaults come from the session: company, branch, status "1" and the
                        ' server date. Each validator is called directly to fill its label. The
                        ' CancelEventArgs passed in are never read afterwards, so a failed lookup
                        ' does not stop the setup.
                        ed_Empresa.Text = Variaveis.Codigo_Empresa

                        txt_Empresa_Validating(Me, ex)

                        Dim e As New System.ComponentModel.CancelEventArgs

                        frm_Principal.st_Status.Text = "Buscando dados da Filial."
                        Application.DoEvents()

                        ed_Filial.Text = Variaveis.Codigo_Filial

                        ed_Filial_Validating(Me, e)

                        frm_Principal.st_Status.Text = "Validando Status."
                        Application.DoEvents()

                        ed_Status.Text = "1"
                        ed_Status_Validating(Me, e)
                        txt_DtEmissao.Text = Funcoes.Busca_DataHora_Servidor(1)

                        ' txt_Codigo is filled from Busca_MaxItem over CD_LANCAMENTO. The key
                        ' actually stored comes from Busca_Identity in Gravar; the code box only
                        ' drives searches.
                        txt_Codigo.Text = Funcoes.Busca_MaxItem("CD_LANCAMENTO", "TBL_MATERIAIS_CONTAGEM_ESTOQUE", "")

                        ' Clearing the icons keeps a default that failed its lookup from blocking
                        ' the form right away. Gravar runs its own required-field checks before
                        ' saving.
                        frm_Principal.ErrorProvider.Clear()

                    Case 3 'Alteracao

                        ' Without alter permission, mode 3 leaves every control as it was, so
                        ' Alterar has no visible effect.
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True
                        End If

                    Case 4 'Visualização Registro
                        Habilita_Campo(2, Me)
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then btn_Novo.Enabled = True Else btn_Novo.Enabled = False
                        btn_Salvar.Enabled = False
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then btn_Editar.Enabled = True Else btn_Editar.Enabled = False
                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False
                        frm_Principal.ErrorProvider.Clear()

                        ' Change log: the screen is captured into Vetor_Dados_Atual. Once
                        ' Vetor_Dados_Anterior holds more than one element, both snapshots go to
                        ' Grava_Vetor_Dados_Tela under lbl_Cod. For example, opening a record
                        ' after mode 1 logs nothing and only stores the snapshot. Editing and
                        ' saving that record then comes back here through Gravar and Localizar and
                        ' logs against the earlier snapshot.
                        Me.Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        If Me.Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_MATERIAIS_CONTAGEM_ESTOQUE", lbl_Cod.Text, Me.Vetor_Dados_Atual, Me.Vetor_Dados_Anterior)
                        End If

                        Me.Vetor_Dados_Anterior = Me.Vetor_Dados_Atual

                End Select
            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Relatorio()
        Try

            ' A report needs a stored record. A new one is saved first, and the report is skipped
            ' if that save fails. An edited one is offered for saving; if the user declines, the
            ' report shows the stored values.
            If Not IsNumeric(lbl_Cod.Text) Then
                Gravar(0)
                If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            Else
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then Gravar(0)

                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The selection formula limits the report to this record. For lbl_Cod "25" it is
            ' "{SEL_MATERIAIS_CONTAGEM_ESTOQUE.CD_LANCAMENTO} = 25", left in
            ' Variaveis.Ds_Formula_Relatorio before Centra_Relatorio is called.
            Variaveis.Ds_Formula_Relatorio = "{SEL_MATERIAIS_CONTAGEM_ESTOQUE.CD_LANCAMENTO} = " & lbl_Cod.Text
            Centra_Relatorio("rel_Contagem_Estoque.lay", "CONTAGEM ESTOQUE", "Relatório de Contagem.", Nothing, "", 0)
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Alterar()
        Try
            ' Status 2 is the value Finaliza_Contagem writes, so a finished count cannot be
            ' edited, only cancelled through Cancela_Contagem. VB converts the text for the
            ' comparison with the number 2, so "2" matches.
            If ed_Status.Text = 2 Then
                MsgBox("Atenção... LANÇAMENTO ATUAL JÁ FINALIZADO!" & Chr(13) & "IMPOSSÍVEL FAZER ALTERAÇÕES.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' A True result from Get_Situacao_Periodo_Contabil_Fiscal for the session company, the
            ' branch and the date stops the edit, with no message shown here.
            If Funcoes.Get_Situacao_Periodo_Contabil_Fiscal(CInt(Variaveis.Codigo_Empresa), CInt(ed_Filial.Text), txt_DtEmissao.Text) = True Then Exit Sub
            ' Only a record in view mode (btn_Editar enabled) switches to edit. A new record, or
            ' one already being edited, is left as it is.
            If btn_Editar.Enabled = True Then

                Controla_Botoes(3)

                If txt_DtEmissao.Enabled = True Then txt_DtEmissao.Focus()

                frm_Principal.st_Status.Text = "Pronto."
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Cancelar()
        Try
            ' A stored record is reloaded, which discards unsaved edits. A new one is cleared and
            ' refilled with defaults. Unlike Novo, no save prompt appears.
            If IsNumeric(lbl_Cod.Text) Then
                Variaveis.Codigo_Pesquisado = CType(lbl_Cod.Text, Long)
                Localizar()
            Else
                Type_Cast(Me)
                Controla_Botoes(1)
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Excluir()
        Try
            ' btn_Excluir is enabled in mode 1 with include permission and in mode 3 with delete
            ' permission, but never in view mode, so deleting a stored record requires Edit first.
            If btn_Excluir.Enabled = False Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(lbl_Cod.Text) Then
                If MsgBox("Confirma Exclusão da Contagem : " & lbl_Cod.Text & "?", vbYesNo + vbQuestion + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub

                frm_Principal.st_Status.Text = "Aguarde... Excluindo Contagem."
                Application.DoEvents()

                Loading_Inicia(False)

                ' Child rows go first: serial numbers, then items, then the header, each filtered
                ' by the same CD_LANCAMENTO.
                Deleta_Dados("TBL_CONTAGEM_ESTOQUE_ITENS_NUMEROS_SERIE", "(CD_LANCAMENTO = " & lbl_Cod.Text & ")")
                Deleta_Dados("TBL_MATERIAIS_CONTAGEM_ESTOQUE_ITENS", "(CD_LANCAMENTO = " & lbl_Cod.Text & ")")
                Deleta_Dados("TBL_MATERIAIS_CONTAGEM_ESTOQUE", "(CD_LANCAMENTO = " & lbl_Cod.Text & ")")

            Else
                ' For a record never stored, the same command only confirms discarding the screen.
                If MsgBox("Cancelar Cadastro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub
            End If
            ' Novo(2) skips the button and save checks of Novo(0) and closes TbContagem_Estoque,
            ' so the next Gravar opens an empty set and inserts a row instead of updating the
            ' deleted one.
            Novo(2)
            If txt_DtEmissao.Enabled = True Then txt_DtEmissao.Focus()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Gravar(Comando As Byte)
        Try
            ' A disabled Save button means view mode or no permission, so keyboard saves are
            ' ignored there too.
            If btn_Salvar.Enabled = False Then Exit Sub
            ' The queued TAB is processed during the DoEvents below. It moves focus on and runs
            ' the current field's Validating handler before the required-field checks, so a value
            ' typed but not yet validated is still checked.
            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            'VALIDANDO CAMPOS OBRIGATÓRIOS
            If IsNumeric(ed_Empresa.Text) = False Then Provider_Erro(frm_Principal.ErrorProvider, ed_Empresa, "Código da Empresa é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If IsNumeric(ed_Filial.Text) = False Then Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If IsDate(txt_DtEmissao.Text) = False Then Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao, "A Data de Emissão é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            ' The three checks above only set icons. Verifica_ErrorProvider catches them together
            ' with any icon left by the field validators, and Seta_Foco_Erro moves focus to a
            ' flagged field.
            If Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Loading_Inicia(False)

            With TbContagem_Estoque
                ' When closed, the recordset is opened on CD_LANCAMENTO = 0, an empty set used
                ' only for AddNew. When open, it holds the row Localizar loaded, so the same field
                ' assignments update that row.
                If .State = 0 Then
                    Dim Tabela As String

                    Tabela = "SELECT * FROM DBO.TBL_MATERIAIS_CONTAGEM_ESTOQUE WHERE (CD_LANCAMENTO = 0)"

                    .Open(Tabela, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    Tabela = String.Empty
                End If

                ' New rows record the creating user. Every save records the updating user and the
                ' server time.
                If Not IsNumeric(lbl_Cod.Text) Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Variaveis.Codigo_Usuario
                End If

                .Fields("CD_USUARIOAT").Value = Variaveis.Codigo_Usuario

                ' The company always comes from the session, not from ed_Empresa, which matches
                ' the company filter of the branch lookup.
                .Fields("CD_EMPRESA").Value = Variaveis.Codigo_Empresa
                .Fields("CD_FILIAL").Value = ed_Filial.Text
                .Fields("CD_STATUS").Value = ed_Status.Text

                .Fields("DT_LANCAMENTO").Value = txt_DtEmissao.Text
                .Fields("DS_OBS").Value = txt_OBS.Text

                .Fields("DT_ATUALIZACAO").Value = Funcoes.Busca_DataHora_Servidor(4)
                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' A new record takes its key from Busca_Identity after Update. lbl_Cod is then
            ' numeric, which turns later saves into updates.
            If Not IsNumeric(lbl_Cod.Text) Then lbl_Cod.Text = Funcoes.Busca_Identity("TBL_MATERIAIS_CONTAGEM_ESTOQUE")

            ' Reloading through Localizar puts the form in view mode and runs the change log in
            ' Controla_Botoes(4).
            Variaveis.Codigo_Pesquisado = CType(lbl_Cod.Text, Long)

            Localizar()

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As System.Exception
            ' If the error struck while the recordset was open on a row, the pending AddNew or
            ' edit is cancelled, so the next Gravar does not inherit it.
            If TbContagem_Estoque.State = 1 AndAlso Not TbContagem_Estoque.BOF AndAlso Not TbContagem_Estoque.EOF Then TbContagem_Estoque.CancelUpdate()
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Localizar()
        Try
            ' An unset Codigo_Pesquisado means no record was chosen, and the screen is left
            ' untouched.
            If Variaveis.Codigo_Pesquisado = Nothing Then Exit Sub

            Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Loading_Inicia(False)

            Dim Tabela As String = ""

            With TbContagem_Estoque
                ' The header recordset is reopened on the SEL_ view for the chosen key. This
                ' replaces any empty insert set that Gravar may have left open.
                If .State = 1 Then .Close()

                Loading_Principal(True)

                Tabela = "SELECT * FROM DBO.SEL_MATERIAIS_CONTAGEM_ESTOQUE WHERE (CD_LANCAMENTO = " & Variaveis.Codigo_Pesquisado & ")"

                .Open(Tabela, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                ' The key is cleared at once. Every caller must therefore set Codigo_Pesquisado
                ' again before each call, and the second of the Load and Shown calls finds nothing
                ' to do.
                Variaveis.Codigo_Pesquisado = Nothing
                Tabela = String.Empty

                ' When no row is found, the screen stays as Type_Cast left it and the buttons are
                ' not changed.
                If .RecordCount <= 0 Then
                    Loading_Fim(False)
                    Exit Sub
                End If
                ' Each column is copied only when it holds a number, a date or a non-null value,
                ' so a null leaves its control as Type_Cast left it. The labels come from the
                ' view's joined columns, so no validator lookups run here.
                If IsNumeric(.Fields("CD_LANCAMENTO").Value) Then txt_Codigo.Text = .Fields("CD_LANCAMENTO").Value
                If IsNumeric(.Fields("CD_LANCAMENTO").Value) Then lbl_Cod.Text = .Fields("CD_LANCAMENTO").Value
                If IsNumeric(.Fields("CD_EMPRESA").Value) Then ed_Empresa.Text = .Fields("CD_EMPRESA").Value
                If IsNumeric(.Fields("CD_FILIAL").Value) Then ed_Filial.Text = .Fields("CD_FILIAL").Value
                If IsNumeric(.Fields("CD_STATUS").Value) Then ed_Status.Text = .Fields("CD_STATUS").Value
                If IsDate(.Fields("DT_LANCAMENTO").Value) Then txt_DtEmissao.Text = .Fields("DT_LANCAMENTO").Value
                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                If Not IsDBNull(.Fields("DS_OBS").Value) Then txt_OBS.Text = .Fields("DS_OBS").Value

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value

                If Not IsDBNull(.Fields("DS_FILIAL").Value) Then lbl_Filial.Text = .Fields("DS_FILIAL").Value
                If Not IsDBNull(.Fields("DS_EMPRESA").Value) Then lbl_Empresa.Text = .Fields("DS_EMPRESA").Value

                If Not IsDBNull(.Fields("DS_STATUS").Value) Then lbl_Status.Text = .Fields("DS_STATUS").Value

                Loading_Principal(False)

            End With

            ' txt_DescCampo takes the active control's text, which txt_Codigo_Validating compares
            ' against to skip a second lookup. It is not updated when either shared field marks a
            ' CHAMOU_CADASTRO call.
            If Variaveis.frm_Chamou <> "CHAMOU_CADASTRO" And Variaveis.frm_Nome <> "CHAMOU_CADASTRO" Then
                If Not Me.ActiveControl Is Nothing Then Variaveis.txt_DescCampo = Me.ActiveControl.Text
            End If

            ' Mode 4 sets the view buttons and records the change log for this load.
            Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Novo(Comando As Byte)
        Try

            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            ' Comando 0 is a user request: it respects btn_Novo and offers to save an edit in
            ' progress. Comando 2 comes from Excluir and closes the header recordset. Any other
            ' value skips both steps.
            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then Gravar(0)
                End If
            End If

            If Comando = 2 Then
                If TbContagem_Estoque.State = 1 Then TbContagem_Estoque.Close()
            End If

            Type_Cast(Me)
            Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Finaliza_Contagem()

        Try

            ' The preconditions are checked in order: a stored record, then an open period for its
            ' company, branch and date, then a status other than 2.
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            If Funcoes.Get_Situacao_Periodo_Contabil_Fiscal(CInt(Variaveis.Codigo_Empresa), CInt(ed_Filial.Text), txt_DtEmissao.Text) = True Then Exit Sub

            If ed_Status.Text = 2 Then
                MsgBox("LANÇAMENTO JÁ ESTA FINALIZADO.", MsgBoxStyle.Critical, My.Application.Info.Title)
                Exit Sub
            End If

            ' When conference is required, X_CONFERIDO is read before and again after the
            ' conference form, so the second read sees whatever that form left, and a False there
            ' stops the process. frm_Nome carries this form's name to the conference form and is
            ' cleared only after a successful check.
            If X_Conferencia_Produto = True Then

                Variaveis.frm_Nome = Me.Name

                frm_Principal.st_Status.Text = "Aguarde... Verificando se Lançamento está Autorizado."
                Application.DoEvents()

                If CBool(Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_CONFERIDO", "TBL_MATERIAIS_CONTAGEM_ESTOQUE", "CD_LANCAMENTO = " & lbl_Cod.Text, "", "")) = False Then

                    If MsgBox("Produtos do Lançamento Atual não Conferidos!" & vbCrLf & "Confirma Conferência dos Produtos Agora?", vbQuestion + vbCritical + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then Exit Sub

                    Call Centra_Pesquisa_Sem_Maximizar(frm_Conferencias_Produtos)

                End If

                frm_Principal.st_Status.Text = "Aguarde... Verificando se Lançamento está Autorizado."
                Application.DoEvents()

                If CBool(Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_CONFERIDO", "TBL_MATERIAIS_CONTAGEM_ESTOQUE", "CD_LANCAMENTO = " & lbl_Cod.Text, "", "")) = False Then
                    MsgBox("Não foi Realizada a Conferência de Produtos do Lançamento Atual!" & vbCrLf & "Processo não pode Continuar.", vbExclamation, My.Application.Info.Title)
                    Exit Sub
                End If

                Variaveis.frm_Nome = ""

            End If

            ' Final confirmation. Declining leaves the record unchanged.
            If MsgBox("Confirma Finalizar Lançamento?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbNo Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Status do Lançamento."
            Application.DoEvents()

            ' The status change and the stock recalculation run in one transaction. An exception
            ' anywhere before Transacao_Finalizar reaches the Catch, which calls
            ' Transacao_Cancelar.
            If Transacao_Iniciar(Me) = False Then Exit Sub

            ' Status 2 marks the count as finished. Alterar, Finaliza_Contagem and
            ' Cancela_Contagem all test for it.
            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_MATERIAIS_CONTAGEM_ESTOQUE SET CD_STATUS = 2 WHERE CD_LANCAMENTO = " + lbl_Cod.Text)

            Dim Tb_Kardex As ADODB.Recordset
            Dim Tabela As String

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Estoque."
            Application.DoEvents()

            Tb_Kardex = New ADODB.Recordset

            Tabela = ""
            With Tb_Kardex
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                ' Returns one row per item of this count. Each row carries the header's company,
                ' branch and date along with the item id, material, lot and warehouse.
                Tabela = "SELECT DBO.TBL_MATERIAIS_CONTAGEM_ESTOQUE.CD_LANCAMENTO, DBO.TBL_MATERIAIS_CONTAGEM_ESTOQUE_ITENS.CD_ID, DBO.TBL_MATERIAIS_CONTAGEM_ESTOQUE_ITENS.CD_ALMOXARIFADO, DBO.TBL_MATERIAIS_CONTAGEM_ESTOQUE_ITENS.CD_LOTE, DBO.TBL_MATERIAIS_CONTAGEM_ESTOQUE.DT_LANCAMENTO AS DT_EMISSAO, DBO.TBL_MATERIAIS_CONTAGEM_ESTOQUE.CD_FILIAL, DBO.TBL_MATERIAIS_CONTAGEM_ESTOQUE.CD_EMPRESA, DBO.TBL_MATERIAIS_CONTAGEM_ESTOQUE_ITENS.CD_MATERIAL FROM DBO.TBL_MATERIAIS_CONTAGEM_ESTOQUE INNER JOIN DBO.TBL_MATERIAIS_CONTAGEM_ESTOQUE_ITENS ON DBO.TBL_MATERIAIS_CONTAGEM_ESTOQUE.CD_LANCAMENTO = DBO.TBL_MATERIAIS_CONTAGEM_ESTOQUE_ITENS.CD_LANCAMENTO WHERE(DBO.TBL_MATERIAIS_CONTAGEM_ESTOQUE.CD_LANCAMENTO = " + lbl_Cod.Text + ")"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb_Kardex, Tabela)
                Tabela = String.Empty

                If .RecordCount > 0 Then
                    Do Until .EOF

                        ' Stock is recalculated for each item with origin 100, the same origin
                        ' Cancela_Contagem deletes by. For company 1, count 25, item 3, branch 2
                        ' and material 700 the command is "PROCEDURE_CALCULA_ESTOQUE 1, 100,25, 3,
                        ' '<date as yyMMdd>', 2, 700".
                        ConexaoBd.CnBanco.Execute("PROCEDURE_CALCULA_ESTOQUE " & .Fields("CD_EMPRESA").Value & ", 100," & .Fields("CD_LANCAMENTO").Value & ", " & .Fields("CD_ID").Value & ", '" & Format(.Fields("DT_EMISSAO").Value, "yyMMdd") & "', " & .Fields("CD_FILIAL").Value & ", " & .Fields("CD_MATERIAL").Value)

                        ' Lot and warehouse totals are recalculated only when the item has a
                        ' numeric lot or warehouse code.
                        If IsNumeric(.Fields("CD_LOTE").Value) Then ConexaoBd.CnBanco.Execute("SP_CALCULA_ESTOQUE_LOTES " & .Fields("CD_LOTE").Value & ", " & .Fields("CD_MATERIAL").Value)
                        If IsNumeric(.Fields("CD_ALMOXARIFADO").Value) Then ConexaoBd.CnBanco.Execute("SP_CALCULA_ESTOQUE_ALMOXARIFADO " & .Fields("CD_ALMOXARIFADO").Value & ", " & .Fields("CD_MATERIAL").Value)
                        .MoveNext()
                    Loop
                End If

                .Close()
            End With
            Tb_Kardex = Nothing

            ' If the commit fails, the method returns without the ficha técnica step or the
            ' reload.
            If Transacao_Finalizar(Me) = False Then Exit Sub

            ' The UI thread sleeps 3000 ms (three seconds) after the commit, freezing the form,
            ' before the ficha técnica check.
            System.Threading.Thread.Sleep(3000)

            frm_Principal.st_Status.Text = "Aguarde... Verificando se Atualiza Ficha Técnica."
            Application.DoEvents()

            ' The branch flag X_ATUALIZA_FICHA_TECNICA_NFENTRADA decides whether
            ' Atualiza_Ficha_Tecnica runs. It runs after the commit, outside the transaction.
            If CBool(Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_ATUALIZA_FICHA_TECNICA_NFENTRADA", "TBL_EMPRESAS_FILIAIS", "CD_EMPRESA = " & Variaveis.Codigo_Empresa & " AND CD_FILIAL = " & ed_Filial.Text, "", "")) Then
                Atualiza_Ficha_Tecnica(2, lbl_Cod.Text, "", "")
            End If

            ' Reloads the count to show the new status and put the form in view mode.
            Variaveis.Codigo_Pesquisado = CType(lbl_Cod.Text, Long)
            Localizar()

        Catch ex As System.Exception
            ' The rollback is wrapped in its own Try, so a failure there does not hide the
            ' original error from Trata_Erros.
            Try
                Transacao_Cancelar(Me)
            Catch
            End Try
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Reverses a finished count. Only status 2 can be cancelled, after the same stored-record and
    ''' period checks that Finaliza_Contagem makes.
    ''' </summary>
    Private Sub Cancela_Contagem()

        Try

            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            If Funcoes.Get_Situacao_Periodo_Contabil_Fiscal(CInt(Variaveis.Codigo_Empresa), CInt(ed_Filial.Text), txt_DtEmissao.Text) = True Then Exit Sub

            If ed_Status.Text <> 2 Then
                MsgBox("O STATUS DO DOCUMENTO NÃO PERMITE O CANCELAMENTO.", MsgBoxStyle.Critical, My.Application.Info.Title)
                Exit Sub
            End If

            If MsgBox("Confirma Cancelar Lançamento?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbNo Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Status do Lançamento."
            Application.DoEvents()

            If Transacao_Iniciar(Me) = False Then Exit Sub

            ' Status 4 is written for a cancelled count. Because this method accepts only status
            ' 2, a second cancel is refused.
            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_MATERIAIS_CONTAGEM_ESTOQUE SET CD_STATUS = 4 WHERE CD_LANCAMENTO = " + lbl_Cod.Text)

            Dim Tb_Kardex As ADODB.Recordset
            Dim Tabela As String

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Estoque."
            Application.DoEvents()

            Tb_Kardex = New ADODB.Recordset

            Tabela = ""
            With Tb_Kardex
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Tabela = "SELECT DBO.TBL_MATERIAIS_CONTAGEM_ESTOQUE.CD_LANCAMENTO, DBO.TBL_MATERIAIS_CONTAGEM_ESTOQUE_ITENS.CD_ID, DBO.TBL_MATERIAIS_CONTAGEM_ESTOQUE_ITENS.CD_ALMOXARIFADO, DBO.TBL_MATERIAIS_CONTAGEM_ESTOQUE_ITENS.CD_LOTE, DBO.TBL_MATERIAIS_CONTAGEM_ESTOQUE.DT_LANCAMENTO AS DT_EMISSAO, DBO.TBL_MATERIAIS_CONTAGEM_ESTOQUE.CD_FILIAL, DBO.TBL_MATERIAIS_CONTAGEM_ESTOQUE.CD_EMPRESA, DBO.TBL_MATERIAIS_CONTAGEM_ESTOQUE_ITENS.CD_MATERIAL FROM DBO.TBL_MATERIAIS_CONTAGEM_ESTOQUE INNER JOIN DBO.TBL_MATERIAIS_CONTAGEM_ESTOQUE_ITENS ON DBO.TBL_MATERIAIS_CONTAGEM_ESTOQUE.CD_LANCAMENTO = DBO.TBL_MATERIAIS_CONTAGEM_ESTOQUE_ITENS.CD_LANCAMENTO WHERE(DBO.TBL_MATERIAIS_CONTAGEM_ESTOQUE.CD_LANCAMENTO = " + lbl_Cod.Text + ")"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb_Kardex, Tabela)
                Tabela = String.Empty

                If .RecordCount > 0 Then
                    Do Until .EOF

                        ' For each item the order is: recalculate stock, delete the kardex rows
                        ' for origin 100 and this count, and only then recalculate the lot and
                        ' warehouse totals.
                        ConexaoBd.CnBanco.Execute("PROCEDURE_CALCULA_ESTOQUE " & .Fields("CD_EMPRESA").Value & ", 100," & .Fields("CD_LANCAMENTO").Value & ", " & .Fields("CD_ID").Value & ", '" & Format(.Fields("DT_EMISSAO").Value, "yyMMdd") & "', " & .Fields("CD_FILIAL").Value & ", " & .Fields("CD_MATERIAL").Value)

                        ' The deletes filter on the count and the origin, not on the item. The
                        ' first pass of the loop therefore removes all of the count's rows, and
                        ' later passes find none.
                        ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_MATERIAIS_KARDEX_CUSTO  " & vbTab & vbTab & "WHERE (CD_ORIGEM = 100) AND (CD_LANCAMENTO = " + lbl_Cod.Text + ")")

                        ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_MATERIAIS_KARDEX_ESTOQUE  " & vbTab & vbTab & "WHERE (CD_ORIGEM = 100) AND (CD_LANCAMENTO = " + lbl_Cod.Text + ")")

                        ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_MATERIAIS_KARDEX_ESTOQUE_LOTES WHERE (CD_ORIGEM = 100) AND (CD_LANCAMENTO = " + lbl_Cod.Text + ")")

                        ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_MATERIAIS_KARDEX_ESTOQUE_ALMOXARIFADO WHERE (CD_ORIGEM = 100) AND (CD_LANCAMENTO = " + lbl_Cod.Text + ")")

                        If IsNumeric(.Fields("CD_LOTE").Value) Then ConexaoBd.CnBanco.Execute("SP_CALCULA_ESTOQUE_LOTES " & .Fields("CD_LOTE").Value & ", " & .Fields("CD_MATERIAL").Value)
                        If IsNumeric(.Fields("CD_ALMOXARIFADO").Value) Then ConexaoBd.CnBanco.Execute("SP_CALCULA_ESTOQUE_ALMOXARIFADO " & .Fields("CD_ALMOXARIFADO").Value & ", " & .Fields("CD_MATERIAL").Value)
                        .MoveNext()
                    Loop
                End If

                .Close()
            End With
            Tb_Kardex = Nothing

            ' After the commit the count is reloaded. Unlike Finaliza_Contagem, there is no pause
            ' and no ficha técnica step.
            If Transacao_Finalizar(Me) = False Then Exit Sub

            Variaveis.Codigo_Pesquisado = CType(lbl_Cod.Text, Long)
            Localizar()

        Catch ex As System.Exception
            Try
                Transacao_Cancelar(Me)
            Catch
            End Try
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#End Region

#Region "Campos e Rotinas em Comum com os Outros Formulários"

#Region "Variaveis"
    ''' <summary>
    ''' Screen snapshots for the change log, read in Controla_Botoes mode 4. Each starts as a
    ''' one-element array and is reset to one by mode 1; the Length &gt; 1 test treats that as
    ''' having no previous snapshot.
    ''' </summary>
    Private Vetor_Dados_Atual(0) As String
    Private Vetor_Dados_Anterior(0) As String

#End Region
#End Region
End Class
