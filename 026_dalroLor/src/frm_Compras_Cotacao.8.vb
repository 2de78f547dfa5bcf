' Purchase-quotation form logic that routes every toolbar command through one keyboard handler.
' Each button sends its configured shortcut with SendKeys, and KeyDown maps the key code to Novo,
' Gravar, Localizar, Relatorio, Alterar, Excluir, Cancelar, Informacao_Tabelas or Close. Load
' binds the TbCotacao and TbCotacao_Total recordsets to the shared CnBanco connection and then
' calls Novo(0). Shown either locates a preselected quotation or loads purchasing settings. Field
' handlers validate status, branch and buyer by setting messages on frm_Principal's shared
' ErrorProvider. Searching, closing and opening item details first offer to save when the user has
' X_ALTERAR permission and btn_Editar is disabled.
Imports System.ComponentModel
Imports ADODB

Partial Public Class frm_Compras_Cotacao
    Inherits System.Windows.Forms.Form

#Region "Botoes Def. pelo Usuario"
    ''' <summary>
    ''' Both key presses and toolbar clicks end up here, so each command runs the same way from
    ''' either source. Every branch needs Shift not held, and each sets e.Handled to False before
    ''' acting.
    ''' </summary>
    Private Sub frm_Compras_Cotacao_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                ' Focus goes to txt_Codigo after Novo(0) only when that box is enabled.
                Novo(0)
                If txt_Codigo.Enabled = True Then txt_Codigo.Focus()
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Gravar(0)
            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False
                ' The save prompt needs all three conditions: X_ALTERAR permission, a disabled
                ' edit button, and a True result from Verifica_Localizar for lbl_Cod in
                ' TBL_COMPRAS_COTACAO.CD_COTACAO. vbDefaultButton2 makes No the default answer.
                ' Answering No clears every mark on the shared ErrorProvider, so old validation
                ' errors do not stop the search below.
                If TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso btn_Editar.Enabled = False AndAlso Verifica_Localizar(lbl_Cod.Text, "TBL_COMPRAS_COTACAO", "CD_COTACAO", 0) Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbYes Then
                        Gravar(0)
                    Else
                        frm_Principal.ErrorProvider.Clear()
                    End If
                End If
                ' The search is abandoned whenever Verifica_ErrorProvider returns True, for
                ' example after a Gravar that left field errors behind.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then Exit Sub
                ' frm_Nome is a shared value that other code reads. Shown compares it with
                ' "CHAMOU_CADASTRO", so it is set to this form's name before the search form
                ' opens.
                frm_Nome = Me.Name
                Centra_Pesquisa(frm_PesqCompras_Cotacao, "frm_Compras_Cotacao", False, False)
                ' Localizar runs only after Centra_Pesquisa has returned.
                Localizar()
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Relatorio(0)
            ElseIf e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Alterar()
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Excluir()
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                ' Focus moves to txt_Codigo before Cancelar runs, and only if the box is enabled.
                If txt_Codigo.Enabled = True Then txt_Codigo.Focus()
                Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Informacao_Tabelas(Me, "TBL_COMPRAS_COTACAO", "SEL_COMPRAS_COTACAO")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If
        Catch EX As Exception
            ' Every handler reports errors the same way: the exception message plus the running
            ' method's name, taken by reflection.
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Compras_Cotacao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Each key press on the form goes to Enter_Tab.
            Call Enter_Tab(Me, e)
        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try
            ' Clicks do not call the routines themselves. They send the shortcut's description,
            ' wrapped in braces as SendKeys needs for named keys, so KeyDown handles the command.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Try
            ' Only the search button sets frm_Chamou before sending its key.
            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
    Private Sub frm_Compras_Cotacao_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            ' When opened with frm_Nome set to "CHAMOU_CADASTRO" and a positive Codigo_Pesquisado,
            ' the form locates that record and returns early. On that path
            ' CarregarConfiguracoesCompras is skipped.
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Localizar()
                        Exit Sub
                    End If
            End Select
            CarregarConfiguracoesCompras()
        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reads only the first row of the purchasing settings. Each column is copied as a string only
    ''' when it is not DBNull, so a null column, an empty table or a dataset with no tables leaves
    ''' the earlier values unchanged. This method has no Try block, so errors reach the handler in
    ''' Shown.
    ''' </summary>
    Private Sub CarregarConfiguracoesCompras()
        ' The new DataSet is replaced straight away by the one Get_Configuracoes_Compras returns.
        Dim Ds_Config As New DataSet
        Ds_Config = Get_Configuracoes_Compras()
        If Ds_Config.Tables.Count > 0 AndAlso Ds_Config.Tables(0).Rows.Count > 0 Then
            If Not IsDBNull(Ds_Config.Tables(0).Rows(0)("X_GERAR_ORDEM_COMPRA_COTACAO_SEM_AUTORIZACAO")) Then X_Gerar_Ordem_Compra_Cotacao_SEM_Autorizacao = Ds_Config.Tables(0).Rows(0)("X_GERAR_ORDEM_COMPRA_COTACAO_SEM_AUTORIZACAO").ToString
            If Not IsDBNull(Ds_Config.Tables(0).Rows(0)("X_GERAR_OBSERVACOES_AUTOMATICAS_COTACAO_COMPRA")) Then gerarObservacoesAutomaticasCotacaoCompra = Ds_Config.Tables(0).Rows(0)("X_GERAR_OBSERVACOES_AUTOMATICAS_COTACAO_COMPRA").ToString
        End If
    End Sub

    Private Sub frm_Compras_Cotacao_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Permissions are loaded into TbPermissoes first, because KeyDown, FormClosing and the
            ' item-detail button read its X_ALTERAR field.
            Get_Permissao_Usuario(TbPermissoes, Me)
            Dicas_BarraMenu(Me, bar_Menu)
            Carrega_Imagens()
            Carrega_Configuracoes_Formulario(Me)
            Cria_TxtFoco(Me)

            ' With client-side ADO cursors, RecordCount gives a real row count once the recordset
            ' is open.
            TbCotacao.ActiveConnection = CnBanco
            TbCotacao.CursorLocation = CursorLocationEnum.adUseClient

            TbCotacao_Total.ActiveConnection = CnBanco
            TbCotacao_Total.CursorLocation = CursorLocationEnum.adUseClient

            ' The result is stored in validarFiliaisCarteiraPagamento. Nothing in this file reads
            ' that field.
            validarFiliaisCarteiraPagamento = retornarValorConsulta(Of Boolean)("SELECT X_VALIDAR_CLIENTES_FILIAL FROM TBL_CONFIGURACOES_PADRAO_SISTEMA", False, False)

            ' X_Alterou_Valores is reset before Novo(0) prepares the first blank record.
            X_Alterou_Valores = False
            Novo(0)

        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#Region "Verificações"
    Private Sub ed_Status_GotFocus(sender As Object, e As EventArgs) Handles ed_Status.GotFocus
        Try
            Call ComFocus(Me, ed_Status, "Código do Cliente.", 1)
        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub ed_Status_LostFocus(sender As Object, e As EventArgs) Handles ed_Status.LostFocus
        Try
            Call SemFocus(Me, ed_Status, 1)
        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub ed_Status_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ed_Status.KeyPress
        ' The typed character's code goes through Numeros, and the returned code replaces the
        ' keystroke. The same filter is used on txt_Filial.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub ed_Status_Validating(sender As Object, e As CancelEventArgs) Handles ed_Status.Validating
        Try
            ' Status is optional. Non-numeric text, including empty, clears the label and the
            ' error. A numeric code is put straight into the query. If no row is found the field
            ' is marked, but e.Cancel is never set, so focus can still leave.
            If IsNumeric(ed_Status.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Status."
                ' DoEvents lets the status-bar message paint before the query blocks the UI
                ' thread.
                Application.DoEvents()
                Dim TbStatus As New ADODB.Recordset
                Dim SQL As String
                With TbStatus
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    SQL = ("SELECT CD_STATUS, DS_STATUS FROM DBO.TBL_STATUS WHERE CD_STATUS = " & ed_Status.Text)
                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbStatus, SQL)
                    SQL = String.Empty
                    ' RecordCount is reliable here because the cursor location was set to client
                    ' before opening.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, ed_Status, "Nenhum Status com este Código", ErrorIconAlignment.MiddleLeft)
                    Else
                        lbl_Status.Text = .Fields("DS_STATUS").Value
                        Provider_Erro(frm_Principal.ErrorProvider, ed_Status, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    ' Each validation opens its own recordset, then closes and releases it before
                    ' leaving the With block.
                    .Close()
                    TbStatus = Nothing
                End With
            Else
                lbl_Status.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, ed_Status, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
    Private Sub txt_Filial_GotFocus(sender As Object, e As EventArgs) Handles txt_Filial.GotFocus
        Call ComFocus(Me, txt_Filial, "Código da Filial.", 1)
    End Sub
    Private Sub txt_Filial_LostFocus(sender As Object, e As EventArgs) Handles txt_Filial.LostFocus
        Call SemFocus(Me, txt_Filial, 1)
    End Sub
    Private Sub txt_Filial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Filial.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Filial_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Filial.KeyDown
        Try
            ' The Cd_Campo_Pesq key opens the branch search, the same as clicking btn_Filial.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Filial_Click(sender, e)
            End If
        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Filial_Validating(sender As Object, e As CancelEventArgs) Handles txt_Filial.Validating
        Try
            ' Branch code is required. Text equal to txt_DescCampo takes the empty branch and
            ' changes nothing. Only a numeric code is looked up, and only among branches of
            ' Codigo_Empresa.
            If txt_Filial.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            ElseIf txt_Filial.Text = txt_DescCampo Then
            ElseIf IsNumeric(txt_Filial.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                Application.DoEvents()
                Dim TbFiliais As New ADODB.Recordset
                Dim SQL As String
                With TbFiliais
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    SQL = ("SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & txt_Filial.Text & " AND CD_EMPRESA = " & Codigo_Empresa)
                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbFiliais, SQL)
                    SQL = String.Empty
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)
                        ' Unlike the status check, an unknown branch cancels validation, which
                        ' keeps focus in txt_Filial until the code is fixed.
                        e.Cancel = True
                    Else
                        lbl_Filial.Text = .Fields("DS_FILIAL").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    TbFiliais = Nothing
                End With
            Else
                ' Non-numeric text clears the description and marks the field as required, without
                ' cancelling.
                lbl_Filial.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Filial_Click(sender As Object, e As EventArgs) Handles btn_Filial.Click
        Try
            ' frm_Nome is set to this form's name before the branch search opens, as on the main
            ' search path.
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)
        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Compras_Cotacao_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Dim Resp As MsgBoxResult
        Try
            ' Users without X_Alterar permission close with no check. With permission, the unsaved
            ' prompt appears only while btn_Editar is disabled. vbDefaultButton3 makes Cancel the
            ' default.
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    Resp = MsgBox(Text + " não salvo." & Chr(13) & "Salvar Registro?", vbQuestion + vbYesNoCancel + vbDefaultButton3, My.Application.Info.Title)
                    If Resp = MsgBoxResult.Cancel Then
                        ' Cancel stops the close and skips the ErrorProvider check below.
                        e.Cancel = True
                        Exit Sub
                    ElseIf Resp = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    ElseIf Resp = MsgBoxResult.No Then
                        frm_Principal.ErrorProvider.Clear()
                        If e.CloseReason = CloseReason.MdiFormClosing Then
                            ' The form disposes itself only when the close comes from the MDI
                            ' parent closing.
                            Me.Dispose()
                        End If
                    End If
                End If
                ' This check runs for every permitted user, whatever the prompt outcome. After
                ' Yes, a save that leaves errors keeps the form open. When btn_Editar is enabled,
                ' leftover error marks can still block the close.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Detalhamento_Itens_Click(sender As Object, e As EventArgs) Handles btn_Detalhamento_Itens.Click
        Try
            ' Stops at once when Set_Registro_Bloqueado returns True for TbCotacao.
            If Set_Registro_Bloqueado(True, 1, TbCotacao, Me) Then Exit Sub
            ' A record without a numeric code is saved before its items can be detailed. If
            ' lbl_Cod is still not numeric after Gravar, the save failed and the detail window
            ' never opens. An existing record only gets the optional save prompt.
            If Not IsNumeric(lbl_Cod.Text) Then
                Call Gravar(0)
                If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            Else
                If TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then Call Gravar(0)
                End If
            End If
            Centra_Detalhamento(frm_Compras_Cotacao_Itens, 0)
            ' After the item window returns, the quotation is reloaded by storing its code in
            ' Codigo_Pesquisado and calling Localizar. This way item changes show on this form.
            Codigo_Pesquisado = lbl_Cod.Text
            Localizar()
        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Comprador_GotFocus(sender As Object, e As EventArgs) Handles txt_Comprador.GotFocus
        Try
            Call ComFocus(Me, txt_Comprador, "Nome do Solicitante.", 0)
        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Comprador_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Comprador.KeyPress
        ' Letras filters the buyer name's characters, with False as its second argument.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Comprador_LostFocus(sender As Object, e As EventArgs) Handles txt_Comprador.LostFocus
        Try
            Call SemFocus(Me, txt_Comprador, 1)
        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Comprador_Validating(sender As Object, e As CancelEventArgs) Handles txt_Comprador.Validating
        Try
            ' Buyer name is required, and whitespace-only text counts as blank. Text equal to
            ' txt_DescCampo is skipped. A blank name is only marked and does not cancel
            ' validation.
            If txt_Comprador.Text = txt_DescCampo Then
            ElseIf Trim(txt_Comprador.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Comprador, "Nome do Comprador é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_Comprador, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch EX As Exception
            Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Shows the observations hint through ComFocus with the last argument 0, as the buyer field
    ''' does, while the status and branch fields pass 1.
    ''' </summary>
    Private Sub txt_OBS_GotFocus(sender As Object, e As EventArgs) Handles txt_OBS.GotFocus
        Call ComFocus(Me, txt_OBS, "Observações Gerais.", 0)
    End Sub
End Class
