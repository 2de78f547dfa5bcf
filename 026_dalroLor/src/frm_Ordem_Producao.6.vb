' Runs the production order form's toolbar, its load and close steps, and its header fields for
' dates, notes and client. The toolbar buttons don't act on their own: each one looks up a key
' name from a command code and sends it as a keystroke, so the form's keyboard handling does the
' work. Load reads the user's permissions, binds both order recordsets to the shared connection,
' copies company and production-order settings into form-level flags and starts a blank record.
' Shown then locates a record when the caller asked for one. Closing the form, the consumption
' button and Enter in the notes field all offer to save through Gravar while btn_Editar is
' disabled, which the closing prompt treats as an unsaved record. The date and client fields check
' their values on leave and report problems through the main form's ErrorProvider.
Imports System.ComponentModel

Partial Public Class frm_Ordem_Producao
    Inherits System.Windows.Forms.Form

#Region " Botões de Comando da Barra de Ferramentas "
    ''' <summary>
    ''' Every toolbar handler here turns the click into a keystroke. The command code is looked up
    ''' as a key name and wrapped in braces, which is the SendKeys syntax for a named key, so the
    ''' same handling runs as when the shortcut is pressed.
    ''' </summary>
    Private Sub btn_Novo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            ' Exceptions are not rethrown. The message and the current method name go to
            ' Trata_Erros along with this form's name, and the same pattern closes every handler
            ' in the file.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' frm_Chamou is set to this form's name before the search key is sent, so the shared value is
    ''' already in place when the keystroke is processed. No other button touches it.
    ''' </summary>
    Private Sub btn_Pesquisar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Pesquisar.Click
        Try
            frm_Chamou = Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' This button sends Cd_InfoTab, not a code whose name matches the button.
    ''' </summary>
    Private Sub btn_Informacao_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Shown fires after Load has reset the form with Novo(0), so a record the caller asked for is
    ''' located only at this point. It needs frm_Nome to be "CHAMOU_CADASTRO" and Codigo_Pesquisado
    ''' to be above zero; a zero or negative code leaves the blank record in place.
    ''' </summary>
    Private Sub frm_Ordem_Producao_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        Try

            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()
                    End If
            End Select

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The order of these steps matters. TbPermissoes is filled first because FormClosing and the
    ''' save prompts read its X_Alterar field. The recordsets get their connection before the
    ''' company settings are read and before Novo starts a record.
    ''' </summary>
    Private Sub frm_Ordem_Producao_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try

            '--- Permissão de Acesso do Usuario
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)

            ' Both order recordsets share CnBanco and use client-side cursors. They are only
            ' configured here, not opened.
            With TbOrdem_Producao
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            With TbOrdem_Producao_Total
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            Call Carrega_Configuracoes_Empresa()

            X_Alterou_Valores = False

            Call Novo(0)

            ' The status text is set and DoEvents is called so the label repaints before the
            ' lookup blocks the UI thread.
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Regra Markup."
            Application.DoEvents()
            ' The markup rule comes from the production-order settings row of the current company
            ' and branch.
            Ds_Regra = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "DS_REGRA_MARKUP", "TBL_CONFIGURACOES_ORDEM_PRODUCAO", "(CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & Codigo_Filial & ")", "", "")

            Dim dtsConfig As DataSet = New DataSet
            dtsConfig = Get_Configuracoes_Ordem_Producao()

            ' The flags are assigned only when the first table has at least one row; otherwise
            ' they keep their earlier values. Each field goes through ToString and then CBool, so
            ' both "True"/"False" and numeric text such as "1" convert. A null field becomes an
            ' empty string, CBool throws on it, and the rest of Load, including the lot button, is
            ' skipped through the catch.
            If Not dtsConfig.Tables.Count = 0 AndAlso dtsConfig.Tables(0).Rows.Count > 0 Then
                X_Valida_Estoque = CBool(dtsConfig.Tables(0).Rows(0)("X_VALIDA_ESTOQUE").ToString())
                X_Valida_Estoque_Somente_Pedidos = CBool(dtsConfig.Tables(0).Rows(0)("X_VALIDA_ESTOQUE_SOMENTE_PEDIDOS").ToString())
                X_Gerar_OP_Diferenca_Qtde_Solicitada = CBool(dtsConfig.Tables(0).Rows(0)("X_GERAR_OP_DIFERENCA_QTDE_SOLICITADO").ToString())
                X_Padrao_Atualiza_Ficha_Tecnica = CBool(dtsConfig.Tables(0).Rows(0)("X_PADRAO_ATUALIZA_FICHA_TECNICA").ToString())
                X_Validar_Produto_Consumo = CBool(dtsConfig.Tables(0).Rows(0)("X_VALIDAR_PRODUTO_CONSUMO").ToString())
            End If

            ' The lot classification button is shown only when the company's X_USA_CONTROLE_LOTES
            ' flag is true.
            Dim empresait = Funcoes.retornarValorConsulta(Of Boolean)($"SELECT X_USA_CONTROLE_LOTES FROM TBL_EMPRESAS WHERE CD_EMPRESA = {Codigo_Empresa}", False, False)
            btnClassificarLotes.Visible = empresait

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The save prompt and the ErrorProvider check run only for users whose permission row has
    ''' X_Alterar set; everyone else closes without either.
    ''' </summary>
    Private Sub frm_Ordem_Producao_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        Try

            If TbPermissoes.Fields("X_Alterar").Value = True Then

                If btn_Editar.Enabled = False Then
                    ' Cancel keeps the form open and returns at once. Yes saves through Gravar(0)
                    ' and then reaches the ErrorProvider check below. No clears the main form's
                    ' ErrorProvider, and disposes the form only when the MDI parent is the one
                    ' closing.
                    Select Case MsgBox(Text & " não salvo." & vbCr & "Salvar Registro?", CType(MsgBoxStyle.OkCancel + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton3, MsgBoxStyle), My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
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

                ' e.Cancel comes from Verifica_ErrorProvider after every branch that reaches this
                ' line, so errors still flagged on the form, for example after a Yes save, keep it
                ' open.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the current company's lot and warehouse control flags into X_Validar_Lote and
    ''' X_Validar_Almoxarifado, using a local recordset that is closed once read. If no company row
    ''' comes back, reading the fields raises an error, the catch reports it, and both flags keep
    ''' their earlier values.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Empresa()

        Try

            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações da Empresa."
            Application.DoEvents()

            Dim _Tabela As ADODB.Recordset = New ADODB.Recordset
            Dim sSQL As String = String.Empty

            With _Tabela
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            sSQL = "SELECT X_USA_CONTROLE_ALMOXARIFADO, X_USA_CONTROLE_LOTES FROM DBO.TBL_EMPRESAS WHERE CD_EMPRESA = " & Codigo_Empresa

            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, False, _Tabela, sSQL)

            sSQL = String.Empty

            X_Validar_Lote = _Tabela.Fields("X_USA_CONTROLE_LOTES").Value
            X_Validar_Almoxarifado = _Tabela.Fields("X_USA_CONTROLE_ALMOXARIFADO").Value

            _Tabela.Close()
            _Tabela = Nothing

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Consumption needs a saved order. With no numeric code yet, the order is saved first, and the
    ''' handler stops if it still has no code afterwards. With a code, a user allowed to alter is
    ''' offered an optional save while btn_Editar is disabled.
    ''' </summary>
    Private Sub btn_Detalhamento_Consumo_Click(sender As Object, e As EventArgs) Handles btn_Detalhamento_Consumo.Click
        Try

            If IsNumeric(lbl_Cod.Text) = False Then
                Call Gravar(0)
                If IsNumeric(lbl_Cod.Text) = False Then
                    Exit Sub
                End If
            Else
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", CType(MsgBoxStyle.YesNo + MsgBoxStyle.Question, MsgBoxStyle), My.Application.Info.Title) = vbYes Then
                            Call Gravar(0)
                        End If

                    End If
                End If
            End If

            ' At least one produced-product row must exist for this order, matched on CD_ENTRADA,
            ' before consumption can be opened.
            If Busca_Count("TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO", "CD_ENTRADA = " + lbl_Cod.Text) <= 0 Then
                MsgBox("Nenhum Produto foi Lançado para Produção! Impossível Lançar Consumo.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Else

                ' After Centra_Detalhamento returns, Codigo_Pesquisado is set to the current code
                ' and Localizar reloads the order. Carrega_Totais_NF then recomputes the totals so
                ' the header shows the changes.
                Centra_Detalhamento(frm_Ordem_Producao_Consumo, 0)
                Codigo_Pesquisado = CLng(lbl_Cod.Text)

                Localizar()
                Carrega_Totais_NF()

            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

#Region " Tratamento da Data de Entrada "

    Private Sub txt_DtEntrada_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_DtEntrada.GotFocus
        Call ComFocus(Me, txt_DtEntrada, "Data de Entrada.", 0)
    End Sub

    Private Sub txt_DtEntrada_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_DtEntrada.LostFocus
        Call SemFocus(Me, txt_DtEntrada, 1)
    End Sub

    Private Sub txt_DtEntrada_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_DtEntrada.KeyPress
        ' Each typed character is passed to Numeros as its character code, and the code it returns
        ' replaces the key that was typed.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' The entry date is required. When it is empty, an error is shown but e.Cancel is not set, so
    ''' focus can still leave. Text made only of spaces goes to the Else branch and fails the inner
    ''' Trim check, so it passes with no error and no formatting. Any other text goes through
    ''' Format_Data, and focus is held when that fails.
    ''' </summary>
    Private Sub txt_DtEntrada_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_DtEntrada.Validating
        Try
            If txt_DtEntrada.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtEntrada, "A Data de Emissão é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                If Not Trim(txt_DtEntrada.Text) = "" Then
                    If Format_Data(txt_DtEntrada, txt_DtEntrada.Text) = False Then e.Cancel = True
                End If
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

#End Region

#Region " Tratamento da Data de Entrega "

    Private Sub txt_DtEntrega_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_DtEntrega.GotFocus
        Call ComFocus(Me, txt_DtEntrega, "Data de Entrega.", 0)
    End Sub

    Private Sub txt_DtEntrega_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_DtEntrega.LostFocus
        Call SemFocus(Me, txt_DtEntrega, 1)
    End Sub

    Private Sub txt_DtEntrega_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_DtEntrega.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' The delivery date is optional: empty text passes, and any other text must pass Format_Data
    ''' or focus stays in the field.
    ''' </summary>
    Private Sub txt_DtEntrega_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_DtEntrega.Validating
        Try
            If Not Trim(txt_DtEntrega.Text) = "" Then
                If Format_Data(txt_DtEntrega, txt_DtEntrega.Text) = False Then e.Cancel = True
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

#End Region

#Region " Tratamento da Data de Finalização "

    Private Sub txt_DtFinalizacao_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_DtFinalizacao.GotFocus
        Call ComFocus(Me, txt_DtFinalizacao, "Data de Finalização.", 0)
    End Sub

    Private Sub txt_DtFinalizacao_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_DtFinalizacao.LostFocus
        Call SemFocus(Me, txt_DtFinalizacao, 1)
    End Sub

    Private Sub txt_DtFinalizacao_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_DtFinalizacao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' The finalization date is optional. Once it formats, it is compared with the entry date; a
    ''' finalization one day before entry shows the error but still lets focus leave. A later date,
    ''' an equal date or an empty field clears the error. When the entry date is empty, CDate throws
    ''' and the catch reports it.
    ''' </summary>
    Private Sub txt_DtFinalizacao_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_DtFinalizacao.Validating
        Try

            If Not Trim(txt_DtFinalizacao.Text) = "" Then
                If Format_Data(txt_DtFinalizacao, txt_DtFinalizacao.Text) = False Then
                    e.Cancel = True
                Else
                    If CDate(txt_DtFinalizacao.Text) < CDate(txt_DtEntrada.Text) Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinalizacao, "A data de finalização não pode ser anterior a data de entrada.", ErrorIconAlignment.MiddleLeft)
                    Else
                        Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinalizacao, "", ErrorIconAlignment.MiddleLeft)
                    End If
                End If
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinalizacao, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

