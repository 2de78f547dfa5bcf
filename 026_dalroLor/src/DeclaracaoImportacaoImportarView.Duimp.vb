' Converts DUIMP entities into the same DeclaracaoImportacao, Adicao and Mercadoria objects the
' XML reading produces, so the rest of the import screen works on one shape. ImportarViaDuimp maps
' each DUIMP, sends each of its additions through AdicaoDuimp, and binds the three grids, showing
' the first declaration's additions and goods.
Imports calviFen.DeclaracaoImportacao.Entities
Imports Mivorio.Empresarial.Entities.Integracoes.Duimp

Partial Public Class DeclaracaoImportacaoImportarView

    ''' <summary>
    ''' Shows the DUIMPs chosen on the DUIMP selection screen as import declarations, as a DI read from
    ''' XML is shown: the declarations, and the additions and goods of the first one.
    ''' </summary>
    Public Sub ImportarViaDuimp(ByVal duimps As List(Of DeclaracaoUnicaImportacao))
        Try
            ' TryCast leaves Fornecedor as Nothing when the DUIMP's supplier is not a Fornecedor.
            ' A null complementary information becomes an empty string.
            Dim declaracoes As List(Of calviFen.DeclaracaoImportacao.Entities.DeclaracaoImportacao) = duimps.Select(
                Function(d) New calviFen.DeclaracaoImportacao.Entities.DeclaracaoImportacao With {
                    .NumeroDI = d.NumeroDI, .DataRegistro = d.DataRegistro, .TotalAdicoes = d.TotalAdicoes,
                    .FornecedorNome = d.FornecedorNome, .Fornecedor = TryCast(d.Fornecedor, Fornecedor),
                    .ImportadorNome = d.ImportadorNome, .ImportadorEnderecoUf = d.ImportadorEnderecoUf,
                    .LocalDescargaTotalReais = d.LocalDescargaTotalReais, .InformacaoComplementar = If(d.InformacaoComplementar, ""),
                    .CargaPesoLiquido = d.PesoLiquido, .CargaPesoBruto = d.PesoBruto,
                    .FreteTotalReais = d.FreteTotalReais, .SeguroTotalReais = d.SeguroTotalReais, .IsImportada = d.Importada,
                    .Adicoes = d.DeclaracaoUnicaImportacaoAdicoes.Select(Function(a) AdicaoDuimp(a, d.FornecedorNome)).ToArray()}).ToList()

            ' The grids have their own columns, so automatic column generation is turned off
            ' before binding.
            dgvPesquisa.AutoGenerateColumns = False
            dgvPesquisa.DataSource = declaracoes
            dgvAdicoes.AutoGenerateColumns = False
            dgvProdutos.AutoGenerateColumns = False
            ' Only the first DUIMP's additions and goods are shown here; selecting another row
            ' later shows its own through SelectionChanged.
            Dim primeira = declaracoes.FirstOrDefault()
            ' With an empty list, primeira is Nothing and the grids get empty lists instead of
            ' Nothing.
            dgvAdicoes.DataSource = If(primeira?.Adicoes.ToList(), New List(Of Adicao))
            ' The goods of all the first declaration's additions are flattened into one list for
            ' dgvProdutos.
            dgvProdutos.DataSource = If(primeira?.Adicoes.SelectMany(Function(a) a.Mercadorias).ToList(), New List(Of Mercadoria))
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Every addition gets its declaration's supplier name, and each goods entry gets the addition
    ''' number as text. A null description or unit becomes an empty string, and PercentualFcpIcms is
    ''' carried over so the FCP field can later override it.
    ''' </summary>
    Private Shared Function AdicaoDuimp(ByVal a As DeclaracaoUnicaImportacaoAdicao, ByVal fornecedorNome As String) As Adicao
        Return New Adicao With {
            .NumeroAdicao = a.NumeroAdicao, .FornecedorNome = fornecedorNome, .DadosMercadoriaCodigoNcm = a.DadosMercadoriaCodigoNcm,
            .DadosMercadoriaPesoLiquido = a.DadosMercadoriaPesoLiquido,
            .IiBaseCalculo = a.IiBaseCalculo, .IiAliquotaAdValorem = a.IiAliquotaAdValorem, .IiAliquotaValorRecolher = a.IiAliquotaValorRecolher,
            .IpiBaseCalculo = a.IpiBaseCalculo, .IpiAliquotaAdValorem = a.IpiAliquotaAdValorem, .IpiAliquotaValorRecolher = a.IpiAliquotaValorRecolher,
            .PisCofinsBaseCalculoValor = a.PisBaseCalculoValor, .CofinsBaseCalculoValor = a.CofinsBaseCalculoValor, .PisBaseCalculoValor = a.PisBaseCalculoValor,
            .CofinsAliquotaAdValorem = a.CofinsAliquotaAdValorem, .CofinsAliquotaValorRecolher = a.CofinsAliquotaValorRecolher,
            .PisPasepAliquotaAdValorem = a.PisPasepAliquotaAdValorem, .PisPasepAliquotaValorRecolher = a.PisPasepAliquotaValorRecolher,
            .PercentualFcpIcms = a.PercentualFcpIcms,
            .Mercadorias = a.DeclaracaoUnicaImportacaoMercadorias.Select(Function(m) New Mercadoria With {
                .NumeroAdicao = CStr(m.NumeroAdicao), .NumeroSequencialItem = m.NumeroSequencialItem, .CdNCM = m.CodigoNcm,
                .DescricaoMercadoria = If(m.DescricaoMercadoria, ""), .DescricaoComplementar = m.DescricaoComplementar,
                .UnidadeMedida = If(m.UnidadeMedida, ""), .Quantidade = m.Quantidade, .ValorUnitario = m.ValorUnitario}).ToArray()}
    End Function

End Class
