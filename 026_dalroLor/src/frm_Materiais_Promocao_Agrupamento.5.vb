' Handles events on the promotion grouping form: opening a shared three-column search, sending
' focus and keystroke events through shared helpers, storing the typed discount before
' Formata_Campos runs, and looking up a numeric campaign code among MaterialPromocaoNome records
' to show its name or an error icon. Every handler that has a Try block passes the exception
' message and its own method name to Trata_Erros instead of letting the exception escape.
Imports Mivorio.Empresarial.BD.Tabelas.Estoque
Imports Mivorio.Empresarial.Repositorio

Partial Class frm_Materiais_Promocao_Agrupamento
    Inherits System.Windows.Forms.Form

#Region "DESIGNER"
    Private Sub btn_Promocao_Click(sender As Object, e As EventArgs) Handles btn_Promocao.Click
        Try
            ' frm_Nome holds this form's name while the search dialog opened by Centra_Pesquisa is
            ' in use; both search buttons pass the same search key.
            frm_Nome = Name
            Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "frm_Materiais_Promocao_Nome", False, False)
        Catch ex As Exception
            ' GetCurrentMethod returns the running handler, so the message ends with a name such
            ' as "btn_Promocao_Click".
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Nome_Produto_GotFocus(sender As Object, e As EventArgs) Handles txt_Nome_Produto.GotFocus
        ComFocus(Me, txt_Nome_Produto, "Nome do Material em Promoção.", 0)
    End Sub

    Private Sub txt_Nome_Produto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Nome_Produto.KeyPress
        ' Whatever Letras returns for the pressed key replaces the typed character.
        e.KeyChar = CChar(Letras(e.KeyChar, False))
    End Sub

    Private Sub txt_Nome_Produto_LostFocus(sender As Object, e As EventArgs) Handles txt_Nome_Produto.LostFocus
        SemFocus(Me, txt_Nome_Produto, 1)
    End Sub

    Private Sub txt_PrDesconto_GotFocus(sender As Object, e As EventArgs) Handles txt_PrDesconto.GotFocus
        ComFocus(Me, txt_PrDesconto, "Percentual de Desconto.", 0)
    End Sub

    Private Sub txt_PrDesconto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_PrDesconto.KeyPress
        ' The key code and the active control's current text go to NumerosD, and its integer
        ' result becomes the character actually typed.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), ActiveControl.Text))
    End Sub

    Private Sub txt_PrDesconto_LostFocus(sender As Object, e As EventArgs) Handles txt_PrDesconto.LostFocus
        SemFocus(Me, txt_PrDesconto, 1)
    End Sub

    Private Sub txt_PrDesconto_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_PrDesconto.Validating
        Try
            ' The value is stored before Formata_Campos is called, so that call sees the newly
            ' entered discount.
            Pr_Desconto = txt_PrDesconto.Text

            Formata_Campos()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btnCampanhaPromocional_Click(sender As Object, e As EventArgs) Handles btnCampanhaPromocional.Click
        Try
            frm_Nome = Name
            ' Set to the campaign code box's name before the search opens.
            Campo_Destino = "txtCampanhaPromocional"
            Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "frm_Materiais_Promocao_Nome", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txtCampanhaPromocional_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtCampanhaPromocional.Validating
        Dim Registro As MaterialPromocaoNome
        Dim Nome_Promocao As String = Nothing

        Try
            ' A code such as "12" triggers the lookup; an empty or non-numeric entry hides the
            ' label and clears the message.
            If IsNumeric(txtCampanhaPromocional.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Campanha/Promoção."
                ' DoEvents lets the status text repaint before the query runs.
                Application.DoEvents()

                ' The text is converted to Double to match Codigo; FirstOrDefault yields Nothing
                ' when no record has that code.
                Registro = _contexto.BuscarTodosRegistros(Of MaterialPromocaoNome)(Function(x) x.Codigo = CType(txtCampanhaPromocional.Text, Double)).FirstOrDefault()

                If Registro IsNot Nothing Then
                    Nome_Promocao = Registro.NomePromocao
                    Provider_Erro(frm_Principal.ErrorProvider, txtCampanhaPromocional, "", ErrorIconAlignment.MiddleLeft)
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txtCampanhaPromocional, "Não existe uma Campanha/Promoção com esse número.", ErrorIconAlignment.MiddleLeft)
                End If

                ' When no record is found, Nome_Promocao is still Nothing, so the label shows
                ' blank next to the error icon.
                lblCampanhaPromocional.Text = Nome_Promocao
                lblCampanhaPromocional.Visible = True
            Else
                lblCampanhaPromocional.Visible = False
                lblCampanhaPromocional.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txtCampanhaPromocional, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
#End Region
End Class
