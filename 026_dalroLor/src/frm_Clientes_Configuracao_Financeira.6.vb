' Event handlers for a client's financial settings form: the price table, carrier, freight and
' currency code boxes look up their code in the database while validating. On a match, the
' description is written to the matching label. On a miss, an error icon is set and validation is
' cancelled. A search key or button opens a lookup form, after the caller is recorded in frm_Nome.
' The search-code box finds a client entity and either loads it through Localizar or resets the
' form through Novo. The percentage boxes filter keystrokes through NumerosD and are reformatted
' by Formata_Campos when they are left. All handlers share module state such as CnBanco,
' Txt_DescCampo, frm_Nome, Codigo_Pesquisado and X_Localizou.
Imports System.ComponentModel
Imports ADODB

Partial Public Class frm_Clientes_Configuracao_Financeira
    Inherits Form

    ''' <summary>
    ''' Validates the price table code when focus leaves the box. Digit-only text is queried against
    ''' active price tables. A match fills lbl_Tabela_Preco and clears the error icon; no match sets
    ''' the icon and cancels. Any non-numeric text, including an empty box, is accepted and clears
    ''' the label.
    ''' </summary>
    Private Sub txt_Tabela_Preco_Validating(sender As Object, e As CancelEventArgs) Handles txt_Tabela_Preco.Validating
        Try
            ' When the box holds the same text as Txt_DescCampo, the handler returns before any
            ' check, so the field is accepted and the label is left unchanged.
            If txt_Tabela_Preco.Text = Txt_DescCampo Then Exit Sub

            ' IsNumeric alone lets through text such as "1.5" or "1e3", which is why the
            ' digit-only test follows; text like "abc" or "" takes the Else branch instead.
            If IsNumeric(txt_Tabela_Preco.Text) Then
                ' The pattern matches any string holding at least one non-digit: "12" passes to
                ' the query, while "1.5" (IsNumeric True) matches on the dot and is rejected here
                ' without touching the database.
                If Trim(txt_Tabela_Preco.Text) Like "*[!0-9]*" Then Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela_Preco, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft) : e.Cancel = True : Exit Sub

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela de Preço."
                ' DoEvents lets the status bar repaint with the waiting message before the
                ' blocking query runs.
                Application.DoEvents()

                Dim Rst As New Recordset
                Dim StSql As String

                With Rst
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes ADO fetch the rows locally, so RecordCount below
                    ' holds a real count rather than -1.
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' The code is concatenated straight into the SQL, which is only reached after the
                ' digit-only check above; X_ATIVO = 1 makes an inactive price table count as not
                ' found.
                StSql = "SELECT DS_TABELA_PRECO FROM DBO.TBL_TABELA_PRECOS WHERE CD_TABELA_PRECO = " & txt_Tabela_Preco.Text & " AND X_ATIVO = 1 "
                ' Abrir_RecordSet is given the current method name and form name along with the
                ' prepared recordset and SQL, and opens Rst on CnBanco.
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, StSql)

                StSql = String.Empty
                If Rst.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela_Preco, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    ' Cancelling Validating keeps focus in the box until a valid code is typed or
                    ' the box is cleared.
                    e.Cancel = True
                Else
                    ' A NULL description is shown as an empty label.
                    lbl_Tabela_Preco.Text = If(IsDBNull(Rst.Fields("DS_TABELA_PRECO").Value), "", CStr(Rst.Fields("DS_TABELA_PRECO").Value))
                    ' Passing an empty message removes any error icon left from an earlier failed
                    ' lookup.
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela_Preco, "", ErrorIconAlignment.MiddleLeft)
                End If

                ' The recordset is closed and released on both the found and not-found paths.
                Rst.Close()
                Rst = Nothing
            Else
                ' Non-numeric text is treated as "no price table": the label and error icon are
                ' cleared and focus may leave.
                lbl_Tabela_Preco.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela_Preco, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception
            ' On an exception the error is reported with this method's name, and e.Cancel stays
            ' False, so focus is allowed to leave the box.
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Tabela_Preco_Click(sender As Object, e As EventArgs) Handles btn_Tabela_Preco.Click
        Try
            ' frm_Nome is set to this form's name with no suffix before the search opens; the
            ' carrier and freight buttons add "_Transportador" and "_Frete", which tells those
            ' searches apart.
            frm_Nome = Me.Name

            ' The price table search is shown with an empty second argument, unlike the carrier
            ' search, which passes "frm_Transportador".
            Centra_Pesquisa(frm_PesqTabela_Preco, "", False, False)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Transportador_GotFocus(sender As Object, e As EventArgs) Handles txt_Transportador.GotFocus
        ComFocus(Me, txt_Transportador, "Código do Transportador.", 1)
    End Sub

    Private Sub txt_Transportador_LostFocus(sender As Object, e As EventArgs) Handles txt_Transportador.LostFocus
        SemFocus(Me, txt_Transportador, 1)
    End Sub

    Private Sub txt_Transportador_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Transportador.KeyDown
        Try
            ' A key equal to Cd_Campo_Pesq opens the same carrier search as the button, so the
            ' user can search without leaving the keyboard.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Transportador_Click(sender, e)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Transportador_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Transportador.KeyPress
        ' Numeros receives the typed character code and returns the code that replaces the
        ' keystroke, so this box filters input the same way as the other integer code boxes.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Same lookup pattern as the price table box. The query requires X_TRANSPORTADOR = 1, so an
    ''' existing entity that is not a carrier counts as not found.
    ''' </summary>
    Private Sub txt_Transportador_Validating(sender As Object, e As CancelEventArgs) Handles txt_Transportador.Validating
        Try
            If txt_Transportador.Text = Txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Transportador.Text) Then
                If Trim(txt_Transportador.Text) Like "*[!0-9]*" Then Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft) : e.Cancel = True : Exit Sub
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Transportador."
                Application.DoEvents()

                Dim Rst As New Recordset
                Dim StSql As String

                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' The string from Get_Filtro_Entidade_Filial is appended directly after "= 1", so
                ' any condition it returns must bring its own leading space and connector.
                StSql = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Transportador.Text & " AND X_TRANSPORTADOR = 1" & Get_Filtro_Entidade_Filial(Me)
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, StSql)

                StSql = String.Empty
                If Rst.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Transportador.Text = Rst.Fields("DS_ENTIDADE").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador, "", ErrorIconAlignment.MiddleLeft)
                End If

                Rst.Close()
                Rst = Nothing
            Else
                lbl_Transportador.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Transportador_Click(sender As Object, e As EventArgs) Handles btn_Transportador.Click
        Try
            ' The "_Transportador" suffix separates this search in frm_Nome from the other
            ' searches this form opens.
            frm_Nome = Me.Name & "_Transportador"

            Centra_Pesquisa(frm_PesqEntidades, "frm_Transportador", False, False)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrMelhor_Dia_GotFocus(sender As Object, e As EventArgs) Handles txt_NrMelhor_Dia.GotFocus
        ' ComFocus shows the hint text for this box when it gains focus; the day box only filters
        ' keystrokes and has no lookup.
        ComFocus(Me, txt_NrMelhor_Dia, "Melhor dia para Vencimento das Duplicatas.", 0)
    End Sub

    Private Sub txt_NrMelhor_Dia_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrMelhor_Dia.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_NrMelhor_Dia_LostFocus(sender As Object, e As EventArgs) Handles txt_NrMelhor_Dia.LostFocus
        SemFocus(Me, txt_NrMelhor_Dia, 1)
    End Sub

    Private Sub txt_Frete_GotFocus(sender As Object, e As EventArgs) Handles txt_Frete.GotFocus
        ComFocus(Me, txt_Frete, "Código do Frete.", 1)
    End Sub

    Private Sub txt_Frete_LostFocus(sender As Object, e As EventArgs) Handles txt_Frete.LostFocus
        SemFocus(Me, txt_Frete, 1)
    End Sub

    Private Sub txt_Frete_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Frete.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Frete_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Frete.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_Frete_Click(sender, e)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same lookup pattern against TBL_FRETES; unlike the price table query, there is no
    ''' active-flag condition, so any existing freight code is accepted.
    ''' </summary>
    Private Sub txt_Frete_Validating(sender As Object, e As CancelEventArgs) Handles txt_Frete.Validating
        Try
            If txt_Frete.Text = Txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Frete.Text) Then
                If Trim(txt_Frete.Text) Like "*[!0-9]*" Then Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft) : e.Cancel = True : Exit Sub
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Frete."
                Application.DoEvents()

                Dim Rst As New Recordset
                Dim StSql As String

                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                StSql = "SELECT DS_FRETE FROM DBO.TBL_FRETES WHERE CD_FRETE = " & txt_Frete.Text
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, StSql)

                StSql = String.Empty
                If Rst.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    ' The DS_FRETE value is written to the label as returned by the query.
                    lbl_Frete.Text = Rst.Fields("DS_FRETE").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "", ErrorIconAlignment.MiddleLeft)
                End If


                Rst.Close()
                Rst = Nothing
            Else
                lbl_Frete.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Frete, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Moeda_GotFocus(sender As Object, e As EventArgs) Handles txt_Moeda.GotFocus
        ComFocus(Me, txt_Moeda, "Código da Moeda.", 1)
    End Sub

    Private Sub txt_Moeda_LostFocus(sender As Object, e As EventArgs) Handles txt_Moeda.LostFocus
        SemFocus(Me, txt_Moeda, 1)
    End Sub

    Private Sub txt_Moeda_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Moeda.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Moeda_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Moeda.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_Moeda_Click(sender, e)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same lookup pattern for the currency code, reading from SEL_FINANCEIRO_MOEDAS with no extra
    ''' filter.
    ''' </summary>
    Private Sub txt_Moeda_Validating(sender As Object, e As CancelEventArgs) Handles txt_Moeda.Validating
        Try
            If txt_Moeda.Text = Txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Moeda.Text) Then
                If Trim(txt_Moeda.Text) Like "*[!0-9]*" Then Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft) : e.Cancel = True : Exit Sub
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Moeda."
                Application.DoEvents()

                Dim Rst As New Recordset
                Dim StSql As String

                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                StSql = "SELECT DS_MOEDA FROM DBO.SEL_FINANCEIRO_MOEDAS WHERE CD_MOEDA = " & txt_Moeda.Text
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, StSql)

                StSql = String.Empty
                If Rst.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    ' The field is named "DS_Moeda" here and DS_MOEDA in the SELECT; ADO resolves
                    ' field names without regard to case, so both refer to the same column.
                    lbl_Moeda.Text = Rst.Fields("DS_Moeda").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "", ErrorIconAlignment.MiddleLeft)
                End If

                Rst.Close()
                Rst = Nothing
            Else
                lbl_Moeda.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Moeda, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Frete_Click(sender As Object, e As EventArgs) Handles btn_Frete.Click
        Try
            ' frm_Nome gets the "_Frete" suffix before the shared search form frm_PesqPadrao
            ' opens.
            frm_Nome = Me.Name & "_Frete"

            Centra_Pesquisa(frm_PesqPadrao, "", False, False)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Codigo_GotFocus(sender As Object, e As EventArgs) Handles txt_Codigo.GotFocus
        ' The search-code box only locates existing clients; the message on a miss says it is used
        ' only for searching.
        ComFocus(Me, txt_Codigo, "Código para Pesquisar.", 0)
    End Sub

    Private Sub txt_Codigo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Codigo.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Codigo_LostFocus(sender As Object, e As EventArgs) Handles txt_Codigo.LostFocus
        SemFocus(Me, txt_Codigo, 1)
    End Sub

    ''' <summary>
    ''' Looks up the typed client code and, on success, loads the whole record through Localizar. On
    ''' a miss, it warns the user, clears the box and resets the form with Novo(0). Non-numeric text
    ''' performs no lookup and only resets the status bar.
    ''' </summary>
    Private Sub txt_Codigo_Validating(sender As Object, e As CancelEventArgs) Handles txt_Codigo.Validating
        Try
            If txt_Codigo.Text = Txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Codigo.Text) Then
                Dim Rst As New Recordset
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                Application.DoEvents()
                Dim StSql As String

                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' Only entities flagged as client or rural producer match. For example, code 15
                ' gives "(CD_ENTIDADE = 15) AND (X_CLIENTE = 1 OR X_PRODUTOR_RURAL = 1)".
                Dim StCampos As String = "(CD_ENTIDADE = " + txt_Codigo.Text + ") AND (X_CLIENTE = 1 OR X_PRODUTOR_RURAL = 1)"
                ' When the logged-in user is tied to a seller code above zero, the condition from
                ' Verifica_Vendedores_Entidade is appended, further narrowing which entities
                ' match.
                If Codigo_Usuario_Vendedor > 0 Then
                    StCampos += Verifica_Vendedores_Entidade()
                End If

                StSql = "SELECT CD_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE " & StCampos
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, StSql)

                StSql = String.Empty
                If Rst.RecordCount > 0 Then
                    ' Codigo_Pesquisado must be set before Localizar runs, because Localizar is
                    ' called with no arguments after it.
                    Codigo_Pesquisado = Rst.Fields("CD_ENTIDADE").Value

                    Localizar()
                Else
                    ' After the warning, focus returns to the box when it is enabled. The text is
                    ' then cleared, so a later validation takes the non-numeric path, and Novo(0)
                    ' resets the form.
                    MsgBox("Nenhum Registro Localizado!" + vbNewLine + "O Código Digitado é Utilizado Apenas para Pesquisa.", vbExclamation, My.Application.Info.Title)
                    If txt_Codigo.Enabled = True Then txt_Codigo.Focus()
                    txt_Codigo.Text = ""
                    Novo(0)
                End If

                Rst.Close()
                Rst = Nothing
            End If
            ' The status is reset to "Pronto." after both the numeric and non-numeric paths, but
            ' not when an exception is caught.
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub cmb_FaturamentoBloqueado_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmb_FaturamentoBloqueado.SelectedValueChanged
        ' While X_Localizou is True, the handler returns at once, so combo changes made during
        ' that state do not show the reminder.
        If X_Localizou Then Exit Sub

        ' Choosing "Sim" only shows a reminder about the observations field; it does not block the
        ' change or require a reason.
        If cmb_FaturamentoBloqueado.Text = "Sim" Then
            MsgBox("Você pode Informar no Campo Observações Localizado mais Abaixo o Motivo do Bloqueio Desse Cliente.", vbInformation, My.Application.Info.Title)
        End If

    End Sub

    Private Sub txt_PrDesconto_Boleto_GotFocus(sender As Object, e As EventArgs) Handles txt_PrDesconto_Boleto.GotFocus
        ComFocus(Me, txt_PrDesconto_Boleto, "Percentual de Desconto Boleto.", 0)
    End Sub

    Private Sub txt_PrDesconto_Boleto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_PrDesconto_Boleto.KeyPress
        ' NumerosD also receives the active control's current text, so whether a keystroke is
        ' accepted can depend on what is already typed in this percentage box.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_PrDesconto_Boleto_LostFocus(sender As Object, e As EventArgs) Handles txt_PrDesconto_Boleto.LostFocus
        SemFocus(Me, txt_PrDesconto_Boleto, 1)
    End Sub

    Private Sub txt_PrDesconto_Boleto_Validating(sender As Object, e As CancelEventArgs) Handles txt_PrDesconto_Boleto.Validating
        Try
            If txt_PrDesconto_Boleto.Text = Txt_DescCampo Then Exit Sub

            ' Each time the box is left with real content, Formata_Campos runs, even if the value
            ' did not change.
            Formata_Campos()
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_PrMulta_GotFocus(sender As Object, e As EventArgs) Handles txt_PrMulta.GotFocus
        ' Multa, juros, desconto financeiro and cota capital boxes all follow the same focus,
        ' decimal keystroke and Formata_Campos steps as the boleto discount box.
        ComFocus(Me, txt_PrMulta, "Percentual de Multa Boleto.", 0)
    End Sub

    Private Sub txt_PrMulta_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_PrMulta.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_PrMulta_LostFocus(sender As Object, e As EventArgs) Handles txt_PrMulta.LostFocus
        SemFocus(Me, txt_PrMulta, 1)
    End Sub

    Private Sub txt_PrMulta_Validating(sender As Object, e As CancelEventArgs) Handles txt_PrMulta.Validating
        Try
            If txt_PrMulta.Text = Txt_DescCampo Then Exit Sub

            Formata_Campos()
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_PrJuros_GotFocus(sender As Object, e As EventArgs) Handles txt_PrJuros.GotFocus
        ComFocus(Me, txt_PrJuros, "Percentual de Juros Boleto.", 0)
    End Sub

    Private Sub txt_PrJuros_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_PrJuros.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_PrJuros_LostFocus(sender As Object, e As EventArgs) Handles txt_PrJuros.LostFocus
        SemFocus(Me, txt_PrJuros, 1)
    End Sub

    Private Sub txt_PrJuros_Validating(sender As Object, e As CancelEventArgs) Handles txt_PrJuros.Validating
        Try
            If txt_PrJuros.Text = Txt_DescCampo Then Exit Sub

            Formata_Campos()
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_CadastroDoCliente_Click(sender As Object, e As EventArgs) Handles btn_CadastroDoCliente.Click
        ' The client record report runs with no check on the form's state.
        Relatorio()
    End Sub

    Private Sub btn_FichaCadastral_Click(sender As Object, e As EventArgs) Handles btn_FichaCadastral.Click
        ' Exactly 14 characters in ed_NrCNPJ selects Relatorio_PF; any other length, including an
        ' empty box or 18 characters, selects Relatorio_PJ.
        If Len(ed_NrCNPJ.Text) = 14 Then
            Relatorio_PF()
        Else
            Relatorio_PJ()
        End If
    End Sub

    Private Sub txt_NrProtesto_GotFocus(sender As Object, e As EventArgs) Handles txt_NrProtesto.GotFocus
        ' Protest days, boleto discount days and days to release sales are integer-only boxes
        ' filtered through Numeros, with no database lookup.
        ComFocus(Me, txt_NrProtesto, "Número de Dias para Protesto.", 0)
    End Sub

    Private Sub txt_NrProtesto_LostFocus(sender As Object, e As EventArgs) Handles txt_NrProtesto.LostFocus
        SemFocus(Me, txt_NrProtesto, 1)
    End Sub

    Private Sub txt_NrProtesto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrProtesto.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_NrDias_Desconto_Boleto_GotFocus(sender As Object, e As EventArgs) Handles txt_NrDias_Desconto_Boleto.GotFocus
        ComFocus(Me, txt_NrDias_Desconto_Boleto, "Número de Dias para Desconto nos Boletos.", 0)
    End Sub

    Private Sub txt_NrDias_Desconto_Boleto_LostFocus(sender As Object, e As EventArgs) Handles txt_NrDias_Desconto_Boleto.LostFocus
        SemFocus(Me, txt_NrDias_Desconto_Boleto, 1)
    End Sub

    Private Sub txt_NrDias_Desconto_Boleto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrDias_Desconto_Boleto.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_PrDesconto_Financeiro_GotFocus(sender As Object, e As EventArgs) Handles txt_PrDesconto_Financeiro.GotFocus
        ComFocus(Me, txt_PrDesconto_Financeiro, "Percentual Desconto Financeiro.", 0)
    End Sub

    Private Sub txt_PrDesconto_Financeiro_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_PrDesconto_Financeiro.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_PrDesconto_Financeiro_LostFocus(sender As Object, e As EventArgs) Handles txt_PrDesconto_Financeiro.LostFocus
        SemFocus(Me, txt_PrDesconto_Financeiro, 1)
    End Sub

    Private Sub txt_PrDesconto_Financeiro_Validating(sender As Object, e As CancelEventArgs) Handles txt_PrDesconto_Financeiro.Validating
        Try
            If txt_PrDesconto_Financeiro.Text = Txt_DescCampo Then Exit Sub

            Formata_Campos()
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub


    Private Sub txt_PrCota_Capital_Funrural_GotFocus(sender As Object, e As EventArgs) Handles txt_PrCota_Capital_Funrural.GotFocus
        ComFocus(Me, txt_PrCota_Capital_Funrural, "Percentual Cota Capital Funrural.", 0)
    End Sub

    Private Sub txt_PrCota_Capital_Funrural_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_PrCota_Capital_Funrural.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_PrCota_Capital_Funrural_LostFocus(sender As Object, e As EventArgs) Handles txt_PrCota_Capital_Funrural.LostFocus
        SemFocus(Me, txt_PrCota_Capital_Funrural, 1)
    End Sub

    Private Sub txt_PrCota_Capital_Funrural_Validating(sender As Object, e As CancelEventArgs) Handles txt_PrCota_Capital_Funrural.Validating
        Try
            If txt_PrCota_Capital_Funrural.Text = Txt_DescCampo Then Exit Sub

            Formata_Campos()
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrDiasLibera_Venda_GotFocus(sender As Object, e As EventArgs) Handles txt_NrDiasLibera_Venda.GotFocus
        ' ComFocus shows the credit and sales release hint, passing 1 as the last argument, as the
        ' code lookup boxes do.
        ComFocus(Me, txt_NrDiasLibera_Venda, "Número de Dias para Liberar Crédito/Vendas para Clientes.", 1)
    End Sub

    Private Sub txt_NrDiasLibera_Venda_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrDiasLibera_Venda.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

End Class
