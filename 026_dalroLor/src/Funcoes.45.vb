' Copies one note's DANFE data into per-user temporary tables, builds the item SELECT for billing
' notes, logs changes to each material's tax situation code, and loads branch settings and user
' permissions into module globals. All of it runs as SQL built by string concatenation on the
' shared CnBanco connection, scoped by the globals Codigo_Usuario, Codigo_Empresa and
' Codigo_Filial. GerarDadosDanfeOutrasNotas clears the user's rows first, runs the statement from
' RetornarPesquisaDanfeOutrasNotas, then fills products, installments, dependents and standard
' messages. GravarLogCSTNatureza reads all item rows before writing any log row, and every routine
' except GerarDadosDanfeOutrasNotas reports failures through Trata_Erros instead of throwing.
Imports System.Data.OleDb
Imports ADODB
Imports Mivorio.Empresarial.BD.Acesso
Imports Mivorio.Empresarial.BD.Interface
Imports Mivorio.Empresarial.Bibliotecas.Utilitarios
Imports Mivorio.Empresarial.BD.Excecoes
Imports System.Text
Imports Mivorio.Empresarial.Repositorio.Especificacoes
Imports Mivorio.Empresarial.Dominio
Imports Mivorio.Empresarial.Servico
Imports Mivorio.Empresarial.Repositorio.Interface
Imports Mivorio.Empresarial.Bibliotecas.Repositorio
Imports Mivorio.Empresarial.Bibliotecas.Ambiente
Imports Mivorio.Empresarial.UI.Comum

