' Event handlers for a daily financial entries form: they prompt to save on close, check entity
' and branch codes against the database, filter keystrokes, and keep the entry and exit amounts
' and their accounting accounts consistent. The Validating handlers set or clear messages on the
' shared frm_Principal.ErrorProvider. FormClosing then asks Verifica_ErrorProvider whether closing
' must be cancelled, so errors left by validation can keep the form open. Lookups read ADODB
' recordsets over CnBanco, filtered by Codigo_Empresa. Search forms are opened only after frm_Nome
' (or frm_Chamou) is set to this form's name.
#Region "Imports"

Imports System.ComponentModel
Imports ADODB

#End Region

Partial Public Class frm_Financeiro_Lancamentos_Diarios
    Inherits System.Windows.Forms.Form

#Region "Variaveis"

#End Region

#Region "Controles do Formulário"

#End Region

#Region "Formulário"

    ''' <summary>
    ''' Runs only for users whose X_Alterar permission is true; for others the form closes with no
    ''' prompt or error check. A disabled btn_Editar is treated as a record still being edited,
    ''' which is what triggers the save prompt.
    ''' </summary>
    Private Sub frm_Financeiro_Lancamentos_Diarios_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        Try

            If TbPermissoes.Fields("X_Alterar").Value = True Then

                If Not btn_Editar.Enabled Then

                    Select Case MsgBox(Text & " não salvo." & vbCr & "Salvar Registro?", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)

                        Case MsgBoxResult.Cancel
                            ' Cancel keeps the form open and exits before the error-provider
                            ' check, leaving e.Cancel as True.
                            e.Cancel = True
                            Exit Sub

                        Case MsgBoxResult.Yes
                            ' After saving, control falls through to the error-provider check
                            ' below, which can still block the close if Gravar left errors set.
                            Call Gravar(0)

                        Case MsgBoxResult.No

                            ' Clearing the shared provider here means the later
                            ' Verifica_ErrorProvider check normally finds no errors, so choosing
                            ' No lets the form close.
                            frm_Principal.ErrorProvider.Clear()

                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                MyBase.Dispose()
                            End If

                    End Select

                End If

                ' Overwrites e.Cancel after the Yes, No or no-prompt paths, so the error state
                ' alone decides whether the form closes.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "Controles"

#Region "Entidade"

    ''' <summary>
    ''' Pressing the key held in Cd_Campo_Pesq opens the same search as the button. The KeyEventArgs
    ''' is passed on as plain EventArgs.
    ''' </summary>
    Private Sub txt_Entidade_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Entidade.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Entidade_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Accepts either an entity code or a CPF/CNPJ number and rewrites the box to the entity code.
    ''' Non-numeric text opens the search form instead of querying.
    ''' </summary>
    Private Sub txt_Entidade_Validating(sender As Object, e As CancelEventArgs) Handles txt_Entidade.Validating

        Try

            ' An empty code is flagged and the label cleared, but e.Cancel stays False, so focus
            ' may still leave the box.
            If txt_Entidade.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "O Código da Entidade é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Entidade.Text = ""
                Exit Sub
            End If

            ' Text equal to txt_DescCampo skips all validation and leaves the label and error
            ' state untouched.
            If txt_Entidade.Text = txt_DescCampo Then
                Exit Sub
            End If

            'Verifica se o Campo é Numérico
            If IsNumeric(txt_Entidade.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Entidade."

                ' DoEvents lets the status-bar text repaint before the query blocks the UI thread.
                System.Windows.Forms.Application.DoEvents()

                Dim Tb1 As New Recordset
                Dim SQL As String
                Dim Tb2 As Recordset

                ' Tb1 and Tb2 refer to the same Recordset object. Abrir_RecordSet opens it through
                ' Tb1 and the results are read through Tb2.
                Tb2 = Tb1

                With Tb2

                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The typed text is matched both as a numeric code and as a cleaned CPF/CNPJ,
                    ' and only active entities are returned. For input 123 the clause reads
                    ' (CD_ENTIDADE = 123 OR DBO.LIMPAR_CNPJ_ALFANUMERICO(NR_CPFCNPJ) = '123'),
                    ' followed by whatever Get_Filtro_Entidade_Filial returns and AND X_ATIVO = 1.
                    SQL = String.Format("SELECT CD_ENTIDADE, DS_ENTIDADE, DS_CIDADE, DS_UF, ISNULL(NR_IE,'') AS NR_IE, NR_CPFCNPJ, DS_OBS " &
                                        "FROM DBO.SEL_ENTIDADES " &
                                        "WHERE (CD_ENTIDADE = {0} OR DBO.LIMPAR_CNPJ_ALFANUMERICO(NR_CPFCNPJ) = '{1}') {2} AND X_ATIVO = 1",
                                        txt_Entidade.Text, txt_Entidade.Text, Get_Filtro_Entidade_Filial(Me))

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb1, SQL)

                    SQL = ""

                    ' With no match, e.Cancel keeps focus in the box until a valid code or
                    ' CPF/CNPJ is entered.
                    If Tb2.RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else

                        ' When a CPF/CNPJ was typed, this replaces it with the matching entity
                        ' code. If several rows match, only the first row's values are used.
                        txt_Entidade.Text = Tb2.Fields("CD_ENTIDADE").Value

                        lbl_Entidade.Text = Tb2.Fields("DS_ENTIDADE").Value & "  CNPJ: " & Tb2.Fields("NR_CPFCNPJ").Value &
                             "  INSC. ESTADUAL: " & Tb2.Fields("NR_IE").Value & "  -  " &
                             Tb2.Fields("DS_CIDADE").Value & "/" & Tb2.Fields("DS_UF").Value

                        ' Passing an empty message clears this control's entry on the shared error
                        ' provider.
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "", ErrorIconAlignment.MiddleLeft)

                        Call ExibirMensagemObservacaoEntidade(txt_Entidade.Text)

                    End If

                    .Close()

                End With

                Tb1 = Nothing
                Tb2 = Nothing

            Else

                If txt_Entidade.Text <> "" Then

                    frm_Nome = Me.Name

                    ' The search form is shown with frm_Nome already set to this form's name.
                    ' After it returns, the box is checked again to see whether a code was filled
                    ' in.
                    Call Centra_Pesquisa(frm_PesqEntidades, "frm_Fornecedor", False, False)

                    'Verifica se o Campo é Numérico
                    If Not IsNumeric(txt_Entidade.Text) Then

                        ' If the search left non-numeric text, the box and label are cleared and
                        ' the field is flagged, but validation is not cancelled.
                        txt_Entidade.Text = ""
                        lbl_Entidade.Text = ""

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Código da Entidade é Obrigatório.", ErrorIconAlignment.MiddleLeft)

                    End If

                    ' Called whether or not the search produced a code, so it may receive an empty
                    ' string.
                    Call ExibirMensagemObservacaoEntidade(txt_Entidade.Text)

                Else

                    lbl_Entidade.Text = ""

                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Código da Entidade é Obrigatório.", ErrorIconAlignment.MiddleLeft)

                End If

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Entidade_Click(sender As Object, e As EventArgs) Handles btn_Entidade.Click

        frm_Nome = Me.Name

        Call Centra_Pesquisa(frm_PesqEntidades, "frm_Fornecedor", False, False)

        ' The entity note is shown only when the search reports a selected record, so a cancelled
        ' search leaves no extra message.
        If SelecionouRegistroPesquisa Then
            Call ExibirMensagemObservacaoEntidade(txt_Entidade.Text)
        End If

    End Sub

#End Region

#Region "Filial"

    Private Sub txt_Filial_GotFocus(sender As Object, e As EventArgs) Handles txt_Filial.GotFocus
        Call ComFocus(Me, txt_Filial, "Código da Filial.", 1)
    End Sub

    Private Sub txt_Filial_LostFocus(sender As Object, e As EventArgs) Handles txt_Filial.LostFocus
        Call SemFocus(Me, txt_Filial, 1)
    End Sub

    Private Sub txt_Filial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Filial.KeyPress
        ' Every keystroke goes through Numeros, and the character it returns replaces the one
        ' typed.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Filial_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Filial.KeyDown

        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Filial_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Checks the branch code against TBL_EMPRESAS_FILIAIS for the current company and shows its
    ''' name in lbl_Filial.
    ''' </summary>
    Private Sub txt_Filial_Validating(sender As Object, e As CancelEventArgs) Handles txt_Filial.Validating

        Try

            ' Empty input is flagged without cancelling and without clearing lbl_Filial, so a
            ' previous branch name can stay on screen.
            If txt_Filial.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            If txt_Filial.Text = txt_DescCampo Then
                Exit Sub
            End If

            'Verifica se o Campo é Numérico
            If IsNumeric(txt_Filial.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."

                System.Windows.Forms.Application.DoEvents()

                Dim Tb1 As New Recordset
                Dim SQL As String
                Dim Tb2 As Recordset
                Tb2 = Tb1

                With Tb2

                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' For code 2 the query is SELECT DS_FILIAL ... WHERE CD_FILIAL = 2 AND
                    ' CD_EMPRESA = Codigo_Empresa, so branches of other companies never match.
                    SQL = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & txt_Filial.Text & " AND CD_EMPRESA = " & Codigo_Empresa

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb1, SQL)

                    SQL = ""

                    If Tb2.RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)
                        ' An unknown branch code cancels validation and keeps focus here.
                        e.Cancel = True
                    Else
                        lbl_Filial.Text = Tb2.Fields("DS_FILIAL").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()

                End With

                Tb1 = Nothing
                Tb2 = Nothing

            Else
                ' Non-numeric text clears the name and flags the field but does not cancel, so
                ' focus may move on.
                lbl_Filial.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Filial_Click(sender As Object, e As EventArgs) Handles btn_Filial.Click

        frm_Nome = Me.Name

        ' Opens the branch search with frm_Nome set, the same pattern used for the entity search.
        Call Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)

    End Sub

#End Region

#Region "Documento"

    Private Sub txt_Documento_GotFocus(sender As Object, e As EventArgs) Handles txt_Documento.GotFocus
        Call ComFocus(Me, txt_Documento, "Número do Documento.", 0)
    End Sub

    Private Sub txt_Documento_LostFocus(sender As Object, e As EventArgs) Handles txt_Documento.LostFocus
        Call SemFocus(Me, txt_Documento, 1)
    End Sub

    Private Sub txt_Documento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Documento.KeyPress
        ' Document numbers accept only what Numeros lets through.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

#End Region

#Region "NrCheque"

    Private Sub txt_NrCheque_GotFocus(sender As Object, e As EventArgs) Handles txt_NrCheque.GotFocus
        Call ComFocus(Me, txt_NrCheque, "Número do Cheque.", 0)
    End Sub

    Private Sub txt_NrCheque_LostFocus(sender As Object, e As EventArgs) Handles txt_NrCheque.LostFocus
        Call SemFocus(Me, txt_NrCheque, 1)
    End Sub

    Private Sub txt_NrCheque_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrCheque.KeyPress
        ' Cheque numbers use the same Numeros filter as the document field.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

#End Region

#Region "Data de Lançamento"

    Private Sub txt_DtLancamento_GotFocus(sender As Object, e As EventArgs) Handles txt_DtLancamento.GotFocus

        Try
            Call ComFocus(Me, txt_DtLancamento, "Data de Lançamento.", 0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_DtLancamento_LostFocus(sender As Object, e As EventArgs) Handles txt_DtLancamento.LostFocus
        Call SemFocus(Me, txt_DtLancamento, 1)
    End Sub

    Private Sub txt_DtLancamento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtLancamento.KeyPress
        ' Date characters are filtered by Numeros. Format_Data later checks and formats the full
        ' text.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtLancamento_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtLancamento.Validating

        Try

            ' An empty date is flagged but not cancelled. Whitespace-only text passes this test,
            ' then fails the Trim test below, so it is neither flagged nor formatted.
            If txt_DtLancamento.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtLancamento, "A Data de Lançamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            'Verifica a Troca de Valores para o Tipo Data
            If Trim(txt_DtLancamento.Text) <> "" Then
                ' Format_Data receives the control itself as well as its text. Cancellation
                ' happens only when it returns False.
                If Not Format_Data(txt_DtLancamento, txt_DtLancamento.Text) Then
                    e.Cancel = True
                End If
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "Valor de Entrada"

    Private Sub txt_VlEntrada_GotFocus(sender As Object, e As EventArgs) Handles txt_VlEntrada.GotFocus
        Call ComFocus(Me, txt_VlEntrada, "Valor de Entrada.", 0)
    End Sub

    Private Sub txt_VlEntrada_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlEntrada.KeyPress
        ' Me.ActiveControl is this box while it has focus, so NumerosD sees the current text along
        ' with the new key when deciding the returned character.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlEntrada_LostFocus(sender As Object, e As EventArgs) Handles txt_VlEntrada.LostFocus
        Call SemFocus(Me, txt_VlEntrada, 1)
    End Sub

    ''' <summary>
    ''' A positive entry amount fills the entry accounting account from the managerial account and
    ''' forces the exit amount to zero, so only one side of the entry holds a value.
    ''' </summary>
    Private Sub txt_VlEntrada_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlEntrada.Validating

        Try

            If txt_VlEntrada.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' Formata_Campos runs before CDbl so the conversion reads formatted text. Non-numeric
            ' text makes CDbl throw, which reaches Trata_Erros and skips the error-clear below.
            Call Formata_Campos()

            If CDbl(txt_VlEntrada.Text) > 0 Then

                If IsNumeric(txt_Conta_Gerencial.Text) Then

                    ' Looks up CD_CONTA_CTB for the managerial account in the current company.
                    ' With account 30 the filter is CD_CONTA_GERENCIAL = 30 AND CD_EMPRESA =
                    ' Codigo_Empresa.
                    Dim Conta_Contabil As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_CONTA_CTB", "TBL_CONTABIL_PLANO_CONTAS_GERENCIAL", "CD_CONTA_GERENCIAL = " & txt_Conta_Gerencial.Text & " AND CD_EMPRESA = " & Codigo_Empresa, "", "")

                    If IsNumeric(Conta_Contabil) Then
                        ' txt_DescCampo is cleared first, then the entry account validator runs
                        ' with this event's args, so a cancel it sets also cancels this field's
                        ' validation.
                        txt_DescCampo = ""
                        txt_Conta_Contabil_Entrada.Text = Conta_Contabil
                        Call txt_Conta_Contabil_Entrada_Validating(Me, e)
                    End If

                End If

                ' For example, entering 150,00 here sets the exit amount to "0,00". A zero or
                ' negative entry leaves the exit amount and both accounts unchanged.
                txt_VlSaida.Text = "0,00"

            End If

            Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlEntrada, "", ErrorIconAlignment.MiddleLeft)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "Valor de Saída"

    Private Sub txt_VlSaida_GotFocus(sender As Object, e As EventArgs) Handles txt_VlSaida.GotFocus

        Try
            Call ComFocus(Me, txt_VlSaida, "Valor de Saída.", 0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_VlSaida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlSaida.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlSaida_LostFocus(sender As Object, e As EventArgs) Handles txt_VlSaida.LostFocus

        Try
            Call SemFocus(Me, txt_VlSaida, 1)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Mirrors the entry-amount handler: a positive exit fills the exit accounting account and
    ''' zeroes the entry amount.
    ''' </summary>
    Private Sub txt_VlSaida_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlSaida.Validating

        Try

            If txt_VlSaida.Text = txt_DescCampo Then
                Exit Sub
            End If

            Call Formata_Campos()

            If CDbl(txt_VlSaida.Text) > 0 Then

                If IsNumeric(txt_Conta_Gerencial.Text) Then

                    ' Uses the same managerial-to-accounting lookup as the entry side, but the
                    ' result goes to the exit account box.
                    Dim Conta_Contabil As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_CONTA_CTB", "TBL_CONTABIL_PLANO_CONTAS_GERENCIAL", "CD_CONTA_GERENCIAL = " & txt_Conta_Gerencial.Text & " AND CD_EMPRESA = " & Codigo_Empresa, "", "")

                    If IsNumeric(Conta_Contabil) Then
                        txt_DescCampo = ""
                        txt_Conta_Contabil_Saida.Text = Conta_Contabil
                        Call txt_Conta_Contabil_Saida_Validating(Me, e)
                    End If

                End If

                ' Zeroing the entry side keeps at most one of the two amounts positive after each
                ' validation.
                txt_VlEntrada.Text = "0,00"

            End If

            Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlSaida, "", ErrorIconAlignment.MiddleLeft)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "Observações"

    ''' <summary>
    ''' Enter in the observations box acts as a save shortcut and can then open the cost breakdown
    ''' form.
    ''' </summary>
    Private Sub txt_OBS_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_OBS.KeyDown

        Try

            If e.KeyCode = Keys.Return Then

                ' Suppressing the key stops Enter from adding a line break to the observations
                ' text.
                e.SuppressKeyPress = True

                ' A non-numeric lbl_Cod is taken as a record not yet saved, so the user confirms
                ' and Gravar creates it.
                If Not IsNumeric(lbl_Cod.Text) Then

                    If MsgBox("Confirma Lançamento?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If

                    ' If the user declined or the save did not produce a numeric code, the handler
                    ' stops before the breakdown form can open.
                    If Not IsNumeric(lbl_Cod.Text) Then
                        Exit Sub
                    End If

                Else

                    ' For a saved record, the save prompt appears only for users allowed to alter
                    ' records and only while btn_Editar is disabled.
                    If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                        If Not btn_Editar.Enabled Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Call Gravar(0)
                            End If
                        End If
                    End If

                End If

                ' The company flag X_DESDOBRA_PLANO_GERENCIAL_BAIXAS is read through CBool, so a
                ' value that cannot convert throws into Trata_Erros. For a saved record, this step
                ' runs even when the user declined to save.
                If CBool(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_DESDOBRA_PLANO_GERENCIAL_BAIXAS", "TBL_EMPRESAS", "CD_EMPRESA = " & Codigo_Empresa, "", "")) Then
                    ' frm_Chamou is set before Centra_Detalhamento opens frm_Custos_Desdobramentos
                    ' with argument 0.
                    frm_Chamou = Me.Name
                    Call Centra_Detalhamento(frm_Custos_Desdobramentos, 0)
                End If

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_OBS_GotFocus(sender As Object, e As EventArgs) Handles txt_OBS.GotFocus
        Call ComFocus(Me, txt_OBS, "Observações Gerais.", 0)
    End Sub

    Private Sub txt_OBS_LostFocus(sender As Object, e As EventArgs) Handles txt_OBS.LostFocus

        Try
            Call SemFocus(Me, txt_OBS, 1)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "Referente"

    Private Sub txt_Referente_GotFocus(sender As Object, e As EventArgs) Handles txt_Referente.GotFocus
        Call ComFocus(Me, txt_Referente, "Informações de Referência do Lançamento.", 0)
    End Sub

    Private Sub txt_Referente_LostFocus(sender As Object, e As EventArgs) Handles txt_Referente.LostFocus
        Call SemFocus(Me, txt_Referente, 1)
    End Sub

    Private Sub txt_Referente_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Referente.KeyPress
        ' Reference text is filtered through Letras with True, and the returned value is converted
        ' back to a single character.
        e.KeyChar = CChar(Letras(e.KeyChar, True))
    End Sub

#End Region

#Region "Conta Corrente"

    Private Sub txt_Conta_Corrente_GotFocus(sender As Object, e As EventArgs) Handles txt_Conta_Corrente.GotFocus
        Call ComFocus(Me, txt_Conta_Corrente, "Código da Conta Corrente.", 1)
    End Sub

    Private Sub txt_Conta_Corrente_LostFocus(sender As Object, e As EventArgs) Handles txt_Conta_Corrente.LostFocus
        Call SemFocus(Me, txt_Conta_Corrente, 1)
    End Sub

    Private Sub txt_Conta_Corrente_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Conta_Corrente.KeyPress
        ' The current-account code uses the Letras filter, not Numeros, so it is not limited to
        ' digits as the branch code is.
        e.KeyChar = CChar(Letras(e.KeyChar, True))
    End Sub

    Private Sub txt_Conta_Corrente_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Conta_Corrente.KeyDown

        Try

            ' The search key reuses btn_Conta_Corrente_Click, matching the entity and branch
            ' fields.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Conta_Corrente_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#End Region

End Class
