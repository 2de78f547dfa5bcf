' Validates and looks up the header fields of an invoice entry form: carrier, Carteira, payment
' method, Sintegra model, branch, and the document number, species, series, subseries and NF-e key
' boxes. Code fields share one flow. GotFocus and LostFocus hand the box to ComFocus and SemFocus,
' and KeyPress filters each keystroke. KeyDown on the lookup key calls the matching button
' handler. Validating queries the shared ADODB connection CnBanco, then fills the paired label or
' sets an error on the main form's ErrorProvider. Lookup buttons set the shared frm_Nome before
' calling Centra_Pesquisa, and caught exceptions go to Trata_Erros with the handler's name
' appended.
Imports System.ComponentModel
Imports ADODB

Partial Public Class frm_NotaFiscal_Entrada
    Inherits System.Windows.Forms.Form

#Region "Transportador"
    ''' <summary>
    ''' Checks a typed carrier code against TBL_ENTIDADES, accepting only rows flagged as carriers
    ''' that pass the branch filter. Unlike the other code fields, an empty or non-numeric entry is
    ''' not an error: it clears the label and any error and lets focus leave.
    ''' </summary>
    Private Sub txt_Transportador_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Transportador.Validating
        Try
            ' When the box holds Variaveis.txt_DescCampo, validation is skipped and both the label
            ' and the error state are left as they are.
            If txt_Transportador.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Transportador.Text) Then
                ' The status text is set and DoEvents is run so the message paints before the
                ' blocking query starts.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Transportador."
                Application.DoEvents()

                Dim RsTransportador As New Recordset
                Dim Sql As String

                With RsTransportador
                    .ActiveConnection = CnBanco
                    ' A client-side cursor is set before opening, which the RecordCount checks
                    ' below rely on for a real row count.
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' The value from Get_Filtro_Entidade_Filial is appended directly after the carrier
                ' condition, so whatever it returns becomes part of the WHERE clause.
                Sql = "SELECT CD_ENTIDADE, DS_ENTIDADE, X_ATIVO FROM DBO.TBL_ENTIDADES " &
                      "WHERE CD_ENTIDADE = " & txt_Transportador.Text & " AND X_TRANSPORTADOR = 1" & Funcoes.Get_Filtro_Entidade_Filial(Me)

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                Me.Name, 0, RsTransportador, Sql)
                ' Sql is cleared once the recordset is open. Every lookup in this file repeats
                ' this step.
                Sql = String.Empty

                With RsTransportador
                    ' No matching carrier: the error is shown and e.Cancel keeps focus in the box,
                    ' so the user cannot leave it with an unknown code. The recordset is closed
                    ' before the early exit.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador, "Nenhum Transportador com este Código",
                                      ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                        txt_Transportador.Focus()
                        .Close()
                        Exit Sub
                    End If

                    ' A carrier that exists but has X_ATIVO = 0 is rejected the same way. Any
                    ' other X_ATIVO value passes.
                    If .Fields("X_ATIVO").Value = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador, "Transportador não está ativo",
                                      ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                        txt_Transportador.Focus()
                        .Close()
                        Exit Sub

                    End If

                    lbl_Transportador.Text = .Fields("DS_ENTIDADE").Value
                    ' Calling Provider_Erro without a message clears any earlier error on the box.
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador)
                    .Close()
                End With
                RsTransportador = Nothing
            Else
                lbl_Transportador.Text = ""
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador)
            End If
        Catch ex As Exception
            ' The handler's own name is appended so the error report shows which event failed.
            Procedures.Trata_Erros(ex.Message + Constants.vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the entity lookup for the carrier field.
    ''' </summary>
    Private Sub btn_Transportador_Click(sender As Object, e As EventArgs) Handles btn_Transportador.Click
        Try
            ' frm_Nome is set before the lookup opens. Its suffix tells this field apart from the
            ' Carteira and payment method fields, which set the same shared variable with their
            ' own suffixes.
            frm_Nome = Me.Name & "_Transportador"
            Centra_Pesquisa(frm_PesqEntidades, "frm_Transportador")

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message + Constants.vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Carteira"
    Private Sub txt_Carteira_GotFocus(sender As Object, e As EventArgs) Handles txt_Carteira.GotFocus
        ' Hands the box and its prompt text to ComFocus while it has focus. SemFocus in LostFocus
        ' is the matching call.
        Call Procedures.ComFocus(Me, txt_Carteira, "Código da Carteira.")
    End Sub

    Private Sub txt_Carteira_LostFocus(sender As Object, e As EventArgs) Handles txt_Carteira.LostFocus
        Call Procedures.SemFocus(Me, txt_Carteira)
    End Sub

    Private Sub txt_Carteira_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_Carteira.KeyPress
        ' The keystroke is replaced by whatever Funcoes.Numeros returns for its character code,
        ' converted back to a Char. The same filter is used on every numeric box here.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Carteira_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Carteira.KeyDown
        Try
            ' Pressing the key held in Variaveis.Cd_Campo_Pesq opens the lookup by calling the
            ' button handler directly, so both paths behave the same.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Carteira_Click(sender, e)
            End If
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message + Constants.vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Validates the Carteira code. The query used depends on validarFiliaisCarteiraPagamento.
    ''' </summary>
    Private Sub txt_Carteira_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Carteira.Validating
        Try
            ' An empty code shows a required-field error and clears the label. e.Cancel is not
            ' set, so focus can still leave the box.
            If txt_Carteira.Text = "" Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.")
                lbl_Carteira.Text = ""
                Exit Sub
            End If

            If txt_Carteira.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Carteira.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Carteira."
                Application.DoEvents()

                Dim Rs As New Recordset
                Dim Sql As String
                With Rs
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' With the flag set, the SQL comes from Funcoes.ValidarFiliaisCarteira. Its result
                ' set must expose DS_CARTEIRA, because that field is read below. Otherwise the
                ' query admits only Carteiras that have both X_SOMENTE_COMPRA and X_ATIVO equal to
                ' 1.
                If validarFiliaisCarteiraPagamento Then
                    ' CInt throws for numeric text outside the Integer range. That exception lands
                    ' in the Catch block, and e.Cancel stays false.
                    Sql = Funcoes.ValidarFiliaisCarteira(CInt(txt_Carteira.Text), True, False)
                Else
                    Sql = "SELECT DS_CARTEIRA FROM DBO.TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = " & txt_Carteira.Text &
                          " AND (X_SOMENTE_COMPRA = 1)" &
                          " AND (X_ATIVO = 1)"
                End If

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                Me.Name, 0, Rs, Sql)
                Sql = String.Empty
                With Rs

                    ' A missing Carteira sets e.Cancel but, unlike the carrier field, leaves
                    ' lbl_Carteira unchanged. The recordset is closed on both branches.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Nenhuma Carteira com este Código.")
                        e.Cancel = True
                    Else
                        lbl_Carteira.Text = .Fields("DS_CARTEIRA").Value
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira)
                    End If
                    .Close()
                End With
                Rs = Nothing
            Else
                ' Non-numeric text clears the label and shows the required-field error without
                ' cancelling validation.
                lbl_Carteira.Text = ""
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.")
            End If
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message + Constants.vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets frm_Nome with the _Carteira suffix and opens the standard lookup for Carteiras. This
    ''' handler has no try block, so an exception here is not passed to Trata_Erros.
    ''' </summary>
    Private Sub btn_Carteira_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Carteira.Click
        frm_Nome = Me.Name & "_Carteira"
        Call Procedures.Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira")
    End Sub
#End Region

#Region "Forma de Pagamento"
    Private Sub txt_FrPagto_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_FrPagto.GotFocus
        ' Same focus handling as the other code boxes, with the payment method prompt.
        Call Procedures.ComFocus(Me, txt_FrPagto, "Código da Forma de Pagamento.")
    End Sub

    Private Sub txt_FrPagto_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_FrPagto.LostFocus
        Call Procedures.SemFocus(Me, txt_FrPagto)
    End Sub

    ''' <summary>
    ''' Restricts payment method input with the same numeric keystroke filter.
    ''' </summary>
    Private Sub txt_FrPagto_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_FrPagto.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Validates the payment method code in the same way as the Carteira code, using
    ''' ValidarFiliaisFormaPagamento or a direct query on TBL_FINANCEIRO_FORMAS_PAGAMENTO.
    ''' </summary>
    Private Sub txt_FrPagto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_FrPagto.Validating
        Try
            ' An empty code shows the error but, unlike Carteira, leaves lbl_FrPagto as it was.
            If txt_FrPagto.Text = "" Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.")
                Exit Sub
            End If

            If txt_FrPagto.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_FrPagto.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento."
                Application.DoEvents()

                Dim Rs As New Recordset
                Dim Sql As String
                With Rs
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                If validarFiliaisCarteiraPagamento Then
                    ' Under the branch flag the builder must return a result set with
                    ' DS_FORMA_PAGAMENTO, because that field is read below.
                    Sql = Funcoes.ValidarFiliaisFormaPagamento(CInt(txt_FrPagto.Text), False, True)
                Else
                    Sql = "SELECT DS_FORMA_PAGAMENTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text &
                          " AND (X_SOMENTE_COMPRA = 1)" &
                          " AND (X_ATIVO = 1)"
                End If

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                Me.Name, 0, Rs, Sql)
                Sql = String.Empty
                With Rs

                    ' Not found: e.Cancel keeps focus in the box. Found: the description goes to
                    ' lbl_FrPagto and the error is cleared.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Nenhuma Forma de Pagamento com este Código")
                        e.Cancel = True
                    Else
                        lbl_FrPagto.Text = .Fields("DS_FORMA_PAGAMENTO").Value
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto)
                    End If
                    .Close()
                End With
            Else
                ' Non-numeric text clears the label and shows the required-field error, without
                ' cancelling.
                lbl_FrPagto.Text = ""
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.")
            End If
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message + Constants.vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets frm_Nome with the _FrPagto suffix and opens the standard lookup for payment methods.
    ''' </summary>
    Private Sub btn_FrPagto_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_FrPagto.Click
        Try
            frm_Nome = Me.Name & "_FrPagto"
            Call Procedures.Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento")
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message + Constants.vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Sintegra"
    Private Sub txt_Sintegra_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Sintegra.GotFocus
        ' Same focus handling, with the Sintegra prompt.
        Call Procedures.ComFocus(Me, txt_Sintegra, "Código do Sintegra.")
    End Sub

    Private Sub txt_Sintegra_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Sintegra.LostFocus
        Call Procedures.SemFocus(Me, txt_Sintegra)
    End Sub

    Private Sub txt_Sintegra_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txt_Sintegra.KeyDown
        Try
            ' The lookup key opens the Sintegra search through its button handler.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Sintegra_Click(sender, e)
            End If
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message + Constants.vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Sintegra_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_Sintegra.KeyPress
        ' Restricts Sintegra input with the same numeric keystroke filter.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Looks up the Sintegra document model, then changes which related controls are enabled based
    ''' on the code.
    ''' </summary>
    Private Sub txt_Sintegra_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Sintegra.Validating
        Try
            If txt_Sintegra.Text = "" Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Sintegra, "Código do Sintegra é Obrigatório.")
                Exit Sub
            End If

            If txt_Sintegra.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            ' A non-numeric code never reaches the enabling logic below. It only clears the label
            ' and shows the error.
            If IsNumeric(txt_Sintegra.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Modelo Sintegra."
                Application.DoEvents()

                Dim Rs As New Recordset
                Dim Sql As String
                With Rs
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' The query has no active or branch filter: any row in TBL_SINTEGRA_DOCUMENTOS
                ' with this code is accepted.
                Sql = "SELECT DS_SINTEGRA FROM DBO.TBL_SINTEGRA_DOCUMENTOS WHERE CD_SINTEGRA = " & txt_Sintegra.Text

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                Me.Name, 0, Rs, Sql)
                Sql = String.Empty
                With Rs
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Sintegra, "Nenhum Sintegra com este Código")
                        e.Cancel = True

                    Else
                        lbl_Sintegra.Text = .Fields("DS_SINTEGRA").Value
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Sintegra)

                        ' Runs before the NF-e and freight button changes, so if it touches those
                        ' controls, the assignments below take effect last.
                        ControlarCamposHabilitadosSintegraSped(True)

                        ' For codes outside 7, 8, 9, 10, 11 and 57, the NF-e key box is enabled
                        ' only when the code equals 55: code 55 enables it and code 1 disables it.
                        ' For a listed code such as 8, txt_NFE keeps whatever state it already
                        ' had.
                        If Not Funcoes.Contains(txt_Sintegra.Text, New Long() {7, 8, 9, 10, 11, 57}) Then
                            txt_NFE.Enabled = (txt_Sintegra.Text = 55)

                        End If

                        ' The text is compared with numeric cases, so a value such as "08" also
                        ' matches 8. Only 8 and 57 enable the freight document button; every other
                        ' code disables it.
                        Select Case txt_Sintegra.Text
                            Case 8, 57
                                btn_NF_Conhecimento_Frete.Enabled = True
                            Case Else
                                btn_NF_Conhecimento_Frete.Enabled = False
                        End Select
                    End If
                    .Close()
                End With
                Rs = Nothing
            Else
                lbl_Sintegra.Text = ""
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Sintegra, "Código do Sintegra é Obrigatório.")
            End If
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message + Constants.vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the Sintegra search. Unlike the other lookups, it sets frm_Nome to the bare form name
    ''' and passes no second argument.
    ''' </summary>
    Private Sub btn_Sintegra_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Sintegra.Click
        Try
            Variaveis.frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqSintegra)

            ' The freight button state is taken from txt_Sintegra.Text as it stands after
            ' Centra_Pesquisa returns. It follows the same 8 and 57 rule as Validating.
            Select Case txt_Sintegra.Text
                Case 8, 57
                    btn_NF_Conhecimento_Frete.Enabled = True
                Case Else
                    btn_NF_Conhecimento_Frete.Enabled = False
            End Select

            ' The other dependent controls are re-enabled only when the search reports that a
            ' record was chosen, so a cancelled search leaves them unchanged.
            If Variaveis.SelecionouRegistroPesquisa Then
                ControlarCamposHabilitadosSintegraSped(True)

            End If
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message + Constants.vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Filial"

    Private Sub txt_Filial_GotFocus(sender As Object, e As EventArgs) Handles txt_Filial.GotFocus
        ' Same focus handling, with the branch prompt.
        Call Procedures.ComFocus(Me, txt_Filial, "Código da Filial.")
    End Sub

    Private Sub txt_Filial_LostFocus(sender As Object, e As EventArgs) Handles txt_Filial.LostFocus
        Call Procedures.SemFocus(Me, txt_Filial)
    End Sub

    Private Sub txt_Filial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Filial.KeyPress
        ' Restricts branch input with the same numeric keystroke filter.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Filial_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Filial.KeyDown
        Try
            ' The lookup key opens the branch search through btn_Filial_Click.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Filial_Click(sender, e)
            End If
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message + Constants.vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Validates the branch code within the current company.
    ''' </summary>
    Private Sub txt_Filial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Filial.Validating

        Try
            ' An empty branch shows the required error without cancelling and leaves lbl_Filial
            ' unchanged.
            If txt_Filial.Text = "" Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.")
                Exit Sub
            End If

            If txt_Filial.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Filial.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                Application.DoEvents()
                Dim Rs As New Recordset
                Dim Sql As String
                With Rs
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' Filtering on CD_EMPRESA = Codigo_Empresa makes a branch code that exists only
                ' under another company count as not found.
                Sql = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & txt_Filial.Text & " AND CD_EMPRESA = " & Codigo_Empresa

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                Me.Name, 0, Rs, Sql)
                Sql = String.Empty
                With Rs

                    ' Not found keeps focus in the box through e.Cancel. Found fills lbl_Filial
                    ' and clears the error.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Nenhuma Filial com este Código")
                        e.Cancel = True
                    Else
                        lbl_Filial.Text = .Fields("DS_FILIAL").Value
                        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Filial)
                    End If
                    .Close()
                End With
                Rs = Nothing
            Else
                ' Non-numeric text clears the label and shows the required-field error.
                lbl_Filial.Text = ""
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.")
            End If

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message + Constants.vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "Documento"
    Private Sub txt_Documento_GotFocus(sender As Object, e As EventArgs) Handles txt_Documento.GotFocus
        ' The document number box passes False as a fourth argument to ComFocus, as the species,
        ' series, subseries and NF-e boxes also do.
        Call Procedures.ComFocus(Me, txt_Documento, "Número do Documento fiscal.", False)
    End Sub

    Private Sub txt_Documento_LostFocus(sender As Object, e As EventArgs) Handles txt_Documento.LostFocus
        Call Procedures.SemFocus(Me, txt_Documento)
    End Sub


    Private Sub txt_Documento_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_Documento.KeyPress
        ' Restricts the document number to the numeric keystroke filter. It has no Validating
        ' handler here.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
