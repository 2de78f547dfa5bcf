' Builds the column/value map of one item of an import declaration addition and hands it to
' Gravar, which inserts the row into TBL_DECLARACAO_IMPORTACAO_ADICOES_ITENS or updates it and
' gives back its id.
Namespace Sistema.ViewModels

    ''' <summary>The items of the additions of an import declaration (TBL_DECLARACAO_IMPORTACAO_ADICOES_ITENS).</summary>
    Public Class DeclaracaoImportacaoAdicaoItensViewModel
        Inherits Mivorio.Empresarial.Design.ViewModels.AppViewModel

        ''' <summary>Saves the item: a new one when model.id is 0, else the one with that id. Returns its id.</summary>
        Public Function CriarItem(ByVal model As DeclaracaoImportacaoAdicaoItemModel) As Integer
            Try
                ' Material, nature, both units, lot and storeroom go through Codigo, so a 0
                ' becomes Nothing and is bound as DBNull. The declaration, addition and item
                ' numbers and every amount are written as given, 0 included.
                Dim colunas As New Dictionary(Of String, Object) From {
                    {"CD_DECLARACAO", model.cdDeclaracao}, {"NR_ADICAO", model.nrAdicao}, {"NR_ITEM_ADICAO", model.nrItemAdicao},
                    {"CD_IDENTIFICACAO", model.cdIdentificacao}, {"CD_ITEM", model.cdItem}, {"CD_MATERIAL", Codigo(model.cdMaterial)},
                    {"CD_NATUREZA", Codigo(model.cdNatureza)}, {"NR_QUANTIDADE", model.nrQuantidade},
                    {"CD_UNIDADE_MEDIDA", Codigo(model.cdUnidadeMedida)}, {"CD_UNIDADE_CONVERSAO", Codigo(model.cdUnidadeConversao)},
                    {"CD_LOTE", Codigo(model.cdLote)}, {"CD_ALMOXARIFADO", Codigo(model.cdAlmoxarifado)},
                    {"VL_UNITARIO", model.vlUnitario}, {"VL_TOTAL", model.vlTotal}, {"VL_PESO_LIQUIDO", model.vlPesoLiquido},
                    {"VL_PR_ICMS", model.vlPrIcms}, {"VL_BASE_ICMS", model.vlBaseICMS}, {"VL_BASE_ICMS_ST", model.vlBaseICMSST},
                    {"VL_ICMS", model.vlICMS}, {"VL_ICMS_ST", model.vlICMSST},
                    {"X_IPI_REGIME_TRIBUTACAO", model.ipiRegimeTributacao}, {"X_PIS_COFINS_REGIME_TRIBUTACAO", model.pisCofinsRegimeTributacao},
                    {"X_II_REGIME_TRIBUTACAO", model.iiRegimeTributacao},
                    {"CD_USUARIOAT", CInt(Codigo_Usuario)}, {"DT_ATUALIZACAO", Funcoes.Busca_DataHora_Servidor(4)}}
                ' Only an insert stamps the creator and the creation time. An update leaves
                ' CD_USUARIO and DT_CADASTRO as stored and refreshes only CD_USUARIOAT and
                ' DT_ATUALIZACAO.
                If model.id <= 0 Then
                    colunas.Add("CD_USUARIO", CInt(Codigo_Usuario))
                    ' Reusing the DT_ATUALIZACAO value gives a new row identical creation and
                    ' update stamps, read from the server only once.
                    colunas.Add("DT_CADASTRO", colunas("DT_ATUALIZACAO"))
                End If
                Return Gravar("TBL_DECLARACAO_IMPORTACAO_ADICOES_ITENS", model.id, colunas)
            Catch ex As Exception
                ' Rethrows with the original stack, so the calling screen's handler reports the
                ' failure.
                Throw
            End Try
        End Function

    End Class

End Namespace
