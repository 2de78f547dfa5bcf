' Fills the payment-method form's lookup fields for an accounting table and a checking account. A
' user can type a code and leave the box, or press the search key to open a search dialog. The
' dialog is tied to this form through shared module variables: frm_Nome is set to this form's name
' and Codigo_Pesquisado is reset before the dialog opens, then Codigo_Pesquisado is read once it
' closes. Validation turns a typed code into its description label and marks unknown codes with
' the main form's ErrorProvider. Two TEF combo boxes are kept from both being at index 1.
Imports System.ComponentModel
Imports System.Reflection

Partial Public Class frm_Forma_Pagamento
    Inherits System.Windows.Forms.Form

#Region "Controles"

    Private Sub btnTabelaContabil_Click(sender As Object, e As EventArgs) Handles btnTabelaContabil.Click
        frm_Nome = Me.Name
        ' Reset to 0 so that closing the dialog without a choice leaves zero here and skips the
        ' lookup below.
        Codigo_Pesquisado = 0

        Dim Param As New ParametrosPesquisa
        Param.tituloFormulario = "Pesquisa de Tabela Contábil"
        ' The two grid columns bind to the code and description fields selected by the query set
        ' in sqlPesquisa.
        Param.AdicionarColunaGrid("Código Tabela Contábil", "CD_TABELA_CONTABIL", False, 300, True, False, DataGridViewContentAlignment.NotSet)
        Param.AdicionarColunaGrid("Descrição Tabela Contábil", "DS_TABELA_CONTABIL", False, 800, True, True, DataGridViewContentAlignment.NotSet)
        Param.tabelaPesquisa = "SEL_CEREAIS_LAVOURAS"
        Param.sqlPesquisa = "SELECT CD_TABELA_CONTABIL, DS_TABELA_CONTABIL FROM TBL_CONTABIL_TABELA_CONTABIL"


        ' ShowDialog blocks until the search window closes, so the check below runs only after a
        ' choice is made or the window is dismissed.
        Dim FormPesquisa As frmPesquisaPadraoPraticagem = New frmPesquisaPadraoPraticagem(Param, 0)
        FormPesquisa.ShowDialog()


        ' Only a positive code is treated as a selection; the lookup then fills lblTabelaContabil
        ' and txtTabelaContabil from TBL_CONTABIL_TABELA_CONTABIL.
        If Codigo_Pesquisado > 0 Then
            BuscaNomePesquisaSecundaria(Codigo_Pesquisado, "TBL_CONTABIL_TABELA_CONTABIL", lblTabelaContabil, txtTabelaContabil, "DS_TABELA_CONTABIL", "CD_TABELA_CONTABIL", "", True, False)

        End If
    End Sub

    Private Sub txtTabelaContabil_Validating(sender As Object, e As CancelEventArgs) Handles txtTabelaContabil.Validating
        ' An empty box clears any error icon and skips the lookup, so the field may be left blank
        ' without blocking focus.
        If String.IsNullOrEmpty(txtTabelaContabil.Text) Then
            Provider_Erro(frm_Principal.ErrorProvider, txtTabelaContabil, "", ErrorIconAlignment.MiddleLeft)
            Return
        End If
        BuscaNomePesquisaSecundaria(txtTabelaContabil.Text, "TBL_CONTABIL_TABELA_CONTABIL", lblTabelaContabil, txtTabelaContabil, "DS_TABELA_CONTABIL", "CD_TABELA_CONTABIL", "", True, False)
    End Sub

    Private Sub txtTabelaContabil_KeyDown(sender As Object, e As KeyEventArgs) Handles txtTabelaContabil.KeyDown
        Try
            Select Case e.KeyCode
                ' Pressing the configured search key reuses the button handler, so keyboard and
                ' mouse both set up the same shared state before the search opens.
                Case Cd_Campo_Pesq
                    Call btnTabelaContabil_Click(sender, e)
            End Select
        Catch ex As Exception
            ' Any exception is passed to Trata_Erros with the handler's name appended, so it is
            ' not rethrown.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_ContaCorrente_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_ContaCorrente.KeyDown
        Try
            Select Case e.KeyCode
                Case Cd_Campo_Pesq
                    Call btn_ContaCorrente_Click(sender, e)
            End Select
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_ContaCorrente_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_ContaCorrente.KeyPress
        ' Each typed character is passed to Numeros by its character code and replaced with the
        ' result, so the filtering rule lives in that helper.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_ContaCorrente_Validating(sender As Object, e As CancelEventArgs) Handles txt_ContaCorrente.Validating
        Try
            If txt_ContaCorrente.Text = txt_DescCampo Then Exit Sub
            ' Text that is not numeric, including empty text, only clears the description label
            ' and raises no error or cancel.
            If IsNumeric(txt_ContaCorrente.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Corrente."
                ' DoEvents lets the status bar repaint before the query blocks the UI thread.
                System.Windows.Forms.Application.DoEvents()
                Dim CmdBanco As New ADODB.Recordset
                Dim StrSQL As String = ""
                With CmdBanco

                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' Codigo_Usuario 0 uses the view filtered strictly by branch and company.
                    ' Otherwise, with account control on, a numeric Cod_Grupo_Usuario selects
                    ' group permissions and anything else selects per-user permissions. Both
                    ' permission queries require the exact branch and ignore
                    ' X_EXIBIR_TODAS_FILIAIS.
                    If Codigo_Usuario <> 0 Then
                        ' With no account access control, the filter is (branch OR
                        ' X_EXIBIR_TODAS_FILIAIS = 1) AND company, so an active account flagged
                        ' for all branches passes whatever the current branch, in its own company.
                        If Usa_Controle_Conta_Corrente = 0 Then
                            StrSQL = "SELECT DS_CONTA_CORRENTE, CD_CONTA_CORRENTE FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE WHERE (X_ATIVO = 1) AND (CD_CONTA_CORRENTE = " & txt_ContaCorrente.Text & ") AND (CD_FILIAL = " & Codigo_Filial & " OR X_EXIBIR_TODAS_FILIAIS = 1) AND (CD_EMPRESA = " & Codigo_Empresa & ")"
                        Else
                            If IsNumeric(Cod_Grupo_Usuario) Then
                                StrSQL = "SELECT dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE, dbo.TBL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE FROM dbo.TBL_FINANCEIRO_CONTA_CORRENTE INNER JOIN dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE ON dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE WHERE (dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_GRUPO = " & Cod_Grupo_Usuario & ") AND (dbo.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE = " & txt_ContaCorrente.Text & ") AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.X_ATIVO = 1) AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_FILIAL = " & Codigo_Filial & ") AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_EMPRESA = " & Codigo_Empresa & ")"
                            Else
                                StrSQL = "SELECT dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE, dbo.TBL_FINANCEIRO_CONTA_CORRENTE.DS_CONTA_CORRENTE FROM dbo.TBL_FINANCEIRO_CONTA_CORRENTE INNER JOIN dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE ON dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_CONTA_CORRENTE = dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE WHERE (dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CODUSUARIO = " & Codigo_Usuario & ") AND (dbo.TBL_USUARIOS_ACESSOS_CONTA_CORRENTE.CD_CONTA_CORRENTE = " & txt_ContaCorrente.Text & ") AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.X_ATIVO = 1) AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_FILIAL = " & Codigo_Filial & ") AND (dbo.TBL_FINANCEIRO_CONTA_CORRENTE.CD_EMPRESA = " & Codigo_Empresa & ")"
                            End If
                        End If
                    Else
                        StrSQL = "SELECT DS_CONTA_CORRENTE, CD_CONTA_CORRENTE FROM DBO.SEL_FINANCEIRO_CONTA_CORRENTE WHERE (X_ATIVO = 1) AND (CD_CONTA_CORRENTE = " & txt_ContaCorrente.Text & ") AND (CD_FILIAL = " & Codigo_Filial & ") AND (CD_EMPRESA = " & Codigo_Empresa & ")"
                    End If
                    ' The client-side cursor set above lets RecordCount below return the actual
                    ' number of rows from the ADO recordset.
                    Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, CmdBanco, StrSQL)
                    StrSQL = String.Empty
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_ContaCorrente, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' Cancelling validation keeps focus in the box until a code that is found
                        ' is entered or the text is made non-numeric.
                        e.Cancel = True
                    Else
                        lbl_ContaCorrente.Text = .Fields("DS_CONTA_CORRENTE").Value
                        ' The typed text is replaced with the code as returned by the query, so
                        ' the box shows the stored value.
                        txt_ContaCorrente.Text = .Fields("CD_CONTA_CORRENTE").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_ContaCorrente, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    ' The recordset is closed on both the found and not-found paths before the
                    ' reference is released.
                    .Close()
                End With
                CmdBanco = Nothing
            Else
                lbl_ContaCorrente.Text = ""
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_ContaCorrente_Click(sender As Object, e As EventArgs) Handles btnContaCorrente.Click
        Try
            frm_Nome = Me.Name
            ' frm_Nome is set before the search opens, following the same pattern as the
            ' accounting table search.
            Call Centra_Pesquisa(frm_PesqFinanceiro_Conta_Corrente, "frm_Financeiro_Conta_Corrente", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub cmb_TEF_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmb_TEF.SelectedValueChanged
        ' Choosing index 1 here resets cmb_TEF_POS to index 0. That change raises the other
        ' combo's handler, but its index is 0, so the calls stop there.
        If cmb_TEF.SelectedIndex = 1 Then
            cmb_TEF_POS.SelectedIndex = 0
        End If
    End Sub

    Private Sub cmb_TEF_POS_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmb_TEF_POS.SelectedValueChanged
        ' Same rule in the other direction: index 1 here resets cmb_TEF to 0. For example, both
        ' combos can never end up at 1 after a selection.
        If cmb_TEF_POS.SelectedIndex = 1 Then
            cmb_TEF.SelectedIndex = 0
        End If
    End Sub

#End Region

End Class
