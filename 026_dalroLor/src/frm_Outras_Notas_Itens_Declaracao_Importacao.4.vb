' Edits the import-declaration (DI) data attached to an item of an "outras notas" invoice, using
' the ADO recordset TbImportacao on the shared connection CnBanco, with TbPermissoes holding the
' user's rights. Load sets up permissions, the recordset, the grid and the header data, then
' starts a blank record with Novo(0). Shown may then open a record with Localizar, depending on
' frm_Nome, Codigo_Pesquisado and the status shown on frm_Outras_Notas. Each toolbar button sends
' its configured shortcut key through SendKeys, and the form's KeyDown handler turns Cd_ key codes
' into Novo, Gravar, Alterar, Excluir, Cancelar, Relatorio and Close, so a button and its key run
' the same code. Field handlers filter keystrokes and report errors through
' frm_Principal.ErrorProvider, which FormClosing checks before letting the form close.
Imports System.Reflection
Imports ADODB

Partial Public Class frm_Outras_Notas_Itens_Declaracao_Importacao
    Inherits System.Windows.Forms.Form

#Region "Assinaturas"
    ''' <summary>
    ''' Stops the grid from building columns from its data source, so it shows only the columns set
    ''' up in the designer; Load calls this before Carrega_Grid_Itens so the setting is in place
    ''' before any rows are bound.
    ''' </summary>
    Private Sub Alinha_Header()
        Try

            dgv_Detalhamento.AutoGenerateColumns = False

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Releases both ADO recordsets when the form has closed; a State of 1 is adStateOpen, so Close
    ''' is only called on an open recordset, and the references are then cleared before Libera_Form.
    ''' </summary>
    Private Sub frm_Outras_Notas_Itens_Declaracao_Importacao_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try

            If TbImportacao.State = 1 Then
                TbImportacao.Close()
            End If
            TbImportacao = Nothing

            If TbPermissoes.State = 1 Then
                TbPermissoes.Close()
            End If
            TbPermissoes = Nothing

            Call Libera_Form(Me)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Asks about unsaved work only when the user has alter rights (X_Alterar) and btn_Editar is
    ''' disabled, which is the state this form uses while a record is being edited.
    ''' </summary>
    Private Sub frm_Outras_Notas_Itens_Declaracao_Importacao_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try

            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    ' The style flags add up to YesNoCancel: AbortRetryIgnore (2) plus OkCancel
                    ' (1) is 3, with Question (32) and DefaultButton3 (512), so the third button,
                    ' Cancel, is the default answer to Enter.
                    Select Case MsgBox(Text & " não salvo." & vbCr & "Salvar Registro?", MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.DefaultButton3 + MsgBoxStyle.Question + MsgBoxStyle.OkCancel, My.Application.Info.Title)
                        Case MsgBoxResult.Yes
                            Call Gravar(0)

                        ' Cancel keeps the form open and leaves at once, so the ErrorProvider
                        ' check below is skipped.
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub

                        ' No throws the edits away: the shared ErrorProvider is cleared before the
                        ' check below, and when the main MDI window is the one closing this form
                        ' is disposed right away.
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()

                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If

                    End Select
                End If

                ' Runs after Yes and No alike and overrides e.Cancel, so if Gravar or the fields
                ' leave errors on the provider for this form, the close is cancelled.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Central shortcut dispatcher; the toolbar buttons arrive here as keys sent by SendKeys. Each
    ''' branch needs e.Shift to be False (compared with 0), so Shift plus one of these keys does
    ''' nothing here.
    ''' </summary>
    Private Sub frm_Outras_Notas_Itens_Declaracao_Importacao_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try

            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False

                Call Novo(0)

                ' Novo(0) may leave the fields locked, so focus only moves to the first field if
                ' it is enabled.
                If txt_NrDocumentoDI.Enabled Then
                    txt_NrDocumentoDI.Focus()
                End If

            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False

                Call Gravar(0)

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

                ' Focus moves to the first field before Cancelar runs, while the field is still
                ' enabled.
                If txt_NrDocumentoDI.Enabled Then
                    txt_NrDocumentoDI.Focus()
                End If

                Call Cancelar()

            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False

                ' Shows table details for the table and the select object named here, both passed
                ' by name.
                Call Informacao_Tabelas(Me, "TBL_NOTAS_EMITIDAS_ITENS_DECLARACAO_IMPORTACAO", "SEL_NOTAS_EMITIDAS_ITENS_DECLARACAO_IMPORTACAO")

            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False

                Me.Close()

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Hands every keypress to Enter_Tab with the form, so Enter can move between fields as Tab
    ''' does.
    ''' </summary>
    Private Sub frm_Outras_Notas_Itens_Declaracao_Importacao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try

            Call Enter_Tab(Me, e)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Outras_Notas_Itens_Declaracao_Importacao_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try

            ' Permissions are loaded first because FormClosing reads X_Alterar from TbPermissoes.
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)

            ' The recordset is bound to the shared connection with a client-side cursor before the
            ' grid and the blank record are loaded.
            TbImportacao.ActiveConnection = CnBanco
            TbImportacao.CursorLocation = CursorLocationEnum.adUseClient

            Call Alinha_Header()
            Call Carrega_Dados_Cabecalho()
            Call Carrega_Grid_Itens()

            Call Novo(0)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Shown runs once, after Load has already set up a blank record.
    ''' </summary>
    Private Sub frm_Outras_Notas_Itens_Declaracao_Importacao_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try

            ' When a calling form set frm_Nome to "CHAMOU_CADASTRO" and left a positive
            ' Codigo_Pesquisado, that record is opened at once and the method returns, so in that
            ' case the window is not maximised.
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO" ' Vai Buscar novos Itens cadastrados
                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()
                        Exit Sub
                    End If

            End Select

            Me.WindowState = FormWindowState.Maximized

            ' The Text values are compared with numbers through VB conversion; with status 2 or 99
            ' on the parent invoice form, code 1 is loaded by Localizar.
            If frm_Outras_Notas.ed_Status.Text = 2 Or frm_Outras_Notas.ed_Status.Text = 99 Then
                Codigo_Pesquisado = 1

                Call Localizar()
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_NrDocumentoDI_GotFocus(sender As Object, e As EventArgs) Handles txt_NrDocumentoDI.GotFocus
        Try

            Call ComFocus(Me, txt_NrDocumentoDI, "Número do Documento de Importação.", 0)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_NrDocumentoDI_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrDocumentoDI.KeyPress
        ' Letras decides which character goes into the field; assigning its result to e.KeyChar
        ' replaces the typed key.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_NrDocumentoDI_LostFocus(sender As Object, e As EventArgs) Handles txt_NrDocumentoDI.LostFocus
        Try

            Call SemFocus(Me, txt_NrDocumentoDI, 1)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' A value equal to txt_DescCampo is ignored. Otherwise a blank field only sets an error icon
    ''' and does not set e.Cancel, so focus can move on and the error is caught later by the
    ''' ErrorProvider check in FormClosing.
    ''' </summary>
    Private Sub txt_NrDocumentoDI_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_NrDocumentoDI.Validating
        Try

            If txt_NrDocumentoDI.Text = txt_DescCampo Then Exit Sub

            If Trim(txt_NrDocumentoDI.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrDocumentoDI, "Número de Série é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            Else
                ' An empty message removes the icon this field set earlier.
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrDocumentoDI, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_DtRegistroDI_GotFocus(sender As Object, e As EventArgs) Handles txt_DtRegistroDI.GotFocus
        Try

            Call ComFocus(Me, txt_DtRegistroDI, "Data de Registro do Documento de Importação.", 0)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_DtRegistroDI_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtRegistroDI.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_DtRegistroDI_LostFocus(sender As Object, e As EventArgs) Handles txt_DtRegistroDI.LostFocus
        Try

            Call SemFocus(Me, txt_DtRegistroDI, 1)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_DtRegistroDI_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtRegistroDI.Validating
        Try

            ' An empty date is allowed; a non-empty one that Format_Data rejects sets e.Cancel,
            ' which keeps focus in the field until it is fixed or cleared.
            If Trim(txt_DtRegistroDI.Text) = "" Then Exit Sub

            If Format_Data(txt_DtRegistroDI, txt_DtRegistroDI.Text) = False Then
                e.Cancel = True
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_CodExportador_GotFocus(sender As Object, e As EventArgs) Handles txt_CodExportador.GotFocus
        Call ComFocus(Me, txt_CodExportador, "Código do Exportador.", 0)
    End Sub
    Private Sub txt_CodExportador_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_CodExportador.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_CodExportador_LostFocus(sender As Object, e As EventArgs) Handles txt_CodExportador.LostFocus
        Call SemFocus(Me, txt_CodExportador, 1)
    End Sub
    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try

            ' Sends the key text from Busca_Descricao_Tecla in braces, e.g. a text of F2 is sent
            ' as {F2}, so the click is handled by the form's KeyDown like a real keystroke.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Try

            ' frm_Chamou is set to this form's name before the search key is sent, recording which
            ' form started the search.
            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Local_Desembaraco_GotFocus(sender As Object, e As EventArgs) Handles txt_Local_Desembaraco.GotFocus
        Call ComFocus(Me, txt_Local_Desembaraco, "Local do Desembaraço.", 0)
    End Sub
    Private Sub txt_Local_Desembaraco_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Local_Desembaraco.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Local_Desembaraco_LostFocus(sender As Object, e As EventArgs) Handles txt_Local_Desembaraco.LostFocus
        Call SemFocus(Me, txt_Local_Desembaraco, 1)
    End Sub
    Private Sub txt_UF_Desembaraco_GotFocus(sender As Object, e As EventArgs) Handles txt_UF_Desembaraco.GotFocus
        Call ComFocus(Me, txt_UF_Desembaraco, "UF do Desembaraço.", 0)
    End Sub
    Private Sub txt_UF_Desembaraco_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_UF_Desembaraco.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_UF_Desembaraco_LostFocus(sender As Object, e As EventArgs) Handles txt_UF_Desembaraco.LostFocus
        Call SemFocus(Me, txt_UF_Desembaraco, 1)
    End Sub
    Private Sub txt_DtDesembaraco_GotFocus(sender As Object, e As EventArgs) Handles txt_DtDesembaraco.GotFocus
        Call ComFocus(Me, txt_DtDesembaraco, "Data do Desembaraço.", 0)
    End Sub
    Private Sub txt_DtDesembaraco_LostFocus(sender As Object, e As EventArgs) Handles txt_DtDesembaraco.LostFocus
        Call SemFocus(Me, txt_DtDesembaraco, 1)
    End Sub
    Private Sub txt_DtDesembaraco_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtDesembaraco.KeyPress
        ' Numeros works on the character code: the key is turned into an Int32, filtered, and
        ' turned back into a Char, so the value it returns must be a valid character code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_DtDesembaraco_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtDesembaraco.Validating
        Try

            If Trim(txt_DtDesembaraco.Text) = "" Then Exit Sub

            ' Same rule as the registration date: blank passes, and a date that Format_Data
            ' rejects keeps focus here.
            If Format_Data(txt_DtDesembaraco, txt_DtDesembaraco.Text) = False Then
                e.Cancel = True
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' An empty grid ends the method before CurrentRow is read. Otherwise the row's CD_ITEM becomes
    ''' Codigo_Pesquisado and its index is saved in Linha_Atual before Localizar loads that item.
    ''' </summary>
    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try

            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub

            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index

            Call Localizar()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Dados_Importacao_Adicao_Click(sender As Object, e As EventArgs) Handles btn_Dados_Importacao_Adicao.Click
        Try

            ' Only opens when lbl_ID holds a number, i.e. when a record is loaded; with a blank
            ' record the click does nothing.
            If IsNumeric(lbl_ID.Text) = False Then Exit Sub

            Call Centra_Detalhamento(frm_Outras_Notas_Itens_Declaracao_Importacao_Adicao, 0)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(lbl_ID.Text) = False Then Exit Sub
        ' frm_Nome is set to this form's name before the log search form opens.
        frm_Nome = Me.Name
        Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
    End Sub
    Private Sub txt_Vl_AFRMM_GotFocus(sender As Object, e As EventArgs) Handles txt_Vl_AFRMM.GotFocus
        Call ComFocus(Me, txt_Vl_AFRMM, "Valor da Cotação do Dia.", 0)
    End Sub
    Private Sub txt_Vl_AFRMM_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Vl_AFRMM.KeyPress
        ' NumerosD receives the current text of the active control along with the key code, so it
        ' can judge the key against what has already been typed.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_Vl_AFRMM_LostFocus(sender As Object, e As EventArgs) Handles txt_Vl_AFRMM.LostFocus
        Call SemFocus(Me, txt_Vl_AFRMM, 1)
        ' Formatting runs here and again from Validating; running it twice gives the same text,
        ' because the formatted value converts back to the same number.
        Call Formata_Campos()
    End Sub
    Private Sub cmb_Forma_Importacao_KeyDown(sender As Object, e As KeyEventArgs) Handles cmb_Forma_Importacao.KeyDown
        ' Enter in the last combo box offers to save at once; any answer other than Yes leaves the
        ' record as it is.
        If e.KeyCode = Windows.Forms.Keys.Enter Then
            If MsgBox("Confirma Gravar Informações de Importação?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                Call Gravar(0)
            End If
        End If
    End Sub
    Private Sub txt_Vl_AFRMM_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Vl_AFRMM.Validating
        Try

            ' A value equal to txt_DescCampo is not formatted, so it is not converted to a number.
            If txt_Vl_AFRMM.Text = txt_DescCampo Then Exit Sub

            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Formata_Campos()
        Try

            ' DoEvents lets the status bar repaint before the formatting runs.
            st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            ' A blank field becomes 0, so CDbl below gets a number and the field shows 0.00.
            If Trim(txt_Vl_AFRMM.Text) = "" Then
                txt_Vl_AFRMM.Text = 0
            End If

            ' Converts and reformats with grouping and two decimals, e.g. 1234.5 becomes 1,234.50
            ' under en-US settings (separators follow the culture). Text that CDbl cannot convert
            ' raises an error that goes to Trata_Erros, and the status bar is left on the
            ' "Aguarde" message.
            txt_Vl_AFRMM.Text = Format(CDbl(txt_Vl_AFRMM.Text), "#,####0.00")

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Adquirente_Encomendante_GotFocus(sender As Object, e As EventArgs) Handles txt_Adquirente_Encomendante.GotFocus
        Call ComFocus(Me, txt_Adquirente_Encomendante, "Código do Adquirente/Encomendante.", 1)
    End Sub
    Private Sub txt_Adquirente_Encomendante_LostFocus(sender As Object, e As EventArgs) Handles txt_Adquirente_Encomendante.LostFocus
        Call SemFocus(Me, txt_Adquirente_Encomendante, 1)
    End Sub
    Private Sub txt_Adquirente_Encomendante_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Adquirente_Encomendante.KeyDown
        Try

            ' The lookup key runs the lookup button's Click handler directly, with this field as
            ' the sender.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Adquirente_Encomendante_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Adquirente_Encomendante_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Adquirente_Encomendante.KeyPress
        ' Unlike the other text fields, this one passes True to Letras.
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub
#End Region

End Class
