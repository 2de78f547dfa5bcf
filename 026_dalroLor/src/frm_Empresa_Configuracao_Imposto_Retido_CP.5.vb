' Validates and looks up the codes typed into a retained-tax configuration form: payment method,
' accounting account and tax code, each checked against the database when its text box is
' validated. Each Validating handler follows the same path. It returns early when the text equals
' txt_DescCampo, or else runs a query through Abrir_RecordSet on the shared CnBanco connection. It
' then either flags the box with Provider_Erro and cancels the focus change, or fills a companion
' label or text box with the value found. Lookup buttons, also reachable through the Cd_Campo_Pesq
' key, set the shared frm_Nome before calling Centra_Pesquisa. Choosing INSS or ISSQN in the tax
' type combo disables the tax code and variation inputs.
Partial Public Class frm_Empresa_Configuracao_Imposto_Retido_CP
    Inherits System.Windows.Forms.Form

    Private Sub txt_FrPagto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_FrPagto.Validating
        Try
            ' An empty box shows the required-field error and clears the description, but unlike a
            ' failed lookup it does not set e.Cancel, so focus may still leave the box.
            If txt_FrPagto.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_FrPagto.Text = ""
                Exit Sub
            Else
                ' When the text equals txt_DescCampo no query runs and the label keeps whatever it
                ' already showed.
                If txt_FrPagto.Text = txt_DescCampo Then
                    Exit Sub
                End If

                If IsNumeric(txt_FrPagto.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento."
                    ' DoEvents lets the status bar repaint with the waiting message before the
                    ' query blocks the UI thread.
                    Application.DoEvents()

                    Dim rsAux As New ADODB.Recordset

                    rsAux.ActiveConnection = CnBanco
                    ' A client-side cursor makes RecordCount below return the real row count; with
                    ' a default server-side forward-only cursor ADO reports -1, and the zero check
                    ' would never match.
                    rsAux.CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    Dim strSql As String

                    ' The flag picks the query source: ValidarFiliaisFormaPagamento builds it from
                    ' the code, otherwise a direct query returns only active payment methods
                    ' (X_ATIVO = 1). A numeric text too large for Integer makes CInt throw, and
                    ' the Catch reports it.
                    If Me.validarFiliaisCarteiraPagamento Then
                        strSql = CStr(ValidarFiliaisFormaPagamento(CInt(txt_FrPagto.Text), False, False))
                    Else
                        strSql = "SELECT DS_FORMA_PAGAMENTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text & " AND X_ATIVO = 1"
                    End If

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, rsAux, strSql)

                    strSql = String.Empty

                    ' No row means an unknown code, so the error is shown and e.Cancel keeps focus
                    ' in the box until a code that returns a row is entered.
                    If rsAux.RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Nenhuma Forma de Pagamento com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_FrPagto.Text = rsAux.Fields("DS_FORMA_PAGAMENTO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    rsAux.Close()
                    rsAux = Nothing
                Else
                    ' Non-numeric text, such as "abc", gets the same required-field message as an
                    ' empty box and clears the description.
                    lbl_FrPagto.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_FrPagto_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_FrPagto.Click
        Try
            ' frm_Nome is shared state read by the lookup flow; the _FrPagto suffix makes this
            ' lookup differ from the account and tax lookups, which set the plain form name.
            frm_Nome = Name & "_FrPagto"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#Region "PLANO DE CONTAS"
    Private Sub txt_Conta_CTB_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_CTB.GotFocus
        ComFocus(Me, txt_Conta_CTB, "Código da Conta Contábil.", 1)
    End Sub

    Private Sub txt_Conta_CTB_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_CTB.LostFocus
        SemFocus(Me, txt_Conta_CTB, 1)
    End Sub

    Private Sub txt_Conta_CTB_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Conta_CTB.KeyDown
        Try
            ' Pressing the Cd_Campo_Pesq key opens the same lookup as clicking the button, by
            ' calling its click handler directly.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Conta_CTB_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_Credito_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_CTB.KeyPress
        ' The typed key is replaced by the character whose code Numeros returns for the original
        ' key code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Conta_CTB_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_CTB.Validating
        Try
            If (txt_Conta_CTB.Text = txt_DescCampo) Then
                Exit Sub
            End If

            If IsNumeric(txt_Conta_CTB.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Contábil."
                Application.DoEvents()

                Dim rsAux As New ADODB.Recordset
                Dim strSql As String

                With rsAux
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' The account must belong to the current Codigo_Empresa and have X_TIPO = 0; a
                    ' code from another company fails the same way as an unknown one.
                    strSql = "SELECT DS_CONTA FROM DBO.TBL_CONTABIL_PLANO_CONTAS WHERE CD_CONTA = " & txt_Conta_CTB.Text & " AND CD_EMPRESA = " & Codigo_Empresa & " AND X_TIPO = 0"

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, rsAux, strSql)

                    strSql = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Conta_CTB.Text = .Fields("DS_CONTA").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    rsAux = Nothing
                End With
            Else
                ' Non-numeric text, including an empty box, clears the description and removes any
                ' error icon, so focus can leave without an account being chosen.
                lbl_Conta_CTB.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_CTB, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Conta_CTB_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Conta_CTB.Click
        Try
            frm_Nome = Name
            Centra_Pesquisa(frm_PesqContabil_Plano_Contas, "", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "MELHOR DIA COMPRA"
    Private Sub txt_NrMelhor_Dia_GotFocus(sender As Object, e As EventArgs) Handles txt_NrDia_Vencimento.GotFocus
        ComFocus(Me, txt_NrDia_Vencimento, "Dia para Vencimento.", 0)
    End Sub

    Private Sub txt_NrMelhor_Dia_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrDia_Vencimento.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_NrMelhor_Dia_LostFocus(sender As Object, e As EventArgs) Handles txt_NrDia_Vencimento.LostFocus
        SemFocus(Me, txt_NrDia_Vencimento, 1)
    End Sub
#End Region

    Private Sub txt_Codigo_Imposto_GotFocus(sender As Object, e As EventArgs) Handles txt_Codigo_Imposto.GotFocus
        ComFocus(Me, txt_Codigo_Imposto, "Código do Imposto.", 0)
    End Sub

    Private Sub txt_Codigo_Imposto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Codigo_Imposto.KeyDown
        Try
            ' The search key on the tax code box opens the tax lookup, the same one as
            ' btn_Variacao_Imposto.
            If e.KeyCode = Cd_Campo_Pesq Then btn_Variacao_Imposto_Click(sender, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Codigo_Imposto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Codigo_Imposto.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Codigo_Imposto_LostFocus(sender As Object, e As EventArgs) Handles txt_Codigo_Imposto.LostFocus
        SemFocus(Me, txt_Codigo_Imposto, 1)
    End Sub

    Private Sub txt_Codigo_Imposto_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo_Imposto.Validating
        Try
            ' Same early exit as the other Validating handlers: text equal to txt_DescCampo skips
            ' the lookup.
            If (txt_Codigo_Imposto.Text = txt_DescCampo) Then
                Exit Sub
            End If

            If IsNumeric(txt_Codigo_Imposto.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Código Imposto."
                Application.DoEvents()
                Dim rsAux As New ADODB.Recordset
                Dim strSql As String = ""

                With rsAux
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' Only VL_VARIACAO_IMPOSTO is read from the result; a found row overwrites
                    ' whatever variation the user had typed.
                    strSql = "SELECT CD_IMPOSTO, VL_VARIACAO_IMPOSTO FROM DBO.TBL_IMPOSTOS_RETIDOS WHERE CD_IMPOSTO = " & txt_Codigo_Imposto.Text

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, rsAux, strSql)

                    strSql = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Codigo_Imposto, "Nenhum Registro Encontrado com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        txt_Variacao_Imposto.Text = .Fields("VL_VARIACAO_IMPOSTO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Codigo_Imposto, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    rsAux = Nothing
                End With
            Else
                ' Non-numeric text only clears the error icon and leaves txt_Variacao_Imposto as
                ' it was.
                Provider_Erro(frm_Principal.ErrorProvider, txt_Codigo_Imposto, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Variacao_Imposto_Click(sender As Object, e As EventArgs) Handles btn_Variacao_Imposto.Click
        Try
            frm_Nome = Name
            ' The form name is passed to the tax lookup besides being stored in frm_Nome.
            Centra_Pesquisa(frm_PesqImpostos_Retido, "frm_Empresa_Configuracao_Imposto_Retido_CP", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Variacao_Imposto_GotFocus(sender As Object, e As EventArgs) Handles txt_Variacao_Imposto.GotFocus
        ComFocus(Me, txt_Variacao_Imposto, "Variação Imposto.", 0)
    End Sub

    Private Sub txt_Variacao_Imposto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Variacao_Imposto.KeyPress
        ' NumerosD also receives the active control's current text, so the replacement character
        ' can depend on what is already typed in the box.
        e.KeyChar = Convert.ToChar(Funcoes.NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_Variacao_Imposto_LostFocus(sender As Object, e As EventArgs) Handles txt_Variacao_Imposto.LostFocus
        SemFocus(Me, txt_Variacao_Imposto, 1)
    End Sub

    Private Sub cmb_Tipo_Imposto_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmb_Tipo_Imposto.SelectedValueChanged
        ' Every change of the selected value re-applies the enable rules, so the inputs track the
        ' combo as the user switches types.
        Verifica_Tipo_Imposto()
    End Sub

    Private Sub Verifica_Tipo_Imposto()

        ' Matching is on the displayed text: "INSS" or "ISSQN" disables the tax code box, the
        ' variation box and its lookup button, while any other text, including an empty one,
        ' enables all three.
        Select Case Me.cmb_Tipo_Imposto.Text
            Case "INSS", "ISSQN"
                Me.txt_Codigo_Imposto.Enabled = False
                Me.txt_Variacao_Imposto.Enabled = False
                Me.btn_Variacao_Imposto.Enabled = False
            Case Else
                Me.txt_Codigo_Imposto.Enabled = True
                Me.txt_Variacao_Imposto.Enabled = True
                Me.btn_Variacao_Imposto.Enabled = True
        End Select

        ' DoEvents lets the new enabled or disabled state repaint at once.
        Application.DoEvents()

    End Sub
End Class
