' A WinForms dialog that lists the advance payments linked to a billing entry and lets the user
' link or unlink them. On Shown it copies the entry code and client from the billing form when
' that form opened it. Pesquisar then builds a filter, loads the
' SEL_ENTIDADES_PAGAMENTOS_ANTECIPADOS view into the grid and sums VL_ENTRADA into the balance
' label. Adding opens a search dialog seeded with the grid's current total, and removing clears
' the link and regenerates automatic payments; both first ask the billing form whether changes are
' allowed and end by re-running Pesquisar.
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.BD


Public Class frm_Notas_Faturamento_PagamentosAntecipados

#Region "Variaveis"
    ''' <summary>
    ''' Created anew on each unlink inside GerarPagamentoAutomaticamente and used only there.
    ''' </summary>
    Private _lancamentoServico As PagamentoLancamentoServico
#End Region

#Region "Inicia Formulario"

    ''' <summary>
    ''' Button images are picked by index from the main form's image list; any failure is passed to
    ''' Trata_Erros with the method name.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)

            btnAdicionar.Image = frm_Principal.img_Menus.Images(64)
            btnExcluir.Image = frm_Principal.img_Menus.Images(62)
        Catch ex As Exception
            Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, vbNewLine, System.Reflection.MethodBase.GetCurrentMethod().Name), Name)
        End Try
    End Sub

    Private Sub frm_Notas_Faturamento_PagamentosAntecipados_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            Carrega_Imagens()
            Carrega_Configuracoes_Formulario(Me)

            ' The filter boxes are filled only when the billing form is the caller; otherwise they
            ' keep their current text, and Pesquisar may filter on CD_LCTO_TRANSFERENCIA > 0
            ' alone.
            If frm_Chamou = "frm_Notas_Faturamento" Then
                txtLancamento.Text = frm_Notas_Faturamento.txt_Codigo.Text

                txtCliente.Text = frm_Notas_Faturamento.txt_Cliente.Text
                lbl_Cliente.Text = frm_Notas_Faturamento.lbl_Cliente.Text
            End If

            Application.DoEvents()
            ' Placeholder text that Pesquisar overwrites with the computed total.
            lbl_VlSaldo.Text = "Saldo: 0,00"

            Call Pesquisar()
        Catch ex As Exception
            Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, vbNewLine, System.Reflection.MethodBase.GetCurrentMethod().Name), Name)
        End Try
    End Sub

#End Region

#Region "Funções"

    Private Sub Pesquisar()
        Try
            Dim strFiltro As String = ""
            Dim strSelect As String
            Dim ds As New DataSet
            Dim bs As New BindingSource

            ' The base condition keeps only rows with a transfer entry, and each non-empty box
            ' adds an AND clause. For entry 15 and client 7 the filter ends with "AND
            ' (CD_LCTO_SAIDA = 15) AND (CD_ENTIDADE = 7)". CLng throws on non-numeric text, which
            ' lands in the Catch.
            strFiltro = " CD_LCTO_TRANSFERENCIA > 0 "
            If txtLancamento.Text <> String.Empty Then
                strFiltro = strFiltro & " AND (CD_LCTO_SAIDA = " & CLng(txtLancamento.Text) & ")"
            End If

            If txtCliente.Text <> String.Empty Then
                strFiltro = strFiltro & " AND (CD_ENTIDADE = " & CLng(txtCliente.Text) & ")"
            End If

            ' Whatever Filtro_Binding_Source_Pesquisa returns becomes the parenthesised WHERE
            ' body, so newest entries come first.
            strFiltro = Filtro_Binding_Source_Pesquisa(strFiltro)
            strSelect = "SELECT * FROM DBO.SEL_ENTIDADES_PAGAMENTOS_ANTECIPADOS WHERE (" & strFiltro & ") ORDER BY DT_LANCAMENTO DESC"

            Application.DoEvents()
            Loading_Inicia(False)
            ' Turned off so the grid shows only its designer-defined columns bound by
            ' DataPropertyName.
            dgv_Pesquisa.AutoGenerateColumns = False
            Set_Data_Pesquisa(strSelect, ds, "SEL_ENTIDADES_PAGAMENTOS_ANTECIPADOS")
            bs.DataSource = ds
            bs.DataMember = ds.Tables("SEL_ENTIDADES_PAGAMENTOS_ANTECIPADOS").TableName
            dgv_Pesquisa.DataSource = bs

            ' The row check matters because Sum over zero rows returns DBNull, and CDbl would
            ' throw on it. For example, rows of 100 and 250.5 give a sum of 350.5, shown with
            ' thousands grouping and two decimals.
            If dgv_Pesquisa.RowCount > 0 Then
                lbl_VlSaldo.Text = "R$ " & Format(CDbl(ds.Tables("SEL_ENTIDADES_PAGAMENTOS_ANTECIPADOS").Compute("Sum(VL_ENTRADA)", "")), "#,##0.00")
            Else
                lbl_VlSaldo.Text = "R$ 0,00"
            End If

            Loading_Fim()

            strFiltro = String.Empty
            strSelect = String.Empty
        Catch ex As Exception
            Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, vbNewLine, System.Reflection.MethodBase.GetCurrentMethod().Name), Name)
        End Try
    End Sub