#End Region

#Region " Tratamento de Observações Gerais "

    Private Sub txt_OBS_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_OBS.GotFocus
        Call ComFocus(Me, txt_OBS, "Observações Gerais.", 0)
    End Sub

    ''' <summary>
    ''' Enter is suppressed so no newline is added, and it is treated as the end of the header. With
    ''' no code the order must be saved first, and the handler stops if no code results. With a
    ''' code, saving is optional and defaults to No here, unlike the consumption prompt.
    ''' </summary>
    Private Sub txt_OBS_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txt_OBS.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                e.SuppressKeyPress = True
                If IsNumeric(lbl_Cod.Text) = False Then
                    Call Gravar(0)
                    If IsNumeric(lbl_Cod.Text) = False Then
                        Exit Sub
                    End If
                Else
                    If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                        If btn_Editar.Enabled = False Then
                            If MsgBox("Salvar Registro?", CType(MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, MsgBoxStyle), My.Application.Info.Title) = vbYes Then
                                Call Gravar(0)
                            End If
                        End If
                    End If
                End If
                ' A disabled btn_Salvar is taken to mean the record is saved, and only then is the
                ' produced-product detail offered. The KeyEventArgs is passed on as the click's
                ' EventArgs.
                If btn_Salvar.Enabled = False Then
                    If MsgBox("Deseja Informar o Produto Produzido?", CType(MsgBoxStyle.YesNo + MsgBoxStyle.Question, MsgBoxStyle), My.Application.Info.Title) = vbYes Then
                        Call btn_Detalhamento_Producao_Click(Me, e)
                    End If
                End If

            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_OBS_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_OBS.LostFocus
        Call SemFocus(Me, txt_OBS, 1)
    End Sub

    Private Sub txt_Cliente_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Cliente.GotFocus
        Call ComFocus(Me, txt_Cliente, "Código do Cliente.", 1)
    End Sub

    Private Sub txt_Cliente_LostFocus(sender As Object, e As EventArgs) Handles txt_Cliente.LostFocus
        Call SemFocus(Me, txt_Cliente, 1)
    End Sub

    Private Sub txt_Cliente_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Cliente.KeyPress
        ' Each typed character passes through Letras, and its result replaces the key.
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub

    Private Sub txt_Cliente_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Cliente.KeyDown
        Try
            ' The Cd_Campo_Pesq key opens the client search, the same as clicking btn_Cliente.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Cliente_Click(sender, e)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' An empty client shows the required error and clears the name without holding focus. A value
    ''' equal to txt_DescCampo exits with nothing changed. A numeric code is looked up and holds
    ''' focus when nothing is found. Any other text opens the search window instead.
    ''' </summary>
    Private Sub txt_Cliente_Validating(sender As Object, e As CancelEventArgs) Handles txt_Cliente.Validating
        Try
            If txt_Cliente.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Cliente.Text = ""
            ElseIf txt_Cliente.Text = txt_DescCampo Then
                Exit Sub
            Else
                If IsNumeric(txt_Cliente.Text) = True Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Cliente."
                    Application.DoEvents()

                    Dim _Tabela As ADODB.Recordset = New ADODB.Recordset
                    Dim sSQL As String = String.Empty

                    With _Tabela
                        .ActiveConnection = CnBanco
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    End With

                    ' Only active clients (X_ATIVO = 1) match, so an inactive client's code counts
                    ' as no record.
                    sSQL = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.SEL_CLIENTES WHERE CD_ENTIDADE = " & txt_Cliente.Text & " AND X_ATIVO = 1"

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, False, _Tabela, sSQL)

                    sSQL = String.Empty

                    If _Tabela.RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Cliente.Text = _Tabela.Fields("DS_ENTIDADE").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    _Tabela.Close()
                    _Tabela = Nothing

                ElseIf txt_Cliente.Text <> "" Then
                    ' This branch mirrors btn_Cliente_Click, setting frm_Nome to this form's name
                    ' before opening the search.
                    frm_Nome = Me.Name
                    Call Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
                    ' The field is checked again after the search returns. Text that is still not
                    ' numeric is treated as no selection: both fields are cleared and the required
                    ' error is shown.
                    If IsNumeric(txt_Cliente.Text) = False Then
                        txt_Cliente.Text = ""
                        lbl_Cliente.Text = ""
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                    End If
                Else
                    lbl_Cliente.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Código do Cliente é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the entity search with "frm_Clientes", after setting frm_Nome to this form's name as
    ''' the client field's Validating branch also does.
    ''' </summary>
    Private Sub btn_Cliente_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Cliente.Click
        Try
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

#End Region

End Class
