' Resolves three lookup fields on this form (operation indicator, presumed credit and the EDF
' ledger account) into description labels. Each field has a key filter, a Validating handler and a
' search button. The Validating handler looks up the typed code and sets or clears the error icon
' on frm_Principal.ErrorProvider. The indicator lookup runs an ADODB query over CnBanco, while the
' other two query _contexto. Search forms are opened only after the shared frm_Chamou and frm_Nome
' fields are written.
Imports System.Reflection
Imports ADODB
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.Entities.Contabilidade
Imports Mivorio.Empresarial.Utilitarios
Imports CreditoPresumido = Mivorio.Empresarial.BD.Tabelas.Contabilidade.CreditoPresumido

Partial Public Class frm_CME
    Inherits System.Windows.Forms.Form

    Private Sub txtCodigoIndicadorOperacao_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCodigoIndicadorOperacao.KeyDown
        Try
            ' Pressing the Cd_Campo_Pesq key opens the search exactly as a click on the button
            ' would.
            If e.KeyCode = Cd_Campo_Pesq Then btnCodigoIndicadorOperacao_Click(sender, e)
        Catch Exp As Exception
            Call Trata_Erros(Exp.Message + vbCrLf + "Natureza do Evento: " + MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txtCodigoIndicadorOperacao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCodigoIndicadorOperacao.KeyPress
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub
    Private Sub txtCodigoIndicadorOperacao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtCodigoIndicadorOperacao.Validating
        Try
            ' e.Cancel is never set, so focus always leaves the field, even when the code is
            ' unknown.
            Call BuscarCodigoIndicadorOperacao()
        Catch Exp As Exception
            Call Trata_Erros(Exp.Message + vbCrLf + "Natureza do Evento: " + MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btnCodigoIndicadorOperacao_Click(sender As Object, e As EventArgs) Handles btnCodigoIndicadorOperacao.Click
        Try
            ' The button path stores Me.Text in frm_Chamou, whereas the non-numeric path in
            ' BuscarCodigoIndicadorOperacao stores Me.Name with the "_IndicadorOperacao" suffix.
            frm_Chamou = Me.Text
            frm_Nome = Me.Name & "_IndicadorOperacao"
            Call Centra_Pesquisa(frm_PesqCodigoIndicadorOperacao, "frm_PesqCodigoIndicadorOperacao", False, False)
        Catch Exp As Exception
            Call Trata_Erros(Exp.Message + vbCrLf + "Natureza do Evento: " + MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub BuscarCodigoIndicadorOperacao()
        Try
            Dim lngCodigo As String = txtCodigoIndicadorOperacao.Text.Trim

            ' Only numeric text reaches the query. For example, "12" becomes WHERE CD_ID = 12.
            ' Other non-blank text opens the search dialog, and blank text just clears the label.
            If IsNumeric(lngCodigo) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Indicador de Operação."
                ' Lets the status bar repaint before the query blocks the UI thread.
                Application.DoEvents()

                Dim Rst As Recordset = New ADODB.RecordsetClass

                Rst.ActiveConnection = CnBanco
                ' A client-side cursor makes RecordCount return the real row count, so the zero
                ' test below works.
                Rst.CursorLocation = CursorLocationEnum.adUseClient

                Dim StrQuery As String = String.Format("SELECT * FROM TBL_INDICADOR_OPERACAO WHERE CD_ID = {0}", lngCodigo)

                Call Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, ZERO_LONG, Rst, StrQuery)

                If Rst.RecordCount = ZERO_LONG Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txtCodigoIndicadorOperacao, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                Else
                    ' Writing the stored CD_ID back to the box normalises the input. For example,
                    ' "007" matches CD_ID = 7 and the box then shows "7".
                    txtCodigoIndicadorOperacao.Text = Rst.Fields("CD_ID").Value.ToString
                    lblCodigoIndicadorOperacao.Text = $"({Rst.Fields("DS_CODIGO_OPERACAO").Value}) - {Rst.Fields("DS_TIPO_OPERACAO").Value}"
                    ' An empty message clears any earlier error icon.
                    Call Provider_Erro(frm_Principal.ErrorProvider, txtCodigoIndicadorOperacao, String.Empty, ErrorIconAlignment.MiddleLeft)
                End If

                If Rst.State = ObjectStateEnum.adStateOpen Then Rst.Close()

                Rst = Nothing
            Else
                If lngCodigo <> String.Empty Then
                    frm_Chamou = Me.Name & "_IndicadorOperacao"
                    frm_Nome = Me.Name & "_IndicadorOperacao"

                    ' This local instance shadows the form reference used by the button. A new
                    ' dialog is created, shown modally and disposed each time.
                    Dim frm_PesqCodigoIndicadorOperacao As New frm_PesqCodigoIndicadorOperacao

                    frm_PesqCodigoIndicadorOperacao.ShowDialog()
                    frm_PesqCodigoIndicadorOperacao.Dispose()
                Else
                    lblCodigoIndicadorOperacao.Text = ""
                End If
            End If

        Catch Exp As Exception
            Call Trata_Erros(Exp.Message + vbCrLf + "Natureza do Evento: " + MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtNumeroBeneficioMunicipal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtNumeroBeneficioMunicipal.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txtCreditoPresumido_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtCreditoPresumido.Validating
        ' The label and the error are reset before any check, so clearing the field leaves neither
        ' a stale description nor an icon.
        lblDescricaoCreditoPresumido.Text = String.Empty
        Provider_Erro(frm_Principal.ErrorProvider, txtCreditoPresumido, String.Empty)

        If String.IsNullOrWhiteSpace(txtCreditoPresumido.Text) Then Return

        Dim codigo As Double
        ' The text is parsed as Double to match Codigo. Text that cannot be parsed gets the same
        ' message as a code that does not exist.
        If Not Double.TryParse(txtCreditoPresumido.Text, codigo) Then
            Provider_Erro(frm_Principal.ErrorProvider, txtCreditoPresumido, "Código não encontrado")
            Return
        End If

        ' The predicate filters the records and FirstOrDefault returns the first match, or Nothing
        ' when there is none.
        Dim creditoPresumido = _contexto.
            BuscarTodosRegistros(Of CreditoPresumido)(Function(x) x.Codigo = codigo).
            FirstOrDefault

        If creditoPresumido Is Nothing Then
            Provider_Erro(frm_Principal.ErrorProvider, txtCreditoPresumido, "Código não encontrado")
            Return
        End If

        lblDescricaoCreditoPresumido.Text = $"{creditoPresumido.CodigoCreditoPresumido} - {creditoPresumido.DescricaoCreditoPresumido}"
    End Sub
    Private Sub btnCreditoPresumido_Click(sender As Object, e As EventArgs) Handles btnCreditoPresumido.Click
        frm_Chamou = Me.Name
        Call Centra_Pesquisa_Sem_Maximizar(frm_PesqCreditoPresumidoIbsCbs)
        ' Validation is re-run right after the search call with a throwaway CancelEventArgs, so
        ' the label reflects whatever the text box now holds.
        txtCreditoPresumido_Validating(sender, New System.ComponentModel.CancelEventArgs)
    End Sub
    Private Sub txtCreditoPresumido_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCreditoPresumido.KeyPress
        ' Funcoes.Numeros maps the key's character code, and the result replaces the typed
        ' character.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtContaContabilEDF_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_ContaContabilEDF.Validating
        lblDescricaoContaContabilEDF.Text = String.Empty
        Provider_Erro(frm_Principal.ErrorProvider, txt_ContaContabilEDF, String.Empty)

        If String.IsNullOrWhiteSpace(txt_ContaContabilEDF.Text) Then Return

        Dim codigo As Double
        If Not Double.TryParse(txt_ContaContabilEDF.Text, codigo) Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_ContaContabilEDF, "Código não encontrado")
            Return
        End If

        ' The same pattern as the presumed-credit lookup, matching CodigoConta in PlanoConta.
        Dim contaContabil = _contexto.
            BuscarTodosRegistros(Of PlanoConta)(Function(x) x.CodigoConta = codigo).
            FirstOrDefault

        If contaContabil Is Nothing Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_ContaContabilEDF, "Código não encontrado")
            Return
        End If

        ' The label shows the classification followed by the account description.
        lblDescricaoContaContabilEDF.Text = $"{contaContabil.DescricaoClassificacao} - {contaContabil.DescricaoConta}"
    End Sub
    Private Sub btnContaContabilEDF_Click(sender As Object, e As EventArgs) Handles btn_ContaContabilEDF.Click
        frm_Chamou = Me.Name
        Call Centra_Pesquisa_Sem_Maximizar(frm_PesqContabil_Plano_Contas)
        ' As with the presumed-credit button, the label is refreshed from the text box once the
        ' plan-of-accounts search returns.
        txtContaContabilEDF_Validating(sender, New System.ComponentModel.CancelEventArgs)
    End Sub
    Private Sub txtContaContabilEDF_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_ContaContabilEDF.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

End Class
