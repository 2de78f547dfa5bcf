' Reads and writes import declaration rows through the base view model's Consultar, Executar,
' Gravar and Valor helpers over ADODB recordsets, and turns a saved declaration into an entry
' invoice. CriarDeclaracao maps the model onto column names and hands them to Gravar, while
' ObterDeclaracao maps one row of the SEL view back onto the model. CriarNota expects the
' declaration, its additions and their items to be saved already, because every insert it runs
' selects from those tables by the declaration id. All of its writes share one transaction on
' CnBanco.
Imports ADODB

Namespace Sistema.ViewModels

    ''' <summary>
    ''' The import declaration (TBL_DECLARACAO_IMPORTACAO, read through SEL_DECLARACAO_IMPORTACAO) of
    ''' DeclaracaoImportacaoView and of the DI/DUIMP import, and the entry invoice generated from it.
    ''' </summary>
    Public Class DeclaracaoImportacaoViewModel
        Inherits Mivorio.Empresarial.Design.ViewModels.AppViewModel

        ''' <summary>Saves the declaration: a new one when model.id is 0, else the one with that id. Returns its id.</summary>
        Public Function CriarDeclaracao(ByVal model As DeclaracaoImportacaoModel) As Integer
            Try
                ' Code fields pass through Codigo before storage, while numbers, dates and texts
                ' pass unchanged. CD_USUARIOAT and DT_ATUALIZACAO are set on every save from the
                ' current user and the server clock.
                Dim colunas As New Dictionary(Of String, Object) From {
                    {"CD_FORNECEDOR", Codigo(model.cdFornecedor)}, {"CD_TRANSPORTADOR", Codigo(model.cdTransportador)},
                    {"CD_FILIAL", Codigo(model.cdFilial)}, {"CD_STATUS", Codigo(model.cdStatus)}, {"NR_DI", model.nrDi},
                    {"DT_REGISTRO", model.dtRegistro}, {"DS_LOCAL_DESEMBARACO", model.dsLocalDesembaraco},
                    {"CD_UF_DESEMBARACO", Codigo(model.cdUfDesembaraco)}, {"DT_DESEMBARACO", model.dtDesembaraco},
                    {"NR_VIA_TRANSPORTE", model.nrViaTransporte}, {"VL_ADICIONAL_FRETE", model.vlAdicionalFrete},
                    {"VL_SISCOMEX", model.vlSiscomex}, {"NR_FORMA_IMPORTACAO", model.nrFormaImportacao},
                    {"CD_ADQUIRENTE", Codigo(model.cdAdquirente)}, {"CD_MOEDA", Codigo(model.cdMoeda)},
                    {"VL_FRETE", model.vlFrete}, {"VL_SEGURO", model.vlSeguro}, {"VL_PESO_LIQUIDO", model.vlPesoLiquido},
                    {"VL_PESO_BRUTO", model.vlPesoBruto}, {"VL_TAXAS", model.vlTaxas},
                    {"DS_INFORMACAO_COMPLEMENTAR", model.dsInformacaoComplementar},
                    {"CD_USUARIOAT", CInt(Codigo_Usuario)}, {"DT_ATUALIZACAO", Funcoes.Busca_DataHora_Servidor(4)}}
                ' Any id of zero or below counts as new. Only then are creator and creation date
                ' added, so an update keeps the stored CD_USUARIO and DT_CADASTRO. DT_CADASTRO
                ' reuses the DT_ATUALIZACAO value, so a new row gets two identical stamps.
                If model.id <= 0 Then
                    colunas.Add("CD_USUARIO", CInt(Codigo_Usuario))
                    colunas.Add("DT_CADASTRO", colunas("DT_ATUALIZACAO"))
                End If
                ' Gravar receives the table, the id and the column map, and its result is returned
                ' to the caller as the declaration id.
                Return Gravar("TBL_DECLARACAO_IMPORTACAO", model.id, colunas)
            Catch ex As Exception
                Throw
            End Try
        End Function

        ''' <summary>The declaration with the id, with the names of its codes; Nothing when there is none.</summary>
        Public Function ObterDeclaracao(ByVal id As Integer) As DeclaracaoImportacaoModel
            ' The id goes in as a query parameter. The view supplies the DS_ name columns next to
            ' each code, which CriarDeclaracao never writes.
            Dim rsConsulta As Recordset = Consultar("SELECT * FROM DBO.SEL_DECLARACAO_IMPORTACAO WHERE ID = ?", id)
            Try
                ' An unknown id yields no row, so Nothing is returned; the Finally still closes
                ' the recordset.
                If rsConsulta.EOF Then Return Nothing
                ' Only the current, first row is read, and Valor converts each named field to the
                ' model property's type.
                Return New DeclaracaoImportacaoModel With {
                    .id = Valor(Of Integer)(rsConsulta, "ID"),
                    .cdFornecedor = Valor(Of Integer)(rsConsulta, "CD_FORNECEDOR"), .dsFornecedor = Valor(Of String)(rsConsulta, "DS_FORNECEDOR"),
                    .cdTransportador = Valor(Of Integer)(rsConsulta, "CD_TRANSPORTADOR"), .dsTransportador = Valor(Of String)(rsConsulta, "DS_TRANSPORTADOR"),
                    .cdFilial = Valor(Of Integer)(rsConsulta, "CD_FILIAL"), .dsFilial = Valor(Of String)(rsConsulta, "DS_FILIAL"),
                    .cdStatus = Valor(Of Integer)(rsConsulta, "CD_STATUS"), .dsStatus = Valor(Of String)(rsConsulta, "DS_STATUS"),
                    .nrDi = Valor(Of String)(rsConsulta, "NR_DI"), .dtRegistro = Valor(Of Date)(rsConsulta, "DT_REGISTRO"),
                    .dsLocalDesembaraco = Valor(Of String)(rsConsulta, "DS_LOCAL_DESEMBARACO"),
                    .cdUfDesembaraco = Valor(Of Integer)(rsConsulta, "CD_UF_DESEMBARACO"), .dsUfDesembaraco = Valor(Of String)(rsConsulta, "DS_UF_DESEMBARACO"),
                    .dtDesembaraco = Valor(Of Date)(rsConsulta, "DT_DESEMBARACO"), .nrViaTransporte = Valor(Of Integer)(rsConsulta, "NR_VIA_TRANSPORTE"),
                    .vlAdicionalFrete = Valor(Of Decimal)(rsConsulta, "VL_ADICIONAL_FRETE"), .vlSiscomex = Valor(Of Decimal)(rsConsulta, "VL_SISCOMEX"),
                    .nrFormaImportacao = Valor(Of Integer)(rsConsulta, "NR_FORMA_IMPORTACAO"),
                    .cdAdquirente = Valor(Of Integer)(rsConsulta, "CD_ADQUIRENTE"), .dsAdquirente = Valor(Of String)(rsConsulta, "DS_ADQUIRENTE"),
                    .cdMoeda = Valor(Of Integer)(rsConsulta, "CD_MOEDA"), .dsMoeda = Valor(Of String)(rsConsulta, "DS_MOEDA"),
                    .vlFrete = Valor(Of Decimal)(rsConsulta, "VL_FRETE"), .vlSeguro = Valor(Of Decimal)(rsConsulta, "VL_SEGURO"),
                    .vlPesoLiquido = Valor(Of Decimal)(rsConsulta, "VL_PESO_LIQUIDO"), .vlPesoBruto = Valor(Of Decimal)(rsConsulta, "VL_PESO_BRUTO"),
                    .vlTaxas = Valor(Of Decimal)(rsConsulta, "VL_TAXAS"),
                    .dsInformacaoComplementar = Valor(Of String)(rsConsulta, "DS_INFORMACAO_COMPLEMENTAR"),
                    .cdUsuario = Valor(Of Integer)(rsConsulta, "CD_USUARIO"), .dsUsuario = Valor(Of String)(rsConsulta, "DS_USUARIO"),
                    .cdUsuarioAt = Valor(Of Integer)(rsConsulta, "CD_USUARIOAT"), .dsUsuarioAt = Valor(Of String)(rsConsulta, "DS_USUARIOAT"),
                    .dtCadastro = Valor(Of Date)(rsConsulta, "DT_CADASTRO"), .dtAtualizacao = Valor(Of Date)(rsConsulta, "DT_ATUALIZACAO")}
            Finally
                ' Closing here releases the recordset on every path, including the early Return
                ' and any failure while the model is built.
                rsConsulta.Close()
            End Try
        End Function

        ''' <summary>
        ''' Generates the entry invoice (TBL_NOTAS_EMITIDAS, as the NF-e import of Outras Notas writes it)
        ''' of the declaration: one item per declaration item, with its DI and addition, taxes and
        ''' totals by the invoice procedures and the rows' MD5 summaries, in one transaction. Returns
        ''' the invoice code; 0 when the declaration has no items.
        ''' </summary>
        Public Function CriarNota(ByVal cdDeclaracao As Integer, ByVal cdTipoDocumento As Integer, ByVal cdCarteira As Integer, ByVal cdPagamento As Integer, ByVal cdFrete As Integer) As Long
            ' Items are read before the transaction opens, ordered by addition, then by item
            ' within the addition, then by ID. That order fixes the invoice item numbers: items at
            ' addition/item 1/1, 1/2 and 2/1 become invoice items 1, 2 and 3.
            Dim rsItens As Recordset = Consultar("SELECT * FROM DBO.SEL_DECLARACAO_IMPORTACAO_ADICOES_ITENS WHERE CD_DECLARACAO = ? ORDER BY NR_ADICAO, NR_ITEM_ADICAO, ID", cdDeclaracao)
            Try
                ' With no items, 0 is returned before any transaction opens, so no invoice header
                ' is written.
                If rsItens.EOF Then Return 0
                CnBanco.BeginTrans()
                Try
                    ' The header copies branch, supplier (as entity) and carrier from the
                    ' declaration row, and takes company, wallet, payment, document type and
                    ' freight from the arguments. Status 2, CD_SINTEGRA 55 and species NFE are
                    ' fixed, and every date comes from GETDATE. ISNULL keeps a missing
                    ' complementary note from blanking the observation text. The second statement
                    ' returns the new identity from the same batch.
                    Dim rsNota As Recordset = Consultar("INSERT INTO DBO.TBL_NOTAS_EMITIDAS (CD_FILIAL, CD_EMPRESA, CD_STATUS, CD_ENTIDADE, CD_TRANSPORTADOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_TIPODOCUMENTO, CD_FRETE, CD_SINTEGRA, CD_USUARIO, CD_USUARIOAT, DT_EMISSAO, DT_LANCAMENTO, DT_SAIDA, DT_CADASTRO, DT_ATUALIZACAO, DS_ESPECIE, DS_OBS) " &
                                                       "SELECT CD_FILIAL, ?, 2, CD_FORNECEDOR, CD_TRANSPORTADOR, ?, ?, ?, ?, 55, ?, ?, GETDATE(), GETDATE(), GETDATE(), GETDATE(), GETDATE(), 'NFE', 'DECLARACAO DE IMPORTACAO NR. ' + NR_DI + ' ' + ISNULL(DS_INFORMACAO_COMPLEMENTAR, '') FROM DBO.TBL_DECLARACAO_IMPORTACAO WHERE ID = ?; " &
                                                       "SELECT CAST(SCOPE_IDENTITY() AS BIGINT) AS CD_NOTA",
                                                       CLng(Codigo_Empresa), Codigo(cdCarteira), Codigo(cdPagamento), Codigo(cdTipoDocumento), Codigo(cdFrete), CInt(Codigo_Usuario), CInt(Codigo_Usuario), cdDeclaracao)
                    ' CD_NOTA is the identity created by the INSERT in this scope. When the
                    ' declaration id matches no row, it comes back null and CLng throws, which
                    ' sends control to the rollback.
                    Dim cdNota As Long = CLng(rsNota.Fields("CD_NOTA").Value)
                    rsNota.Close()
                    ' The header's MD5 summary is written right after the insert, filtered to this
                    ' invoice alone.
                    GravarMD5($"CD_NOTA = {cdNota}", "TBL_NOTAS_EMITIDAS")

                    ' cdItem numbers the invoice items from 1 in reading order. The same number
                    ' keys the item row, its DI and addition rows, the tax call and the MD5
                    ' filter.
                    Dim cdItem As Integer = 0
                    Do While Not rsItens.EOF
                        cdItem += 1
                        Dim idItem As Integer = Valor(Of Integer)(rsItens, "ID")
                        ' Each item copies material, lot, warehouse, nature (as CME), description,
                        ' unit, quantity, unit price and ICMS rate from the view row with this ID.
                        ' The total is rounded to two places, for example 3 × 10.125 = 30.375
                        ' becomes 30.38.
                        Executar("INSERT INTO DBO.TBL_NOTAS_EMITIDAS_ITENS (CD_NOTA, CD_ITEM, CD_MATERIAL, CD_LOTE, CD_ALMOXARIFADO, CD_CME, DS_CME, CD_USUARIO, CD_USUARIOAT, DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, AL_ICMS, DT_CADASTRO, DT_ATUALIZACAO) " &
                                 "SELECT ?, ?, CD_MATERIAL, CD_LOTE, CD_ALMOXARIFADO, CD_NATUREZA, DS_NATUREZA, ?, ?, DS_MATERIAL, DS_UNIDADE_MEDIDA, NR_QUANTIDADE, VL_UNITARIO, ROUND(VL_UNITARIO * NR_QUANTIDADE, 2), VL_PR_ICMS, GETDATE(), GETDATE() FROM DBO.SEL_DECLARACAO_IMPORTACAO_ADICOES_ITENS WHERE ID = ?",
                                 cdNota, cdItem, CInt(Codigo_Usuario), CInt(Codigo_Usuario), idItem)
                        GravarMD5($"CD_NOTA = {cdNota} AND CD_ITEM = {cdItem}", "TBL_NOTAS_EMITIDAS_ITENS")
                        ' The DI row is filled from the declaration, not from the item, so every
                        ' invoice item carries the same DI number, dates, clearance place and
                        ' transport data. Its CD_ITEM is fixed at 1, giving one DI per invoice
                        ' item.
                        Executar("INSERT INTO DBO.TBL_NOTAS_EMITIDAS_ITENS_DECLARACAO_IMPORTACAO (CD_NOTA, CD_ITEM_NF, CD_ITEM, CD_USUARIO, CD_USUARIOAT, DT_CADASTRO, DT_ATUALIZACAO, NR_DOCUMENTO_DI, DT_REGISTRO_DI, DS_LOCAL_DESEMBARACO, DS_UF_DESEMBARACO, DT_DESEMBARACO, NR_VIA_TRANSPORTE_INTERNACIONAL, NR_FORMA_IMPORTACAO, VL_ADICIONAL_FRETE_RENOVACAO_MARINHA, CD_ADQUIRENTE_ENCOMENDANTE) " &
                                 "SELECT ?, ?, 1, ?, ?, GETDATE(), GETDATE(), NR_DI, DT_REGISTRO, DS_LOCAL_DESEMBARACO, DS_UF_DESEMBARACO, DT_DESEMBARACO, NR_VIA_TRANSPORTE, NR_FORMA_IMPORTACAO, VL_ADICIONAL_FRETE, CD_ADQUIRENTE FROM DBO.SEL_DECLARACAO_IMPORTACAO WHERE ID = ?",
                                 cdNota, cdItem, CInt(Codigo_Usuario), CInt(Codigo_Usuario), cdDeclaracao)
                        ' The item's NR_ADICAO selects the addition row that supplies the
                        ' manufacturer, and the item's position inside the addition becomes the
                        ' sequential number. If no addition row matches, nothing is inserted and
                        ' no error is raised.
                        Executar("INSERT INTO DBO.TBL_NOTAS_EMITIDAS_ITENS_DECLARACAO_IMPORTACAO_ADICOES (CD_NOTA, CD_ITEM_NF, CD_ITEM, CD_USUARIO, CD_USUARIOAT, DT_CADASTRO, DT_ATUALIZACAO, NR_ADICAO, NR_ADICAO_SEQUENCIAL, CD_FABRICANTE) " &
                                 "SELECT ?, ?, 1, ?, ?, GETDATE(), GETDATE(), NR_ADICAO, ?, CD_FABRICANTE FROM DBO.TBL_DECLARACAO_IMPORTACAO_ADICOES WHERE CD_DECLARACAO = ? AND NR_ADICAO = ?",
                                 cdNota, cdItem, CInt(Codigo_Usuario), CInt(Codigo_Usuario), Valor(Of Integer)(rsItens, "NR_ITEM_ADICAO"), cdDeclaracao, Valor(Of Integer)(rsItens, "NR_ADICAO"))
                        ' Taxes are computed per item only after its rows exist, using the item's
                        ' nature and material codes.
                        Executar("EXEC SP_CALCULA_IMPOSTOS_NOTAS_EMITIDAS ?, ?, ?, ?", cdNota, cdItem, Valor(Of Integer)(rsItens, "CD_NATUREZA"), Valor(Of Integer)(rsItens, "CD_MATERIAL"))
                        rsItens.MoveNext()
                    Loop
                    ' Totals run once, after every item and its taxes are in place.
                    Executar("EXEC SP_TOTAL_NOTAS_EMITIDAS ?", cdNota)

                    ' The commit is reached only when every insert and procedure call succeeded.
                    CnBanco.CommitTrans()
                    Return cdNota
                Catch
                    ' The rollback undoes header, items and DI rows together, and the exception is
                    ' rethrown to the caller. The outer Finally then closes the items recordset.
                    CnBanco.RollbackTrans()
                    Throw
                End Try
            Finally
                rsItens.Close()
            End Try
        End Function

    End Class

End Namespace
