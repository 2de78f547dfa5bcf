' Validates and fills in individual fields of the company settings held on this form. The fields
' are a TEF fee ledger account and its history code, a bar code prefix, five expense and provision
' percentages, an entity link, a cost centre and a managerial account. Most text boxes follow one
' cycle: GotFocus and LostFocus call ComFocus and SemFocus, KeyPress filters keys through Numeros
' or NumerosD, and Validating either looks the code up and shows its description in a label or
' reformats the value. The search key Cd_Campo_Pesq and the matching button open a search form
' through Centra_Pesquisa after the global frm_Nome is set. Status text on frm_Principal marks
' each slower step.
Imports ADODB
Imports CrystalDecisions
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.ComponentModel
Imports System.Runtime.Serialization.Formatters.Binary

Partial Public Class frm_Empresa

#Region "Tarifas TEF TRI"

    ''' <summary>
    ''' Looks up the typed ledger account for the TEF fee. A numeric code is searched in
    ''' TBL_CONTABIL_PLANO_CONTAS for the current company (Codigo_Empresa) with X_TIPO = 0. A hit
    ''' copies DS_CONTA into the label; a miss flags the box and cancels validation. Non-numeric
    ''' text, including an empty box, clears the label and the error and lets focus leave.
    ''' </summary>
    Private Sub txt_Conta_Contabil_Tarifa_TEF_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Contabil_Tarifa_TEF.Validating
        Try
            ' Text equal to txt_DescCampo skips all checking, leaving the label and the error icon
            ' as they were.
            If txt_Conta_Contabil_Tarifa_TEF.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Conta_Contabil_Tarifa_TEF.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tarifa TEF."
                ' DoEvents lets the status bar repaint with the waiting message before the query
                ' blocks the UI thread.
                Application.DoEvents()

                Dim rst_Pesq As New ADODB.Recordset
                Dim vsSql As String
                With rst_Pesq
                    .ActiveConnection = CnBanco
                    ' A client-side cursor is what makes RecordCount below report the real row
                    ' count; with a server cursor ADO can return -1, which would not take the
                    ' not-found branch.
                    .CursorLocation = CursorLocationEnum.adUseClient

                    vsSql = "SELECT DS_CONTA FROM DBO.TBL_CONTABIL_PLANO_CONTAS" & _
                            " WHERE CD_CONTA = " & txt_Conta_Contabil_Tarifa_TEF.Text & _
                            " AND CD_EMPRESA = " & Codigo_Empresa & " AND X_TIPO = 0"
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst_Pesq, vsSql)
                    vsSql = ""
                    ' Zero rows means the code does not exist for this company with X_TIPO = 0; an
                    ' account code present only under another company still fails here.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil_Tarifa_TEF, "Nenhuma Registro com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        ' Cancelling the Validating event keeps focus in the text box until a
                        ' valid code is typed or the digits are removed.
                        e.Cancel = True
                    Else
                        ' DS_CONTA of the first matched row goes to the label, and it must be read
                        ' before the recordset is closed below.
                        lbl_Conta_Contabil_Tarifa_TEF.Text = .Fields("DS_CONTA").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil_Tarifa_TEF, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                rst_Pesq = Nothing
                frm_Principal.st_Status.Text = "Pronto."
            Else
                lbl_Conta_Contabil_Tarifa_TEF.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Contabil_Tarifa_TEF, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            ' Any exception, including a database error raised by the query, goes to Trata_Erros
            ' with this handler's name; e.Cancel is not set on that path, so focus may leave the
            ' box.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Conta_Contabil_Tarifa_TEF_Click(sender As Object, e As System.EventArgs) Handles btn_Conta_Contabil_Tarifa_TEF.Click
        Try
            ' frm_Nome is assigned before the search form opens. Its value here is the form name
            ' followed by "Pesq_Tarifa_TEF" with no leading underscore, unlike the other lookups
            ' in this file, so any code matching on it must use this exact string.
            frm_Nome = Me.Name & "Pesq_Tarifa_TEF"
            Call Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Historico_Tarifa_TEF_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Historico_Tarifa_TEF.GotFocus
        Call ComFocus(Me, txt_Historico_Tarifa_TEF, "Código do Histórico Tarifa TEF.", 0)
    End Sub

    Private Sub txt_Historico_Tarifa_TEF_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Historico_Tarifa_TEF.LostFocus
        Call SemFocus(Me, txt_Historico_Tarifa_TEF, 1)
    End Sub

    ''' <summary>
    ''' Pressing the Cd_Campo_Pesq key in the history box runs the search button handler directly,
    ''' passing on this handler's own sender and key arguments.
    ''' </summary>
    Private Sub txt_Historico_Tarifa_TEF_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Historico_Tarifa_TEF.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Historico_Tarifa_TEF_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Historico_Tarifa_TEF_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Historico_Tarifa_TEF.KeyPress
        ' Each keystroke is replaced by the character whose code Numeros returns for the typed
        ' one, so that function decides which keys reach the box.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Same pattern as the ledger account check, but against TBL_CONTABIL_HISTORICO. Rows are
    ''' filtered only by X_ATIVO = 1; the query has no CD_EMPRESA condition, unlike the account
    ''' lookup.
    ''' </summary>
    Private Sub txt_Historico_Tarifa_TEF_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Historico_Tarifa_TEF.Validating
        Try
            If txt_Historico_Tarifa_TEF.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Historico_Tarifa_TEF.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Histórico Tarifa TEF."
                Application.DoEvents()

                Dim rst_Pesq As New ADODB.Recordset
                Dim vsSql As String
                With rst_Pesq
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    vsSql = "SELECT DS_HISTORICO FROM DBO.TBL_CONTABIL_HISTORICO" & _
                            " WHERE CD_HISTORICO = " & txt_Historico_Tarifa_TEF.Text & _
                            " AND X_ATIVO = 1"
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst_Pesq, vsSql)
                    vsSql = ""
                    ' No active history with this code: the error icon is set on the box and focus
                    ' is held.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Historico_Tarifa_TEF, "Nenhum Registro com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Historico_Tarifa_TEF.Text = .Fields("DS_HISTORICO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Historico_Tarifa_TEF, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                rst_Pesq = Nothing
                frm_Principal.st_Status.Text = "Pronto."
            Else
                lbl_Historico_Tarifa_TEF.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Historico_Tarifa_TEF, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Historico_Tarifa_TEF_Click(sender As Object, e As System.EventArgs) Handles btn_Historico_Tarifa_TEF.Click
        Try
            ' frm_Nome carries the suffix "_Historico_Tarifa_TEF" while frm_PesqPadrao is opened
            ' for this field.
            frm_Nome = Me.Name & "_Historico_Tarifa_TEF"
            Call Centra_Pesquisa(frm_PesqPadrao, "", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Gerar_Codigo_Barras_EAN_Conforme_Prefixo_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Gerar_Codigo_Barras_EAN_Conforme_Prefixo.GotFocus
        Call ComFocus(Me, txt_Gerar_Codigo_Barras_EAN_Conforme_Prefixo, "Prefixo do Código da Barras EAN.", 1)
    End Sub

    Private Sub txt_Gerar_Codigo_Barras_EAN_Conforme_Prefixo_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Gerar_Codigo_Barras_EAN_Conforme_Prefixo.LostFocus
        Call SemFocus(Me, txt_Gerar_Codigo_Barras_EAN_Conforme_Prefixo, 1)
    End Sub

    Private Sub txt_Gerar_Codigo_Barras_EAN_Conforme_Prefixo_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Gerar_Codigo_Barras_EAN_Conforme_Prefixo.KeyPress
        ' Same key filter as the history box, through Numeros.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' The prefix gets only a length check. A numeric entry shorter than 9 characters is rejected:
    ''' "12345678" (8 digits) cancels validation, while "123456789" passes. No upper limit is
    ''' checked, so 10 or more digits also pass. Non-numeric text is accepted with the error
    ''' cleared, and so is an empty box, because IsNumeric("") is False. Unlike the other boxes,
    ''' there is no txt_DescCampo check here.
    ''' </summary>
    Private Sub txt_Gerar_Codigo_Barras_EAN_Conforme_Prefixo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Gerar_Codigo_Barras_EAN_Conforme_Prefixo.Validating
        Try
            If IsNumeric(txt_Gerar_Codigo_Barras_EAN_Conforme_Prefixo.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Verificando Prefixo do Código de Barras."
                ' DoEvents lets the status message show, although only a string length test
                ' follows.
                Application.DoEvents()

                If Len(txt_Gerar_Codigo_Barras_EAN_Conforme_Prefixo.Text) < 9 Then
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Gerar_Codigo_Barras_EAN_Conforme_Prefixo, "É Obrigatório Informar o Prefixo com 9 Digitos para o Código de Barras.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Gerar_Codigo_Barras_EAN_Conforme_Prefixo, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
            Else
                Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Gerar_Codigo_Barras_EAN_Conforme_Prefixo, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Percentuais"

    Private Sub txt_Despesas_Venda_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Despesas_Venda.GotFocus
        Try
            Call ComFocus(Me, txt_Despesas_Venda, "Percentual de Despesas com Vendas.", 0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Despesas_Venda_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Despesas_Venda.KeyPress
        ' NumerosD gets both the key code and the current text of the active control, so its
        ' result can depend on what is already typed; during KeyPress the active control is this
        ' focused box.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_Despesas_Venda_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Despesas_Venda.LostFocus
        Try
            Call SemFocus(Me, txt_Despesas_Venda, 1)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Leaving any one of the five percentage boxes reformats all five through Formata_Campos, not
    ''' just this one. Text equal to txt_DescCampo skips that step.
    ''' </summary>
    Private Sub txt_Despesas_Venda_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Despesas_Venda.Validating
        Try
            If txt_Despesas_Venda.Text = txt_DescCampo Then Exit Sub

            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Despesas_Administrativas_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Despesas_Administrativas.GotFocus
        Try
            Call ComFocus(Me, txt_Despesas_Administrativas, "Percentual de Despesas Administrativas.", 0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Despesas_Administrativas_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Despesas_Administrativas.KeyPress
        ' Same key filter as the sales expenses box, through NumerosD with the box's current text.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_Despesas_Administrativas_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Despesas_Administrativas.LostFocus
        Try
            Call SemFocus(Me, txt_Despesas_Administrativas, 1)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same rule as the other percentage boxes: all five are reformatted unless the text equals
    ''' txt_DescCampo.
    ''' </summary>
    Private Sub txt_Despesas_Administrativas_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Despesas_Administrativas.Validating
        Try
            If txt_Despesas_Administrativas.Text = txt_DescCampo Then Exit Sub

            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Despesas_Financeiras_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Despesas_Financeiras.GotFocus
        Try
            Call ComFocus(Me, txt_Despesas_Financeiras, "Percentual de Despesas Financeiras.", 0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Despesas_Financeiras_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Despesas_Financeiras.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_Despesas_Financeiras_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Despesas_Financeiras.LostFocus
        Try
            Call SemFocus(Me, txt_Despesas_Financeiras, 1)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Despesas_Financeiras_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Despesas_Financeiras.Validating
        Try
            If txt_Despesas_Financeiras.Text = txt_DescCampo Then Exit Sub

            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Despesas_Gerais_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Despesas_Gerais.GotFocus
        Try
            Call ComFocus(Me, txt_Despesas_Gerais, "Percentual de Despesas Gerais.", 0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Despesas_Gerais_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Despesas_Gerais.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_Despesas_Gerais_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Despesas_Gerais.LostFocus
        Try
            Call SemFocus(Me, txt_Despesas_Gerais, 1)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Despesas_Gerais_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Despesas_Gerais.Validating
        Try
            If txt_Despesas_Gerais.Text = txt_DescCampo Then Exit Sub

            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Provisao_CSLL_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Provisao_CSLL.GotFocus
        Try
            Call ComFocus(Me, txt_Provisao_CSLL, "Provisão para Imposto de Renda e Contribuição Social Sobre o Lucro.", 0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Provisao_CSLL_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Provisao_CSLL.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_Provisao_CSLL_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Provisao_CSLL.LostFocus
        Try
            Call SemFocus(Me, txt_Provisao_CSLL, 1)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Provisao_CSLL_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Provisao_CSLL.Validating
        Try
            If txt_Provisao_CSLL.Text = txt_DescCampo Then Exit Sub

            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Normalises the five percentage boxes in two passes. The first pass replaces any non-numeric
    ''' text, including an empty box, with 0. The second pass rewrites every box with the VB
    ''' "Standard" named format, which uses the current culture's thousands and decimal separators
    ''' with two decimals. With an English culture an empty box becomes "0.00" and 1234.5 becomes
    ''' "1,234.50"; with Brazilian settings they become "0,00" and "1.234,50".
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            ' Zeroing must come first so that the formatting pass below only ever sees numeric
            ' text.
            If Not IsNumeric(txt_Despesas_Venda.Text) Then txt_Despesas_Venda.Text = 0
            If Not IsNumeric(txt_Despesas_Administrativas.Text) Then txt_Despesas_Administrativas.Text = 0
            If Not IsNumeric(txt_Despesas_Financeiras.Text) Then txt_Despesas_Financeiras.Text = 0
            If Not IsNumeric(txt_Despesas_Gerais.Text) Then txt_Despesas_Gerais.Text = 0
            If Not IsNumeric(txt_Provisao_CSLL.Text) Then txt_Provisao_CSLL.Text = 0

            ' Each box is formatted from its own current text, so text that is already formatted
            ' is simply formatted again; "1,234.50" stays "1,234.50" under the same culture.
            txt_Despesas_Venda.Text = Format(txt_Despesas_Venda.Text, "Standard")
            txt_Despesas_Administrativas.Text = Format(txt_Despesas_Administrativas.Text, "Standard")
            txt_Despesas_Financeiras.Text = Format(txt_Despesas_Financeiras.Text, "Standard")
            txt_Despesas_Gerais.Text = Format(txt_Despesas_Gerais.Text, "Standard")
            txt_Provisao_CSLL.Text = Format(txt_Provisao_CSLL.Text, "Standard")

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the registration screen for the entity typed in txt_Entidade. The globals are set
    ''' first: frm_Nome to "CHAMOU_CADASTRO" and frm_Chamou to this form's name. Only then does
    ''' Get_Tela_Padrao(0) run. No Try block wraps this handler.
    ''' </summary>
    Private Sub lkb_Entidade_LinkClicked(sender As Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkb_Entidade.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        frm_Chamou = Me.Name
        ' Codigo_Pesquisado changes only for a numeric code; otherwise it keeps whatever value it
        ' already held.
        If IsNumeric(txt_Entidade.Text) Then Codigo_Pesquisado = txt_Entidade.Text
        Call Get_Tela_Padrao(0)
    End Sub

#End Region

#Region "Centro de Custos"

    Private Sub txtCentroCusto_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtCentroCusto.GotFocus
        Call ComFocus(Me, txtCentroCusto, "Centro de Custos.", 0)
    End Sub

    ''' <summary>
    ''' The search key and the button both go through PesquisarCentroCusto, so the lookup setup
    ''' lives in one place.
    ''' </summary>
    Private Sub txtCentroCusto_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtCentroCusto.KeyDown
        If e.KeyCode = Cd_Campo_Pesq Then
            Call PesquisarCentroCusto()
        End If
    End Sub

    Private Sub txtCentroCusto_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtCentroCusto.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtCentroCusto_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtCentroCusto.LostFocus
        Call SemFocus(Me, txtCentroCusto, 2)
    End Sub

    ''' <summary>
    ''' VerificarCentroCusto runs first on every validation, before the numeric check. A numeric
    ''' code is then sent in a query that filters by company and X_ATIVO = 1. Whatever
    ''' retornarValorConsulta returns is written straight to the label, with String.Empty passed as
    ''' its second argument. No Try block wraps this handler, unlike the TEF handlers.
    ''' </summary>
    Private Sub txtCentroCusto_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txtCentroCusto.Validating
        Call VerificarCentroCusto()

        If IsNumeric(txtCentroCusto.Text.Trim) Then
            lblCentroCusto.Text = retornarValorConsulta(Of String)(String.Format("SELECT DS_CENTRO_CUSTO FROM TBL_CUSTOS_CENTRO_CUSTOS WHERE CD_CENTRO_CUSTO = {0} AND CD_EMPRESA = {1} AND X_ATIVO = 1", txtCentroCusto.Text, Codigo_Empresa), String.Empty, False)

            ' An empty description is treated as "not found": the error icon is set and focus is
            ' held in the box.
            If String.IsNullOrEmpty(lblCentroCusto.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txtCentroCusto, "Nenhum Registro com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                e.Cancel = True
            Else
                Call Provider_Erro(frm_Principal.ErrorProvider, txtCentroCusto, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If
        Else
            Call Provider_Erro(frm_Principal.ErrorProvider, txtCentroCusto, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            ' Non-numeric or empty text clears both the error and the description, so the cost
            ' centre may be left blank.
            lblCentroCusto.Text = ""
        End If
    End Sub

    Private Sub btnCentroCusto_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCentroCusto.Click
        Call PesquisarCentroCusto()
    End Sub

    ''' <summary>
    ''' frm_Nome is the bare form name here, with no suffix. "frm_Centro_Custos" is passed to
    ''' Centra_Pesquisa as its second argument, where the other lookups in this file pass an empty
    ''' string.
    ''' </summary>
    Private Sub PesquisarCentroCusto()
        frm_Nome = Me.Name
        Call Centra_Pesquisa(frm_PesqCentro_Custos, "frm_Centro_Custos", False, False)
    End Sub

#End Region

#Region "Conta Gerencial"

    Private Sub btn_ContaGerencial_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_ContaGerencial.Click
        Call PesquisarContaGerencial()
    End Sub

    ''' <summary>
    ''' The suffix "_Conta_Gerencial" in frm_Nome identifies this lookup. The search key in
    ''' txt_ContaGerencial and btn_ContaGerencial both come here.
    ''' </summary>
    Private Sub PesquisarContaGerencial()
        frm_Nome = Me.Name & "_Conta_Gerencial"
        Call Centra_Pesquisa(frm_PesqContabil_Plano_Contas_Gerencial, "", False, False)
    End Sub

    Private Sub txt_ContaGerencial_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_ContaGerencial.Validating
        ' Focus is held whenever ValidarContaGerencial returns False, and all checking is left to
        ' that function. There is no txt_DescCampo check and no Try block here.
        e.Cancel = Not ValidarContaGerencial()
    End Sub

    Private Sub txt_ContaGerencial_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txt_ContaGerencial.KeyDown
        If e.KeyCode = Cd_Campo_Pesq Then
            Call PesquisarContaGerencial()
        End If
    End Sub

    Private Sub txt_ContaGerencial_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_ContaGerencial.KeyPress
        ' Same digit filter as the cost centre box, through Numeros.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_ContaGerencial_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_ContaGerencial.LostFocus
        ' SemFocus gets 2 here and in the cost centre box, where the TEF and percentage boxes pass
        ' 1.
        Call SemFocus(Me, txt_ContaGerencial, 2)
    End Sub

    Private Sub txt_ContaGerencial_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txt_ContaGerencial.GotFocus
        Call ComFocus(Me, txt_ContaGerencial, "Conta Gerencial da Tarifa do Cartão", 1)
    End Sub

#End Region

End Class
