' Event handlers for a filter form that checks entity, wallet (carteira) and payment-method codes
' against the database, keeps date and value ranges paired, and opens search or detail forms from
' the selected grid row. Each code lookup opens a client-side ADODB recordset on CnBanco, fills
' the matching label, and uses the shared ErrorProvider on frm_Principal to flag unknown codes.
' Shared fields in Variaveis (frm_Nome, Codigo_Pesquisado, frm_Chamou) are set before other forms
' open, so those forms see the context this form leaves there. Validating a start date or start
' value overwrites the matching end field, so the end field has to be edited after the start.
Imports System.ComponentModel
Partial Public Class frm_Impressao_Coletiva_Notas_Fiscais
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Looks up the typed entity code. On a hit, the label shows the description followed by the
    ''' credit-limit text. On a miss, the error icon is shown and the validation is cancelled so
    ''' focus stays in the box.
    ''' </summary>
    Private Sub txt_Entidade_Validating(sender As Object, e As CancelEventArgs) Handles txt_Entidade.Validating
        Try
            'Se o código não foi modificado, então sai do evento
            If txt_Entidade.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            ' Non-numeric input, including an empty box, is accepted without a query: the label
            ' and error are cleared and the validation is not cancelled.
            If IsNumeric(txt_Entidade.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Entidade."
                ' DoEvents lets the status-bar text repaint before the query blocks the UI thread.
                System.Windows.Forms.Application.DoEvents()

                Dim Rst_Entidade As New ADODB.Recordset
                Dim Comando_Sql As String

                With Rst_Entidade
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient 'Usar cursor do lado CLIENTE (NECESSARIO PARA USAR O METODO "RECORDCOUNT"

                    Comando_Sql = "SELECT CD_ENTIDADE, DS_ENTIDADE, VL_LIMITE FROM DBO.SEL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Entidade.Text

                    ' The method and form names are passed along with the recordset and SQL.
                    Call Procedures.Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Entidade, Comando_Sql)

                    Comando_Sql = String.Empty     'Libera a string

                    'Carrega os dados do cliente
                    If .RecordCount = 0 Then
                        ' Cancelling the validation keeps focus in the box until a valid code is
                        ' entered or the text is cleared.
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Nenhuma Entidade com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Entidade.Text = .Fields("DS_ENTIDADE").Value
                        ' The limit text is built from the code in the box and appended to the
                        ' description, so the label reads as description plus limit.
                        lbl_Entidade.Text = lbl_Entidade.Text + Funcoes.Get_Limite_Credito_Extenso(txt_Entidade.Text)
                        ' An empty message clears any earlier error icon on the box.
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()     'Fecha o cursor
                End With
                Rst_Entidade = Nothing     'Libera a variável da memória
            Else
                lbl_Entidade.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            ' Exceptions are reported through Trata_Erros and the validation is not cancelled, so
            ' focus can still leave the box after a failed query.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Entidade_Click(sender As Object, e As EventArgs) Handles btn_Entidade.Click
        Try
            ' The search forms started from this form receive different Variaveis.frm_Nome values:
            ' the plain form name here, and the form name plus "_Carteira" or "_FrPagto" for the
            ' other two searches.
            Variaveis.frm_Nome = Me.Name

            Call Procedures.Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)

            ' The limit text is appended to whatever the label holds when the search form returns,
            ' unless the label already ends with it.
            Dim Limite_Extenso As String = Funcoes.Get_Limite_Credito_Extenso(txt_Entidade.Text)
            ' Example: if the label holds "X" and the limit text is "Y", it becomes "XY"; if it
            ' already ends in "Y", it stays "XY" instead of becoming "XYY".
            If Not lbl_Entidade.Text.EndsWith(Limite_Extenso) Then
                lbl_Entidade.Text = lbl_Entidade.Text + Limite_Extenso
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_DtEmissao_Inicial_GotFocus(sender As Object, e As EventArgs) Handles txt_DtEmissao_Inicial.GotFocus
        Call Procedures.ComFocus(Me, txt_DtEmissao_Inicial, "Data de Emissão Inicial.", 0)
    End Sub

    Private Sub txt_DtEmissao_Inicial_LostFocus(sender As Object, e As EventArgs) Handles txt_DtEmissao_Inicial.LostFocus
        Call Procedures.SemFocus(Me, txt_DtEmissao_Inicial, 1)
    End Sub

    Private Sub txt_DtEmissao_Inicial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtEmissao_Inicial.KeyPress
        ' The character code returned by Funcoes.Numeros replaces the typed one, so that function
        ' decides what actually reaches the box.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtEmissao_Inicial_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtEmissao_Inicial.Validating
        Try
            ' Blank input skips formatting entirely; Trim makes a box holding only spaces count as
            ' blank.
            If Trim(txt_DtEmissao_Inicial.Text) <> "" Then
                'Formatando a data
                If Not Funcoes.Format_Data(txt_DtEmissao_Inicial, txt_DtEmissao_Inicial.Text) Then
                    e.Cancel = True
                    ' The failure path exits before the clearing calls below, so the error icons
                    ' are left untouched.
                    Exit Sub
                Else
                    ' Each accepted start date also overwrites the end date, giving a one-day
                    ' range until the end date is edited again.
                    txt_DtEmissao_Final.Text = txt_DtEmissao_Inicial.Text
                End If
            Else
                ' Clearing the start date clears the end date as well, so the two boxes stay
                ' paired.
                txt_DtEmissao_Final.Text = ""
            End If
            ' Both icons are cleared because a valid start date may resolve an ordering error that
            ' was shown on the end date.
            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao_Inicial, "", ErrorIconAlignment.MiddleLeft)
            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao_Final, "", ErrorIconAlignment.MiddleLeft)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_DtEmissao_Final_GotFocus(sender As Object, e As EventArgs) Handles txt_DtEmissao_Final.GotFocus
        Call Procedures.ComFocus(Me, txt_DtEmissao_Final, "Data de Emissão Final.", 0)
    End Sub

    Private Sub txt_DtEmissao_Final_LostFocus(sender As Object, e As EventArgs) Handles txt_DtEmissao_Final.LostFocus
        Call Procedures.SemFocus(Me, txt_DtEmissao_Final, 1)
    End Sub

    Private Sub txt_DtEmissao_Final_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtEmissao_Final.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtEmissao_Final_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtEmissao_Final.Validating
        Try
            If Trim(txt_DtEmissao_Final.Text) <> "" Then
                If Not Funcoes.Format_Data(txt_DtEmissao_Final, txt_DtEmissao_Final.Text) Then
                    e.Cancel = True
                    Exit Sub
                Else
                    'verificando se a Data de Emissão Final é maior que a inicial
                    If IsDate(txt_DtEmissao_Inicial.Text) AndAlso CDate(txt_DtEmissao_Final.Text) < CDate(txt_DtEmissao_Inicial.Text) Then
                        ' The ordering error only shows an icon and does not set e.Cancel, so
                        ' focus can leave with the reversed range still in the boxes.
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao_Final, "A Data de Emissão Final deve ser Maior que a Data de Emissão Inicial.", ErrorIconAlignment.MiddleLeft)
                    Else
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao_Inicial, "", ErrorIconAlignment.MiddleLeft)
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtEmissao_Final, "", ErrorIconAlignment.MiddleLeft)
                    End If
                End If
            Else
                ' A blank end date takes the start date's text; if the start is also blank, both
                ' stay empty.
                If Not IsDate(txt_DtEmissao_Final.Text) Then
                    txt_DtEmissao_Final.Text = txt_DtEmissao_Inicial.Text
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_VlInicial_GotFocus(sender As Object, e As EventArgs) Handles txt_VlInicial.GotFocus
        Call Procedures.ComFocus(Me, txt_VlInicial, "Valor Inicial de Pesquisa.", 0)
    End Sub

    Private Sub txt_VlInicial_LostFocus(sender As Object, e As EventArgs) Handles txt_VlInicial.LostFocus
        Call Procedures.SemFocus(Me, txt_VlInicial, 1)
    End Sub

    Private Sub txt_VlInicial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlInicial.KeyPress
        ' NumerosD also receives the text of the focused control, which during this key press is
        ' this box, so its result can depend on what has already been typed.
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlInicial_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlInicial.Validating
        Try
            ' The end value is overwritten on every validation of the start value, not only when
            ' it is empty.
            txt_VlFinal.Text = txt_VlInicial.Text     'Completando o valor final, caso não seja informado
            ' Formata_Campos runs after the copy, so it sees the copied end value.
            Call Formata_Campos()

            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_VlInicial, "", ErrorIconAlignment.MiddleLeft)
            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_VlFinal, "", ErrorIconAlignment.MiddleLeft)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_VlFinal_GotFocus(sender As Object, e As EventArgs) Handles txt_VlFinal.GotFocus
        Call Procedures.ComFocus(Me, txt_VlFinal, "Valor Final de Pesquisa.", 0)
    End Sub

    Private Sub txt_VlFinal_LostFocus(sender As Object, e As EventArgs) Handles txt_VlFinal.LostFocus
        Call Procedures.SemFocus(Me, txt_VlFinal, 1)
    End Sub

    Private Sub txt_VlFinal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlFinal.KeyPress
        ' Same filtering as the start value, based on the focused box's current text.
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlFinal_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlFinal.Validating
        Try
            ' Formatting runs before the comparison so that both CDbl calls read the formatted
            ' texts.
            Call Formata_Campos()

            ' CDbl throws on text that is empty or not numeric; the Catch below reports it and no
            ' icon is set. Example: start 100 and end 50 show the error icon without cancelling
            ' the validation.
            If CDbl(txt_VlFinal.Text) < CDbl(txt_VlInicial.Text) Then
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_VlFinal, "Valor Final deve ser Maior que o Valor Inicial.", ErrorIconAlignment.MiddleLeft)
            Else
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_VlInicial, "", ErrorIconAlignment.MiddleLeft)
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_VlFinal, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

#Region " Botões de Comando "
    Private Sub frm_Impressao_Coletiva_Notas_Fiscais_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            ' Runs once when the form is first displayed, formatting the fields and then applying
            ' Habilita_Campo mode 1.
            Call Formata_Campos()
            Call Procedures.Habilita_Campo(1, Me)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            ' Closing goes through a simulated keystroke: the braces are SendKeys syntax for a
            ' named key, and the key name comes from the code in Variaveis.Cd_Sair, so the form's
            ' key handling performs the exit.
            SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Limpar_Click(sender As Object, e As EventArgs) Handles btn_Limpar.Click
        Try
            ' Resets the form with Type_Cast, then reformats the fields and checks the note series
            ' before the filial is restored.
            Call Procedures.Type_Cast(Me)

            Call Formata_Campos()
            Call Verifica_Serie_NF()

            ' The filial box is filled after the reset calls, so it ends up holding Codigo_Filial
            ' whatever those calls did to it.
            txt_Filial.Text() = Codigo_Filial

            If IsNumeric(txt_Filial.Text) Then
                ' The filial description is read by company and filial together, so the same
                ' filial code under another company is not matched.
                lbl_Filial.Text = Funcoes.Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_FILIAL", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & txt_Filial.Text & " AND CD_EMPRESA = " & Codigo_Empresa, "", "")
            End If

            ' Fields are re-enabled last, matching the state set when the form is first shown.
            Call Procedures.Habilita_Campo(1, Me)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
#End Region

#Region " Txt_Carteira "

    Private Sub txt_Carteira_GotFocus(sender As Object, e As EventArgs) Handles txt_Carteira.GotFocus
        Call Procedures.ComFocus(Me, txt_Carteira, "Código da Carteira.", 1)
    End Sub

    Private Sub txt_Carteira_LostFocus(sender As Object, e As EventArgs) Handles txt_Carteira.LostFocus
        Call Procedures.SemFocus(Me, txt_Carteira, 1)
    End Sub

    Private Sub txt_Carteira_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Carteira.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Carteira_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Carteira.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                ' The search key runs the button handler directly, passing the textbox and key
                ' arguments; the handler ignores both arguments, so this is equivalent to a click.
                Call btn_Carteira_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same lookup pattern as the entity box, but fills lbl_Carteira from the
    ''' DS_CARTEIRA column.
    ''' </summary>
    Private Sub txt_Carteira_Validating(sender As Object, e As CancelEventArgs) Handles txt_Carteira.Validating
        Try
            'Se o código não foi modificado, então sai do evento
            If txt_Carteira.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Carteira.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira."
                System.Windows.Forms.Application.DoEvents()

                Dim Rst_Carteira As New ADODB.Recordset
                With Rst_Carteira
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient 'Usar cursor do lado CLIENTE (NECESSARIO PARA USAR O METODO "RECORDCOUNT"

                    Dim Comando_Sql As String
                    ' With validarFiliaisCarteiraPagamento set, the SQL comes from
                    ' Funcoes.ValidarFiliaisCarteira and must still return DS_CARTEIRA; otherwise
                    ' only active wallets (X_ATIVO = 1) are matched.
                    If validarFiliaisCarteiraPagamento Then
                        ' CInt throws for numeric text outside the Integer range; the Catch
                        ' reports it without cancelling the validation.
                        Comando_Sql = Funcoes.ValidarFiliaisCarteira(CInt(txt_Carteira.Text), False, False)
                    Else
                        Comando_Sql = "SELECT DS_CARTEIRA FROM DBO.TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = " & txt_Carteira.Text & " AND X_ATIVO = 1"
                    End If
                    Call Procedures.Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Carteira, Comando_Sql)
                    Comando_Sql = String.Empty     'Libera a string

                    'Carrega os dados da Carteira
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Nenhuma Carteira com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' Unknown or inactive codes keep focus in the box.
                        e.Cancel = True
                    Else
                        lbl_Carteira.Text = .Fields("DS_CARTEIRA").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()     'Fecha o cursor
                End With
                Rst_Carteira = Nothing     'Libera a variável da memória
            Else
                lbl_Carteira.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Carteira_Click(sender As Object, e As EventArgs) Handles btn_Carteira.Click
        Try
            ' The "_Carteira" suffix gives this search a frm_Nome distinct from the entity and
            ' payment-method searches on the same form.
            Variaveis.frm_Nome = Me.Name & "_Carteira"

            Call Procedures.Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
#End Region

#Region " txt_FrPagto "

    Private Sub txt_FrPagto_GotFocus(sender As Object, e As EventArgs) Handles txt_FrPagto.GotFocus
        Call Procedures.ComFocus(Me, txt_FrPagto, "Código da Forma de Pagamento.", 1)
    End Sub

    Private Sub txt_FrPagto_LostFocus(sender As Object, e As EventArgs) Handles txt_FrPagto.LostFocus
        Call Procedures.SemFocus(Me, txt_FrPagto, 1)
    End Sub

    Private Sub txt_FrPagto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_FrPagto.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_FrPagto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_FrPagto.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_FrPagto_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Same lookup pattern as the wallet box, against payment methods, filling lbl_FrPagto from the
    ''' DS_FORMA_PAGAMENTO column.
    ''' </summary>
    Private Sub txt_FrPagto_Validating(sender As Object, e As CancelEventArgs) Handles txt_FrPagto.Validating
        Try
            'Se o código não foi modificado, então sai do evento
            If txt_FrPagto.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_FrPagto.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento."
                System.Windows.Forms.Application.DoEvents()

                Dim Rst_FrPagto As New ADODB.Recordset

                With Rst_FrPagto
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient 'Usar cursor do lado CLIENTE (NECESSARIO PARA USAR O METODO "RECORDCOUNT"

                    Dim Comando_Sql As String
                    ' The same flag that switches the wallet query also switches this one, so both
                    ' lookups follow one filial-validation setting.
                    If validarFiliaisCarteiraPagamento Then
                        Comando_Sql = Funcoes.ValidarFiliaisFormaPagamento(CInt(txt_FrPagto.Text), False, False)
                    Else
                        ' Without the flag, only payment methods marked active (X_ATIVO = 1) are
                        ' found.
                        Comando_Sql = "SELECT DS_FORMA_PAGAMENTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text & " AND (X_ATIVO = 1)"
                    End If
                    Call Procedures.Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_FrPagto, Comando_Sql)

                    Comando_Sql = String.Empty     'Libera a string

                    'Carrega os dados da Forma de Pagamento
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Nenhuma Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        ' A miss keeps focus here, as in the other code lookups.
                        e.Cancel = True
                    Else
                        lbl_FrPagto.Text = .Fields("DS_FORMA_PAGAMENTO").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)

                    End If
                    .Close()     'Fecha o cursor
                End With
                Rst_FrPagto = Nothing     'Libera a variável da memória
            Else
                lbl_FrPagto.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_FrPagto_Click(sender As Object, e As EventArgs) Handles btn_FrPagto.Click
        Try
            ' The "_FrPagto" suffix keeps this search's frm_Nome distinct from the wallet search,
            ' although both use frm_PesqPadrao.
            Variaveis.frm_Nome = Me.Name & "_FrPagto"

            Call Procedures.Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
#End Region

#Region " Botões de Comando "

    Private Sub btn_Abrir_LancamentoSelecionado_Click(sender As Object, e As EventArgs) Handles btn_Abrir_LancamentoSelecionado.Click
        Dim aba_Nome As String = tab_Principal.SelectedTab.Text
        ' Acts only when the selected tab's caption is exactly "Notas Fiscais" and the grid has
        ' rows; otherwise the click does nothing.
        If aba_Nome = "Notas Fiscais" Then
            If dgv_Nota.RowCount > 0 Then
                ' The entry code of the current row goes into Codigo_Pesquisado, and frm_Nome is
                ' set to "CHAMOU_CADASTRO" before the detail form opens.
                Variaveis.Codigo_Pesquisado = dgv_Nota.CurrentRow.Cells("CD_LANCAMENTO").Value
                Variaveis.frm_Nome = "CHAMOU_CADASTRO"

                ' The origin column chooses the form: "NFV" opens frm_Notas_Faturamento, and any
                ' other value opens frm_Outras_Notas.
                If dgv_Nota.CurrentRow.Cells("DS_ORIGEM_NF").Value = "NFV" Then
                    Procedures.CentraMDIFilho(frm_Principal, frm_Notas_Faturamento, 1)
                Else
                    Procedures.CentraMDIFilho(frm_Principal, frm_Outras_Notas, 1)
                End If

            End If
        End If
    End Sub

    Private Sub btn_brirCadastroDaEntidadeSelecionada_Click(sender As Object, e As EventArgs) Handles btn_brirCadastroDaEntidadeSelecionada.Click
        Dim aba_Nome As String = tab_Principal.SelectedTab.Text
        If aba_Nome = "Notas Fiscais" Then
            If dgv_Nota.RowCount > 0 Then
                ' Uses the row's CD_CLIENTE instead of the entry code, and opens frm_Clientes with
                ' mode 0 instead of 1.
                Variaveis.Codigo_Pesquisado = dgv_Nota.CurrentRow.Cells("CD_CLIENTE").Value
                Variaveis.frm_Nome = "CHAMOU_CADASTRO"

                Procedures.CentraMDIFilho(frm_Principal, frm_Clientes, 0)
            End If
        End If
    End Sub

    Private Sub btn_AbrirHistoricoResumidoDaEntidadeSelecionada_Click(sender As Object, e As EventArgs) Handles btn_AbrirHistoricoResumidoDaEntidadeSelecionada.Click
        Dim aba_Nome As String = tab_Principal.SelectedTab.Text
        If aba_Nome = "Notas Fiscais" Then
            If dgv_Nota.RowCount > 0 Then
                Variaveis.Codigo_Pesquisado = dgv_Nota.CurrentRow.Cells("CD_CLIENTE").Value
                ' Sets frm_Chamou instead of frm_Nome; this is the only place in these handlers
                ' that writes that field.
                Variaveis.frm_Chamou = Me.Name
                Procedures.CentraMDIFilho(frm_Principal, frm_Historico_Clientes_Resumido, 0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the same forms as the open-entry button, but without checking which tab is selected.
    ''' </summary>
    Private Sub dgv_Nota_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Nota.DoubleClick
        If dgv_Nota.RowCount > 0 Then
            Variaveis.Codigo_Pesquisado = dgv_Nota.CurrentRow.Cells("CD_LANCAMENTO").Value
            Variaveis.frm_Nome = "CHAMOU_CADASTRO"

            If dgv_Nota.CurrentRow.Cells("DS_ORIGEM_NF").Value = "NFV" Then
                Procedures.CentraMDIFilho(frm_Principal, frm_Notas_Faturamento, 1)
            Else
                Procedures.CentraMDIFilho(frm_Principal, frm_Outras_Notas, 1)
            End If
        End If
    End Sub

    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Try
            ' The grid is loaded only on this click; editing the filters does not reload it.
            Call Carrega_Grid_Notas()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

#End Region

End Class
