' Builds the IBS/CBS tax-reform fields of an imported CTe and runs the database steps of the
' import. The IBS/CBS routines fill a caller-supplied dictionary that maps column names to
' ready-made SQL literal text: quoted or NULL for strings, dot-decimal or 0.00 for numbers. The
' database routines share the CnBanco connection and the TMP_CTE_IMPORTAR staging tables. They
' read the CME and payment-form codes from the form's txt_CME and txt_FrPagto text boxes. With
' them they compute a proportional PIS/COFINS base, write it onto an entry's items, create payable
' installments, and copy a missing NFe key onto an entry. Every routine that can fail reports
' through Trata_Erros instead of throwing.
Imports System.Text
Imports ADODB
Imports calviFen.IntegracaoContabil
Imports Mivorio.Empresarial.Design
Imports Mivorio.Empresarial.Entities.Cte.CTeImpostos
Imports Mivorio.Empresarial.Repositorio.Materiais


Partial Public Class frm_Importar_CTe
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Entry point for the tax-reform fields. Codes go in first, then the shared base, then the
    ''' municipal, state and CBS rate groups. Each helper adds keys with Dictionary.Add, so the
    ''' dictionary must not already hold any of these column names.
    ''' </summary>
    Private Sub AdicionarCamposReformaTributaria(ByVal campos As Dictionary(Of String, Object), ByVal ibsCbs As Mivorio.Empresarial.Entities.Cte.CTeImpostos.IBSCBSInfo)

        If ibsCbs Is Nothing Then Exit Sub

        AdicionarCamposIBSCBS(campos, ibsCbs)

        Dim grupoIBSCBS As Mivorio.Empresarial.Entities.Cte.CTeImpostos.GIBSCBSInfo = ibsCbs?.gIBSCBS

        ' Without the gIBSCBS group, only the CST and classification columns are added. The base,
        ' rate and value columns are left out entirely rather than set to 0.00.
        If grupoIBSCBS Is Nothing Then Exit Sub

        AdicionarCamposBaseIBS(campos, grupoIBSCBS)
        AdicionarCamposIBSMunicipal(campos, grupoIBSCBS?.gIBSMun)
        AdicionarCamposIBSEstadual(campos, grupoIBSCBS?.gIBSUF)
        AdicionarCamposCBS(campos, grupoIBSCBS?.gCBS)

    End Sub

    ''' <summary>
    ''' The parameter is typed Object, so CST and cClassTrib are resolved by late binding at run
    ''' time.
    ''' </summary>
    Private Sub AdicionarCamposIBSCBS(ByVal campos As Dictionary(Of String, Object),
                                      ByVal ibsCbs As Object)

        AdicionarCampoString(campos, "CD_CST_IBS_CBS", ibsCbs?.CST)
        AdicionarCampoString(campos, "CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS", ibsCbs?.cClassTrib)

    End Sub

    ''' <summary>
    ''' All three base columns take the same vBC, so the municipal, state and CBS bases always come
    ''' out equal.
    ''' </summary>
    Private Sub AdicionarCamposBaseIBS(ByVal campos As Dictionary(Of String, Object),
                                       ByVal grupoIBSCBS As Object)

        AdicionarCampoValor(campos, "VL_BASE_IBS_MUNICIPAL", grupoIBSCBS?.vBC)
        AdicionarCampoValor(campos, "VL_BASE_IBS_ESTADUAL", grupoIBSCBS?.vBC)
        AdicionarCampoValor(campos, "VL_BASE_CBS", grupoIBSCBS?.vBC)

    End Sub

    Private Sub AdicionarCamposIBSMunicipal(ByVal campos As Dictionary(Of String, Object),
                                            ByVal ibsMunicipal As Object)

        AdicionarCampoValor(campos, "AL_IBS_MUNICIPAL", ibsMunicipal?.pIBSMun)
        AdicionarCamposReducao(campos, "IBS_MUNICIPAL", ibsMunicipal?.gRed, ibsMunicipal?.pIBSMun)
        AdicionarCampoValor(campos, "VL_IBS_MUNICIPAL", ibsMunicipal?.vIBSMun)

    End Sub

    Private Sub AdicionarCamposIBSEstadual(ByVal campos As Dictionary(Of String, Object),
                                           ByVal ibsEstadual As Object)

        AdicionarCampoValor(campos, "AL_IBS_ESTADUAL", ibsEstadual?.pIBSUF)
        AdicionarCamposReducao(campos, "IBS_ESTADUAL", ibsEstadual?.gRed, ibsEstadual?.pIBSUF)
        AdicionarCampoValor(campos, "VL_IBS_ESTADUAL", ibsEstadual?.vIBSUF)

    End Sub

    Private Sub AdicionarCamposCBS(ByVal campos As Dictionary(Of String, Object),
                                   ByVal cbs As Object)

        AdicionarCampoValor(campos, "AL_CBS", cbs?.pCBS)
        AdicionarCamposReducao(campos, "CBS", cbs?.gRed, cbs?.pCBS)
        AdicionarCampoValor(campos, "VL_CBS", cbs?.vCBS)

    End Sub

    ''' <summary>
    ''' Adds two columns per tax, named from the prefix, e.g. AL_REDUCAO_CBS and AL_EFETIVA_CBS. If
    ''' the reduction group or its pAliqEfet is absent, the effective rate falls back to the full
    ''' rate passed in. For example, with pCBS 0.9 and no gRed, AL_REDUCAO_CBS is 0.00 and
    ''' AL_EFETIVA_CBS is 0.9.
    ''' </summary>
    Private Sub AdicionarCamposReducao(ByVal campos As Dictionary(Of String, Object),
                                       ByVal prefixo As String,
                                       ByVal grupoReducao As Object,
                                       ByVal valorEfetivoSemReducao As Object)

        AdicionarCampoValor(campos, $"AL_REDUCAO_{prefixo}", grupoReducao?.pRedAliq)
        AdicionarCampoValor(campos, $"AL_EFETIVA_{prefixo}", If(grupoReducao?.pAliqEfet Is Nothing,
                                                                valorEfetivoSemReducao,
                                                                grupoReducao?.pAliqEfet))

    End Sub

    ''' <summary>
    ''' The stored value is SQL text, not a number. A missing value becomes the literal 0.00.
    ''' </summary>
    Private Sub AdicionarCampoValor(ByVal campos As Dictionary(Of String, Object),
                                    ByVal nomeCampo As String,
                                    ByVal valor As Object)

        campos.Add(nomeCampo, If(valor Is Nothing, "0.00", FormatarValorDecimal(valor)))

    End Sub

    ''' <summary>
    ''' Strings are wrapped in single quotes with embedded quotes doubled, so 01'A becomes '01''A'.
    ''' A missing value becomes the bare word NULL.
    ''' </summary>
    Private Sub AdicionarCampoString(ByVal campos As Dictionary(Of String, Object),
                                     ByVal nomeCampo As String,
                                     ByVal valor As Object)

        campos.Add(nomeCampo, If(valor Is Nothing, "NULL", $"'{Replace(valor.ToString(), "'", "''")}'"))

    End Sub

    ''' <summary>
    ''' ToString follows the current culture, so under a comma-decimal culture 12,5 becomes 12.5,
    ''' which SQL accepts as a number.
    ''' </summary>
    Private Function FormatarValorDecimal(ByVal valor As Object) As String

        Return valor.ToString.Replace(",", ".")

    End Function

    ''' <summary>
    ''' Joins the material's origin code to the nature's tax-situation description minus its first
    ''' character. Origin 0 with description 100 gives 000. Any failure is reported and the function
    ''' returns Nothing.
    ''' </summary>
    Private Function ObterSituacaoTributaria(ByVal codigoNatureza As String,
                                             ByVal codigoProduto As String) As String

        Try

            Dim situacao1 As String = _materialRepositorio.BuscarMaterial(Convert.ToInt64(codigoProduto)).CodigoOrigem.ToString()
            Dim situacao2 As String = _materialRepositorio.ObterNatureza(Convert.ToInt32(codigoNatureza)).DescricaoSituacaoTributaria.ToString()

            Return situacao1 + situacao2.Substring(1)

        Catch ex As Exception
            Trata_Erros(ex.Message + _
                        vbNewLine + _
                        "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Overwrites the PIS and COFINS bases and amounts on the entry's items with the CTe-derived
    ''' base.
    ''' </summary>
    Private Sub GravarPisCofinsEntrada(ByVal codigoNota As Integer,
                                       ByVal basePisCofinsCte As Decimal)

        Dim sqlMivorio As String = $"SELECT * FROM TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS WHERE CD_ENTRADA = {codigoNota}"

        Dim rcsItensNotaEntrada As New Recordset

        ' Or does not short-circuit, so the CME lookup runs even when the base is zero. Either a
        ' zero base or a CME without X_CREDITA_PIS_COFINS_CTE ends the routine before the
        ' recordset is opened.
        If basePisCofinsCte = 0 Or Not retornarValorConsulta(Of Boolean)($"select X_CREDITA_PIS_COFINS_CTE from TBL_CME WHERE CD_CME = {CLng(Val(txt_CME.Text))}", False, False) Then Exit Sub

        Try

            rcsItensNotaEntrada.Open(sqlMivorio, CnBanco, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

            ' Only the row the recordset is positioned on after opening is written and then
            ' updated.
            rcsItensNotaEntrada!VL_BASE_PIS.Value = Funcoes.FormatDecimalValue(basePisCofinsCte.ToString("N2"))
            rcsItensNotaEntrada!VL_BASE_COFINS.Value = Funcoes.FormatDecimalValue(basePisCofinsCte.ToString("N2"))
            ' The amount is base times rate as a percentage: base 1000 with AL_PIS 1.65 gives
            ' 16.5.
            rcsItensNotaEntrada!VL_PIS.Value = basePisCofinsCte / 100 * rcsItensNotaEntrada!AL_PIS.Value
            rcsItensNotaEntrada!VL_COFINS.Value = basePisCofinsCte / 100 * rcsItensNotaEntrada!AL_COFINS.Value

            rcsItensNotaEntrada.Update()

        Catch ex As Exception
            Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}",
                                      ex.Message,
                                      vbNewLine,
                                      System.Reflection.MethodBase.GetCurrentMethod().Name),
                                      Me.Name, Nothing)

        Finally

            ' Runs on success and on error, so the pessimistic lock is released either way.
            If rcsItensNotaEntrada.State = ObjectStateEnum.adStateOpen Then rcsItensNotaEntrada.Close()
            rcsItensNotaEntrada = Nothing

        End Try
    End Sub

    ''' <summary>
    ''' Apportions the CTe total by the share of referenced item value that credits PIS/COFINS.
    ''' Items worth 1000, of which 600 credit, with a CTe of 200 give 600 * 200 / 1000 = 120. When
    ''' the unfiltered total is not positive, 0 is returned and the division is never reached.
    ''' </summary>
    Private Function CacularBaseCalculoPisCofins(ByVal chaveNFe As String,
                                                 ByVal totalCte As Decimal) As Decimal

        Dim totalItensNotaSemPercentualReducao As Decimal = BuscarTotalItensNotasRefenciadas(chaveNFe)
        Dim totalItensNotaComPercentualReducao As Decimal = BuscarTotalItensNotasRefenciadas(chaveNFe, True)

        Return If(totalItensNotaSemPercentualReducao > 0, totalItensNotaComPercentualReducao * totalCte / totalItensNotaSemPercentualReducao, 0.0)
    End Function

    ''' <summary>
    ''' Sums VL_TOTAL of entry items whose entry's NFe key is listed in TMP_CTE_IMPORTAR_ITENS under
    ''' the given key. The key passed in is matched against NR_CHAVE_CTE.
    ''' </summary>
    Private Function BuscarTotalItensNotasRefenciadas(ByVal chaveNFe As String,
                                                      Optional ByVal validarCreditaPisConfis As Boolean = False) As Decimal

        Dim sqlTotalItensNotas As New StringBuilder
        sqlTotalItensNotas.AppendLine("SELECT SUM (dbo.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS.VL_TOTAL)")
        sqlTotalItensNotas.AppendLine("FROM dbo.TBL_COMPRAS_NOTAFISCAL_ENTRADA ")
        sqlTotalItensNotas.AppendLine("INNER JOIN dbo.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS ON dbo.TBL_COMPRAS_NOTAFISCAL_ENTRADA.CD_ENTRADA = dbo.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS.CD_ENTRADA ")
        sqlTotalItensNotas.AppendLine("INNER JOIN dbo.TBL_CME ON dbo.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS.CD_CME = dbo.TBL_CME.CD_CME ")
        ' Quotes are doubled because the key is embedded directly in the SQL text.
        sqlTotalItensNotas.AppendLine($"INNER JOIN TMP_CTE_IMPORTAR ON TMP_CTE_IMPORTAR.NR_CHAVE_CTE = '{Replace(chaveNFe, "'", "''")}' ")
        sqlTotalItensNotas.AppendLine("INNER JOIN TMP_CTE_IMPORTAR_ITENS ON TMP_CTE_IMPORTAR_ITENS.NR_CHAVE_CTE = TMP_CTE_IMPORTAR.NR_CHAVE_CTE AND")
        sqlTotalItensNotas.AppendLine("                                     TMP_CTE_IMPORTAR_ITENS.NR_CHAVE_NFE = dbo.TBL_COMPRAS_NOTAFISCAL_ENTRADA.NR_CHAVE_NFE")

        ' With the flag set, only items whose CME credits PIS/COFINS on CTe are summed. This
        ' yields the numerator of the apportionment.
        If validarCreditaPisConfis Then
            sqlTotalItensNotas.AppendLine("WHERE dbo.TBL_CME.X_CREDITA_PIS_COFINS_CTE = 1")
        End If

        Return retornarValorConsulta(Of Decimal)(sqlTotalItensNotas.ToString, 0, False)
    End Function

    ''' <summary>
    ''' Creates one payable installment per day row of the payment form in txt_FrPagto. Due dates
    ''' count from the CTe's emission date.
    ''' </summary>
    Private Sub GerarParcelasImportacaoCte(ByVal formaPagamento As Integer,
                                           ByVal codigoImportarCte As Integer,
                                           ByVal codigoEntrada As Integer)

        Try

            Dim sql As String = String.Empty

            'Valor Total
            Dim vl_total As Double = retornarValorConsulta(Of Double)($"SELECT VL_TOTAL FROM DBO.TMP_CTE_IMPORTAR WHERE CD_ID = {codigoImportarCte}", 0, False)

            'Data Emissão CTe
            Dim dtEmissao As Date = retornarValorConsulta(Of Date)($"SELECT DT_EMISSAO FROM DBO.TMP_CTE_IMPORTAR WHERE CD_ID = {codigoImportarCte}", Nothing, False)

            Dim rcs_Forma_Pagto_Dias As New Recordset

            rcs_Forma_Pagto_Dias.ActiveConnection = ConexaoBd.CnBanco
            rcs_Forma_Pagto_Dias.CursorLocation = CursorLocationEnum.adUseClient

            sql = "SELECT CD_ITEM, NR_DIAS " +
                  "FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO_DIAS " +
                  "WHERE (CD_FORMA_PAGAMENTO = " + CLng(Val(txt_FrPagto.Text)).ToString + ")"

            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, _
                                Me.Name, 0, rcs_Forma_Pagto_Dias, sql)

            sql = String.Empty

            ' Each installment is the even share of the CTe total over the number of day rows.
            Dim valorParcela As Double = vl_total / rcs_Forma_Pagto_Dias.RecordCount

            ' Truncates the installment to two decimals by cutting the text two characters past
            ' the decimal separator. Example: 100 / 3 = 33.333…
            ' becomes 33.33.
            valorParcela = Microsoft.VisualBasic.Left(valorParcela, Len(Microsoft.VisualBasic.Format(Fix(valorParcela), "0")) + 3)

            ' The cents lost to truncation: for 100 over 3 that is 100 - 99.99 = 0.01.
            Dim dif As Double = Format(vl_total - (valorParcela * rcs_Forma_Pagto_Dias.RecordCount), "0.00")

            ' Decides whether those leftover cents go into installment 1.
            Dim gerarDiferençaPrimeiraParcela As Boolean = retornarValorConsulta(Of Boolean)($"SELECT X_GERAR_DIFERENCA_PRIMEIRA_PARCELA FROM TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = {CLng(Val(txt_FrPagto.Text))}", False, False)

            If rcs_Forma_Pagto_Dias.RecordCount > 0 Then
                Do While Not rcs_Forma_Pagto_Dias.EOF

                    ' Once any row resets dif to zero it stays zero. The remainder survives only
                    ' if the first row read is item 1 and the flag is on. For 100 over 3 that
                    ' makes installment 1 equal 33.34; otherwise all three are 33.33.
                    If (rcs_Forma_Pagto_Dias!CD_ITEM.Value <> 1) OrElse Not gerarDiferençaPrimeiraParcela Then
                        dif = 0
                    End If

                    ' NR_DIAS is the offset in days from emission, so 30 days from an emission on
                    ' the 1st falls on the 31st.
                    Dim dt_vencimento As Date = dtEmissao.AddDays(rcs_Forma_Pagto_Dias!NR_DIAS.Value)

                    ' CD_ITEM becomes the installment number. The date is sent as yyyy-MM-dd text
                    ' converted with style 102, and the value has its comma turned into a dot.
                    sql = "INSERT INTO DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_PARCELAS " +
                          "(CD_ENTRADA,       " +
                          "CD_USUARIO,             " +
                          "CD_USUARIOAT,       " +
                          "DT_ATUALIZACAO, " +
                          "NR_PARCELA,                         " +
                          "DT_VENCIMENTO,                                                           " +
                          "VL_PARCELA)" +
                          String.Format("VALUES                                  ( {0},  {1}, " +
                                        "      {2},    GETDATE(), " +
                                        "     {3}, CONVERT(DATETIME, '{4}', 102), " +
                                        "     {5})",
                                        codigoEntrada,
                                        Variaveis.Codigo_Usuario,
                                        Variaveis.Codigo_Usuario,
                                        rcs_Forma_Pagto_Dias!CD_ITEM.Value,
                                        Microsoft.VisualBasic.Format(dt_vencimento, "yyyy-MM-dd"),
                                        (valorParcela + dif).ToString.Replace(",", "."))
                    ' Each installment is inserted immediately, so an error midway leaves the
                    ' earlier installments in the table.
                    CnBanco.Execute(sql)

                    sql = String.Empty
                    rcs_Forma_Pagto_Dias.MoveNext()

                Loop
            End If

            If rcs_Forma_Pagto_Dias.State = ObjectStateEnum.adStateOpen Then rcs_Forma_Pagto_Dias.Close()

        Catch ex As Exception
            Trata_Erros(ex.Message + _
                        vbNewLine + _
                        "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Fills a blank NFe key on an entry with the key of the emitted note it is linked to. Entries
    ''' that already have a key, or have no linked note, are left unchanged.
    ''' </summary>
    Private Sub Atualiza_ChaveNFe_Entrada(ByVal codigoEntrada As String)
        Dim rcs_NotaEmitida As New Recordset
        Dim rcs_EntradaNota As New Recordset
        Try
            Dim sql As String = String.Empty

            With rcs_EntradaNota
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                If .State = 1 Then .Close()

                sql = "SELECT CD_NOTA_EMITIDA, NR_CHAVE_NFE FROM dbo.TBL_COMPRAS_NOTAFISCAL_ENTRADA WHERE CD_ENTRADA = " + codigoEntrada

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rcs_EntradaNota, sql)

                sql = String.Empty

                If .RecordCount > 0 Then
                    ' Only entries tied to an emitted note through CD_NOTA_EMITIDA are considered.
                    If Not IsDBNull(rcs_EntradaNota!CD_NOTA_EMITIDA.Value) Then

                        Dim nrChaveNFe As String = String.Empty

                        If Not IsDBNull(rcs_EntradaNota!NR_CHAVE_NFE.Value) Then
                            nrChaveNFe = rcs_EntradaNota!NR_CHAVE_NFE.Value
                        End If

                        ' A non-blank key is kept. Exit Sub inside Try still runs Finally, so the
                        ' open recordset is closed.
                        If Trim(nrChaveNFe) <> "" Then
                            Exit Sub
                        End If

                        With rcs_NotaEmitida
                            .ActiveConnection = ConexaoBd.CnBanco
                            .CursorLocation = CursorLocationEnum.adUseClient
                            If .State = 1 Then .Close()

                            sql = "SELECT NR_CHAVE_NFE FROM dbo.TBL_NOTAS_EMITIDAS WHERE CD_NOTA = " & rcs_EntradaNota!CD_NOTA_EMITIDA.Value

                            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rcs_NotaEmitida, sql)

                            sql = String.Empty

                            If .RecordCount > 0 Then

                                If Not IsDBNull(rcs_NotaEmitida!NR_CHAVE_NFE.Value) Then
                                    ' Only a non-null key from TBL_NOTAS_EMITIDAS is copied. The
                                    ' value and codigoEntrada are concatenated straight into the
                                    ' statement.
                                    ConexaoBd.CnBanco.Execute("UPDATE dbo.TBL_COMPRAS_NOTAFISCAL_ENTRADA SET NR_CHAVE_NFE = '" & rcs_NotaEmitida!NR_CHAVE_NFE.Value & _
                                                           "' WHERE CD_ENTRADA = " & codigoEntrada)
                                End If
                            End If
                        End With
                    End If
                End If
            End With
        Catch ex As Exception
            Trata_Erros(ex.Message + _
                        vbNewLine + _
                        "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        Finally
            ' Each recordset is closed only if it reached the open state. This covers early exits
            ' and errors raised before the second query ran.
            If rcs_NotaEmitida.State = ObjectStateEnum.adStateOpen Then rcs_NotaEmitida.Close()
            If rcs_EntradaNota.State = ObjectStateEnum.adStateOpen Then rcs_EntradaNota.Close()
        End Try
    End Sub

End Class
