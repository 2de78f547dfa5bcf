' Runs the delivery-control screen's pickup-point field, load-report printing, item delivery
' marking and delivery reversal, plus a shortcut to the management reports. The pickup point can
' be typed or chosen in a modal search dialog. The dialog's choice comes back through the shared
' Variaveis.Codigo_Pesquisado, which is cleared before and after each search. Every delivery
' change is keyed by the current row of dgv_Pesquisa, whose launch code and origin select the data
' behind dgv_Pesquisa_Itens. Each change follows the same order: GravarEntrega, then
' BuscarItensEntrega, then statusEntrega is copied into the header row, then ColorirGrid.
Imports System.ComponentModel
Imports System.Net.Http.Headers
Imports System.Text
Imports dalroLor.Relatorios
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Tabelas.Estoque.Cadastros
Imports Mivorio.Empresarial.Design.ViewModels

Partial Public Class frm_ControleEntrega
    Inherits System.Windows.Forms.Form

#Region " CAMPO PONTO DE RETIRADA "

    ''' <summary>
    ''' Pressing the configured search key in the code box does the same as clicking the search
    ''' button, so both paths share one lookup.
    ''' </summary>
    Private Sub txt_LocalRetirada_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_PontoRetirada.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_LocalRetirada_Click(sender, e)
            End If
        Catch ex As Exception
            ' Errors are not rethrown; the message plus the current method name goes to
            ' Trata_Erros together with this form's name.
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza Do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try
    End Sub

    Private Sub txt_LocalRetirada_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PontoRetirada.KeyPress
        ' Each typed character is passed through Funcoes.Numeros by its character code, and the
        ' result replaces KeyChar, so the box receives whatever character Numeros returns instead
        ' of the one typed.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_LocalRetirada_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_PontoRetirada.Validating
        Try
            ' Any earlier error marker is cleared first, so only the outcome of this validation is
            ' shown.
            Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_PontoRetirada, String.Empty)

            If Not String.IsNullOrWhiteSpace(txt_PontoRetirada.Text) Then
                ' CDbl on text that is not numeric throws, and the catch then leaves the text and
                ' label unchanged; the company filter keeps codes of other companies from
                ' matching.
                Dim PRetirada As PontoRetirada = _contexto.BuscarTodosRegistros(Of PontoRetirada)(Function(x) x.CodigoLancamento = CDbl(txt_PontoRetirada.Text) AndAlso x.CodigoEmpresa = Variaveis.Codigo_Empresa).FirstOrDefault()
                If Not IsNothing(PRetirada) Then
                    ' The box is rewritten with the stored code and the label with its
                    ' description, so the two always show the same record.
                    txt_PontoRetirada.Text = PRetirada.CodigoLancamento
                    lbl_PontoRetirada.Text = PRetirada.Descricao
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_PontoRetirada, String.Empty)
                Else
                    ' When no point matches, both the box and the label are emptied and an error
                    ' marker is set; e.Cancel is never set, so focus can still leave the field.
                    txt_PontoRetirada.Text = String.Empty
                    lbl_PontoRetirada.Text = String.Empty
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_PontoRetirada, "Ponto de Retirada não encontrado.")
                End If
            Else
                ' A blank or whitespace-only box clears the label with no error, so leaving the
                ' field empty is accepted.
                txt_PontoRetirada.Text = String.Empty
                lbl_PontoRetirada.Text = String.Empty
            End If
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza Do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try
    End Sub

    Private Sub btn_LocalRetirada_Click(sender As Object, e As EventArgs) Handles btn_PontoRetirada.Click
        Try
            ' The dialog is modal, so the code below runs only after it closes; a value of 0 or
            ' less in Codigo_Pesquisado means nothing was chosen.
            GerarTelaPesquisaPontoRetirada()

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
            ' The shared code is reset after every search, so a later search cannot pick up this
            ' selection.
            Variaveis.Codigo_Pesquisado = 0
        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza Do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try
    End Sub

    Private Sub GerarTelaPesquisaPontoRetirada()

        ' The caller's form name and a cleared result are set in the shared variables before the
        ' dialog opens.
        Variaveis.frm_Nome = Me.Name
        Variaveis.Codigo_Pesquisado = Nothing

        Dim Param As ParametrosPesquisa = New ParametrosPesquisa

        With Param
            .tituloFormulario = $"Pesquisa de Ponto de Retirada [filial: {Variaveis.Codigo_Filial}]"

            .tabelaPesquisa = "TBL_PONTO_RETIRADA"
            ' The list is filtered by company only; the transfer flag is shown as text, with 0
            ' becoming 'NÃO' and any other value becoming 'SIM'.
            .sqlPesquisa = $"SELECT CD_LANCAMENTO, DS_DESCRICAO, CASE WHEN X_TRANSFERENCIA_AUTOMATICA = 0 THEN 'NÃO' ELSE 'SIM' END AS X_TRANSFERENCIA_AUTOMATICA, CD_FILIAL_ORIGEM_TRANSFERENCIA FROM TBL_PONTO_RETIRADA WHERE CD_EMPRESA = {Variaveis.Codigo_Empresa}"


            .AdicionarColunaGrid("Código", "CD_LANCAMENTO", False, 100, True)

            .AdicionarColunaGrid("Descrição", "DS_DESCRICAO", True, 400, True, True)

            .AdicionarColunaGrid("Transferência", "X_TRANSFERENCIA_AUTOMATICA", False, 300, False, False)

        End With

        ' ShowDialog blocks until the search form closes, and btn_LocalRetirada_Click relies on
        ' that.
        Dim iFrm As New frmPesquisaPadraoPraticagem(Param, 0)
        iFrm.ShowDialog()

    End Sub

