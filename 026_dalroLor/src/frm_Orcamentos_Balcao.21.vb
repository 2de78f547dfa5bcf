' Handles field events on a counter quote form. Validating the quantity field recomputes the item
' discount from the unit price and percentage, flags quantities that do not fit the product's sale
' packaging, and then reformats the fields. The total and product fields get focus hint and
' cleanup handlers and keystroke filters, and a search key in the product field opens the product
' lookup. Each handler that can fail reports the error through Trata_Erros with its own method
' name instead of letting it propagate.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports ADODB
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.IntegracaoDeskManager
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.UI

Partial Public Class frm_Orcamentos_Balcao
    Inherits System.Windows.Forms.Form

#Region "Controle de Campos"
    Private Sub txt_NrQuantidade_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrQuantidade.Validating
        Try
            ' If the product field already has an error and still holds txt_DescCampo, focus goes
            ' back to the product and no quantity work is done.
            If frm_Principal.ErrorProvider.GetError(txt_Produto) <> "" Then
                If txt_Produto.Text = txt_DescCampo Then
                    txt_Produto.Focus()
                    Exit Sub
                End If
            End If

            ' The discount fields are handed to the helper so it can fill them before the
            ' percentage step below reads txt_PrDesconto_Item.
            If X_Utiliza_Desconto_Quantidade Then
                Get_Desconto_Quantidade(txt_Produto.Text, txt_NrQuantidade.Text, txt_VlUnitario.Text, txt_VlDesconto_Item, txt_PrDesconto_Item, False)
            End If

            ValidaCalcularValorTotalMetragem()

            ' The percentage drives the amount: unit 10, quantity 3 and 5% give a total of 30 and
            ' a discount of 1.5. A zero total or a non-positive percentage zeroes both discount
            ' fields.
            If CDbl(txt_PrDesconto_Item.Text) > 0.0 Then
                ed_VlTotal.Text = CDbl(txt_VlUnitario.Text) * CDbl(txt_NrQuantidade.Text)
                If CDbl(ed_VlTotal.Text) > 0.0 Then
                    txt_VlDesconto_Item.Text = CDbl(ed_VlTotal.Text) * (CDbl(txt_PrDesconto_Item.Text) / 100)
                Else
                    txt_VlDesconto_Item.Text = 0
                    txt_PrDesconto_Item.Text = 0
                End If
            Else
                txt_VlDesconto_Item.Text = 0
                txt_PrDesconto_Item.Text = 0
            End If

            ' The error is cleared only for a positive quantity, so a zero or negative value keeps
            ' any error already shown.
            If CDbl(txt_NrQuantidade.Text) > 0.0 Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade, "", ErrorIconAlignment.MiddleLeft)
            End If

            If IsNumeric(txt_Produto.Text) Then
                ' The code is formatted with the invariant culture so the SQL gets a dot decimal
                ' separator whatever the machine's locale.
                Dim nrEmbalagemVenda = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Decimal)($"SELECT NR_EMBALAGEM_VENDA FROM TBL_MATERIAIS WHERE CD_MATERIAL = {CDec(txt_Produto.Text).ToString(Globalization.CultureInfo.InvariantCulture)}")

                ' A packaging size of zero or less skips the multiple check entirely.
                If nrEmbalagemVenda > 0 AndAlso Not QuantidadeEhMultiploDaEmbalagem(nrEmbalagemVenda, CDec(CDbl(txt_NrQuantidade.Text))) Then
                    SugerirQuantidadeMultiplas(nrEmbalagemVenda, CDec(CDbl(txt_NrQuantidade.Text)))
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade, "Quantidade informada está fora da embalagem de venda", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' Formatting runs last so it formats the values computed above.
            Formata_campos()
        Catch ex As Exception
            ' Conversion failures such as CDbl on non-numeric text end up here. e.Cancel is never
            ' set, so focus can still leave the field.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Controle de Campos"

    Private Sub ed_VlTotal_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ed_VlTotal.GotFocus
        Call ComFocus(Me, ed_VlTotal, "Valor Total do Produtos.", 0)
    End Sub

    Private Sub ed_VlTotal_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ed_VlTotal.KeyPress
        ' Each keystroke is replaced by what NumerosD returns for that key and the field's current
        ' text.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub ed_VlTotal_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ed_VlTotal.LostFocus
        Call SemFocus(Me, ed_VlTotal, 1)
    End Sub

    Private Sub ed_VlTotal_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ed_VlTotal.Validating
        Try

            ' A field still holding txt_DescCampo is left unformatted.
            If ed_VlTotal.Text = txt_DescCampo Then
                Exit Sub
            End If

            Formata_campos()
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Produto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Produto.GotFocus
        Call ComFocus(Me, txt_Produto, "Código do Produto.", 0)
    End Sub

    Private Sub txt_Produto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Produto.LostFocus
        Call SemFocus(Me, txt_Produto, 1)
    End Sub

    Private Sub txt_Produto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Produto.KeyDown
        Try
            ' Pressing the key held in Cd_Campo_Pesq runs the same product search as the button.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Produto_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Produto_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Produto.KeyPress
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub

#End Region


End Class
