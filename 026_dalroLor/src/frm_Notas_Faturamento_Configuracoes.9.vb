' Handles the lookup fields on this settings form for a payment method, a wallet code and a
' document type. The payment-method and wallet fields share one pattern: a button or the
' Cd_Campo_Pesq key opens a modal search grid over a SEL_FINANCEIRO view, the shared
' Codigo_Pesquisado carries the picked code back, and BuscaNomePesquisaSecundaria fills the
' description label. Typing a code and leaving the box runs that same lookup directly. The
' document-type code is checked through _faturamentoServicoBusca instead, and it must have
' return-type code 1. Most handlers pass errors to Trata_Erros with the handler's name.
Imports System.ComponentModel
Imports Mivorio.Empresarial.Repositorio.Faturamentos

Partial Public Class frm_Notas_Faturamento_Configuracoes

    Private Sub btnFormaPagamentoTalroLix_Click(sender As Object, e As EventArgs) Handles btnFormaPagamentoTalroLix.Click
        Try
            ' The caller's name is recorded before the dialog opens, and Codigo_Pesquisado is
            ' zeroed. After the dialog, only a code stored during it can pass the
            ' greater-than-zero check, so a leftover value from an earlier search cannot.
            Variaveis.frm_Nome = Me.Name
            Codigo_Pesquisado = 0

            Dim objParametrosPesquisa As New ParametrosPesquisa()

            objParametrosPesquisa.tituloFormulario = "Pesquisa de Forma de Pagamento"

            objParametrosPesquisa.AdicionarColunaGrid("Código", "CD_FORMA_PAGAMENTO", False, 300, True, False, DataGridViewContentAlignment.NotSet)
            objParametrosPesquisa.AdicionarColunaGrid("Descrição Forma de Pagamento", "DS_FORMA_PAGAMENTO", False, 800, True, True, DataGridViewContentAlignment.NotSet)

            objParametrosPesquisa.tabelaPesquisa = "SEL_FINANCEIRO_FORMAS_PAGAMENTO"
            objParametrosPesquisa.sqlPesquisa = "SELECT CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO FROM SEL_FINANCEIRO_FORMAS_PAGAMENTO "

            ' ShowDialog blocks here until the search window closes, so the check below sees
            ' whatever code the search left.
            Dim Obj_FormPrint As New frmPesquisaPadraoPraticagem(objParametrosPesquisa, 0)

            Call Obj_FormPrint.ShowDialog()

            ' Zero means the dialog closed with no selection, and the label and box are left
            ' untouched.
            If Codigo_Pesquisado > 0 Then
                BuscaNomePesquisaSecundaria(Codigo_Pesquisado, "SEL_FINANCEIRO_FORMAS_PAGAMENTO", lblFormaPagamentoTalroLix, txtFormaPagamentoTalroLix, "DS_FORMA_PAGAMENTO", "CD_FORMA_PAGAMENTO", "", True, False)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtFormaPagamentoTalroLix_KeyDown(sender As Object, e As KeyEventArgs) Handles txtFormaPagamentoTalroLix.KeyDown
        Try
            ' Pressing the key held in Cd_Campo_Pesq reuses the button handler, so the box and the
            ' button open the same search.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btnFormaPagamentoTalroLix_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCarteiraTalroLix.KeyPress, txtFormaPagamentoTalroLix.KeyPress
        ' Each typed character is replaced with the character that Numeros returns for its code.
        ' The same filter is shared by both code boxes.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtFormaPagamentoTalroLix_Validating(sender As Object, e As CancelEventArgs) Handles txtFormaPagamentoTalroLix.Validating
        Try
            ' An empty box clears the description and passes validation without a lookup.
            If String.IsNullOrEmpty(txtFormaPagamentoTalroLix.Text) Then
                lblFormaPagamentoTalroLix.Text = ""
                Exit Sub
            End If

            ' Text that cannot convert to Long throws here. The exception is reported through
            ' Trata_Erros, and e.Cancel is never set, so focus can still leave the box.
            Codigo_Pesquisado = CType(txtFormaPagamentoTalroLix.Text, Long)
            BuscaNomePesquisaSecundaria(Codigo_Pesquisado, "SEL_FINANCEIRO_FORMAS_PAGAMENTO", lblFormaPagamentoTalroLix, txtFormaPagamentoTalroLix, "DS_FORMA_PAGAMENTO", "CD_FORMA_PAGAMENTO", "", True, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtCarteiraTalroLix_Validating(sender As Object, e As CancelEventArgs) Handles txtCarteiraTalroLix.Validating
        Try

            If String.IsNullOrEmpty(txtCarteiraTalroLix.Text) Then
                lblCarteiraTalroLix.Text = ""
                Exit Sub
            End If

            Codigo_Pesquisado = CType(txtCarteiraTalroLix.Text, Long)
            ' The wallet lookup mirrors the payment one but reads DS_CARTEIRA and CD_CARTEIRA from
            ' SEL_FINANCEIRO_CARTEIRA.
            BuscaNomePesquisaSecundaria(Codigo_Pesquisado, "SEL_FINANCEIRO_CARTEIRA", lblCarteiraTalroLix, txtCarteiraTalroLix, "DS_CARTEIRA", "CD_CARTEIRA", "", True, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub 'VALIDATING

    Private Sub txtCarteiraTalroLix_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCarteiraTalroLix.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btnCarteiraTalroLix_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnCarteiraTalroLix_Click(sender As Object, e As EventArgs) Handles btnCarteiraTalroLix.Click
        Try
            Variaveis.frm_Nome = Me.Name
            Codigo_Pesquisado = 0

            Dim objParametrosPesquisa As New ParametrosPesquisa()

            objParametrosPesquisa.tituloFormulario = "Pesquisa de Carteira"

            objParametrosPesquisa.AdicionarColunaGrid("Código", "CD_CARTEIRA", False, 300, True, False, DataGridViewContentAlignment.NotSet)
            ' Unlike the payment grid, the description column here passes True as its third
            ' argument.
            objParametrosPesquisa.AdicionarColunaGrid("Descrição Carteira", "DS_CARTEIRA", True, 800, True, True, DataGridViewContentAlignment.NotSet)

            objParametrosPesquisa.tabelaPesquisa = "SEL_FINANCEIRO_CARTEIRA"
            objParametrosPesquisa.sqlPesquisa = "SELECT CD_CARTEIRA, DS_CARTEIRA FROM SEL_FINANCEIRO_CARTEIRA "

            Dim Obj_FormPrint As New frmPesquisaPadraoPraticagem(objParametrosPesquisa, 0)

            Call Obj_FormPrint.ShowDialog()

            If Codigo_Pesquisado > 0 Then
                BuscaNomePesquisaSecundaria(Codigo_Pesquisado, "SEL_FINANCEIRO_CARTEIRA", lblCarteiraTalroLix, txtCarteiraTalroLix, "DS_CARTEIRA", "CD_CARTEIRA", "", True, False)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnTipoDocumento_Click(sender As Object, e As EventArgs) Handles btnTipoDocumento.Click
        ' The caller name gets a "_DevolucaoRapida" suffix rather than the plain form name the
        ' other searches use. This handler has no Try block, so exceptions from Centra_Pesquisa
        ' are not routed to Trata_Erros.
        Variaveis.frm_Nome = $"{Me.Name}_DevolucaoRapida"

        Call Centra_Pesquisa(frm_PesqTipo_Documentos, "frm_Tipo_Documentos", False, False)
    End Sub

    Private Sub txtTipoDocumento_KeyDown(sender As Object, e As KeyEventArgs) Handles txtTipoDocumento.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btnTipoDocumento_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtTipoDocumento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTipoDocumento.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub


    Private Sub txtTipoDocumento_Validating(sender As Object, e As CancelEventArgs) Handles txtTipoDocumento.Validating
        Try
            ' When the box holds the text in txt_DescCampo, validation is skipped entirely.
            If txtTipoDocumento.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txtTipoDocumento.Text) Then
                ' The status text is set, and DoEvents lets it repaint before the lookup call
                ' blocks the UI thread.
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo de Documento"

                Application.DoEvents()

                ' CInt throws on a numeric value outside Integer range, for example 3000000000,
                ' and that exception lands in the catch.
                Dim tipoDocumento = _faturamentoServicoBusca.BuscarTipoDocumento(CInt(txtTipoDocumento.Text))

                If tipoDocumento Is Nothing Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txtTipoDocumento, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    ' Cancelling keeps focus in the box until a code that exists is entered.
                    e.Cancel = True
                    Exit Sub
                End If

                ' Only a document type whose CodigoTipoDevolucao is 1 is accepted. Any other
                ' value, for example 2, shows the error and cancels validation.
                If tipoDocumento.CodigoTipoDevolucao <> 1 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txtTipoDocumento, "O tipo de documento precisa ser '1-Devolucação Total de Venda'.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                    Exit Sub
                End If

                lblTipoDocumento.Text = tipoDocumento.DescricaoDocumento
                ' An empty message clears any error icon left by an earlier failed attempt.
                Call Provider_Erro(frm_Principal.ErrorProvider, txtTipoDocumento, "", ErrorIconAlignment.MiddleLeft)
            Else
                ' Non-numeric text is not rejected. It only clears the label and the error icon.
                lblTipoDocumento.Text = String.Empty
                Call Provider_Erro(frm_Principal.ErrorProvider, txtTipoDocumento, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub lkbTipoDocumento_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkbTipoDocumento.LinkClicked
        ' Codigo_Pesquisado is set only when the box holds a number. Otherwise it keeps whatever
        ' value the last search or validation left before the document-type form opens as an MDI
        ' child of frm_Principal.
        Variaveis.frm_Nome = "CHAMOU_CADASTRO"

        If IsNumeric(txtTipoDocumento.Text) Then
            Codigo_Pesquisado = CType(txtTipoDocumento.Text, Long)
        End If

        Call CentraMDIFilho(frm_Principal, frm_Tipo_Documentos, 0L)
    End Sub


End Class
