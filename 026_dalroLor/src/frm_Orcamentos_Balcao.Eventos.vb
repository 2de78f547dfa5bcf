' Wires the counter quote's lookup fields to their searches and checks. A button or the search key
' opens a search screen, and the chosen code comes back through the shared
' Variaveis.Codigo_Pesquisado. Each field's Validating handler looks up a typed code the same way
' and fills the description label beside the field. Problems are shown through frm_Principal's
' ErrorProvider on the field itself. The lot and pickup point fields filter keystrokes through
' Numeros, and the discount field records its percentage on entry.
Imports System.ComponentModel
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Tabelas.Estoque.Cadastros
Imports Mivorio.Empresarial.Design.ViewModels

''' <summary>
''' Handlers of the counter quote's delivery address, lot, pickup point and item price-table
''' fields that had none, as the quote (frm_Orcamentos), the service-order items and the delivery
''' control handle the same controls.
''' </summary>
Partial Public Class frm_Orcamentos_Balcao

    Private Sub btnEnderecoEntrega_Click(sender As Object, e As System.EventArgs) Handles btnEnderecoEntrega.Click
        Try
            ' The address search is driven by the client in txt_Cliente and returns the
            ' description. The chosen code is then read from Codigo_Pesquisado, so the label must
            ' be filled before the code field.
            lblEnderecoEntrega.Text = _funcoesGenericasEnderecoEntrega.BuscarDescricaoEnderecoEntrega(txt_Cliente.Text)
            txtEnderecoEntrega.Text = Variaveis.Codigo_Pesquisado
        Catch ex As Exception
            Trata_Erros(String.Format("{0} {1}Natureza do Evento: {2}", ex.Message, vbCrLf, System.Reflection.MethodBase.GetCurrentMethod().Name), Me.Name)
            Exit Sub
        End Try
    End Sub

    Private Sub txtEnderecoEntrega_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtEnderecoEntrega.Validating
        Dim codigoEnderecoEntrega As Integer
        ' Only a positive whole number is looked up. Empty, zero, negative or non-numeric text
        ' clears the description and removes the error icon.
        If Integer.TryParse(txtEnderecoEntrega.Text, codigoEnderecoEntrega) AndAlso codigoEnderecoEntrega > 0 Then

            lblEnderecoEntrega.Text = _funcoesGenericasEnderecoEntrega.ObterDescricaoEnderecoEntrega(
                                            txtEnderecoEntrega.Text,
                                            txt_Cliente.Text)

            ' An empty description means no address was found for this code and client. The field
            ' is emptied and flagged, but Validating is not cancelled, so focus can still leave.
            If lblEnderecoEntrega.Text = "" Then
                txtEnderecoEntrega.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txtEnderecoEntrega, "Código de Endereço de Entrega Inexistente")
                Exit Sub
            End If

        Else
            lblEnderecoEntrega.Text = ""
            Provider_Erro(frm_Principal.ErrorProvider, txtEnderecoEntrega)
        End If
    End Sub

    Private Sub txt_PrDesconto_Enter(sender As Object, e As EventArgs) Handles txt_PrDesconto.Enter
        ' Records the percentage held when the field is entered: the typed value if it is a
        ' positive number, otherwise 0.
        percentualDesconto = 0
        If IsNumeric(txt_PrDesconto.Text) AndAlso CDec(txt_PrDesconto.Text) > 0 Then percentualDesconto = CDec(txt_PrDesconto.Text)
    End Sub

    Private Sub btnLote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLote.Click
        Try
            ' frm_Nome names this form to the shared lot search before it opens.
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLotes, "", False, False)

        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtLote_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtLote.KeyDown
        Try
            ' Cd_Campo_Pesq is the shared search key; pressing it in the lot field behaves like
            ' the lot button.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btnLote_Click(sender, e)
            End If

        Catch Exc As Exception
            Call Trata_Erros(Exc.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtLote_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtLote.KeyPress
        ' Each typed character code is passed through Numeros, and the returned code replaces the
        ' keystroke.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub btn_PontoRetirada_Click(sender As Object, e As EventArgs) Handles btn_PontoRetirada.Click
        Try
            ' The search is shown modally, so Codigo_Pesquisado holds the choice, if any, once it
            ' returns.
            GerarTelaPesquisaPontoRetirada()

            ' A code above zero means a point was chosen. It is looked up again for the current
            ' company, and a code not found there clears the field and shows the error.
            If Variaveis.Codigo_Pesquisado > 0 Then
                Dim PRetirada As PontoRetirada = _contexto.BuscarTodosRegistros(Of PontoRetirada)(Function(x) x.CodigoLancamento = Variaveis.Codigo_Pesquisado AndAlso x.CodigoEmpresa = Variaveis.Codigo_Empresa).FirstOrDefault()
                If Not IsNothing(PRetirada) Then
                    txt_PontoRetirada.Text = PRetirada.CodigoLancamento
                    lbl_PontoRetirada.Text = PRetirada.Descricao
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_PontoRetirada, String.Empty)
                Else
                    txt_PontoRetirada.Text = String.Empty
                    lbl_PontoRetirada.Text = String.Empty
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_PontoRetirada, "Ponto de Retirada não encontrado.")
                End If
            End If
            ' The shared code is reset after every use, whether or not a point was chosen, so the
            ' next search or form does not read a stale value.
            Variaveis.Codigo_Pesquisado = 0
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza Do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try
    End Sub

    Private Sub txt_PontoRetirada_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_PontoRetirada.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_PontoRetirada_Click(sender, e)
            End If
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza Do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try
    End Sub

    Private Sub txt_PontoRetirada_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PontoRetirada.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_PontoRetirada_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_PontoRetirada.Validating
        Try
            ' The error icon is cleared first; each branch below then sets it or leaves it clear.
            Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_PontoRetirada, String.Empty)

            If Not String.IsNullOrWhiteSpace(txt_PontoRetirada.Text) Then
                ' A typed code is looked up within the current company. On a match the field is
                ' rewritten with the stored code and the label shows its description.
                Dim PRetirada As PontoRetirada = _contexto.BuscarTodosRegistros(Of PontoRetirada)(Function(x) x.CodigoLancamento = CDbl(txt_PontoRetirada.Text) AndAlso x.CodigoEmpresa = Variaveis.Codigo_Empresa).FirstOrDefault()
                If Not IsNothing(PRetirada) Then
                    txt_PontoRetirada.Text = PRetirada.CodigoLancamento
                    lbl_PontoRetirada.Text = PRetirada.Descricao
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_PontoRetirada, String.Empty)
                Else
                    txt_PontoRetirada.Text = String.Empty
                    lbl_PontoRetirada.Text = String.Empty
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_PontoRetirada, "Ponto de Retirada não encontrado.")
                End If
            Else
                ' Blank or whitespace-only text is emptied together with its label, with no error.
                txt_PontoRetirada.Text = String.Empty
                lbl_PontoRetirada.Text = String.Empty
            End If
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza Do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try
    End Sub

    Private Sub txt_PontoRetirada_GotFocus(sender As Object, e As EventArgs) Handles txt_PontoRetirada.GotFocus
        Call ComFocus(Me, txt_PontoRetirada, "Código do Ponto de Retirada.", 0)
    End Sub

    Private Sub txt_PontoRetirada_LostFocus(sender As Object, e As EventArgs) Handles txt_PontoRetirada.LostFocus
        Call SemFocus(Me, txt_PontoRetirada, 1)
    End Sub

    ''' <summary>The company's pickup points (TBL_PONTO_RETIRADA), as the delivery control searches them.</summary>
    Private Sub GerarTelaPesquisaPontoRetirada()
        Variaveis.frm_Nome = Me.Name
        ' Clearing the shared code before the dialog means that closing without a choice leaves
        ' nothing for btn_PontoRetirada_Click to read.
        Variaveis.Codigo_Pesquisado = Nothing

        Dim Param As ParametrosPesquisa = New ParametrosPesquisa
        With Param
            .tituloFormulario = $"Pesquisa de Ponto de Retirada [filial: {Variaveis.Codigo_Filial}]"
            .tabelaPesquisa = "TBL_PONTO_RETIRADA"
            ' The query filters by company only; the title shows the branch code. The
            ' automatic-transfer flag is turned into the text NÃO or SIM for display.
            .sqlPesquisa = $"SELECT CD_LANCAMENTO, DS_DESCRICAO, CASE WHEN X_TRANSFERENCIA_AUTOMATICA = 0 THEN 'NÃO' ELSE 'SIM' END AS X_TRANSFERENCIA_AUTOMATICA, CD_FILIAL_ORIGEM_TRANSFERENCIA FROM TBL_PONTO_RETIRADA WHERE CD_EMPRESA = {CLng(Variaveis.Codigo_Empresa)}"
            .AdicionarColunaGrid("Código", "CD_LANCAMENTO", False, 100, True)
            .AdicionarColunaGrid("Descrição", "DS_DESCRICAO", True, 400, True, True)
            .AdicionarColunaGrid("Transferência", "X_TRANSFERENCIA_AUTOMATICA", False, 300, False, False)
        End With

        ' ShowDialog blocks until the search closes, which is what lets the caller read the result
        ' straight afterwards.
        Dim iFrm As New frmPesquisaPadraoPraticagem(Param, 0)
        iFrm.ShowDialog()
    End Sub

    Private Sub btnPesquisaItensTabelaPreco_Click(sender As Object, e As EventArgs) Handles btnPesquisaItensTabelaPreco.Click
        Try
            ' The item's prices in the price tables; the one chosen fills the unit value, which is
            ' then validated as if typed.
            If Not IsNumeric(txt_Produto.Text) Then Exit Sub
            ' The unit value is kept so that a change made by the search can be detected
            ' afterwards.
            Dim Vl_Unitario As String = txt_VlUnitario.Text

            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqTabela_Precos_Itens, "frm_Tabela_Precos_Itens", False, False)

            ' The focus moves only when the search actually changed the price and the field is
            ' enabled; a cancelled search leaves the focus where it was.
            If Vl_Unitario <> txt_VlUnitario.Text AndAlso txt_VlUnitario.Enabled Then txt_VlUnitario.Focus()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
