' Event handlers for the fields of a tax grid item form. Most input boxes get a GotFocus call to
' Procedures.ComFocus with a hint, a LostFocus call to Procedures.SemFocus, and a KeyPress filter
' routed through Funcoes. The code boxes (txt_UF and the two CME boxes) look up a description over
' the shared connection CnBanco, copy it into their label, and cancel validation when no row
' matches. The numeric boxes call Formata_Campos instead. Lookup buttons, and the Cd_Campo_Pesq
' key, set the shared frm_Nome before opening a search form through Procedures.Centra_Pesquisa.
Imports ADODB

Partial Public Class frm_Grade_Tributaria_Itens
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' This handler is the only one here that rejects empty text. An empty box gets the
    ''' required-field message and a blank label, and the handler returns without setting e.Cancel,
    ''' so focus can still leave. A match with Variaveis.txt_DescCampo returns at once and leaves
    ''' the label and icon untouched. Numeric text is looked up in TBL_ENDERECO_ESTADOS. Any other
    ''' text clears the label and the icon.
    ''' </summary>
    Private Sub txt_UF_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_UF.Validating
        Try
            ' The handler exits before the lookup, so no query runs for an empty box. The icon
            ' stays until a later validation passes an empty message for this box.
            If txt_UF.Text = vbNullString Then Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_UF, "Código do Estado é Obrigatório.", ErrorIconAlignment.MiddleLeft) : lbl_UF.Text = "" : Exit Sub
            If txt_UF.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_UF.Text) Then
                ' DoEvents pumps pending messages so the status text can paint before the query
                ' blocks the UI thread. Nothing in this handler restores the status text
                ' afterwards.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando UF/Estado." : Application.DoEvents()

                Dim Rst As New ADODB.Recordset
                Dim SQL As String

                With Rst
                    .ActiveConnection = CnBanco
                    ' A client-side cursor makes ADO fill RecordCount with the real row count. A
                    ' server-side forward-only cursor reports -1, which would never equal 0 and
                    ' would skip the not-found branch.
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The typed text goes straight into the WHERE clause, and the IsNumeric guard
                    ' above decides whether it gets here. For example, text 35 produces "WHERE
                    ' CD_ESTADO = 35".
                    SQL = "SELECT DS_ESTADO FROM DBO.TBL_ENDERECO_ESTADOS WHERE CD_ESTADO = " & txt_UF.Text
                    ' Abrir_RecordSet receives the current method name and form name together with
                    ' the recordset and the SQL. This is the same name pair that Trata_Erros
                    ' receives in the Catch.
                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, SQL) : SQL = String.Empty
                    If .RecordCount = 0 Then
                        ' Setting e.Cancel keeps focus in the box until a code that exists is
                        ' typed. The label is not cleared here, so the description from the last
                        ' good code stays visible next to the error.
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_UF, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft) : e.Cancel = True
                    Else
                        ' Only the first row's DS_ESTADO is read. Passing an empty message to
                        ' Provider_Erro is how these handlers remove the icon after a successful
                        ' lookup.
                        lbl_UF.Text = .Fields("DS_ESTADO").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_UF, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    ' The recordset is closed in both branches before the With ends, so no open
                    ' recordset outlives the handler.
                    .Close() : Rst = Nothing
                End With
            Else
                ' With numeric-only key filtering in place elsewhere, this branch covers text that
                ' fails IsNumeric, such as pasted letters. Blanking the label keeps it from
                ' describing a code that is no longer shown.
                lbl_UF.Text = ""
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_UF, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            ' If the open or a field read throws before e.Cancel is set, focus still leaves the
            ' box. The error report then carries the exception message and this method's name.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_UF_Click(sender As System.Object, e As System.EventArgs) Handles btn_UF.Click
        Try
            ' frm_Nome must be set before Centra_Pesquisa runs. For a form named F, this sets it
            ' to "F_Estados".
            frm_Nome = Me.Name & "_" & "Estados"

            Call Procedures.Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "frm_Estados", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As System.Object, e As System.EventArgs) Handles btn_Historico_Alteracoes.Click

        ' Nothing happens until lbl_ID holds a number. frm_Nome is set to the bare form name with
        ' no suffix, unlike in the lookup buttons.
        If Not IsNumeric(lbl_ID.Text) Then Exit Sub

        frm_Nome = Me.Name

        Call Procedures.Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
    End Sub

    Private Sub txt_PrICMS_Lucro_GotFocus(sender As Object, e As System.EventArgs) Handles txt_PrICMS_Lucro.GotFocus
        ' The trailing 0 passed to ComFocus is shared by the numeric boxes. Only txt_Classificacao
        ' passes 1.
        Call Procedures.ComFocus(Me, txt_PrICMS_Lucro, "Informe o Valor de Pauta.", 0)
    End Sub

    Private Sub txt_PrICMS_Lucro_LostFocus(sender As Object, e As System.EventArgs) Handles txt_PrICMS_Lucro.LostFocus
        Call Procedures.SemFocus(Me, txt_PrICMS_Lucro, 1)
    End Sub

    Private Sub txt_PrICMS_Lucro_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrICMS_Lucro.KeyPress
        ' NumerosD receives the key code and the current text of Me.ActiveControl, not the
        ' sender's text. The character it returns replaces the key, so what it gives back is what
        ' reaches the box.
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    ''' <summary>
    ''' This handler never sets e.Cancel, so a Pauta value is never blocked here, whatever it holds.
    ''' </summary>
    Private Sub txt_PrICMS_Lucro_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_PrICMS_Lucro.Validating
        Try
            If txt_PrICMS_Lucro.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' Text is compared to 0 by late-bound conversion. Non-empty, non-numeric text raises an
            ' exception, the Catch below handles it, and Formata_Campos is then skipped. This line
            ' only ever clears the error, and only for values above 0. Zero or a negative value
            ' leaves any earlier icon in place.
            If txt_PrICMS_Lucro.Text <> vbNullString AndAlso txt_PrICMS_Lucro.Text > 0 Then Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_PrICMS_Lucro, "", ErrorIconAlignment.MiddleLeft)

            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_NrMargem_Lucro_GotFocus(sender As Object, e As System.EventArgs) Handles txt_NrMargem_Lucro.GotFocus
        Call Procedures.ComFocus(Me, txt_NrMargem_Lucro, "Percentual de Margem.", 0)
    End Sub

    Private Sub txt_NrMargem_Lucro_LostFocus(sender As Object, e As System.EventArgs) Handles txt_NrMargem_Lucro.LostFocus
        Call Procedures.SemFocus(Me, txt_NrMargem_Lucro, 1)
    End Sub

    Private Sub txt_NrMargem_Lucro_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrMargem_Lucro.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    ''' <summary>
    ''' Like the Pauta handler, this one never sets e.Cancel, and Formata_Campos runs after the
    ''' error test whenever that test does not throw.
    ''' </summary>
    Private Sub txt_NrMargem_Lucro_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_NrMargem_Lucro.Validating
        Try

            If txt_NrMargem_Lucro.Text = Variaveis.txt_DescCampo Then Exit Sub

            ' This uses the same late-bound test as the Pauta field: clear the error only above 0,
            ' and let non-empty, non-numeric text fall to the Catch.
            If txt_NrMargem_Lucro.Text <> vbNullString AndAlso txt_NrMargem_Lucro.Text > 0 Then Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_NrMargem_Lucro, "", ErrorIconAlignment.MiddleLeft)

            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_PrMargem_ST_GotFocus(sender As Object, e As System.EventArgs) Handles txt_PrMargem_ST.GotFocus
        Call Procedures.ComFocus(Me, txt_PrMargem_ST, "Percentual Margem Situação Tributária - MVA Empresas Normais.", 0)
    End Sub

    Private Sub txt_PrMargem_ST_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrMargem_ST.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_PrMargem_ST_LostFocus(sender As Object, e As System.EventArgs) Handles txt_PrMargem_ST.LostFocus
        Call Procedures.SemFocus(Me, txt_PrMargem_ST, 1)
    End Sub

    ''' <summary>
    ''' This box gets no error icon handling. Besides the txt_DescCampo check, Formata_Campos is the
    ''' only work, and e.Cancel is never set.
    ''' </summary>
    Private Sub txt_PrMargem_ST_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_PrMargem_ST.Validating
        Try
            If txt_PrMargem_ST.Text = Variaveis.txt_DescCampo Then Exit Sub

            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_PrRed_ICMS_GotFocus(sender As Object, e As System.EventArgs) Handles txt_PrRed_ICMS.GotFocus
        Call Procedures.ComFocus(Me, txt_PrRed_ICMS, "Percentual Redução Base ICMS.", 0)
    End Sub

    Private Sub txt_PrRed_ICMS_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrRed_ICMS.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_PrRed_ICMS_LostFocus(sender As Object, e As System.EventArgs) Handles txt_PrRed_ICMS.LostFocus
        Call Procedures.SemFocus(Me, txt_PrRed_ICMS, 1)
    End Sub

    ''' <summary>
    ''' This handler uses the same pattern as the MVA box: skip on txt_DescCampo, otherwise call
    ''' Formata_Campos, and the box never blocks focus.
    ''' </summary>
    Private Sub txt_PrRed_ICMS_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_PrRed_ICMS.Validating
        Try
            If txt_PrRed_ICMS.Text = Variaveis.txt_DescCampo Then Exit Sub

            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_PrRed_ICMSST_GotFocus(sender As Object, e As System.EventArgs) Handles txt_PrRed_ICMSST.GotFocus
        ' The hint text is identical to the one shown for txt_PrRed_ICMS.
        Call Procedures.ComFocus(Me, txt_PrRed_ICMSST, "Percentual Redução Base ICMS.", 0)
    End Sub

    Private Sub txt_PrRed_ICMSST_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrRed_ICMSST.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_PrRed_ICMSST_LostFocus(sender As Object, e As System.EventArgs) Handles txt_PrRed_ICMSST.LostFocus
        Call Procedures.SemFocus(Me, txt_PrRed_ICMSST, 1)
    End Sub

    ''' <summary>
    ''' This handler follows the same validation pattern as the other percentage boxes, with no icon
    ''' handling and no cancel.
    ''' </summary>
    Private Sub txt_PrRed_ICMSST_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_PrRed_ICMSST.Validating
        Try
            If txt_PrRed_ICMSST.Text = Variaveis.txt_DescCampo Then Exit Sub

            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_CME_Entradas_FUF_GotFocus(sender As Object, e As System.EventArgs) Handles txt_CME_Entradas_FUF.GotFocus
        Call Procedures.ComFocus(Me, txt_CME_Entradas_FUF, "Código da Natureza de Entrada Fora da UF.", 0)
    End Sub

    Private Sub txt_CME_Entradas_FUF_LostFocus(sender As Object, e As System.EventArgs) Handles txt_CME_Entradas_FUF.LostFocus
        Call Procedures.SemFocus(Me, txt_CME_Entradas_FUF, 1)
    End Sub

    ''' <summary>
    ''' The key held in Variaveis.Cd_Campo_Pesq opens the same search as the button. The
    ''' KeyEventArgs is passed through as the EventArgs argument, which is valid because
    ''' KeyEventArgs derives from EventArgs.
    ''' </summary>
    Private Sub txt_CME_Entradas_FUF_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_CME_Entradas_FUF.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_CME_Entradas_FUF_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_CME_Entradas_FUF_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CME_Entradas_FUF.KeyPress
        ' Numeros gets only the key code and not the current text, unlike the NumerosD filter on
        ' the decimal boxes.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Unlike txt_UF, an empty box is not an error here. IsNumeric("") is False, so empty text
    ''' falls to the Else branch, which clears the label and the icon without cancelling.
    ''' </summary>
    Private Sub txt_CME_Entradas_FUF_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_CME_Entradas_FUF.Validating
        Try
            If txt_CME_Entradas_FUF.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_CME_Entradas_FUF.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Natureza Fora UF." : Application.DoEvents()

                Dim Rst As New ADODB.Recordset
                Dim SQL As String

                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The lookup is restricted to CD_TRANSACAO = 1 and to the company in
                    ' Codigo_Empresa. For example, code 5102 with company 3 gives "(CD_CME = 5102)
                    ' AND (CD_TRANSACAO = 1) AND (CD_EMPRESA = 3)". A code that exists only for
                    ' another company or transaction counts as not found.
                    SQL = "SELECT DS_CME FROM DBO.TBL_CME WHERE (CD_CME = " & txt_CME_Entradas_FUF.Text & ") AND (CD_TRANSACAO = 1) AND (CD_EMPRESA = " & Codigo_Empresa & ")"
                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, SQL) : SQL = String.Empty
                    If .RecordCount = 0 Then
                        ' Cancelling keeps focus in the box. The label keeps its previous
                        ' description until a valid code replaces it.
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_CME_Entradas_FUF, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft) : e.Cancel = True
                    Else
                        lbl_CME_Entradas_FUF.Text = .Fields("DS_CME").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_CME_Entradas_FUF, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    ' The recordset is closed and released in both branches. The status bar text
                    ' stays as set above.
                    .Close() : Rst = Nothing
                End With
            Else
                lbl_CME_Entradas_FUF.Text = ""
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_CME_Entradas_FUF, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_CME_Entradas_FUF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_CME_Entradas_FUF.Click
        Try
            ' Both CME buttons open frm_PesqCME with "frm_CME". The frm_Nome suffix,
            ' "_CME_Entradas" here and "_CME_Saidas" for the exit box, is the only argument that
            ' differs between the two calls.
            frm_Nome = Me.Name & "_CME_Entradas"

            Call Procedures.Centra_Pesquisa(frm_PesqCME, "frm_CME", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_CME_Saidas_FUF_GotFocus(sender As Object, e As EventArgs) Handles txt_CME_Saidas_FUF.GotFocus
        Call Procedures.ComFocus(Me, txt_CME_Saidas_FUF, "Código da Natureza de Saída Fora da UF.", 0)
    End Sub

    Private Sub txt_CME_Saidas_FUF_LostFocus(sender As Object, e As EventArgs) Handles txt_CME_Saidas_FUF.LostFocus
        Call Procedures.SemFocus(Me, txt_CME_Saidas_FUF, 1)
    End Sub

    ''' <summary>
    ''' The lookup key works as on the entry box, but it calls the exit button's handler.
    ''' </summary>
    Private Sub txt_CME_Saidas_FUF_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_CME_Saidas_FUF.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_CME_Saidas_FUF_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_CME_Saidas_FUF_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CME_Saidas_FUF.KeyPress
        ' Each key goes through Numeros, the same filter as the entry CME box.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' This handler mirrors the entry CME validation, including treating empty text as acceptable
    ''' through the IsNumeric test.
    ''' </summary>
    Private Sub txt_CME_Saidas_FUF_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_CME_Saidas_FUF.Validating
        Try
            If txt_CME_Saidas_FUF.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_CME_Saidas_FUF.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Natureza Fora UF." : Application.DoEvents()

                Dim Rst As New ADODB.Recordset
                Dim SQL As String

                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' This filter is stricter than the entry lookup. It requires CD_TRANSACAO = 2
                    ' and X_FATURAMENTO = 1 as well as the company, so a code accepted in the
                    ' entry box can be rejected here.
                    SQL = "SELECT DS_CME FROM DBO.TBL_CME WHERE (CD_CME = " & txt_CME_Saidas_FUF.Text & ") AND (CD_TRANSACAO = 2) AND (X_FATURAMENTO = 1) AND (CD_EMPRESA = " & Codigo_Empresa & ")"
                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, SQL) : SQL = String.Empty
                    If .RecordCount = 0 Then
                        ' Cancelling keeps focus in the box until a code that meets all three
                        ' conditions is typed.
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_CME_Saidas_FUF, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft) : e.Cancel = True
                    Else
                        lbl_CME_Saidas_FUF.Text = .Fields("DS_CME").Value
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_CME_Saidas_FUF, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close() : Rst = Nothing
                End With
            Else
                lbl_CME_Saidas_FUF.Text = ""
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_CME_Saidas_FUF, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_CME_Saidas_FUF_Click(sender As System.Object, e As System.EventArgs) Handles btn_CME_Saidas_FUF.Click
        Try
            ' The "_CME_Saidas" suffix is the only thing that separates this search from the entry
            ' one.
            frm_Nome = Me.Name & "_CME_Saidas"

            Call Procedures.Centra_Pesquisa(frm_PesqCME, "frm_CME", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Aliquota_ICMS_GotFocus(sender As Object, e As EventArgs) Handles txt_Aliquota_ICMS.GotFocus
        Call Procedures.ComFocus(Me, txt_Aliquota_ICMS, "Aliquota de ICMS.", 0)
    End Sub

    Private Sub txt_Aliquota_ICMS_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Aliquota_ICMS.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_Aliquota_ICMS_LostFocus(sender As Object, e As EventArgs) Handles txt_Aliquota_ICMS.LostFocus
        Call Procedures.SemFocus(Me, txt_Aliquota_ICMS, 1)
    End Sub

    ''' <summary>
    ''' The rate boxes share one pattern: skip on txt_DescCampo, otherwise call Formata_Campos, and
    ''' never set e.Cancel.
    ''' </summary>
    Private Sub txt_Aliquota_ICMS_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Aliquota_ICMS.Validating
        Try
            If txt_Aliquota_ICMS.Text = Variaveis.txt_DescCampo Then Exit Sub

            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Aliquota_PIS_GotFocus(sender As Object, e As EventArgs) Handles txt_Aliquota_PIS.GotFocus
        Call Procedures.ComFocus(Me, txt_Aliquota_PIS, "Aliquota de PIS.", 0)
    End Sub

    Private Sub txt_Aliquota_PIS_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Aliquota_PIS.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_Aliquota_PIS_LostFocus(sender As Object, e As EventArgs) Handles txt_Aliquota_PIS.LostFocus
        Call Procedures.SemFocus(Me, txt_Aliquota_PIS, 1)
    End Sub

    ''' <summary>
    ''' This handler follows the same validation pattern as the ICMS rate box.
    ''' </summary>
    Private Sub txt_Aliquota_PIS_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Aliquota_PIS.Validating
        Try
            If txt_Aliquota_PIS.Text = Variaveis.txt_DescCampo Then Exit Sub

            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Aliquota_COFINS_GotFocus(sender As Object, e As EventArgs) Handles txt_Aliquota_COFINS.GotFocus
        Call Procedures.ComFocus(Me, txt_Aliquota_COFINS, "Aliquota de COFINS.", 0)
    End Sub

    Private Sub txt_Aliquota_COFINS_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Aliquota_COFINS.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_Aliquota_COFINS_LostFocus(sender As Object, e As EventArgs) Handles txt_Aliquota_COFINS.LostFocus
        Call Procedures.SemFocus(Me, txt_Aliquota_COFINS, 1)
    End Sub

    ''' <summary>
    ''' This handler also follows that pattern, so Formata_Campos runs after leaving any rate box.
    ''' </summary>
    Private Sub txt_Aliquota_COFINS_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Aliquota_COFINS.Validating
        Try
            If txt_Aliquota_COFINS.Text = Variaveis.txt_DescCampo Then Exit Sub

            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Aliquota_ICMSST_GotFocus(sender As Object, e As EventArgs) Handles txt_Aliquota_ICMSST.GotFocus
        ' The hint text is identical to the one on txt_Aliquota_ICMS.
        Call Procedures.ComFocus(Me, txt_Aliquota_ICMSST, "Aliquota de ICMS.", 0)
    End Sub

    Private Sub txt_Aliquota_ICMSST_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Aliquota_ICMSST.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_Aliquota_ICMSST_LostFocus(sender As Object, e As EventArgs) Handles txt_Aliquota_ICMSST.LostFocus
        Call Procedures.SemFocus(Me, txt_Aliquota_ICMSST, 1)
    End Sub

    ''' <summary>
    ''' This handler follows the same validation pattern as the other rate boxes.
    ''' </summary>
    Private Sub txt_Aliquota_ICMSST_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Aliquota_ICMSST.Validating
        Try
            If txt_Aliquota_ICMSST.Text = Variaveis.txt_DescCampo Then Exit Sub

            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Classificacao_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Classificacao.GotFocus
        ' This is the only ComFocus call in this code that passes 1 as the last argument. Every
        ' other box passes 0.
        Call Procedures.ComFocus(Me, txt_Classificacao, "Código da Classificação.", 1)
    End Sub

    Private Sub txt_Classificacao_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Classificacao.LostFocus
        Call Procedures.SemFocus(Me, txt_Classificacao, 1)
    End Sub

    ''' <summary>
    ''' The Cd_Campo_Pesq key calls the classification button's Click handler directly, the same
    ''' route the CME boxes use for their searches.
    ''' </summary>
    Private Sub txt_Classificacao_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Classificacao.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Classificacao_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Classificacao_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Classificacao.KeyPress
        ' Each key goes through the Numeros filter, with no decimal handling, as on the CME code
        ' boxes.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

End Class
