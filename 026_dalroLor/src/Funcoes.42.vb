' Builds the documents and data used when invoices are issued and sent. It appends a summary of
' withheld taxes to each service item's additional-information text. It collects the XML, DANFE
' and boleto for the EDOC sending into an AnexosEdoc folder under the application directory. It
' also loads note, receivable and company settings into typed objects and recalculates FCP on
' quote items. GerarAnexosEnvioEdoc drives the attachment path: it prepares the folder, then calls
' the XML, DANFE and boleto helpers in that order. Each helper catches its own errors, so one
' failed attachment does not stop the next. Module state such as Codigo_Filial, Codigo_Empresa,
' Codigo_Usuario, Sessao_ID and _contexto feeds file names, query filters and services.
Option Explicit On

Imports System.IO
Imports ADODB.CursorTypeEnum
Imports System.Text
Imports System.Data.SqlClient
Imports System.Data.Sql
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Bibliotecas.BibliotecaClasses
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Negocios.Fiscais
Imports LinqToDB.Mapping
Imports Mivorio.Empresarial.Negocios.Estoques

Partial Public Module Funcoes

#Region "Métodos - Impostos Cumulativos"

    ''' <summary>
    ''' Reads each service item of the lancamento with its six withheld amounts and their SQL sum,
    ''' then appends a "Ret. Impostos:" message to items that qualify. For example, with PIS 6.50,
    ''' COFINS 30.00, the rest 0 and both series flags False, the text becomes "Ret. Impostos: PIS:
    ''' R$ 6.50 COFINS: R$ 30.00 Vl. Tot. Retenção: 36.50", with separators following the current
    ''' culture.
    ''' </summary>
    Public Sub GerarObservacaoImpostosCumulativosItemAItem(X_Serie_NFSE As Boolean, X_Serie_NFS As Boolean, codigoLancamento As Integer)

        Try

            ' The status text is set and DoEvents is called so the label repaints before the query
            ' blocks the UI thread.
            frm_Principal.st_Status.Text = "Aguarde... Gerando Observação dos Impostos Retidos."
            Application.DoEvents()

            Dim rst As New ADODB.Recordset

            rst.ActiveConnection = ConexaoBd.CnBanco
            ' A client-side cursor is used so RecordCount holds the real row count for the check
            ' below; server-side ADO cursors can report -1.
            rst.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            Dim sqlImpostosRetidos As New StringBuilder()

            sqlImpostosRetidos.Append(" SELECT CD_ITEM, VL_PIS_RETIDO AS valorPisRetido, VL_COFINS_RETIDO AS valorCofinsRetido, VL_CSLL_RETIDO AS valorCsllRetido, VL_INSS_RETIDO As valorInssRetido, VL_IRRF_RETIDO AS valorIrrfRetido, ")
            sqlImpostosRetidos.Append(" VL_ISS_RETIDO AS valorIssRetido, DS_INFO_ADICIONAL_NFE AS informacaoAdicional, ( VL_PIS_RETIDO + VL_COFINS_RETIDO + VL_CSLL_RETIDO + VL_INSS_RETIDO + VL_IRRF_RETIDO + VL_ISS_RETIDO) AS valorTotalRetencao ")
            sqlImpostosRetidos.Append(" FROM TBL_NOTAS_FATURAMENTO_SERVICOS WHERE CD_LANCAMENTO = " & codigoLancamento & " ")
            Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, "", 0, rst, sqlImpostosRetidos.ToString())

            If rst.RecordCount > 0 Then

                While Not rst.EOF

                    Dim mensagemImpostosRetidos As String = "Ret. Impostos:"

                    ' A null info field is treated as empty. Skipping items that already contain
                    ' the marker keeps repeated runs from appending the summary twice, and items
                    ' with no withholding get no text.
                    If If(Not IsDBNull(rst.Fields("informacaoAdicional").Value), rst.Fields("informacaoAdicional").Value, String.Empty).IndexOf("Ret. Impostos:") = -1 AndAlso CDbl(rst.Fields("valorTotalRetencao").Value) > 0 Then

                        ' ISS is listed only for NFSE or NFS series. The other taxes are listed
                        ' whenever they are positive, in the fixed order PIS, COFINS, CSLL, IRRF,
                        ' INSS.
                        If X_Serie_NFSE OrElse X_Serie_NFS Then
                            If CDbl(rst.Fields("valorIssRetido").Value) > 0 Then
                                mensagemImpostosRetidos = mensagemImpostosRetidos + " ISS: R$ " + Strings.Format(Decimal.Round(rst.Fields("valorIssRetido").Value, 2), "Standard")
                            End If
                        End If

                        If CDbl(rst.Fields("valorPisRetido").Value) > 0 Then
                            mensagemImpostosRetidos = mensagemImpostosRetidos + " PIS: R$ " + Strings.Format(Decimal.Round(rst.Fields("valorPisRetido").Value, 2), "Standard")
                        End If
                        If CDbl(rst.Fields("valorCofinsRetido").Value) > 0 Then
                            mensagemImpostosRetidos = mensagemImpostosRetidos + " COFINS: R$ " + Strings.Format(Decimal.Round(rst.Fields("valorCofinsRetido").Value, 2), "Standard")
                        End If
                        If CDbl(rst.Fields("valorCsllRetido").Value) > 0 Then
                            mensagemImpostosRetidos = mensagemImpostosRetidos + " CSLL: R$ " + Strings.Format(Decimal.Round(rst.Fields("valorCsllRetido").Value, 2), "Standard")
                        End If
                        If CDbl(rst.Fields("valorIrrfRetido").Value) > 0 Then
                            mensagemImpostosRetidos = mensagemImpostosRetidos + " IRRF: R$ " + Strings.Format(Decimal.Round(rst.Fields("valorIrrfRetido").Value, 2), "Standard")
                        End If
                        If CDbl(rst.Fields("valorInssRetido").Value) > 0 Then
                            mensagemImpostosRetidos = mensagemImpostosRetidos + " INSS: R$ " + Strings.Format(Decimal.Round(rst.Fields("valorInssRetido").Value, 2), "Standard")
                        End If

                        ' The total always comes from valorTotalRetencao, which includes ISS even
                        ' when the ISS line was left out above.
                        mensagemImpostosRetidos = mensagemImpostosRetidos + " Vl. Tot. Retenção: " + Strings.Format(Decimal.Round(rst.Fields("valorTotalRetencao").Value, 2), "Standard")

                        ' If the current text is null or empty, it is replaced by the message;
                        ' otherwise the message is appended after a space. The filter on both
                        ' CD_LANCAMENTO and CD_ITEM limits the change to the row being read.
                        CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO_SERVICOS SET DS_INFO_ADICIONAL_NFE = CASE WHEN LEN(DS_INFO_ADICIONAL_NFE) IS NULL OR LEN(DS_INFO_ADICIONAL_NFE) <= 0 THEN '" & mensagemImpostosRetidos & "' ELSE DS_INFO_ADICIONAL_NFE + ' " & mensagemImpostosRetidos & "' END " _
                                                & "WHERE CD_LANCAMENTO = " & codigoLancamento & " AND CD_ITEM = " & rst.Fields("CD_ITEM").Value)
                    End If

                    rst.MoveNext()

                End While

            End If

            rst.Close()

        Catch Ex As Exception

            ' Errors are reported through Trata_Erros together with the name of this method, and
            ' nothing is rethrown to the caller.
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, "", Nothing)

        End Try

    End Sub

#End Region

#Region "Métodos - EDOC"

    ''' <summary>
    ''' The folder is created on first use, or emptied so that files from an earlier note are not
    ''' sent with this one. The XML, DANFE and boleto are then written in order. The boleto call
    ''' always passes novo as False.
    ''' </summary>
    Public Sub GerarAnexosEnvioEdoc(codigoLancamento As Integer, infoNota As InformacoesNota, configuracaoEmpresa As ConfiguracoesEmpresa, origem As String)
        Try
            If Not Directory.Exists(My.Application.Info.DirectoryPath & "\AnexosEdoc") Then
                Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\AnexosEdoc")
            Else
                RemoverAnexos()
            End If
            AnexarXmlLancamento(codigoLancamento, origem)

            AnexarDanfeLancamento(codigoLancamento, infoNota, configuracaoEmpresa, origem)

            AnexarBoletoLancamento(codigoLancamento, False, origem)
        Catch ex As Exception
            MsgBox("Ocorreu uma falha ao gerar os documentos para o edoc.", MsgBoxStyle.Information, "Atenção")
        End Try
    End Sub

    Private Sub RemoverAnexos()
        ' Only files directly inside AnexosEdoc are deleted; subfolders and their contents are
        ' left in place.
        Dim arquivos = Directory.GetFiles(My.Application.Info.DirectoryPath & "\AnexosEdoc\", "*.*", SearchOption.TopDirectoryOnly)

        For Each arquivo In arquivos
            File.Delete(arquivo)
        Next
    End Sub

    ''' <summary>
    ''' Writes the boleto only for origem "Venda" and only when the note's series species is not
    ''' "NFS". The file is named Boleto{lancamento}_{filial}, e.g. Boleto123_2.
    ''' </summary>
    Private Sub AnexarBoletoLancamento(codigoLancamento As Integer, novo As Boolean, origem As String)
        Try

            If origem <> "Venda" Then Return

            Dim serieNota = New Mivorio.Empresarial.Repositorio.Faturamentos.BuscaFaturamentoServico(_contexto).ObterSerieNota(codigoLancamento)
            If serieNota.Especie = "NFS" Then Exit Sub

            Dim geradorArquivo As GeradorArquivosRelatorio = New GeradorArquivosRelatorio()
            geradorArquivo.GerarBoletoNotaDiretorio(codigoLancamento, $"Boleto{codigoLancamento}_{Codigo_Filial}", novo)

        Catch ex As Exception
            MsgBox("Ocorreu uma falha ao gerar os documentos para o edoc.", MsgBoxStyle.Information, "Atenção")
        End Try
    End Sub

    ''' <summary>
    ''' Has two report paths. When especie is 1 or the origin is not a sale, temporary DANFE data
    ''' and a barcode image are generated first, and the report is filtered on the TMP_NFE_DANFE
    ''' rows of this lancamento and user. Otherwise the report is filtered directly on the sale or
    ''' emitted-note table.
    ''' </summary>
    Private Sub AnexarDanfeLancamento(codigoLancamento As Integer, infoNota As InformacoesNota, configuracaoEmpresa As ConfiguracoesEmpresa, origem As String)
        Try
            Dim geradorArquivo As GeradorArquivosRelatorio = New GeradorArquivosRelatorio()

            If infoNota.especie = 1 OrElse origem <> "Venda" Then
                If origem = "Venda" Then
                    ' The temporary DANFE data comes from GerarDadosDanfe for sales and from
                    ' GerarDadosDanfeOutrasNotas for other notes. Either must run before the
                    ' report that reads TMP_NFE_DANFE.
                    GerarDadosDanfe(codigoLancamento, True)
                Else
                    GerarDadosDanfeOutrasNotas(codigoLancamento, True)
                End If


                Dim gerador As nfe = New nfe()
                ' The barcode is drawn from chaveNota into a JPEG whose name carries Sessao_ID,
                ' which keeps the images of different sessions apart.
                gerador.Gera_Codigo_BarraNFE(infoNota.chaveNota, My.Application.Info.DirectoryPath & "\NFe\Imagens\Barras_" & Sessao_ID & ".jpeg")

                ' The doubled braces produce literal braces in the report selection formula, e.g.
                ' "{TMP_NFE_DANFE.CD_LANCAMENTO} = 123 AND {TMP_NFE_DANFE.CD_USUARIO} = 7".
                geradorArquivo.GerarDanfeNotaDiretorio(configuracaoEmpresa.moduloSoftwareNota, codigoLancamento, configuracaoEmpresa.layoutDanfeRetrato, $"{{TMP_NFE_DANFE.CD_LANCAMENTO}} = {codigoLancamento} AND {{TMP_NFE_DANFE.CD_USUARIO}} = {Codigo_Usuario}", infoNota.especie, $"Danfe{codigoLancamento}_{Codigo_Filial}", origem)
            Else
                ' The filter key follows the origin: CD_LANCAMENTO of SRE_NOTAS_FATURAMENTO for
                ' sales and CD_NOTA of SRE_NOTAS_EMITIDAS for other notes.
                geradorArquivo.GerarDanfeNotaDiretorio(configuracaoEmpresa.moduloSoftwareNota, codigoLancamento, configuracaoEmpresa.layoutDanfeRetrato, If(origem = "Venda", $"{{SRE_NOTAS_FATURAMENTO.CD_LANCAMENTO}} = {codigoLancamento}", $"{{SRE_NOTAS_EMITIDAS.CD_NOTA}} = {codigoLancamento}"), infoNota.especie, $"Danfe{codigoLancamento}_{Codigo_Filial}", origem)
            End If

        Catch ex As Exception
            MsgBox("Ocorreu uma falha ao gerar os documentos para o edoc.", MsgBoxStyle.Information, "Atenção")
        End Try
    End Sub

    Private Sub AnexarXmlLancamento(codigoLancamento As Integer, origem As String)
        Try
            ' For sales, the NFSE XML is used, falling back to IM_XML through ISNULL when it is
            ' null. Other origins read IM_XML from TBL_NOTAS_EMITIDAS by CD_NOTA. If the result is
            ' Nothing, no file is written.
            Dim xmlByte As Byte() = retornarValorConsulta(Of Byte())($"SELECT {If(origem = "Venda", "ISNULL(IM_XML_NFSE, IM_XML)", "IM_XML")} From {If(origem = "Venda", $"TBL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = {codigoLancamento}", $"TBL_NOTAS_EMITIDAS WHERE CD_NOTA = {codigoLancamento}")} ", Nothing, False)
            If xmlByte IsNot Nothing Then

                Dim MemStr As New MemoryStream(xmlByte)

                ' The existing file is deleted first because FileMode.OpenOrCreate does not
                ' truncate. Otherwise a longer old file would keep trailing bytes after the new
                ' XML.
                If File.Exists(My.Application.Info.DirectoryPath & $"\AnexosEdoc\xml{codigoLancamento}_{Codigo_Filial}.xml") Then
                    File.Delete(My.Application.Info.DirectoryPath & $"\AnexosEdoc\xml{codigoLancamento}_{Codigo_Filial}.xml")
                End If

                Dim LocalStr As New FileStream(My.Application.Info.DirectoryPath & $"\AnexosEdoc\xml{codigoLancamento}_{Codigo_Filial}.xml", FileMode.OpenOrCreate, FileAccess.ReadWrite)
                ' MemStr wraps the same array, so its Length equals xmlByte.Length and the whole
                ' XML is written.
                LocalStr.Write(xmlByte, 0, MemStr.Length)
                LocalStr.Close()
                MemStr = Nothing
                xmlByte = Nothing

            End If
        Catch ex As Exception
            MsgBox("Ocorreu uma falha ao gerar os documentos para o edoc.", MsgBoxStyle.Information, "Atenção")
        End Try
    End Sub

    ''' <summary>
    ''' Joins the receivable title to its client entity to get the e-mail address. If the query
    ''' throws, the user is warned and the function returns Nothing.
    ''' </summary>
    Public Function ObterInformacoesContaAReceber(codigoLancamento) As InformacoesNota
        Try

            Dim sql As StringBuilder = New StringBuilder()

            sql.AppendLine("SELECT")
            sql.AppendLine(vbTab & "CABECALHO.NR_DOCUMENTO AS NUMERODOCUMENTO,")
            sql.AppendLine(vbTab & "CABECALHO.VL_TITULO AS VALORNOTA,")
            sql.AppendLine(vbTab & "CABECALHO.DT_EMISSAO AS DATAEMISSAO,")
            sql.AppendLine(vbTab & "CABECALHO.DS_OBS AS OBSERVACAO,")
            sql.AppendLine(vbTab & "ENTIDADE.DS_EMAIL AS EMAIL")
            sql.AppendLine("FROM")
            sql.AppendLine(vbTab & "TBL_FINANCEIRO_TITULOS_ARECEBER AS CABECALHO")
            sql.AppendLine("INNER JOIN TBL_ENTIDADES AS ENTIDADE ON CABECALHO.CD_CLIENTE = ENTIDADE.CD_ENTIDADE")
            sql.AppendLine("WHERE")
            sql.AppendLine(String.Format(vbTab & "CABECALHO.CD_LANCAMENTO = {0}", codigoLancamento))

            Return Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of InformacoesNota)(sql.ToString())

        Catch ex As Exception
            MsgBox("Ocorreu uma falha ao buscar os dados da conta a receber.", MsgBoxStyle.Information, "Atenção")
        End Try
    End Function

    ''' <summary>
    ''' ESPECIE is 1 when the series species is 'NF/NFE' or 'NFE', and 0 otherwise. That value
    ''' selects the DANFE path in AnexarDanfeLancamento. The note number is taken from
    ''' NR_NUMERO_NFSE, and the RPS number from NR_DOCUMENTO.
    ''' </summary>
    Public Function ObterInformacoesNota(codigoLancamento) As InformacoesNota
        Try

            Dim sql As StringBuilder = New StringBuilder()
            sql.AppendLine("Select SERIE.NR_SERIE_DANFE As SERIEDANFE, NOTA.NR_NUMERO_NFSE As NUMERONOTAFISCAL,")
            sql.AppendLine("NOTA.NR_DOCUMENTO As NUMERORPS, NOTA.VL_TOTAL As VALORNOTA, NOTA.NR_CHAVE_NFE As CHAVENOTA, Case When SERIE.DS_ESPECIE_NF = 'NF/NFE' OR SERIE.DS_ESPECIE_NF = 'NFE' THEN 1 ELSE 0 END AS ESPECIE, ")
            sql.AppendLine("DS_EMAIL AS EMAIL, DS_ENTIDADE AS NOME, NOTA.DT_EMISSAO AS DATAEMISSAO, NOTA.NR_DOCUMENTO AS NUMERODOCUMENTO, NOTA.DS_OBS AS OBSERVACAO FROM TBL_NOTAS_FATURAMENTO NOTA")
            sql.AppendLine("INNER JOIN TBL_EMPRESAS_FILIAIS_SERIE_NOTAS SERIE ON NOTA.CD_SERIE_NF = SERIE.CD_SERIE ")
            sql.AppendLine($"INNER JOIN TBL_ENTIDADES ON TBL_ENTIDADES.CD_ENTIDADE = NOTA.CD_CLIENTE WHERE NOTA.CD_LANCAMENTO = {codigoLancamento}")

            Return Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of InformacoesNota)(sql.ToString())

        Catch ex As Exception
            MsgBox("Ocorreu uma falha ao buscar os dados da nota fiscal.", MsgBoxStyle.Information, "Atenção")
        End Try
    End Function

    ''' <summary>
    ''' Reads from TBL_NOTAS_EMITIDAS by CD_NOTA. Here only 'NF/NFE' maps ESPECIE to 1, and
    ''' NR_DOCUMENTO serves as note number, RPS number and document number alike.
    ''' </summary>
    Public Function ObterInformacoesOutrasNotas(codigoLancamento) As InformacoesNota
        Try

            Dim sql As StringBuilder = New StringBuilder()
            sql.AppendLine("SELECT SERIE.NR_SERIE_DANFE AS SERIEDANFE, NOTA.NR_DOCUMENTO AS NUMERONOTAFISCAL,")
            sql.AppendLine("NOTA.NR_DOCUMENTO AS NUMERORPS, NOTA.VL_TOTAL AS VALORNOTA, NOTA.NR_CHAVE_NFE AS CHAVENOTA, CASE WHEN SERIE.DS_ESPECIE_NF = 'NF/NFE' THEN 1 ELSE 0 END AS ESPECIE, ")
            sql.AppendLine("DS_EMAIL AS EMAIL, DS_ENTIDADE AS NOME, NOTA.DT_EMISSAO AS DATAEMISSAO, NOTA.NR_DOCUMENTO AS NUMERODOCUMENTO, NOTA.DS_OBS AS OBSERVACAO FROM TBL_NOTAS_EMITIDAS NOTA")
            sql.AppendLine("INNER JOIN TBL_EMPRESAS_FILIAIS_SERIE_NOTAS SERIE ON NOTA.CD_SERIE_NF = SERIE.CD_SERIE ")
            sql.AppendLine($"INNER JOIN TBL_ENTIDADES ON TBL_ENTIDADES.CD_ENTIDADE = NOTA.CD_ENTIDADE WHERE NOTA.CD_NOTA = {codigoLancamento}")

            Return Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of InformacoesNota)(sql.ToString())

        Catch ex As Exception
            MsgBox("Ocorreu uma falha ao buscar os dados da nota fiscal.", MsgBoxStyle.Information, "Atenção")
        End Try
    End Function

    Public Function ObterConfiguracoesEmpresa() As ConfiguracoesEmpresa
        Try

            Dim sql As StringBuilder = New StringBuilder()
            ' moduloSoftwareNota holds DS_SOFTWARE_NFSE, unless that value is 'PRÓPRIO DO
            ' MUNICÍPIO'. In that case it holds the branch's CD_RAIS_FILIAL converted to text,
            ' e.g. "3550308". Both lookups use the current Codigo_Empresa and Codigo_Filial.
            sql.AppendLine("SELECT X_DANFE_PAI_RET AS layoutDanfeRetrato, NR_CPFCNPJ AS cnpjEmpresa,(SELECT CASE WHEN DS_SOFTWARE_NFSE = 'PRÓPRIO DO MUNICÍPIO' THEN ( SELECT CONVERT( VARCHAR, CD_RAIS_FILIAL) ")
            sql.AppendLine($"FROM SEL_EMPRESAS_FILIAIS WHERE CD_EMPRESA = {Codigo_Empresa} AND CD_FILIAL = {Codigo_Filial}) ELSE DS_SOFTWARE_NFSE END) AS moduloSoftwareNota ")
            sql.AppendLine($"FROM SEL_EMPRESAS_FILIAIS WHERE CD_EMPRESA = {Codigo_Empresa} AND CD_FILIAL = {Codigo_Filial}")

            Return Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of ConfiguracoesEmpresa)(sql.ToString())

        Catch ex As Exception
            MsgBox("Ocorreu uma falha ao buscar os dados da nota fiscal.", MsgBoxStyle.Information, "Atenção")
        End Try
    End Function

    Public Function validarVendaEntidade(codigoEntidade) As Boolean
        ' Returns the entity's X_BLOQUEAR_NF_VENDA flag, so True means the flag is set for that
        ' entity.
        Return retornarValorConsulta(Of Boolean)($"SELECT X_BLOQUEAR_NF_VENDA FROM TBL_ENTIDADES WHERE CD_ENTIDADE = {codigoEntidade}", False, False)
    End Function

#End Region
    ''' <summary>
    ''' Recalcula os itens do orcamento se seu parametro de alieita os mesmos impostos.
    ''' </summary>
    ''' <remarks>PAB-63</remarks>
    Public Sub RecalcularFcpItensOrcamento(lancamento As Integer, codigoCliente As Integer, Optional cabecalho As Boolean = False)
        Try
            Dim servico As New Mivorio.Empresarial.Negocios.Fcp.FcpServico(_contexto, Codigo_Filial, Codigo_Empresa)
            Dim itens = _repositorioBase.BuscarTodosPorQuery(Of Mivorio.Empresarial.Dominio.Entidades.OrcamentoItem)($"{Mivorio.Empresarial.Dominio.Entidades.OrcamentoItem.ObterSQL()} WHERE CD_ORCAMENTO = {lancamento}")
            ' With no items, the loop below never runs. The header's VL_FCP_ST is therefore zeroed
            ' here directly.
            If itens.Count = 0 Then
                _repositorioBase.Query($"UPDATE TBL_ORCAMENTOS SET VL_FCP_ST = 0 WHERE CD_ORCAMENTO = {lancamento}")
            End If
            For Each item In itens
                ' CodigoCme is converted to text and then parsed by ToInteger, which falls back to
                ' 0. Each item is recalculated with the Orcamento origin and the caller's
                ' cabecalho flag.
                servico.CalcularImpostosFcpFcpSt(item.CodigoOrcamento, item.CodigoItem, item.CodigoMaterial, ToInteger(CStr(item.CodigoCme), 0), codigoCliente, Mivorio.Empresarial.Negocios.Fcp.[Enum].OrigemLancamento.Orcamento, cabecalho)
            Next
            ' GravarMD5 runs once, after every item has been recalculated, on the quote's row in
            ' TBL_ORCAMENTOS.
            GravarMD5($"CD_ORCAMENTO = {lancamento}", "TBL_ORCAMENTOS", "")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub

End Module
