' Imports the NFC-e notes selected in the grid into purchase entries, and keeps the import grid
' and its supplier data current. GravarItensNotaCompra reads the staged items for one note key and
' the current user, maps each item to an internal material and gathers its tax values. It inserts
' one entry item per staged item and runs the tax procedure and, if asked, the stock procedure; if
' a material can't be mapped, CancelarImportacaoNotaIncompleta deletes the entry.
' AtualizarGridNfce locks and colours grid rows using lookups by note key and CPF/CNPJ.
' CadastrarFornecedor opens the simplified supplier form, passing _dadosFornecedor through a
' temporary event handler, then AtualizarDadosFornecedorGrid writes the supplier into
' TMP_NFCE_IMPORTAR and reloads the grid.
Imports System.ComponentModel
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Tabelas.Temporarias
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Entities.Importacoes.NFCe

Partial Public Class frm_Importar_NFCe
    Inherits System.Windows.Forms.Form

    ' Variável privada do contexto para armazenar o contexto
    Private Function GravarItensNotaCompra(chaveNota As String, codigoEntrada As Integer,
                                           codigoFornecedor As String,
                                           codigoEntidadeFilial As String, codigoEmpresaFilial As Integer,
                                           codigoFilialXml As Integer, calculaEstoque As Boolean, utilizaGradeTributaria As Boolean) As Boolean
        ' Returns True when every staged item was inserted, or when there were none, and False
        ' when a material could not be mapped (after the entry is deleted) or when any exception
        ' is caught and reported.
        Try
            Dim chave_Nota = chaveNota

            ' Staged rows are filtered by both note key and the logged-in user, so two users
            ' staging the same key do not read each other's items.
            Dim itens = _contexto.BuscarTodosRegistros(Of NfceImportarItens)(
                Function(x) x.NumeroChaveNfce = chave_Nota _
                AndAlso x.CodigoUsuario = Variaveis.Codigo_Usuario).ToList()

            If itens IsNot Nothing AndAlso itens.Any() Then
                ' CD_ITEM sequence for this entry, starting at 1 and increasing only after an item
                ' has been inserted; the tax procedure receives it to address the item.
                Dim codigoItemNota As Long = 1

                For Each nItems In itens

                    ' The CME starts as the form's value for every item, may be replaced by the
                    ' tax grid row, and is finally replaced by the item's own CME when that is
                    ' positive; the last source found wins.
                    Dim CodigoCME As String = txt_CME.Text
                    Dim DescricaoCME As String = lbl_CME.Text
                    Dim Codigo_Material = ""

                    'Verificação se já existe o material vinculado no XML
                    Dim _codigoVinculado As String = nItems.CodigoMaterialVinculado

                    ' A linked code counts only when it is numeric, so a non-numeric value falls
                    ' through to the lookups below.
                    Dim _temCodigoVinculado As Boolean =
                        Not String.IsNullOrEmpty(_codigoVinculado) AndAlso IsNumeric(_codigoVinculado)

                    ' For a supplier other than the branch's own entity, a linked code is used
                    ' first; otherwise the supplier's product code is looked up in the
                    ' supplier/material cross-reference for this supplier.
                    If codigoFornecedor <> codigoEntidadeFilial Then
                        'Se existe o código vinculado no XML utiliza ele, se não busca pelo sistema
                        Codigo_Material = If(_temCodigoVinculado, _codigoVinculado,
                                     Busca_Campo_Tabela(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "CD_MATERIAL", "TBL_MATERIAIS_FORNECEDOR",
                                     $"CD_MATERIAL_FORNECEDOR = '{If(nItems.CodigoMaterial, "").Replace("'", "''")}' AND CD_FORNECEDOR = {codigoFornecedor}"))
                    Else

                        'Se estiver marcado para utilizar o código interno do item
                        If Not xUtilizarCodigoInternoImportacaoXML Then
                            ' For the branch's own entity with the internal-code flag off, only
                            ' the cross-reference is used and any linked code is ignored.
                            Codigo_Material = Busca_Campo_Tabela(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "CD_MATERIAL", "TBL_MATERIAIS_FORNECEDOR",
                                 $"CD_MATERIAL_FORNECEDOR = '{If(nItems.CodigoMaterial, "").Replace("'", "''")}' AND CD_FORNECEDOR = {codigoFornecedor}")
                        Else
                            ' With the flag on, a linked code wins; if there is none, a numeric
                            ' XML product code is taken directly as the internal code, so "123"
                            ' maps to material 123 and "AB12" gives "" and falls back to the
                            ' description search.
                            Codigo_Material = If(_temCodigoVinculado, _codigoVinculado,
                                     If(IsNumeric(nItems.CodigoMaterial), nItems.CodigoMaterial, ""))
                        End If
                    End If

                    ' Last fallback: an exact match of the XML description against DS_MATERIAL.
                    If String.IsNullOrEmpty(Codigo_Material) Then
                        Dim _codigoMaterialFornecedor = nItems.DescricaoMaterial.Replace("'", "''")
                        Codigo_Material = Busca_Campo_Tabela(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "CD_MATERIAL",
                                                         "TBL_MATERIAIS", $"DS_MATERIAL = '{_codigoMaterialFornecedor}'")
                    End If

                    ' An unmapped item aborts the whole note: the entry header and its items
                    ' already written are deleted, and the items after it are never processed.
                    If String.IsNullOrEmpty(Codigo_Material) Then
                        'Exclui toda a nota feita até o momento
                        CancelarImportacaoNotaIncompleta(codigoEntrada)

                        'Envia a mensagem
                        MsgBox($"O produto '{nItems.DescricaoMaterial}' (Cód. Fornecedor: {nItems.CodigoMaterial}) não foi localizado no sistema." &
                                vbCrLf & "A importação desta nota foi CANCELADA. Por favor, cadastre ou vincule este produto antes de importar.", vbExclamation, My.Application.Info.Title)

                        Return False
                    End If

                    ' The conversion unit comes from the supplier cross-reference of the material
                    ' that was mapped, not from the XML.
                    Dim Codigo_UnidadeConversao = Busca_Campo_Tabela(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name,
                                                                 "CD_UNIDADE_CONVERSAO", "TBL_MATERIAIS_FORNECEDOR", $"CD_MATERIAL = {Codigo_Material} AND CD_FORNECEDOR = {codigoFornecedor}")

                    ' The factor stays "0" when the unit is missing, or when its factor is not
                    ' numeric or not positive; it then drives the converted quantity and price to
                    ' zero below.
                    Dim Fator_Conversao = "0"

                    If IsNumeric(Codigo_UnidadeConversao) Then
                        Fator_Conversao = Busca_Campo_Tabela(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name,
                                                         "NR_FATOR_CONVERSAO", "TBL_MATERIAIS_UNIDADE", $"(CD_UNIDADE = {Codigo_UnidadeConversao})")
                        If Not IsNumeric(Fator_Conversao) OrElse CDbl(Fator_Conversao) <= 0 Then Fator_Conversao = "0"
                    Else
                        ' The literal text NULL is kept so that the INSERT writes SQL NULL for the
                        ' unit.
                        Codigo_UnidadeConversao = "NULL"
                    End If

                    'Planilha com o Dataset que captura a movimentação da tabela
                    Dim TabelaItensNotaCompra_GradeTributaria As DataSet

                    ' Only the first row of the first table returned is used.
                    TabelaItensNotaCompra_GradeTributaria = Get_Grade_Tributaria(Me, "", codigoFornecedor, Codigo_Material, DsUFEntidade, True, 0, 0)

                    'Cria e inicializa as variáveis
                    Dim Red_ICMS = "0"
                    ' These defaults hold unless the grid row is applied; the ICMS rate defaults
                    ' to the item's XML rate.
                    Dim Red_ICMSST = "0"
                    Dim Marg_ICMSST = "0"
                    Dim Imp_ICMS = nItems.AliquotaIcms.ToString()
                    Dim Imp_ICMSST = "0"
                    Dim Imp_PIS = "0"
                    Dim Imp_COFINS = "0"

                    'Envia para a tabela SDI010 de itens da nota de entrada
                    'Se possuir registros na grade tributaria
                    If TabelaItensNotaCompra_GradeTributaria.Tables.Count > 0 Then

                        If TabelaItensNotaCompra_GradeTributaria.Tables(0).Rows.Count > 0 Then

                            Dim itemRow = TabelaItensNotaCompra_GradeTributaria.Tables(0).Rows(0)

                            ' The grid's entry CME replaces the form's CME only when the grid row
                            ' holds a numeric code.
                            If IsNumeric(itemRow("CD_CME_ENTRADA")) Then
                                CodigoCME = itemRow("CD_CME_ENTRADA").ToString()
                                DescricaoCME = itemRow("DS_CME_ENTRADA").ToString()
                            End If

                            'Se estiver marcado para utilizar a GradeTributaria
                            If utilizaGradeTributaria Then
                                ' A positive reduction in the grid row is used as is; otherwise
                                ' Validar_Reducao is asked, starting from "0". A PIS or COFINS
                                ' rate of zero or less becomes "0".
                                Red_ICMS = If(CDbl(itemRow("NR_PERCENTUAL_RED_ICMS")) > 0, itemRow("NR_PERCENTUAL_RED_ICMS").ToString(), Validar_Reducao(Me, Codigo_Material, Red_ICMS))
                                Red_ICMSST = itemRow("NR_PERCENTUAL_RED_ICMSST").ToString()
                                Marg_ICMSST = itemRow("NR_MARGEM_SITUACAO_TRIBUTARIA").ToString()
                                Imp_ICMS = itemRow("AL_ICMS").ToString()
                                Imp_ICMSST = itemRow("AL_ICMS_SUBST").ToString()
                                Imp_PIS = If(CDbl(itemRow("AL_PIS")) > 0, itemRow("AL_PIS").ToString(), "0")
                                Imp_COFINS = If(CDbl(itemRow("AL_COFINS")) > 0, itemRow("AL_COFINS").ToString(), "0")
                            Else
                                ' Whenever grid values are not applied, the ICMS reduction always
                                ' comes from Validar_Reducao, starting from "0"; the same holds in
                                ' the two branches below.
                                Red_ICMS = Validar_Reducao(Me, Codigo_Material, Red_ICMS)
                            End If
                        Else
                            Red_ICMS = Validar_Reducao(Me, Codigo_Material, Red_ICMS)
                        End If
                    Else
                        Red_ICMS = Validar_Reducao(Me, Codigo_Material, Red_ICMS)
                    End If

                    ' A positive CME on the item overrides both the form and the grid; its
                    ' description comes from the item, or from the CME service when the item
                    ' leaves it empty.
                    If nItems.CodigoCme.HasValue Then
                        If nItems.CodigoCme.Value > 0 Then
                            CodigoCME = nItems.CodigoCme.Value.ToString()
                            DescricaoCME = If(String.IsNullOrEmpty(nItems.DescricaoCme),
                            New Mivorio.Empresarial.Servico.Cme(GetConnectionString).BuscarDescricaoCME(CodigoCME), nItems.DescricaoCme)
                        End If
                    End If

                    ' When the chosen CME is flagged to import PIS/COFINS from the XML, the XML
                    ' rates replace any rates taken from the grid; a missing flag reads as False.
                    Dim retornoPisCofinsCme = retornarValorConsulta(Of Boolean)($"SELECT X_IMPORTAR_PIS_COFINS_XML_NFE FROM TBL_CME WHERE CD_CME = {CodigoCME}", False)

                    If retornoPisCofinsCme Then
                        Imp_PIS = nItems.AliquotaPis.ToString()
                        Imp_COFINS = nItems.AliquotaCofins.ToString()
                    End If

                    'Ativa o produto
                    _contexto.ExecutarComando($"UPDATE DBO.TBL_MATERIAIS SET X_ATIVO = 1 WHERE CD_MATERIAL = {Codigo_Material}")

                    ' Runs after the material is re-activated, against the same material row.
                    GravarMD5($"CD_MATERIAL = {Codigo_Material}", "TBL_MATERIAIS")

                    ' The description stored on the item comes from the material table, not from
                    ' the XML.
                    Dim Descricao_Material = Busca_Campo_Tabela(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name,
                                                            "DS_MATERIAL", "TBL_MATERIAIS", "CD_MATERIAL = " & Codigo_Material)

                    ' 1. Tratamento do Código CST (Força apenas os 3 primeiros dígitos)
                    ' Ex: "02" vira "02", "201" vira "201"
                    Dim cstStr = If(nItems.DescricaoSituacaoTributaria Is Nothing, "", nItems.DescricaoSituacaoTributaria)
                    If cstStr.Length > 3 Then
                        cstStr = cstStr.Substring(0, 3)
                    End If

                    ' 2. Preparando Variáveis Auxiliares (Double explícito para o cálculo)
                    Dim nrQuantidade As Double = Convert.ToDouble(nItems.NumeroQuantidade)
                    Dim vlUnitario As Double = Convert.ToDouble(nItems.ValorUnitario)
                    ' Example: a quantity of 10 at 24.00 with factor 12 stores a converted
                    ' quantity of 120 and a converted unit price of 2.00; with factor 0 both
                    ' converted values are 0, since the division is guarded.
                    Dim nrFator As Double = CDbl(Fator_Conversao)

                    ' 3. Montando o Dictionary
                    Dim fields As New Dictionary(Of String, Object) From {
                        {"CD_ENTRADA", codigoEntrada},
                        {"CD_ITEM", codigoItemNota},
                        {"CD_MATERIAL", Codigo_Material},
                        {"CD_CME", CodigoCME},
                        {"DS_CME", $"'{If(DescricaoCME, "").Replace("'", "''")}'"},
                        {"CD_USUARIO", Variaveis.Codigo_Usuario},
                        {"CD_USUARIOAT", Variaveis.Codigo_Usuario},
                        {"DS_MATERIAL", $"'{If(Descricao_Material Is Nothing, "", Descricao_Material).Replace("'", "''")}'"},
                        {"CD_UNIDADE_CONVERSAO", If(IsNumeric(Codigo_UnidadeConversao), Codigo_UnidadeConversao, "NULL")},
                        {"DS_UNIDADE", $"'{If(nItems.DescricaoUnidade, "").Replace("'", "''")}'"},
                        {"DS_CFOP", $"'{If(nItems.DescricaoCfop, "").Replace("'", "''")}'"},
                        {"CD_SITTRIBUTARIA", $"'{cstStr.Replace("'", "''")}'"},
                        {"NR_QUANTIDADE", removerVirgula(CDec(nrQuantidade))},
                        {"VL_UNITARIO", removerVirgula(CDec(vlUnitario))},
                        {"NR_QUANTIDADE_CONVERTIDA", removerVirgula(CDec(nrQuantidade * nrFator))},
                        {"VL_UNITARIO_CONVERTIDO", removerVirgula(CDec(If(nrFator > 0, vlUnitario / nrFator, 0)))},
                        {"VL_CUSTO_COMPRA", removerVirgula(CDec(vlUnitario))},
                        {"VL_TOTAL", removerVirgula(nItems.ValorTotal)},
                        {"AL_ICMS", removerVirgula(CDec(Imp_ICMS))},
                        {"AL_PIS", removerVirgula(CDec(Imp_PIS))},
                        {"AL_COFINS", removerVirgula(CDec(Imp_COFINS))},
                        {"AL_ICMS_SUBST", removerVirgula(CDec(Imp_ICMSST))},
                        {"AL_MARGEM_SUBST", removerVirgula(CDec(Marg_ICMSST))},
                        {"PR_REDUCAO", removerVirgula(CDec(Red_ICMS))},
                        {"PR_REDUCAO_ST", removerVirgula(CDec(Red_ICMSST))},
                        {"AL_IPI", 0},
                        {"VL_ICMS", removerVirgula(nItems.ValorIcms)},
                        {"VL_BASE_ICMS", removerVirgula(nItems.ValorBaseIcms)},
                        {"VL_ICMS_SUBST", 0},
                        {"VL_BASE_ICMS_SUBST", 0},
                        {"VL_PIS", removerVirgula(nItems.ValorPis)},
                        {"VL_BASE_PIS", removerVirgula(nItems.ValorBasePis)},
                        {"VL_COFINS", removerVirgula(nItems.ValorCofins)},
                        {"VL_BASE_COFINS", removerVirgula(nItems.ValorBaseCofins)},
                        {"PR_DESCONTO", removerVirgula(nItems.PercentualDesconto)},
                        {"VL_DESCONTO_ITEM", removerVirgula(nItems.ValorDesconto)},
                        {"DS_OBS", $"'{If(nItems.DescricaoObservacaoProduto Is Nothing, "", nItems.DescricaoObservacaoProduto).Replace("'", "''")}'"},
                        {"DT_CADASTRO", "GETDATE()"},
                        {"DT_ATUALIZACAO", "GETDATE()"}
                    }

                    ' 4. Adicionando Campos IBS / CBS condicionalmente (Reforma Tributária)
                    If Not String.IsNullOrEmpty(nItems.CodigoCstIbsCbs) Then
                        ' The IBS/CBS columns are added only when the item has an IBS/CBS CST, so
                        ' notes without one insert the base column set.
                        fields.Add("CD_CST_IBS_CBS", $"'{nItems.CodigoCstIbsCbs.Replace("'", "''")}'")
                        fields.Add("CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS", $"'{If(nItems.CodigoClassificacaoTributariaIbsCbs, "").Replace("'", "''")}'")

                        ' --- Adiciona os campos de Reforma Tributária com removerVirgula ---
                        fields.Add("VL_BASE_IBS_MUNICIPAL", removerVirgula(nItems.ValorBaseIbsCbs))
                        ' The same base value is written to the municipal IBS, state IBS and CBS
                        ' base columns.
                        fields.Add("VL_BASE_IBS_ESTADUAL", removerVirgula(nItems.ValorBaseIbsCbs))
                        fields.Add("VL_BASE_CBS", removerVirgula(nItems.ValorBaseIbsCbs))

                        fields.Add("VL_IBS_MUNICIPAL", removerVirgula(nItems.ValorIbsMunicipal))
                        fields.Add("AL_IBS_MUNICIPAL", removerVirgula(nItems.AliquotaIbsMunicipal))

                        fields.Add("AL_IBS_ESTADUAL", removerVirgula(nItems.AliquotaIbsEstadual))
                        fields.Add("VL_IBS_ESTADUAL", removerVirgula(nItems.ValorIbsEstadual))

                        fields.Add("AL_CBS", removerVirgula(nItems.AliquotaCbs))
                        fields.Add("VL_CBS", removerVirgula(nItems.ValorCbs))
                    End If

                    ' Keys and Values of one Dictionary enumerate in matching order, so each
                    ' column lines up with its value. Values are joined verbatim, so each must
                    ' already be a SQL literal or expression: quoted text with doubled
                    ' apostrophes, removerVirgula numbers, NULL or GETDATE().
                    Dim insertSql As New Text.StringBuilder
                    insertSql.AppendLine($"INSERT INTO DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS ({String.Join(",", fields.Keys)}) VALUES ({String.Join(",", fields.Values)})")

                    _contexto.ExecutarComando(insertSql.ToString())

                    'Chamada da procedure que calcula impostos estadual e federal
                    Dim CD_ID = retornarValorConsulta(Of Integer)($"SELECT MAX(CD_ID) FROM TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS WHERE CD_ENTRADA = {codigoEntrada}")

                    ' CD_ID, read as the highest CD_ID of this entry right after the insert, is
                    ' the id passed to the stock procedure; the tax procedure instead addresses
                    ' the item by entry, CD_ITEM, CME and material.
                    ConexaoBd.CnBanco.Execute($"SP_CALCULA_IMPOSTOS_COMPRAS_NOTA_ENTRADA {codigoEntrada},{codigoItemNota},{CodigoCME},{Codigo_Material}")

                    ' Stock is posted only when the caller asks for it, with today's date passed
                    ' as six yyMMdd digits and the XML branch code.
                    If calculaEstoque Then
                        'Calcula o estoque
                        ConexaoBd.CnBanco.Execute($"PROCEDURE_CALCULA_ESTOQUE {codigoEmpresaFilial}, 1, {codigoEntrada}, {CD_ID}, '{Format(Now, "yyMMdd")}', {codigoFilialXml}, {Codigo_Material}")
                    End If

                    codigoItemNota = codigoItemNota + 1
                Next
            End If

            ' Reached only after every item is inserted, or at once when no staged items exist.
            Return True
        Catch ex As Exception
            ' The error is reported with the method name; the method returns False and the
            ' exception is not rethrown.
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodInfo.GetCurrentMethod.Name}",
                Me.Name)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Deletes the entry's items before its header row, both keyed by CD_ENTRADA.
    ''' </summary>
    Private Sub CancelarImportacaoNotaIncompleta(codigoEntrada As Integer)
        ' Errors here are only reported, so GravarItensNotaCompra still returns False to its
        ' caller.
        Try
            _contexto.ExecutarComando($"DELETE FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS WHERE CD_ENTRADA = {codigoEntrada}")
            _contexto.ExecutarComando($"DELETE FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA WHERE CD_ENTRADA = {codigoEntrada}")
        Catch ex As Exception
            Trata_Erros($"Erro ao tentar realizar o rollback da nota {codigoEntrada}: {ex.Message}", Me.Name)
        End Try
    End Sub
    Private Sub AtualizarGridNfce()
        Try
            ' Each row first gets its checkbox unlocked, its tooltip cleared and its text colour
            ' reset; BackColor is set only by the rules below.
            dgvNfce.Refresh()
            ' Iterando sobre as linhas da grid para aplicar as regras de bloqueio
            For Each row As DataGridViewRow In dgvNfce.Rows
                ' 1. Acesso seguro à Célula do Checkbox
                Dim chkCell = CType(row.Cells("X_IMPORTAR"), DataGridViewCheckBoxCell)
                ' Padrão: Tudo liberado (Reseta o estado)
                chkCell.ReadOnly = False
                chkCell.ToolTipText = ""
                row.DefaultCellStyle.ForeColor = SystemColors.ControlText

                ' The grid key is matched against the loaded notes by nChave; a row with no
                ' matching note keeps only the reset state.
                Dim chaveNfse As String = row.Cells("NR_CHAVE_NFCE").Value.ToString()

                ' Busca o objeto NFSe correspondente para validações olhando o tipo
                Dim objNota = NotaNFCe.FirstOrDefault(Function(n) n.nChave = chaveNfse)

                If objNota IsNot Nothing Then
                    'Variáveis necessárias para as validações
                    Dim nLancamento As Integer?

                    ' 2. Prioridade Alta: Se já estiver baixada no sistema
                    ' Busca o código do lançamento na tabela de entradas
                    nLancamento = ObterCodigoLancamentoNotaEntrada(objNota.nChave)

                    ' An existing entry with a positive CD_ENTRADA takes precedence: the row turns
                    ' blue, is unchecked and locked, and its tooltip shows the entry code.
                    If Not IsNothing(nLancamento) AndAlso Not nLancamento.IsNullOrEmpty(True) Then
                        ' Define a Cor de fundo da linha
                        row.DefaultCellStyle.BackColor = Color.LightSkyBlue   ' Cor para indicar que já foi baixada
                        row.DefaultCellStyle.ForeColor = Color.DimGray

                        chkCell.ReadOnly = True
                        chkCell.Value = False
                        chkCell.ToolTipText = $"Nota já baixada (Lançamento: {nLancamento}). Nenhuma ação é permitida."
                    Else
                        ' 3. Segunda Prioridade: Se não estiver baixada, verifica se já está registrada nas notas de entrada
                        If ChaveNfseJaImportada(objNota.nChave) Then
                            ' Define a Cor de fundo da linha
                            row.DefaultCellStyle.BackColor = Color.LightGray
                            row.DefaultCellStyle.ForeColor = Color.DimGray

                            chkCell.ReadOnly = True
                            chkCell.Value = False
                            chkCell.ToolTipText = "Esta nota fiscal já foi importada anteriormente e não pode ser processada novamente."
                        End If
                    End If


                    ' 4. Verifica Fornecedor (CNPJ não cadastrado)
                    Dim documento As String = row.Cells("NR_CPFCNPJ").Value.ToString()
                    ' The supplier check runs whatever the lock state, so a missing supplier turns
                    ' a blue or grey row MistyRose; the lookup compares the masked document with
                    ' NR_CPFCNPJ.
                    documento = ObterCpfCnpjFormatado(documento)

                    If String.IsNullOrWhiteSpace(documento) Then
                        row.DefaultCellStyle.BackColor = Color.MistyRose
                    Else
                        ' Verifica se o fornecedor existe no sistema
                        If String.IsNullOrWhiteSpace(ObterFornecedorPorCnpj(documento)) Then
                            ' Se o fornecedor não existir, define a cor de fundo como rosa (MistyRose)
                            row.DefaultCellStyle.BackColor = Color.MistyRose
                        End If
                    End If

                End If
            Next
        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodInfo.GetCurrentMethod.Name}",
                Me.Name)
        End Try
    End Sub
    ''' <summary>
    ''' A 14-character document gets the CNPJ mask, whose A positions also accept letters, e.g.
    ''' "12345678000195" becomes "12.345.678/0001-95"; any other length gets the CPF mask, e.g.
    ''' "12345678901" becomes "123.456.789-01".
    ''' </summary>
    Private Function ObterCpfCnpjFormatado(documento As String) As String
        Dim mask As MaskedTextProvider

        If documento.Length = 14 Then
            mask = New MaskedTextProvider("AA\.AAA\.AAA\/AAAA\-AA")        ' Máscara de CNPJ
        Else
            mask = New MaskedTextProvider("999\.999\.999\-99")             ' Máscara de CPF
        End If

        mask.Set(documento)
        Return mask.ToString()
    End Function
    ''' <summary>
    ''' Returns CD_ENTIDADE of the entity whose NR_CPFCNPJ equals the given text, as an untyped
    ''' value; after a caught error it returns Nothing, so callers test it with IsNumeric or
    ''' IsNullOrWhiteSpace.
    ''' </summary>
    Private Function ObterFornecedorPorCnpj(cnpj As String)
        Dim cd_fornecedor
        Try
            cd_fornecedor = Busca_Campo_Tabela(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name,
                                       "CD_ENTIDADE", "TBL_ENTIDADES", $"NR_CPFCNPJ = '{If(cnpj, "").Replace("'", "''")}'")
        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodInfo.GetCurrentMethod.Name}",
                Me.Name)
        End Try

        Return cd_fornecedor
    End Function
    ''' <summary>
    ''' Returns Nothing for a blank key, and also when the query yields 0, which is the default it
    ''' returns when no entry matches.
    ''' </summary>
    Private Function ObterCodigoLancamentoNotaEntrada(chaveNfse As String) As Integer?
        If String.IsNullOrWhiteSpace(chaveNfse) Then Return Nothing

        ' Busca o código da entrada vinculada à chave da nota
        Dim codigoEntrada As Integer = retornarValorConsulta(Of Integer)($"SELECT CD_ENTRADA FROM TBL_COMPRAS_NOTAFISCAL_ENTRADA WHERE NR_CHAVE_NFE = '{chaveNfse.Replace("'", "''")}'", 0, False)

        If Not codigoEntrada.IsNullOrEmpty(True) AndAlso codigoEntrada > 0 Then
            Return codigoEntrada
        Else
            Return Nothing
        End If
    End Function
    Private Function ChaveNfseJaImportada(chaveNfse As String) As Boolean
        If String.IsNullOrWhiteSpace(chaveNfse) Then Return False
        ' True when at least one entry row holds this key, whatever its CD_ENTRADA.
        Return Busca_Count("TBL_COMPRAS_NOTAFISCAL_ENTRADA", $"NR_CHAVE_NFE = '{chaveNfse.Replace("'", "''")}'") > 0
    End Function
    Private Sub CadastrarFornecedor(linhaAlvo As DataGridViewRow)
        ' The result named cnpj is the supplier's CD_ENTIDADE; when it is positive the existing
        ' supplier is opened for editing instead of being created again.
        Try
            ' 1. Verifica se o fornecedor do documento da linha já está cadastrado
            Dim documento As String = linhaAlvo.Cells("NR_CPFCNPJ").Value.ToString()
            Dim cnpj As String = ObterFornecedorPorCnpj(ObterCpfCnpjFormatado(documento))

            If IsNumeric(cnpj) AndAlso CInt(cnpj) > 0 Then
                frmFornecedorSimplificado.CodigoFornecedorEdicao = CInt(cnpj)
                Centra_Pesquisa_Sem_Maximizar(frmFornecedorSimplificado)
                ' Reset after the form is shown so that later openings of the shared form start as
                ' a new registration.
                frmFornecedorSimplificado.CodigoFornecedorEdicao = 0
                AtualizarDadosFornecedorGrid(documento)

                Exit Sub

            End If

            ' From here on the supplier is new: the form is prefilled from the note's emitter, and
            ' nothing happens if the note or its emitter is missing.
            Dim chaveNFSe As String = linhaAlvo.Cells("NR_CHAVE_NFCE").Value.ToString()

            ' Busca a nota fiscal associada para encontrar os dados do emitente
            Dim objNota = NotaNFCe.FirstOrDefault(Function(n) n.nChave = chaveNFSe)

            If objNota Is Nothing OrElse objNota.Emitente Is Nothing Then Exit Sub

            ' 2. Extrair os dados do emitente para o DTO de fornecedor
            _dadosFornecedor = MapearNfceParaDadosFornecedor(objNota)

            ' 3. Abrir o cadastro simplificado de fornecedor com dados preenchidos
            AddHandler frmFornecedorSimplificado.ObterDadosFornecedor, AddressOf CarregarDadosFornecedor
            ' The handler is attached only while the form is shown, so its ObterDadosFornecedor
            ' request receives _dadosFornecedor through CarregarDadosFornecedor; removing it
            ' afterwards stops handlers from piling up on later calls.
            Centra_Pesquisa_Sem_Maximizar(frmFornecedorSimplificado)
            RemoveHandler frmFornecedorSimplificado.ObterDadosFornecedor, AddressOf CarregarDadosFornecedor

            ' 4. Atualizar a grid com o fornecedor recém-criado
            If objNota.Emitente IsNot Nothing Then

                ' The emitter's CNPJ is used, or the CPF when the CNPJ is blank; masking happens
                ' inside AtualizarDadosFornecedorGrid.
                Dim documentoEmitente As String =
                    If(String.IsNullOrWhiteSpace(objNota.Emitente.CNPJ), objNota.Emitente.CPF, objNota.Emitente.CNPJ)

                AtualizarDadosFornecedorGrid(documentoEmitente)

            End If

            ' Cleared on both the normal and the error path, so no later opening of the form is
            ' prefilled with stale emitter data.
            _dadosFornecedor = Nothing
        Catch ex As Exception
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodInfo.GetCurrentMethod.Name}",
                Me.Name)
            _dadosFornecedor = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Fills the event's ByRef argument with the data prepared by CadastrarFornecedor.
    ''' </summary>
    Private Sub CarregarDadosFornecedor(ByRef DadosFornecedor As DadosFornecedorSimplificado)
        DadosFornecedor = _dadosFornecedor
    End Sub
    Private Sub AtualizarDadosFornecedorGrid(cnpjRegistrado As String)
        ' The masked document is used to find the entity, while the UPDATE below matches the
        ' staged rows on the document exactly as it was passed in.
        Try
            ' Formatando o CNPJ sem máscara, para buscar na tabela de entidades
            Dim cnpjFormatadoSemMascara As String = ObterCpfCnpjFormatado(cnpjRegistrado)

            ' 1. Buscar o ID do fornecedor recém-criado
            Dim codigoFornecedor As String = ObterFornecedorPorCnpj(cnpjFormatadoSemMascara)

            ' Validação se encontrou o ID válido
            If Not IsNumeric(codigoFornecedor) OrElse CInt(codigoFornecedor) <= 0 Then
                ' Nothing is changed when no positive supplier code is found for the document.
                Exit Sub ' Se não achou o fornecedor, sai da rotina
            End If

            ' 2. Buscar NOME do fornecedor
            Dim nomeFornecedor As String = Busca_Campo_Tabela(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name,
                                                          "DS_ENTIDADE", "TBL_ENTIDADES", $"CD_ENTIDADE = {codigoFornecedor}")

            ' 3. Atualiza todos os registros do usuário com este documento
            ' Isso garante que se o CNPJ aparecer em 5 notas diferentes, todas serão atualizadas na grid.

            ' SQL Update baseado no CNPJ
            Dim sqlUpdate As String =
                $"UPDATE DBO.TMP_NFCE_IMPORTAR " &
                $"SET CD_FORNECEDOR = {CInt(codigoFornecedor)}, DS_FORNECEDOR = '{nomeFornecedor.Replace("'", "''")}' " &
                $"WHERE NR_CPFCNPJ = '{If(cnpjRegistrado, "").Replace("'", "''")}' AND CD_USUARIO = {Variaveis.Codigo_Usuario}"

            ' Sets the supplier code and name on every staged row of the current user that carries
            ' this document, then CarregarGrid reloads the grid from the staging table.
            _contexto.ExecutarComando(sqlUpdate)

            ' Recarrega a grid para refletir as mudanças
            CarregarGrid()

        Catch ex As Exception
            ' Errors from the lookup, the update or the reload are reported and not rethrown.
            Trata_Erros($"{ex.Message}{vbNewLine}Natureza do Evento: {Reflection.MethodInfo.GetCurrentMethod.Name}",
                Me.Name)
        End Try
    End Sub
End Class
