' Handles keyboard, focus and validation events for a screen that records fixed values against a
' contract. Toolbar buttons do no work themselves: each one sends a configured keystroke through
' SendKeys, so the form's key handling performs the action. Field handlers filter typed
' characters, validate the text, and recompute the service total as unit value times quantity.
' Contract validation queries the contract view, fills in the name and dates, reloads the grid and
' decides whether the converted-value field is editable. Shared state links the steps:
' Variaveis.frm_Nome and Variaveis.Codigo_Pesquisado drive what the Shown handler and Localizar
' load, and the validaDigitacao flag is consumed once by the currency conversion calls.
Imports System.ComponentModel
Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine

Partial Public Class frm_Contratos_Gestao_Valores_Fixos
    Inherits System.Windows.Forms.Form

#Region " Procedimentos e Funções "

    ''' <summary>
    ''' The save prompt is skipped only when the modifiers are exactly Ctrl, so Ctrl+Enter passes
    ''' through to the text box. Shift+Enter and Ctrl+Shift+Enter still count as Enter and raise the
    ''' prompt.
    ''' </summary>
    Private Sub txt_OBS_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_OBS.KeyDown
        If e.Modifiers <> Keys.Control Then
            If e.KeyCode = Keys.Enter Then
                ' vbDefaultButton2 makes No the default button, so a second Enter press on the
                ' dialog declines instead of saving.
                Select Case MsgBox("Confirma Gravar o Item?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title)
                    Case vbYes
                        Gravar(True)
                    Case vbNo
                        Exit Sub
                End Select
            End If
        End If
    End Sub

    Private Sub txt_Complemento_Servico_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Complemento_Servico.GotFocus
        Procedures.ComFocus(Me, txt_Complemento_Servico, "Complemento do Serviço.", 0)
    End Sub

    Private Sub txt_Complemento_Servico_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Complemento_Servico.LostFocus
        Procedures.SemFocus(Me, txt_Complemento_Servico, 1)
    End Sub

    Private Sub txt_Complemento_Servico_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Complemento_Servico.KeyPress
        ' The typed character is replaced by whatever Funcoes.Letras returns, which lets that
        ' filter swap or suppress the key before the text box sees it.
        e.KeyChar = Funcoes.Letras(e.KeyChar, False)
    End Sub

    Private Sub btn_Novo_Click(sender As System.Object, e As System.EventArgs) Handles btn_Novo.Click
        Try
            ' The configured key code is turned into a key name and wrapped in braces for
            ' SendKeys. For example, a lookup returning F2 sends "{F2}", as if the user had
            ' pressed that key on the form.
            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Novo) & "}")
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Editar) & "}")
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(sender As System.Object, e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Excluir) & "}")
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            ' The Shown handler hides this button when the form is opened from
            ' frm_Contratos_Gestao. This check keeps the search from starting in that mode even if
            ' the handler is reached without a visible button.
            If btn_Pesquisar.Visible = False Then
                Exit Sub
            End If

            ' The form name is stored in the shared Variaveis.frm_Chamou before the key is sent,
            ' so the value is already in place when the pesquisa key is handled.
            Variaveis.frm_Chamou = Me.Name
            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Pesquisar) & "}")
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Salvar) & "}")
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Cancelar) & "}")
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(sender As System.Object, e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Ajuda) & "}")
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(sender As System.Object, e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_InfoTab) & "}")
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As System.Object, e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Sair) & "}")
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Contratos_Gestao_Valores_Fixos_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        Try

            ' Dispatches on the shared Variaveis.frm_Nome, which the caller sets before opening
            ' this form. "CHAMOU_CADASTRO" loads the record in Variaveis.Codigo_Pesquisado only
            ' when it is positive. "frm_Contratos_Gestao" locks the contract to the caller's one
            ' and fills the header and grid. Any other value leaves the form empty.
            Select Case Variaveis.frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Variaveis.Codigo_Pesquisado > 0 Then
                        Call Localizar()
                    End If

                Case "frm_Contratos_Gestao"
                    ' The caller is copied to a local field because Variaveis.frm_Nome is shared,
                    ' and this form overwrites it when it opens its own history or contract
                    ' search.
                    frm_Chamou_Local = Variaveis.frm_Nome
                    btn_Pesquisar.Visible = False
                    txt_Contrato.Enabled = False
                    btn_Contrato.Enabled = False
                    ' The header is loaded before the grid, so the grid query runs with the
                    ' contract already filled in.
                    Call Carrega_Dados_Cabecalho()
                    Call Carrega_Grid_Valores_Fixos()
                    Me.WindowState = FormWindowState.Maximized
            End Select

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        ' Opens the change-history search only when lbl_Cod holds a number, that is, once a record
        ' has been loaded. frm_Nome is set to this form first.
        If IsNumeric(lbl_Cod.Text) Then
            Variaveis.frm_Nome = Me.Name
            Procedures.Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

#End Region

    Private Sub txt_DtLancamento_GotFocus(sender As Object, e As EventArgs) Handles txt_DtLancamento.GotFocus
        Procedures.ComFocus(Me, txt_DtLancamento, "Data do Reajuste.", 0)
    End Sub

    Private Sub txt_DtLancamento_LostFocus(sender As Object, e As EventArgs) Handles txt_DtLancamento.LostFocus
        Procedures.SemFocus(Me, txt_DtLancamento, 1)
    End Sub

    Private Sub txt_DtLancamento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtLancamento.KeyPress
        ' KeyChar is passed to Funcoes.Numeros as its character code, and the result is converted
        ' back to a character. For example, typing '5' sends 53, and the returned code becomes the
        ' character that the field receives.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtLancamento_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtLancamento.Validating
        Try
            ' An empty date only shows the ErrorProvider icon and does not cancel, so focus can
            ' still leave the field. A non-empty date rejected by Funcoes.Format_Data sets
            ' e.Cancel, which keeps focus here. Text made only of spaces passes both checks
            ' without any error.
            If txt_DtLancamento.Text = "" Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtLancamento, "A Data Inicial é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            Else
                If Trim(txt_DtLancamento.Text) <> "" Then
                    If Funcoes.Format_Data(txt_DtLancamento, txt_DtLancamento.Text) = False Then
                        e.Cancel = True
                    End If
                End If
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Contrato_GotFocus(sender As Object, e As EventArgs) Handles txt_Contrato.GotFocus
        ' The contract field passes 1 as the last ComFocus argument, while the other fields on
        ' this form pass 0.
        Procedures.ComFocus(Me, txt_Contrato, "Código do Contrato.", 1)
    End Sub

    Private Sub txt_Contrato_LostFocus(sender As Object, e As EventArgs) Handles txt_Contrato.LostFocus
        Procedures.SemFocus(Me, txt_Contrato, 1)
    End Sub

    Private Sub txt_Contrato_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Contrato.KeyPress
        e.KeyChar = Funcoes.Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Contrato_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Contrato.KeyDown
        Try
            ' Pressing the configured search key (Variaveis.Cd_Campo_Pesq) opens the same contract
            ' search as the button next to the field.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Contrato_Click(sender, e)
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Contrato_Validating(sender As Object, e As CancelEventArgs) Handles txt_Contrato.Validating
        Try
            Dim Rst_Tabela As ADODB.Recordset
            Dim sSql As String
            Dim Rst As ADODB.Recordset

            ' When the field holds the shared Variaveis.txt_DescCampo text, no validation or
            ' lookup is done.
            If txt_Contrato.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Contrato.Text) Then
                ' DoEvents lets the status bar repaint the waiting message before the database
                ' query blocks the UI thread.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Contrato."
                System.Windows.Forms.Application.DoEvents()

                Rst_Tabela = New ADODB.Recordset
                Rst = Rst_Tabela
                With Rst
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor is needed for RecordCount to report the real row count.
                    ' With a server-side forward-only cursor, ADO returns -1, and the not-found
                    ' check below would never fire.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With
                sSql = "SELECT DS_ENTIDADE, DT_INICIO, DT_FIM FROM DBO.SEL_CONTRATOS_GESTAO " & _
                       "WHERE (CD_CONTRATO = " & txt_Contrato.Text & ")"
                Procedures.Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Tabela, sSql)
                sSql = String.Empty

                With Rst

                    Try
                    ' An unknown contract code shows an error and sets e.Cancel, which holds focus
                    ' in the field. In that case the grid is not reloaded and the name and dates
                    ' keep their previous values.
                    If .RecordCount = 0 Then
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Contrato, "Nenhum Registro com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True

                    Else
                        'Nome do Contrato
                        lbl_Contrato.Text = .Fields("DS_ENTIDADE").Value
                        'Data Inicio e Final
                        If IsDate(.Fields("DT_INICIO").Value) Then
                            ' Each date is copied only when the column holds a valid date. A null
                            ' or invalid value in the view leaves whatever the date box already
                            ' contained.
                            txt_DtInicial.Text = .Fields("DT_INICIO").Value
                        End If
                        If IsDate(.Fields("DT_FIM").Value) Then
                            txt_DtFinal.Text = .Fields("DT_FIM").Value
                        End If

                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Contrato, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        ' The error icon is cleared and the grid reloaded only after a row was
                        ' found, so the grid always matches the contract now shown in
                        ' lbl_Contrato.
                        Call Carrega_Grid_Valores_Fixos()

                    End If

                    Finally
                    ' The recordset is closed in Finally, so it is released even if filling the
                    ' labels throws. The outer Catch still reports that exception.
                    Call Fechar_Recordset(Rst)
                    End Try

                End With

                Rst_Tabela = Nothing
                Rst = Nothing

                ' Valida campo ValorConvertido
                txtValorConvertido.Enabled = Funcoes.ControlarBloqueioValorConvertidoContrato("", txt_Contrato.Text)
                Label9.Enabled = txtValorConvertido.Enabled
                ControlarUsoCampoValorConvertido()

            Else
                ' Non-numeric text clears the contract name and flags the field as required, but
                ' it does not cancel, so focus may move on.
                lbl_Contrato.Text = ""
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Contrato, "Código do Contrato é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Contrato_Click(sender As Object, e As EventArgs) Handles btn_Contrato.Click
        Try

            Variaveis.frm_Nome = Me.Name
            Procedures.Centra_Pesquisa(frm_PesqContratos_Gestao, "frm_Contratos_Gestao", False, False)
            ' After the search window returns, the grid is reloaded for whatever contract the
            ' field now holds.
            Carrega_Grid_Valores_Fixos()

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlUnitario_GotFocus(sender As Object, e As EventArgs) Handles txt_VlUnitario.GotFocus
        Procedures.ComFocus(Me, txt_VlUnitario, "Informa o Valor Unitário.", 0)
    End Sub

    Private Sub txt_VlUnitario_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlUnitario.KeyPress
        ' Funcoes.NumerosD receives the character code together with the active control's current
        ' text, which during KeyPress is this field. This lets the filter decide based on what is
        ' already typed.
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlUnitario_LostFocus(sender As Object, e As EventArgs) Handles txt_VlUnitario.LostFocus
        Procedures.SemFocus(Me, txt_VlUnitario, 1)
    End Sub

    Private Sub txt_VlUnitario_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlUnitario.Validating
        Try
            If txt_VlUnitario.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            ' The error icon is cleared only for a positive number. Zero or non-numeric text
            ' leaves any existing icon in place and never cancels the move.
            If IsNumeric(txt_VlUnitario.Text) AndAlso CDbl(txt_VlUnitario.Text) > 0 Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            Formata_Campos()

            ' The currency conversion runs only when validaDigitacao is set, using the contract's
            ' default currency. The flag is then reset, so the conversion happens once per edit
            ' rather than on every validation.
            If validaDigitacao Then
                RealizarProcessoConversaoMoeda(Funcoes.BuscarMoedaPadrao(txt_Contrato.Text))
                validaDigitacao = False
            End If

            If IsNumeric(txt_VlUnitario.Text) And IsNumeric(txt_NrQuantidade.Text) Then
                ' The total is unit value times quantity. VB converts both texts to numbers before
                ' multiplying. For example, 12,5 and 4 give 50, which is then formatted with
                ' numeroCasasDecimais decimal places.
                txtVlTotalServico.Text = Funcoes.ConverterValorCasasDecimais(numeroCasasDecimais, txt_VlUnitario.Text * txt_NrQuantidade.Text)
            End If


        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtValorConvertido_Validating(sender As Object, e As CancelEventArgs) Handles txtValorConvertido.Validating

        ' A non-empty entry whose Funcoes.ToDecimal value is 0 is rejected only when the
        ' contract's default currency code is above 1. The field is then refilled from valorSalvo.
        ' This handler has no Try block, so errors from these calls are not passed to Trata_Erros
        ' here.
        If Funcoes.ToDecimal(txtValorConvertido.Text, 0) = 0 And txtValorConvertido.Text <> "" And Funcoes.BuscarMoedaPadrao(txt_Contrato.Text) > 1 Then
            MsgBox("O valor digitado para conversão deve ser maior que 0.", vbExclamation, My.Application.Info.Title)
            txtValorConvertido.Text = Funcoes.ConverterValorCasasDecimais(numeroCasasDecimais, valorSalvo)
        Else
            If validaDigitacao Then
                ' The reverse conversion runs from the converted value back to the other field. It
                ' uses the same one-shot validaDigitacao flag as the unit value handler.
                RealizarProcessoConversaoMoedaReversa(Funcoes.BuscarMoedaPadrao(txt_Contrato.Text))
                validaDigitacao = False
            End If
        End If

    End Sub

    Private Sub txt_NrQuantidade_GotFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade.GotFocus
        Procedures.ComFocus(Me, txt_NrQuantidade, "Informa a Quantidade.", 0)
    End Sub

    Private Sub txt_NrQuantidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrQuantidade.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_NrQuantidade_LostFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade.LostFocus
        Procedures.SemFocus(Me, txt_NrQuantidade, 1)
    End Sub

    Private Sub txt_NrQuantidade_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrQuantidade.Validating
        Try
            If txt_NrQuantidade.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            ' Follows the same rule as the unit value: the error icon is cleared only for a
            ' positive quantity, and the field never cancels.
            If IsNumeric(txt_NrQuantidade.Text) AndAlso CDbl(txt_NrQuantidade.Text) > 0 Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            Formata_Campos()

            ' Changing the quantity recomputes the total but, unlike the unit value, never
            ' triggers a currency conversion.
            If IsNumeric(txt_VlUnitario.Text) And IsNumeric(txt_NrQuantidade.Text) Then
                txtVlTotalServico.Text = Funcoes.ConverterValorCasasDecimais(numeroCasasDecimais, txt_VlUnitario.Text * txt_NrQuantidade.Text)
            End If

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtInicial_GotFocus(sender As Object, e As EventArgs) Handles txt_DtInicial.GotFocus
        Procedures.ComFocus(Me, txt_DtInicial, "Data Inicial.", 0)
    End Sub

    Private Sub txt_DtInicial_LostFocus(sender As Object, e As EventArgs) Handles txt_DtInicial.LostFocus
        Procedures.SemFocus(Me, txt_DtInicial, 1)
    End Sub

    Private Sub txt_DtInicial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtInicial.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtInicial_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtInicial.Validating
        Try
            ' Same rule as the other dates: empty shows an error without cancelling, and a value
            ' that Format_Data rejects keeps focus in the field.
            If txt_DtInicial.Text = "" Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "A Data Inicial é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            Else
                If Trim(txt_DtInicial.Text) <> "" Then
                    If Funcoes.Format_Data(txt_DtInicial, txt_DtInicial.Text) = False Then
                        e.Cancel = True
                    End If
                End If
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_DtFinal_GotFocus(sender As Object, e As EventArgs) Handles txt_DtFinal.GotFocus
        Procedures.ComFocus(Me, txt_DtFinal, "Data Final.", 0)
    End Sub

    Private Sub txt_DtFinal_LostFocus(sender As Object, e As EventArgs) Handles txt_DtFinal.LostFocus
        Procedures.SemFocus(Me, txt_DtFinal, 1)
    End Sub

    Private Sub txt_DtFinal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtFinal.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtFinal_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtFinal.Validating
        Try
            ' An empty final date is flagged but still lets focus leave. A badly formatted date
            ' cancels the move so it can be corrected.
            If txt_DtFinal.Text = "" Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "A Data Final é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            Else
                If Trim(txt_DtFinal.Text) <> "" Then
                    If Funcoes.Format_Data(txt_DtFinal, txt_DtFinal.Text) = False Then
                        e.Cancel = True
                    End If
                End If
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            ' The row count check avoids reading CurrentRow on an empty grid. The row's
            ' CD_VALOR_FIXO becomes the code Localizar loads, and its index is kept in
            ' Linha_Atual.
            If dgv_Detalhamento.RowCount > 0 Then
                Variaveis.Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_VALOR_FIXO").Value
                Linha_Atual = dgv_Detalhamento.CurrentRow.Index
                Call Localizar()
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Servico_GotFocus(sender As Object, e As EventArgs) Handles txt_Servico.GotFocus
        Procedures.ComFocus(Me, txt_Servico, "Código do Serviço.", 0)
    End Sub

    Private Sub txt_Servico_LostFocus(sender As Object, e As EventArgs) Handles txt_Servico.LostFocus
        Procedures.SemFocus(Me, txt_Servico, 1)
    End Sub

    Private Sub txt_Servico_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Servico.KeyDown
        Try
            ' The configured search key opens the service search, mirroring how the contract field
            ' behaves.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Servico_Click(sender, e)
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Servico_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Servico.KeyPress
        ' The service code accepts only what Funcoes.Numeros lets through, with the same
        ' code-to-character round trip as the date fields.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

End Class
