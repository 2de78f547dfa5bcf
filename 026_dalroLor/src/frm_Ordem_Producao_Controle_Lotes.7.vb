' Backs the lot-control form for production orders. It loads the order's items into dgv_Pesquisa,
' saves a product's aggregated costs against an order, deletes the order's consumption rows and
' checks that every consumed material has a lot. Pesquisar, RemoverItensConsumoOrdemProducao and
' the lot check all use the current entry held in CodigoLancamento.
Imports ADODB
Imports System.Data.SqlClient


Imports System.Math
Imports Mivorio.Empresarial.Servico
Imports Mivorio.Empresarial.Dominio.ObjetosDeValor

Partial Public Class frm_Ordem_Producao_Controle_Lotes
    Inherits System.Windows.Forms.Form

#Region "Rotinas Especificas"

    Private Sub GravarCustosAgregadosAutomatico(ByVal codigoOrdemProducao As Integer, ByVal codigoProduto As Integer)
        Try
            Dim x As New IndustriaCustosAgregados(Procedures.GetConnectionString)
            Dim custosAgregados As List(Of DadosMaterialCustoAgregado)

            custosAgregados = x.BuscarCustosAgregadosProduto(codigoProduto)

            ' An empty cost list means nothing is saved for this product.
            If custosAgregados.Count > 0 Then
                ' The list is saved together with the order's total recorded cost from
                ' BuscarValorCustoTotalApontado.
                x.SalvarCustosAgregadosProdutoProduzido(custosAgregados, codigoProduto, codigoOrdemProducao, Me.BuscarValorCustoTotalApontado(codigoOrdemProducao))
            End If

        Catch ex As Exception
            ' Errors are only passed to Trata_Erros with the method name and are not rethrown, so
            ' callers carry on.
            Procedures.Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, vbNewLine, System.Reflection.MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Pesquisar()
        Try
            Dim ds As New DataSet, ConsultaDockableCustos As String
            Dim myBindingSource As New BindingSource

            ' The query uses the table and field names held in NomeTabela, CampoQuantidade and
            ' CampoCodigoLancamento. The constant columns give every row '...' and 'Novo' for the
            ' btn columns, and rows are sorted by CD_ITEM.
            ConsultaDockableCustos = "SELECT CD_ITEM, CD_MATERIAL, DS_MATERIAL, " & CampoQuantidade & " AS NR_QUANTIDADE, CD_LOTE, DS_LOTE, '...' AS btnPesquisarProduzir, 'Novo' AS btnNovoProduzir FROM DBO." + NomeTabela +
                   " WHERE (" + CampoCodigoLancamento + " = " + CodigoLancamento + ")" +
                   " ORDER BY CD_ITEM "

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
            ' Lets the status text repaint before the query blocks the UI.
            Application.DoEvents()

            Procedures.Loading_Inicia(False)
            Procedures.Set_Data_Pesquisa(ConsultaDockableCustos, ds, NomeTabela, 0)
            myBindingSource.DataSource = ds
            ' The binding must name the loaded table, or the grid would not show its rows.
            myBindingSource.DataMember = ds.Tables(NomeTabela).TableName
            dgv_Pesquisa.DataSource = myBindingSource

            If dgv_Pesquisa.RowCount = 0 Then
                MsgBox("Nenhum Registro Localizado." & Chr(13) & "Verifique seus Critérios de Pesquisa.", MsgBoxStyle.Information, My.Application.Info.Title)
            Else
                dgv_Pesquisa.Focus()
            End If

            Procedures.Loading_Fim(False)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Procedures.Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, vbNewLine, System.Reflection.MethodBase.GetCurrentMethod().Name), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub RecarregarFichaTecnica()

        ' Calls the selection handler directly with dummy arguments, so the grid reloads as if the
        ' selection had changed.
        dgv_Pesquisa_SelectionChanged(New Object, New System.EventArgs)

    End Sub

    Private Sub RemoverItensConsumoOrdemProducao()
        Dim cnTemp As Connection = ConexaoBd.CnBanco

        ' Deletes every consumption row of the current entry at once, on the shared connection.
        cnTemp.Execute(String.Format("DELETE FROM TBL_ORDEM_PRODUCAO_CONSUMO WHERE CD_ENTRADA = {0}", CodigoLancamento))

    End Sub

    Private Function ValidarTodosItensLoteInformado() As Boolean
        Dim existeProduto As Boolean

        For i As Integer = 0 To dgv_Pesquisa.RowCount - 1
            ' Looks for a row of the current user's temporary data with this material and a null
            ' or zero lot.
            existeProduto = Funcoes.retornarValorConsulta(Of Boolean)(String.Format("SELECT TOP(1) 1 FROM TMP_ORDEM_PRODUCAO_CONTROLE_LOTES WHERE CD_USUARIO = {0} AND (CD_LOTE IS NULL OR CD_LOTE = 0) AND CD_MATERIAL_PRODUZIDO = {1}", Variaveis.Codigo_Usuario, dgv_Pesquisa.Rows(i).Cells("CD_MATERIAL").Value), False, False)

            If existeProduto Then
                MsgBox("Existe(m) produto(s) a consumir sem lote informado. Verifique!", MsgBoxStyle.Exclamation)
                ' Stops at the first such material, so the message appears only once.
                Exit For
            End If
        Next

        ' Returns True only when no such row was found; an empty grid also returns True because
        ' existeProduto starts as False.
        Return (Not existeProduto)
    End Function

#End Region

End Class
