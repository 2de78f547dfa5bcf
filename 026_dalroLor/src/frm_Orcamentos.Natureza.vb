Partial Public Class frm_Orcamentos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The nature (CME) of a material for the client: the tax grid's outgoing nature when it has
    ''' one, else the material's nature in or out of the state, else the tax reform's, as the counter
    ''' order (frm_Pedidos_Balcao) finds it.
    ''' </summary>
    Private Function ObterCodigoNatureza(codigoCliente As Integer, codigoFilial As Integer, codigoEmpresa As Integer, codigoMaterial As Integer) As Integer

        Dim dadosGradeTributaria = New Mivorio.Empresarial.Negocios.Faturamento.BuscaGradeTributariaServico(_contexto, Mivorio.Empresarial.Entities.Faturamento.OrigemPagamento.Orcamento, CInt(txt_Codigo.Text), Nothing).Buscar(codigoMaterial)

        If Not IsNothing(dadosGradeTributaria) AndAlso dadosGradeTributaria.CodigoCmeSaida IsNot Nothing AndAlso dadosGradeTributaria.CodigoCmeSaida Then
            Return dadosGradeTributaria.CodigoCmeSaida
        End If
        Dim cidadeCliente = _entidadeServico.BuscarEntidadeCidade(codigoCliente)
        Dim codigoEntidadeEmpresa = Repositorio.BuscarPorQuery(Of Integer)($"SELECT CD_ENTIDADE FROM TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = {codigoFilial}")
        Dim cidadeEmpresa = _entidadeServico.BuscarEntidadeCidade(codigoEntidadeEmpresa)
        Dim campoNatureza As String = If(cidadeCliente.CodigoEstado = cidadeEmpresa.CodigoEstado, "CD_CME_DUF", "CD_CME_FUF")
        Dim codigoNatureza = Repositorio.BuscarPorQuery(Of Integer)($"SELECT {campoNatureza} FROM TBL_MATERIAIS_CME_EMPRESA WHERE CD_EMPRESA = {codigoEmpresa} AND CD_FILIAL = {codigoFilial} AND CD_MATERIAL = {codigoMaterial}")
        If Not IsNumeric(codigoNatureza) OrElse codigoNatureza <= 0 Then
            codigoNatureza = _reformaTributariaServico.BuscarNatureza(codigoCliente, codigoFilial, codigoMaterial)
        End If
        Return Convert.ToInt32(codigoNatureza)
    End Function

End Class
