' Imports marked NFCom notes from the grid as purchase entries and prepares their products
' beforehand. Gravar_Fornecedor resolves or registers the emitter as a supplier and caches its
' code on the note. Both product routines and the import call it first, because they need that
' code. VincularProdutosSemelhantes and ImportarProdutos fill each row's CodigoItemSistema, and
' ImportarNotaCompras refuses any note where that is still non-numeric. ImportarNotaCompras then
' writes the entry header, hands each item to ImportarItemNota, totals the entry, consumes
' purchase orders and files the XML. A note's CodigoLancamento marks it as imported, and the list
' and purchase-order codes are shared form state.
Imports System.Reflection
Imports Mivorio.Empresarial.Entities.Importacoes.NFCom

Partial Public Class frm_Importar_NFCom_NotaFiscal_Entrada
    Inherits System.Windows.Forms.Form

#Region "Importação"

    ''' <summary> The telecom invoice of the selected row of the notes grid, or Nothing. </summary>
    Private Function NotaSelecionada() As NFComImportarModel
        ' With no current row the result is Nothing; a row bound to anything other than an
        ' NFComImportarModel also gives Nothing through TryCast.
        If dgv_Pesquisa.CurrentRow Is Nothing Then Return Nothing
        Return TryCast(dgv_Pesquisa.CurrentRow.DataBoundItem, NFComImportarModel)
    End Function

    ''' <summary>
    ''' The emitter of the note as a supplier entity: an entity with its CNPJ is marked as supplier,
    ''' otherwise one is registered from the emitter's data. False when its city is not in the system.
    ''' </summary>
    Private Function Gravar_Fornecedor(ByVal nota As NFComImportarModel) As Boolean
        ' A positive CodigoFornecedor works as a per-note cache: once the supplier has been
        ' resolved, later calls from any routine skip the lookups.
        If nota.CodigoFornecedor > 0 Then Return True

        Dim emitente As NFComEmitente = nota.Xml.Emitente
        ' The city is matched on CD_RAIS using the emitter's municipality code. Val turns an empty
        ' or non-numeric code into 0 before the lookup.
        Dim codigoCidade As Object = Busca_Valor_Parametros("SELECT CD_CIDADE FROM DBO.TBL_ENDERECO_CIDADES WHERE CD_RAIS = ?", CLng(Val(emitente.CodigoMunicipio)))
        ' The city check runs before the CNPJ search, so an emitter whose city is unknown is
        ' refused even when an entity with its CNPJ already exists.
        If codigoCidade Is Nothing Then
            MsgBox("Cidade do Fornecedor não Localizada no Banco de Dados do Sistema!" & vbCrLf & "Impossível Cadastrar o Fornecedor.", vbExclamation + vbOKOnly, My.Application.Info.Title)
            Return False
        End If

        ' A 14-character document gets the CNPJ mask, and its A positions accept letters or
        ' digits; anything else gets the 11-digit CPF mask. For example, 12345678000199 becomes
        ' 12.345.678/0001-99. The search below only matches entities stored in this same formatted
        ' form.
        Dim mascara As New System.ComponentModel.MaskedTextProvider(If(Len(emitente.CNPJ) = 14, "AA\.AAA\.AAA\/AAAA\-AA", "999\.999\.999\-99"))
        mascara.Set(emitente.CNPJ)
        Dim cnpj As String = mascara.ToString()

        Dim existente As Object = Busca_Valor_Parametros("SELECT CD_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE NR_CPFCNPJ = ?", cnpj)
        ' An existing entity is reused and only flagged as supplier; no new record is created and
        ' no accounting account is generated on this path.
        If existente IsNot Nothing Then
            Executar_Consulta("UPDATE DBO.TBL_ENTIDADES SET X_FORNECEDOR = 1 WHERE CD_ENTIDADE = ?", CLng(existente))
            nota.CodigoFornecedor = CInt(existente)
            Return True
        End If

        ' The filter CD_ENTIDADE = 0 opens an empty recordset that serves only as the table's
        ' shape for AddNew. CD_ENTIDADE is read back after Update to obtain the new entity's code.
        Dim rs As New ADODB.Recordset
        rs.ActiveConnection = ConexaoBd.CnBanco
        rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        rs.Open("SELECT * FROM DBO.TBL_ENTIDADES WHERE (CD_ENTIDADE = 0)", , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        rs.AddNew()
        rs.Fields("NR_IE").Value = emitente.InscricaoEstadual
        rs.Fields("NR_CPFCNPJ").Value = cnpj
        rs.Fields("DS_ENTIDADE").Value = emitente.Nome
        ' An empty fantasy name falls back to the company name, a non-numeric street number such
        ' as "S/N" is stored as "0", and the district is cut to 40 characters.
        rs.Fields("DS_FANTASIA").Value = If(String.IsNullOrWhiteSpace(emitente.Fantasia), emitente.Nome, emitente.Fantasia)
        rs.Fields("NR_CEP").Value = emitente.CEP
        rs.Fields("CD_CIDADE").Value = codigoCidade
        rs.Fields("DS_ENDERECO").Value = emitente.Logradouro
        rs.Fields("NR_NUMERO").Value = If(IsNumeric(emitente.Numero), emitente.Numero, "0")
        rs.Fields("DS_BAIRRO").Value = Mid(If(emitente.Bairro, ""), 1, 40)
        rs.Fields("CD_FILIAL").Value = Codigo_Filial
        rs.Fields("CD_USUARIO").Value = Codigo_Usuario
        rs.Fields("CD_USUARIOAT").Value = Codigo_Usuario
        rs.Fields("X_FORNECEDOR").Value = 1
        rs.Update()
        nota.CodigoFornecedor = CInt(rs.Fields("CD_ENTIDADE").Value)
        nota.NomeFornecedor = emitente.Nome
        rs.Close()

        ' The accounting account is generated only when the company is configured for it, and only
        ' after the new entity's code exists, because that code is passed in.
        If Verifica_Empresa_Gera_Conta_Ctb_Automatica() Then
            Gera_Conta_CTB_Fornecedor(cnpj, emitente.Nome, False, CStr(nota.CodigoFornecedor), Codigo_Empresa, "", False)
        End If
        Return True
    End Function

    ''' <summary>
    ''' Imports the marked notes not yet imported as purchase entries: each note needs every item
    ''' linked to a product; the entry takes the screen's wallet, payment, CME (for items without
    ''' one), accounting table and purchase order, each item is written by ImportarItemNota, the
    ''' purchase orders are consumed in the entry and the XML goes to the document library.
    ''' </summary>
    Private Sub ImportarNotaCompras()
        Try
            ' EndEdit commits a pending checkbox edit so the last click is reflected in Selecionar
            ' before the filter runs.
            dgv_Pesquisa.EndEdit()
            ' Notes that already have CodigoLancamento are excluded, so running the import again
            ' in the same session does not write a second entry for them.
            Dim notas = _listaNFComImportar.Where(Function(n) n.Selecionar AndAlso Not n.CodigoLancamento.HasValue).ToList()
            If notas.Count = 0 Then
                MsgBox("NENHUMA NOTA SELECIONADA!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' All missing fields are flagged on the error provider before it is checked, so the
            ' user sees every problem at once. A purchase order is required only when the form
            ' does not allow notes without one.
            If Not IsNumeric(txt_Carteira.Text) Then Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Not IsNumeric(txt_FrPagto.Text) Then Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Not IsNumeric(txt_CME.Text) Then Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "Código da Natureza é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If _listaCodigosOrdensCompra.Count = 0 AndAlso Not _permiteNotaFiscalSemOrdemCompra Then Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Ordem_Compra, "Código da Ordem de Compra é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            If MsgBox("Confirma Importar as Notas Selecionadas?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

            Procedures.Loading_Inicia(False)
            Dim importadas As Integer = 0
            For Each nota As NFComImportarModel In notas
                ' Each failing note is skipped with a message while the rest continue; importadas
                ' counts only the notes actually written, which decides the final success message.
                If nota.Itens Is Nothing OrElse nota.Itens.Any(Function(i) Not IsNumeric(i.CodigoItemSistema)) Then
                    MsgBox("Nota " & nota.NumeroDocumento & ": Existem Itens sem Produto Vinculado!" & vbNewLine & "Vincule ou Cadastre os Produtos antes de Importar.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Continue For
                End If
                If Not Gravar_Fornecedor(nota) Then Continue For

                AtualizarStatusProcessamento("Aguarde... Importando Nota " & nota.NumeroDocumento & ".")

                ' Option index 1 of the entry-date combo uses today; any other choice uses the
                ' note's emission date.
                Dim dataEntrada As Date = If(cmb_DataEntrada.SelectedIndex = 1, Date.Today, nota.DataEmissao)
                ' The message code, the first purchase order and the accounting table are
                ' concatenated into the SQL only after CLng or ToString of a number; the remaining
                ' values bind in the order of the ? marks. Only the first purchase order is stored
                ' on the header, although every order in the list is consumed later.
                Executar_Consulta("INSERT INTO DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA (CD_FILIAL, CD_EMPRESA, CD_STATUS, CD_FORNECEDOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_MENSAGEM, CD_ORDEM_COMPRA, CD_SINTEGRA, " &
                                  "CD_USUARIO, CD_USUARIOAT, DT_EMISSAO, DT_HORA_LCTO, DT_ENTRADA, DT_CADASTRO, DT_ATUALIZACAO, DS_ESPECIE, DS_SERIE, DS_OBS, NR_DOCUMENTO, NR_CHAVE_NFE, CD_FRETE, CD_ORIGEM_DADOS, CD_TABELA_CONTABIL) " &
                                  "VALUES (?, ?, 1, ?, ?, ?, " & If(IsNumeric(txt_OBSSped.Text), CLng(txt_OBSSped.Text).ToString, "NULL") & ", " &
                                  If(_listaCodigosOrdensCompra.Count > 0, _listaCodigosOrdensCompra(0).ToString, "NULL") & ", 62, ?, ?, ?, ?, ?, GETDATE(), GETDATE(), 'NFCOM', ?, ?, ?, ?, 9, ?, " &
                                  If(IsNumeric(txtTabelaContabil.Text), CLng(txtTabelaContabil.Text).ToString, "NULL") & ")",
                                  CLng(Codigo_Filial), CLng(Codigo_Empresa), CLng(nota.CodigoFornecedor), CLng(txt_Carteira.Text), CLng(txt_FrPagto.Text),
                                  CLng(Codigo_Usuario), CLng(Codigo_Usuario), nota.DataEmissao, Now, dataEntrada,
                                  Convert.ToString(nota.Xml.Serie), $"IMPORTADO XML NFCOM {nota.Xml.Observacao} Número do Documento: {nota.NumeroDocumento} Chave NFCom: {nota.ChaveAcesso}",
                                  Convert.ToString(nota.NumeroDocumento), Convert.ToString(nota.ChaveAcesso), CLng(ORIGEM_DADOS_COMPRA))
                ' The identity is read right after the insert and then keys the MD5 record, the
                ' items, the totals procedure, the order consumption and the document library.
                nota.CodigoLancamento = CInt(Busca_Identity("TBL_COMPRAS_NOTAFISCAL_ENTRADA"))
                GravarMD5($"CD_ENTRADA = {nota.CodigoLancamento}", "TBL_COMPRAS_NOTAFISCAL_ENTRADA", "")

                ' Entry item numbers restart at 1 for each note and follow list order,
                ' independently of the XML nItem.
                Dim codigoItem As Integer = 1
                For Each item As NFComItensImportarModel In nota.Itens
                    ' An item without its own CME takes the screen's CME and description. This is
                    ' written into the model, so the choice stays on the row.
                    If Not IsNumeric(item.CodigoNatureza) Then
                        item.CodigoNatureza = txt_CME.Text
                        item.DescricaoNatureza = lbl_CME.Text
                    End If
                    ' The last argument is True when the screen's account field is not numeric;
                    ' InserirItemNotaCompra's flag of the same kind makes the product's expense
                    ' account preferred.
                    ImportarItemNota(codigoItem, nota, item, item.CodigoItemSistema, Not IsNumeric(txt_Conta_Contabil.Text))
                    codigoItem += 1
                Next

                ' The totals procedure runs only after every item has been inserted, so it sees
                ' the complete entry.
                Executar_Consulta("EXEC SP_TOTAL_COMPRAS_NOTAFISCAL_ENTRADA ?", CLng(nota.CodigoLancamento))

                If _listaCodigosOrdensCompra.Count > 0 Then
                    ' Partial consumption depends on the combo text being exactly "Sim".
                    _compraServico.ConsumirOrdensCompraEmNotasCompra(nota.CodigoLancamento.Value, _listaCodigosOrdensCompra, cmb_Importar_Parcial.Text = "Sim", Nothing)
                End If

                ' _caminhoArquivoXML may be a single file or a folder. For a folder, every XML
                ' file is read in full, and the first one whose text contains the note's access
                ' key is filed.
                If IO.File.Exists(_caminhoArquivoXML) Then
                    GerarNotaNaPastaBiblioteca(nota.CodigoLancamento.Value, _caminhoArquivoXML)
                ElseIf IO.Directory.Exists(_caminhoArquivoXML) Then
                    Dim arquivo = IO.Directory.GetFiles(_caminhoArquivoXML, "*.xml").FirstOrDefault(Function(a) IO.File.ReadAllText(a).Contains(nota.ChaveAcesso))
                    If arquivo IsNot Nothing Then GerarNotaNaPastaBiblioteca(nota.CodigoLancamento.Value, arquivo)
                End If
                importadas += 1
            Next

            Procedures.Loading_Fim(False)
            AtualizarStatusProcessamento("Pronto.")
            If importadas > 0 Then MsgBox("NOTAS FISCAIS IMPORTADAS COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)
        Catch ex As Exception
            Procedures.Loading_Fim(False)
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the entry item: product, CME, unit conversion, quantities and values of the XML item,
    ''' the rates ImportarItemNota settled and the accounting account (the product's expense account
    ''' when asked, else the screen's), then lets the entry's procedure calculate its taxes.
    ''' </summary>
    Private Sub InserirItemNotaCompra(codigoLancamento As Integer?, codigoItem As Integer, codigoProduto As String, itemModel As NFComItensImportarModel, usarContaContabilCadastroProduto As Boolean)
        ' The product's expense account is looked up only when asked for; when that lookup gives
        ' Nothing, the screen's account is used if it is numeric, otherwise the column gets NULL.
        Dim contaContabil As Object = Nothing
        If usarContaContabilCadastroProduto Then
            contaContabil = Busca_Valor_Parametros("SELECT CD_CONTA_CONTABIL_DESPESA FROM DBO.TBL_MATERIAIS WHERE CD_MATERIAL = ?", CLng(codigoProduto))
        End If
        If contaContabil Is Nothing AndAlso IsNumeric(txt_Conta_Contabil.Text) Then contaContabil = CLng(txt_Conta_Contabil.Text)

        ' The converted quantity is qFaturada times fator, and the converted unit value is the
        ' unit value divided by fator. For example, 10 at 5.00 with fator 12 gives 120 at about
        ' 0.4167. A fator of zero or less makes the converted unit value 0.
        Dim fator As Decimal = itemModel.NumeroFatorConversao
        Dim xml As NFComItem = itemModel.XmlItem
        ' INSERT ... SELECT copies the code and description from the product register, so a
        ' product code that does not exist inserts no row. The conversion unit and the account are
        ' concatenated only as CLng numbers, and VL_CUSTO_COMPRA receives the unit value.
        Executar_Consulta("INSERT INTO DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS (CD_ENTRADA, CD_ITEM, CD_MATERIAL, CD_CME, DS_CME, CD_USUARIO, CD_USUARIOAT, DS_MATERIAL, CD_UNIDADE_CONVERSAO, DS_UNIDADE, DS_CFOP, CD_SITTRIBUTARIA, " &
                          "NR_QUANTIDADE, VL_UNITARIO, NR_QUANTIDADE_CONVERTIDA, VL_UNITARIO_CONVERTIDO, VL_CUSTO_COMPRA, VL_TOTAL, AL_ICMS, AL_PIS, AL_COFINS, PR_REDUCAO, VL_ICMS, VL_BASE_ICMS, VL_DESCONTO_ITEM, " &
                          "CD_CONTA_CONTABIL, DT_CADASTRO, DT_ATUALIZACAO) " &
                          "SELECT ?, ?, CD_MATERIAL, ?, ?, ?, ?, DS_MATERIAL, " & If(IsNumeric(itemModel.CodigoUnidadeConversao), CLng(itemModel.CodigoUnidadeConversao).ToString, "NULL") & ", ?, ?, 'T', " &
                          "?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, " & If(contaContabil Is Nothing, "NULL", CLng(contaContabil).ToString) & ", GETDATE(), GETDATE() FROM DBO.TBL_MATERIAIS WHERE CD_MATERIAL = ?",
                          CLng(codigoLancamento), CLng(codigoItem), CLng(itemModel.CodigoNatureza), Convert.ToString(itemModel.DescricaoNatureza), CLng(Codigo_Usuario), CLng(Codigo_Usuario),
                          If(itemModel.DescricaoUnidadeMedida, "UN"), Convert.ToString(xml.CFOP),
                          xml.QuantidadeFaturada, xml.ValorUnitario, xml.QuantidadeFaturada * fator, If(fator > 0, xml.ValorUnitario / fator, 0D), xml.ValorUnitario, xml.ValorTotal,
                          itemModel.AliquotaICMS, itemModel.AliquotaPIS, itemModel.AliquotaCOFINS, itemModel.AliquotaReducaoICMS, xml.Impostos.ValorICMS, xml.Impostos.ValorBaseCalculoICMS, xml.ValorDesconto,
                          CLng(codigoProduto))
        ' The tax procedure must run after the insert, because it works on the stored item
        ' identified by entry, item number, CME and product.
        Executar_Consulta("EXEC SP_CALCULA_IMPOSTOS_COMPRAS_NOTA_ENTRADA ?, ?, ?, ?", CLng(codigoLancamento), CLng(codigoItem), CLng(itemModel.CodigoNatureza), CLng(codigoProduto))
    End Sub

#End Region

#Region "Produtos"

    ''' <summary>
    ''' Lists the items of the selected note in the similar-products screen (TMP_NFE_IMPORTAR and
    ''' TMP_NFE_IMPORTAR_ITENS) and brings back the products the user links there.
    ''' </summary>
    Private Sub VincularProdutosSemelhantes()
        Try
            Dim nota As NFComImportarModel = NotaSelecionada()
            ' The supplier has to be resolved first, because both temporary tables are filled with
            ' its code.
            If nota Is Nothing OrElse nota.Itens Is Nothing Then Exit Sub
            If Not Gravar_Fornecedor(nota) Then Exit Sub

            ' The temporary tables are cleared before they are filled; the link rows are later
            ' read back filtered by the current user.
            LimparTabelasTemporarias()
            Executar_Consulta("INSERT INTO DBO.TMP_NFE_IMPORTAR (CD_FORNECEDOR, DS_FORNECEDOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, CD_USUARIO, DT_EMISSAO, DT_ENTRADA, NR_DOCUMENTO, NR_CHAVE_NFE, NR_CPFCNPJ_FORNECEDOR) " &
                              "VALUES (?, ?, 0, 0, ?, GETDATE(), GETDATE(), ?, ?, ?)",
                              CLng(nota.CodigoFornecedor), Convert.ToString(nota.NomeFornecedor), CLng(Codigo_Usuario), Convert.ToString(nota.NumeroDocumento), Convert.ToString(nota.ChaveAcesso), Convert.ToString(nota.Xml.Emitente.CNPJ))
            For Each item As NFComItensImportarModel In nota.Itens
                ' Items without a supplier product code are left out, because links are matched
                ' back to items by CodigoItem.
                If String.IsNullOrWhiteSpace(item.CodigoItem) Then Continue For
                Executar_Consulta("INSERT INTO DBO.TMP_NFE_IMPORTAR_ITENS (CD_USUARIO, CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE, VL_UNITARIO, CD_MATERIAL_VINCULADO, DS_MATERIAL_VINCULADO, CD_ITEM, CD_FORNECEDOR, NR_CHAVE_NFE, CD_ORIGEM) " &
                                  "VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, 0)",
                                  CLng(Codigo_Usuario), item.CodigoItem, Mid(Convert.ToString(item.DescricaoItem), 1, 200), If(item.DescricaoUnidadeMedida, "UN"), item.Quantidade, item.ValorUnitario,
                                  Convert.ToString(item.CodigoItemSistema), Convert.ToString(item.DescricaoItemSistema), CLng(item.ContadorItem), CLng(nota.CodigoFornecedor), Convert.ToString(nota.ChaveAcesso))
            Next

            ' The links are read once this call returns, so they reflect whatever the user saved
            ' in the similar-products screen.
            Call Centra_Pesquisa(frm_Importar_NFe_Produtos_Semelhantes, "Importar Produtos/Serviços Semelhantes", False, False)

            ' The LEFT JOIN compares the product code, converted to text, with
            ' CD_MATERIAL_VINCULADO, so an unmatched link still comes back with an empty
            ' description.
            Dim vinculos As ADODB.Recordset = Executar_Consulta("SELECT I.CD_MATERIAL, I.CD_MATERIAL_VINCULADO, M.DS_MATERIAL FROM DBO.TMP_NFE_IMPORTAR_ITENS I LEFT JOIN DBO.TBL_MATERIAIS M ON CONVERT(VARCHAR(60), M.CD_MATERIAL) = I.CD_MATERIAL_VINCULADO WHERE I.CD_USUARIO = ?", CLng(Codigo_Usuario))
            Do While Not vinculos.EOF
                Dim codigo As String = Convert.ToString(vinculos.Fields("CD_MATERIAL").Value)
                ' Every item sharing the same supplier code gets the same link. A non-numeric
                ' linked code clears both the link and its description.
                For Each item In nota.Itens.Where(Function(i) i.CodigoItem = codigo)
                    item.CodigoItemSistema = If(IsNumeric(vinculos.Fields("CD_MATERIAL_VINCULADO").Value), Convert.ToString(vinculos.Fields("CD_MATERIAL_VINCULADO").Value), "")
                    item.DescricaoItemSistema = If(item.CodigoItemSistema = "", "", Convert.ToString(vinculos.Fields("DS_MATERIAL").Value))
                Next
                vinculos.MoveNext()
            Loop
            vinculos.Close()
            AtualizarGridItens()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Registers the selected items of the selected note as products (unit, subgroup, item type,
    ''' tax grid and CMEs of the screen) unless linked already or linked by the user to a product of
    ''' the same name, and links them to the note's supplier.
    ''' </summary>
    Private Sub ImportarProdutos()
        Try
            Dim nota As NFComImportarModel = NotaSelecionada()
            ' Both a selected note and at least one selected item row are required before any
            ' validation runs.
            If nota Is Nothing OrElse dgv_Itens.SelectedRows.Count = 0 Then
                MsgBox("Nenhum Produto Selecionado Para o Cadastro!", vbInformation + vbOKOnly, My.Application.Info.Title)
                Exit Sub
            End If
            If Not IsNumeric(txt_SubGrupo.Text) Then Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "Código do SubGrupo é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Not IsNumeric(txt_CME_DUF.Text) Then Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_CME_DUF, "Código da Natureza Dentro da UF é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Not IsNumeric(txt_CME_FUF.Text) Then Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_CME_FUF, "Código da Natureza Fora da UF é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If
            If MsgBox("Confirma Cadastrar Produto(s) Selecionado(s)?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbNo Then Exit Sub
            ' The supplier is resolved after confirmation and before the loop, since both the new
            ' products and the supplier links store its code.
            If Not Gravar_Fornecedor(nota) Then Exit Sub

            Procedures.Loading_Inicia(False)
            Dim cadastrados As Integer = 0
            For Each linha As DataGridViewRow In dgv_Itens.SelectedRows
                Dim item As NFComItensImportarModel = TryCast(linha.DataBoundItem, NFComItensImportarModel)
                If item Is Nothing Then Continue For

                ' Items already linked to a numeric product skip creation but still receive a
                ' supplier link below.
                Dim codigoProduto As Object = If(IsNumeric(item.CodigoItemSistema), CObj(item.CodigoItemSistema), Nothing)
                If codigoProduto Is Nothing Then
                    ' A product with the same name, up to 200 characters, is reused unless the
                    ' user answers Yes to a new registration; answering No links the item to the
                    ' existing product.
                    codigoProduto = Busca_Valor_Parametros("SELECT TOP 1 CD_MATERIAL FROM DBO.TBL_MATERIAIS WHERE DS_MATERIAL = ?", Mid(Convert.ToString(item.DescricaoItem), 1, 200))
                    If codigoProduto IsNot Nothing AndAlso MsgBox("Já Existe um Produto com o Nome: " & item.DescricaoItem & vbCrLf & vbCrLf & "Confirma Novo Cadastro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbYes Then
                        codigoProduto = Nothing
                    End If
                End If

                If codigoProduto Is Nothing Then
                    AtualizarStatusProcessamento("Aguarde... Gravando Produto.")
                    ' Apostrophes are stripped and the unit is matched on its first three
                    ' characters; a missing unit is created with the next code from Busca_MaxItem.
                    Dim unidade As String = Replace(If(item.DescricaoUnidadeMedida, "UN"), "'", "")
                    Dim codigoUnidade As Object = Busca_Valor_Parametros("SELECT CD_UNIDADE FROM DBO.TBL_MATERIAIS_UNIDADE WHERE DS_ABREVIATURA = ?", Mid(unidade, 1, 3))
                    If codigoUnidade Is Nothing Then
                        codigoUnidade = Busca_MaxItem("CD_UNIDADE", "TBL_MATERIAIS_UNIDADE", "")
                        Executar_Consulta("INSERT INTO DBO.TBL_MATERIAIS_UNIDADE (CD_UNIDADE, CD_USUARIO, CD_USUARIOAT, DS_UNIDADE, DS_ABREVIATURA, DS_OBS) VALUES (?, ?, ?, ?, ?, 'Cadastro Automático Importacao XML NFCom')",
                                          CLng(codigoUnidade), CLng(Codigo_Usuario), CLng(Codigo_Usuario), Mid(unidade, 1, 30), Mid(unidade, 1, 3))
                    End If
                    ' The new product's code comes from Busca_MaxItem and is also stored as its
                    ' reference code.
                    codigoProduto = Busca_MaxItem("CD_MATERIAL", "TBL_MATERIAIS", "")
                    Executar_Consulta("INSERT INTO DBO.TBL_MATERIAIS (CD_FORNECEDOR, CD_MATERIAL, CD_REFERENCIA, CD_USUARIO, CD_USUARIOAT, CD_CME_DUF, CD_CME_FUF, CD_GRADE_TRIBUTARIA, CD_UNIDADE, DS_MATERIAL, DS_MATERIAL_NF, CD_SUBGRUPO, CD_TIPO_ITEM, DT_ATUALIZACAO) " &
                                      "VALUES (?, ?, ?, ?, ?, ?, ?, " & If(IsNumeric(txt_Grade_Tributaria.Text), CLng(txt_Grade_Tributaria.Text).ToString, "NULL") & ", ?, ?, ?, ?, ?, GETDATE())",
                                      CLng(nota.CodigoFornecedor), CLng(codigoProduto), CLng(codigoProduto), CLng(Codigo_Usuario), CLng(Codigo_Usuario), CLng(txt_CME_DUF.Text), CLng(txt_CME_FUF.Text),
                                      CLng(codigoUnidade), Mid(Convert.ToString(item.DescricaoItem), 1, 200), Mid(Convert.ToString(item.DescricaoItem), 1, 200), CLng(txt_SubGrupo.Text), txt_Tipo_Item.Text)
                    GravarMD5($"CD_MATERIAL = {CLng(codigoProduto)}", "TBL_MATERIAIS", "")
                    cadastrados += 1
                End If

                ' The supplier link is created once per supplier and supplier product code pair,
                ' and its CD_ITEM is numbered within the product.
                If CLng(Busca_Valor_Parametros("SELECT COUNT(*) FROM DBO.TBL_MATERIAIS_FORNECEDOR WHERE CD_FORNECEDOR = ? AND CD_MATERIAL_FORNECEDOR = ?", CLng(nota.CodigoFornecedor), item.CodigoItem)) = 0 Then
                    Executar_Consulta("INSERT INTO DBO.TBL_MATERIAIS_FORNECEDOR (CD_MATERIAL, CD_FORNECEDOR, CD_ITEM, CD_MATERIAL_FORNECEDOR, CD_USUARIO, CD_USUARIOAT) VALUES (?, ?, ?, ?, ?, ?)",
                                      CLng(codigoProduto), CLng(nota.CodigoFornecedor), Busca_MaxItem("CD_ITEM", "TBL_MATERIAIS_FORNECEDOR", "CD_MATERIAL = " & CLng(codigoProduto)),
                                      Mid(item.CodigoItem, 1, 60), CLng(Codigo_Usuario), CLng(Codigo_Usuario))
                End If

                ' Setting the numeric code here lets the item pass ImportarNotaCompras's check
                ' that every item is linked to a product.
                item.CodigoItemSistema = CStr(codigoProduto)
                item.DescricaoItemSistema = Convert.ToString(Busca_Valor_Parametros("SELECT DS_MATERIAL FROM DBO.TBL_MATERIAIS WHERE CD_MATERIAL = ?", CLng(codigoProduto)))
            Next

            Procedures.Loading_Fim(False)
            If cadastrados > 0 Then MsgBox($"{cadastrados} Produtos Cadastrados com Sucesso!", vbInformation + vbOKOnly, My.Application.Info.Title)
            AtualizarGridItens()
        Catch ex As Exception
            Procedures.Loading_Fim(False)
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
