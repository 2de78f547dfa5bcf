' Copies one material record, the one whose code is in txt_Codigo, into a new material and then
' copies its child rows into the related tables. The work is a chain of SQL statements run through
' cnBanco. The main statement is an INSERT … SELECT on TBL_MATERIAIS that reads the source row,
' swaps in the new code, the current user and a barcode, and copies most other columns. The same
' pattern then copies the source's characteristics, technical information, technical sheet and
' new-vehicle rows under the new code. Last, the form is pointed at the new code through
' Codigo_Pesquisado and reloaded with Localizar.
Imports System.Windows.Forms
Imports System.Windows.Forms.DataGrid
Imports ADODB
Imports System.Data.SqlClient

Partial Public Class frm_Materiais
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes the source code from txt_Codigo and Codigo_Usuario from shared state, and takes the
    ''' new key from Funcoes.Busca_MaxItem. Every INSERT uses that key, so the child rows follow the
    ''' new TBL_MATERIAIS row. The statements run in a fixed order, main table first, and each child
    ''' copy selects by the same source code.
    ''' </summary>
    Private Sub Copiar_Registro()
        ' Any exception from the confirmation, the configuration queries or any Execute call jumps
        ' straight to the Catch block, so the steps after the failing one do not run.
        Try
            'Declaração de Variáveis Locais
            Dim Codigo_Inserido As Long

            ' Holds the barcode written into CD_CODBARRA. It is set by one of the two rules below,
            ' or it keeps the value given on initialisation when neither rule applies.
            Dim Codigo_Barras As String

            'apresenta mensagem
            If Not IsNumeric(txt_Codigo.Text) Then
                ' Stops the copy when no numeric code is loaded, because that text is concatenated
                ' directly into the WHERE clause of every statement below.
                MsgBox("Nenhum Registro Carregado.", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, My.Application.Info.Title)
                ' Leaves before any message or database work, so nothing is inserted and the
                ' status bar is not touched.
                Exit Sub
            End If

            'Confirmação
            If MsgBox("Confirma Copiar Registro Atual?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            'apresenta mensagem
            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro."
            ' Lets the form process pending messages so the status label repaints before the
            ' blocking database calls start.
            Application.DoEvents()

            'inicializa variável local
            Codigo_Inserido = Funcoes.Busca_MaxItem("CD_MATERIAL", "TBL_MATERIAIS", "")

            ' This value is kept unless a configuration rule below replaces it.
            Codigo_Barras = ""

            ' The repository is used only to read two Boolean flags from
            ' TBL_CONFIGURACOES_PADRAO_SISTEMA. The copy itself goes through cnBanco.
            Dim bd As New Mivorio.Empresarial.Repositorio.RepositorioBase
            ' Reuses the source barcode only when the configuration allows several products to
            ' share one barcode and the field is not empty. AndAlso means the text check runs only
            ' after the flag query returns True. If either test fails, the Else branch decides
            ' whether a barcode is generated instead.
            If bd.BuscarPorQuery(Of Boolean)("SELECT X_PERMITIR_PRODUTO_MESMO_CODIGO_BARRA FROM TBL_CONFIGURACOES_PADRAO_SISTEMA") AndAlso txt_CodBarras.Text <> "" Then
                ' The barcode text shown on screen is taken as is. It is escaped later, when it is
                ' written into the SQL.
                Codigo_Barras = txt_CodBarras.Text
            Else
                If IsNumeric(Codigo_Inserido) Then
                    ' Generates a barcode only when the configuration asks for codes on new
                    ' products and the new key fits in nine digits. The limit keeps the
                    ' zero-padded part at exactly nine characters, so with the "789" prefix the
                    ' number before the check digit always has 12 digits.
                    If bd.BuscarPorQuery(Of Boolean)("SELECT X_GERA_CODIGO_BARRAS_PRODUTOS_NOVOS FROM TBL_CONFIGURACOES_PADRAO_SISTEMA") AndAlso Codigo_Inserido <= 999999999 Then
                        'gera código de barra automático
                        Codigo_Barras = "789" & Format(Codigo_Inserido, "000000000")
                        ' Adds the check digit from Funcoes.EAN13_DV to make a 13-character code.
                        ' For example, key 1234 gives "789" & "000001234" = "789000001234", and
                        ' the digit returned for that string is appended to it.
                        Codigo_Barras = Codigo_Barras & Funcoes.EAN13_DV(Codigo_Barras)
                    End If
                End If
            End If

            'Insere Materiais
            cnBanco.Execute("INSERT INTO DBO.TBL_MATERIAIS " &
                            "(CD_MATERIAL, CD_UNIDADE, CD_SUBGRUPO, CD_TIPO_ITEM, " &
                            " CD_USUARIO, CD_USUARIOAT, CD_CME_DUF, CD_CME_FUF, " &
                            " CD_CODBARRA, CD_IMPORTACAO, CD_MARCA, CD_CODFISCAL, CD_NCM, CD_EX, CD_GENERO," &
                            " CD_IDENTIFICACAO" &
                            "  , " &
                            " CD_ORIGEM, DS_MATERIAL, DS_MATERIAL_NF, NR_ESTOQUE_DISPONIVEL, NR_ESTOQUE_RESERVADO, NR_ESTOQUE_MINIMO, NR_ESTOQUE_MAXIMO, " &
                            " NR_DIAS_REPOSICAO, NR_PESO_BRUTO, NR_PESO_LIQUIDO, NR_MARGEM_SITUACAO_TRIBUTARIA, NR_PERCENTUAL_RED_ICMS, AL_IPI, AL_ICMS_DENTRO_UF, " &
                            " AL_FUNRURAL, VL_CUSTO_REPOSICAO, VL_VENDA, VL_MINIMO_VENDA, NR_PERCENTUAL_COMISSAO, NR_INDICE, IM_FOTO, X_ATIVO, X_ISENTO_COFINS, X_ISENTO_PIS, " &
                            " DT_CADASTRO, DT_ATUALIZACAO, X_GERA_DACON, X_INCENTIVO_FISCAL, VL_VALOR_PAUTA, X_CONTROLAR_PAUTA_FORA_UF, " &
                            " DS_OBS, X_AGROTOXICO, PR_II, CD_CLASSIFICACAO, NR_CERTIFICADO, DS_UF_CERTIFICADO, NR_SITTRIBUTARIA_ECF, NR_INDICADOR_ARREDONDAMENTO, " &
                            " NR_INDICADOR_PRODUCAO, X_SERVICO, CD_LISTA_SERVICO, AL_ISS, X_RETEM_IRRF, X_RETEM_INSS, X_RETEM_COFINS, X_RETEM_PIS, X_RETEM_CSSL, " &
                            " CD_SERVICO_ANTIGO, X_CONTROLADO, " &
                            " DS_OBSNF, PR_INSS, DS_LOCALIZACAO_ESTOQUE, " &
                            " CD_CONTA_CTB, " &
                            " CD_LOCALIZACAO_ESTOQUE_CADASTRO, " &
                            " X_RETEM_ISS, " &
                            " CD_MATERIAL_FRACIONADO, NR_DENSIDADE, NR_ALTURA, NR_LARGURA, NR_COMPRIMENTO, NR_ESPESSURA, NR_CORTE, " &
                            " CD_CONTA_CTB_APRAZO, " &
                            " CD_FINAME, CD_TIPO, CD_FORMA, CD_MODELO, " &
                            "VL_VENDA_DOIS, " &
                            " VL_CUSTO_GERENCIAL, " &
                            " NR_CONCENTRACAO, " &
                            " VL_MINIMO_RETENCAO_INSS, " &
                            " X_ALTEROU_DADO_BANCO," &
                            " NR_MARGEM_SITUACAO_TRIBUTARIA_SIMPLES," &
                            " NR_LUCRO_ESTIMADO," &
                            " NR_LUCRO_MINIMO_ESTIMADO," &
                            " X_EXIBIR_PDV," &
                            " VL_MINIMO_RETENCAO_INSS_PF," &
                            " CD_FORNECEDOR," &
                            " CD_TIPO_EMBALAGEM," &
                            " CD_GRADE_TRIBUTARIA, CD_MEDIDA, NR_PERCENTUAL_RED_ISS, DS_CODIGO_TRIBUTACAO_NFSE, CD_CONTA_CONTABIL_DESPESA, CD_HISTORICO_DESPESA, VL_CUSTO_FINAL," &
                            " VL_MINIMO_RETENCAO_ISS, VL_MINIMO_RETENCAO_ISS_PF, DS_REGRA_OBS_IMPOSTOS_SERVICOS, PR_IRRF, CD_MUNICIPIO_SERVICO," &
                            " VL_MINIMO_RETENCAO_IRRF, VL_MINIMO_RETENCAO_IRRF_PF, " &
                            " DS_REGRA_BASE_ISS, DS_REGRA_BASE_INSS, CD_CENTRO_CUSTO_SAIDA, CD_CONTA_GERENCIAL_SAIDA, CD_CENTRO_CUSTO_ENTRADA, CD_CONTA_GERENCIAL_ENTRADA," &
                            " CD_FILIAL_MATERIAL, PR_REDUCAO_ST, X_INTEGRACAO_PEDIDO_WEB,DS_REGRA_VALOR_ISS, DS_REGRA_VALOR_INSS, CD_SITTRIBUTARIA_PIS_COFINS_ENTRADA," &
                            " CD_SITTRIBUTARIA_PIS_COFINS_SAIDA, CD_TABELA_SPED_TIPO_CREDITO_PIS_COFINS, CD_TABELA_SPED_TIPO_DEBITO_PIS_COFINS," &
                            " AL_PIS_DACON, AL_COFINS_DACON, CD_TIPO_APURACAO_DACON, CD_MATERIAL_DACON, X_CALCULA_METRO_CUBICO, DS_REGRA_VALOR_IRRF," &
                            " DS_REGRA_BASE_IRRF, X_CALCULA_METRO_QUADRADO, NR_ALTURA_MINIMA, NR_LARGURA_MINIMA, NR_METRO_QUADRADO_MINIMO," &
                            " CD_CONTA_GERENCIAL_PIS_RETIDO, CD_CONTA_GERENCIAL_COFINS_RETIDO, CD_CONTA_GERENCIAL_IRRF_RETIDO, CD_CONTA_GERENCIAL_INSS_RETIDO," &
                            " CD_CONTA_GERENCIAL_CSLL_RETIDO, CD_CONTA_GERENCIAL_ISS_RETIDO, CD_CENTRO_CUSTO_PIS_RETIDO, CD_CENTRO_CUSTO_COFINS_RETIDO," &
                            " CD_CENTRO_CUSTO_IRRF_RETIDO, CD_CENTRO_CUSTO_INSS_RETIDO, CD_CENTRO_CUSTO_CSLL_RETIDO, CD_CENTRO_CUSTO_ISS_RETIDO," &
                            " DS_CLASSIFICACAO_CURVA_ABC, NR_INDICE_CALCULO_QUANTIDADE_PESO, CD_CONTA_CONTABIL_SPED, CD_REFERENCIA, DT_ULTIMA_COMPRA," &
                            " DT_ULTIMA_VENDA, AL_PIS_DACON_ENTRADA, AL_COFINS_DACON_ENTRADA, DS_ESTADO_PRODUTO, CD_TIPO_GARANTIA, X_LEMBRETE_VENDA_OBS," &
                            " NR_INDICADOR_PROPRIEDADE, DS_REGRA_CUSTO_FINAL, PR_CUSTO_ALOCADO_MARKUP, PR_DESPESA_ALOCADA_MARKUP, NR_ALIQUOTA_TRIBUTOS_NF," &
                            " NR_ALIQUOTA_TRIBUTOS_NF_IMPORTACAO, CD_NBS, DS_REGRA_VALOR_COFINS_RETIDO, DS_REGRA_VALOR_PIS_RETIDO, DS_REGRA_VALOR_ISS_RETIDO," &
                            " DS_COR, DS_TAMANHO, CD_UNIDADE_INDICE, CD_CLASSIFICACAO_ITEM, CD_ENTIDADE_PROPRIEDADE, DS_REGRA_VALOR_INSS_RETIDO," &
                            " DS_REGRA_VALOR_IRRF_RETIDO, NR_QUANTIDADE_UNITARIA, AL_PIS_QUANTIDADE, AL_COFINS_QUANTIDADE, AL_IPI_QUANTIDADE, X_GERA_COMISSAO," &
                            " CD_ATIVIDADE_FEDERAL, X_EXIBIR_RELATORIO_INVENTARIO, NR_INDICE_VOLUME, X_CALCULA_METRO_LINEAR, NR_FREQUENCIA_MANUTENCAO," &
                            " CD_SITTRIBUTARIA_PIS_MATERIAL, CD_SITTRIBUTARIA_COFINS_MATERIAL, DS_MD5_CD_MATERIAL, DS_MD5_DS_MATERIAL, DS_MD5_AL_ICMS," &
                            " DS_MD5_VL_VENDA, DS_MD5_NR_SITTRIBUTARIA_ECF, DS_MD5_AL_ISS, CD_CEST, VL_FATOR_CONVERSAO_UNIDADE_TRIBUTAVEL, X_ATIVAR_RASTREABILIDADE," &
                            " CD_AGREGACAO, NR_PERCENTUAL_IMPOSTO_SELETIVO" &
                            ")" &
                            "SELECT                      " & CStr(Codigo_Inserido) & ", CD_UNIDADE, CD_SUBGRUPO, CD_TIPO_ITEM, " & CStr(Codigo_Usuario) & ", " & CStr(Codigo_Usuario) & ", " &
                            "CD_CME_DUF, CD_CME_FUF, " &
                            "'" & Replace(Codigo_Barras, "'", "''") & "', " &
                            "CD_IMPORTACAO, CD_MARCA, CD_CODFISCAL, CD_NCM, CD_EX, CD_GENERO," &
                            IIf(X_Permitir_Codigo_Identificacao_Igual, "CD_IDENTIFICACAO", "NULL") &
                            ", " &
                            "CD_ORIGEM, " &
                            "DS_MATERIAL, DS_MATERIAL_NF, NR_ESTOQUE_DISPONIVEL, NR_ESTOQUE_RESERVADO, NR_ESTOQUE_MINIMO, NR_ESTOQUE_MAXIMO, " &
                            "NR_DIAS_REPOSICAO, NR_PESO_BRUTO, NR_PESO_LIQUIDO, NR_MARGEM_SITUACAO_TRIBUTARIA, NR_PERCENTUAL_RED_ICMS, AL_IPI, AL_ICMS_DENTRO_UF, " &
                            "AL_FUNRURAL, VL_CUSTO_REPOSICAO, VL_VENDA, VL_MINIMO_VENDA, NR_PERCENTUAL_COMISSAO, NR_INDICE, IM_FOTO, X_ATIVO, X_ISENTO_COFINS, X_ISENTO_PIS, " &
                            "DT_CADASTRO, DT_ATUALIZACAO, X_GERA_DACON, X_INCENTIVO_FISCAL, VL_VALOR_PAUTA, X_CONTROLAR_PAUTA_FORA_UF, " &
                            "DS_OBS, X_AGROTOXICO, PR_II, CD_CLASSIFICACAO, NR_CERTIFICADO, DS_UF_CERTIFICADO, NR_SITTRIBUTARIA_ECF, NR_INDICADOR_ARREDONDAMENTO, " &
                            "NR_INDICADOR_PRODUCAO, X_SERVICO, CD_LISTA_SERVICO, AL_ISS, X_RETEM_IRRF, X_RETEM_INSS, X_RETEM_COFINS, X_RETEM_PIS, X_RETEM_CSSL, " &
                            "CD_SERVICO_ANTIGO, X_CONTROLADO, " &
                            "DS_OBSNF, PR_INSS, DS_LOCALIZACAO_ESTOQUE, " &
                            "CD_CONTA_CTB, " &
                            "CD_LOCALIZACAO_ESTOQUE_CADASTRO, " &
                            "X_RETEM_ISS, " &
                            "CD_MATERIAL_FRACIONADO, NR_DENSIDADE, NR_ALTURA, NR_LARGURA, NR_COMPRIMENTO, NR_ESPESSURA, NR_CORTE, " &
                            "CD_CONTA_CTB_APRAZO, " &
                            "CD_FINAME, CD_TIPO, CD_FORMA, CD_MODELO, " &
                            "VL_VENDA_DOIS," &
                            " VL_CUSTO_GERENCIAL, " &
                            " NR_CONCENTRACAO," &
                            " VL_MINIMO_RETENCAO_INSS," &
                            " X_ALTEROU_DADO_BANCO," &
                            " NR_MARGEM_SITUACAO_TRIBUTARIA_SIMPLES," &
                            " NR_LUCRO_ESTIMADO," &
                            " NR_LUCRO_MINIMO_ESTIMADO," &
                            " X_EXIBIR_PDV," &
                            " VL_MINIMO_RETENCAO_INSS_PF," &
                            " CD_FORNECEDOR," &
                            " CD_TIPO_EMBALAGEM," &
                            " CD_GRADE_TRIBUTARIA, CD_MEDIDA, NR_PERCENTUAL_RED_ISS, DS_CODIGO_TRIBUTACAO_NFSE, CD_CONTA_CONTABIL_DESPESA, CD_HISTORICO_DESPESA, VL_CUSTO_FINAL," &
                            " VL_MINIMO_RETENCAO_ISS, VL_MINIMO_RETENCAO_ISS_PF, DS_REGRA_OBS_IMPOSTOS_SERVICOS, PR_IRRF, CD_MUNICIPIO_SERVICO," &
                             " VL_MINIMO_RETENCAO_IRRF, VL_MINIMO_RETENCAO_IRRF_PF, " &
                             " DS_REGRA_BASE_ISS, DS_REGRA_BASE_INSS, CD_CENTRO_CUSTO_SAIDA, CD_CONTA_GERENCIAL_SAIDA, CD_CENTRO_CUSTO_ENTRADA, CD_CONTA_GERENCIAL_ENTRADA," &
                             " CD_FILIAL_MATERIAL, PR_REDUCAO_ST, X_INTEGRACAO_PEDIDO_WEB, DS_REGRA_VALOR_ISS, DS_REGRA_VALOR_INSS, CD_SITTRIBUTARIA_PIS_COFINS_ENTRADA," &
                             " CD_SITTRIBUTARIA_PIS_COFINS_SAIDA, CD_TABELA_SPED_TIPO_CREDITO_PIS_COFINS, CD_TABELA_SPED_TIPO_DEBITO_PIS_COFINS," &
                             " AL_PIS_DACON, AL_COFINS_DACON, CD_TIPO_APURACAO_DACON, CD_MATERIAL_DACON, X_CALCULA_METRO_CUBICO, DS_REGRA_VALOR_IRRF," &
                             " DS_REGRA_BASE_IRRF, X_CALCULA_METRO_QUADRADO, NR_ALTURA_MINIMA, NR_LARGURA_MINIMA, NR_METRO_QUADRADO_MINIMO," &
                             " CD_CONTA_GERENCIAL_PIS_RETIDO, CD_CONTA_GERENCIAL_COFINS_RETIDO, CD_CONTA_GERENCIAL_IRRF_RETIDO, CD_CONTA_GERENCIAL_INSS_RETIDO," &
                             " CD_CONTA_GERENCIAL_CSLL_RETIDO, CD_CONTA_GERENCIAL_ISS_RETIDO, CD_CENTRO_CUSTO_PIS_RETIDO, CD_CENTRO_CUSTO_COFINS_RETIDO," &
                             " CD_CENTRO_CUSTO_IRRF_RETIDO, CD_CENTRO_CUSTO_INSS_RETIDO, CD_CENTRO_CUSTO_CSLL_RETIDO, CD_CENTRO_CUSTO_ISS_RETIDO," &
                             " DS_CLASSIFICACAO_CURVA_ABC, NR_INDICE_CALCULO_QUANTIDADE_PESO, CD_CONTA_CONTABIL_SPED, '" & CStr(Codigo_Inserido) & "', DT_ULTIMA_COMPRA," &
                             " DT_ULTIMA_VENDA, AL_PIS_DACON_ENTRADA, AL_COFINS_DACON_ENTRADA, DS_ESTADO_PRODUTO, CD_TIPO_GARANTIA, X_LEMBRETE_VENDA_OBS," &
                             " NR_INDICADOR_PROPRIEDADE, DS_REGRA_CUSTO_FINAL, PR_CUSTO_ALOCADO_MARKUP, PR_DESPESA_ALOCADA_MARKUP, NR_ALIQUOTA_TRIBUTOS_NF," &
                             " NR_ALIQUOTA_TRIBUTOS_NF_IMPORTACAO, CD_NBS, DS_REGRA_VALOR_COFINS_RETIDO, DS_REGRA_VALOR_PIS_RETIDO, DS_REGRA_VALOR_ISS_RETIDO," &
                             " DS_COR, DS_TAMANHO, CD_UNIDADE_INDICE, CD_CLASSIFICACAO_ITEM, CD_ENTIDADE_PROPRIEDADE, DS_REGRA_VALOR_INSS_RETIDO," &
                             " DS_REGRA_VALOR_IRRF_RETIDO, NR_QUANTIDADE_UNITARIA, AL_PIS_QUANTIDADE, AL_COFINS_QUANTIDADE, AL_IPI_QUANTIDADE, X_GERA_COMISSAO," &
                             " CD_ATIVIDADE_FEDERAL, X_EXIBIR_RELATORIO_INVENTARIO, NR_INDICE_VOLUME, X_CALCULA_METRO_LINEAR, NR_FREQUENCIA_MANUTENCAO," &
                             " CD_SITTRIBUTARIA_PIS_MATERIAL, CD_SITTRIBUTARIA_COFINS_MATERIAL, " &
                             "NULL              , NULL              , NULL          , NULL           , NULL                       , NULL," &
                             " CD_CEST, VL_FATOR_CONVERSAO_UNIDADE_TRIBUTAVEL, X_ATIVAR_RASTREABILIDADE, CD_AGREGACAO, NR_PERCENTUAL_IMPOSTO_SELETIVO" &
                            " FROM DBO.TBL_MATERIAIS " &
                            "WHERE (CD_MATERIAL = " & txt_Codigo.Text & ")")

            'Grava Registro MD5
            GravarMD5(String.Format("CD_MATERIAL = {0}", Codigo_Inserido), "TBL_MATERIAIS", "")

            'apresenta mensagem
            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro - Características."
            ' Gives the status bar a chance to show the characteristics step before the next
            ' Execute blocks the UI thread. The main row and the MD5 call are already done at this
            ' point.
            Application.DoEvents()

            'Insere Característica
            cnBanco.Execute("INSERT INTO DBO.TBL_MATERIAIS_CARACTERISTICAS " &
                            "(CD_MATERIAL, CD_ITEM, CD_CARACTERISTICA, " &
                            "    CD_USUARIO,             CD_USUARIOAT,       DS_UNIDADE, DS_ESPECIFICACAO, DS_RESULTADO, DS_METODO, DT_CADASTRO, DT_ATUALIZACAO)" &
                            "SELECT                                     " & CStr(Codigo_Inserido) & ",  CD_ITEM, CD_CARACTERISTICA, " & CStr(Codigo_Usuario) & ", " & CStr(Codigo_Usuario) & ", DS_UNIDADE, DS_ESPECIFICACAO, " &
                            "DS_RESULTADO, DS_METODO, GETDATE(),   GETDATE() " &
                            "FROM DBO.TBL_MATERIAIS_CARACTERISTICAS " &
                            "WHERE (CD_MATERIAL = " & txt_Codigo.Text & ")")

            'apresenta mensagem
            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro - Informações Técnicas."
            ' Repaints the status before the technical-information copy. That INSERT writes one
            ' row per source row found, with fresh GETDATE() stamps and the current user in both
            ' user columns.
            Application.DoEvents()

            'Insere Informações Técnicas
            cnBanco.Execute("INSERT INTO DBO.TBL_MATERIAIS_INFORMACOES_TECNICAS" &
                            "(CD_MATERIAL, " &
                            "    CD_USUARIO,             CD_USUARIOAT,       DS_CARACTERISTICA, DS_SENSORES, DS_REGULAGEM, DS_ACIONAMENTO, DS_PRODUCAO, DS_VANTAGEM, " &
                            "DS_FUNCIONAMENTO, DS_GARANTIA, DS_OBSERVACAO, DS_STARTUP, DS_EXCLUSAO, DS_PERCENTUAL_TOTAL_PAGAMENTO, DT_CADASTRO, DT_ATUALIZACAO, OBS_FINAME)" &
                            "SELECT                                         " & CStr(Codigo_Inserido) & ",  " & CStr(Codigo_Usuario) & ", " & CStr(Codigo_Usuario) & ", DS_CARACTERISTICA, DS_SENSORES, DS_REGULAGEM, DS_ACIONAMENTO, " &
                            "DS_PRODUCAO, DS_VANTAGEM, DS_FUNCIONAMENTO, DS_GARANTIA, DS_OBSERVACAO, DS_STARTUP, DS_EXCLUSAO, DS_PERCENTUAL_TOTAL_PAGAMENTO, GETDATE(),   GETDATE(),      OBS_FINAME FROM DBO.TBL_MATERIAIS_INFORMACOES_TECNICAS " &
                            "WHERE (CD_MATERIAL = " & txt_Codigo.Text & ")")

            'apresenta mensagem
            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro - Informações Técnicas."
            ' Repaints the status before the technical-sheet copy. CD_ITEM and
            ' CD_MATERIAL_FICHA_TECNICA are copied unchanged, so the new product lists the same
            ' components in the same item order as the source.
            Application.DoEvents()

            'Insere Ficha Técnica Matéria Prima
            cnBanco.Execute("INSERT INTO DBO.TBL_MATERIAIS_FICHA_TECNICA (CD_MATERIAL, CD_ITEM, CD_MATERIAL_FICHA_TECNICA, CD_TIPO_CUSTO, " &
                            "    CD_USUARIO,             CD_USUARIOAT,       NR_QUANTIDADE, VL_CUSTO, DT_CADASTRO, DT_ATUALIZACAO, X_PRODUTO_NF, X_USADO_PRODUCAO, X_GERAR_ORDEM_PRODUCAO)" &
                            "SELECT                                   " & CStr(Codigo_Inserido) & ",  CD_ITEM, CD_MATERIAL_FICHA_TECNICA, CD_TIPO_CUSTO, " & CStr(Codigo_Usuario) & ", " & CStr(Codigo_Usuario) & ", " &
                            "NR_QUANTIDADE, VL_CUSTO, GETDATE(),   GETDATE(),      X_PRODUTO_NF, X_USADO_PRODUCAO, X_GERAR_ORDEM_PRODUCAO " &
                            "FROM DBO.TBL_MATERIAIS_FICHA_TECNICA " &
                            "WHERE CD_MATERIAL = " & txt_Codigo.Text)

            'apresenta mensagem
            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro - Veículos Novos."
            ' Repaints the status before the new-vehicle copy. In that SELECT, DS_CHASSI and
            ' NR_MOTOR get the literal '0' instead of the source values, and the other vehicle
            ' columns are copied.
            Application.DoEvents()

            'Insere Veículos Novos
            cnBanco.Execute("INSERT INTO DBO.TBL_MATERIAIS_VEICULOS_NOVOS (CD_MATERIAL, " &
                               "    CD_USUARIO,             CD_USUARIOAT,       NR_TIPO_OPERACAO, DS_CHASSI, NR_MOTOR, NR_COR, DS_COR, " &
                               "NR_POTENCIA, NR_CILINDRADAS, NR_PESO_LIQUIDO, NR_PESO_BRUTO, NR_SERIE, NR_TIPO_COMBUSTIVEL, NR_CAPACIDADE_TRACAO, " &
                               "NR_DISTANCIA_EIXOS, NR_ANO_MODELO, NR_ANO_FABRICACAO, NR_TIPO_PINTURA, NR_TIPO_VEICULO, NR_ESPECIE_VEICULO, " &
                               "NR_CONDICAO_CHASSI, NR_CONDICAO_VEICULO, NR_CODIGO_MARCA, NR_CODIGO_COR, NR_CAPACIDADE_LOTACAO, DS_RESTRICAO)" &
                            "SELECT                                    " & CStr(Codigo_Inserido) & ",  " & CStr(Codigo_Usuario) & ", " & CStr(Codigo_Usuario) & ", " &
                               "NR_TIPO_OPERACAO, '0',      '0',       NR_COR, DS_COR, " &
                               "NR_POTENCIA, NR_CILINDRADAS, NR_PESO_LIQUIDO, NR_PESO_BRUTO, NR_SERIE, NR_TIPO_COMBUSTIVEL, NR_CAPACIDADE_TRACAO, " &
                               "NR_DISTANCIA_EIXOS, NR_ANO_MODELO, NR_ANO_FABRICACAO, NR_TIPO_PINTURA, NR_TIPO_VEICULO, NR_ESPECIE_VEICULO, " &
                               "NR_CONDICAO_CHASSI, NR_CONDICAO_VEICULO, NR_CODIGO_MARCA, NR_CODIGO_COR, NR_CAPACIDADE_LOTACAO, DS_RESTRICAO " &
                            "FROM DBO.TBL_MATERIAIS_VEICULOS_NOVOS " &
                            "WHERE CD_MATERIAL = " & txt_Codigo.Text)

            ' Points the form's search code at the new material before Localizar runs, so the
            ' reload works on the copy and not on the source record.
            Codigo_Pesquisado = Codigo_Inserido

            'apresenta mensagem
            MsgBox("Cópia Efetuada com Sucesso!", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, My.Application.Info.Title)

            ' Runs after the success message, when all five INSERT statements have finished and
            ' Codigo_Pesquisado holds the new key.
            Localizar()

            ' Reached only when every step succeeded. On an exception, the status bar keeps the
            ' last "Aguarde..." text, because the Catch block does not reset it.
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' Sends the exception message and this method's name, taken through reflection, to
            ' Trata_Erros together with the form name.
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