Partial Public Module Funcoes
#Region "Importação DANFE"
    ''' <summary>
    ''' Rows in every temporary table carry CD_USUARIO, so users working at the same time do not see
    ''' each other's data. Passing limparTabelas as False keeps rows already loaded, so several
    ''' notes can be gathered in one set of tables. codigoLancamento is pasted into the SQL
    ''' unquoted, so it must be a numeric literal.
    ''' </summary>
    Public Sub GerarDadosDanfeOutrasNotas(codigoLancamento As String, Optional limparTabelas As Boolean = True)
        If limparTabelas Then
            ' Each delete removes only the current user's rows from one of the five tables that
            ' this method refills below.
            CnBanco.Execute("DELETE FROM DBO.TMP_NFE_DANFE WHERE (CD_USUARIO = " & Codigo_Usuario & ")")
            CnBanco.Execute("DELETE FROM DBO.TMP_NFE_DANFE_PRODUTOS_SERVICOS WHERE (CD_USUARIO = " & Codigo_Usuario & ")")
            CnBanco.Execute("DELETE FROM DBO.TMP_NFE_DANFE_PARCELAS WHERE (CD_USUARIO = " & Codigo_Usuario & ")")
            CnBanco.Execute("DELETE FROM DBO.TMP_NFE_DANFE_DEPENDENTES WHERE (CD_USUARIO = " & Codigo_Usuario & ")")
            CnBanco.Execute("DELETE FROM DBO.TMP_NFE_DANFE_MENSAGENS_PADRAO WHERE (CD_USUARIO = " & Codigo_Usuario & ")")
        End If

        ' The document number is read once and later written as a constant into every installment
        ' row. Strings.Trim returns "" for Nothing, so a missing or blank number is written as 0.
        ' Only installments flagged X_DETALHAR_PARCELAS_XML_NFE = 1 are copied.
        Dim CodigoNumeroDocumento As String = retornarValorConsulta(Of String)(String.Format("SELECT NR_DOCUMENTO FROM TBL_NOTAS_EMITIDAS WHERE CD_LANCAMENTO = {0}", codigoLancamento), Nothing, False)

        ' Stays empty unless at least one product of the note has X_AGROTOXICO = 1. In that case
        ' the branch's packaging delivery address is copied into every product row, with single
        ' quotes doubled.
        Dim enderecoEntregaEmbalagem As String = ""

        If retornarValorConsulta(Of Integer)(String.Format("SELECT COUNT(*) FROM SRE_NFE_OUTRAS_NOTAS_DANFE_PRODUTOS WHERE CD_LANCAMENTO = {0} AND X_AGROTOXICO = 1", codigoLancamento), 0, False) > 0 Then
            enderecoEntregaEmbalagem = retornarValorConsulta(Of String)(String.Format("SELECT DS_ENDERECO_ENTREGA_EMBALAGEM FROM TBL_EMPRESAS_FILIAIS_DADOS_ADICIONAIS WHERE CD_EMPRESA = {0} And CD_FILIAL = {1}", Codigo_Empresa, Codigo_Filial), Nothing, False)
        End If

        ' The statement built for this launch code runs before any of the inserts below, so its
        ' writes are already in place when the product, installment, dependent and message rows
        ' are added.
        CnBanco.Execute(RetornarPesquisaDanfeOutrasNotas(codigoLancamento))

        Dim contador As Long = 0, empresaProdutoContador As Long = 0

        ' The company code is taken from the note header view and is then used to look up that
        ' company's NR_CODIGO_PRODUTO_NFE.
        empresaProdutoContador = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, "", "CD_EMPRESA", "SEL_NFE_OUTRAS_NOTAS_CABECALHO", "CD_NOTA = " + codigoLancamento, "", "")
        ' This single value is written as the same constant into every product row inserted below.
        ' That insert also cuts DS_MATERIAL to 120 characters and stores the item discount plus
        ' the apportioned discount, for example 5.00 + 2.50 = 7.50.
        contador = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod().Name, "", "NR_CODIGO_PRODUTO_NFE", "TBL_EMPRESAS", "CD_EMPRESA = " & empresaProdutoContador, "", "")

        '  DANFE_PRODUTOS_SERVICOS
        CnBanco.Execute("INSERT INTO DBO.TMP_NFE_DANFE_PRODUTOS_SERVICOS(CD_USUARIO,         CD_LANCAMENTO, CD_MATERIAL, CD_IDENTIFICACAO,     NR_CODIGO_PRODUTO_NFE, CD_CME, CD_NCM,      DS_ENDERECO_ENTREGA_EMBALAGEM,      DS_SITTRIBUTARIA, DS_CFOP, DS_NATUREZA, DS_MATERIAL,                    DS_UNIDADE, DS_INFO_ADICIONAL_NFE, NR_QUANTIDADE, VL_UNITARIO, VL_ROYALTIE, AL_ROYALTIE, VL_TOTAL, VL_BASE_ICMS, VL_ICMS, VL_IPI, AL_ICMS, AL_IPI, VL_DESCONTO_ITEM,                       VL_BASE_ICMS_SUBST, Vl_ICMS_SUBST) SELECT " & Codigo_Usuario & ", CD_LANCAMENTO, CD_MATERIAL, CD_IDENTIFICACAO, " & contador & ", CD_CME, CD_NCM, '" & Replace(enderecoEntregaEmbalagem, "'", "''") & "', DS_SITTRIBUTARIA, DS_CFOP, DS_NATUREZA, SUBSTRING(DS_MATERIAL, 1, 120), DS_UNIDADE, DS_INFO_ADICIONAL_NFE, NR_QUANTIDADE, VL_UNITARIO, VL_ROYALTIE, AL_ROYALTIE, VL_TOTAL, VL_BASE_ICMS, VL_ICMS, VL_IPI, AL_ICMS, AL_IPI, (VL_DESCONTO_ITEM + VL_DESCONTO_RATEADO), VL_BASE_ICMS_SUBST, Vl_ICMS_SUBST FROM SRE_NFE_OUTRAS_NOTAS_DANFE_PRODUTOS WHERE (CD_LANCAMENTO = " + codigoLancamento + ")")

        'DANFE_PARCELAS
        CnBanco.Execute("INSERT INTO DBO.TMP_NFE_DANFE_PARCELAS(CD_LANCAMENTO, CD_USUARIO,             VL_PARCELA, NR_PARCELA, DT_VENCIMENTO, NR_PARCELAS,     NR_DOCUMENTO) SELECT 				                CD_NOTA,       " & Codigo_Usuario & ", VL_PARCELA, NR_PARCELA, DT_VENCIMENTO, NR_PARCELAS, " & IIf(Trim(CodigoNumeroDocumento) = "", "0", CodigoNumeroDocumento) & " FROM DBO.SEL_NOTAS_EMITIDAS_PARCELAS WHERE (CD_NOTA =" & codigoLancamento & ") AND (X_DETALHAR_PARCELAS_XML_NFE = 1)")

        'DANFE_DEPENDENTES
        CnBanco.Execute("INSERT INTO DBO.TMP_NFE_DANFE_DEPENDENTES(CD_LANCAMENTO,     CD_USUARIO,         DS_NOME, NR_CPF, DT_NASCIMENTO, CD_ENTIDADE) SELECT 				                   CD_NOTA,       " & Codigo_Usuario & ", DS_NOME, NR_CPF, DT_NASCIMENTO, CD_ENTIDADE FROM DBO.SEL_NFE_OUTRAS_NOTAS_DEPENDENTES WHERE (CD_NOTA =" & codigoLancamento & ")")

        'DANFE_MENSAGENS_PADRAO
        CnBanco.Execute("INSERT INTO DBO.TMP_NFE_DANFE_MENSAGENS_PADRAO(CD_USUARIO, CD_LANCAMENTO, DS_MENSAGEM) SELECT 				                    " & Codigo_Usuario & ", CD_NOTA,       DS_MENSAGEM FROM DBO.TBL_NOTAS_EMITIDAS_MENSAGENS WHERE (CD_NOTA = " & codigoLancamento & ")")
    End Sub

    ''' <summary>
    ''' Returns a SELECT with one row per item of the billing note. The current user code,
    ''' codigoProduto and the escaped address are placed in it as constants, so every row carries
    ''' the same values in those columns. The StringBuilder size only sets its starting capacity.
    ''' </summary>
    Private Function ObterSqlNfeFaturamentoDanfeProduto(codigoLancamento As String, codigoProduto As String, descricaoEnderecoEntregaEmbalagem As String, empresaDoSimples As Integer) As String
        Dim sql As New StringBuilder(3937)

        sql.AppendLine(String.Format("SELECT {0}", Codigo_Usuario))
        sql.AppendLine("     , TBL_NOTAS_FATURAMENTO_ITENS.CD_LANCAMENTO")
        sql.AppendLine("     , TBL_NOTAS_FATURAMENTO_ITENS.CD_ITEM")
        sql.AppendLine("     , TBL_NOTAS_FATURAMENTO_ITENS.CD_MATERIAL")
        sql.AppendLine("     , CD_IDENTIFICACAO")
        ' Uses the supplier's code for the material, taking the most recent by DT_CADASTRO where
        ' the supplier is the note's client. If there is none, the company's own material code is
        ' used.
        sql.AppendLine("     , ISNULL((SELECT TOP 1 CD_MATERIAL_FORNECEDOR FROM TBL_MATERIAIS_FORNECEDOR WHERE CD_MATERIAL = TBL_NOTAS_FATURAMENTO_ITENS.CD_MATERIAL")
        sql.AppendLine("      AND CD_FORNECEDOR = TBL_NOTAS_FATURAMENTO.CD_CLIENTE ORDER BY DT_CADASTRO DESC), TBL_NOTAS_FATURAMENTO_ITENS.CD_MATERIAL) AS CD_MATERIAL_FORNECEDOR")
        ' Inserted without quotes, so the caller must pass a valid SQL literal.
        sql.AppendLine(String.Format("    , {0}      ", codigoProduto))
        sql.AppendLine("     , TBL_NOTAS_FATURAMENTO_ITENS.CD_CME")
        sql.AppendLine("     , CD_NCM")
        ' Doubling quotes keeps the literal intact, for example D'Ouro becomes 'D''Ouro'.
        sql.AppendLine(String.Format("    , '{0}' ", Replace(descricaoEnderecoEntregaEmbalagem, "'", "''")))
        ' Only when empresaDoSimples is 3 is the material's origin put in front of the tax
        ' situation code. For example, origin 0 and situation "00" give "000". For any other value
        ' the code is left as stored.
        sql.AppendLine(String.Format("    , {0} TBL_NOTAS_FATURAMENTO_ITENS.DS_SITTRIBUTARIA ", If(empresaDoSimples = 3, "CAST(dbo.TBL_MATERIAIS.CD_ORIGEM AS CHAR(1)) + ", "")))
        sql.AppendLine("     , DS_CFOP ")
        sql.AppendLine("     , DS_NATUREZA ")
        sql.AppendLine("     , SUBSTRING(TBL_NOTAS_FATURAMENTO_ITENS.DS_MATERIAL, 1, 120)")
        sql.AppendLine("     , DS_UNIDADE")
        sql.AppendLine("     , DS_INFO_ADICIONAL_NFE")
        sql.AppendLine("     , TBL_NOTAS_FATURAMENTO_ITENS.NR_QUANTIDADE")
        sql.AppendLine("     , VL_UNITARIO")
        sql.AppendLine("     , TBL_NOTAS_FATURAMENTO_ITENS.VL_TOTAL")
        ' Each ICMS, ICMS-ST and IPI figure is the stored value plus its adjustment column. For
        ' example, a base of 100.00 with an adjustment of -5.00 gives 95.00.
        sql.AppendLine("     , TBL_NOTAS_FATURAMENTO_ITENS.VL_BASE_ICMS + dbo.TBL_NOTAS_FATURAMENTO_ITENS.VL_AJUSTE_BASE_ICMS AS VL_BASE_ICMS")
        sql.AppendLine("     , TBL_NOTAS_FATURAMENTO_ITENS.VL_ICMS + dbo.TBL_NOTAS_FATURAMENTO_ITENS.VL_AJUSTE_ICMS AS VL_ICMS")
        sql.AppendLine("     , TBL_NOTAS_FATURAMENTO_ITENS.VL_BASE_ICMS_SUBST + dbo.TBL_NOTAS_FATURAMENTO_ITENS.VL_AJUSTE_BASE_ICMS_SUBST AS VL_BASE_ICMS_SUBST")
        sql.AppendLine("     , TBL_NOTAS_FATURAMENTO_ITENS.VL_ICMS_SUBST + dbo.TBL_NOTAS_FATURAMENTO_ITENS.VL_AJUSTE_ICMS_SUBST AS VL_ICMS_SUBST")
        sql.AppendLine("     , TBL_NOTAS_FATURAMENTO_ITENS.Vl_IPI + dbo.TBL_NOTAS_FATURAMENTO_ITENS.VL_AJUSTE_IPI AS VL_IPI")
        sql.AppendLine("     , AL_ICMS")
        sql.AppendLine("     , TBL_NOTAS_FATURAMENTO_ITENS.AL_IPI")
        ' Each of the four rates is cast to two decimal places before the sum, so rounding happens
        ' per part. For example, 1.234 + 2.345 becomes 1.23 + 2.35 = 3.58. The tax amounts on the
        ' next line follow the same rule.
        sql.AppendLine("     , CAST(dbo.TBL_NOTAS_FATURAMENTO_ITENS.NR_ALIQUOTA_TRIBUTOS_NF AS DECIMAL(18, 2)) + CAST(dbo.TBL_NOTAS_FATURAMENTO_ITENS.NR_ALIQUOTA_TRIBUTOS_NF_FEDERAL AS DECIMAL(18, 2)) + CAST(dbo.TBL_NOTAS_FATURAMENTO_ITENS.NR_ALIQUOTA_TRIBUTOS_NF_ESTADUAL AS DECIMAL(18, 2)) + CAST(dbo.TBL_NOTAS_FATURAMENTO_ITENS.NR_ALIQUOTA_TRIBUTOS_NF_MUNICIPAL AS DECIMAL(18, 2)) AS NR_ALIQUOTA_TRIBUTOS_NF")
        sql.AppendLine("     , CAST(dbo.TBL_NOTAS_FATURAMENTO_ITENS.VL_TRIBUTOS_NF AS DECIMAL(18, 2)) + CAST(dbo.TBL_NOTAS_FATURAMENTO_ITENS.VL_TRIBUTOS_NF_FEDERAL AS DECIMAL(18, 2)) + CAST(dbo.TBL_NOTAS_FATURAMENTO_ITENS.VL_TRIBUTOS_NF_ESTADUAL AS DECIMAL(18, 2)) + CAST(dbo.TBL_NOTAS_FATURAMENTO_ITENS.VL_TRIBUTOS_NF_MUNICIPAL AS DECIMAL(18, 2)) AS VL_TRIBUTOS_NF")
        sql.AppendLine("     , NR_TIPO_OPERACAO")
        sql.AppendLine("     , DS_CHASSI")
        sql.AppendLine("     , NR_COR")
        sql.AppendLine("     , TBL_MATERIAIS_VEICULOS_NOVOS.DS_COR")
        ' The vehicle columns come from a LEFT JOIN, so materials that are not vehicles give
        ' NULLs. Only the columns wrapped in ISNULL default to 0. The others stay NULL.
        sql.AppendLine("     , ISNULL(NR_POTENCIA, 0)")
        sql.AppendLine("     , ISNULL(NR_CILINDRADAS, 0)")
        sql.AppendLine("     , ISNULL(dbo.TBL_MATERIAIS_VEICULOS_NOVOS.NR_PESO_LIQUIDO, 0) AS NR_PESO_LIQUIDO")
        sql.AppendLine("     , ISNULL(dbo.TBL_MATERIAIS_VEICULOS_NOVOS.NR_PESO_BRUTO, 0) AS NR_PESO_BRUTO")
        sql.AppendLine("     , NR_SERIE")
        sql.AppendLine("     , NR_TIPO_COMBUSTIVEL")
        sql.AppendLine("     , NR_MOTOR")
        sql.AppendLine("     , ISNULL(NR_CAPACIDADE_TRACAO, 0)")
        sql.AppendLine("     , NR_DISTANCIA_EIXOS")
        sql.AppendLine("     , NR_ANO_MODELO")
        sql.AppendLine("     , NR_ANO_FABRICACAO")
        sql.AppendLine("     , NR_TIPO_PINTURA")
        sql.AppendLine("     , NR_TIPO_VEICULO")
        sql.AppendLine("     , NR_ESPECIE_VEICULO")
        sql.AppendLine("     , NR_CONDICAO_CHASSI")
        sql.AppendLine("     , NR_CONDICAO_VEICULO")
        sql.AppendLine("     , NR_CODIGO_MARCA")
        sql.AppendLine("     , NR_CODIGO_COR")
        sql.AppendLine("     , NR_CAPACIDADE_LOTACAO")
        sql.AppendLine("     , DS_RESTRICAO")
        sql.AppendLine("     , ISNULL(X_VEICULOS_NOVOS_NFE,0)")
        sql.AppendLine("     , VL_DESCONTO_ITEM + VL_DESCONTO_RATEADO ")
        ' Items whose material, note or company has no match are dropped by the inner joins.
        ' Missing CME or vehicle rows keep the item. Only the first four tables are read with
        ' NOLOCK.
        sql.AppendLine("  FROM            dbo.TBL_NOTAS_FATURAMENTO_ITENS WITH (NOLOCK) ")
        sql.AppendLine("INNER JOIN dbo.TBL_MATERIAIS WITH (NOLOCK) ON dbo.TBL_NOTAS_FATURAMENTO_ITENS.CD_MATERIAL = dbo.TBL_MATERIAIS.CD_MATERIAL ")
        sql.AppendLine("INNER JOIN dbo.TBL_NOTAS_FATURAMENTO WITH (NOLOCK) ")
        sql.AppendLine("     ON dbo.TBL_NOTAS_FATURAMENTO_ITENS.CD_LANCAMENTO = dbo.TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO ")
        sql.AppendLine("INNER JOIN dbo.TBL_EMPRESAS WITH (NOLOCK) ")
        sql.AppendLine("     ON dbo.TBL_NOTAS_FATURAMENTO.CD_EMPRESA = dbo.TBL_EMPRESAS.CD_EMPRESA ")
        sql.AppendLine("LEFT OUTER JOIN dbo.TBL_CME ")
        sql.AppendLine("     ON dbo.TBL_NOTAS_FATURAMENTO_ITENS.CD_CME = dbo.TBL_CME.CD_CME ")
        sql.AppendLine("     AND dbo.TBL_NOTAS_FATURAMENTO.CD_EMPRESA = dbo.TBL_CME.CD_EMPRESA ")
        sql.AppendLine("LEFT OUTER JOIN dbo.TBL_MATERIAIS_VEICULOS_NOVOS ")
        sql.AppendLine("     ON dbo.TBL_MATERIAIS.CD_MATERIAL = dbo.TBL_MATERIAIS_VEICULOS_NOVOS.CD_MATERIAL")
        ' Limits the rows to the requested launch code, which is pasted in unquoted.
        sql.AppendLine(String.Format("WHERE TBL_NOTAS_FATURAMENTO_ITENS.CD_LANCAMENTO =  {0}", codigoLancamento))

        Return sql.ToString()
    End Function

#End Region

    ''' <summary>
    ''' Reads the items from the table named tabela plus "_ITENS", filtered by the column named in
    ''' filtro. An item is kept when its current tax situation code differs from the latest
    ''' DADO_NOVO logged for that material and company. Each kept item then gets a new log row. The
    ''' recordset is fully read and closed before any insert runs.
    ''' </summary>
    Public Sub GravarLogCSTNatureza(codigoLancamento As Integer, tabela As String, filtro As String)
        Dim rsItens As New Recordset
        Dim listaDadosParaLog As New List(Of ListaLogCstMaterial)

        Try
            rsItens.ActiveConnection = CnBanco
            rsItens.CursorLocation = CursorLocationEnum.adUseClient
            ' A client-side cursor is used so that RecordCount gives a real count before the loop
            ' starts.
            rsItens.Open(String.Format("SELECT CD_MATERIAL, DS_SITTRIBUTARIA FROM {0}_ITENS WHERE {1} = {2}", tabela, filtro, codigoLancamento), , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
            If rsItens.RecordCount > 0 Then

                Dim verifica As Integer = 0
                While Not rsItens.EOF

                    ' When a material has never been logged, the result is "". Any material with a
                    ' non-empty code is then logged, with an empty old value.
                    Dim dadoAntigo As String = retornarValorConsulta(Of String)(String.Format("SELECT TOP (1) DADO_NOVO FROM TBL_LOG_CST_NATUREZA WHERE CODIGO_MATERIAL = {0}  AND CODIGO_EMPRESA = {1} ORDER BY CD_ID DESC ", rsItens.Fields("CD_MATERIAL").Value, Codigo_Empresa), "", False)

                    verifica = 0
                    If dadoAntigo = rsItens.Fields("DS_SITTRIBUTARIA").Value Then
                        verifica = 1
                    End If

                    If verifica = 0 Then
                        Dim dados As New ListaLogCstMaterial
                        dados.codigoMaterial = rsItens.Fields("CD_MATERIAL").Value
                        dados.cst = rsItens.Fields("DS_SITTRIBUTARIA").Value

                        listaDadosParaLog.Add(dados)
                    End If

                    rsItens.MoveNext()
                End While
            End If
            rsItens.Close()
            rsItens = Nothing

            ' The latest value is read again right before each insert. If a material appears twice
            ' in the items, the second insert sees the row just written, so its DADO_ANTIGO equals
            ' its DADO_NOVO.
            If listaDadosParaLog.Count > 0 Then

                For Each itemLista In listaDadosParaLog

                    Dim ultimoCstMaterial = retornarValorConsulta(Of String)(String.Format("SELECT TOP 1 DADO_NOVO FROM TBL_LOG_CST_NATUREZA WHERE CODIGO_MATERIAL = {0} AND CODIGO_EMPRESA = {1} ORDER BY CD_ID DESC", itemLista.codigoMaterial, Codigo_Empresa), "", False)

                    Dim logCst As New StringBuilder
                    logCst.AppendLine("INSERT INTO TBL_LOG_CST_NATUREZA (DATA_ALTERACAO, DADO_ANTIGO, DADO_NOVO, CODIGO_MATERIAL, CODIGO_EMPRESA) VALUES (")
                    logCst.AppendLine(String.Format("                                 GETDATE(),      '{0}', '{1}', {2}, {3})", Replace(ultimoCstMaterial, "'", "''"), Replace(itemLista.cst, "'", "''"), itemLista.codigoMaterial, Codigo_Empresa))

                    CnBanco.Execute(logCst.ToString)
                Next
            End If
        Catch ex As Exception
            ' The error is reported with the method name and is not rethrown. Log rows written
            ' before the failure remain, and the caller carries on.
            Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, vbNewLine, System.Reflection.MethodBase.GetCurrentMethod().Name), "", Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads only the five named branch columns into the global ConfiguracaoFilial. If the call
    ''' fails, the earlier value is kept and the error is reported.
    ''' </summary>
    Public Sub ObterConfiguracoesFilial()
        Try
            ConfiguracaoFilial = New Mivorio.Empresarial.Servico.EmpresaFilial().Buscar(Codigo_Empresa, Codigo_Filial, "NR_CASAS_DECIMAIS_VALOR_UNITARIO, NR_CASAS_DECIMAIS_QUANTIDADES, X_VALIDAR_LICENCA_POLICIA_FEDERAL_ENTIDADE, X_HABILITAR_PERSONALIZACAO_MENU, X_VALIDAR_LICENCA_EXERCITO_ENTIDADE")
        Catch ex As Exception
            Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, vbNewLine, System.Reflection.MethodBase.GetCurrentMethod().Name), "", Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the current user's permissions for the given form into the global PermissoesUsuario.
    ''' When nothing is found, a new object with altering, deleting and including turned off is used
    ''' instead.
    ''' </summary>
    Public Sub ObterPermissoesUsuario(nomeFormulario As String)
        Try
            PermissoesUsuario = New Mivorio.Empresarial.Servico.Usuario().BuscarPermissaoAcessoUsuario(Codigo_Usuario, Codigo_Empresa, Codigo_Filial, nomeFormulario)

            If PermissoesUsuario Is Nothing Then
                PermissoesUsuario = New Mivorio.Empresarial.Dominio.ObjetosDeValor.PermissaoUsuario()
                PermissoesUsuario.xAlterar = False
                PermissoesUsuario.xExcluir = False
                PermissoesUsuario.xIncluir = False
            End If

            ' The user code and the admin flag are set whether the permissions were found or
            ' defaulted. The admin flag is checked for the user alone, not for the form.
            PermissoesUsuario.codigoUsuario = Codigo_Usuario

            Dim usuarioServico As New Mivorio.Empresarial.Servico.Usuario()
            PermissoesUsuario.xAdmin = usuarioServico.VerificaUsuarioAdmin(Codigo_Usuario)
        Catch ex As Exception
            Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, vbNewLine, System.Reflection.MethodBase.GetCurrentMethod().Name), "", Nothing)
        End Try
    End Sub

End Module
