' Lets the finance settings form pick a cash payment method, turn the automatic-installment option
' on or off, and pick the e-mail account used for collection letters. A payment method can be
' chosen from a search dialog or typed as a code. Either way the description goes into
' lblFormaPagamentoAVista and the error icon on the text box is cleared. Typed codes are checked
' when the box is validated, against the same CD_TIPO_PAGAMENTO = 0 filter that the dialog uses. A
' typed e-mail account code only fills its label and never blocks focus.
Imports Mivorio.Empresarial.DBO
Imports ADODB
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Base

Partial Public Class frm_Financeiro_Configuracoes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The modal search runs first. Only when it sets Variaveis.SelecionouRegistroPesquisa is
    ''' Codigo_Pesquisado resolved into the label and text box and the error icon cleared.
    ''' </summary>
    Private Sub btnFrPagtoAVista_Click(sender As Object, e As EventArgs) Handles btnFormaPagamentoAVista.Click
        GerarFormularioPesquisaFormaAVista()

        If Variaveis.SelecionouRegistroPesquisa Then
            Call BuscaNomePesquisaSecundaria(Codigo_Pesquisado,
                                             "TBL_FINANCEIRO_FORMAS_PAGAMENTO",
                                             lblFormaPagamentoAVista,
                                             txtFormaPagamentoAVista,
                                             "DS_FORMA_PAGAMENTO",
                                             "CD_FORMA_PAGAMENTO",
                                             "",
                                             True,
                                             False)
            Call Provider_Erro(frm_Principal.ErrorProvider, txtFormaPagamentoAVista, "", ErrorIconAlignment.MiddleLeft)
        End If
    End Sub

    ''' <summary>
    ''' ShowDialog blocks, so the click handler reads the selection flag only after the dialog has
    ''' closed.
    ''' </summary>
    Private Sub GerarFormularioPesquisaFormaAVista()

        Dim parametros As ParametrosPesquisa = New ParametrosPesquisa()
        parametros.tituloFormulario = "Pesquisa Documento Saída"

        parametros.AdicionarColunaGrid("Código", "CD_FORMA_PAGAMENTO", False, 160, True, False, DataGridViewContentAlignment.NotSet)
        parametros.AdicionarColunaGrid("Nome", "DS_FORMA_PAGAMENTO", True, 160, True, True, DataGridViewContentAlignment.NotSet)

        parametros.tabelaPesquisa = "TBL_FINANCEIRO_FORMAS_PAGAMENTO"
        parametros.sqlPesquisa = "SELECT * FROM TBL_FINANCEIRO_FORMAS_PAGAMENTO"
        ' This filter matches the WHERE clause in the Validating handler, so picking from the list
        ' and typing a code accept the same rows.
        parametros.filtroSqlPesquisa = "CD_TIPO_PAGAMENTO = 0"

        Dim formularioPesquisa As frmPesquisaPadraoPraticagem = New frmPesquisaPadraoPraticagem(parametros, 0)
        formularioPesquisa.ShowDialog()

    End Sub

    Private Sub txtFrPagtoAVista_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtFormaPagamentoAVista.Validating
        Try
            ' Text equal to txt_DescCampo skips the lookup and leaves the label and error icon as
            ' they are.
            If txtFormaPagamentoAVista.Text = txt_DescCampo Then
                Exit Sub

            ElseIf IsNumeric(txtFormaPagamentoAVista.Text) Then
                Dim RecTemp As New Recordset
                Dim cnx As String
                With RecTemp
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' The code is formatted with the invariant culture so the SQL always gets a
                    ' period as its decimal separator. For example, a Portuguese-locale "1,5"
                    ' becomes 1.5.
                    cnx = "SELECT * FROM TBL_FINANCEIRO_FORMAS_PAGAMENTO" &
                          " WHERE CD_FORMA_PAGAMENTO = " & CDec(txtFormaPagamentoAVista.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) &
                          " AND CD_TIPO_PAGAMENTO = 0"

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RecTemp, cnx)

                    cnx = String.Empty

                    ' No matching row shows the message and sets e.Cancel, which keeps focus in
                    ' the box until a valid code is entered.
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txtFormaPagamentoAVista, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lblFormaPagamentoAVista.Text = .Fields("DS_FORMA_PAGAMENTO").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txtFormaPagamentoAVista, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()

                End With
                RecTemp = Nothing
            Else
                ' Non-numeric text, including an empty box, clears the label and the error without
                ' querying, so focus may leave.
                lblFormaPagamentoAVista.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txtFormaPagamentoAVista, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            ' On an exception e.Cancel stays unset, so focus can still leave after the error is
            ' reported.
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub VerificarCmbGerarParcelasAutomaticamente()
        ' Any selection other than index 0 enables the combo. That includes -1, when nothing is
        ' selected.
        cmbGerarParcelasAutomaticamente.Enabled = cmb_Recalcular_Parcelas.SelectedIndex <> 0
    End Sub

    Private Sub cmb_Recalcular_Parcelas_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Recalcular_Parcelas.SelectedIndexChanged
        Call VerificarCmbGerarParcelasAutomaticamente()
    End Sub

#Region " Conta e-mail para enviar a carta de Cobrança "

    Private Sub btnContaEmailCobranca_Click(sender As Object, e As EventArgs) Handles btnContaEmailCobranca.Click
        Try
            ' The shared frm_Nome is set to the form name plus "_CartaCobranca" before the
            ' three-column search opens.
            frm_Nome = Me.Name & "_CartaCobranca"

            Call Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "Configuração E-mail", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtDiasVencimentoCartaCobranca_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDiasVencimentoCartaCobranca.KeyPress
        ' The typed character is replaced by the character whose code Numeros returns for the
        ' original key code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtContaEmailCobranca_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtContaEmailCobranca.Validating
        Dim codigoConta As Integer
        ' Only text that parses as an Integer is looked up, so the interpolated value holds digits
        ' and an optional sign only. Other text clears the label, and this handler never cancels
        ' validation.
        If Integer.TryParse(txtContaEmailCobranca.Text, codigoConta) Then
            lblNomeContaEmailCobranca.Text = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of String)($"SELECT DS_CONFIGURACAO FROM TBL_CONFIGURACOES_EMAIL WHERE CD_CONFIGURACAO={codigoConta}")
        Else
            lblNomeContaEmailCobranca.Text = ""
        End If
    End Sub

#End Region

End Class
