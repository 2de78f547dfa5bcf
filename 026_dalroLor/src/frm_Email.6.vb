' Copies one invoice's DANFE data into per-user temporary tables and clears those tables again for
' the current user. Inserir_TMP_NFE_DANFE reads the SRE_/SEL_ views and notes tables for one
' CD_LANCAMENTO and writes a header row, product and service lines, installments and messages,
' each tagged with Codigo_Usuario. LimparTmpEmail deletes every row carrying that same
' Codigo_Usuario from five TMP_NFE_DANFE tables. Inserting never removes earlier rows, so the
' clearing has to run before a new fill, or the user's rows from the previous invoice stay
' alongside the new ones.
Imports System.Windows.Forms

Imports ADODB

Imports Microsoft.VisualBasic.CallType

Imports System.Net.Mail

Imports System.Reflection


Imports System.IO.Packaging


Imports dalroLor.Funcoes

Imports dalroLor.Procedures


Partial Public Class frm_Email
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs five INSERT ... SELECT statements in a fixed order, each filtered by the launch code.
    ''' Before each step it writes a status message to the main form and pumps messages. Any
    ''' exception stops the remaining steps and goes to Trata_Erros. There is no transaction, so
    ''' rows already inserted by earlier steps stay in the temporary tables.
    ''' </summary>
    Private Sub Inserir_TMP_NFE_DANFE(ByVal Cod_Lancamento_NF As String, ByVal Documento As String)
        Try

            Cursor.Current = Cursors.WaitCursor

            ' A non-numeric launch code makes CLng throw here, before anything is written, so
            ' nothing is inserted and the error is reported.
            Dim Lancamento As Long = CLng(Cod_Lancamento_NF)
            ' A blank or space-only document becomes 0; " 123 " becomes 123. The value is only
            ' used as the NR_DOCUMENTO literal in the installments insert.
            Dim NumeroDocumento As Long = If(Trim(Documento) = "", 0L, CLng(Trim(Documento)))

            frm_Principal.st_Status.Text = "Aguarde... Verificando Agrotóxicos."
            ' DoEvents lets the status label repaint between the synchronous database calls, which
            ' would otherwise freeze the UI until the method ends.
            Application.DoEvents()

            Dim Endereco As String = ""
            ' The packaging return address is only looked up when at least one product line of
            ' this launch has X_AGROTOXICO = 1; otherwise Endereco stays empty and the product
            ' rows get an empty string.
            If Busca_Count("SRE_NFE_FATURAMENTO_DANFE_PRODUTOS", "CD_LANCAMENTO = " & Lancamento & " And X_AGROTOXICO = 1") > 0 Then

                frm_Principal.st_Status.Text = "Aguarde... Buscando Endereço de Entrega Embalagens."
                Application.DoEvents()

                ' The filter uses the session-wide Codigo_Filial and Codigo_Empresa, not the
                ' CodigoEmpresa read later from the invoice header.
                Endereco = Busca_Campo_Tabela(MethodInfo.GetCurrentMethod.Name, Me.Name, "DS_ENDERECO_ENTREGA_EMBALAGEM", "TBL_EMPRESAS_FILIAIS_DADOS_ADICIONAIS",
                                              "CD_FILIAL = " & Codigo_Filial & " And " &
                                              "CD_EMPRESA = " & Codigo_Empresa, "", "")
            End If

            frm_Principal.st_Status.Text = "Aguarde... Gerando Danfe."
            Application.DoEvents()

            ' Copies the header from SRE_NFE_FATURAMENTO_DANFE. CD_OPERACAO is fixed at 1 and a
            ' null NR_DOCUMENTO becomes 0. Emitter, client and carrier addresses are cut to 60
            ' characters. DS_OBS is built as DS_MENSAGEM followed by DS_OBS, with nulls treated as
            ' empty, so 'A' and null give 'A'.
            CnBanco.Execute("INSERT INTO DBO.TMP_NFE_DANFE(CD_USUARIO,          CD_LANCAMENTO, CD_STATUS_NFE_RETORNO, NR_TIPO_NFE, NR_SERIE_DANFE, " &
                                                          "DS_NUMERACAO_VOLUMES, CD_OPERACAO, NR_ORDEM_COMPRA, IM_LOGOMARCA, CD_CLIENTE, DS_CLIENTE, " &
                                                          "DS_EMAIL_EMITENTE, NR_DDD_EMITENTE, NR_DOCUMENTO,            DS_EMITENTE, DS_ENDERECO_EMITENTE, " &
                                                          "                  DS_BAIRRO_EMITENTE, NR_NUMERO_EMITENTE, NR_TELEFONE_EMITENTE, DS_CIDADE_EMITENTE, " &
                                                          "DS_UF_EMITENTE, IM_CODIGO_BARRAS, NR_IE_EMITENTE, NR_IE_SUBSTITUTO_EMITENTE, " &
                                                          "NR_INSCMUNICIPAL_EMITENTE, NR_CPFCNPJ_EMITENTE, DS_ENDERECO_CLIENTE,                   DS_COMPLEMENTO_CLIENTE, " &
                                                          "DS_BAIRRO_CLIENTE, NR_CEP_FILIAL, NR_CEP_CLIENTE, NR_NUMERO_CLIENTE, NR_DDD_CLIENTE, " &
                                                          "NR_TELEFONE_CLIENTE, DS_CIDADE_CLIENTE, DS_UF_CLIENTE, NR_CPFCNPJ_CLIENTE, NR_IE_CLIENTE, " &
                                                          "CD_FRETE, NR_ANTT, NR_PLACA, DS_UF_PLACA, DS_TRANSPORTADOR, DS_ENDERECO_TRANSPORTADOR,                   DS_BAIRRO_TRANSPORTADOR, " &
                                                          "NR_NUMERO_TRANSPORTADOR, DS_CIDADE_TRANSPORTADOR, DS_UF_TRANSPORTADOR, NR_CPFCNPJ_TRANSPORTADOR, " &
                                                          "NR_IE_TRANSPORTADOR, DS_OBS,                                     NR_PROTOCOLO_NFE, DT_PROTOCOLO_NFE, " &
                                                          "DS_ESPECIE, DS_MARCA, NR_QUANTIDADE, NR_PESO_BRUTO, NR_PESO_LIQUIDO, NR_CHAVE_NFE, DT_EMISSAO, " &
                                                          "DT_SAIDA, HR_SAIDA, VL_FRETE, VL_SEGURO, VL_OUTRAS, VL_DESCONTO, VL_PRODUTOS, VL_SERVICOS, VL_TOTAL, " &
                                                          "VL_BASE_ICMS, VL_BASE_ICMS_SUBST, Vl_ICMS, Vl_ICMS_SUBST, Vl_IPI, VL_BASE_ISS, Vl_ISS, " &
                                                          "NR_ALIQUOTA_TRIBUTOS_NF, VL_TRIBUTOS_NF, DS_HOME_PAGE_EMITENTE, " &
                                                          "NR_PLACA_REBOQUE, NR_PLACA_REBOQUE_EXTRA, NR_ANTT_REBOQUE, NR_ANTT_REBOQUE_EXTRA, DS_UF_PLACA_REBOQUE, DS_UF_PLACA_REBOQUE_EXTRA) " &
                                  "SELECT 			       " & Codigo_Usuario & " , CD_LANCAMENTO, CD_STATUS_NFE_RETORNO, NR_TIPO_NFE, NR_SERIE_DANFE, " &
                                       "DS_NUMERACAO_VOLUMES, 1,           NR_ORDEM_COMPRA, IM_LOGOMARCA, CD_CLIENTE, DS_CLIENTE, " &
                                       "DS_EMAIL_EMITENTE, NR_DDD_EMITENTE, ISNULL(NR_DOCUMENTO, 0), DS_EMITENTE, SUBSTRING(DS_ENDERECO_EMITENTE, 1, 60), DS_BAIRRO_EMITENTE, NR_NUMERO_EMITENTE, NR_TELEFONE_EMITENTE, DS_CIDADE_EMITENTE, " &
                                       "DS_UF_EMITENTE, IM_CODIGO_BARRAS, NR_IE_EMITENTE, NR_IE_SUBSTITUTO_EMITENTE, " &
                                       "NR_INSCMUNICIPAL_EMITENTE, NR_CPFCNPJ_EMITENTE, SUBSTRING(DS_ENDERECO_CLIENTE, 1, 60), DS_COMPLEMENTO_CLIENTE, " &
                                       "DS_BAIRRO_CLIENTE, NR_CEP_FILIAL, NR_CEP_CLIENTE, NR_NUMERO_CLIENTE, NR_DDD_CLIENTE, " &
                                       "NR_TELEFONE_CLIENTE, DS_CIDADE_CLIENTE, DS_UF_CLIENTE, NR_CPFCNPJ_CLIENTE, NR_IE_CLIENTE, " &
                                       "CD_FRETE, NR_ANTT, NR_PLACA, DS_UF_PLACA, DS_TRANSPORTADOR, SUBSTRING(DS_ENDERECO_TRANSPORTADOR, 1, 60), DS_BAIRRO_TRANSPORTADOR, " &
                                       "NR_NUMERO_TRANSPORTADOR, DS_CIDADE_TRANSPORTADOR, DS_UF_TRANSPORTADOR, NR_CPFCNPJ_TRANSPORTADOR, " &
                                       "NR_IE_TRANSPORTADOR, ISNULL(DS_MENSAGEM,'') + ISNULL(DS_OBS,''), NR_PROTOCOLO_NFE, DT_PROTOCOLO_NFE, " &
                                       "DS_ESPECIE, DS_MARCA, NR_QUANTIDADE, NR_PESO_BRUTO, NR_PESO_LIQUIDO, NR_CHAVE_NFE, DT_EMISSAO, " &
                                       "DT_SAIDA, HR_SAIDA, VL_FRETE, VL_SEGURO, VL_OUTRAS, VL_DESCONTO, VL_PRODUTOS, VL_SERVICOS, VL_TOTAL, " &
                                       "VL_BASE_ICMS, VL_BASE_ICMS_SUBST, Vl_ICMS, Vl_ICMS_SUBST, Vl_IPI, VL_BASE_ISS, Vl_ISS, " &
                                       "NR_ALIQUOTA_TRIBUTOS_NF, VL_TRIBUTOS_NF, DS_HOME_PAGE_EMITENTE, " &
                                       "NR_PLACA_REBOQUE, NR_PLACA_REBOQUE_EXTRA, NR_ANTT_REBOQUE, NR_ANTT_REBOQUE_EXTRA, DS_UF_PLACA_REBOQUE, DS_UF_PLACA_REBOQUE_EXTRA " &
                                  "FROM DBO.SRE_NFE_FATURAMENTO_DANFE " &
                                  "WHERE (CD_LANCAMENTO = " & Lancamento & ")")

            Dim CodigoProduto As Long = 0
            Dim CodigoEmpresa As Long = 0

            frm_Principal.st_Status.Text = "Aguarde... Buscando Código da Empresa."
            Application.DoEvents()

            ' If the header lookup returns nothing convertible, CLng throws here and the header
            ' row already inserted above remains in TMP_NFE_DANFE.
            CodigoEmpresa = CLng(Busca_Campo_Tabela(MethodInfo.GetCurrentMethod.Name, Me.Name, "CD_EMPRESA", "SEL_NFE_FATURAMENTO_CABECALHO", "CD_LANCAMENTO = " & Lancamento, "", ""))

            frm_Principal.st_Status.Text = "Aguarde... Buscando Tipo de Código NF-e."
            Application.DoEvents()

            ' The company's NR_CODIGO_PRODUTO_NFE is read once and written as the same constant
            ' into every product row below.
            CodigoProduto = CLng(Busca_Campo_Tabela(MethodInfo.GetCurrentMethod.Name, Me.Name, "NR_CODIGO_PRODUTO_NFE", "TBL_EMPRESAS", "CD_EMPRESA = " & CodigoEmpresa, "", ""))

            frm_Principal.st_Status.Text = "Aguarde... Buscando Produtos - NFe."
            Application.DoEvents()

            ' Product lines: the packaging address is embedded as a literal with apostrophes
            ' doubled, so a name like D'Ávila does not end the SQL string early. DS_MATERIAL is
            ' cut to 120 characters. The item discount is the line discount plus the prorated one,
            ' for example 5.00 + 1.25 = 6.25. Under SQL arithmetic, a null in either discount
            ' column makes the sum null.
            CnBanco.Execute("INSERT INTO DBO.TMP_NFE_DANFE_PRODUTOS_SERVICOS(CD_USUARIO,          CD_LANCAMENTO, CD_ITEM, CD_MATERIAL, CD_IDENTIFICACAO, CD_MATERIAL_FORNECEDOR, " &
                                                                            "    NR_CODIGO_PRODUTO_NFE, CD_CME, CD_NCM,      DS_ENDERECO_ENTREGA_EMBALAGEM, " &
                                                                            "     DS_SITTRIBUTARIA, DS_CFOP, DS_NATUREZA, DS_MATERIAL,                    DS_UNIDADE, " &
                                                                            "        DS_INFO_ADICIONAL_NFE, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, VL_BASE_ICMS, VL_ICMS, VL_BASE_ICMS_SUBST, " &
                                                                            "        Vl_ICMS_SUBST, VL_IPI, AL_ICMS, AL_IPI, NR_ALIQUOTA_TRIBUTOS_NF, VL_TRIBUTOS_NF, NR_TIPO_OPERACAO, " &
                                                                            "        DS_CHASSI, NR_COR, DS_COR, NR_POTENCIA, NR_CILINDRADAS, NR_PESO_LIQUIDO, " &
                                                                            "        NR_PESO_BRUTO, NR_SERIE, NR_TIPO_COMBUSTIVEL, NR_MOTOR, NR_CAPACIDADE_TRACAO, " &
                                                                            "        NR_DISTANCIA_EIXOS, NR_ANO_MODELO, NR_ANO_FABRICACAO, NR_TIPO_PINTURA, NR_TIPO_VEICULO, " &
                                                                            "        NR_ESPECIE_VEICULO, NR_CONDICAO_CHASSI, NR_CONDICAO_VEICULO, NR_CODIGO_MARCA, NR_CODIGO_COR, " &
                                                                            "        NR_CAPACIDADE_LOTACAO, DS_RESTRICAO, X_VEICULOS_NOVOS_NFE, VL_DESCONTO_ITEM" &
                                  ") " &
                                  "SELECT 				                     " & Codigo_Usuario & " , CD_LANCAMENTO, CD_ITEM, CD_MATERIAL, CD_IDENTIFICACAO, CD_MATERIAL_FORNECEDOR, " & CodigoProduto & ", CD_CME, CD_NCM, '" & Replace(Endereco, "'", "''") & "', DS_SITTRIBUTARIA, DS_CFOP, DS_NATUREZA, SUBSTRING(DS_MATERIAL, 1, 120), DS_UNIDADE, " &
                                         "DS_INFO_ADICIONAL_NFE, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, VL_BASE_ICMS, VL_ICMS, VL_BASE_ICMS_SUBST, " &
                                         "Vl_ICMS_SUBST, VL_IPI, AL_ICMS, AL_IPI, NR_ALIQUOTA_TRIBUTOS_NF, VL_TRIBUTOS_NF, NR_TIPO_OPERACAO, " &
                                         "DS_CHASSI, NR_COR, DS_COR, NR_POTENCIA, NR_CILINDRADAS, NR_PESO_LIQUIDO, " &
                                         "NR_PESO_BRUTO, NR_SERIE, NR_TIPO_COMBUSTIVEL, NR_MOTOR, NR_CAPACIDADE_TRACAO, " &
                                         "NR_DISTANCIA_EIXOS, NR_ANO_MODELO, NR_ANO_FABRICACAO, NR_TIPO_PINTURA, NR_TIPO_VEICULO, " &
                                         "NR_ESPECIE_VEICULO, NR_CONDICAO_CHASSI, NR_CONDICAO_VEICULO, NR_CODIGO_MARCA, NR_CODIGO_COR, " &
                                         "NR_CAPACIDADE_LOTACAO, DS_RESTRICAO, X_VEICULOS_NOVOS_NFE, VL_DESCONTO_ITEM + VL_DESCONTO_RATEADO " &
                                         "FROM DBO.SRE_NFE_FATURAMENTO_DANFE_PRODUTOS " &
                                         "WHERE (CD_LANCAMENTO =" & Lancamento & ")")

            frm_Principal.st_Status.Text = "Aguarde... Buscando Serviços - NFe."
            Application.DoEvents()

            ' Service lines go into the same table as products. CD_SERVICO is stored in
            ' CD_MATERIAL, DS_SERVICO in DS_MATERIAL (cut to 120) and the packaging address is
            ' always empty. CD_ITEM, NR_CODIGO_PRODUTO_NFE, the tax values and the vehicle columns
            ' are not supplied, so they take the table's defaults.
            CnBanco.Execute("INSERT INTO DBO.TMP_NFE_DANFE_PRODUTOS_SERVICOS(CD_USUARIO,          CD_LANCAMENTO, CD_MATERIAL, CD_CME, CD_NCM, " &
                                          "DS_SITTRIBUTARIA, DS_CFOP, DS_NATUREZA, DS_MATERIAL,                   DS_UNIDADE, " &
                                          "NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_ENDERECO_ENTREGA_EMBALAGEM, DS_INFO_ADICIONAL_NFE, VL_DESCONTO_ITEM" &
                                  ") " &
                                  "SELECT 				                     " & Codigo_Usuario & " , CD_LANCAMENTO, CD_SERVICO,  CD_CME, CD_NCM, " &
                                  "DS_SITTRIBUTARIA, DS_CFOP, DS_NATUREZA, SUBSTRING(DS_SERVICO, 1, 120), DS_UNIDADE, " &
                                  "NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, '',                            DS_INFO_ADICIONAL_NFE, VL_DESCONTO_ITEM + VL_DESCONTO_RATEADO " &
                                  "FROM DBO.SRE_NFE_FATURAMENTO_DANFE_SERVICOS " &
                                  "WHERE (CD_LANCAMENTO = " & Lancamento & ")")

            frm_Principal.st_Status.Text = "Aguarde... Buscando Parcelas - NFe."
            Application.DoEvents()

            ' Only installments flagged X_DETALHAR_PARCELAS_XML_NFE = 1 are copied. NR_DOCUMENTO
            ' comes from the Documento parameter (0 when blank), not from the view.
            CnBanco.Execute("INSERT INTO DBO.TMP_NFE_DANFE_PARCELAS(CD_LANCAMENTO,     CD_USUARIO,         VL_PARCELA, NR_PARCELA, DT_VENCIMENTO, NR_PARCELAS,     NR_DOCUMENTO) " &
                                  "SELECT 				                CD_LANCAMENTO, " & Codigo_Usuario & ", VL_PARCELA, NR_PARCELA, DT_VENCIMENTO, NR_PARCELAS, " & NumeroDocumento &
                                  " FROM DBO.SEL_NOTAS_FATURAMENTO_PARCELAS " &
                                  "WHERE (CD_LANCAMENTO =" & Lancamento & ") AND (X_DETALHAR_PARCELAS_XML_NFE = 1)")

            frm_Principal.st_Status.Text = "Aguarde... Buscando Mensagens."
            Application.DoEvents()

            ' Standard messages attached to the launch are copied verbatim, one row per message.
            CnBanco.Execute("INSERT INTO DBO.TMP_NFE_DANFE_MENSAGENS_PADRAO(CD_USUARIO,         CD_LANCAMENTO, DS_MENSAGEM) " &
                                  "SELECT 				                    " & Codigo_Usuario & ", CD_LANCAMENTO, DS_MENSAGEM " &
                                  "FROM DBO.TBL_NOTAS_FATURAMENTO_MENSAGENS " &
                                  "WHERE (CD_LANCAMENTO =" & Lancamento & ")")

        Catch ex As Exception
            ' The error is reported with the method name, and the method then returns normally.
            ' The caller gets no signal of the failure, and whatever was inserted before it stays
            ' in the tables.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the current user's rows from all five temporary tables, including
    ''' TMP_NFE_DANFE_DEPENDENTES, which Inserir_TMP_NFE_DANFE never fills. It always returns
    ''' Nothing. There is no Try block, so a database error here propagates to the caller, and
    ''' tables later in the sequence keep their rows.
    ''' </summary>
    Private Function LimparTmpEmail() As Object

        frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
        Application.DoEvents()

        ' Filtering on CD_USUARIO limits the delete to this user's rows, leaving other users'
        ' temporary DANFE data intact while they work in parallel.
        CnBanco.Execute("DELETE FROM DBO.TMP_NFE_DANFE WHERE (CD_USUARIO = " & Codigo_Usuario & ")")

        CnBanco.Execute("DELETE FROM DBO.TMP_NFE_DANFE_PRODUTOS_SERVICOS WHERE (CD_USUARIO = " & Codigo_Usuario & ")")

        CnBanco.Execute("DELETE FROM DBO.TMP_NFE_DANFE_PARCELAS WHERE (CD_USUARIO = " & Codigo_Usuario & ")")

        CnBanco.Execute("DELETE FROM DBO.TMP_NFE_DANFE_DEPENDENTES WHERE (CD_USUARIO = " & Codigo_Usuario & ")")

        CnBanco.Execute("DELETE FROM DBO.TMP_NFE_DANFE_MENSAGENS_PADRAO WHERE (CD_USUARIO = " & Codigo_Usuario & ")")

        Return Nothing

    End Function

End Class
