Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Repositorio.Materiais

Partial Public Class frm_Ordem_Producao_Cascata

    ''' <summary>
    ''' The child production orders of a produced material: each component of its technical sheet
    ''' that is itself made (has a sheet) and whose stock does not cover the quantity needed
    ''' (sheet quantity × quantity produced) gets an order for the missing quantity, child of the
    ''' order on screen (CD_ORDEM_PRODUCAO) and copying its header, and the same runs down that
    ''' component's sheet.
    ''' </summary>
    Private Sub GeraOPFilhos(ByVal Cod_Material As Integer, ByVal Quantidade As Decimal)
        For Each Componente In _ordemProducaoServico.BuscarMateriasFichaTecnica(Cod_Material)
            Dim Cod_Componente As Integer = Componente.CodigoMaterialFichaTecnica
            If _ordemProducaoServico.BuscarMateriasFichaTecnica(Cod_Componente).Count = 0 Then Continue For

            Dim Estoque As Decimal = New MaterialRepositorio(RepositorioBaseEmpresarial.ObterInstancia).BuscarQuantidadeDisponivel(Cod_Componente, Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial)
            Dim Faltante As Decimal = Componente.NumeroQuantidade * Quantidade - Estoque
            If Faltante <= 0 Then Continue For

            Executar_Consulta("INSERT INTO DBO.TBL_ORDEM_PRODUCAO (CD_USUARIO, CD_USUARIOAT, CD_EMPRESA, CD_FILIAL, CD_ORIGEM_DADOS, CD_STATUS, CD_CLIENTE, CD_PEDIDO, CD_ORCAMENTO, " &
                              "CD_ORDEM_PRODUCAO, DS_OBS, DT_ENTREGA, DT_ENTRADA, DT_CADASTRO, DT_ATUALIZACAO) " &
                              "SELECT ?, ?, CD_EMPRESA, CD_FILIAL, CD_ORIGEM_DADOS, 1, CD_CLIENTE, CD_PEDIDO, CD_ORCAMENTO, CD_ENTRADA, DS_OBS, DT_ENTREGA, DT_ENTRADA, GETDATE(), GETDATE() " &
                              "FROM DBO.TBL_ORDEM_PRODUCAO WHERE CD_ENTRADA = ?",
                              CLng(Codigo_Usuario), CLng(Codigo_Usuario), CLng(OrdemProducao.Codigo))
            Dim Ordem_Filha As Long = Busca_Identity("TBL_ORDEM_PRODUCAO")

            Executar_Consulta("INSERT INTO DBO.TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO (CD_ENTRADA, CD_MATERIAL, CD_ITEM, CD_USUARIO, CD_USUARIOAT, DS_MATERIAL, DS_UNIDADE, " &
                              "NR_QUANTIDADE_PRODUZIDA, NR_QUANTIDADE_SOLICITADA, DT_CADASTRO, DT_ATUALIZACAO) " &
                              "SELECT ?, CD_MATERIAL, 1, ?, ?, DS_MATERIAL, DS_ABREVIATURA, ?, ?, GETDATE(), GETDATE() FROM DBO.SEL_MATERIAIS WHERE CD_MATERIAL = ?",
                              Ordem_Filha, CLng(Codigo_Usuario), CLng(Codigo_Usuario), CDbl(Faltante), CDbl(Faltante), CLng(Cod_Componente))

            contaOrdensGeradas += 1

            Call GeraOPFilhos(Cod_Componente, Faltante)
        Next
    End Sub

End Class
