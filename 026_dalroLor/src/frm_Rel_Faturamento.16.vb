' Prepares two faturamento reports on this form: a Redução Z mirror and invoice items with serial
' numbers. Each routine first checks the date period through the main form's ErrorProvider and
' stops while any field is flagged. It then builds a SQL WHERE filter from the date selector and
' the code-list fields, each list cleaned by Somente_Codigos. It deletes the current user's rows
' from a shared temporary table and refills them with INSERT ... SELECT from a view. Relatorio is
' called only when rows exist for that user. The status bar and the loading indicator are updated
' around each stage.
#Region " Imports "

Imports System
Imports ADODB
Imports System.Drawing.Printing
Imports System.Reflection

Imports CrystalDecisions.[Shared]
Imports CrystalDecisions.CrystalReports.Engine
Imports Mivorio.FormBase

Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.Entities.Cupom
Imports Mivorio.Empresarial.Repositorio
Imports dalroLor.Relatorios_Faturamento
Imports dalroLor.Relatorios_Similares
Imports Mivorio.Empresarial.Entities.Utilitarios
Imports Mivorio.Empresarial.Repositorio.Utilitarios
Imports Mivorio.Empresarial.Design.Views.Relatorios.RelatorioFaturamento


#End Region

Partial Public Class frm_Rel_Faturamento
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Mantém apenas dígitos, espaços e separadores ";" de uma lista de códigos.
    ''' </summary>
    Private Shared Function Somente_Codigos(ByVal Valor As String) As String
        ' Nothing becomes an empty string. Otherwise only digits, semicolons and spaces are kept,
        ' so "1; 2x5" becomes "1; 25". Callers then replace each ";" with an OR of the same column
        ' to build a list of alternatives.
        If Valor Is Nothing Then Return ""
        ' The comparison is on Char values, so only the ASCII digits 0 to 9 pass, not other
        ' Unicode digit characters.
        Return New String(Valor.Where(Function(C) (C >= "0"c AndAlso C <= "9"c) OrElse C = ";"c OrElse C = " "c).ToArray())
    End Function

    ''' <summary>
    ''' Exibe o Espelho das Reduções Z.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Reducao_Z_Espelho()

        ' Any exception from validation, the SQL commands or Relatorio falls to the Catch below.
        ' There it is passed to Trata_Erros together with this method's name.
        Try

            ' The status text is set before each slow stage. DoEvents lets the status bar repaint,
            ' because the database calls that follow block the UI thread.
            frm_Principal.st_Status.Text = "Aguarde... Definindo Filtros."
            System.Windows.Forms.Application.DoEvents()

            'Do Provider
            If Not IsDate(txt_DtInicial.Text) Then Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Informe a Data Inicial.", ErrorIconAlignment.MiddleLeft)
            ' Provider_Erro only flags the control. It does not stop the routine; the
            ' Verifica_ErrorProvider check below decides whether to continue.
            If Not IsDate(txt_DtFinal.Text) Then Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "Informe a Data Final.", ErrorIconAlignment.MiddleLeft)

            ' CDate runs only after both texts pass IsDate, so the comparison cannot throw on bad
            ' text. And evaluates both sides, but IsDate has no side effects.
            If IsDate(txt_DtInicial.Text) And IsDate(txt_DtFinal.Text) Then
                If CDate(txt_DtFinal.Text) < CDate(txt_DtInicial.Text) Then
                    ' A reversed range is reported on the initial date field, not the final one.
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Data Final inferior a Data Inicial.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' When any flag remains on the form, the user is warned and focus is sent back. The
            ' exit comes before Loading_Inicia, so no loading indicator is left open.
            If Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Procedures.Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)

                Exit Sub
            End If

            ' Paired with Loading_Fim after the insert. The Catch does not call Loading_Fim.
            Procedures.Loading_Inicia(False)

            'Define o Filtros
            Dim ST_Filtro As String = ""

            ' The seed clause lets every later clause start with " AND". It also drops rows whose
            ' CD_LANCAMENTO is zero or negative.
            ST_Filtro = "(CD_LANCAMENTO > 0)"

            ' Index 0 filters on the Redução Z date. Every other index, including -1 when nothing
            ' is selected, filters on the movement date.
            Select Case cmb_Data_Filtrar.SelectedIndex

                Case 0 'Data da Redução Z.

                    ' Both bounds are rewritten as yyyy-MM-dd, so the literal does not depend on
                    ' the user's regional date format. BETWEEN includes both ends.
                    ST_Filtro = ST_Filtro & " AND (DT_REDUCAO_Z BETWEEN " & _
                                            "CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND " & _
                                            "CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
                Case Else 'Data de Movimento.

                    ST_Filtro = ST_Filtro & " AND (DT_MOVIMENTO BETWEEN " & _
                                            "CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND " & _
                                            "CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            End Select

            'Empresa
            If Trim(ed_Empresa.Text) <> "" Then
                ' Example: ed_Empresa "1;5" gives " AND (CD_EMPRESA = 1 OR CD_EMPRESA = 5)". The
                ' outer parentheses keep the OR group from mixing with the surrounding ANDs.
                ST_Filtro = ST_Filtro & " AND (CD_EMPRESA = " & Replace(Somente_Codigos(ed_Empresa.Text), ";", " OR CD_EMPRESA = ") & ")"
            End If

            'Filial
            If Trim(ed_Filial.Text) <> "" Then
                ' The same list-to-OR expansion is used for filiais.
                ST_Filtro = ST_Filtro & " AND (CD_FILIAL = " & Replace(Somente_Codigos(ed_Filial.Text), ";", " OR CD_FILIAL = ") & ")"
            End If

            'Impressora
            If Trim(txt_Impressora.Text) <> "" Then
                ' Printer codes follow the same pattern.
                ST_Filtro = ST_Filtro & " AND (CD_IMPRESSORA = " & Replace(Somente_Codigos(txt_Impressora.Text), ";", " OR CD_IMPRESSORA = ") & ")"
            End If

            'Limpa a tabela temporária

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            System.Windows.Forms.Application.DoEvents()
            ' TMP_PDV_REDUCAO_Z holds rows for several users, told apart by CD_USUARIO, so only
            ' this user's rows are removed. This delete must come before the insert, or rows from
            ' the previous run would appear in the report again.
            CnBanco.Execute("DELETE FROM DBO.TMP_PDV_REDUCAO_Z WHERE (CD_USUARIO = " & Codigo_Usuario & ")")

            'Carrega Dados das Reduções Z
            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Produtos."
            System.Windows.Forms.Application.DoEvents()

            ' The target and source column lists match position by position. The first selected
            ' value is the constant Codigo_Usuario, which tags every copied row for this user. The
            ' rest are copied under the same names from SEL_PDV_REDUCAO_Z, filtered by ST_Filtro.
            CnBanco.Execute("INSERT INTO dbo.TMP_PDV_REDUCAO_Z(CD_USUARIO,          CD_LANCAMENTO, CD_EMPRESA, CD_FILIAL, CD_IMPRESSORA, DT_MOVIMENTO, DT_REDUCAO_Z, HR_REDUCAO_Z, NR_DOCUMENTO_INICIAL, NR_DOCUMENTO_FINAL, NR_CONTADOR_REDUCAO_Z, NR_CONTADOR_REINICIO, NR_CONTADOR_ORDEM_OPERACAO, VL_TOTAL_BRUTO, VL_TOTAL_GERAL, VL_TOTAL_CANCELADO, VL_TOTAL_DESCONTO, VL_VENDA_LIQUIDA, VL_ICMS_SUBSTITUICAO_TRIBUTARIA, VL_ICMS_ISENTO, VL_ICMS_NAO_INCIDENCIA, VL_ICMS_CANCELADO, VL_ICMS_DESCONTO, VL_ICMS_ACRESCIMO, VL_ISSQN_SUBSTITUICAO_TRIBUTARIA, VL_ISSQN_CANCELADO, VL_ISSQN_DESCONTO, VL_ISSQN_ACRESCIMO, VL_ISSQN_ISENTO, VL_ISSQN_NAO_ICIDENCIA, VL_TOTAL_OPERACAO_NAO_FISCAIS, VL_TOTAL_OPERACAO_NAO_FISCAIS_CANCELADAS, VL_TOTAL_OPERACAO_NAO_FISCAIS_DESCONTOS, VL_TOTAL_OPERACAO_NAO_FISCAIS_ACRESCIMOS, VL_TOTAL_OPERACAO_NAO_FISCAIS_IOF, DS_OBS, NR_SERIE, VL_TOTAL_ISSQN, NR_CONTADOR_FITA_DETALHE, NR_CONTADOR_CREDITO_DEBITO, NR_CONTADOR_RELATORIO_GERENCIAL, NR_CONTADOR_OPERACAO_NAO_FISCAL_CANCELADAS, NR_CONTADOR_CUPOM_FISCAL_CANCELADO, NR_CONTADOR_CUPOM_NAO_FISCAL, NR_CONTADOR_CUPOM_FISCAL) " & _
                            "SELECT" & vbTab & vbTab & vbTab & vbTab & vbTab & "       " & Codigo_Usuario & " , CD_LANCAMENTO, CD_EMPRESA, CD_FILIAL, CD_IMPRESSORA, DT_MOVIMENTO, DT_REDUCAO_Z, HR_REDUCAO_Z, NR_DOCUMENTO_INICIAL, NR_DOCUMENTO_FINAL, NR_CONTADOR_REDUCAO_Z, NR_CONTADOR_REINICIO, NR_CONTADOR_ORDEM_OPERACAO, VL_TOTAL_BRUTO, VL_TOTAL_GERAL, VL_TOTAL_CANCELADO, VL_TOTAL_DESCONTO, VL_VENDA_LIQUIDA, VL_ICMS_SUBSTITUICAO_TRIBUTARIA, VL_ICMS_ISENTO, VL_ICMS_NAO_INCIDENCIA, VL_ICMS_CANCELADO, VL_ICMS_DESCONTO, VL_ICMS_ACRESCIMO, VL_ISSQN_SUBSTITUICAO_TRIBUTARIA, VL_ISSQN_CANCELADO, VL_ISSQN_DESCONTO, VL_ISSQN_ACRESCIMO, VL_ISSQN_ISENTO, VL_ISSQN_NAO_ICIDENCIA, VL_TOTAL_OPERACAO_NAO_FISCAIS, VL_TOTAL_OPERACAO_NAO_FISCAIS_CANCELADAS, VL_TOTAL_OPERACAO_NAO_FISCAIS_DESCONTOS, VL_TOTAL_OPERACAO_NAO_FISCAIS_ACRESCIMOS, VL_TOTAL_OPERACAO_NAO_FISCAIS_IOF, DS_OBS, NR_SERIE, VL_TOTAL_ISSQN, NR_CONTADOR_FITA_DETALHE, NR_CONTADOR_CREDITO_DEBITO, NR_CONTADOR_RELATORIO_GERENCIAL, NR_CONTADOR_OPERACAO_NAO_FISCAL_CANCELADAS, NR_CONTADOR_CUPOM_FISCAL_CANCELADO, NR_CONTADOR_CUPOM_NAO_FISCAL, NR_CONTADOR_CUPOM_FISCAL " & _
                            "FROM DBO.SEL_PDV_REDUCAO_Z WHERE (" & ST_Filtro & ")")

            ST_Filtro = String.Empty

            ' The indicator is closed before the empty-result check, so it also closes when the
            ' routine leaves early.
            Procedures.Loading_Fim(False)

            ' When the user has no rows, the routine returns without calling Relatorio. The status
            ' bar then keeps the last "Aguarde" text instead of "Pronto.".
            If Funcoes.Busca_RecordCount("TMP_PDV_REDUCAO_Z", "CD_USUARIO = " & Codigo_Usuario) = False Then Exit Sub

            'Imprime Relatório.
            Relatorio()

            ' Reached only after Relatorio has returned.
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            'Erro na aplicação.
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Exibe as Notas de Faturamento por Números de Série
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Faturamento_Numero_Series()

        ' Uses the same validate, filter, clear, fill and report sequence as Reducao_Z_Espelho. It
        ' adds status and many more code-list filters, and its insert text is produced by
        ' Procedures.RetornarSqlFiltroMultiplasFormasPagamentoFaturamento.
        Try

            frm_Principal.st_Status.Text = "Aguarde... Definindo Filtros."
            System.Windows.Forms.Application.DoEvents()

            'Do Provider
            If Not IsDate(txt_DtInicial.Text) Then Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Informe a Data Inicial.", ErrorIconAlignment.MiddleLeft)
            If Not IsDate(txt_DtFinal.Text) Then Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "Informe a Data Final.", ErrorIconAlignment.MiddleLeft)

            If IsDate(txt_DtInicial.Text) And IsDate(txt_DtFinal.Text) Then
                If CDate(txt_DtFinal.Text) < CDate(txt_DtInicial.Text) Then
                    Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Data Final inferior a Data Inicial.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            If Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Procedures.Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)

                Exit Sub
            End If

            ' Paired with Loading_Fim after the insert, as in the Redução Z routine.
            Procedures.Loading_Inicia(False)

            'Define o Filtros
            Dim ST_Filtro As String = ""
            ' Collects the service clause on its own, with a leading " And ". It is cleared after
            ' the insert together with ST_Filtro.
            Dim ST_Filtro_Servicos As String = ""

            ' The seed clause means each appended clause can begin with AND.
            ST_Filtro = "(CD_LANCAMENTO > 0)"

            ' The text must equal "Notas Canceladas" exactly to select CD_STATUS 4. Any other
            ' report text, including an empty one, selects CD_STATUS 2.
            Select Case cmb_Relatorio.Text
                Case "Notas Canceladas"
                    ST_Filtro = ST_Filtro & "  AND (CD_STATUS = 4)"
                Case Else
                    ST_Filtro = ST_Filtro & "  AND (CD_STATUS = 2)"
            End Select

            ' Indexes 0 and 1 both filter DT_EMISSAO, and 2 filters DT_COMPETENCIA. Any other
            ' index adds no period clause, so the validated dates then do not restrict the rows.
            Select Case cmb_Data_Filtrar.SelectedIndex

                Case 0 'Data de Emissão.

                    ST_Filtro = ST_Filtro & " AND (DT_EMISSAO BETWEEN " & _
                                            "CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND " & _
                                            "CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
                Case 1 'Data de Emissão.

                    ST_Filtro = ST_Filtro & " AND (DT_EMISSAO BETWEEN " & _
                                               "CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND " & _
                                               "CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
                Case 2 'Data de Competência.

                    ST_Filtro = ST_Filtro & " AND (DT_COMPETENCIA BETWEEN " & _
                                          "CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND " & _
                                          "CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            End Select

            'Empresa
            If Trim(ed_Empresa.Text) <> "" Then
                ' Each optional filter below is appended only when its field has non-blank text.
                ' All of them are ANDed onto the same filter.
                ST_Filtro = ST_Filtro & " AND (CD_EMPRESA = " & Replace(Somente_Codigos(ed_Empresa.Text), ";", " OR CD_EMPRESA = ") & ")"
            End If

            'Filial
            If Trim(ed_Filial.Text) <> "" Then
                ST_Filtro = ST_Filtro & " AND (CD_FILIAL = " & Replace(Somente_Codigos(ed_Filial.Text), ";", " OR CD_FILIAL = ") & ")"
            End If

            'Cliente
            If Trim(txt_Entidade.Text) <> "" Then
                ' Example: txt_Entidade "10;20" gives " AND (CD_CLIENTE = 10 OR CD_CLIENTE = 20)".
                ST_Filtro = ST_Filtro & " AND (CD_CLIENTE = " & Replace(Somente_Codigos(txt_Entidade.Text), ";", " OR CD_CLIENTE = ") & ")"
            End If

            'Cidade
            If Trim(txt_Cidade.Text) <> "" Then
                ST_Filtro = ST_Filtro & " AND (CD_CIDADE = " & Replace(Somente_Codigos(txt_Cidade.Text), ";", " OR CD_CIDADE = ") & ")"
            End If

            'Carteira
            If Trim(txt_Carteira.Text) <> "" Then
                ST_Filtro = ST_Filtro & " AND (CD_CARTEIRA = " & Replace(Somente_Codigos(txt_Carteira.Text), ";", " OR CD_CARTEIRA = ") & ")"
            End If

            'Forma de Pagamento
            If Trim(txt_FrPagto.Text) <> "" Then
                ST_Filtro = ST_Filtro & " AND (CD_FORMA_PAGAMENTO = " & Replace(Somente_Codigos(txt_FrPagto.Text), ";", " OR CD_FORMA_PAGAMENTO = ") & ")"
            End If

            'Transportadora
            If Trim(txt_Transportador.Text) <> "" Then
                ST_Filtro = ST_Filtro & " AND (CD_TRANSPORTADOR = " & Replace(Somente_Codigos(txt_Transportador.Text), ";", " OR CD_TRANSPORTADOR = ") & ")"
            End If

            'Vendedor
            If Trim(txt_Vendedor.Text) <> "" Then
                ST_Filtro = ST_Filtro & " AND (CD_VENDEDOR = " & Replace(Somente_Codigos(txt_Vendedor.Text), ";", " OR CD_VENDEDOR = ") & ")"
            End If

            'Região
            If Trim(txt_Regiao.Text) <> "" Then
                ST_Filtro = ST_Filtro & " AND (CD_REGIAO = " & Replace(Somente_Codigos(txt_Regiao.Text), ";", " OR CD_REGIAO = ") & ")"
            End If

            'SubGrupo
            If Trim(txt_SubGrupo.Text) <> "" Then
                ST_Filtro = ST_Filtro & " AND (CD_SUBGRUPO = " & Replace(Somente_Codigos(txt_SubGrupo.Text), ";", " OR CD_SUBGRUPO = ") & ")"
            End If

            'Grupo
            If Trim(txt_Grupo.Text) <> "" Then
                ST_Filtro = ST_Filtro & " AND (CD_GRUPO = " & Replace(Somente_Codigos(txt_Grupo.Text), ";", " OR CD_GRUPO = ") & ")"
            End If

            'Marca
            If Trim(txt_Marca.Text) <> "" Then
                ST_Filtro = ST_Filtro & " AND (CD_MARCA = " & Replace(Somente_Codigos(txt_Marca.Text), ";", " OR CD_MARCA = ") & ")"
            End If

            'Produtos
            If Trim(txt_Produto.Text) <> "" Then
                ST_Filtro = ST_Filtro & " AND (CD_MATERIAL = " & Replace(Somente_Codigos(txt_Produto.Text), ";", " OR CD_MATERIAL = ") & ")"
            End If

            'Serviços
            If Trim(txt_Servico.Text) <> "" Then
                ' The interpolated string yields the same clause shape as the concatenated ones
                ' around it.
                ST_Filtro = ST_Filtro & $" AND (CD_SERVICO = {Replace(Somente_Codigos(txt_Servico.Text), ";", " OR CD_SERVICO = ")})"


                ' Built from the same cleaned service list as the clause just added to ST_Filtro.
                ST_Filtro_Servicos = ST_Filtro_Servicos & " And (CD_SERVICO = " & Replace(Somente_Codigos(txt_Servico.Text), ";", " Or CD_SERVICO = ") & ")"
            End If

            'Grupo Entidade
            If Trim(txt_Grupo_Entidade.Text) <> "" Then
                ' SQL keywords are case-insensitive, so "And" and "Or" here act exactly like the
                ' uppercase forms above.
                ST_Filtro = ST_Filtro & " And (CD_GRUPO_ENTIDADE = " & Replace(Somente_Codigos(txt_Grupo_Entidade.Text), ";", " Or CD_GRUPO_ENTIDADE = ") & ")"
            End If

            'Localizações
            If Trim(txt_Localizacao_Estoque_Cadastro.Text) <> "" Then
                ST_Filtro = ST_Filtro & " And (CD_LOCALIZACAO_ESTOQUE_CADASTRO = " & Replace(Somente_Codigos(txt_Localizacao_Estoque_Cadastro.Text), ";", " Or CD_LOCALIZACAO_ESTOQUE_CADASTRO = ") & ")"
            End If

            If Trim(txt_Veiculo.Text) <> "" Then
                ' Vehicle codes use the same expansion, with no separate comment heading.
                ST_Filtro = ST_Filtro & " And (CD_VEICULO = " & Replace(Somente_Codigos(txt_Veiculo.Text), ";", " Or CD_VEICULO = ") & ")"
            End If

            'Limpa a tabela temporária

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            System.Windows.Forms.Application.DoEvents()
            ' Clears only this user's rows in TMP_FATURAMENTO, so a new run never mixes with the
            ' previous one.
            CnBanco.Execute("DELETE FROM DBO.TMP_FATURAMENTO WHERE (CD_USUARIO = " & Codigo_Usuario & ")")

            'Carrega Dados de Produtos
            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Notas de Faturamento."
            System.Windows.Forms.Application.DoEvents()

            ' The INSERT column list and the SELECT are passed separately, along with the layout
            ' text, the source view, a payment-forms table and the key CD_LANCAMENTO. The string
            ' the helper returns is what runs. Columns pair by position: NR_DOCUMENTO fills both
            ' NR_DOCUMENTO and NR_CUPOM_FISCAL, and DT_SAIDA fills DT_ENTREGA. NR_QUANTIDADE times
            ' NR_INDICE fills NR_QUANTIDADE_PESO, so 3 units with index 2.5 store 7.5.
            CnBanco.Execute(Procedures.RetornarSqlFiltroMultiplasFormasPagamentoFaturamento(cmb_Layout.Text, "INSERT INTO DBO.TMP_FATURAMENTO(CD_USUARIO,          CD_STATUS, DS_STATUS, DS_SITTRIBUTARIA, CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_VEICULO, CD_MATERIAL, DS_SUBGRUPO, DS_GRUPO, CD_CME, CD_FORNECEDOR_MATERIAL, CD_CLIENTE, CD_VENDEDOR, CD_TRANSPORTADOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, DS_MATERIAL, DS_UNIDADE, DS_CFOP, DS_NATUREZA_OPERACAO, DT_EMISSAO, DT_ENTREGA, NR_DOCUMENTO, NR_CUPOM_FISCAL, NR_QUANTIDADE, NR_QUANTIDADE_PESO,        NR_PLACA, VL_UNITARIO, VL_TOTAL_PRODUTOS, VL_ULTIMA_COMPRA, VL_CUSTO_MEDIO, VL_CUSTO_REPOSICAO, VL_COMISSAO, PR_COMISSAO, VL_BASE_ICMS, VL_ICMS, VL_ICMS_SUBSTITUICAO, VL_PIS, VL_COFINS, VL_FRETE, VL_SEGURO, VL_OUTRAS, AL_ICMS, AL_IPI, VL_IPI, NR_ORDEM_COMPRA, VL_DESCONTO,         VL_DESCONTO_ITEM, DS_NR_SERIE, NR_QUANTIDADE_SERIE, VL_FCP_ST) ", _
                  $"Select {Codigo_Usuario}, CD_STATUS, DS_STATUS, DS_SITTRIBUTARIA, CD_LANCAMENTO, CD_ITEM, CD_EMPRESA, CD_FILIAL, CD_VEICULO, CD_MATERIAL, DS_SUBGRUPO, DS_GRUPO, CD_CME, CD_FORNECEDOR_MATERIAL, CD_CLIENTE, CD_VENDEDOR, CD_TRANSPORTADOR, CD_CARTEIRA, CD_FORMA_PAGAMENTO, DS_MATERIAL, DS_UNIDADE, DS_CFOP, DS_NATUREZA, 	     DT_EMISSAO, DT_SAIDA,   NR_DOCUMENTO, NR_DOCUMENTO,    NR_QUANTIDADE, NR_QUANTIDADE * NR_INDICE, NR_PLACA, VL_UNITARIO, VL_TOTAL, 	        VL_ULTIMA_COMPRA, VL_CUSTO_MEDIO, VL_CUSTO_REPOSICAO, VL_COMISSAO, PR_COMISSAO, VL_BASE_ICMS, VL_ICMS, VL_ICMS_SUBST, 	     VL_PIS, VL_COFINS, VL_FRETE, VL_SEGURO, VL_OUTRAS, AL_ICMS, AL_IPI, VL_IPI, NR_ORDEM_COMPRA, VL_DESCONTO_RATEADO, VL_DESCONTO_ITEM, DS_NR_SERIE, NR_QUANTIDADE_SERIE, VL_FCP_ST FROM DBO.SRE_REL_FATURAMENTO_NUMEROS_SERIES WHERE ({ST_Filtro})",
                    "SRE_REL_FATURAMENTO_NUMEROS_SERIES",
                    "TBL_NOTAS_FATURAMENTO_FORMAS_PAGAMENTO", "CD_LANCAMENTO"))

            ST_Filtro = String.Empty
            ST_Filtro_Servicos = String.Empty

            Procedures.Loading_Fim(False)

            ' Returns without a report when the insert produced no rows for this user.
            If Funcoes.Busca_RecordCount("TMP_FATURAMENTO", "CD_USUARIO = " & Codigo_Usuario) = False Then Exit Sub

            'Imprime Relatório.
            Relatorio()

            ' Set only after Relatorio completes without an exception.
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            'Erro na aplicação.
            Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza Do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
