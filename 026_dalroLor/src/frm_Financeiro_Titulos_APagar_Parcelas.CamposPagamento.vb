' Handles the payment-side fields of a payable instalment: a payment date box kept in step with a
' date picker, and a cash register code box with its own search dialog. Validating the date copies
' it into the picker, and the picker's ValueChanged writes it back as dd/MM/yyyy, so the two
' always agree. The register code is first resolved by BuscaNomePesquisaSecundaria, and the label
' is then replaced with ObterDescricaoCaixa's description.
Imports System.ComponentModel
Imports System.Reflection

Partial Public Class frm_Financeiro_Titulos_APagar_Parcelas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The connectivity seal and check digit are stored only when numeric (Gravar), as are the
    ''' cash register code and the dates typed as digits.
    ''' </summary>
    Private Sub txtDV_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDV.KeyPress, txtLacreConectividade.KeyPress, txtCaixa.KeyPress, txt_DtPagamento.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtPagamento_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtPagamento.Validating
        Try
            ' A blank date is allowed: the error is cleared and validation passes.
            If Trim(txt_DtPagamento.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtPagamento, "", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
            ' When Format_Data returns False, focus stays in the box. Otherwise CDate parses the
            ' text into the picker, whose ValueChanged rewrites the text, so "5/3/2024" ends up as
            ' "05/03/2024".
            If Not Format_Data(txt_DtPagamento, txt_DtPagamento.Text) Then
                e.Cancel = True
                Exit Sub
            End If
            dtp_Pagamento.Value = CDate(txt_DtPagamento.Text)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub dtp_Pagamento_ValueChanged(sender As Object, e As EventArgs) Handles dtp_Pagamento.ValueChanged
        txt_DtPagamento.Text = Format(dtp_Pagamento.Value, "dd/MM/yyyy")
    End Sub

    Private Sub txtCaixa_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCaixa.KeyDown
        If e.KeyCode = Cd_Campo_Pesq Then Call btnCaixa_Click(sender, e)
    End Sub

    Private Sub txtCaixa_Validating(sender As Object, e As CancelEventArgs) Handles txtCaixa.Validating
        If IsNumeric(txtCaixa.Text) Then
            ' The lookup names CD_USUARIO as its description column, which puts a user code in
            ' lblCaixa; the next line replaces it with the register's description, or "" when the
            ' box is empty after the lookup.
            FuncoesPraticagem.BuscaNomePesquisaSecundaria(txtCaixa.Text, "TBL_FINANCEIRO_HISTORICO_CAIXA", lblCaixa, txtCaixa, "CD_USUARIO", "CD_CODIGO", "", True, False)
            lblCaixa.Text = If(txtCaixa.Text <> "", ObterDescricaoCaixa(txtCaixa.Text), "")
        Else
            lblCaixa.Text = ""
        End If
    End Sub

    Private Sub btnCaixa_Click(sender As Object, e As EventArgs) Handles btnCaixa.Click
        Variaveis.frm_Nome = Me.Name
        ' Codigo_Pesquisado is reset first, so closing the search without a pick leaves it at 0
        ' and nothing below runs.
        Variaveis.Codigo_Pesquisado = 0

        Dim parametros As New ParametrosPesquisa
        With parametros
            .tituloFormulario = "Pesquisa de Caixa"
            .AdicionarColunaGrid("Código", "CD_CODIGO", False, 300, True, False, DataGridViewContentAlignment.NotSet)
            .AdicionarColunaGrid("Operador", "DS_USUARIO", False, 300, True, True, DataGridViewContentAlignment.NotSet)
            .AdicionarColunaGrid("Data de Abertura", "DT_ABERTURA", False, 300, True, True, DataGridViewContentAlignment.NotSet)
            .AdicionarColunaGrid("Data de Fechamento", "DT_FECHAMENTO", False, 300, True, True, DataGridViewContentAlignment.NotSet)
            .tabelaPesquisa = "TBL_FINANCEIRO_HISTORICO_CAIXA"
            .sqlPesquisa =
                "SELECT CAIXA.CD_CODIGO, USUARIO.CD_USUARIO, USUARIO.DS_USUARIO, CAIXA.DT_ABERTURA, CAIXA.DT_FECHAMENTO " +
                "FROM TBL_FINANCEIRO_HISTORICO_CAIXA CAIXA " +
                "LEFT JOIN TBL_USUARIOS USUARIO ON USUARIO.CD_CODUSUARIO = CAIXA.CD_USUARIO"
        End With
        Dim formularioPesquisa As New frmPesquisaPadraoPraticagem(parametros, 0)
        formularioPesquisa.ShowDialog()

        If Variaveis.Codigo_Pesquisado > 0 Then
            FuncoesPraticagem.BuscaNomePesquisaSecundaria(Variaveis.Codigo_Pesquisado, "TBL_FINANCEIRO_HISTORICO_CAIXA", lblCaixa, txtCaixa, "CD_USUARIO", "CD_CODIGO", "", True, False)
            ' The label is replaced only when the lookup left a numeric user code in it.
            If IsNumeric(lblCaixa.Text) Then lblCaixa.Text = If(txtCaixa.Text <> "", ObterDescricaoCaixa(txtCaixa.Text), "")
        End If
    End Sub

End Class
