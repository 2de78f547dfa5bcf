' Handles the screen events of a Windows Forms form that records variable values for contracts: a
' launch date, an entity, a service with unit value and quantity, a computed total and a
' currency-converted value. Toolbar buttons do no work of their own; each replays the shortcut key
' for its action, so a click and a key press take the same route. Field handlers filter
' keystrokes, show a hint on focus and, on Validating, look the typed code up either through ADODB
' queries on CnBanco or through the contracts service, filling description labels and the unit
' value. The shared values frm_Nome, frm_Chamou and Codigo_Pesquisado carry the caller and the
' chosen code between this form and the search forms it opens. codigoContrato and the
' validaDigitacao flag decide when the currency conversion runs forward or in reverse.
Imports ADODB
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Negocios.Faturamento.Contratos

Partial Public Class frm_Contratos_Gestao_Valores_Variaveis
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Runs each time the form becomes active, including on return from a search form, so it is
    ''' where a code chosen elsewhere is picked up.
    ''' </summary>
    Private Sub frm_Contratos_Gestao_Valores_Variaveis_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        ' A contract code is taken from Codigo_Pesquisado only while codigoContrato is still
        ' empty, so a code already held is never overwritten by a later search. Both sides of And
        ' are evaluated.
        If codigoContrato = "" And Codigo_Pesquisado.ToString() <> "" Then 'Pesquisado Dá o Duplo Clique no Grid.
            codigoContrato = Codigo_Pesquisado.ToString()
        End If
        If codigoContrato <> "" Then
            ' A converted value that reads as zero means no conversion has been done yet, so the
            ' conversion runs. Otherwise the value already there is kept and only the field's
            ' usage is adjusted.
            If Funcoes.ToDecimal(txtValorConvertido.Text, 0) = 0 Then
                RealizarProcessoConversaoMoeda()
            Else
                ControlarUsoCampoValorConvertido()
            End If
        End If
    End Sub

    ''' <summary>
    ''' ComFocus gets the hint text for the field. SemFocus on LostFocus undoes it, and every text
    ''' field here uses the same pair.
    ''' </summary>
    Private Sub txt_Referente_GotFocus(sender As Object, e As EventArgs) Handles txt_Referente.GotFocus
        Call ComFocus(Me, txt_Referente, "Referente.", 0)
    End Sub
    Private Sub txt_Referente_LostFocus(sender As Object, e As EventArgs) Handles txt_Referente.LostFocus
        Call SemFocus(Me, txt_Referente, 1)
    End Sub
    Private Sub txt_Referente_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Referente.KeyPress
        ' Each typed character is replaced by whatever Letras returns for it, so only characters
        ' that Letras lets through reach the box.
        e.KeyChar = CChar(Letras(e.KeyChar, False))
    End Sub
    Private Sub txt_OBS_GotFocus(sender As Object, e As EventArgs) Handles txt_OBS.GotFocus
        Call ComFocus(Me, txt_OBS, "Observações.", 0)
    End Sub
    Private Sub txt_OBS_LostFocus(sender As Object, e As EventArgs) Handles txt_OBS.LostFocus
        Call SemFocus(Me, txt_OBS, 1)
    End Sub
    Private Sub txt_OBS_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_OBS.KeyPress
        e.KeyChar = CChar(Letras(e.KeyChar, False))
    End Sub
    Private Sub txt_OBS_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_OBS.KeyDown
        Dim ctrl_OBS = e.Modifiers
    End Sub
    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try
            ' The click becomes the keystroke that Busca_Descricao_Tecla names for Cd_Novo. The
            ' braces are SendKeys syntax for a named key, so the button does exactly what that key
            ' does on the active form.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Try
            ' Records this form as the caller before the search key is sent, so the search that
            ' key opens knows where to return its result.
            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Shown fires once, after the first display, so the opening mode is fixed here from frm_Nome,
    ''' which the opening form set.
    ''' </summary>
    Private Sub frm_Contratos_Gestao_Valores_Variaveis_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            Select Case frm_Nome
                ' When the contracts management screen opened this one, the entity belongs to that
                ' contract. Search and the entity controls are locked, and the header and grid are
                ' loaded at once.
                Case "frm_Contratos_Gestao"
                    frm_Chamou_Local = frm_Nome
                    btn_Pesquisar.Visible = False
                    txt_Entidade.Enabled = False
                    btn_Entidade.Enabled = False
                    Call Carrega_Dados_Cabecalho()
                    Call Carrega_Grid_Valores_Variaveis()
                    Me.WindowState = FormWindowState.Maximized
                Case Else
                    ' From any other caller, a positive Codigo_Pesquisado means a record was
                    ' already chosen, so it is loaded directly. Zero leaves the form empty.
                    If Codigo_Pesquisado > 0 Then  'Caso Seja Chamado de Algum Local com o Codigo no Parent0
                        Call Localizar()
                    End If
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' The change history opens only while lbl_Cod holds a number, that is, while a saved
        ' record is on screen. frm_Nome tells the log search which form asked.
        If IsNumeric(lbl_Cod.Text) Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub
    Private Sub txt_DtLancamento_GotFocus(sender As Object, e As EventArgs) Handles txt_DtLancamento.GotFocus
        Call ComFocus(Me, txt_DtLancamento, "Data do Lançamento.", 0)
    End Sub
    Private Sub txt_DtLancamento_LostFocus(sender As Object, e As EventArgs) Handles txt_DtLancamento.LostFocus
        Call SemFocus(Me, txt_DtLancamento, 1)
    End Sub
    Private Sub txt_DtLancamento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtLancamento.KeyPress
        ' The key code goes through Numeros and the returned code becomes the typed character,
        ' which restricts the date to what Numeros accepts.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_DtLancamento_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtLancamento.Validating
        Try
            ' An empty date shows the error icon but does not set e.Cancel, so focus can still
            ' leave. Text made only of spaces matches neither branch and is let through without a
            ' message.
            If txt_DtLancamento.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtLancamento, "A Data Inicial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            ElseIf Trim(txt_DtLancamento.Text) <> "" Then
                ' Only a non-empty date that Format_Data rejects cancels validation, keeping focus
                ' in the box until it is corrected.
                If Not Format_Data(txt_DtLancamento, txt_DtLancamento.Text) = True Then
                    e.Cancel = True
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Entidade_GotFocus(sender As Object, e As EventArgs) Handles txt_Entidade.GotFocus
        Call ComFocus(Me, txt_Entidade, "Código da Entidade.", 1)
    End Sub
    Private Sub txt_Entidade_LostFocus(sender As Object, e As EventArgs) Handles txt_Entidade.LostFocus
        Call SemFocus(Me, txt_Entidade, 1)
    End Sub
    Private Sub txt_Entidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Entidade.KeyPress
        e.KeyChar = CChar(Letras(e.KeyChar, False))
    End Sub
    Private Sub txt_Entidade_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Entidade.KeyDown
        Try
            ' The search key pressed in the entity box opens the same search as the button beside
            ' it.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Entidade_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Entidade_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Entidade.Validating
        Try
            If txt_Entidade.Text = txt_DescCampo Then Exit Sub

            ' SomenteDigitos fails on empty text, so an empty box always takes the Else path
            ' below.
            If SomenteDigitos(Trim(txt_Entidade.Text)) Then 'se for numerico
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Entidade."
                ' DoEvents lets the status bar repaint its waiting message before the query blocks
                ' the UI thread.
                Application.DoEvents()
                Dim lRecordSet As New Recordset
                Dim Consulta As String
                With lRecordSet
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes RecordCount the real row count tested below; a
                    ' server-side forward-only cursor can report -1.
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' Only active entities (X_ATIVO = 1) are found, matched either by code or by
                    ' document number after DBO.LIMPAR_CNPJ_ALFANUMERICO cleans it. Typing 123
                    ' finds entity 123 or an entity whose cleaned document equals 123.
                    Consulta = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE (X_ATIVO = 1) AND (CD_ENTIDADE = " & Trim(txt_Entidade.Text) & " OR DBO.LIMPAR_CNPJ_ALFANUMERICO(NR_CPFCNPJ) = '" & Trim(txt_Entidade.Text) & "')"

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, 0, lRecordSet, Consulta)
                    Consulta = String.Empty
                    ' An unknown code shows an error and cancels, so the user cannot leave the box
                    ' with it.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' The label takes the first matching row. The grid is reloaded so it shows
                        ' this entity's values.
                        lbl_Entidade.Text = .Fields("DS_ENTIDADE").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
                        Carrega_Grid_Valores_Variaveis()
                        txt_Entidade.Focus()
                    End If
                    .Close()
                    lRecordSet = Nothing
                End With
            Else
                ' Non-numeric text is treated as a search term and opens the entity search with
                ' frm_Clientes as its context.
                If txt_Entidade.Text <> "" Then
                    frm_Nome = Me.Name
                    Call Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
                    ' If the box still does not hold a number once the search returns, the typed
                    ' text is dropped along with its label and error icon.
                    If Not IsNumeric(txt_Entidade.Text) Then
                        txt_Entidade.Text = ""
                        lbl_Entidade.Text = ""
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    txt_Entidade.Focus()
                Else
                    ' An empty entity is accepted: the label and error are cleared and validation
                    ' is not cancelled.
                    lbl_Entidade.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Entidade_Click(sender As Object, e As EventArgs) Handles btn_Entidade.Click
        Try
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
            ' The grid is reloaded after the search returns, so it follows whichever entity the
            ' search left in the form.
            Carrega_Grid_Valores_Variaveis()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Servico_GotFocus(sender As Object, e As EventArgs) Handles txt_Servico.GotFocus
        Call ComFocus(Me, txt_Servico, "Código do Serviço.", 0)
    End Sub
    Private Sub txt_Servico_LostFocus(sender As Object, e As EventArgs) Handles txt_Servico.LostFocus
        Call SemFocus(Me, txt_Servico, 1)
    End Sub
    Private Sub txt_Servico_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Servico.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Servico_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Servico_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Servico.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Servico_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Servico.Validating
        Try
            If txt_Servico.Text = txt_DescCampo Then Exit Sub
            ' As with the entity, only digit-only text triggers a lookup. Anything else, including
            ' empty text, just clears the label and error.
            If SomenteDigitos(Trim(txt_Servico.Text)) Then 'se for numerico
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Serviço."
                Application.DoEvents()

                ' When the contracts management form holds a contract code and the contracts
                ' service confirms that contract exists, the service is looked up among that
                ' contract's services. Its unit value comes from the contract rather than the
                ' catalogue.
                If frm_Contratos_Gestao.txt_Codigo.Text <> "" AndAlso _contratosServico.PossuiContrato(CType(frm_Contratos_Gestao.txt_Codigo.Text, Integer)) Then
                    Dim servico As Tabelas.Material = Me._contratosServico.BuscarServicoContratado(CType(txt_Servico.Text, Integer), CType(frm_Contratos_Gestao.txt_Codigo.Text, Integer))

                    If Not IsNothing(servico) Then
                        lbl_Servico.Text = servico.Descricao
                        txt_VlUnitario.Text = servico.ValorVenda

                        Call Formata_Campos()
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Servico, "", ErrorIconAlignment.MiddleLeft)
                    Else
                        ' A service not on the contract is cleared and validation is cancelled, so
                        ' only contracted services can be entered for that contract.
                        txt_Servico.Text = ""
                        lbl_Servico.Text = ""
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Servico, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True

                    End If

                    ' The contract path ends here, so the catalogue query below runs only for
                    ' entries without a contract.
                    Exit Sub
                End If

                Dim lRecordSet As New Recordset
                Dim Consulta As String
                With lRecordSet
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' A service matches when it has no branch or when Codigo_Filial is one element of
                    ' its ';' branch list. Only rows with X_SERVICO = 1 are services.
                    Consulta = $"SELECT DS_MATERIAL, VL_VENDA FROM DBO.TBL_MATERIAIS WHERE X_SERVICO = 1 AND CD_MATERIAL = {Trim(txt_Servico.Text)} AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '{Codigo_Filial}' OR CD_FILIAL_MATERIAL LIKE '%;{Codigo_Filial}' OR CD_FILIAL_MATERIAL LIKE '{Codigo_Filial};%' OR CD_FILIAL_MATERIAL LIKE '%;{Codigo_Filial};%')"

                    ' With Codigo_Filial 2, a branch list of 2, 1;2, 2;5 or 1;2;5 matches, while
                    ' 12 or 21;3 does not, because each LIKE pattern needs the semicolon next to
                    ' the code.
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, 0, lRecordSet, Consulta)
                    Consulta = String.Empty
                    ' Unlike the contract path, an unknown code here shows the error but keeps the
                    ' text and does not cancel, so focus can move on.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Servico, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        lbl_Servico.Text = ""
                    Else
                        lbl_Servico.Text = .Fields("DS_MATERIAL").Value
                        ' The catalogue sale price becomes the unit value. Formata_Campos then
                        ' reformats the fields with that new value.
                        txt_VlUnitario.Text = .Fields("VL_VENDA").Value
                        Call Formata_Campos()
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Servico, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    lRecordSet = Nothing
                End With
            Else
                lbl_Servico.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Servico, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The service search is given frm_Servicos as context and this form's name in frm_Nome as the
    ''' caller.
    ''' </summary>
    Private Sub btn_Servico_Click(sender As Object, e As EventArgs) Handles btn_Servico.Click
        Try
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqServicos, "frm_Servicos", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_VlUnitario_GotFocus(sender As Object, e As EventArgs) Handles txt_VlUnitario.GotFocus
        Call ComFocus(Me, txt_VlUnitario, "Informa o Valor Unitário.", 0)
    End Sub
    Private Sub txt_VlUnitario_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlUnitario.KeyPress
        ' NumerosD receives the key code and the current text of the active control, which is this
        ' box while it has focus. It can therefore judge the key against what is already typed.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_VlUnitario_LostFocus(sender As Object, e As EventArgs) Handles txt_VlUnitario.LostFocus
        Call SemFocus(Me, txt_VlUnitario, 1)
    End Sub
    Private Sub txt_VlUnitario_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlUnitario.Validating
        Try
            If txt_VlUnitario.Text = txt_DescCampo Then Exit Sub
            ' The error is cleared only for a number above zero. Zero or non-numeric text keeps
            ' any earlier error, but validation is never cancelled here.
            If IsNumeric(txt_VlUnitario.Text) AndAlso CDbl(txt_VlUnitario.Text) > 0 Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_VlUnitario, "", ErrorIconAlignment.MiddleLeft)
            End If
            Call Formata_Campos()

            'Begin Conversão Moeda
            If validaDigitacao = True Then
                ' Conversion runs only when validaDigitacao is set. It is reset right after, so a
                ' later Validating without new typing does not convert the same value again.
                RealizarProcessoConversaoMoeda()
                validaDigitacao = False
            End If
            'END Conversão Moeda

            If IsNumeric(txt_VlUnitario.Text) And IsNumeric(txt_NrQuantidade.Text) Then
                ' The total is unit value times quantity, passed with numeroCasasDecimais to
                ' ConverterValorCasasDecimais. For example, 12.5 and 3 give 37.5 before that call.
                txtVlTotalServico.Text = Funcoes.ConverterValorCasasDecimais(CInt(numeroCasasDecimais), CDec(CDbl(txt_VlUnitario.Text) * CDbl(txt_NrQuantidade.Text)))
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub


    Private Sub txtValorConvertido_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtValorConvertido.Validating
        'Begin Conversão Moeda
        If validaDigitacao = True Then
            ' The reverse direction works from the converted value back, guarded and reset by the
            ' same validaDigitacao flag as the forward conversion.
            RealizarProcessoConversaoMoedaReversa()
            validaDigitacao = False
        End If
        'END Conversão Moeda
    End Sub


    Private Sub txt_NrQuantidade_GotFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade.GotFocus
        Call ComFocus(Me, txt_NrQuantidade, "Informa a Quantidade.", 0)
    End Sub
    Private Sub txt_NrQuantidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrQuantidade.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_NrQuantidade_LostFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade.LostFocus
        Call SemFocus(Me, txt_NrQuantidade, 1)
    End Sub
    Private Sub txt_NrQuantidade_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_NrQuantidade.Validating
        Try
            If txt_NrQuantidade.Text = txt_DescCampo Then Exit Sub
            ' The quantity follows the same rule as the unit value: the error is cleared only for
            ' a positive number, and there is no cancel.
            If IsNumeric(txt_NrQuantidade.Text) AndAlso CDbl(txt_NrQuantidade.Text) > 0 Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade, "", ErrorIconAlignment.MiddleLeft)
            End If
            Call Formata_Campos()

            ' The total is recalculated here too, so changing either factor keeps
            ' txtVlTotalServico current. No currency conversion runs on a quantity change.
            If IsNumeric(txt_VlUnitario.Text) And IsNumeric(txt_NrQuantidade.Text) Then
                txtVlTotalServico.Text = Funcoes.ConverterValorCasasDecimais(CInt(numeroCasasDecimais), CDec(CDbl(txt_VlUnitario.Text) * CDbl(txt_NrQuantidade.Text)))
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub
    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            ' With rows present, the double-clicked row's CD_VALOR_VARIAVEL becomes
            ' Codigo_Pesquisado, and Linha_Atual keeps its index before Localizar loads that
            ' record.
            If dgv_Detalhamento.RowCount > 0 Then
                Codigo_Pesquisado = CType(dgv_Detalhamento.CurrentRow.Cells("CD_VALOR_VARIAVEL").Value, Long)
                Linha_Atual = dgv_Detalhamento.CurrentRow.Index
                Call Localizar()

                ' After loading, ControlarBloqueioValorConvertidoContrato decides for
                ' codigoContrato whether the converted value may be edited. Its label is enabled
                ' or disabled to match.
                txtValorConvertido.Enabled = ControlarBloqueioValorConvertidoContrato("", codigoContrato)
                Label9.Enabled = txtValorConvertido.Enabled

                ControlarUsoCampoValorConvertido()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_DtInicial_GotFocus(sender As Object, e As EventArgs) Handles txt_DtLancamento.GotFocus, txt_DtInicial.GotFocus
        Call ComFocus(Me, txt_DtInicial, "Data Inicial.", 0)
    End Sub
    Private Sub txt_DtInicial_LostFocus(sender As Object, e As EventArgs) Handles txt_DtLancamento.LostFocus, txt_DtInicial.LostFocus
        Call SemFocus(Me, txt_DtInicial, 1)
    End Sub
    Private Sub txt_DtInicial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtLancamento.KeyPress, txt_DtInicial.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' True only for one or more ASCII digits. For example, 123 passes, while empty text, 12a and
    ''' 1.5 fail; callers trim the text before calling.
    ''' </summary>
    Private Function SomenteDigitos(texto As String) As Boolean
        Return System.Text.RegularExpressions.Regex.IsMatch(texto, "^[0-9]+$")
    End Function

End Class
