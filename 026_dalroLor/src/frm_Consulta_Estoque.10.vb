' Drives the stock query form's color, size, payment-method, lot-grid and serial-number controls.
' Focus events call ComFocus and SemFocus, and key presses are filtered through Letras or Numeros.
' The payment-method code is checked against the database on Validating: a match fills
' lbl_FrPagto, and a miss marks the field through frm_Principal's ErrorProvider. A search key or
' button opens a lookup after setting frm_Nome. Selecting a serial-number row loads its movements
' from _estoqueRepositorio into the detail grid.
Imports Mivorio.Empresarial.Repositorio.Estoque
Imports Mivorio.Empresarial.Entities
Partial Public Class frm_Consulta_Estoque
    Inherits System.Windows.Forms.Form

#Region "Cor"

    Private Sub txt_Cor_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Cor.GotFocus

        ComFocus(Me, txt_Cor, "Descrição da Cor.", 0)

    End Sub

    Private Sub txt_Cor_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Cor.LostFocus

        SemFocus(Me, txt_Cor, 1)

    End Sub

    Private Sub txt_Cor_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Cor.KeyPress

        ' Each typed character is swapped for whatever Letras returns for it, so that function
        ' decides what reaches the box.
        e.KeyChar = Letras(e.KeyChar, False)

    End Sub

#End Region

#Region "Tamanho"

    Private Sub txt_Tamanho_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Tamanho.GotFocus

        ComFocus(Me, txt_Tamanho, "Descrição do Tamanho.", 0)

    End Sub

    Private Sub txt_Tamanho_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Tamanho.LostFocus

        SemFocus(Me, txt_Tamanho, 1)

    End Sub

    Private Sub txt_Tamanho_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Tamanho.KeyPress

        e.KeyChar = Letras(e.KeyChar, False)

    End Sub

#End Region