#End Region

#Region " ImprimirRelatorioCargaToolStripMenuItem_Click "

    Private Sub ImprimirRelatorioCargaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImprimirRelatorioCargaToolStripMenuItem.Click

        Try

            ' DoEvents lets the status text repaint before the database work blocks the UI thread.
            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."

            Application.DoEvents()

            ' Only this user's rows are removed from the temporary table, so users sharing it do
            ' not erase each other's report data.
            ConexaoBd.CnBanco.Execute($"DELETE FROM DBO.TMP_RELATORIO_ENTREGA WHERE (CD_USUARIO = {Variaveis.Codigo_Usuario})")

            Dim iStr As New StringBuilder

            ' INSERT ... SELECT from SEL_RELATORIO_ENTREGA maps columns by position, so both
            ' column lists must be kept in the same order.
            iStr.AppendLine("INSERT INTO TMP_RELATORIO_ENTREGA (CD_MOTORISTA, MOTORISTA, CD_VEICULO, VEICULO, DT_PREVISAO_ENTREGA, NR_DOCUMENTO, DS_ENDERECO, NR_TELEFONE, CD_CIDADE, DS_CIDADE, ")
            iStr.AppendLine(" DS_OBS_ITEM, DS_OBS, CD_CLIENTE, CLIENTE, DS_OBS_ITEM_ENTREGA,CD_LANCAMENTO, CD_ITEM, CD_MATERIAL, DS_MATERIAL, ")
            iStr.AppendLine(" NR_QUANTIDADE, NR_QUANTIDADE_VENDA,  NR_QUANTIDADE_ENTREGUE, NR_QUANTIDADE_TRANSITO,  SALDO,  NR_QUANTIDADE_DISPONIVEL_CARGA, ")
            iStr.AppendLine(" STATUS_ENTREGA_ITEM, CD_USUARIO, CD_FILIAL, CD_EMPRESA, CD_PONTO_RETIRADA, DS_PONTO_RETIRADA, DT_EMISSAO, DT_ATUALIZACAO_ENTREGA ) ")
            iStr.AppendLine(" (SELECT ")
            ' These CASE expressions have no ELSE, so a code of 0 or less yields NULL; for
            ' example, CD_MOTORISTA = 0 leaves both CD_MOTORISTA and MOTORISTA NULL.
            iStr.AppendLine(" CASE")
            iStr.AppendLine(" WHEN CD_MOTORISTA > 0 Then CD_MOTORISTA ")
            iStr.AppendLine(" END As CD_MOTORISTA, ")
            iStr.AppendLine(" CASE")
            iStr.AppendLine(" WHEN CD_MOTORISTA > 0 Then MOTORISTA ")
            iStr.AppendLine(" END As MOTORISTA, ")
            iStr.AppendLine(" CASE")
            iStr.AppendLine(" WHEN CD_VEICULO > 0 Then CD_VEICULO ")
            iStr.AppendLine(" End As CD_VEICULO, ")
            iStr.AppendLine(" CASE")
            iStr.AppendLine(" WHEN CD_VEICULO > 0 Then VEICULO ")
            iStr.AppendLine(" END As VEICULO, ")
            iStr.AppendLine(" DT_PREVISAO_ENTREGA, NR_DOCUMENTO, DS_ENDERECO, NR_TELEFONE, CD_CIDADE, DS_CIDADE,")
            iStr.AppendLine(" DS_OBS_ITEM, DS_OBS, CD_CLIENTE,  CLIENTE, DS_OBS_ITEM_ENTREGA,")
            iStr.AppendLine(" CD_LANCAMENTO, CD_ITEM, CD_MATERIAL, DS_MATERIAL,")
            iStr.AppendLine(" NR_QUANTIDADE, NR_QUANTIDADE_VENDA,  NR_QUANTIDADE_ENTREGUE, NR_QUANTIDADE_TRANSITO, SALDO, NR_QUANTIDADE_DISPONIVEL_CARGA, ")
            ' The user code is inserted as a constant column, which ties these rows to the delete
            ' above and the report formula below.
            iStr.AppendLine($" STATUS_ENTREGA_ITEM,  {Variaveis.Codigo_Usuario} AS CD_USUARIO , CD_FILIAL, CD_EMPRESA,  CD_PONTO_RETIRADA, DS_PONTO_RETIRADA, DT_EMISSAO, DT_ATUALIZACAO_ENTREGA")
            iStr.AppendLine(" FROM SEL_RELATORIO_ENTREGA")
            ' The rows are restricted to the selected header row's launch code and origin, with
            ' quotes in the origin doubled; with no current row, the exception goes to the catch.
            iStr.AppendLine($" WHERE  CD_LANCAMENTO =   {dgv_Pesquisa.CurrentRow.Cells("colCD_LANCAMENTO").Value} ")
            iStr.AppendLine($" AND DS_ORIGEM = '{Convert.ToString(dgv_Pesquisa.CurrentRow.Cells("colORIGEM_LANCAMENTO").Value).Replace("'", "''")}'")
            iStr.AppendLine(" )")

            ConexaoBd.CnBanco.Execute(iStr.ToString)

            ' The caller is recorded, and the print-settings form is shown before the report is
            ' opened.
            Variaveis.frm_Chamou = Me.Name

            Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The report formula restricts the output to this user's rows in
            ' TMP_RELATORIO_ENTREGA.
            Variaveis.Ds_Formula_Relatorio = "{TMP_RELATORIO_ENTREGA.CD_USUARIO} = " & Variaveis.Codigo_Usuario

            Procedures.Centra_Relatorio("rel_Carga_Relatorio_Recibo.lay", "DADOS DA CARGA.", "Relatório de Cargas")

        Catch ex As Exception
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name)

        End Try
    End Sub

