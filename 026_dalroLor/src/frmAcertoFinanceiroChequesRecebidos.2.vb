' Event handlers for the received-cheques settlement form, each forwarding to a form-level
' routine. Lookup buttons and their text boxes share one path: open a search screen, copy the
' chosen code from Variaveis into the field, fill the matching description label, then send a Tab
' keystroke to move focus on. Code fields pass every typed character through Numeros. Validating
' handlers resolve the typed code and set or clear the error icon on frm_Principal.ErrorProvider.
' The search screens report back through the shared flags Variaveis.SelecionouRegistroPesquisa and
' Codigo_Pesquisado.
Imports System.ComponentModel
Imports dalroLor.AcertoFinanceiro
Partial Public Class frmAcertoFinanceiroChequesRecebidos
    Inherits System.Windows.Forms.Form

#Region "####### EVENTOS"

    Private Sub frmAcertoFinanceiroChequesRecebidos_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Runs only after the close has gone through, so it never sees a close that FormClosing
        ' cancelled.
        Procedures.Libera_Form(Me)
    End Sub

    Private Sub frmAcertoFinanceiroChequesRecebidos_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' A True result from ValidarFecharFormulario cancels the close and keeps the form open.
        e.Cancel = ValidarFecharFormulario()
    End Sub

    Private Sub frmAcertoFinanceiroChequesRecebidos_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Passes the key and the Shift state, so shortcut routines can tell a plain key from its
        ' Shift combination.
        ExecutarAcaoTeclaAtalho(e.KeyCode, e.Shift)
    End Sub

    Private Sub frmAcertoFinanceiroChequesRecebidos_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Procedures.Enter_Tab(Me, e)
    End Sub

    Private Sub frmAcertoFinanceiroChequesRecebidos_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        CarregarFormulario()
    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Cancelar()
    End Sub

    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Alterar()
    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Excluir()
    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Informacao()
    End Sub

    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Novo(True)
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Close()
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Gravar()
    End Sub

    Private Sub btn_Carteira_Click(sender As Object, e As EventArgs) Handles btn_Carteira.Click

        ' The search screen reads frm_Nome to learn which field of this form asked for it.
        Variaveis.frm_Nome = Me.Name + "Carteira"
        ' Reset first, so a True left over from an earlier search is not read as a choice made in
        ' this one.
        Variaveis.SelecionouRegistroPesquisa = False
        Call Procedures.Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)
        If Variaveis.SelecionouRegistroPesquisa = True Then

            ' Looks the chosen code up in CD_CARTEIRA of TBL_FINANCEIRO_CARTEIRA, filling
            ' txt_Carteira and lbl_Carteira with DS_CARTEIRA.
            FuncoesPraticagem.BuscaNomePesquisaSecundaria(Variaveis.Codigo_Pesquisado, "TBL_FINANCEIRO_CARTEIRA", lbl_Carteira, txt_Carteira, "DS_CARTEIRA", "CD_CARTEIRA", "", True, False)

        End If
        ' Sent whether or not a record was chosen, so focus moves on after the search screen
        ' closes.
        SendKeys.Send("{TAB}")
    End Sub
    Private Sub btnContaCorrenteBaixa_Click(sender As Object, e As EventArgs) Handles btnContaCorrenteBaixa.Click
        PesquisarContaCorrenteBaixa()
        SendKeys.Send("{TAB}")
    End Sub
    Private Sub btnContaCorrenteTransferencia_Click(sender As Object, e As EventArgs)
        PesquisarContaCorrenteTransferencia()
        SendKeys.Send("{TAB}")
    End Sub
    Private Sub btn_Bacen_Click(sender As Object, e As EventArgs) Handles btn_Bacen.Click
        PesquisarBacen()
        SendKeys.Send("{TAB}")
    End Sub
    Private Sub btn_Praca_Click(sender As Object, e As EventArgs) Handles btn_Praca.Click
        PesquisarPraca()
        SendKeys.Send("{TAB}")
    End Sub
    Private Sub btn_Vendedor_Click(sender As Object, e As EventArgs) Handles btn_Vendedor.Click
        PesquisarVendedor()
        SendKeys.Send("{TAB}")
    End Sub
    Private Sub btnOperacao_Click(sender As Object, e As EventArgs) Handles btnOperacao.Click

        ' Searches only operations of type ChequeRecebidos.
        frmAcertoFinanceiroOperacoes.ChamarFormularioPesquisa(True, TipoMovimentacao.ChequeRecebidos, "")

        If Variaveis.SelecionouRegistroPesquisa = True Then
            ' Copies the code before verifying, because VerificarOperacaoInformada and
            ' CarregarDadosContaOperacao both read the text box.
            txtOperacao.Text = Codigo_Pesquisado

            Call AcertoFinanceiro.Biblioteca.VerificarOperacaoInformada(txtOperacao, lblOperacao, TipoMovimentacao.ChequeRecebidos, True)

            CarregarDadosContaOperacao(txtOperacao.Text)

        End If
    End Sub

    Private Sub txt_Carteira_Validating(sender As Object, e As CancelEventArgs) Handles txt_Carteira.Validating

        FuncoesPraticagem.BuscaNomePesquisaSecundaria(txt_Carteira.Text, "TBL_FINANCEIRO_CARTEIRA", lbl_Carteira, txt_Carteira, "DS_CARTEIRA", "CD_CARTEIRA", "", True, False)

    End Sub

    Private Sub txtOperacao_KeyDown(sender As Object, e As KeyEventArgs) Handles txtOperacao.KeyDown


        ' F5 clicks the lookup button, so keyboard and mouse share one search path.
        If e.KeyCode = Keys.F5 Then
            btnOperacao.PerformClick()
        End If

    End Sub

    Private Sub txt_Carteira_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Carteira.KeyDown

        If e.KeyCode = Keys.F5 Then
            btn_Carteira.PerformClick()
        End If

    End Sub

    Private Sub txt_Operacao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtOperacao.KeyPress
        ' Each keystroke is replaced by the character Numeros returns for its code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtOperacao_Validating(sender As Object, e As CancelEventArgs) Handles txtOperacao.Validating
        ' Same verify-then-load order as the lookup button, so typed and searched codes are
        ' treated alike.
        Call AcertoFinanceiro.Biblioteca.VerificarOperacaoInformada(txtOperacao, lblOperacao, TipoMovimentacao.ChequeRecebidos, True)

        CarregarDadosContaOperacao(txtOperacao.Text)

    End Sub

    Private Sub txtContaCorrenteBaixa_GotFocus(sender As Object, e As EventArgs) Handles txtContaCorrenteBaixa.GotFocus
        ' The focus message and its numeric argument pair with the SemFocus call in LostFocus.
        Call ComFocus(Me, txtContaCorrenteBaixa, "Código da Conta Corrente da Baixa.", 0)

    End Sub
    Private Sub txtContaCorrenteBaixa_KeyDown(sender As Object, e As KeyEventArgs) Handles txtContaCorrenteBaixa.KeyDown
        ' Unlike the F5 fields, the search key here is whatever Cd_Campo_Pesq holds.
        If CInt(e.KeyCode) = Cd_Campo_Pesq Then
            PesquisarContaCorrenteBaixa()
        End If
    End Sub

    ''' <summary>
    ''' One filter serves both the bank account field and txt_Carteira.
    ''' </summary>
    Private Sub txtContaCorrenteBaixa_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtContaCorrenteBaixa.KeyPress, txt_Carteira.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtContaCorrenteBaixa_LostFocus(sender As Object, e As EventArgs) Handles txtContaCorrenteBaixa.LostFocus
        Call SemFocus(Me, txtContaCorrenteBaixa, 1)
    End Sub

    Private Sub txtContaCorrenteBaixa_Validating(sender As Object, e As CancelEventArgs) Handles txtContaCorrenteBaixa.Validating
        Try

            ' An empty code shows the error but does not set e.Cancel, so focus can still leave
            ' the field.
            If txtContaCorrenteBaixa.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txtContaCorrenteBaixa, "Código da Conta Corrente da Baixa é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            ' ToLong falls back to 0 if the text won't convert; an empty description means no
            ' match.
            If IsNumeric(txtContaCorrenteBaixa.Text) Then
                lblContaCorrenteBaixa.Text = ObterDescricaoContaCorrenteBaixa(ToLong(txtContaCorrenteBaixa.Text, 0L))

                ' Example: typing 12 with no such account leaves the label empty, so the error
                ' shows, the text is selected and focus stays.
                If String.IsNullOrEmpty(lblContaCorrenteBaixa.Text) Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txtContaCorrenteBaixa, "Nenhuma Conta Corrente com este Código", ErrorIconAlignment.MiddleLeft)
                    txtContaCorrenteBaixa.SelectAll()
                    e.Cancel = True
                Else
                    ' An empty message clears the icon once a valid account is found.
                    Call Provider_Erro(frm_Principal.ErrorProvider, txtContaCorrenteBaixa, "", ErrorIconAlignment.MiddleLeft)
                End If
            Else
                ' Non-numeric text such as "abc" clears the label and flags the field, but focus
                ' may still leave.
                lblContaCorrenteBaixa.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txtContaCorrenteBaixa, "Código da Conta Corrente da Baixa é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If


        Catch ex As Exception
            ' The report joins the exception message and this handler's name on separate lines.
            Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, vbNewLine, System.Reflection.MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtContaCorrenteTransferencia_KeyDown(sender As Object, e As KeyEventArgs)
        ' Uses the same Cd_Campo_Pesq search key as the other account field.
        If CInt(e.KeyCode) = Cd_Campo_Pesq Then
            PesquisarContaCorrenteTransferencia()
        End If
    End Sub

    Private Sub txtContaCorrenteTransferencia_KeyPress(sender As Object, e As KeyPressEventArgs)
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Bacen_GotFocus(sender As Object, e As EventArgs) Handles txt_Bacen.GotFocus
        ' Same focus-message routine as the account field, with a different numeric argument.
        Call ComFocus(Me, txt_Bacen, "Código do Banco Central.", 1)
    End Sub
    Private Sub txt_Bacen_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Bacen.KeyDown
        ' Opens the Bacen search when the search key is pressed.
        If CInt(e.KeyCode) = Cd_Campo_Pesq Then
            PesquisarBacen()
        End If
    End Sub
    Private Sub txt_Bacen_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Bacen.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Bacen_LostFocus(sender As Object, e As EventArgs) Handles txt_Bacen.LostFocus
        Call SemFocus(Me, txt_Bacen, 1)
    End Sub
#End Region

End Class
