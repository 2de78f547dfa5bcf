' Drives the lookup fields and actions of a pending-orders search form. The seller, status and
' project fields each open a shared search dialog through the global Variaveis fields. The entity,
' seller, status and project text boxes resolve typed codes into their labels when they are
' validated. The form also runs the main search, loads items on a grid click, formats the value
' range, and records discount authorisations for the selected orders. Each lookup depends on
' Variaveis.Codigo_Pesquisado being reset before the dialog opens and read after it closes.
Partial Public Class frm_Busca_Pedidos_Pendentes
    Inherits System.Windows.Forms.Form

    Private Sub btn_vendedor_Click(sender As Object, e As EventArgs) Handles btn_vendedor.Click
        Variaveis.frm_Nome = Me.Name
        ' Reset first so that a code left over from an earlier lookup is not taken as this
        ' dialog's pick. Only a value above zero after ShowDialog counts as a selection.
        Variaveis.Codigo_Pesquisado = 0

        Dim paramentrosPesquisa As New ParametrosPesquisa()
        paramentrosPesquisa.habilitaFiltroMultiplo = False
        paramentrosPesquisa.habilitaMultSelecao = False
        paramentrosPesquisa.tituloFormulario = "Pesquisa de Unidade Produtiva"
        ' Each column takes a header, a data field, a width of 160 or 450, and an alignment. The
        ' other flags are passed the same way in every lookup on this form.
        paramentrosPesquisa.AdicionarColunaGrid("Código", "CD_ENTIDADE", False, 160, True, True, DataGridViewContentAlignment.MiddleCenter)
        paramentrosPesquisa.AdicionarColunaGrid("Descrição", "DS_ENTIDADE", True, 450, True, True, DataGridViewContentAlignment.NotSet)
        paramentrosPesquisa.tabelaPesquisa = "SEL_VENDEDORES"
        paramentrosPesquisa.sqlPesquisa = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM SEL_VENDEDORES "

        Dim frm As New frmPesquisaPadraoPraticagem(paramentrosPesquisa, 0)
        ' ShowDialog blocks until the search form closes, so the check below sees whatever code
        ' the dialog left in the shared field.
        frm.ShowDialog()

        ' A pick copies the numeric code into the text box and resolves its description into the
        ' label. A cancelled or empty search clears the label but leaves the typed code in place.
        If Variaveis.Codigo_Pesquisado > 0 Then
            txt_Vendedor.Text = Variaveis.Codigo_Pesquisado
            BuscaNomePesquisaSecundaria(Variaveis.Codigo_Pesquisado, "SEL_VENDEDORES", lbl_Vendedor, txt_Vendedor, "DS_ENTIDADE", "CD_ENTIDADE", "", False, False)
        Else
            lbl_Vendedor.Text = ""
        End If

    End Sub

    Private Sub txt_Entidade_Validated(sender As Object, e As EventArgs) Handles txt_Entidade.Validated
        If txt_Entidade.Text <> "" Then
            ' Unlike the button lookups, this passes the raw text rather than a number, so
            ' non-numeric or unknown text reaches the helper unchanged.
            BuscaNomePesquisaSecundaria(txt_Entidade.Text, "SEL_ENTIDADES", lbl_Entidade, txt_Entidade, "DS_ENTIDADE", "CD_ENTIDADE", "", False, False)
        Else
            lbl_Entidade.Text = ""
        End If
    End Sub

    Private Sub txt_Vendedor_Validated(sender As Object, e As EventArgs) Handles txt_Vendedor.Validated
        ' Runs when focus leaves the box, so a code typed by hand is resolved just as one picked
        ' in the dialog.
        If txt_Vendedor.Text <> "" Then
            BuscaNomePesquisaSecundaria(txt_Vendedor.Text, "SEL_VENDEDORES", lbl_Vendedor, txt_Vendedor, "DS_ENTIDADE", "CD_ENTIDADE", "", False, False)
        Else
            lbl_Vendedor.Text = ""
        End If
    End Sub

    Private Sub btn_status_Click(sender As Object, e As EventArgs) Handles btn_status.Click
        Variaveis.frm_Nome = Me.Name
        Variaveis.Codigo_Pesquisado = 0

        Dim paramentrosPesquisa As New ParametrosPesquisa()
        paramentrosPesquisa.habilitaFiltroMultiplo = False
        paramentrosPesquisa.habilitaMultSelecao = False
        paramentrosPesquisa.tituloFormulario = "Pesquisa de Unidade Produtiva"
        paramentrosPesquisa.AdicionarColunaGrid("Código", "CD_STATUS", False, 160, True, True, DataGridViewContentAlignment.MiddleCenter)
        paramentrosPesquisa.AdicionarColunaGrid("Descrição", "DS_STATUS", True, 450, True, True, DataGridViewContentAlignment.NotSet)
        paramentrosPesquisa.tabelaPesquisa = "SEL_STATUS_GLOBAL"
        paramentrosPesquisa.sqlPesquisa = "SELECT CD_STATUS, DS_STATUS FROM SEL_STATUS_GLOBAL "

        Dim frm As New frmPesquisaPadraoPraticagem(paramentrosPesquisa, 0)
        frm.ShowDialog()

        If Variaveis.Codigo_Pesquisado > 0 Then
            txt_Status.Text = Variaveis.Codigo_Pesquisado
            BuscaNomePesquisaSecundaria(Variaveis.Codigo_Pesquisado, "SEL_STATUS_GLOBAL", lbl_Status, txt_Status, "DS_STATUS", "CD_STATUS", "", False, False)
        Else
            lbl_Status.Text = ""
        End If
    End Sub

    Private Sub txt_Status_Validated(sender As Object, e As EventArgs) Handles txt_Status.Validated
        ' An empty box clears the label instead of querying, so erasing the code also removes the
        ' stale description.
        If txt_Status.Text <> "" Then
            BuscaNomePesquisaSecundaria(txt_Status.Text, "SEL_STATUS_GLOBAL", lbl_Status, txt_Status, "DS_STATUS", "CD_STATUS", "", False, False)
        Else
            lbl_Status.Text = ""
        End If
    End Sub

    Private Sub btnObra_Click(sender As Object, e As EventArgs) Handles btnObra.Click
        Variaveis.frm_Nome = Me.Name
        Variaveis.Codigo_Pesquisado = 0

        Dim paramentrosPesquisa As New ParametrosPesquisa()
        paramentrosPesquisa.habilitaFiltroMultiplo = False
        paramentrosPesquisa.habilitaMultSelecao = False
        paramentrosPesquisa.tituloFormulario = "Pesquisa de Unidade Produtiva"
        paramentrosPesquisa.AdicionarColunaGrid("Código", "CD_OBRA", False, 160, True, True, DataGridViewContentAlignment.MiddleCenter)
        paramentrosPesquisa.AdicionarColunaGrid("Descrição", "DS_OBRA", True, 450, True, True, DataGridViewContentAlignment.NotSet)
        paramentrosPesquisa.tabelaPesquisa = "TBL_OBRAS"
        paramentrosPesquisa.sqlPesquisa = "SELECT CD_OBRA, DS_OBRA FROM TBL_OBRAS "

        Dim frm As New frmPesquisaPadraoPraticagem(paramentrosPesquisa, 0)
        frm.ShowDialog()

        If Variaveis.Codigo_Pesquisado > 0 Then
            ' Setting Text here does not fire Validated, so the description is resolved explicitly
            ' on the next line.
            txtObra.Text = Variaveis.Codigo_Pesquisado
            BuscaNomePesquisaSecundaria(Variaveis.Codigo_Pesquisado, "TBL_OBRAS", lblObra, txtObra, "DS_OBRA", "CD_OBRA", "", False, False)
        Else
            lblObra.Text = ""
        End If
    End Sub

    Private Sub txtObra_Validated(sender As Object, e As EventArgs) Handles txtObra.Validated
        If txtObra.Text <> "" Then
            BuscaNomePesquisaSecundaria(txtObra.Text, "TBL_OBRAS", lblObra, txtObra, "DS_OBRA", "CD_OBRA", "", False, False)
        Else
            lblObra.Text = ""
        End If
    End Sub

    Private Sub txt_Entidade_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Entidade.KeyDown
        Try
            ' When the configured search key is pressed, the entity lookup handler opens. The
            ' KeyEventArgs is passed on as its EventArgs.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_entidade_Click(sender, e)
            End If
        Catch ex As Exception
            ' Any error in the lookup is reported with the name of this key handler appended, so
            ' the log shows which event failed.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Entidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Entidade.KeyPress
        ' The typed character's code goes through Numeros, and the character it returns replaces
        ' the one the box receives.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Vendedor_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Vendedor.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_vendedor_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Vendedor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Vendedor.KeyPress
        ' Uses the same character filter as the entity box, so seller codes take only what Numeros
        ' lets through.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Status_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Status.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_status_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


    Private Sub txt_Status_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Status.KeyPress
        ' Status codes are filtered the same way as the other code boxes.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub btn_pesquisar_Click(sender As Object, e As EventArgs) Handles btn_pesquisar.Click
        Pesquisar()
    End Sub
    Private Sub dgv_Pesquisa_Click(sender As Object, e As EventArgs) Handles dgv_Pesquisa.Click
        ' Any click on the grid, including on headers or empty space, reloads the items for the
        ' current selection.
        Me.Pesquisar_Itens()
    End Sub


    Private Sub txt_ValorDe_Validated(sender As Object, e As EventArgs) Handles txt_ValorDe.Validated
        If IsNumeric(txt_ValorDe.Text) Then
            ' Numeric text is rewritten with the Standard named format under the current culture,
            ' for example 1234.5 becoming 1,234.50 in an English locale. Non-numeric text is left
            ' as typed.
            txt_ValorDe.Text = Format(txt_ValorDe.Text, "Standard")
        End If
    End Sub

    Private Sub txt_ValorAte_Validated(sender As Object, e As EventArgs) Handles txt_ValorAte.Validated
        If IsNumeric(txt_ValorAte.Text) Then
            txt_ValorAte.Text = Format(txt_ValorAte.Text, "Standard")
        End If
    End Sub

    Private Sub btnPermirDesconto_Click(sender As Object, e As EventArgs) Handles btnPermirDesconto.Click
        ' When discount control is off, the button does nothing, not even a refresh.
        If Me.controlarLiberacaoDesconto Then
            If dgv_Pesquisa.Rows.Count > 0 Then
                ' Answering No returns before the refresh at the end, so the grid stays as it is.
                If MsgBox("Deseja autorizar desconto superior ao máximo informado para o vendedor no(s) pedido(s) selecionado(s)?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.No Then
                    Return
                End If

                ' The caller tag gets a "_Desconto" suffix before the authorisation form opens.
                ' The result is then read from X_Autorizou_Credito, and the authorising user's
                ' code from Cod_Usuario_Autorizou_Desconto.
                Variaveis.frm_Chamou = Name & "_Desconto"
                Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)

                If Variaveis.X_Autorizou_Credito Then
                    ' Only selected rows are processed. Each row must expose the CD_PEDIDO,
                    ' CD_FORMA_PAGAMENTO and CD_VENDEDOR columns, or the Cells lookup fails.
                    For Each row As DataGridViewRow In dgv_Pesquisa.SelectedRows

                        If row IsNot Nothing Then
                            Dim codigoPedido = row.Cells("CD_PEDIDO").Value
                            Dim formaPagamento = row.Cells("CD_FORMA_PAGAMENTO").Value
                            Dim vendedor = row.Cells("CD_VENDEDOR").Value

                            If IsNumeric(codigoPedido) Then
                                ' A permission is written only when the check returns False, so
                                ' the same order is not recorded twice. Rows whose order code is
                                ' not numeric are skipped.
                                If Not Verifica_Permissao_Desconto_Vendedor(codigoPedido, formaPagamento, vendedor, "Pedido") Then
                                    Gravar_Permissao_Desconto_Vendedor(codigoPedido, Variaveis.Cod_Usuario_Autorizou_Desconto, "Pedido")
                                End If
                            End If

                        End If
                    Next


                End If
            End If
            ' The refresh runs whenever discount control is on and the user did not answer No,
            ' even if the grid was empty or authorisation was refused.
            Pesquisar()
        End If
    End Sub

End Class
