' Part of the DDA remittance-file form: it maps a CPF or CNPJ string to a short code and handles
' choosing and validating the checking account. The search button opens a shared lookup form
' tagged through frm_Nome. The Validating handler then resolves the typed code through
' _contaCorrenteServico, first the account and then its bank data, shows the account description,
' and switches the wallet controls on or off by bank number. Errors in both handlers go to
' Trata_Erros.
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Tabelas

Imports Mivorio.Empresarial.Design

Imports System.Data.OleDb


Imports System.ComponentModel

Imports Mivorio.Empresarial.Utilitarios



Imports Mivorio.Empresarial.Negocios.Financeiro.Interfaces

Imports nMivorio.ServicosBancarios

Partial Public Class frm_Financeiro_DDA_Arquivo_Remessa
    Inherits System.Windows.Forms.Form

    Private Function ValidarCnpjCpf(ByVal inscricao As String) As String

        Dim Codigo As String

        ' Dots, slashes and hyphens are stripped so only the length of what remains picks the
        ' branch, e.g. "123.456.789-09" becomes 11 characters and goes to the CPF check; any other
        ' characters stay in.
        Dim Soma_Doc_Fiscal As String = inscricao.Replace(".", "").Replace("/", "").Replace("-", "")

        If Soma_Doc_Fiscal.Length = 11 Then

            ' An 11- or 14-character input that fails its check yields Nothing, while empty input
            ' yields an empty string and any other non-empty length yields "0006" without
            ' validation.
            Codigo = If(Funcoes.CPF_Valido(Soma_Doc_Fiscal) = True, "0001", Nothing)

        ElseIf Soma_Doc_Fiscal.Length = 14 Then

            Codigo = If(UtilitarioTexto.CnpjValido(Soma_Doc_Fiscal) = True, "0003", Nothing)

        ElseIf Soma_Doc_Fiscal.Length > 0 Then

            Codigo = "0006"

        Else

            Codigo = ""

        End If

        Return Codigo

    End Function

    Private Sub btnContaCorrente_Click(sender As Object, e As EventArgs) Handles btnContaCorrente.Click

        Try

            ' frm_Nome is set to this form's name plus "_ContaCorrente" before the lookup form
            ' opens.
            frm_Nome = Me.Name & "_ContaCorrente"

            Centra_Pesquisa(frm_PesqPadrao, "frm_Financeiro_Conta_Corrente", False, False)

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try


    End Sub

    Private Sub txtContaCorrente_Validating(sender As Object, e As CancelEventArgs) Handles txtContaCorrente.Validating

        Try

            If IsNumeric(txtContaCorrente.Text) Then

                ' IsNumeric accepts text such as "1.5" or values past Int32 range that
                ' Convert.ToInt32 rejects; that exception lands in the Catch and is reported
                ' without setting e.Cancel.
                Dim contaCorrente = _contaCorrenteServico.BuscarContaCorrente(Convert.ToInt32(txtContaCorrente.Text))

                If IsNothing(contaCorrente) Then
                    Provider_Erro(frm_Principal.ErrorProvider, txtContaCorrente, "Nenhuma Conta Corrente com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

                    ' Cancelling holds focus in the field until a known code or empty text is
                    ' entered.
                    e.Cancel = True

                    Exit Sub

                End If

                Dim dadosBacen = _contaCorrenteServico.BuscarDadosBacenPorCodigoBanco(contaCorrente.CodigoBacen)

                If IsNothing(dadosBacen) Then

                    ' The text is cleared and the wallet controls re-enabled before throwing, so
                    ' the form looks as if the field were empty; the Catch shows the message and
                    ' focus is not held.
                    txtContaCorrente.Text = ""
                    txt_Carteira.Enabled = True
                    btn_Carteira.Enabled = True

                    Throw New Exception(String.Format("Conta Corrente sem Banco Vinculado! {0}Por favor preencha o cadastro da Conta Corrente e tente novamente!", vbNewLine))

                End If

                Label16.Visible = False

                lblContaCorrente.Text = contaCorrente.Descricao

                Provider_Erro(frm_Principal.ErrorProvider, txtContaCorrente, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

                lblContaCorrente.Location = New Point(247, 238)

                ' Wallet controls are disabled for bank 033 and enabled for any other bank.
                If dadosBacen.NumeroBancoBacen = "033" Then
                    txt_Carteira.Enabled = False
                    btn_Carteira.Enabled = False
                Else
                    txt_Carteira.Enabled = True
                    btn_Carteira.Enabled = True
                End If
            End If

            ' Empty text clears the error, the label and the wallet lock. Non-numeric, non-empty
            ' text reaches neither branch and is left as typed.
            If txtContaCorrente.Text = "" Then

                Provider_Erro(frm_Principal.ErrorProvider, txtContaCorrente, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

                lblContaCorrente.Text = ""
                txt_Carteira.Enabled = True
                btn_Carteira.Enabled = True

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
