' Invoicing helpers that query the database through ADODB recordsets on the shared connection
' cnBanco, show progress in the status bar of frm_Principal and pass exceptions to Trata_Erros
' instead of rethrowing them. Get_Classificacao_Entidade sets the shared flag Gera_Grupo_Difal_NFe
' in two stages: first from the entity's registration data and state, using
' ValidaUfEnderecoEntrega with the SQL from GerarSqlPesquisaUfEnderecoEntrega, then from the
' entity's classification row. Get_Grupo_Tributacao_ICMS_Destinatario loads the ICMS percentages
' for the server's year into Variaveis. The remaining routines offer delivery address selection,
' check a discount against brand limits, rewrite grid key presses and delete the records of an
' imported invoice.
Imports dalroLor.ConexaoBd
Imports ADODB
Imports System.Runtime.InteropServices.Marshal
Imports System.Drawing.Printing
Imports System.Text
Imports calviFen.IntegracaoContabil
Imports Mivorio.Empresarial.DBO

Partial Module Procedures

    ''' <summary>
    ''' The flag becomes True only if the entity has a classification, has
    ''' NR_INDICADOR_INSC_ESTADUAL 3 or X_ENTIDADE_PUBLICA 1, and a state differs from st_UF. The
    ''' classification row must then have NR_TIPO_CLASSFICACAO 1 and X_GERAR_GRUPO_DIFAL_NFE True.
    ''' Example: indicator 3, delivery state "MG", st_UF "SP" and a type-1 row with the flag set
    ''' give True; a type-2 row gives False.
    ''' </summary>
    Sub Get_Classificacao_Entidade(Cod_Entidade As String, codigoLancamento As String)
        Try
            ' A non-numeric code clears the flag and returns before any query, so only numeric
            ' text is concatenated into the SQL below.
            If Not IsNumeric(Cod_Entidade) Then
                Gera_Grupo_Difal_NFe = False
                Exit Sub
            End If

            Application.DoEvents()

            Dim sCod_Classificacao As String = ""

            Dim rsTemp As Recordset
            rsTemp = New Recordset

            Dim Sql As String = ""

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Se a Entidade Possui Classificação..."
            Application.DoEvents()

            ' The flag is reset before the query, so an entity with no row leaves it False.
            Gera_Grupo_Difal_NFe = False

            With rsTemp
                .ActiveConnection = cnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                If .State = 1 Then .Close()

                Sql = "SELECT CD_CLASSIFICACAO, DS_UF, NR_INDICADOR_INSC_ESTADUAL, X_ENTIDADE_PUBLICA" & _
                      " FROM DBO.SEL_ENTIDADES" & _
                      " WHERE CD_ENTIDADE = " & Cod_Entidade

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, "", 0, rsTemp, Sql)
                Sql = String.Empty

                If .RecordCount > 0 Then

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Classificação da Entidade."
                    Application.DoEvents()

                    If Not IsDBNull(.Fields("CD_CLASSIFICACAO").Value) Then
                        If .Fields("NR_INDICADOR_INSC_ESTADUAL").Value = 3 OrElse .Fields("X_ENTIDADE_PUBLICA").Value = 1 Then
                            ' OrElse short-circuits. When the delivery address state already
                            ' differs, the registered DS_UF is not compared. Otherwise the
                            ' registered state is compared with the state shown in st_UF.
                            If ValidaUfEnderecoEntrega(Cod_Entidade, codigoLancamento) OrElse
                                frm_Principal.st_UF.Text <> .Fields("DS_UF").Value Then
                                Gera_Grupo_Difal_NFe = True
                                ' The classification code is copied out here because the recordset
                                ' is closed before the second query reads it.
                                sCod_Classificacao = .Fields("CD_CLASSIFICACAO").Value
                            Else
                                Gera_Grupo_Difal_NFe = False
                            End If
                        Else
                            Gera_Grupo_Difal_NFe = False
                        End If
                    Else
                        Gera_Grupo_Difal_NFe = False
                    End If

                    If Gera_Grupo_Difal_NFe Then
                        ' The same recordset is reused for the second query, so it is closed first
                        ' for Abrir_RecordSet to open it again.
                        If .State = 1 Then .Close()

                        Sql = "SELECT NR_TIPO_CLASSFICACAO, X_CONTRIBUINTE," &
                              " X_GERAR_GRUPO_DIFAL_NFE FROM DBO.TBL_ENTIDADES_CLASSIFICACAO" & _
                              " WHERE CD_CLASSIFICACAO = " & sCod_Classificacao

                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, "", 0, rsTemp, Sql)
                        Sql = String.Empty

                        ' If no classification row is found, the flag keeps the True set in the
                        ' first stage.
                        If .RecordCount > 0 Then
                            If .Fields("NR_TIPO_CLASSFICACAO").Value = 1 Then
                                If .Fields("X_GERAR_GRUPO_DIFAL_NFE").Value = True Then
                                    Gera_Grupo_Difal_NFe = True
                                Else
                                    Gera_Grupo_Difal_NFe = False
                                End If
                            Else
                                Gera_Grupo_Difal_NFe = False
                            End If
                        End If
                    End If
                End If

                .Close()
            End With

            rsTemp = Nothing

        Catch ex As Exception
            ' On an exception the flag keeps whatever value it held when the error occurred.
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, "", Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when the delivery address linked to this entity and invoice launch has a
    ''' non-empty state that differs from st_UF. With st_UF "SP", a delivery state "MG" gives True,
    ''' while "SP", no row or an empty result gives False.
    ''' </summary>
    Private Function ValidaUfEnderecoEntrega(codigoEntidade As String, codigoLancamento As String) As Boolean

        Dim ufEnderecoEntrega As String

        ' Both codes are interpolated into the SQL, so non-numeric input returns False without
        ' querying.
        If Not IsNumeric(codigoEntidade) OrElse Not IsNumeric(codigoLancamento) Then Return False

        ufEnderecoEntrega = RepositorioBaseEmpresarial.ObterInstancia _
                  .BuscarPorQuery(Of String)(GerarSqlPesquisaUfEnderecoEntrega(codigoEntidade, codigoLancamento))

        ' A missing row and an empty state are both treated as "no delivery address", which keeps
        ' the caller on its registered-state comparison.
        If String.IsNullOrEmpty(ufEnderecoEntrega) Then Return False

        Return ufEnderecoEntrega <> frm_Principal.st_UF.Text

    End Function

    ''' <summary>
    ''' Joins the delivery address to the invoice through NR_ITEM_ENDERECO_ENTREGA_NF = CD_ITEM and
    ''' to the city table, filtered by entity and launch. AppendLine puts a line break after each
    ''' clause, so the clauses never run together.
    ''' </summary>
    Private Function GerarSqlPesquisaUfEnderecoEntrega(codigoEntidade As String, codigoLancamento As String) As String
        Dim sqlConsulta As StringBuilder = New StringBuilder()

        sqlConsulta.AppendLine("SELECT DS_UF")
        sqlConsulta.AppendLine("FROM TBL_ENTIDADES_ENDERECO_ENTREGA")
        sqlConsulta.AppendLine("INNER JOIN TBL_NOTAS_FATURAMENTO ON TBL_NOTAS_FATURAMENTO.NR_ITEM_ENDERECO_ENTREGA_NF = TBL_ENTIDADES_ENDERECO_ENTREGA.CD_ITEM")
        sqlConsulta.AppendLine("INNER JOIN TBL_ENDERECO_CIDADES ON TBL_ENDERECO_CIDADES.CD_CIDADE = TBL_ENTIDADES_ENDERECO_ENTREGA.CD_CIDADE_ENTREGA")
        sqlConsulta.AppendLine($"WHERE CD_ENTIDADE = {codigoEntidade}")
        sqlConsulta.AppendLine($"  AND CD_LANCAMENTO = {codigoLancamento}")

        Return sqlConsulta.ToString()
    End Function

    ''' <summary>
    ''' Looks up the ICMS destination and origin percentages for the server's current year and
    ''' stores them in Variaveis for later use.
    ''' </summary>
    Sub Get_Grupo_Tributacao_ICMS_Destinatario()
        Try
            Application.DoEvents()

            Dim rsTemp As Recordset
            rsTemp = New Recordset

            Dim Sql As String = ""

            Dim Dt_Servidor As String = Busca_DataHora_Servidor(1)

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Grupo Tributação ICMS Destinatário..."
            Application.DoEvents()

            With rsTemp
                .ActiveConnection = cnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                If .State = 1 Then .Close()

                ' Mid(Dt_Servidor, 7, 4) takes characters 7 to 10, which is the four-digit year
                ' when the server date text is laid out as dd/MM/yyyy.
                Sql = "SELECT NR_ANO_EMISSAO, PR_ICMS_DESTINO, PR_ICMS_REMETENTE FROM DBO.TBL_GRUPO_TRIBUTACAO_ICMS_UF_DESTINATARIO" & _
                      " WHERE NR_ANO_EMISSAO = " & Mid(Dt_Servidor, 7, 4)

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, "", 0, rsTemp, Sql)
                Sql = String.Empty

                ' With no row for the year, the Variaveis percentages keep their previous values.
                ' With several rows, the first row returned is used.
                If .RecordCount > 0 Then
                    Variaveis.Grupo_Tributacao_ICMS_PR_ICMS_Destino = .Fields("PR_ICMS_DESTINO").Value
                    Variaveis.Grupo_Tributacao_ICMS_PR_ICMS_Remetente = .Fields("PR_ICMS_REMETENTE").Value
                End If

                .Close()
            End With

            rsTemp = Nothing

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, "", Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' When the entity has delivery addresses, asks whether to pick one. On Yes it records the
    ''' calling form's name and opens the delivery address search form.
    ''' </summary>
    Sub Get_Endereco_Entrega(Cod_Entidade As String, Formulario As Form)
        If Not IsNumeric(Cod_Entidade) Then
            Exit Sub
        End If

        Try
            Application.DoEvents()

            Dim rsTemp As Recordset
            rsTemp = New Recordset

            Dim Sql As String = ""

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Endereços de Entrega."
            Application.DoEvents()

            With rsTemp
                .ActiveConnection = cnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                If .State = 1 Then .Close()

                Sql = "SELECT CD_ENTIDADE FROM DBO.TBL_ENTIDADES_ENDERECO_ENTREGA" & _
                      " WHERE CD_ENTIDADE = " & Cod_Entidade
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, "", 0, rsTemp, Sql)
                Sql = String.Empty

                ' One row is enough to trigger the question, although the message speaks of
                ' multiple addresses.
                If .RecordCount > 0 Then
                    ' DefaultButton2 makes No the default, so pressing Enter skips the selection.
                    If MsgBox("Entidade Atual Possui Múltiplos Endereços de Entrega!" & vbCrLf & _
                              "Deseja Selecionar um Endereço?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                        ' Exit Sub skips the Close below, so the recordset is closed here first.
                        .Close()
                        Exit Sub
                    End If
                    ' The caller's form name goes into the shared Variaveis.frm_Nome before
                    ' Centra_Pesquisa opens the search form.
                    Variaveis.frm_Nome = Formulario.Name
                    Call Centra_Pesquisa(frm_PesqEntidades_Endereco_Entrega, "frm_Entidades_Endereco_Entrega", False, False)
                End If

                .Close()
            End With

            rsTemp = Nothing

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, "", Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns False, after a warning box, when the discount exceeds the positive maximum set for
    ''' the product's brand and payment type. Example: type "0", PR_MAXIMO_DESCONTO_AVISTA 10 and
    ''' Pr_Desconto "12" give False. A limit of 0 means no check, and a type other than "0" or "1"
    ''' is not checked.
    ''' </summary>
    Function Get_Desconto_Marca(Formulario As Form, Pr_Desconto As String, Cod_Forma_Pagamento As String, Cod_Produto As String) As Boolean
        Dim Validar As Boolean = True

        ' With brand discount validation switched off, every discount passes.
        If X_Validar_Desconto_Marca = False Then
            Return Validar
        End If

        ' A non-numeric discount becomes 0, so CDbl below cannot fail on it, and 0 never exceeds a
        ' positive limit.
        If Not IsNumeric(Pr_Desconto) Then
            Pr_Desconto = "0"
        End If

        ' A missing product or payment form skips the check and accepts the discount.
        If Not IsNumeric(Cod_Produto) Then
            Return Validar
        End If

        If Not IsNumeric(Cod_Forma_Pagamento) Then
            Return Validar
        End If

        Try
            Dim Cod_Tipo_Pagamento As String

            frm_Principal.st_Status.Text = "Aguarde... Verificando Tipo de Fr. Pagto - Desc. Marca."
            Application.DoEvents()
            Cod_Tipo_Pagamento = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, "", _
                                                                                              "CD_TIPO_PAGAMENTO", _
                                                                                              "TBL_FINANCEIRO_FORMAS_PAGAMENTO", _
                                                                                              "CD_FORMA_PAGAMENTO = " & Cod_Forma_Pagamento, "", "")
            ' When the payment form lookup yields no numeric type, "0" is used, so the
            ' PR_MAXIMO_DESCONTO_AVISTA limit applies.
            If Not IsNumeric(Cod_Tipo_Pagamento) Then
                Cod_Tipo_Pagamento = "0"
            End If

            Dim rsTemp As Recordset
            rsTemp = New Recordset

            Dim Sql As String = ""

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando % Desconto por Marca."
            Application.DoEvents()

            With rsTemp
                .ActiveConnection = cnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                If .State = 1 Then .Close()

                Sql = "SELECT dbo.TBL_MATERIAIS.CD_MATERIAL, dbo.TBL_MATERIAIS.DS_MATERIAL_NF, " & _
                    "dbo.TBL_MATERIAIS_MARCA.PR_MAXIMO_DESCONTO_AVISTA, " & _
                    "dbo.TBL_MATERIAIS_MARCA.PR_MAXIMO_DESCONTO_APRAZO " & _
                    "FROM dbo.TBL_MATERIAIS " & _
                    "INNER JOIN dbo.TBL_MATERIAIS_MARCA ON dbo.TBL_MATERIAIS.CD_MARCA = dbo.TBL_MATERIAIS_MARCA.CD_MARCA " & _
                    "WHERE (dbo.TBL_MATERIAIS.CD_MATERIAL = " & Cod_Produto & ")"

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, "", 0, rsTemp, Sql)
                Sql = String.Empty

                If .RecordCount > 0 Then
                    ' The type is compared as text; "0" selects the AVISTA limit and "1" the
                    ' APRAZO limit.
                    Select Case Cod_Tipo_Pagamento
                        Case Is = "0"
                            If CDbl(.Fields("PR_MAXIMO_DESCONTO_AVISTA").Value) > 0 Then
                                If CDbl(Pr_Desconto) > CDbl(.Fields("PR_MAXIMO_DESCONTO_AVISTA").Value) Then
                                    Validar = False
                                End If
                            End If
                        Case Is = "1"
                            If CDbl(.Fields("PR_MAXIMO_DESCONTO_APRAZO").Value) > 0 Then
                                If CDbl(Pr_Desconto) > CDbl(.Fields("PR_MAXIMO_DESCONTO_APRAZO").Value) Then
                                    Validar = False
                                End If
                            End If
                    End Select
                End If

                .Close()
            End With

            rsTemp = Nothing

        Catch ex As Exception
            ' After an exception Validar keeps its value, so the warning below appears only if a
            ' limit was already found to be exceeded.
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, "", Nothing)
        End Try

        ' The warning is shown here, so callers only need to act on the returned value.
        If Validar = False Then
            MsgBox("DESCONTO SUPERIOR AO PERMITIDO PARA MARCA DO PRODUTO!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
        End If

        Return Validar
    End Function

    ''' <summary>
    ''' Replaces the typed character with the character whose code NumerosP returns for the key's
    ''' code, so what the grid accepts depends on NumerosP.
    ''' </summary>
    Sub Grid_Numeros(sender As Object, e As KeyPressEventArgs)
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Deletes an imported invoice launch. Only Cod_Origem 0 is handled; any other origin does
    ''' nothing.
    ''' </summary>
    Sub Excluir_Registros_Importacao(Cod_Origem As Long, Cod_Lancamento As String)
        Try
            If Not IsNumeric(Cod_Lancamento) Then
                Exit Sub
            End If

            Select Case Cod_Origem
                Case Is = 0
                    frm_Principal.st_Status.Text = "Aguarde... Excluindo Dados Lançamento " & Cod_Lancamento & "."
                    Application.DoEvents()
                    ' Order lines are matched on CD_LANCAMENTO_FATURAMENTO and pesticide records
                    ' on CD_LANCAMENTO_NOTA, while the other child tables use CD_LANCAMENTO.
                    Call Deleta_RegTabela("TBL_PEDIDOS_ITENS_FATURAMENTO", "CD_LANCAMENTO_FATURAMENTO", Cod_Lancamento)
                    Call Deleta_RegTabela("TBL_NOTAS_FATURAMENTO_ITENS_NUMEROS_SERIE", "CD_LANCAMENTO", Cod_Lancamento)
                    Call Deleta_RegTabela("TBL_NOTAS_FATURAMENTO_MENSAGENS", "CD_LANCAMENTO", Cod_Lancamento)
                    Call Deleta_RegTabela("TBL_NOTAS_FATURAMENTO_ITENS_COMISSOES", "CD_LANCAMENTO", Cod_Lancamento)
                    Call Deleta_RegTabela("TBL_NOTAS_FATURAMENTO_ITENS", "CD_LANCAMENTO", Cod_Lancamento)
                    Call Deleta_RegTabela("TBL_NOTAS_FATURAMENTO_SERVICOS", "CD_LANCAMENTO", Cod_Lancamento)
                    Call Deleta_RegTabela("TBL_NOTAS_FATURAMENTO_PARCELAS", "CD_LANCAMENTO", Cod_Lancamento)
                    Call Deleta_RegTabela("TBL_NOTAS_FATURAMENTO_INFORMACOES_AGROPECUARIAS", "CD_LANCAMENTO", Cod_Lancamento)
                    Call Deleta_RegTabela("TBL_DEFENSIVOS_AGRICOLAS", "CD_LANCAMENTO_NOTA", Cod_Lancamento)
                    ' The invoice header is deleted last, after every child table keyed by the
                    ' same launch has been cleared.
                    cnBanco.Execute("DELETE FROM DBO.TBL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = " & Cod_Lancamento)

            End Select

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & _
                             "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, "", Nothing)
        End Try
    End Sub

End Module