#End Region

#Region " MARCAR ENTREGA "
    ''' <summary>
    ''' Only checkbox clicks in the items grid are handled, and only the colENTREGUE column acts.
    ''' </summary>
    Private Sub dgv_Pesquisa_Itens_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Pesquisa_Itens.CellContentClick

        If TypeOf dgv_Pesquisa_Itens.Columns(e.ColumnIndex) Is DataGridViewCheckBoxColumn Then
            ' The header row has index -1 and is skipped.
            If e.RowIndex >= 0 Then

                Dim cell As DataGridViewCheckBoxCell = CType(dgv_Pesquisa_Itens.Rows(e.RowIndex).Cells(e.ColumnIndex), DataGridViewCheckBoxCell)

                Select Case cell.OwningColumn.Name

                    Case "colENTREGUE"
                        ' EditedFormattedValue is read because the cell's Value is not yet
                        ' committed when the click event fires.
                        If cell.EditedFormattedValue = True Then

                            ' The quantity to deliver is set to the remaining quantity, and the
                            ' delivery is saved only when that amount is positive. For example,
                            ' remaining 5 saves 5 with status "Entrega Finalizada", while
                            ' remaining 0 saves nothing and leaves the box ticked.
                            dgv_Pesquisa_Itens.CurrentRow.Cells("colNR_QUANTIDADE_ENTREGAR").Value = dgv_Pesquisa_Itens.CurrentRow.Cells("colNR_QUANTIDADE_RESTANTE").Value

                            If CDec(dgv_Pesquisa_Itens.CurrentRow.Cells("colNR_QUANTIDADE_ENTREGAR").Value) > 0 Then

                                dgv_Pesquisa_Itens.CurrentRow.Cells("colSTATUS_ENTREGA_ITEM").Value = "Entrega Finalizada"

                                Application.DoEvents()

                                ' The launch code comes from the header grid and the item code and
                                ' quantity from the items grid's current row; the False argument
                                ' marks this call as a delivery, not a cancellation.
                                GravarEntrega(CInt(dgv_Pesquisa.CurrentRow.Cells("colCD_LANCAMENTO").Value), Nothing, Nothing, CInt(dgv_Pesquisa_Itens.CurrentRow.Cells("colCD_ITEM").Value), False, CDec(dgv_Pesquisa_Itens.CurrentRow.Cells("colNR_QUANTIDADE_ENTREGAR").Value))

                                Application.DoEvents()

                                ' The items are fetched again after saving, and statusEntrega is
                                ' read after that call, so the header cell gets the value present
                                ' once it returns.
                                BuscarItensEntrega(CInt(dgv_Pesquisa.CurrentRow.Cells("colCD_LANCAMENTO").Value), True, CStr(dgv_Pesquisa.CurrentRow.Cells("colORIGEM_LANCAMENTO").Value))

                                dgv_Pesquisa.CurrentRow.Cells("colSTATUS_ENTREGA").Value = statusEntrega

                                ColorirGrid()

                                Application.DoEvents()

                            End If

                        Else
                            ' Unticking only zeroes the quantity to deliver in the grid, and
                            ' nothing is written to the database.
                            dgv_Pesquisa_Itens.CurrentRow.Cells("colNR_QUANTIDADE_ENTREGAR").Value = 0

                        End If

                End Select

            End If
        End If
    End Sub

#End Region

#Region " CancelarEntregaDoItemToolStripMenuItem_Click "

    ''' <summary>
    ''' A cancellation runs only when the item's status is not "Entrega Pendente", which is the same
    ''' test that makes this menu item visible.
    ''' </summary>
    Private Sub CancelarEntregaDoItemToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CancelarEntregaDoItemToolStripMenuItem.Click

        If Not dgv_Pesquisa_Itens.CurrentRow.Cells("colSTATUS_ENTREGA_ITEM").Value = "Entrega Pendente" Then

            ' An item linked to any load in TBL_CARGA_ITENS (same launch, item and origin) cannot
            ' be cancelled until it is removed from that load.
            If Funcoes.Busca_Count("TBL_CARGA_ITENS", $"CD_LANCAMENTO = {dgv_Pesquisa.CurrentRow.Cells("colCD_LANCAMENTO").Value} And CD_ITEM = {dgv_Pesquisa_Itens.CurrentRow.Cells("colCD_ITEM").Value} AND DS_ORIGEM = '{Convert.ToString(dgv_Pesquisa.CurrentRow.Cells("colORIGEM_LANCAMENTO").Value).Replace("'", "''")}'") > 0 Then
                MessageBox.Show("O item já está relacionado a uma carga!" & vbCrLf & "Para realizar o cancelamento deste item, remova o mesmo da carga!", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            If MessageBox.Show("Deseja voltar a quantidade entregue e o status para 'Entrega Pendente?'", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

                ' The grid is reset and the cancellation saved only when a delivery record is
                ' found for this launch and origin.
                Dim Cd_Entrega = Funcoes.Busca_Campo_Tabela("", "", "CD_ENTREGA", "TBL_ENTREGAS", $"CD_LANCAMENTO = {dgv_Pesquisa.CurrentRow.Cells("colCD_LANCAMENTO").Value} AND DS_ORIGEM = '{Convert.ToString(dgv_Pesquisa.CurrentRow.Cells("colORIGEM_LANCAMENTO").Value).Replace("'", "''")}'")

                If Not IsNothing(Cd_Entrega) Then

                    'Atualiza Status Igual Entrega Pendente
                    dgv_Pesquisa_Itens.CurrentRow.Cells("colSTATUS_ENTREGA_ITEM").Value = "Entrega Pendente"
                    ' The grid is reset to an undelivered state: delivered and in-transit go to 0
                    ' and the remaining quantity goes back to the full quantity, so quantity 10
                    ' with 4 delivered shows remaining 10.
                    dgv_Pesquisa_Itens.CurrentRow.Cells("colNR_QUANTIDADE_ENTREGUE").Value = 0
                    dgv_Pesquisa_Itens.CurrentRow.Cells("colNR_TRANSITO").Value = 0
                    dgv_Pesquisa_Itens.CurrentRow.Cells("colNR_QUANTIDADE_RESTANTE").Value = CDec(dgv_Pesquisa_Itens.CurrentRow.Cells("colNR_QUANTIDADE").Value)
                    Application.DoEvents()

                    ' The final True argument marks this call as a cancellation; the quantity
                    ' passed is whatever colNR_QUANTIDADE_ENTREGAR holds at that moment.
                    GravarEntrega(CInt(dgv_Pesquisa.CurrentRow.Cells("colCD_LANCAMENTO").Value), Nothing, Nothing, CInt(dgv_Pesquisa_Itens.CurrentRow.Cells("colCD_ITEM").Value), False, CDec(dgv_Pesquisa_Itens.CurrentRow.Cells("colNR_QUANTIDADE_ENTREGAR").Value), True)

                    Application.DoEvents()

                    BuscarItensEntrega(CInt(dgv_Pesquisa.CurrentRow.Cells("colCD_LANCAMENTO").Value), True, CStr(dgv_Pesquisa.CurrentRow.Cells("colORIGEM_LANCAMENTO").Value))

                    dgv_Pesquisa.CurrentRow.Cells("colSTATUS_ENTREGA").Value = statusEntrega

                    ColorirGrid()

                    Application.DoEvents()

                End If

            End If

        Else
            ' An item still "Entrega Pendente" has no delivered amount to cancel.
            MessageBox.Show("Sem saldo entregue para cancelar!", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

    End Sub

#End Region

#Region " btnEstornarEntrega_Click "

    ''' <summary>
    ''' With no header rows there is nothing to reverse, so the button is disabled.
    ''' </summary>
    Private Sub btnEstornarEntrega_Click(sender As Object, e As EventArgs) Handles btnEstornarEntrega.Click

        If dgv_Pesquisa.Rows.Count <= 0 Then
            btnEstornarEntrega.Enabled = False
            Exit Sub
        End If

        ' Every item is checked against loads before the user is asked anything, and any single
        ' link stops the whole reversal.
        For i As Integer = 0 To dgv_Pesquisa_Itens.Rows.Count - 1
            If Funcoes.Busca_Count("TBL_CARGA_ITENS", $"CD_LANCAMENTO = {dgv_Pesquisa.CurrentRow.Cells("colCD_LANCAMENTO").Value} AND CD_ITEM = {dgv_Pesquisa_Itens.Rows(i).Cells("colCD_ITEM").Value} AND DS_ORIGEM = '{Convert.ToString(dgv_Pesquisa.CurrentRow.Cells("colORIGEM_LANCAMENTO").Value).Replace("'", "''")}'") > 0 Then
                MessageBox.Show("Existem itens desta entrega relacionados a alguma carga!" & vbCrLf & "Para realizar o cancelamento, estorne ou remova todos itens desta entrega da(s) carga(s)!", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
        Next i

        If MessageBox.Show("Deseja voltar a quantidade entregue e o status dos itens para 'Entrega Pendente?'", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

            Dim Cd_Entrega = Funcoes.Busca_Campo_Tabela("", "", "CD_ENTREGA", "TBL_ENTREGAS", $"CD_LANCAMENTO = {dgv_Pesquisa.CurrentRow.Cells("colCD_LANCAMENTO").Value} AND DS_ORIGEM = '{Convert.ToString(dgv_Pesquisa.CurrentRow.Cells("colORIGEM_LANCAMENTO").Value).Replace("'", "''")}'")

            ' The header is first shown as pending, then replaced by statusEntrega once the items
            ' have been fetched again.
            dgv_Pesquisa.CurrentRow.Cells("colSTATUS_ENTREGA").Value = "Entrega Pendente"

            Application.DoEvents()

            With dgv_Pesquisa_Itens
                For i As Integer = 0 To .Rows.Count - 1
                    ' When the delivery lookup returns empty, no row is reset or saved, but the
                    ' items are still fetched again and the header status is still updated.
                    If Cd_Entrega <> "" Then

                        .Rows(i).Cells("colSTATUS_ENTREGA_ITEM").Value = "Entrega Pendente"
                        .Rows(i).Cells("colNR_QUANTIDADE_ENTREGUE").Value = 0
                        .Rows(i).Cells("colNR_TRANSITO").Value = 0
                        .Rows(i).Cells("colNR_QUANTIDADE_RESTANTE").Value = CDec(dgv_Pesquisa_Itens.Rows(i).Cells("colNR_QUANTIDADE").Value)
                        Application.DoEvents()

                        ' One cancellation is saved for each item row, each with the True flag,
                        ' using that row's item code and quantity to deliver.
                        GravarEntrega(CInt(dgv_Pesquisa.CurrentRow.Cells("colCD_LANCAMENTO").Value), Nothing, Nothing, CInt(dgv_Pesquisa_Itens.Rows(i).Cells("colCD_ITEM").Value), False, CDec(dgv_Pesquisa_Itens.Rows(i).Cells("colNR_QUANTIDADE_ENTREGAR").Value), True)


                        Application.DoEvents()

                    End If

                Next

            End With

            ' The items are fetched only once, after all rows have been saved, rather than once
            ' for each item.
            BuscarItensEntrega(CInt(dgv_Pesquisa.CurrentRow.Cells("colCD_LANCAMENTO").Value), True, CStr(dgv_Pesquisa.CurrentRow.Cells("colORIGEM_LANCAMENTO").Value))

            dgv_Pesquisa.CurrentRow.Cells("colSTATUS_ENTREGA").Value = statusEntrega

            ColorirGrid()

            Application.DoEvents()

        End If

    End Sub

#End Region

#Region " dgv_Pesquisa_Itens_SelectionChanged "

    ''' <summary>
    ''' The cancel option is hidden first and shown only for a current row whose status is not
    ''' "Entrega Pendente"; with no current row it stays hidden.
    ''' </summary>
    Private Sub dgv_Pesquisa_Itens_SelectionChanged(sender As Object, e As EventArgs) Handles dgv_Pesquisa_Itens.SelectionChanged

        CancelarEntregaDoItemToolStripMenuItem.Visible = False

        If dgv_Pesquisa_Itens.CurrentRow Is Nothing Then Exit Sub

        If Not dgv_Pesquisa_Itens.CurrentRow.Cells("colSTATUS_ENTREGA_ITEM").Value = "Entrega Pendente" Then
            CancelarEntregaDoItemToolStripMenuItem.Visible = True
        End If

    End Sub

#End Region

#Region " RelatoriosGerenciaisToolStripMenuItem_Click "

    ''' <summary>
    ''' The management report form opens non-modally as a child of this form's MDI parent.
    ''' </summary>
    Private Sub RelatoriosGerenciaisToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RelatóriosGerenciaisToolStripMenuItem.Click

        Dim iForm As New frm_Rel_Entregas With {
            .MdiParent = Me.MdiParent
        }

        iForm.Show()
    End Sub

#End Region

End Class