#End Region

#Region "Botões"
    Private Sub btnAdicionar_Click(sender As Object, e As EventArgs) Handles btnAdicionar.Click

        ' Both edit buttons stop here when the billing form refuses changes.
        If Not frm_Notas_Faturamento.IsPermitirAlterar() Then Exit Sub

        ' Marks this form as the caller in the shared variables before the search dialog opens.
        frm_Chamou = Me.Name
        frm_Nome = Me.Name

        Dim frmPesqPagtoAntecipados = New frm_PesqPagamentosAntecipados_Entidade
        Dim totalAdicionado As Decimal = 0
        ' This is the same VL_ENTRADA sum shown in the balance label, passed to the dialog as
        ' totalAdicionado.
        For linha As Integer = 0 To dgv_Pesquisa.Rows.Count - 1
            totalAdicionado += dgv_Pesquisa.Rows.Item(linha).Cells("VL_ENTRADA").Value
        Next

        frmPesqPagtoAntecipados.totalAdicionado = totalAdicionado

        ' Modal, so the reload below runs only after the dialog closes and picks up any new links.
        frmPesqPagtoAntecipados.ShowDialog()

        Call Pesquisar()

    End Sub

    Private Sub btnExcluir_Click(sender As Object, e As EventArgs) Handles btnExcluir.Click

        If Not frm_Notas_Faturamento.IsPermitirAlterar() Then Exit Sub

        ' With an empty grid there is no CurrentRow to unlink.
        If dgv_Pesquisa.Rows.Count <= 0 Then Exit Sub

        If System.Windows.Forms.MessageBox.Show("Deseja realmente desvincular esse Pagamento Antecipado?", "Atenção", System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
            With ConexaoBd.CnBanco
                ' Unlinks only the selected row by its transfer code, clearing the output entry
                ' and resetting X_BAIXADO to 0.
                .Execute(String.Format("UPDATE DBO.TBL_ENTIDADES_PAGAMENTOS_ANTECIPADOS SET CD_LCTO_SAIDA = NULL, X_BAIXADO = 0 WHERE CD_LCTO_TRANSFERENCIA = {0}", CLng(dgv_Pesquisa.CurrentRow.Cells("CD_LCTO_TRANSFERENCIA").Value)))
            End With

            ' Payments are regenerated after the unlink, and then the grid is reloaded.
            GerarPagamentoAutomaticamente()

            Call Pesquisar()
        End If

    End Sub

    Private Sub GerarPagamentoAutomaticamente()
        Try
            ' The service is built for the billing entry code in the billing form, with origin
            ' Faturamento and type Receber.
            _lancamentoServico = New PagamentoLancamentoServico(Mivorio.Empresarial.Entities.Faturamento.OrigemPagamento.Faturamento, Mivorio.Empresarial.Entities.Faturamento.Enumeradores.TipoPagamento.Receber, frm_Notas_Faturamento.txt_Codigo.Text)
            _lancamentoServico.GerarPagamentoAutomaticamente()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            ' Sends the configured info key to the form so KeyDown handles it; btn_Sair does the
            ' same with the exit key.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_InfoTab) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, ex)
        End Try
    End Sub
    Private Sub frm_Notas_Faturamento_PagamentosAntecipados_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' e.Shift = 0 means the key counts only when Shift is not held.
        If e.KeyCode = Variaveis.Cd_InfoTab And e.Shift = 0 Then
            e.Handled = False
            Informacao_Tabelas(Me, "TBL_ENTIDADES_PAGAMENTOS_ANTECIPADOS")

        ElseIf e.KeyCode = Variaveis.Cd_Sair And e.Shift = 0 Then
            e.Handled = False
            Me.Close()

        End If
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, ex)
        End Try
    End Sub
    Private Sub frm_Notas_Faturamento_PagamentosAntecipados_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Enter (13) is swallowed, and Esc (27) closes the form.
            Select Case Asc(e.KeyChar)
                Case 13
                    e.Handled = True
                Case 27
                    Me.Close()
            End Select

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

#End Region

End Class