#End Region

#Region "Espécie"
    Private Sub txt_Especie_GotFocus(sender As Object, e As EventArgs) Handles txt_Especie.GotFocus
        Call Procedures.ComFocus(Me, txt_Especie, "Espécie do Documento Fiscal.", False)
    End Sub

    Private Sub txt_Especie_LostFocus(sender As Object, e As EventArgs) Handles txt_Especie.LostFocus
        Call Procedures.SemFocus(Me, txt_Especie)
    End Sub

    Private Sub txt_Especie_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_Especie.KeyPress
        ' Species uses Funcoes.Letras, which works on the Char itself and not on its character
        ' code as the numeric filter does.
        e.KeyChar = Funcoes.Letras(e.KeyChar)
    End Sub
#End Region

#Region "Serie"
    Private Sub txt_Serie_GotFocus(sender As Object, e As EventArgs) Handles txt_Serie.GotFocus
        Call Procedures.ComFocus(Me, txt_Serie, "Série do Documento Fiscal.", False)
    End Sub

    Private Sub txt_Serie_LostFocus(sender As Object, e As EventArgs) Handles txt_Serie.LostFocus
        Call Procedures.SemFocus(Me, txt_Serie)
    End Sub

    Private Sub txt_Serie_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_Serie.KeyPress
        ' Series input goes through the same Letras filter as species and subseries.
        e.KeyChar = Funcoes.Letras(e.KeyChar)
    End Sub

    ''' <summary>
    ''' Validates the series. It is the only handler in this group that also runs the duplicate
    ''' check.
    ''' </summary>
    Private Sub txt_Serie_Validating(sender As Object, e As CancelEventArgs) Handles txt_Serie.Validating
        Try

            ' Verif_Duplicidade runs before the txt_DescCampo check, so it also runs when the box
            ' holds that value.
            Call Verif_Duplicidade()

            If txt_Serie.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If
            ' A blank or space-only series shows the error, but e.Cancel is never set, so focus
            ' can still leave the box.
            If Trim(txt_Serie.Text) = "" Then
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Serie, "A Série da Nota Fiscal é Obrigatório.")
            Else
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Serie)
            End If

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message + Constants.vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "SubSerie"
    Private Sub txt_SubSerie_GotFocus(sender As Object, e As EventArgs) Handles txt_SubSerie.GotFocus
        Call Procedures.ComFocus(Me, txt_SubSerie, "SubSérie do Documento Fiscal.", False)
    End Sub

    Private Sub txt_SubSerie_LostFocus(sender As Object, e As EventArgs) Handles txt_SubSerie.LostFocus
        Call Procedures.SemFocus(Me, txt_SubSerie)
    End Sub

    Private Sub txt_SubSerie_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_SubSerie.KeyPress
        ' Subseries uses the Letras filter and has no validation handler.
        e.KeyChar = Funcoes.Letras(e.KeyChar)
    End Sub
#End Region

#Region "NFE"
    Private Sub txt_NFE_GotFocus(sender As Object, e As EventArgs) Handles txt_NFE.GotFocus
        ' NF-e key box. Whether it is enabled is set by the Sintegra validation above.
        Call Procedures.ComFocus(Me, txt_NFE, "Número da Chave da NF-e.", False)
    End Sub

    Private Sub txt_NFE_LostFocus(sender As Object, e As EventArgs) Handles txt_NFE.LostFocus
        Call Procedures.SemFocus(Me, txt_NFE)
    End Sub

    Private Sub txt_NFE_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NFE.KeyPress
        ' Restricts NF-e key input with the same numeric keystroke filter. No length or format
        ' check is made here.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

#End Region
End Class
