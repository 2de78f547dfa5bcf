' Event handlers for a transfer form's accounting-table, cash-register and currency fields. Each
' field filters keystrokes, opens its search when the shared key Cd_Campo_Pesq is pressed, and on
' Validating looks up the typed code to fill a description label. The search dialogs return their
' choice through the shared Codigo_Pesquisado and SelecionouRegistroPesquisa, which callers reset
' before or after reading them. The currency code and the foreign amount both feed
' AlterarValorLancamentoCalculandoCotacaoMoeda, which converts the amount and writes the result
' into txt_VlTransferencia.
Imports System.ComponentModel
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Negocios.Financeiro
Imports Mivorio.Empresarial.UI
Imports Mivorio.Empresarial.Dominio.Entidades

Partial Public Class frm_Financeiro_Conta_Corrente_Transferencias
  Inherits System.Windows.Forms.Form

  Private Sub txt_TabelaContabil_GotFocus(sender As Object, e As EventArgs) Handles txt_TabelaContabil.GotFocus

    Call ComFocus(Me, txt_TabelaContabil, "Tabela Contábil.", 1)

  End Sub

  Private Sub txt_TabelaContabil_LostFocus(sender As Object, e As EventArgs) Handles txt_TabelaContabil.LostFocus

    Call SemFocus(Me, txt_TabelaContabil, 1)

  End Sub

  Private Sub txt_TabelaContabil_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_TabelaContabil.KeyPress

    ' Each typed character goes to Numeros as its integer code, and whatever Numeros returns
    ' replaces the keystroke, so the filtering rule lives there.
    e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

  End Sub

  Private Sub txt_TabelaContabil_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_TabelaContabil.KeyDown

    Try

      ' Pressing the search key opens the same dialog as the button, passing the KeyEventArgs on
      ' as plain EventArgs.
      If e.KeyCode = Cd_Campo_Pesq Then

        Call btn_TabelaContabil_Click(sender, e)

      End If

    Catch ex As Exception

      Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name & "", Me.Name, Nothing)

    End Try

  End Sub

  Private Sub txt_TabelaContabil_Validating(sender As Object, e As CancelEventArgs) Handles txt_TabelaContabil.Validating

    Try

      ' When the box holds txt_DescCampo, validation stops before any lookup, and the label and
      ' error icon stay as they were.
      If txt_TabelaContabil.Text = txt_DescCampo Then
        Exit Sub
      End If

      ' Non-numeric text, empty included, clears the label and icon without cancelling, so leaving
      ' the field blank is accepted.
      If IsNumeric(txt_TabelaContabil.Text) Then
        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela Contábil."
        Application.DoEvents()

        Dim limpa_Rs As New ADODB.Recordset
        Dim linha_sql As String

        With limpa_Rs
          .ActiveConnection = CnBanco
          ' In ADO, 3 is adUseClient. A client-side cursor reports a real RecordCount, which the
          ' zero check below relies on.
          .CursorLocation = 3

          ' A code only counts as found when its NR_METODO_USO_MULTIPLA_CONTABILIZACAO is 0 or 2.
          ' Any other value gives RecordCount 0 and blocks leaving the field.
          linha_sql = "SELECT DS_TABELA_CONTABIL FROM DBO.TBL_CONTABIL_TABELA_CONTABIL WHERE CD_TABELA_CONTABIL = " & txt_TabelaContabil.Text & " AND (NR_METODO_USO_MULTIPLA_CONTABILIZACAO = 0 OR NR_METODO_USO_MULTIPLA_CONTABILIZACAO = 2) "

          Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, limpa_Rs, linha_sql)
          Try

          linha_sql = ""

          If .RecordCount = 0 Then
            Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_TabelaContabil, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)

            ' Cancelling keeps focus here until a valid code is typed or the text is made
            ' non-numeric.
            e.Cancel = True
          Else

            ' Appending "" turns a DBNull description into an empty string instead of throwing.
            lbl_TabelaContabil.Text = .Fields("DS_TABELA_CONTABIL").Value & ""
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_TabelaContabil, "", ErrorIconAlignment.MiddleLeft)

          End If

          Finally
            ' The recordset is closed even if reading the field throws. The outer Catch then
            ' reports the error.
            Call Fechar_Recordset(limpa_Rs)
          End Try

          limpa_Rs = Nothing
        End With
      Else
        lbl_TabelaContabil.Text = ""
        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_TabelaContabil, "", ErrorIconAlignment.MiddleLeft)

      End If

    Catch ex As Exception

      Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name & "", Me.Name, Nothing)

    End Try

  End Sub

  Private Sub txtCaixa_Validating(sender As Object, e As CancelEventArgs) Handles txtCaixa.Validating

    ' The lookup first fills lblCaixa from CD_USUARIO, and the next line replaces that with
    ' ObterDescricaoCaixa's text. This field never sets e.Cancel.
    If IsNumeric(Me.txtCaixa.Text) Then
      BuscaNomePesquisaSecundaria(Me.txtCaixa.Text, "TBL_FINANCEIRO_HISTORICO_CAIXA", Me.lblCaixa, Me.txtCaixa, "CD_USUARIO", "CD_CODIGO", String.Empty, True, False)
      Me.lblCaixa.Text = If(Me.txtCaixa.Text <> "", ObterDescricaoCaixa(Me.txtCaixa.Text), "")

    Else
      Me.lblCaixa.Text = ""

    End If

  End Sub

  Private Sub btnCaixa_Click(sender As Object, e As EventArgs) Handles btnCaixa.Click

    frm_Nome = Me.Name
    ' Resetting Codigo_Pesquisado to 0 before the modal dialog means a cancelled search leaves 0
    ' and skips the fill below.
    Codigo_Pesquisado = 0

    Dim parametros As New ParametrosPesquisa
    parametros.tituloFormulario = "Pesquisa de Caixa"

    parametros.AdicionarColunaGrid("Código", "CD_CODIGO", False, 300, True, False, DataGridViewContentAlignment.NotSet)
    parametros.AdicionarColunaGrid("Operador", "DS_USUARIO", False, 300, True, True, DataGridViewContentAlignment.NotSet)
    parametros.AdicionarColunaGrid("Data de Abertura", "DT_ABERTURA", False, 300, True, True, DataGridViewContentAlignment.NotSet)
    parametros.AdicionarColunaGrid("Data de Fechamento", "DT_FECHAMENTO", False, 300, True, True, DataGridViewContentAlignment.NotSet)

    parametros.tabelaPesquisa = "TBL_FINANCEIRO_HISTORICO_CAIXA"

    ' The LEFT JOIN keeps cash rows that have no matching user, showing them with a blank
    ' operator.
    parametros.sqlPesquisa = "SELECT CAIXA.CD_CODIGO, USUARIO.CD_USUARIO, USUARIO.DS_USUARIO, CAIXA.DT_ABERTURA, CAIXA.DT_FECHAMENTO FROM TBL_FINANCEIRO_HISTORICO_CAIXA CAIXA LEFT JOIN TBL_USUARIOS USUARIO ON USUARIO.CD_CODUSUARIO = CAIXA.CD_USUARIO"

    Dim form As New frmPesquisaPadraoPraticagem(parametros, 0)
    form.ShowDialog()

    If Codigo_Pesquisado > 0 Then
      BuscaNomePesquisaSecundaria(Codigo_Pesquisado, "TBL_FINANCEIRO_HISTORICO_CAIXA", Me.lblCaixa, Me.txtCaixa, "CD_USUARIO", "CD_CODIGO", String.Empty, True, False)
      ' The description replaces the label only when the lookup left a numeric value in it.
      If IsNumeric(Me.lblCaixa.Text) Then Me.lblCaixa.Text = If(Me.txtCaixa.Text <> "", ObterDescricaoCaixa(Me.txtCaixa.Text), "")
    End If

  End Sub

  Private Sub txtMoeda_KeyDown(sender As Object, e As KeyEventArgs) Handles txtMoeda.KeyDown

    Try

      If e.KeyCode = Cd_Campo_Pesq Then

        Call btnMoeda_Click(sender, e)

      End If

    Catch ex As Exception

      Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name & "", Me.Name, Nothing)

    End Try

  End Sub

  Private Sub txtMoeda_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtMoeda.KeyPress

    e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

  End Sub

  Private Sub btnMoeda_Click(sender As Object, e As EventArgs) Handles btnMoeda.Click

    frm_Nome = Me.Name & "_Moeda"

    Call Centra_Pesquisa(frm_PesqPadrao, "frm_Financeiro_Moedas", False, False)

    If SelecionouRegistroPesquisa Then

      ' The flag is cleared at once so a later search cannot reuse this selection.
      SelecionouRegistroPesquisa = False

      BuscaNomePesquisaSecundaria(Codigo_Pesquisado, "TBL_FINANCEIRO_MOEDAS", Me.lblMoeda, Me.txtMoeda, "DS_MOEDA", "CD_MOEDA", String.Empty, True, False)

      Call Provider_Erro(frm_Principal.ErrorProvider, txtMoeda, "", ErrorIconAlignment.MiddleLeft)

    End If

  End Sub

  Private Sub txtMoeda_Validating(sender As Object, e As CancelEventArgs) Handles txtMoeda.Validating

    ' Only a successful lookup triggers recalculation. A failed one neither cancels nor clears the
    ' amount.
    Dim resultado As Boolean = BuscaNomePesquisaSecundaria(Me.txtMoeda.Text, "TBL_FINANCEIRO_MOEDAS", Me.lblMoeda, Me.txtMoeda, "DS_MOEDA", "CD_MOEDA", String.Empty, False, False)

    If resultado Then

      Call Provider_Erro(frm_Principal.ErrorProvider, txtMoeda, "", ErrorIconAlignment.MiddleLeft)

      ' Passing txtValorMoeda as campo skips the recalculation while the foreign amount is empty.
      AlterarValorLancamentoCalculandoCotacaoMoeda(Me.txtValorMoeda)

    End If

  End Sub

  Private Sub txtValorMoeda_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtValorMoeda.KeyPress

    ' NumerosD also gets the active control's current text, so which keys are allowed can depend
    ' on what is already typed.
    e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

  End Sub

  Private Sub txtValorMoeda_Validating(sender As Object, e As CancelEventArgs) Handles txtValorMoeda.Validating

    Try

      If Me.txtValorMoeda.Text = txt_DescCampo Then
        Exit Sub
      End If

      ' Passing txtMoeda means nothing is recalculated until a currency code is entered.
      AlterarValorLancamentoCalculandoCotacaoMoeda(Me.txtMoeda)

      Call Provider_Erro(frm_Principal.ErrorProvider, Me.txtValorMoeda, "", ErrorIconAlignment.MiddleLeft)

    Catch ex As Exception

      Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name & "", Me.Name, Nothing)

    End Try

  End Sub

  ''' <summary>
  ''' Converts txtValorMoeda at the rate for txtMoeda into the transfer amount. campo is only
  ''' checked for emptiness, which lets each caller require the other field to be filled first.
  ''' </summary>
  Private Sub AlterarValorLancamentoCalculandoCotacaoMoeda(campo As TextBox)

    If campo.Text = "" Then

      Exit Sub

    End If

    If Me.txtValorMoeda.Text <> "" Then
      Dim valorMoeda As Decimal?

      valorMoeda = New ConversaoValorMoedaServico(RepositorioBaseEmpresarial.ObterInstancia).ConverterValorMoeda(
        Me.txtValorMoeda.Text, If(Me.txtMoeda.Text = "", 0, Me.txtMoeda.Text)
        )

      ' When the service returns Nothing, txt_VlTransferencia keeps its previous value.
      If valorMoeda.HasValue Then
        Me.txt_VlTransferencia.Text = valorMoeda
      End If

    End If

    ' Formatting runs whenever campo is non-empty, even if no conversion happened.
    Call Formata_Campos()

  End Sub

  Private Sub txtCaixa_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCaixa.KeyDown

    Try

      If e.KeyCode = Cd_Campo_Pesq Then

        ' The search key opens the cash search, the same as clicking btnCaixa.
        Call btnCaixa_Click(sender, e)

      End If

    Catch ex As Exception

      Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name & "", Me.Name, Nothing)
    End Try
  End Sub

  Private Sub txtCaixa_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCaixa.KeyPress
    e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
  End Sub

End Class
