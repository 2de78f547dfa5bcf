' Shows branch stock for the selected product and writes the links between invoice items and
' internal products. ObterEstoque starts a background thread, and ConsultarEstoque immediately
' re-enters itself on the UI thread. It fills the per-branch stock grid and then calls
' ObterEstoqueTotal for the summed totals. SalvarAlteracoes clears the unsaved-changes flag and
' then saves the links, either through the DI routine or through VincularProdutosNFe.
' VincularProdutosNFe updates the temporary import tables for NF-e and NFC-e, records or refreshes
' the product-supplier link, and hands service-mode rows to InsereServicoVinculado.
Imports System.Text
Imports System.Threading
Imports ADODB
Imports Mivorio.Empresarial.BD.Tabelas

Partial Public Class frm_Importar_NFe_Produtos_Semelhantes
  Inherits Form

#Region "Funções"

  Private Sub ObterEstoque()
    Try

      ' With no product rows there is no current row to read the material code from, so nothing is
      ' queried.
      If dgv_Produtos.RowCount <= 0 Then Exit Sub

      'PARA AGILIZAR EXIBIÇÃO O ESTOQUE DAS FILIAIS DA MATRIZ E DAS SUBFILIAIS SERÁ CONSULTADO EM UMA THREAD SEPARADA
      Dim threadEstoquesProdutos As New Thread(AddressOf ConsultarEstoque)
      ' As a background thread it will not keep the process alive if the form closes while it is
      ' still running.
      threadEstoquesProdutos.IsBackground = True
      threadEstoquesProdutos.Start()

    Catch ex As Exception
      Call Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodInfo.GetCurrentMethod.Name}", Me.Name, Nothing)
    End Try
  End Sub

  Private Sub ConsultarEstoque()

    ' When reached from the background thread, it re-enters itself on the UI thread through Invoke
    ' and returns. All grid and status-bar work below therefore runs on the UI thread.
    If Me.InvokeRequired Then
      Me.Invoke(New ConsultarEstoqueCallback(AddressOf ConsultarEstoque))
      Exit Sub
    End If
    ' The lock means two overlapping stock requests fill dsEstoqueFiliais and the grids one after
    ' the other, never at the same time.
    SyncLock LockObj

      Try

        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Estoque do Material."
        Application.DoEvents()

        ' Numbering for ordinary branches starts at 1, after the -2 and -1 markers used below.
        Dim indice As Long = 1

        Dim dtb_persquisa As BindingSource = New BindingSource
        ' A fresh DataSet on each call means rows from the previously selected product never mix
        ' with the new ones.
        dsEstoqueFiliais = New DataSet
        Call dsEstoqueFiliais.Clear()
        ' The material code comes from the current row of the product grid, so the stock shown
        ' always follows the selected product.
        Call Set_Data_Pesquisa(String.Format("SELECT * FROM DBO.SEL_CONSULTA_ESTOQUE_KARDEX WHERE (CD_MATERIAL = {0}) ORDER BY CD_FILIAL", dgv_Produtos.CurrentRow.Cells("CD_MATERIAL").Value), dsEstoqueFiliais, "SEL_CONSULTA_ESTOQUE_KARDEX", 0)
        dtb_persquisa.DataSource = dsEstoqueFiliais
        dtb_persquisa.DataMember = dsEstoqueFiliais.Tables(0).TableName
        dgv_Estoque.DataSource = dtb_persquisa

        ' The indices are assigned only when two or more rows come back; a single row is left
        ' unnumbered and unsorted.
        If dgv_Estoque.RowCount > 1 Then

          For i As Integer = 0 To dgv_Estoque.RowCount - 1

            ' Example with branches 1 (this branch), 2 (CNPJ with /0001), 3 and 4 in that query
            ' order: they get -2, -1, 1 and 2. The ascending sort then lists this branch first,
            ' the /0001 rows next, and the rest in query order.
            If dgv_Estoque.Rows(i).Cells("CD_FILIAL").Value <> Codigo_Filial Then

              'Se for subfilial o valor do NR_CPFCNPJ_FILIAL deverá parar em /0001
              If dgv_Estoque.Rows(i).Cells("NR_CPFCNPJ_FILIAL").Value.ToString.IndexOf("/0001") >= 0 Then
                dgv_Estoque.Rows(i).Cells("NR_INDICE_FILIAL").Value = -1
              Else
                dgv_Estoque.Rows(i).Cells("NR_INDICE_FILIAL").Value = indice
                indice += 1
              End If
            Else

              'Indico que é a própria filial, pois a própria filial está na consulta SEL_CONSULTA_ESTOQUE_KARDEX
              dgv_Estoque.Rows(i).Cells("NR_INDICE_FILIAL").Value = -2

            End If
          Next

          ' The sort is applied to the BindingSource after the cell values are written, so the
          ' grid is reordered by the indices just set.
          dtb_persquisa.Sort = "NR_INDICE_FILIAL ASC"
        End If

        ' This must run after dgv_Estoque is bound, because the totals routine checks that grid's
        ' row count.
        ObterEstoqueTotal()
        frm_Principal.st_Status.Text = "Pronto."
      Catch ex As Exception
        Call Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodInfo.GetCurrentMethod.Name}", Me.Name, Nothing)
      End Try
    End SyncLock
  End Sub

  Private Sub ObterEstoqueTotal()
    Try

      ' With an empty stock grid the totals grid is unbound instead of showing a stale total.
      If dgv_Estoque.RowCount <= 0 Then
        dgv_Estoque_Totais.DataSource = Nothing
        Exit Sub
      End If

      frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendas do Material."
      Application.DoEvents()

      Dim dtb_recordset As New ADODB.Recordset
      Dim dtb_persquisa As BindingSource = New BindingSource
      dsEstoqueFiliaisTotal = New DataSet

      Call dsEstoqueFiliaisTotal.Clear()
      ' The same view as the per-branch query is used, but without grouping, so a single row of
      ' sums across all branches is returned.
      Call Set_Data_Pesquisa(String.Format("SELECT SUM(NR_ESTOQUE) AS NR_ESTOQUE, SUM(NR_ESTOQUE_DISPONIVEL) AS NR_ESTOQUE_DISPONIVEL, SUM(NR_QUANTIDADE_TRANSFERENCIA) AS NR_QUANTIDADE_TRANSFERENCIA, SUM(NR_QUANTIDADE_PEDIDOS) AS NR_QUANTIDADE_PEDIDOS, SUM(NR_QUANTIDADE_ORDEM_SERVICO) AS NR_QUANTIDADE_ORDEM_SERVICO, SUM(NR_QUANTIDADE_PRE_VENDA) AS NR_QUANTIDADE_PRE_VENDA, SUM(NR_QUANTIDADE_REQUISICAO) AS NR_QUANTIDADE_REQUISICAO, SUM(NR_QUANTIDADE_ORCAMENTO) AS NR_QUANTIDADE_ORCAMENTO, SUM(NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO) AS NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO, " & _
                                           "SUM(NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO) AS NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO, SUM(NR_QUANTIDADE_ORDEM_COMPRA) AS NR_QUANTIDADE_ORDEM_COMPRA, SUM(NR_ESTOQUE_RESERVADO) AS NR_ESTOQUE_RESERVADO " & _
                                           "FROM DBO.SEL_CONSULTA_ESTOQUE_KARDEX WHERE (CD_MATERIAL = {0})", dgv_Produtos.CurrentRow.Cells("CD_MATERIAL").Value), dsEstoqueFiliaisTotal, "SEL_CONSULTA_ESTOQUE_KARDEX", 0)

      dtb_persquisa.DataSource = dsEstoqueFiliaisTotal
      dtb_persquisa.DataMember = dsEstoqueFiliaisTotal.Tables(0).TableName
      dgv_Estoque_Totais.DataSource = dtb_persquisa

      Dim cdMaterialVinculado As String = String.Empty

      frm_Principal.st_Status.Text = "Pronto."

      ' The X_BARRA_VERTICAL column in the totals grid is shown or hidden to match the stock
      ' grid's vertical scroll bar. If the grid has no VScrollBar child, First raises and the
      ' catch handles it.
      If dgv_Estoque.Controls.OfType(Of VScrollBar).First.Visible Then
        dgv_Estoque_Totais.Columns("X_BARRA_VERTICAL").Visible = True
      Else
        dgv_Estoque_Totais.Columns("X_BARRA_VERTICAL").Visible = False
      End If

    Catch ex As Exception
      Call Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {System.Reflection.MethodInfo.GetCurrentMethod.Name}", Me.Name, Nothing)
    End Try
  End Sub

  Private Sub SalvarAlteracoes()

    Loading_Inicia(False)
    ' The flag is cleared before saving; VincularProdutosNFe sets it back to True if any row
    ' fails.
    _alteracoesNaoSalvas = False

    If isDI Then
      VincularProdutosDI()
    Else
      VincularProdutosNFe()
    End If

    Loading_Fim(False)

  End Sub
  Private Sub VincularProdutosNFe()

    Try
      ' Rows are processed one by one. An exception stops the loop, so rows already written stay
      ' written and later rows are skipped.
      For i As Long = 0 To dgv_NFe.RowCount - 1

        Dim codigoFornecedor As String

        ' Only rows the user linked to an internal material are saved; a DBNull cell becomes an
        ' empty string here and is skipped.
        If Not String.IsNullOrWhiteSpace(dgv_NFe.Rows(i).Cells("CD_MATERIAL_VINCULADO").Value.ToString()) Then

          Dim chaveAcesso As String

          frm_Principal.st_Status.Text = "Aguarde... Buscando Fornecedor."
          Application.DoEvents()
          ' The supplier stays empty for CT-e, since neither branch below runs. That row then
          ' falls into the "supplier not found" message.
          codigoFornecedor = ""

          If Not isNfce And Not isCte Then

            ' The access key is read from the item row and then used to find the supplier on the
            ' invoice header.
            chaveAcesso = retornarValorConsulta(Of String)(String.Format("SELECT NR_CHAVE_NFE FROM TMP_NFE_IMPORTAR_ITENS WHERE CD_ID = {0}", dgv_NFe.Rows(i).Cells("CD_ID_NFE").Value), Nothing, False)
            codigoFornecedor = retornarValorConsulta(Of String)(String.Format("SELECT CD_FORNECEDOR FROM TMP_NFE_IMPORTAR WHERE NR_CHAVE_NFE = '{0}'", Convert.ToString(chaveAcesso).Replace("'", "''")), Nothing, False)


            frm_Principal.st_Status.Text = "Aguarde... Atualizando Código Vinculado."
            Application.DoEvents()
            'UPDATE DA CHAVE
            Call ConexaoBd.CnBanco.Execute(String.Format("UPDATE DBO.TMP_NFE_IMPORTAR_ITENS SET CD_MATERIAL_VINCULADO = '{0}' WHERE CD_ID = {1}", Convert.ToString(dgv_NFe.Rows(i).Cells("CD_MATERIAL_VINCULADO").Value).Replace("'", "''"), dgv_NFe.Rows(i).Cells("CD_ID_NFE").Value))


            ' The nature of stock and the conversion unit are copied only when their codes are
            ' numeric, so blank cells leave the temporary row untouched.
            If IsNumeric(dgv_NFe.Rows(i).Cells("CD_CME").Value) Then

              frm_Principal.st_Status.Text = "Aguarde... Vinculado Natureza de Estoque."
              Application.DoEvents()
              Call ConexaoBd.CnBanco.Execute(String.Format("UPDATE DBO.TMP_NFE_IMPORTAR_ITENS SET CD_CME = {0}, DS_CME = '{1}' WHERE CD_ID = {2}", dgv_NFe.Rows(i).Cells("CD_CME").Value, Convert.ToString(dgv_NFe.Rows(i).Cells("DS_CME").Value).Replace("'", "''"), dgv_NFe.Rows(i).Cells("CD_ID_NFE").Value))
            End If

            If IsNumeric(dgv_NFe.Rows(i).Cells("CD_UNIDADE_CONVERSAO").Value) Then

              frm_Principal.st_Status.Text = "Aguarde... Vinculado Unidade de Conversão."
              Application.DoEvents()
              Call ConexaoBd.CnBanco.Execute(String.Format("UPDATE DBO.TMP_NFE_IMPORTAR_ITENS SET CD_UNIDADE_CONVERSAO = {0}, DS_UNIDADE_CONVERSAO = '{1}' WHERE CD_ID = {2}", dgv_NFe.Rows(i).Cells("CD_UNIDADE_CONVERSAO").Value, Convert.ToString(dgv_NFe.Rows(i).Cells("DS_UNIDADE_CONVERSAO").Value).Replace("'", "''"), dgv_NFe.Rows(i).Cells("CD_ID_NFE").Value))
            End If

          ElseIf Not isCte Then

            ' The NFC-e branch writes only the linked material; CME and conversion unit are not
            ' copied for NFC-e.
            chaveAcesso = retornarValorConsulta(Of String)(String.Format("SELECT NR_CHAVE_NFCE FROM TMP_NFCE_IMPORTAR_ITENS WHERE CD_ID = {0}", dgv_NFe.Rows(i).Cells("CD_ID_NFE").Value), Nothing, False)
            codigoFornecedor = retornarValorConsulta(Of String)(String.Format("SELECT CD_FORNECEDOR FROM TMP_NFCE_IMPORTAR WHERE NR_CHAVE_NFCE = '{0}'", Convert.ToString(chaveAcesso).Replace("'", "''")), Nothing, False)

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Código Vinculado."
            Application.DoEvents()
            'UPDATE DA CHAVE
            Call ConexaoBd.CnBanco.Execute(String.Format("UPDATE DBO.TMP_NFCE_IMPORTAR_ITENS SET CD_MATERIAL_VINCULADO = '{0}' WHERE CD_ID = {1}", Convert.ToString(dgv_NFe.Rows(i).Cells("CD_MATERIAL_VINCULADO").Value).Replace("'", "''"), dgv_NFe.Rows(i).Cells("CD_ID_NFE").Value))

          End If

          ' The product-supplier link is kept only in product mode and only when both the supplier
          ' and the linked material are numeric.
          If IsNumeric(codigoFornecedor) AndAlso Not ativaServico AndAlso IsNumeric(dgv_NFe.Rows(i).Cells("CD_MATERIAL_VINCULADO").Value) Then

            Dim codNatureza As String = ""

            ' codNatureza stays empty when no positive CME was chosen.
            If IsNumeric(dgv_NFe.Rows(i).Cells("CD_CME").Value) AndAlso dgv_NFe.Rows(i).Cells("CD_CME").Value > 0 Then
              codNatureza = dgv_NFe.Rows(i).Cells("CD_CME").Value
            End If

            ' The lookup finds an existing link for this material, supplier and supplier product
            ' code. It accepts a link with no CME, or one whose CME belongs to the same company as
            ' the chosen CME, with null companies treated as 0.
            Dim sql = New StringBuilder()
            sql.Append("SELECT MATERIAIS_FORNECEDOR.CD_ID ")
            sql.Append("  FROM TBL_MATERIAIS_FORNECEDOR MATERIAIS_FORNECEDOR ")
            sql.Append("  LEFT JOIN TBL_CME CME ")
            sql.Append("    ON MATERIAIS_FORNECEDOR.CD_CME = CME.CD_CME ")
            sql.Append($"WHERE MATERIAIS_FORNECEDOR.CD_MATERIAL = {dgv_NFe.Rows(i).Cells("CD_MATERIAL_VINCULADO").Value} ")
            sql.Append($"  AND MATERIAIS_FORNECEDOR.CD_FORNECEDOR = {codigoFornecedor} ")
            ' The supplier code is cut to its first 50 characters, the same cut used by the insert
            ' below, so links saved earlier are found again.
            sql.Append($"  AND MATERIAIS_FORNECEDOR.CD_MATERIAL_FORNECEDOR = '{Replace(Mid(CType(dgv_NFe.Rows(i).Cells("CD_MATERIAL_NFE").Value, String), 1, 50), "'", "''")}' ")
            sql.Append("   AND ( ")
            sql.Append("         MATERIAIS_FORNECEDOR.CD_CME IS NULL OR ")
            sql.Append($"        COALESCE(CME.CD_EMPRESA, 0) = COALESCE((SELECT CD_EMPRESA FROM TBL_CME WHERE CD_CME = {codNatureza.ToLong(0)}), 0) ")
            sql.Append("       ) ")

            ' The result is 0 when no link matches.
            Dim codigoMaterialFornecedor = retornarValorConsulta(Of Long)(sql.ToString(), 0, False)

            ' ####################################################################################################
            ' IMPORTAÇÃO DA NOTA FISCAL DE COMPRA POR XML / CHAVE
            ' ####################################################################################################
            If codigoMaterialFornecedor > 0 Then

              ' An existing link gets its CME and conversion unit overwritten only when the new
              ' values are positive.
              If IsNumeric(codNatureza) AndAlso CDbl(codNatureza) > 0 Then

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Natureza Estoque Produto Fornecedor."
                Application.DoEvents()

                Dim Atuna = "UPDATE DBO.TBL_MATERIAIS_FORNECEDOR SET CD_CME = " & codNatureza & " WHERE CD_ID = " & codigoMaterialFornecedor
                Call ConexaoBd.CnBanco.Execute(Atuna)

              End If

              Dim unidadeConversao = dgv_NFe.Rows(i).Cells("CD_UNIDADE_CONVERSAO").Value
              If IsNumeric(unidadeConversao) AndAlso unidadeConversao > 0 Then

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Unidade de Conversão no Cadastro Do Produto - Fornecedor."
                Application.DoEvents()

                Dim atualizaUnidadeConversao = String.Format("UPDATE DBO.TBL_MATERIAIS_FORNECEDOR Set CD_UNIDADE_CONVERSAO = {0} WHERE CD_ID = {1}", dgv_NFe.Rows(i).Cells("CD_UNIDADE_CONVERSAO").Value, codigoMaterialFornecedor)
                Call ConexaoBd.CnBanco.Execute(atualizaUnidadeConversao)

              End If

            Else

              Dim codigoMaterialVinculado As Integer = Convert.ToInt32(dgv_NFe.Rows(i).Cells("CD_MATERIAL_VINCULADO").Value)
              Dim codigoMaterialNfe As String = Mid(CType(dgv_NFe.Rows(i).Cells("CD_MATERIAL_NFE").Value, String), 1, 50)

              ' This second check ignores the CME condition. Any link already stored for the same
              ' material, supplier and code means nothing is inserted. When no record matches, ?.
              ' yields Nothing, the comparison is not True, and the Else branch inserts.
              If _bancoContexto.BuscarTodosRegistros(Of MaterialFornecedor)(Function(x) x.CodigoMaterial.Equals(codigoMaterialVinculado) AndAlso x.CodigoMaterialFornecedor.Equals(codigoMaterialNfe) AndAlso x.CodigoFornecedor = CDbl(codigoFornecedor)).FirstOrDefault()?.CodigoId > 0 Then
              Else

                frm_Principal.st_Status.Text = "Aguarde... Gravando Produto Fornecedor."
                Application.DoEvents()

                ' The item number comes from Busca_MaxItem for CD_ITEM among this material's rows
                ' in TBL_MATERIAIS_FORNECEDOR.
                Dim cdItem As Long = Busca_MaxItem("CD_ITEM", "TBL_MATERIAIS_FORNECEDOR", "CD_MATERIAL = " & dgv_NFe.Rows(i).Cells("CD_MATERIAL_VINCULADO").Value)

                Dim unidade = dgv_NFe.Rows(i).Cells("CD_UNIDADE_CONVERSAO").Value
                ' The value is turned into SQL text: a conversion unit of 3 stays 3, while DBNull
                ' or a value of 0 or less becomes the literal NULL.
                unidade = If(Not IsDBNull(unidade) AndAlso unidade > 0, unidade, "NULL")

                'Vinculando o Produtro FIlial X Produto Fornecedor
                Call ConexaoBd.CnBanco.Execute($"INSERT INTO DBO.TBL_MATERIAIS_FORNECEDOR (                                                       CD_MATERIAL,                                     CD_CME,   CD_FORNECEDOR,                     CD_ITEM, CD_MATERIAL_FORNECEDOR, CD_USUARIO, CD_USUARIOAT, CD_UNIDADE_CONVERSAO)
                                          VALUES                                   ({dgv_NFe.Rows(i).Cells("CD_MATERIAL_VINCULADO").Value}, {If(Trim(codNatureza) <> "", codNatureza, "NULL")},{codigoFornecedor},{cdItem}, '{Replace(Mid(CType(dgv_NFe.Rows(i).Cells("CD_MATERIAL_NFE").Value, String), 1, 50), "'", "''")}', {Codigo_Usuario}, {Codigo_Usuario}, {unidade})")
              End If
            End If

          ElseIf Not IsNumeric(codigoFornecedor) Then

            ' The message is shown once for each linked row whose supplier was not found, so an
            ' invoice with several such rows shows it several times.
            Call MsgBox($"PRODUTOS NÃO FORAM VINCULADOS AO FORNECEDOR ATUAL DA NF-e!{vbNewLine}MOTIVO: FORNECEDOR NÃO LOCALIZADO.", vbExclamation, My.Application.Info.Title)

          ElseIf ativaServico AndAlso IsNumeric(dgv_NFe.Rows(i).Cells("CD_MATERIAL_VINCULADO").Value) Then

            ' In service mode the CME is passed on only when present and numeric; otherwise the
            ' nullable argument stays Nothing.
            Dim codigoNaturezaVinculadaString = dgv_NFe.Rows(i).Cells("CD_CME").Value
            Dim codigoNaturezaVinculada As Integer? = Nothing

            If codigoNaturezaVinculadaString IsNot Nothing AndAlso Not IsDBNull(codigoNaturezaVinculadaString) AndAlso IsNumeric(codigoNaturezaVinculadaString) Then
              codigoNaturezaVinculada = CInt(codigoNaturezaVinculadaString)
            End If

            ' The supplier product code is cut to 50 characters here as well.
            InsereServicoVinculado(dgv_NFe.Rows(i).Cells("CD_MATERIAL_VINCULADO").Value, codigoFornecedor, Mid(CType(dgv_NFe.Rows(i).Cells("CD_MATERIAL_NFE").Value, String), 1, 50), codigoNaturezaVinculada)
          End If
        End If

      Next
    Catch ex As Exception
      ' Setting the flag again tells the form that the links were not fully saved.
      _alteracoesNaoSalvas = True
      Call Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodInfo.GetCurrentMethod.Name}", Me.Name, Nothing)
    End Try
  End Sub

  Private Sub InsereServicoVinculado(codigoMaterialVinculado As String, codigoFornecedor As String, codigoMateriaArquivoTxt As String, codigoNaturezaVinculada As Integer?)
    Try

      Dim codigoMaterialVinculadoNumerico As Integer
      ' A value that fails to parse leaves the code at 0, and that 0 is passed on to
      ' InserirServicoVinculado as is.
      Integer.TryParse(codigoMaterialVinculado, codigoMaterialVinculadoNumerico)

      Dim codigoFornecedorNumerico As Integer
      Integer.TryParse(codigoFornecedor, codigoFornecedorNumerico)

      _financeiroServico.InserirServicoVinculado(codigoMaterialVinculadoNumerico, codigoNaturezaVinculada, codigoFornecedorNumerico, codigoMateriaArquivoTxt, Codigo_Usuario)

    Catch ex As Exception
      Call Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodInfo.GetCurrentMethod.Name}", Me.Name, Nothing)
    End Try

  End Sub

#End Region

End Class
