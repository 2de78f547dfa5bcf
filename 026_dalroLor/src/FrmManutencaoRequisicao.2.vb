' Maintains requisitions on a Windows Forms screen. It sets button icons from the main form's
' image list, maps shortcut keys to actions, ticks or clears every requisition row, and disposes
' the form while showing progress in the main form's status bar. Editing a product quantity checks
' the value against the balance still to invoice and recalculates the item. It then runs a stored
' procedure for the requisition total and writes that total into the matching requisition row.
' Caught errors go to Procedures.Trata_Erros with the current method name appended.
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Conexao
Imports Mivorio.Empresarial.Dominio.Entidades.Requisicoes
Imports Mivorio.Empresarial.Dominio.Enumeradores
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.UI

Partial Public Class FrmManutencaoRequisicao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each icon is picked by a fixed index into the main form's img_Menus, so reordering that list
    ''' changes the buttons here. Any failure, such as an index out of range, is reported with this
    ''' form's name.
    ''' </summary>
    Private Sub CarregarIconeBotoes()
        Try
            Me.nav_Bar.ImageList = My.Forms.frm_Principal.img_Menus
            Me.btnPesquisar.Image = My.Forms.frm_Principal.img_Menus.Images(3)
            Me.btnExecutar.Image = My.Forms.frm_Principal.img_Menus.Images(20)
            Me.btnAjuda.Image = My.Forms.frm_Principal.img_Menus.Images(7)
            Me.btnInformacao.Image = My.Forms.frm_Principal.img_Menus.Images(8)
            Me.btnDeselecionarTodos.Image = My.Forms.frm_Principal.img_Menus.Images(17)
            Me.btnSelecionarTodos.Image = My.Forms.frm_Principal.img_Menus.Images(58)
            Me.btnLimpar.Image = My.Forms.frm_Principal.img_Menus.Images(23)
            Me.btnImprimir.Image = My.Forms.frm_Principal.img_Menus.Images(4)
            Me.btn_Configura_Campos.Image = My.Forms.frm_Principal.img_Menus.Images(97)
            Me.btnAtalhos.Image = My.Forms.frm_Principal.img_Menus.Images(118)
            Me.btnPermissoes.Image = My.Forms.frm_Principal.img_Menus.Images(154)
            Me.btnSair.Image = My.Forms.frm_Principal.img_Menus.Images(9)
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine &
                                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Keys pressed with Shift held do nothing. The info, search and exit keys are compared against
    ''' codes held in Variaveis, while F5 and F11 are fixed.
    ''' </summary>
    Private Sub ExecutarAcaoTeclaAtalho(KeyCode As System.Windows.Forms.Keys, Shift As Boolean)
        If Shift = False Then
            Select Case KeyCode
                Case Variaveis.Cd_InfoTab
                    Call Procedures.Informacao_Tabelas(Me, "", "")
                Case Variaveis.Cd_Pesquisar
                    Pesquisar()
                Case Variaveis.Cd_Sair
                    Me.Close()
                Case Windows.Forms.Keys.F5
                    Call ChamarPesquisasSecundariosDigitacao()
                Case Windows.Forms.Keys.F11
                    Call ImprimirRequisicoes()
            End Select
        End If
    End Sub

    Private Sub LiberarRecursos()
        Call LiberarForm(Me)
    End Sub

    ''' <summary>
    ''' The globals frm_Nome and frm_Chamou are cleared first, and DoEvents lets the status message
    ''' repaint before the form is disposed.
    ''' </summary>
    Public Sub LiberarForm(ByVal Formulario As System.Windows.Forms.Form)
        Try
            Variaveis.frm_Nome = ""
            Variaveis.frm_Chamou = ""
            My.Forms.frm_Principal.st_Status.Text = "Liberando Módulo da Memória."
            Application.DoEvents()
            Formulario.Dispose()
            Formulario.Dispose()
            My.Forms.frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine &
                                       "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' This relies on control naming: a focused TextBox named "txtCliente" leads to a search,
    ''' across nested containers, for "btnCliente", and the first match is clicked. The match must
    ''' be a Button for the cast to succeed.
    ''' </summary>
    Private Sub ChamarPesquisasSecundariosDigitacao()
        If TypeOf Me.ActiveControl Is TextBox Then
            Dim controles As Control() = Me.Controls.Find(Me.ActiveControl.Name.Replace("txt", "btn"), True)
            If controles.Count > 0 Then DirectCast(controles.First, Button).PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' The selecionar value is written into the RequisicaoSelecionar cell of every row; it defaults
    ''' to True, and passing False clears the marks. A grid with no rows compares equal to Nothing
    ''' (zero) and exits before the status text changes.
    ''' </summary>
    Private Sub SelecionarTodos(Optional selecionar As Object = True)
        Try
            If dgvRequisicoes.RowCount = Nothing Then Exit Sub

            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Marcando Registros."
            Application.DoEvents()
            For i As Integer = Nothing To dgvRequisicoes.RowCount - 1
                dgvRequisicoes.Rows(i).Cells("RequisicaoSelecionar").Value = selecionar
            Next
            Application.DoEvents()
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine &
                                  "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#Region "SEPARACAO ATENDIMENTO ABAS"
    ''' <summary>
    ''' A bold version of the grid's own font is applied to the quantity header only.
    ''' </summary>
    Private Sub MudarTextColunaProdutoParaNegrito()
        dgvProdutos.Columns("NR_QUANTIDADE").HeaderCell.Style.Font = New Font(dgvProdutos.Font, FontStyle.Bold)
    End Sub

    ''' <summary>
    ''' RequisicaoItem must already hold the item's previous state, because both rejection paths
    ''' restore its Quantidade and the method clears it at the end. For example, with
    ''' NR_SALDO_FATURAR 5 and 7 typed, the message is shown and the cell reverts.
    ''' </summary>
    Private Sub dgvProdutos_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgvProdutos.CellEndEdit
        Try
            If Not ValidarQuantidade() Then Exit Sub

            If dgvProdutos.CurrentRow.Cells("NR_QUANTIDADE").Value > dgvProdutos.CurrentRow.Cells("NR_SALDO_FATURAR").Value Then
                MsgBox("A quantidade não pode ser superior ao valor atual.", vbInformation, My.Application.Info.Title)
                dgvProdutos.CurrentRow.Cells("NR_QUANTIDADE").Value = RequisicaoItem.Quantidade
                Exit Sub
            End If

            AlterarItemRequisicao()

            Call AtualizarValoresGridProdutos(dgvProdutos.CurrentRow.Cells("CD_REQUISICAO").Value, dgvProdutos.CurrentRow.Cells("CD_ITEM").Value)

            Me.RequisicaoItem = Nothing
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine &
                                      "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The item is reloaded through ObterRequisicaoItem and its stored values are copied into the
    ''' current row. The quantity cell is set to 0 after each accepted edit.
    ''' </summary>
    Private Sub AtualizarValoresGridProdutos(codigoRequisicao As String, codigoItem As String)
        Dim itemRequisicao As RequisicaoItem = ObterRequisicaoItem(codigoRequisicao, codigoItem)

        dgvProdutos.CurrentRow.Cells("CD_REQUISICAO").Value = itemRequisicao.CodigoRequisicao
        dgvProdutos.CurrentRow.Cells("CD_ITEM").Value = itemRequisicao.Item
        dgvProdutos.CurrentRow.Cells("NR_QUANTIDADE").Value = 0
        dgvProdutos.CurrentRow.Cells("VL_DESCONTO").Value = itemRequisicao.ValorDesconto
        dgvProdutos.CurrentRow.Cells("VL_TOTAL").Value = itemRequisicao.ValorTotal
        dgvProdutos.CurrentRow.Cells("PR_DESCONTO").Value = itemRequisicao.PorcentagemDesconto
        dgvProdutos.CurrentRow.Cells("NR_QUANTIDADE_DEVOLVIDA").Value = itemRequisicao.QuantidadeDevolvida
    End Sub

    Private Function ValidarQuantidade() As Boolean
        ' A cleared cell arrives as DBNull, which the comparison with the balance in the caller
        ' cannot handle.
        If IsDBNull(dgvProdutos.CurrentRow.Cells("NR_QUANTIDADE").Value) Then
            MsgBox("Quantidade informada inválida.", vbInformation, "Atenção!")
            dgvProdutos.CurrentRow.Cells("NR_QUANTIDADE").Value = RequisicaoItem.Quantidade
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' The item is recalculated before the total so the requisition total reflects the edited item.
    ''' </summary>
    Private Sub AlterarItemRequisicao()
        RecalcularItem()

        RecalcularTotalRequisicao()
    End Sub

    Private Sub RecalcularTotalRequisicao()
        ' First() throws if no requisition row has the product's CD_REQUISICAO. The caller's
        ' handler then reports the error and the total is not refreshed.
        Dim requisicao As DataGridViewRow = (From x In dgvRequisicoes.Rows.OfType(Of DataGridViewRow)()
                                             Where x.Cells("RequisicaoCodigo").Value = dgvProdutos.CurrentRow.Cells("CD_REQUISICAO").Value
                                             Select x).First()

        ' The procedure recomputes the stored total, and the following query reads VL_TOTAL back.
        ' Both use the code converted with CLng and inserted into the SQL text.
        repositorio.ExecutarComando($"SP_TOTAL_REQUISICAO {CLng(requisicao.Cells("RequisicaoCodigo").Value)}")
        Dim total As Decimal = repositorio.BuscarPorQuery(Of Decimal)($"SELECT VL_TOTAL FROM TBL_REQUISICAO WHERE CD_REQUISICAO = {CLng(dgvProdutos.CurrentRow.Cells("CD_REQUISICAO").Value)}")

        requisicao.Cells("RequisicaoValorTotal").Value = total
        ' Pale green marks requisition rows whose total has been refreshed after an item edit.
        requisicao.DefaultCellStyle.BackColor = Color.PaleGreen
    End Sub
#End Region
End Class
