' Part of a service maintenance form that works over the ADODB recordset TbServicos and the
' material table TBL_MATERIAIS. The current recordset row is mirrored into the _servico Material
' entity. When the recordset is closed or empty, that entity is replaced with a blank Material
' instead. Novo relies on this: it may save first, may close the recordset, and then rebuilds the
' entity and resets the controls. Formata_Campos zero-fills and reformats the numeric text boxes,
' FormatarCampoFilial sets the branch field, and Copiar_Registro duplicates the loaded row in the
' database and then reloads it through Localizar.
Imports dalroLor.funcoesGlobais
Imports System.Data.SqlClient
Imports dalroLor.funcoesModal
Imports dalroLor.ConexaoBd
Imports dalroLor.Funcoes
Imports dalroLor.Procedures
Imports Mivorio.Empresarial.Entities.Materiais

Partial Public Class frm_Servicos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds _servico from the row under the TbServicos cursor, so the entity always matches
    ''' what the recordset currently shows.
    ''' </summary>
    Private Sub PopularServicoLocalizado()

        ' State 0 is the closed state. OrElse keeps RecordCount from being read on a closed
        ' recordset, and an open but empty recordset takes the same path.
        If (TbServicos.State = 0) OrElse (TbServicos.RecordCount = 0) Then
            ' A fresh, empty Material ensures no values from a previously loaded service survive
            ' into the new state.
            _servico = New Material()
            Return
        End If

        ' Only these five columns are carried into the entity, read from the current row alone.
        ' Other columns stay at the Material defaults.
        _servico = New Material() With {
            .Codigo = TbServicos.Fields("CD_MATERIAL").Value,
            .Descricao = TbServicos.Fields("DS_MATERIAL").Value,
            .DescricaoNf = TbServicos.Fields("DS_MATERIAL_NF").Value,
            .ValorVenda = TbServicos.Fields("VL_VENDA").Value,
            .Servico = TbServicos.Fields("X_SERVICO").Value
        }

    End Sub

    ''' <summary>
    ''' Comando selects the path. Comando 0 first checks btn_Novo and may offer to save. Comando 2
    ''' closes the recordset. Any other value skips both steps and goes straight to rebuilding the
    ''' entity and resetting the form and buttons.
    ''' </summary>
    Private Sub Novo(Comando As Byte)

        Try

            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            ' Lets the status bar repaint before the work below runs on the UI thread.
            Application.DoEvents()
            If Comando = 0 Then

                ' Leaves without touching the form when the New button is disabled, so this path
                ' cannot bypass the button state.
                If Not btn_Novo.Enabled Then Exit Sub

                ' The save prompt appears only when btn_Editar is disabled and
                ' ObterPermitirCodigoIdentificacaoDuplicado returns True. Gravar(0) runs only
                ' after a Yes answer.
                If Not btn_Editar.Enabled AndAlso ObterPermitirCodigoIdentificacaoDuplicado() Then
                    If (MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbYes) Then
                        Call Gravar(0)
                    End If
                End If
            End If

            ' Closing the recordset here must happen before PopularServicoLocalizado. With State
            ' back to 0, that call yields an empty Material instead of copying the row that was on
            ' screen.
            If Comando = 2 Then
                If TbServicos.State = ADODB.ObjectStateEnum.adStateOpen Then TbServicos.Close()
            End If
            ' For Comando 0, and for any value other than 2, the recordset stays open, so the
            ' entity is rebuilt from whatever row is still current.
            PopularServicoLocalizado()

            Type_Cast(Me)

            Call Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            ' The reflected method name is added to the message, so Trata_Erros reports which
            ' routine failed.
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Works in two passes. The first replaces every non-numeric box with 0. The second reformats
    ''' each value. The order matters because CDbl on non-numeric text would throw, jump to the
    ''' Catch, and leave every later box unformatted.
    ''' </summary>
    Private Sub Formata_Campos()

        Try
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            ' The integer 0 is converted implicitly to the text "0", which the formatting pass
            ' below can parse.
            If Not IsNumeric(txt_PrComissao.Text) Then
                txt_PrComissao.Text() = 0
            End If
            If Not IsNumeric(txt_ISS.Text) Then
                txt_ISS.Text() = 0
            End If
            If Not IsNumeric(txt_VlVenda.Text) Then
                txt_VlVenda.Text() = 0
            End If
            If Not IsNumeric(txt_VlVenda_Minimo.Text) Then
                txt_VlVenda_Minimo.Text() = 0
            End If
            If Not IsNumeric(txt_Vl_Minimo_Ret_INSS.Text) Then
                txt_Vl_Minimo_Ret_INSS.Text() = 0
            End If
            If Not IsNumeric(txt_Vl_Minimo_Ret_INSS_PF.Text) Then
                txt_Vl_Minimo_Ret_INSS_PF.Text() = 0
            End If
            If Not IsNumeric(txt_Vl_Minimo_Ret_ISS.Text) Then
                txt_Vl_Minimo_Ret_ISS.Text() = 0
            End If
            If Not IsNumeric(txt_Vl_Minimo_Ret_ISS_PF.Text) Then
                txt_Vl_Minimo_Ret_ISS_PF.Text() = 0
            End If
            If Not IsNumeric(txt_Vl_Minimo_Ret_IRRF.Text) Then
                txt_Vl_Minimo_Ret_IRRF.Text() = 0
            End If
            If Not IsNumeric(txt_Vl_Minimo_Ret_IRRF_PF.Text) Then
                txt_Vl_Minimo_Ret_IRRF_PF.Text() = 0
            End If
            If Not IsNumeric(txt_PrRed_ISS.Text) Then
                txt_PrRed_ISS.Text() = 0
            End If
            If Not IsNumeric(txt_IRRF.Text) Then
                txt_IRRF.Text() = 0
            End If
            If Not IsNumeric(txt_INSS_Servico.Text) Then
                txt_INSS_Servico.Text() = 0
            End If
            If Not IsNumeric(txt_Dacon_AlCofins.Text) Then
                txt_Dacon_AlCofins.Text() = 0
            End If
            If Not IsNumeric(txt_Dacon_AlPis.Text) Then
                txt_Dacon_AlPis.Text() = 0
            End If
            If Not IsNumeric(txt_Dacon_AlCofinsEntrada.Text) Then
                txt_Dacon_AlCofinsEntrada.Text() = 0
            End If
            If Not IsNumeric(txt_Dacon_AlPISEntrada.Text) Then
                txt_Dacon_AlPISEntrada.Text() = 0
            End If
            If Not IsNumeric(txt_NrAliquota_Tributo_NF_Importacao.Text) Then
                txt_NrAliquota_Tributo_NF_Importacao.Text() = 0
            End If
            If Not IsNumeric(txt_NrAliquota_Tributo_NF.Text) Then
                txt_NrAliquota_Tributo_NF.Text() = 0
            End If
            If Not IsNumeric(txt_Vl_Minimo_PIS_COFINS_CSLL.Text) Then
                txt_Vl_Minimo_PIS_COFINS_CSLL.Text() = 0
            End If
            If Not IsNumeric(txt_PrReducao_Compra_Governamental.Text) Then
                txt_PrReducao_Compra_Governamental.Text() = 0
            End If
            If Not IsNumeric(txt_PrAliquota_Imposto_Seletivo.Text) Then
                txt_PrAliquota_Imposto_Seletivo.Text() = 0
            End If


            ' Numero_Casas_Decimais_VlVenda sets how many decimals the sale value shows. For
            ' example, 2 turns 1234.5 into 1,234.50 under a culture with comma grouping and dot
            ' decimals. Any value outside 0 to 7 matches no case, so the text keeps the value the
            ' user typed.
            Select Case Numero_Casas_Decimais_VlVenda
                Case 0
                    ' With no decimal places the value is rounded, so 12.6 is shown as 13.
                    txt_VlVenda.Text = Format(CDbl(txt_VlVenda.Text), "#0")
                Case 1
                    txt_VlVenda.Text = Format(CDbl(txt_VlVenda.Text), "#,#0.0")
                Case 2
                    txt_VlVenda.Text = Format(CDbl(txt_VlVenda.Text), "#,##0.00")
                Case 3
                    txt_VlVenda.Text = Format(CDbl(txt_VlVenda.Text), "#,###0.000")
                Case 4
                    txt_VlVenda.Text = Format(CDbl(txt_VlVenda.Text), "#,####0.0000")
                Case 5
                    txt_VlVenda.Text = Format(CDbl(txt_VlVenda.Text), "#,#####0.00000")
                Case 6
                    txt_VlVenda.Text = Format(CDbl(txt_VlVenda.Text), "#,######0.000000")
                Case 7
                    txt_VlVenda.Text = Format(CDbl(txt_VlVenda.Text), "#,#######0.0000000")
            End Select
            ' The ISS reduction percentage always shows three decimals, whatever the sale-value
            ' setting is.
            txt_PrRed_ISS.Text = Format(CDbl(txt_PrRed_ISS.Text), "#,###0.000")
            ' These boxes use the Standard named format, meaning two decimals with grouping,
            ' applied directly to the text.
            txt_PrComissao.Text() = Format(txt_PrComissao.Text, "Standard")
            txt_ISS.Text() = Format(txt_ISS.Text, "Standard")
            txt_VlVenda_Minimo.Text() = Format(txt_VlVenda_Minimo.Text, "Standard")
            txt_Vl_Minimo_Ret_INSS.Text() = Format(txt_Vl_Minimo_Ret_INSS.Text, "Standard")
            txt_Vl_Minimo_Ret_INSS_PF.Text() = Format(txt_Vl_Minimo_Ret_INSS_PF.Text, "Standard")
            txt_Vl_Minimo_Ret_ISS.Text() = Format(txt_Vl_Minimo_Ret_ISS.Text, "Standard")
            txt_Vl_Minimo_Ret_ISS_PF.Text() = Format(txt_Vl_Minimo_Ret_ISS_PF.Text, "Standard")
            txt_Vl_Minimo_Ret_IRRF.Text() = Format(txt_Vl_Minimo_Ret_IRRF.Text, "Standard")
            txt_Vl_Minimo_Ret_IRRF_PF.Text() = Format(txt_Vl_Minimo_Ret_IRRF_PF.Text, "Standard")
            txt_IRRF.Text() = Format(txt_IRRF.Text, "Standard")
            txt_INSS_Servico.Text = Format(txt_INSS_Servico.Text, "Standard")
            ' The four Dacon PIS/COFINS rates keep four decimals, so 1.65 is shown as 1.6500.
            txt_Dacon_AlCofins.Text = Format(CDbl(txt_Dacon_AlCofins.Text), "#,####0.0000")
            txt_Dacon_AlPis.Text = Format(CDbl(txt_Dacon_AlPis.Text), "#,####0.0000")
            txt_Dacon_AlCofinsEntrada.Text = Format(CDbl(txt_Dacon_AlCofinsEntrada.Text), "#,####0.0000")
            txt_Dacon_AlPISEntrada.Text = Format(CDbl(txt_Dacon_AlPISEntrada.Text), "#,####0.0000")
            txt_NrAliquota_Tributo_NF_Importacao.Text = Format(txt_NrAliquota_Tributo_NF_Importacao.Text, "Standard")
            txt_NrAliquota_Tributo_NF.Text = Format(txt_NrAliquota_Tributo_NF.Text, "Standard")
            txt_Vl_Minimo_PIS_COFINS_CSLL.Text = Format(txt_Vl_Minimo_PIS_COFINS_CSLL.Text, "Standard")
            ' These two are converted with CDbl before the Standard format is applied, unlike the
            ' Standard lines above.
            txt_PrReducao_Compra_Governamental.Text = Format(CDbl(txt_PrReducao_Compra_Governamental.Text), "Standard")
            txt_PrAliquota_Imposto_Seletivo.Text = Format(CDbl(txt_PrAliquota_Imposto_Seletivo.Text), "Standard")

            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' validarFiliaisPermitidas alone decides whether txt_Filiais can be edited. The box is cleared
    ''' unless the form is editing and branches are allowed. When branches are allowed and the form
    ''' is not editing, it is then filled with Codigo_Filial. For example, editando False with
    ''' branches allowed gives Codigo_Filial, editando True with branches allowed keeps the current
    ''' text, and branches not allowed always gives an empty box.
    ''' </summary>
    Private Sub FormatarCampoFilial(Optional editando As Boolean = False)
        Me.txt_Filiais.Enabled = validarFiliaisPermitidas
        If Not editando Or Not validarFiliaisPermitidas Then
            Me.txt_Filiais.Text = String.Empty

            If validarFiliaisPermitidas Then Me.txt_Filiais.Text = Codigo_Filial
        End If

    End Sub
    ''' <summary>
    ''' Duplicates the loaded record entirely inside the database, under a new CD_MATERIAL. It then
    ''' loads the result into the form.
    ''' </summary>
    Private Sub Copiar_Registro()
        Try
            ' A non-numeric code means no record is loaded. This check also makes sure the WHERE
            ' clause below receives a number.
            If Not IsNumeric(txt_Codigo.Text) Then
                MsgBox("Nenhum Registro Carregado.", MsgBoxStyle.Critical, My.Application.Info.Title)
                Exit Sub
            End If

            If (MsgBox("Confirma Copiar Registro Atual?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = vbNo) Then
                Exit Sub
            End If
            frm_Principal.st_Status.Text = "Aguarde... Copiando Registro."
            Application.DoEvents()

            Dim Destino As Long

            ' Destino becomes the key of the new row. The same value is used for the insert and
            ' for GravarMD5.
            Destino = Funcoes.Busca_MaxItem("CD_MATERIAL", "TBL_MATERIAIS", "")

            ' A single INSERT ... SELECT copies the row on the server. The two column lists are
            ' matched by position, so a new column must be added at the same place in both. Only
            ' some values differ from the source: CD_MATERIAL gets Destino, CD_USUARIO and
            ' CD_USUARIOAT get Codigo_Usuario, CD_ORIGEM and X_SERVICO get the literal 1, and
            ' DT_CADASTRO and DT_ATUALIZACAO get GETDATE(). Columns left out of the list take the
            ' table defaults.
            CnBanco.Execute("INSERT INTO DBO.TBL_MATERIAIS " +
                            "(" +
                            "CD_MATERIAL, CD_UNIDADE, CD_SUBGRUPO, CD_TIPO_ITEM, " +
                            "    CD_USUARIO, " +
                            "              CD_USUARIOAT, " +
                            "    CD_CME_DUF, " +
                            "CD_CME_FUF, CD_CODBARRA, CD_IMPORTACAO, CD_MARCA, " +
                            "CD_CODFISCAL, CD_NBS, CD_EX, CD_GENERO, CD_IDENTIFICACAO, " +
                            "CD_ORIGEM, " +
                            "DS_MATERIAL, DS_MATERIAL_NF, NR_ESTOQUE_DISPONIVEL, NR_ESTOQUE_RESERVADO, NR_ESTOQUE_MINIMO, " +
                            "NR_ESTOQUE_MAXIMO, NR_DIAS_REPOSICAO, NR_PESO_BRUTO, NR_PESO_LIQUIDO, NR_MARGEM_SITUACAO_TRIBUTARIA, " +
                            "NR_PERCENTUAL_RED_ICMS, AL_IPI, AL_ICMS_DENTRO_UF, AL_FUNRURAL, VL_CUSTO_REPOSICAO, " +
                            "VL_VENDA, VL_MINIMO_VENDA, NR_PERCENTUAL_COMISSAO, NR_INDICE, X_ISENTO_COFINS, " +
                            "X_ISENTO_PIS, DT_CADASTRO, DT_ATUALIZACAO, X_GERA_DACON, X_INCENTIVO_FISCAL, " +
                            "VL_VALOR_PAUTA, X_CONTROLAR_PAUTA_FORA_UF, DS_OBS, X_AGROTOXICO, PR_II, " +
                            "CD_CLASSIFICACAO, NR_CERTIFICADO, DS_UF_CERTIFICADO, NR_SITTRIBUTARIA_ECF, NR_INDICADOR_ARREDONDAMENTO, " +
                            "NR_INDICADOR_PRODUCAO, CD_LISTA_SERVICO, AL_ISS, X_RETEM_IRRF, X_RETEM_INSS, " +
                            "X_RETEM_COFINS, X_RETEM_PIS, X_RETEM_CSSL, CD_SERVICO_ANTIGO, X_CONTROLADO, " +
                            "DS_OBSNF, PR_INSS, DS_LOCALIZACAO_ESTOQUE, CD_CONTA_CTB, CD_LOCALIZACAO_ESTOQUE_CADASTRO, " +
                            "X_RETEM_ISS, CD_MATERIAL_FRACIONADO, NR_DENSIDADE, CD_INTELIGENTE, NR_ALTURA, " +
                            "NR_LARGURA, NR_COMPRIMENTO, NR_ESPESSURA, CD_CONTA_CTB_APRAZO, CD_FINAME, " +
                            "CD_TIPO, CD_FORMA, CD_MODELO, VL_VENDA_DOIS, VL_CUSTO_GERENCIAL, " +
                            "NR_CONCENTRACAO, VL_MINIMO_RETENCAO_INSS, X_ALTEROU_DADO_BANCO, NR_MARGEM_SITUACAO_TRIBUTARIA_SIMPLES, NR_LUCRO_ESTIMADO, " +
                            "NR_LUCRO_MINIMO_ESTIMADO, X_EXIBIR_PDV, VL_MINIMO_RETENCAO_INSS_PF, CD_FORNECEDOR, CD_TIPO_EMBALAGEM, " +
                            "CD_GRADE_TRIBUTARIA, CD_MEDIDA, NR_PERCENTUAL_RED_ISS, DS_CODIGO_TRIBUTACAO_NFSE, CD_CONTA_CONTABIL_DESPESA, " +
                            "CD_HISTORICO_DESPESA, VL_CUSTO_FINAL, VL_MINIMO_RETENCAO_ISS, VL_MINIMO_RETENCAO_ISS_PF, DS_REGRA_OBS_IMPOSTOS_SERVICOS, " +
                            "PR_IRRF, CD_MUNICIPIO_SERVICO, VL_MINIMO_RETENCAO_IRRF, VL_MINIMO_RETENCAO_IRRF_PF, X_SERVICO, VL_PIS_COFINS_CSLL_RETIDO, " +
                            " DS_REGRA_BASE_ISS, DS_REGRA_BASE_INSS, CD_CENTRO_CUSTO_SAIDA, CD_CONTA_GERENCIAL_SAIDA, CD_FILIAL_MATERIAL, " +
                            "DS_REGRA_VALOR_ISS , DS_REGRA_VALOR_INSS, CD_SITTRIBUTARIA_PIS_COFINS_ENTRADA, CD_SITTRIBUTARIA_PIS_COFINS_SAIDA, CD_TABELA_SPED_TIPO_CREDITO_PIS_COFINS, " +
                            "CD_TABELA_SPED_TIPO_DEBITO_PIS_COFINS, AL_PIS_DACON, AL_COFINS_DACON, CD_MATERIAL_DACON, DS_REGRA_VALOR_IRRF, " +
                            "DS_REGRA_BASE_IRRF, CD_CONTA_GERENCIAL_PIS_RETIDO, CD_CONTA_GERENCIAL_COFINS_RETIDO, CD_CONTA_GERENCIAL_IRRF_RETIDO, CD_CONTA_GERENCIAL_INSS_RETIDO , " +
                            "CD_CONTA_GERENCIAL_CSLL_RETIDO, CD_CONTA_GERENCIAL_ISS_RETIDO, CD_CENTRO_CUSTO_PIS_RETIDO, CD_CENTRO_CUSTO_COFINS_RETIDO , " +
                            "CD_CENTRO_CUSTO_IRRF_RETIDO, CD_CENTRO_CUSTO_INSS_RETIDO, CD_CENTRO_CUSTO_CSLL_RETIDO, CD_CENTRO_CUSTO_ISS_RETIDO, CD_REFERENCIA, " +
                            "X_ATUALIZA_CUSTO_MATERIA_PRIMA_OS, NR_ALIQUOTA_TRIBUTOS_NF, NR_ALIQUOTA_TRIBUTOS_NF_IMPORTACAO, DS_REGRA_VALOR_COFINS_RETIDO, DS_REGRA_VALOR_PIS_RETIDO , DS_REGRA_VALOR_ISS_RETIDO, DS_REGRA_VALOR_INSS_RETIDO, DS_REGRA_VALOR_IRRF_RETIDO, CD_ATIVIDADE_FEDERAL, DS_REGRA_BASE_CALCULO_CSLL, DS_REGRA_VALOR_CSLL, DS_REGRA_VALOR_CSLL_RETIDO, X_ATIVO, X_GERA_COMISSAO, CD_TIPO_APURACAO_DACON, NR_PERCENTUAL_IMPOSTO_SELETIVO, NR_PERCENTUAL_COMPRA_GOVERNAMENTAL" +
                            ")" +
                        "SELECT " +
                              "                    " & Destino & ",  CD_UNIDADE, " +
                              "CD_SUBGRUPO, CD_TIPO_ITEM, " & Codigo_Usuario & ", " & Codigo_Usuario & ", " +
                              "CD_CME_DUF, CD_CME_FUF, CD_CODBARRA, CD_IMPORTACAO, CD_MARCA, CD_CODFISCAL, CD_NBS, " +
                              "CD_EX, CD_GENERO, CD_IDENTIFICACAO, 1        , DS_MATERIAL, DS_MATERIAL_NF, NR_ESTOQUE_DISPONIVEL, " +
                              "NR_ESTOQUE_RESERVADO, NR_ESTOQUE_MINIMO, NR_ESTOQUE_MAXIMO, NR_DIAS_REPOSICAO, NR_PESO_BRUTO, " +
                              "NR_PESO_LIQUIDO, NR_MARGEM_SITUACAO_TRIBUTARIA, NR_PERCENTUAL_RED_ICMS, AL_IPI, AL_ICMS_DENTRO_UF, " +
                              "AL_FUNRURAL, VL_CUSTO_REPOSICAO, VL_VENDA, VL_MINIMO_VENDA, NR_PERCENTUAL_COMISSAO, NR_INDICE, " +
                              "X_ISENTO_COFINS, X_ISENTO_PIS, GETDATE(),   GETDATE(),      X_GERA_DACON, X_INCENTIVO_FISCAL, " +
                              "VL_VALOR_PAUTA, X_CONTROLAR_PAUTA_FORA_UF, DS_OBS, X_AGROTOXICO, PR_II, CD_CLASSIFICACAO, " +
                              "NR_CERTIFICADO, DS_UF_CERTIFICADO, NR_SITTRIBUTARIA_ECF, NR_INDICADOR_ARREDONDAMENTO, " +
                              "NR_INDICADOR_PRODUCAO, CD_LISTA_SERVICO, AL_ISS, X_RETEM_IRRF, X_RETEM_INSS, X_RETEM_COFINS, " +
                              "X_RETEM_PIS, X_RETEM_CSSL, CD_SERVICO_ANTIGO, X_CONTROLADO, DS_OBSNF, PR_INSS, " +
                              "DS_LOCALIZACAO_ESTOQUE, CD_CONTA_CTB, CD_LOCALIZACAO_ESTOQUE_CADASTRO, X_RETEM_ISS, " +
                              "CD_MATERIAL_FRACIONADO, NR_DENSIDADE, CD_INTELIGENTE, NR_ALTURA, NR_LARGURA, NR_COMPRIMENTO, " +
                              "NR_ESPESSURA, CD_CONTA_CTB_APRAZO, CD_FINAME, CD_TIPO, CD_FORMA, CD_MODELO, VL_VENDA_DOIS, " +
                              "VL_CUSTO_GERENCIAL, NR_CONCENTRACAO, VL_MINIMO_RETENCAO_INSS, X_ALTEROU_DADO_BANCO, " +
                              "NR_MARGEM_SITUACAO_TRIBUTARIA_SIMPLES, NR_LUCRO_ESTIMADO, NR_LUCRO_MINIMO_ESTIMADO, X_EXIBIR_PDV, " +
                              "VL_MINIMO_RETENCAO_INSS_PF, CD_FORNECEDOR, CD_TIPO_EMBALAGEM, CD_GRADE_TRIBUTARIA, CD_MEDIDA, " +
                              "NR_PERCENTUAL_RED_ISS, DS_CODIGO_TRIBUTACAO_NFSE, CD_CONTA_CONTABIL_DESPESA, CD_HISTORICO_DESPESA, " +
                              "VL_CUSTO_FINAL, VL_MINIMO_RETENCAO_ISS, VL_MINIMO_RETENCAO_ISS_PF, DS_REGRA_OBS_IMPOSTOS_SERVICOS, " +
                              "PR_IRRF, CD_MUNICIPIO_SERVICO, VL_MINIMO_RETENCAO_IRRF, VL_MINIMO_RETENCAO_IRRF_PF, 1        , " +
                              "VL_PIS_COFINS_CSLL_RETIDO,  " +
                              "DS_REGRA_BASE_ISS, DS_REGRA_BASE_INSS, CD_CENTRO_CUSTO_SAIDA, CD_CONTA_GERENCIAL_SAIDA, CD_FILIAL_MATERIAL, " +
                              "DS_REGRA_VALOR_ISS , DS_REGRA_VALOR_INSS, CD_SITTRIBUTARIA_PIS_COFINS_ENTRADA, CD_SITTRIBUTARIA_PIS_COFINS_SAIDA, CD_TABELA_SPED_TIPO_CREDITO_PIS_COFINS, " +
                              "CD_TABELA_SPED_TIPO_DEBITO_PIS_COFINS, AL_PIS_DACON, AL_COFINS_DACON, CD_MATERIAL_DACON, DS_REGRA_VALOR_IRRF, " +
                              "DS_REGRA_BASE_IRRF, CD_CONTA_GERENCIAL_PIS_RETIDO, CD_CONTA_GERENCIAL_COFINS_RETIDO, CD_CONTA_GERENCIAL_IRRF_RETIDO, CD_CONTA_GERENCIAL_INSS_RETIDO , " +
                              "CD_CONTA_GERENCIAL_CSLL_RETIDO, CD_CONTA_GERENCIAL_ISS_RETIDO, CD_CENTRO_CUSTO_PIS_RETIDO, CD_CENTRO_CUSTO_COFINS_RETIDO , " +
                              "CD_CENTRO_CUSTO_IRRF_RETIDO, CD_CENTRO_CUSTO_INSS_RETIDO, CD_CENTRO_CUSTO_CSLL_RETIDO, CD_CENTRO_CUSTO_ISS_RETIDO, CD_REFERENCIA, " +
                              "X_ATUALIZA_CUSTO_MATERIA_PRIMA_OS, NR_ALIQUOTA_TRIBUTOS_NF, NR_ALIQUOTA_TRIBUTOS_NF_IMPORTACAO, DS_REGRA_VALOR_COFINS_RETIDO, DS_REGRA_VALOR_PIS_RETIDO , DS_REGRA_VALOR_ISS_RETIDO, DS_REGRA_VALOR_INSS_RETIDO, DS_REGRA_VALOR_IRRF_RETIDO, CD_ATIVIDADE_FEDERAL, DS_REGRA_BASE_CALCULO_CSLL, DS_REGRA_VALOR_CSLL, DS_REGRA_VALOR_CSLL_RETIDO, X_ATIVO, X_GERA_COMISSAO, CD_TIPO_APURACAO_DACON, NR_PERCENTUAL_IMPOSTO_SELETIVO, NR_PERCENTUAL_COMPRA_GOVERNAMENTAL " +
                            "FROM DBO.TBL_MATERIAIS " +
                            "WHERE (CD_MATERIAL = " & txt_Codigo.Text & ")")

            ' Runs only after the insert succeeds and targets only the new row, selected by its
            ' CD_MATERIAL.
            Call GravarMD5($"CD_MATERIAL = {Destino}", "TBL_MATERIAIS", "")

            ' The code handed to Localizar is one less than what Busca_MaxItem returns after the
            ' insert, with the filter CD_MATERIAL > 0. That equals Destino only when the helper
            ' yields the next unused code.
            Codigo_Pesquisado = Funcoes.Busca_MaxItem("CD_MATERIAL", "TBL_MATERIAIS", "CD_MATERIAL > 0") - 1

            MsgBox("Cópia Efetuada com Sucesso!", MsgBoxStyle.Information, My.Application.Info.Title)

            ' Runs after Codigo_Pesquisado has been set and after the success message is closed.
            ' Any failure in the insert skips straight to the Catch, and nothing is reloaded.
            Call Localizar()

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