#Region "Forma de Pagamento"

    Private Sub txt_FrPagto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_FrPagto.GotFocus

        ComFocus(Me, txt_FrPagto, "Código da Forma de Pagamento.", 1)

    End Sub

    Private Sub txt_FrPagto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_FrPagto.LostFocus

        SemFocus(Me, txt_FrPagto, 1)

    End Sub

    Private Sub txt_FrPagto_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_FrPagto.KeyPress

        ' The key is passed to Numeros as its character code and converted back, so typing '5'
        ' sends 53 and shows the character for the returned code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_FrPagto_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_FrPagto.KeyDown

        Try

            ' Pressing the key held in Cd_Campo_Pesq opens the same search as clicking
            ' btn_FrPagto.
            If e.KeyCode = Cd_Campo_Pesq Then

                Call btn_FrPagto_Click(sender, e)

            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_FrPagto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_FrPagto.Validating

        Try

            ' Text equal to txt_DescCampo skips the lookup and leaves the label and error icon as
            ' they were.
            If txt_FrPagto.Text = txt_DescCampo Then

                Exit Sub

            End If

            ' Empty or non-numeric text clears the label and error but does not cancel, so the
            ' field can be left blank.
            If IsNumeric(txt_FrPagto.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento."

                ' DoEvents lets the status bar repaint before the blocking query runs.
                Application.DoEvents()

                Dim RsFrPagto As ADODB.Recordset

                RsFrPagto = New ADODB.Recordset

                RsFrPagto.ActiveConnection = CnBanco
                ' A client-side cursor makes RecordCount report the real row count that the
                ' empty-result check depends on.
                RsFrPagto.CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Dim strsql As String

                ' Either query must return a DS_FORMA_PAGAMENTO column, because the match branch
                ' reads it by name.
                If Me.validarFiliaisCarteiraPagamento = True Then
                    ' CInt rounds decimal text, so "2.5" becomes 2. Text beyond the Integer range
                    ' throws, and the overflow handler below cancels validation.
                    strsql = ValidarFiliaisFormaPagamento(CInt(txt_FrPagto.Text), False, False)

                Else

                    ' The code is inserted as an integer, so "12" yields WHERE CD_FORMA_PAGAMENTO
                    ' = 12, and only active rows (X_ATIVO = 1) match.
                    strsql = "SELECT DS_FORMA_PAGAMENTO " &
                                            " FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO" &
                                            " WHERE CD_FORMA_PAGAMENTO = " & CInt(txt_FrPagto.Text) & " AND X_ATIVO = 1"
                End If

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, RsFrPagto, strsql)

                Try

                strsql = String.Empty

                If RsFrPagto.RecordCount = 0 Then

                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Nenhuma Registro com este Código", ErrorIconAlignment.MiddleLeft)

                    ' Cancelling keeps focus in the box until a valid code is entered.
                    e.Cancel = True

                Else

                    lbl_FrPagto.Text = RsFrPagto.Fields("DS_FORMA_PAGAMENTO").Value

                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)

                End If

                Finally

                    ' Closing in Finally releases the recordset even if reading the field throws.
                    Call Fechar_Recordset(RsFrPagto)

                End Try

                RsFrPagto = Nothing

            Else

                lbl_FrPagto.Text = ""

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As OverflowException

            ' An overflow from CInt is handled like an unknown code: the label is cleared, the
            ' error is shown and validation is cancelled.
            lbl_FrPagto.Text = ""

            Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Nenhuma Registro com este Código", ErrorIconAlignment.MiddleLeft)

            e.Cancel = True

        Catch ex As Exception

            ' Other errors are reported but do not cancel, so focus is free to leave the field.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_FrPagto_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_FrPagto.Click

        Try

            ' frm_Nome is set before Centra_Pesquisa runs, so anything reading it during the
            ' search sees this form's name with "_FrPagto" appended.
            frm_Nome = Me.Name & "_FrPagto"

            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region "DataGridView"

    Private Sub dgv_Lotes_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgv_Lotes.DoubleClick

        Try

            ' The RowCount guard stops CurrentRow from being read on an empty grid.
            If dgv_Lotes.RowCount > 0 Then

                Codigo_Pesquisado = dgv_Lotes.CurrentRow.Cells("CD_LOTE").Value

                ' Codigo_Pesquisado and frm_Nome are both set before frm_Lotes opens as an MDI
                ' child of frm_Principal.
                frm_Nome = "CHAMOU_CADASTRO"

                Call CentraMDIFilho(frm_Principal, frm_Lotes, 0)

            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region "Número de série"

    Private Sub txtNumeroSerie_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtNumeroSerie.GotFocus
        ComFocus(Me, txtNumeroSerie, "Número de série.", 0)
        ' Index 3 is the fourth tab, because SelectedIndex counts from zero. Selecting it makes
        ' the serial-number controls visible whenever either one gets focus.
        Call ativarAba(3)
    End Sub

    Private Sub txtNumeroSerie_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtNumeroSerie.LostFocus
        SemFocus(Me, txtNumeroSerie, 1)
    End Sub

    Private Sub cmbExibirNumeroSerieFaturados_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles cmbExibirNumeroSerieFaturados.GotFocus
        Call ativarAba(3)
    End Sub

    Private Sub ativarAba(indice As Integer)
        tab_Principal.SelectedIndex = indice
    End Sub

    Private Sub dgv_Series_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles dgv_Series.SelectionChanged

        ' The detail grid is cleared first, so an empty grid or a missing row leaves it blank
        ' instead of showing the previous serial's movements.
        dgvDetalhamentoMovimentacaoSeries.DataSource = Nothing

        ' CurrentRow can be Nothing even when rows exist, so both conditions are checked.
        If dgv_Series.Rows.Count > 0 AndAlso dgv_Series.CurrentRow IsNot Nothing Then

            Call obterDadosMovimentoEstoqueNumerosSerie(dgv_Series.CurrentRow.Cells("DS_NR_SERIE").Value)

        End If

    End Sub

    Private Sub obterDadosMovimentoEstoqueNumerosSerie(numeroSerie As String)
        ' The repository result is turned into a list before binding, and the query is scoped by
        ' Codigo_Usuario.
        dgvDetalhamentoMovimentacaoSeries.DataSource = _estoqueRepositorio.ObterMovimentoEstoqueNumeroSerie(numeroSerie, Codigo_Usuario).ToList
    End Sub

#End Region

End Class
