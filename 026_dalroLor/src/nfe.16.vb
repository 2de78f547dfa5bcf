' Builds the XML request for one NF-e event stored in the database, writes it to disk and returns
' the file path. GerarXmlEvento reads the event header row from TBL_EVENTO and its item rows from
' TBL_EVENTO_ITENS, looks up the branch's state code and CNPJ through Variaveis.Codigo_Filial,
' then streams an envEvento > evento > infEvento > detEvento tree with an XmlWriter. The header
' elements are the same for every event code; the NR_EVENTO value then selects which detEvento
' children are written, and the item-based codes emit one group per item row. Unsupported codes,
' missing required data and empty item sets raise exceptions, and both recordsets are handed to
' Fechar_Recordset in the Finally block on every exit path.
Imports ADODB
Imports System.IO
Imports System.Xml
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Repositorio

Partial Public Class nfe

    ''' <summary>
    ''' Returns the full path of the written XML file. The caller passes the CD_EVENTO key, and the
    ''' same number is used for the SQL filter and for the idLote element. Any exception propagates
    ''' to the caller. If it is raised after the writer opens, the file at the returned path is left
    ''' only partly written and no path is returned.
    ''' </summary>
    Public Function GerarXmlEvento(codigoEvento As Integer) As String
        Dim strSql As String
        Dim chaveNFE As String = ""
        Dim Evento As String = ""
        Dim cOrgao As String = ""
        Dim tpAmb As String = ""
        Dim empresaCNPJ As String = ""
        Dim vAutor As String = ""
        Dim caminho As String = ""
        ' The indicators start as "0" and are written that way whenever the database column is
        ' NULL. The Integer read later is converted implicitly to its digit string when it is
        ' stored here.
        Dim xIndicadorQuitacao As String = "0"
        Dim xIndicadorAceitacao As String = "0"

        ' Both recordsets are opened on every call, even for event codes that never read item
        ' rows.
        Dim RsEventoNfe As New ADODB.Recordset
        Dim rsItensEvento As New ADODB.Recordset

        Try
        RsEventoNfe.ActiveConnection = ConexaoBd.CnBanco
        ' A client-side cursor is used so that RecordCount returns the real row count. The checks
        ' for no event and for no items depend on that count.
        RsEventoNfe.CursorLocation = CursorLocationEnum.adUseClient

        rsItensEvento.ActiveConnection = ConexaoBd.CnBanco
        rsItensEvento.CursorLocation = CursorLocationEnum.adUseClient

        strSql = "SELECT * FROM TBL_EVENTO WHERE CD_EVENTO = " & codigoEvento
        ' The header query selects by CD_EVENTO, so at most the first row is read. Every header
        ' field below comes from that current row.
        Call Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, "", 0, RsEventoNfe, strSql)
        ' strSql is cleared after each call to Abrir_RecordSet. The next query assigns it again.
        strSql = String.Empty

        ' The ORDER BY sets the order in which the per-item groups (gConsumo, gPerecimento, etc.)
        ' appear in the XML.
        strSql = "SELECT * FROM TBL_EVENTO_ITENS WHERE CD_EVENTO = " & codigoEvento & " ORDER BY NR_ITEM_NFE"
        Call Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, "", 0, rsItensEvento, strSql)
        strSql = String.Empty

        ' An empty header result stops the method before any directory or file is created.
        If RsEventoNfe.RecordCount <= 0 Then
            Throw New Exception("Evento não encontrado.")
        End If

        ' NR_CHAVE_NFE, NR_EVENTO and CD_AUTOR are read as text. NR_EVENTO must exactly match one
        ' of the Case strings below, or the Case Else throws.
        chaveNFE = RsEventoNfe.Fields("NR_CHAVE_NFE").Value.ToString
        Evento = RsEventoNfe.Fields("NR_EVENTO").Value.ToString
        vAutor = RsEventoNfe.Fields("CD_AUTOR").Value.ToString

        ' cOrgao is built from the state (DS_UF) of the city recorded for the entity behind the
        ' current branch, passed through UF_N. It is written both as the header cOrgao and as
        ' cOrgaoAutor inside detEvento.
        cOrgao = UF_N(Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, "", "DS_UF", "TBL_ENDERECO_CIDADES", String.Format(" CD_CIDADE = (SELECT CD_CIDADE FROM TBL_ENTIDADES WHERE CD_ENTIDADE = (SELECT CD_ENTIDADE FROM TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = {0}))", Variaveis.Codigo_Filial), "", ""))
        ' The value is written unchanged into tpAmb. The inline comment there lists 1 and 2 as its
        ' values.
        tpAmb = Me.Ambiente_NFE()
        ' The unformatted CPF/CNPJ of the branch's entity serves as the emitter CNPJ element and
        ' as the folder name under NFe\Eventos.
        empresaCNPJ = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, "", "NR_CPFCNPJ_SEM_FORMATO", "TBL_ENTIDADES", String.Format(" CD_ENTIDADE = (SELECT CD_ENTIDADE FROM TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = {0})", Variaveis.Codigo_Filial), "", "")

        ' Convert.ToInt32 of the column is stored back into a String, so a value of 1 becomes "1".
        ' Only the 112110 case uses this indicator.
        If Not IsDBNull(RsEventoNfe.Fields("X_INDICADOR_QUITACAO").Value) Then
            xIndicadorQuitacao = Convert.ToInt32(RsEventoNfe.Fields("X_INDICADOR_QUITACAO").Value)
        End If

        ' This indicator is written as indAceitacao for codes 212110, 212120 and 211128.
        If Not IsDBNull(RsEventoNfe.Fields("X_INDICADOR_ACEITACAO").Value) Then
            xIndicadorAceitacao = Convert.ToInt32(RsEventoNfe.Fields("X_INDICADOR_ACEITACAO").Value)
        End If

        ' The per-CNPJ folder under the application directory is created on first use.
        ' XmlWriter.Create would fail if the folder were missing.
        If Not Directory.Exists(My.Application.Info.DirectoryPath.ToString & "\NFe\Eventos\" & empresaCNPJ & "\") Then
            Directory.CreateDirectory(My.Application.Info.DirectoryPath.ToString & "\NFe\Eventos\" & empresaCNPJ & "\")
        End If

        ' The file name depends only on the NF-e key, not on the event code. A second event for
        ' the same key writes over the earlier file, because XmlWriter.Create with a path
        ' truncates an existing file.
        caminho = My.Application.Info.DirectoryPath.ToString & "\NFe\Eventos\" & empresaCNPJ & "\" & chaveNFE & "-evento.xml"

        Dim settings As New XmlWriterSettings()
        settings.Encoding = Text.Encoding.UTF8
        settings.Indent = True
        settings.OmitXmlDeclaration = False

        ' Sequência do Evento 
        Dim nSeqEvento As Integer = 1
        ' The sequence is always 1. The Id suffix uses the two-digit form "01", while the
        ' nSeqEvento element further down gets the plain "1".
        Dim n As String = nSeqEvento.ToString("00")

        ' Padroniza a ID 
        Dim id As String = "ID" & Evento & chaveNFE & n
        Dim nameSpacePadrao As String = "http://www.portalfiscal.inf.br/nfe"

        ' Inicia o arquivo de XML 
        Using writer As XmlWriter = XmlWriter.Create(caminho, settings)

            writer.WriteStartDocument()
            ' The root element declares the NF-e namespace as its default. Every child written
            ' with the explicit namespace argument, or with the one-argument overload used inside
            ' detEvento, ends up in that same namespace without another xmlns declaration.
            writer.WriteStartElement("", "envEvento", nameSpacePadrao)

            ' Atribui a versão do schema 
            writer.WriteAttributeString("versao", "1.00")

            ' Informar o Número do Lote (Identificador do Lote) 
            ' Utilizado no banco do Sefaz para identificar o Lote de Recepção recebido por Web Service 
            writer.WriteElementString("", "idLote", nameSpacePadrao, Format(CDbl(codigoEvento), "000000000000000"))
            writer.WriteStartElement("", "evento", nameSpacePadrao)
            writer.WriteAttributeString("versao", "1.00")

            ' Informações do Evento 
            writer.WriteStartElement("", "infEvento", nameSpacePadrao)
            ' The Id attribute on infEvento is the value built above, so it stays consistent with
            ' tpEvento, chNFe and the sequence written below.
            writer.WriteAttributeString("Id", id)

            ' Código Órgão deve ser utilizado nas tabelas do IBGE 
            writer.WriteElementString("", "cOrgao", nameSpacePadrao, cOrgao)

            ' Tipo de Ambiente: 1-Produção / 2-Homologação
            writer.WriteElementString("", "tpAmb", nameSpacePadrao, tpAmb)

            ' CNPJ do emitente
            writer.WriteElementString("", "CNPJ", nameSpacePadrao, empresaCNPJ)

            ' Chave NFe 
            writer.WriteElementString("", "chNFe", nameSpacePadrao, chaveNFE)

            ' Data/Hora do Evento => AAAA-MM-DDTHH:MM:SSTZD 
            writer.WriteElementString("", "dhEvento", nameSpacePadrao, DateTimeOffset.Now.ToString("yyyy-MM-ddTHH:mm:sszzz"))
            ' tpEvento repeats the same NR_EVENTO text that chooses the detEvento branch below.
            writer.WriteElementString("", "tpEvento", nameSpacePadrao, Evento)
            writer.WriteElementString("", "nSeqEvento", nameSpacePadrao, nSeqEvento.ToString())
            writer.WriteElementString("", "verEvento", nameSpacePadrao, "1.00")

            ' Dados do Evento 
            writer.WriteStartElement("", "detEvento", nameSpacePadrao)
            ' Everything from here to the matching end tag depends on the event code. The branches
            ' differ in which of tpAutor, indicators and item groups they write.
            writer.WriteAttributeString("versao", "1.00")


            'Campos obrigatórios do Evento
            '--------------------------------------------------------------------------
            'descEvento - Descrição do Evento
            'cOrgaoAutor - Código do Orgão
            'tpAutor - Tipo do Autor
            'verAplic - Versão da Aplicação
            'indAceitação - Indicador da Aceitação 1 ou 0
            '--------------------------------------------------------------------------
            Dim verAplic As String = "1.0"

            ' The comparison is on exact strings. A code with spaces or leading zeros in NR_EVENTO
            ' reaches Case Else even if its numeric value would match.
            Select Case Evento
                Case "112110"
                    writer.WriteElementString("descEvento", "Informação de efetivo pagamento integral para liberar crédito presumido do adquirente")
                    writer.WriteElementString("cOrgaoAutor", cOrgao)
                    writer.WriteElementString("tpAutor", vAutor)
                    writer.WriteElementString("verAplic", verAplic)
                    ' xIndicadorQuitacao holds the column value, or "0" when the column was NULL.
                    writer.WriteElementString("indQuitacao", xIndicadorQuitacao)

                Case "112150"
                    writer.WriteElementString("descEvento", "Atualização da Data de Previsão de Entrega")
                    writer.WriteElementString("cOrgaoAutor", cOrgao)
                    writer.WriteElementString("tpAutor", vAutor)
                    writer.WriteElementString("verAplic", verAplic)

                    ' Data de Previsão de Entrega - buscar do evento no banco de dados
                    If IsDBNull(RsEventoNfe.Fields("DT_PREVISAO_ENTREGA").Value) Then
                        Throw New Exception("DT_PREVISAO_ENTREGA não informada para o evento 112150.")
                    End If
                    ' CDate followed by the "yyyy-MM-dd" pattern writes only the date part. Any
                    ' time stored in the column is dropped.
                    writer.WriteElementString("dPrevEntrega", Format(CDate(RsEventoNfe.Fields("DT_PREVISAO_ENTREGA").Value), "yyyy-MM-dd"))

                Case "212110"
                    writer.WriteElementString("descEvento", "Manifestação sobre Pedido de Transferência de Crédito de IBS em Operação de Sucessão")
                    writer.WriteElementString("cOrgaoAutor", cOrgao)
                    writer.WriteElementString("tpAutor", vAutor)
                    writer.WriteElementString("verAplic", verAplic)
                    ' The 212110, 212120 and 211128 branches write the same four fields plus
                    ' indAceitacao. Only descEvento changes between them.
                    writer.WriteElementString("indAceitacao", xIndicadorAceitacao)

                Case "212120"
                    writer.WriteElementString("descEvento", "Manifestação sobre Pedido de Transferência de Crédito de CBS em Operação de Sucessão")
                    writer.WriteElementString("cOrgaoAutor", cOrgao)
                    writer.WriteElementString("tpAutor", vAutor)
                    writer.WriteElementString("verAplic", verAplic)
                    writer.WriteElementString("indAceitacao", xIndicadorAceitacao)

                Case "211128"
                    writer.WriteElementString("descEvento", "Aceite de débito na apuração por emissão de nota de crédito")
                    writer.WriteElementString("cOrgaoAutor", cOrgao)
                    writer.WriteElementString("tpAutor", vAutor)
                    writer.WriteElementString("verAplic", verAplic)
                    writer.WriteElementString("indAceitacao", xIndicadorAceitacao)

                ' Unlike the other branches, cancellation writes no tpAutor. The code and protocol
                ' of the target event are read from the TBL_EVENTO row that CD_CANCELAMENTO_EVENTO
                ' points to.
                Case "110001" ' Cancelamento de Evento
                    'tpEventoAut - Tipo do evento a ser cancelado
                    'nProtEvento - Número do Protocolo do evento a ser cancelado
                    writer.WriteElementString("descEvento", "Cancelamento de Evento")
                    writer.WriteElementString("cOrgaoAutor", cOrgao)
                    writer.WriteElementString("verAplic", verAplic)

                    ' tpEventoAut is that referenced event's NR_EVENTO, so the cancelled event's
                    ' own type code goes into the request.
                    Dim tpEventCanc As String = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, "",
                                                                   "NR_EVENTO",
                                                                   "TBL_EVENTO",
                                                                   String.Format(" CD_EVENTO = {0}",
                                                                   RsEventoNfe.Fields("CD_CANCELAMENTO_EVENTO").Value.ToString), "", "")

                    ' The protocol is read from the same referenced row with a second lookup. It
                    ' is not taken from the current event.
                    Dim nProtEvento As String = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, "",
                                                                   "NR_PROTOCOLO",
                                                                   "TBL_EVENTO",
                                                                   String.Format(" CD_EVENTO = {0}",
                                                                   RsEventoNfe.Fields("CD_CANCELAMENTO_EVENTO").Value.ToString), "", "")
                    ' An empty protocol means the referenced event has no recorded authorization.
                    ' The method then stops instead of writing an empty nProtEvento.
                    If nProtEvento = "" Then Throw New Exception("Evento não tem protocolo de autorização!")

                    writer.WriteElementString("tpEventoAut", tpEventCanc)
                    writer.WriteElementString("nProtEvento", nProtEvento.ToString)

                ' The outer Case collects every item-based code, and the inner Select picks the
                ' layout. Each inner branch requires at least one row in rsItensEvento and writes
                ' one group per row, with the row's NR_ITEM_NFE as the nItem attribute.
                Case "112120", "112130", "112140", "211110", "211120", "211124", "211130", "211140", "211150"
                    Select Case Evento
                        Case "112120"
                            writer.WriteElementString("descEvento", "Importação em ALC/ZFM não convertida em isenção")
                            writer.WriteElementString("cOrgaoAutor", cOrgao)
                            writer.WriteElementString("tpAutor", vAutor)
                            writer.WriteElementString("verAplic", verAplic)

                            ' A missing item set aborts the method, so the loop below runs at
                            ' least once.
                            If rsItensEvento.RecordCount = 0 Then
                                Throw New Exception("Evento 112120 exige itens.")
                            End If

                            If rsItensEvento.RecordCount > 0 Then
                                While Not rsItensEvento.EOF
                                    Dim nItem As String = rsItensEvento.Fields("NR_ITEM_NFE").Value.ToString
                                    ' IBS is the sum of the state and municipal parts. For
                                    ' example, 2.50 + 0.75 = 3.25, which is written as "3.25".
                                    ' CDbl on a NULL column raises an exception instead of giving
                                    ' zero.
                                    Dim vIBS As Double = CDbl(rsItensEvento.Fields("VL_IBS_ESTADUAL").Value) + CDbl(rsItensEvento.Fields("VL_IBS_MUNICIPAL").Value)

                                    writer.WriteStartElement("gConsumo")
                                    writer.WriteAttributeString("nItem", nItem)
                                    ' Invariant culture keeps a dot as the decimal separator
                                    ' whatever the machine locale is. The "0.00" pattern pads to
                                    ' two decimals, so 3 becomes "3.00".
                                    writer.WriteElementString("vIBS", vIBS.ToString("0.00", Globalization.CultureInfo.InvariantCulture))
                                    writer.WriteElementString("vCBS", CDbl(rsItensEvento.Fields("VL_CBS").Value).ToString("0.00", Globalization.CultureInfo.InvariantCulture))
                                    writer.WriteStartElement("gControleEstoque")

                                    ' Quantities are always written with four decimals here. For
                                    ' example, 2.5 becomes "2.5000".
                                    writer.WriteElementString("qtde", CDbl(rsItensEvento.Fields("NR_QUANTIDADE").Value).ToString("0.0000", Globalization.CultureInfo.InvariantCulture))

                                    writer.WriteElementString("unidade", rsItensEvento.Fields("DS_UNIDADE").Value.ToString)
                                    ' The first end closes gControleEstoque and the second closes
                                    ' gConsumo. Moving or removing either one would nest the next
                                    ' item inside the previous one.
                                    writer.WriteEndElement()
                                    writer.WriteEndElement()

                                    ' MoveNext is the only way the loop advances. Without it the
                                    ' While would never reach EOF.
                                    rsItensEvento.MoveNext()
                                End While
                            End If

                        Case "112130"
                            writer.WriteElementString("descEvento", "Perecimento, perda, roubo ou furto durante o transporte contratado pelo fornecedor")
                            writer.WriteElementString("cOrgaoAutor", cOrgao)
                            writer.WriteElementString("tpAutor", vAutor)
                            writer.WriteElementString("verAplic", verAplic)

                            If rsItensEvento.RecordCount = 0 Then
                                Throw New Exception("Evento 112130 exige itens.")
                            End If

                            If rsItensEvento.RecordCount > 0 Then
                                While Not rsItensEvento.EOF
                                    Dim nItem As String = rsItensEvento.Fields("NR_ITEM_NFE").Value.ToString
                                    ' This branch reads the same value columns as 112120. It adds
                                    ' the credit columns inside gControleEstoque and formats the
                                    ' quantity in its own way.
                                    Dim vIBS As Double = CDbl(rsItensEvento.Fields("VL_IBS_ESTADUAL").Value) + CDbl(rsItensEvento.Fields("VL_IBS_MUNICIPAL").Value)
                                    Dim qPerecimento As Double = CDbl(rsItensEvento.Fields("NR_QUANTIDADE").Value)
                                    ' Whole quantities are written without decimals and fractional
                                    ' ones with four. For example, 5 becomes "5" and 2.5 becomes
                                    ' "2.5000".
                                    Dim qPerecimentoFormatado As String = If(qPerecimento = Math.Truncate(qPerecimento),
                                        qPerecimento.ToString("0", Globalization.CultureInfo.InvariantCulture),
                                        qPerecimento.ToString("0.0000", Globalization.CultureInfo.InvariantCulture))

                                    writer.WriteStartElement("gPerecimento")
                                    writer.WriteAttributeString("nItem", nItem)
                                    ' Values are rounded to two places before formatting. For
                                    ' example, 1.234 + 2.0 = 3.234, which rounds to 3.23 and is
                                    ' written as "3.23".
                                    writer.WriteElementString("vIBS", Math.Round(vIBS, 2).ToString("0.00", Globalization.CultureInfo.InvariantCulture))
                                    writer.WriteElementString("vCBS", Math.Round(CDbl(rsItensEvento.Fields("VL_CBS").Value), 2).ToString("0.00", Globalization.CultureInfo.InvariantCulture))

                                    writer.WriteStartElement("gControleEstoque")

                                    writer.WriteElementString("qPerecimento", qPerecimentoFormatado)

                                    writer.WriteElementString("uPerecimento", rsItensEvento.Fields("DS_UNIDADE").Value.ToString)
                                    ' The second vIBS/vCBS pair inside gControleEstoque comes from
                                    ' VL_CREDITO_IBS and VL_CREDITO_CBS, not from the tax values
                                    ' written at the group level.
                                    writer.WriteElementString("vIBS", Math.Round(CDbl(rsItensEvento.Fields("VL_CREDITO_IBS").Value), 2).ToString("0.00", Globalization.CultureInfo.InvariantCulture))
                                    writer.WriteElementString("vCBS", Math.Round(CDbl(rsItensEvento.Fields("VL_CREDITO_CBS").Value), 2).ToString("0.00", Globalization.CultureInfo.InvariantCulture))
                                    writer.WriteEndElement()
                                    writer.WriteEndElement()

                                    rsItensEvento.MoveNext()
                                End While
                            End If

                        Case "112140"
                            writer.WriteElementString("descEvento", "Fornecimento não realizado com pagamento antecipado")
                            writer.WriteElementString("cOrgaoAutor", cOrgao)
                            writer.WriteElementString("tpAutor", vAutor)
                            writer.WriteElementString("verAplic", verAplic)

                            If rsItensEvento.RecordCount = 0 Then
                                Throw New Exception("Evento 112140 exige itens.")
                            End If

                            If rsItensEvento.RecordCount > 0 Then
                                While Not rsItensEvento.EOF
                                    Dim nItem As String = rsItensEvento.Fields("NR_ITEM_NFE").Value.ToString
                                    Dim vIBS As Double = CDbl(rsItensEvento.Fields("VL_IBS_ESTADUAL").Value) + CDbl(rsItensEvento.Fields("VL_IBS_MUNICIPAL").Value)


                                    ' The layout matches 112120. Only the group name and the
                                    ' quantity and unit element names differ.
                                    writer.WriteStartElement("gItemNaoFornecido")
                                    writer.WriteAttributeString("nItem", nItem)
                                    writer.WriteElementString("vIBS", vIBS.ToString("0.00", Globalization.CultureInfo.InvariantCulture))
                                    writer.WriteElementString("vCBS", CDbl(rsItensEvento.Fields("VL_CBS").Value).ToString("0.00", Globalization.CultureInfo.InvariantCulture))
                                    writer.WriteStartElement("gControleEstoque")

                                    writer.WriteElementString("qNaoFornecida", CDbl(rsItensEvento.Fields("NR_QUANTIDADE").Value).ToString("0.0000", Globalization.CultureInfo.InvariantCulture))
                                    writer.WriteElementString("uNaoFornecida", rsItensEvento.Fields("DS_UNIDADE").Value.ToString)
                                    writer.WriteEndElement()
                                    writer.WriteEndElement()

                                    rsItensEvento.MoveNext()
                                End While
                            End If


                        Case "211110"
                            writer.WriteElementString("descEvento", "Solicitação de Apropriação de crédito presumido")
                            writer.WriteElementString("cOrgaoAutor", cOrgao)
                            writer.WriteElementString("tpAutor", vAutor)
                            writer.WriteElementString("verAplic", verAplic)

                            ' Presumed-credit requests need items. Each item must also resolve to
                            ' a numeric credit code before anything is written for it.
                            If rsItensEvento.RecordCount = 0 Then
                                Throw New Exception("Evento 211110 exige itens.")
                            End If

                            If rsItensEvento.RecordCount > 0 Then
                                While Not rsItensEvento.EOF

                                    Dim nItem As String = rsItensEvento.Fields("NR_ITEM_NFE").Value.ToString
                                    ' The item's CD_CREDITO_PRESUMIDO is matched against CD_ID in
                                    ' TBL_CREDITO_PRESUMIDO_IBS_CBS, and the returned code is what
                                    ' gets written. This lookup passes an empty first argument
                                    ' where the other lookups pass the current method name.
                                    Dim cCredPres As String =
                                                             Funcoes.Busca_Campo_Tabela(
                                                                    "",
                                                                    "",
                                                                    "CD_CREDITO_PRESUMIDO",
                                                                    "TBL_CREDITO_PRESUMIDO_IBS_CBS",
                                                                    String.Format(
                                                                        "CD_ID = {0}",
                                                                        rsItensEvento.Fields("CD_CREDITO_PRESUMIDO").Value),
                                                                    "",
                                                                    "")

                                    ' A blank or non-numeric lookup result stops the method and
                                    ' names the item number in the message. Groups for earlier
                                    ' items have already been written to the file by then.
                                    If Not IsNumeric(cCredPres) Then
                                        Throw New Exception(String.Concat("O item ", nItem, " não tem código de Crédito Presumido Informado!"))
                                    End If

                                    ' The CBS base column is the divisor for both percentages, and
                                    ' it is also written as vBCCredPres.
                                    Dim VlBaseCredPres As Double = CDbl(rsItensEvento.Fields("VL_BASE_CREDITO_PRESUMIDO_CBS").Value)
                                    Dim VlCredPres_IBS As Double = CDbl(rsItensEvento.Fields("VL_CREDITO_PRESUMIDO_IBS").Value)
                                    Dim VlCredPres_CBS As Double = CDbl(rsItensEvento.Fields("VL_CREDITO_PRESUMIDO_CBS").Value)

                                    ' Evitar divisão por zero
                                    Dim pCredPres_IBS As Double = 0
                                    Dim pCredPres_CBS As Double = 0

                                    ' With a zero or negative base, both percentages stay 0. For
                                    ' example, base 1000, IBS credit 10 and CBS credit 15 give
                                    ' pCredPres 1.00 and 1.50.
                                    If VlBaseCredPres > 0 Then
                                        pCredPres_CBS = (VlCredPres_CBS / VlBaseCredPres) * 100
                                        pCredPres_IBS = (VlCredPres_IBS / VlBaseCredPres) * 100
                                    End If


                                    writer.WriteStartElement("gCredPresOper")

                                    writer.WriteAttributeString("nItem", nItem)
                                    writer.WriteElementString("vBCCredPres", Math.Round(VlBaseCredPres, 2).ToString("0.00", Globalization.CultureInfo.InvariantCulture))     ' Valor a ser abatido da BC do IBS e da CBS
                                    ' The numeric code is padded to two digits, so a stored "1"
                                    ' becomes "01".
                                    writer.WriteElementString("cCredPres", String.Format("{0}", Format(CDbl(cCredPres), "00")))


                                    ' Grupo do IBS
                                    writer.WriteStartElement("gIBSCredPres")
                                    writer.WriteElementString("pCredPres", Math.Round(pCredPres_IBS, 2).ToString("0.00", Globalization.CultureInfo.InvariantCulture))
                                    writer.WriteElementString("vCredPres", Math.Round(VlCredPres_IBS, 2).ToString("0.00", Globalization.CultureInfo.InvariantCulture))       ' Valor do IBS a ser abatido do IBS a recolher
                                    writer.WriteEndElement()

                                    ' Grupo do CBS
                                    writer.WriteStartElement("gCBSCredPres")
                                    writer.WriteElementString("pCredPres", Math.Round(pCredPres_CBS, 2).ToString("0.00", Globalization.CultureInfo.InvariantCulture))
                                    writer.WriteElementString("vCredPres", Math.Round(VlCredPres_CBS, 2).ToString("0.00", Globalization.CultureInfo.InvariantCulture))
                                    writer.WriteEndElement()

                                    ' This end closes gCredPresOper. It must come before MoveNext
                                    ' so that each item gets its own group.
                                    writer.WriteEndElement()
                                    rsItensEvento.MoveNext()
                                End While
                            End If

                        Case "211120"
                            writer.WriteElementString("descEvento", "Destinação de item para consumo pessoal")
                            writer.WriteElementString("cOrgaoAutor", cOrgao)
                            writer.WriteElementString("tpAutor", vAutor)
                            writer.WriteElementString("verAplic", verAplic)

                            If rsItensEvento.RecordCount = 0 Then
                                Throw New Exception("Evento 211120 exige itens.")
                            End If

                            If rsItensEvento.RecordCount > 0 Then
                                While Not rsItensEvento.EOF
                                    ' Besides the gConsumo values and stock data, each item also
                                    ' carries a DFeReferenciado block that points back to this
                                    ' same NF-e.
                                    Dim nItem As String = rsItensEvento.Fields("NR_ITEM_NFE").Value.ToString
                                    Dim vIBS As Double = CDbl(rsItensEvento.Fields("VL_IBS_ESTADUAL").Value) + CDbl(rsItensEvento.Fields("VL_IBS_MUNICIPAL").Value)
                                    writer.WriteStartElement("gConsumo")
                                    writer.WriteAttributeString("nItem", nItem)
                                    writer.WriteElementString("vIBS", vIBS.ToString("0.00", Globalization.CultureInfo.InvariantCulture))
                                    writer.WriteElementString("vCBS", CDbl(rsItensEvento.Fields("VL_CBS").Value).ToString("0.00", Globalization.CultureInfo.InvariantCulture))

                                    writer.WriteStartElement("gControleEstoque")

                                    writer.WriteElementString("qConsumo", CDbl(rsItensEvento.Fields("NR_QUANTIDADE").Value).ToString("0.0000", Globalization.CultureInfo.InvariantCulture))

                                    writer.WriteElementString("uConsumo", rsItensEvento.Fields("DS_UNIDADE").Value.ToString)
                                    writer.WriteEndElement()

                                    'Referência de documento Fiscal 
                                    'chaveAcesso - Chave Acesso DFe
                                    writer.WriteStartElement("DFeReferenciado")
                                    ' chaveAcesso repeats the event's own NF-e key, and nItem
                                    ' repeats the attribute value of the enclosing group.
                                    writer.WriteElementString("chaveAcesso", chaveNFE)
                                    writer.WriteElementString("nItem", nItem)
                                    writer.WriteEndElement()

                                    ' This closes gConsumo after both inner groups,
                                    ' gControleEstoque and DFeReferenciado, have been closed.
                                    writer.WriteEndElement()

                                    rsItensEvento.MoveNext()
                                End While
                            End If

                        Case "211124"
                            writer.WriteElementString("descEvento", "Perecimento, perda, roubo ou furto durante o transporte contratado pelo adquirente")
                            writer.WriteElementString("cOrgaoAutor", cOrgao)
                            writer.WriteElementString("tpAutor", vAutor)
                            writer.WriteElementString("verAplic", verAplic)

                            If rsItensEvento.RecordCount = 0 Then
                                Throw New Exception("Evento 211124 exige itens.")
                            End If

                            If rsItensEvento.RecordCount > 0 Then
                                While Not rsItensEvento.EOF
                                    ' Unlike 112130, this branch writes no rounding step and no
                                    ' credit pair, and it always uses four decimals for the
                                    ' quantity.
                                    Dim nItem As String = rsItensEvento.Fields("NR_ITEM_NFE").Value.ToString
                                    Dim vIBS As Double = CDbl(rsItensEvento.Fields("VL_IBS_ESTADUAL").Value) + CDbl(rsItensEvento.Fields("VL_IBS_MUNICIPAL").Value)

                                    writer.WriteStartElement("gPerecimento")
                                    writer.WriteAttributeString("nItem", nItem)
                                    writer.WriteElementString("vIBS", vIBS.ToString("0.00", Globalization.CultureInfo.InvariantCulture))
                                    writer.WriteElementString("vCBS", CDbl(rsItensEvento.Fields("VL_CBS").Value).ToString("0.00", Globalization.CultureInfo.InvariantCulture))

                                    writer.WriteStartElement("gControleEstoque")
                                    writer.WriteElementString("qPerecimento", CDbl(rsItensEvento.Fields("NR_QUANTIDADE").Value).ToString("0.0000", Globalization.CultureInfo.InvariantCulture))

                                    writer.WriteElementString("uPerecimento", rsItensEvento.Fields("DS_UNIDADE").Value.ToString)
                                    writer.WriteEndElement()
                                    writer.WriteEndElement()

                                    rsItensEvento.MoveNext()
                                End While
                            End If


                        Case "211130"
                            writer.WriteElementString("descEvento", "Imobilização de Item")
                            writer.WriteElementString("cOrgaoAutor", cOrgao)
                            writer.WriteElementString("tpAutor", vAutor)
                            writer.WriteElementString("verAplic", verAplic)

                            If rsItensEvento.RecordCount = 0 Then
                                Throw New Exception("Evento 211130 exige itens.")
                            End If

                            If rsItensEvento.RecordCount > 0 Then
                                While Not rsItensEvento.EOF
                                    Dim nItem As String = rsItensEvento.Fields("NR_ITEM_NFE").Value.ToString
                                    Dim vIBS As Double = CDbl(rsItensEvento.Fields("VL_IBS_ESTADUAL").Value) + CDbl(rsItensEvento.Fields("VL_IBS_MUNICIPAL").Value)

                                    ' The structure is the same as the other consumption-style
                                    ' groups, using the Imobilizado element names.
                                    writer.WriteStartElement("gImobilizacao")
                                    writer.WriteAttributeString("nItem", nItem)
                                    writer.WriteElementString("vIBS", vIBS.ToString("0.00", Globalization.CultureInfo.InvariantCulture))
                                    writer.WriteElementString("vCBS", CDbl(rsItensEvento.Fields("VL_CBS").Value).ToString("0.00", Globalization.CultureInfo.InvariantCulture))

                                    writer.WriteStartElement("gControleEstoque")

                                    writer.WriteElementString("qImobilizado", CDbl(rsItensEvento.Fields("NR_QUANTIDADE").Value).ToString("0.0000", Globalization.CultureInfo.InvariantCulture))
                                    writer.WriteElementString("uImobilizado", rsItensEvento.Fields("DS_UNIDADE").Value.ToString)
                                    writer.WriteEndElement()
                                    writer.WriteEndElement()

                                    rsItensEvento.MoveNext()
                                End While
                            End If


                        Case "211140"
                            writer.WriteElementString("descEvento", "Solicitação de Apropriação de Crédito de Combustível")
                            writer.WriteElementString("cOrgaoAutor", cOrgao)
                            writer.WriteElementString("tpAutor", vAutor)
                            writer.WriteElementString("verAplic", verAplic)

                            If rsItensEvento.RecordCount = 0 Then
                                Throw New Exception("Evento 211140 exige itens.")
                            End If

                            If rsItensEvento.RecordCount > 0 Then
                                While Not rsItensEvento.EOF
                                    Dim nItem As String = rsItensEvento.Fields("NR_ITEM_NFE").Value.ToString
                                    Dim vIBS As Double = CDbl(rsItensEvento.Fields("VL_IBS_ESTADUAL").Value) + CDbl(rsItensEvento.Fields("VL_IBS_MUNICIPAL").Value)

                                    ' Fuel items use gConsumoComb with the qComb and uComb names.
                                    ' Otherwise the layout matches the consumption groups.
                                    writer.WriteStartElement("gConsumoComb")
                                    writer.WriteAttributeString("nItem", nItem)
                                    writer.WriteElementString("vIBS", vIBS.ToString("0.00", Globalization.CultureInfo.InvariantCulture))
                                    writer.WriteElementString("vCBS", CDbl(rsItensEvento.Fields("VL_CBS").Value).ToString("0.00", Globalization.CultureInfo.InvariantCulture))

                                    writer.WriteStartElement("gControleEstoque")

                                    writer.WriteElementString("qComb", CDbl(rsItensEvento.Fields("NR_QUANTIDADE").Value).ToString("0.0000", Globalization.CultureInfo.InvariantCulture))
                                    writer.WriteElementString("uComb", rsItensEvento.Fields("DS_UNIDADE").Value.ToString)
                                    writer.WriteEndElement()
                                    writer.WriteEndElement()

                                    rsItensEvento.MoveNext()
                                End While
                            End If

                        Case "211150"
                            writer.WriteElementString("descEvento", "Solicitação de Apropriação de Crédito para bens e serviços que dependem de atividade do adquirente")
                            writer.WriteElementString("cOrgaoAutor", cOrgao)
                            writer.WriteElementString("tpAutor", vAutor)
                            writer.WriteElementString("verAplic", verAplic)

                            If rsItensEvento.RecordCount = 0 Then
                                Throw New Exception("Evento 211150 exige itens.")
                            End If

                            If rsItensEvento.RecordCount > 0 Then

                                ' These items carry only the two credit values, with no
                                ' stock-control subgroup and no tax values.
                                While Not rsItensEvento.EOF
                                    Dim nItem As String = rsItensEvento.Fields("NR_ITEM_NFE").Value.ToString

                                    writer.WriteStartElement("gCredito")
                                    writer.WriteAttributeString("nItem", nItem)
                                    ' The credit values are formatted without rounding. "0.00"
                                    ' already rounds to two places when it formats the number.
                                    writer.WriteElementString("vCredIBS", CDbl(rsItensEvento.Fields("VL_CREDITO_IBS").Value).ToString("0.00", Globalization.CultureInfo.InvariantCulture))
                                    writer.WriteElementString("vCredCBS", CDbl(rsItensEvento.Fields("VL_CREDITO_CBS").Value).ToString("0.00", Globalization.CultureInfo.InvariantCulture))
                                    writer.WriteEndElement()

                                    rsItensEvento.MoveNext()
                                End While
                            End If
                    End Select
                ' Any code not listed throws here. The header elements have already been written
                ' to the open file at this point.
                Case Else
                    Throw New Exception("Tipo de evento não suportado: " & Evento)
            End Select

            ' detEvento 
            writer.WriteEndElement()

            ' infEvento 
            writer.WriteEndElement()

            ' evento 
            writer.WriteEndElement()

            ' envEvento 
            writer.WriteEndElement()
            ' The four end calls above close detEvento, infEvento, evento and envEvento in reverse
            ' order of opening. WriteEndDocument then completes the document before the Using
            ' block disposes the writer and flushes the file.
            writer.WriteEndDocument()

        End Using

        ' The path is returned from inside the Try, so the Finally still runs before the caller
        ' receives it.
        Return caminho

        Finally
            ' Both recordsets are passed to Fechar_Recordset whether generation succeeded or
            ' threw.
            Fechar_Recordset(RsEventoNfe)
            Fechar_Recordset(rsItensEvento)
        End Try

    End Function

End Class
