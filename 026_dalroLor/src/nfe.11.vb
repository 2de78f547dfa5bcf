' Builds NF-e request XML files on disk under the application folder: a download request for one
' access key, correction letter events for billing entries or other notes, recipient manifest
' events, and a number-range inutilization request, plus a helper that returns a count query for
' return-type notes. Each writer method posts a busy message on frm_Principal, reads its data from
' a database view through Abrir_RecordSet or from frm_Nfe_Inutilizacao text boxes, strips the
' CPF/CNPJ mask, and writes the document with a UTF-8 XmlTextWriter. The environment and state
' code come from the shared Ambiente_NFE and UF_N helpers. On success the status returns to
' "Pronto."; any exception goes to Trata_Erros with the method name.
Imports ADODB
Imports System.Drawing.Printing
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Xml

Partial Public Class nfe

#Region "CRIACAO DA NFE EM XML"
    'PADRAO NOVO ABRIL 2011
    '==============================================================================================
    Public Sub XML_Download_NFE(ByVal Cod_Lancamento As String, ByVal Nr_CNPJ_Filial As String, ByVal Nr_Chave_NFe As String, ByVal Nr_Tela_NFe As Long, ByVal nsu As Integer)

        ' Declared outside the Try so the Catch block can still reach and close the writer if
        ' writing fails partway.
        Dim gravaXMLDownload As XmlTextWriter

        Try

            ' DoEvents lets the status bar repaint before the file work runs on the UI thread.
            frm_Principal.st_Status.Text = " Aguarde... Gerando XML Download NF-e."
            Application.DoEvents()

            ' Removing dots, slash and hyphen turns a masked 18-character CNPJ into 14 digits, or
            ' a masked 14-character CPF into 11 digits, which drives the CNPJ/CPF choice below.
            Nr_CNPJ_Filial = Replace(Nr_CNPJ_Filial, ".", "")
            Nr_CNPJ_Filial = Replace(Nr_CNPJ_Filial, "/", "")
            Nr_CNPJ_Filial = Replace(Nr_CNPJ_Filial, "-", "")

            ' Any earlier request for the same key is deleted first, so the Solicitacao folder
            ' keeps one file per key.
            Dim file As String = My.Application.Info.DirectoryPath + "\NFe\Download\Solicitacao\" & Nr_Chave_NFe & ".xml"
            If IO.File.Exists(file) = True Then
                IO.File.Delete(file)
            End If
            gravaXMLDownload = New XmlTextWriter(file, System.Text.Encoding.UTF8)

            gravaXMLDownload.WriteStartDocument()

            ' Root element of the download request; the namespace and version 1.01 are written as
            ' plain attributes on it.
            gravaXMLDownload.WriteStartElement("distDFeInt")
            gravaXMLDownload.WriteAttributeString("xmlns", "http://www.portalfiscal.inf.br/nfe")
            gravaXMLDownload.WriteAttributeString("versao", "1.01")

            ' tpAmb comes from Ambiente_NFE, and cUFAutor is UF_N applied to the state text shown
            ' on the main form.
            gravaXMLDownload.WriteElementString("tpAmb", Ambiente_NFE())
            gravaXMLDownload.WriteElementString("cUFAutor", UF_N(frm_Principal.st_UF.Text))

            ' Exactly 14 digits is treated as a CNPJ; any other length, such as 11, is written as
            ' a CPF.
            If Len(Nr_CNPJ_Filial) = 14 Then
                gravaXMLDownload.WriteElementString("CNPJ", Nr_CNPJ_Filial)
            Else
                gravaXMLDownload.WriteElementString("CPF", Nr_CNPJ_Filial)
            End If

            ' consChNFe wraps the single key, so this request asks for one document by its access
            ' key.
            gravaXMLDownload.WriteStartElement("consChNFe")
            gravaXMLDownload.WriteElementString("chNFe", Nr_Chave_NFe)
            gravaXMLDownload.WriteEndElement()

            gravaXMLDownload.WriteEndElement()

            ' Close flushes the buffered XML and releases the file handle; if it is skipped, the
            ' file may be left empty or locked.
            gravaXMLDownload.Close()

            frm_Principal.st_Status.Text = "Pronto."

        Catch eGeral As Exception
            'CORRECAO PARA FECHAR ÚLTIMO XML ABERTO PARA GRAVACAO DE MENSAGEM DE ERRO
            Try
                ' The writer is Nothing if the failure happened before it was created, hence the
                ' check; the inner Try discards any error from Close so the original exception
                ' still reaches Trata_Erros.
                If gravaXMLDownload IsNot Nothing Then gravaXMLDownload.Close()
                gravaXMLDownload = Nothing
            Catch eFecha As Exception

            End Try

            Trata_Erros(eGeral.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try

    End Sub
    '==============================================================================================

    Public Sub XML_Carta_Correcao_Faturamento(ByVal Cod_Lancamento As String, ByVal Nr_Chave_CCe As String, ByVal Cod_Item As String)

        Dim SQL As String = ""
        ' The recordset is opened on the shared connection ConexaoBd.CnBanco and closed at the end
        ' of the With block.
        Dim RsDados As New ADODB.Recordset

        Dim gravaXMLCCe As XmlTextWriter

        Try

            SQL = ""

            frm_Principal.st_Status.Text = " Aguarde... Pesquisando Dados CC-e."
            Application.DoEvents()

            With RsDados

                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor makes ADO fill RecordCount with the real row count, which
                ' the RecordCount > 0 test below depends on.
                .CursorLocation = CursorLocationEnum.adUseClient

                ' Closes a recordset left open so that it can be reopened with the new query.
                If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()

                ' CLng turns both keys into whole numbers before they are joined into the SQL
                ' text; non-numeric text throws and ends in the Catch block.
                SQL = "SELECT * FROM DBO.SEL_NFE_FATURAMENTO_CARTA_CARRECAO WHERE CD_LANCAMENTO = " & CLng(Cod_Lancamento) & " AND CD_ITEM = " & CLng(Cod_Item)
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, "", 0, RsDados, SQL)
                SQL = String.Empty

                ' With no matching row, no file is written, yet the status still returns to
                ' "Pronto." with no message.
                If .RecordCount > 0 Then

                    Dim Nr_CNPJ_Filial As String

                    ' The branch's CPF/CNPJ comes from the row, not from a parameter, and is
                    ' unmasked the same way as in the download request.
                    Nr_CNPJ_Filial = Replace(.Fields("NR_CPFCNPJ_FILIAL").Value, ".", "")
                    Nr_CNPJ_Filial = Replace(Nr_CNPJ_Filial, "/", "")
                    Nr_CNPJ_Filial = Replace(Nr_CNPJ_Filial, "-", "")

                    ' The offset is the local UTC offset written with the "zzz" format, for
                    ' example -3 hours gives "-03:00". It is the offset in
                    ' force now, not on DT_CORRECAO.
                    Dim TimeZone As System.TimeZone = System.TimeZone.CurrentTimeZone
                    ' The date part of DT_CORRECAO and the time part of HR_CORRECAO are joined
                    ' with "T"; for example, a correction dated 2011-02-07 at 10:32:03 under a
                    ' -03:00 offset gives 2011-02-07T10:32:03-03:00.
                    Dim Dt_Hr_Evento As String

                    ' //Formato: 2011-02-07T10:32:03-03:00
                    Dt_Hr_Evento = Format(.Fields("DT_CORRECAO").Value, "yyyy-MM-dd") & "T" & Format(.Fields("HR_CORRECAO").Value, "HH:mm:ss") & Now.ToString("zzz")

                    ' The file name uses the Nr_Chave_CCe argument, while the Id attribute below
                    ' is built from the row's NR_CHAVE_NFE.
                    Dim file As String = My.Application.Info.DirectoryPath + "\CCe\Geradas\ID110110" & Nr_Chave_CCe & ".xml"
                    If IO.File.Exists(file) = True Then
                        IO.File.Delete(file)
                    End If
                    gravaXMLCCe = New XmlTextWriter(file, System.Text.Encoding.UTF8)

                    gravaXMLCCe.WriteStartDocument()

                    gravaXMLCCe.WriteStartElement("evento")
                    gravaXMLCCe.WriteAttributeString("xmlns", "http://www.portalfiscal.inf.br/nfe")
                    gravaXMLCCe.WriteAttributeString("versao", "1.00")

                    gravaXMLCCe.WriteStartElement("infEvento")

                    ' The Id is "ID", the event type 110110, the note key, and the sequence padded
                    ' to two digits; Cod_Item "3" gives suffix "03", and "12" stays "12". CDbl
                    ' throws on non-numeric text.
                    gravaXMLCCe.WriteAttributeString("Id", "ID110110" & .Fields("NR_CHAVE_NFE").Value & Format(CDbl(Cod_Item), "00"))

                    'Possíveis órgãos a serem informados como autor do evento
                    gravaXMLCCe.WriteElementString("cOrgao", UF_N(frm_Principal.st_UF.Text)) 'CODIGO DA UF

                    gravaXMLCCe.WriteElementString("tpAmb", Ambiente_NFE())

                    ' Same length rule as the download request: 14 digits means CNPJ, anything
                    ' else means CPF.
                    If Nr_CNPJ_Filial.Length = 14 Then
                        gravaXMLCCe.WriteElementString("CNPJ", Nr_CNPJ_Filial)
                    Else
                        gravaXMLCCe.WriteElementString("CPF", Nr_CNPJ_Filial)
                    End If

                    gravaXMLCCe.WriteElementString("chNFe", .Fields("NR_CHAVE_NFE").Value)
                    gravaXMLCCe.WriteElementString("dhEvento", Dt_Hr_Evento)
                    gravaXMLCCe.WriteElementString("tpEvento", "110110")

                    ' nSeqEvento takes Cod_Item unpadded, so "3" is written here as 3, while the
                    ' Id above ends in 03.
                    gravaXMLCCe.WriteElementString("nSeqEvento", Cod_Item)
                    gravaXMLCCe.WriteElementString("verEvento", "1.00")
                    gravaXMLCCe.WriteStartElement("detEvento")
                    gravaXMLCCe.WriteAttributeString("versao", "1.00")
                    gravaXMLCCe.WriteElementString("descEvento", "Carta de Correcao")

                    ' DS_CORRECAO holds the correction text entered for this item and is written
                    ' without changes.
                    gravaXMLCCe.WriteElementString("xCorrecao", .Fields("DS_CORRECAO").Value)
                    ' xCondUso is a fixed text and is the same for every correction letter.
                    gravaXMLCCe.WriteElementString("xCondUso", "A Carta de Correcao e disciplinada pelo paragrafo 1o-A do art. 7o do Convenio S/N, de 15 de dezembro de 1970 e pode ser utilizada " & _
                                                               "para regularizacao de erro ocorrido na emissao de documento fiscal, desde que o erro nao esteja relacionado com: " & _
                                                               "I - as variaveis que determinam o valor do imposto tais como: base de calculo, aliquota, diferenca de preco, quantidade, " & _
                                                               "valor da operacao ou da prestacao; " & _
                                                               "II - a correcao de dados cadastrais que implique mudanca do remetente ou do destinatario; " & _
                                                               "III - a data de emissao ou de saida.")

                    ' This closes only detEvento; the Close call then auto-closes the still-open
                    ' infEvento and evento elements.
                    gravaXMLCCe.WriteEndElement()

                    gravaXMLCCe.Close()

                End If

                ' State 1 is adStateOpen; the recordset is closed and released whether or not a
                ' row was found.
                If RsDados.State = 1 Then RsDados.Close()
                RsDados = Nothing

            End With

            frm_Principal.st_Status.Text = "Pronto."

        Catch eGeral As Exception
            'CORRECAO PARA FECHAR ÚLTIMO XML ABERTO PARA GRAVACAO DE MENSAGEM DE ERRO
            Try
                If gravaXMLCCe IsNot Nothing Then gravaXMLCCe.Close()
                gravaXMLCCe = Nothing
            Catch eFecha As Exception

            End Try

            Trata_Erros(eGeral.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Returns, without running it, a query that counts notes with code codigoNota whose document
    ''' type has CD_TIPO_DEVOLUCAO 1 or 2; a count of 0 means the note is not of those return types.
    ''' </summary>
    Private Function RetornarSqlPesquisaNotaDevolucaoTalroLix(codigoNota As Integer) As String

        Dim sql As New Text.StringBuilder

        sql.AppendLine("SELECT COUNT(*)")
        sql.AppendLine("FROM TBL_NOTAS_EMITIDAS")
        sql.AppendLine("INNER JOIN TBL_TIPO_DOCUMENTOS ON TBL_TIPO_DOCUMENTOS.CD_TIPODOCUMENTO = TBL_NOTAS_EMITIDAS.CD_TIPODOCUMENTO")
        sql.AppendLine("WHERE TBL_TIPO_DOCUMENTOS.CD_TIPO_DEVOLUCAO in(1,2) AND")
        ' codigoNota is an Integer, so String.Format can only put a number into the WHERE clause.
        sql.AppendLine(String.Format("      CD_NOTA = {0}", codigoNota))

        Return sql.ToString()
    End Function

    ''' <summary>
    ''' Builds the same correction letter as XML_Carta_Correcao_Faturamento, but reads from the
    ''' other-notes view, where the first argument is matched against CD_NOTA instead of
    ''' CD_LANCAMENTO.
    ''' </summary>
    Public Sub XML_Carta_Correcao_Outras_Notas(ByVal Cod_Lancamento As String, ByVal Nr_Chave_CCe As String, ByVal Cod_Item As String)

        Dim SQL As String = ""
        Dim RsDados As New ADODB.Recordset

        Dim gravaXMLCCe As XmlTextWriter

        Try

            SQL = ""

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados CC-e."
            Application.DoEvents()

            With RsDados

                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()

                ' Both values go through CLng, so non-numeric text throws before the query runs.
                SQL = "SELECT * FROM DBO.SEL_NFE_OUTRAS_NOTAS_CARTA_CARRECAO WHERE CD_NOTA = " & CLng(Cod_Lancamento) & " AND CD_ITEM = " & CLng(Cod_Item)
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, "", 0, RsDados, SQL)
                SQL = String.Empty

                If .RecordCount > 0 Then

                    Dim Nr_CNPJ_Filial As String

                    Nr_CNPJ_Filial = Replace(.Fields("NR_CPFCNPJ_FILIAL").Value, ".", "")
                    Nr_CNPJ_Filial = Replace(Nr_CNPJ_Filial, "/", "")
                    Nr_CNPJ_Filial = Replace(Nr_CNPJ_Filial, "-", "")

                    ''//Formato: 2011-02-07T10:32:03-03:00
                    'TimeZone correction as the value should be expressed as a time relative to UTC in ISO 8601 format.
                    Dim TimeZone As System.TimeZone = System.TimeZone.CurrentTimeZone
                    Dim Dt_Hr_Evento As String

                    ' The offset comes from Now, so it is the machine's current offset rather than
                    ' the one in force on DT_CORRECAO.
                    Dt_Hr_Evento = Format(.Fields("DT_CORRECAO").Value, "yyyy-MM-dd") & "T" & Format(.Fields("HR_CORRECAO").Value, "HH:mm:ss") & Now.ToString("zzz")

                    Dim file As String = My.Application.Info.DirectoryPath + "\CCe\Geradas\ID110110" & Nr_Chave_CCe & ".xml"
                    If IO.File.Exists(file) = True Then
                        IO.File.Delete(file)
                    End If
                    gravaXMLCCe = New XmlTextWriter(file, System.Text.Encoding.UTF8)

                    gravaXMLCCe.WriteStartDocument()

                    gravaXMLCCe.WriteStartElement("evento")
                    gravaXMLCCe.WriteAttributeString("xmlns", "http://www.portalfiscal.inf.br/nfe")
                    gravaXMLCCe.WriteAttributeString("versao", "1.00")

                    gravaXMLCCe.WriteStartElement("infEvento")

                    ' Same Id scheme as for billing corrections: ID110110, the note key, then
                    ' Cod_Item padded to two digits.
                    gravaXMLCCe.WriteAttributeString("Id", "ID110110" & .Fields("NR_CHAVE_NFE").Value & Format(CDbl(Cod_Item), "00"))

                    'Possíveis órgãos a serem informados como autor do evento
                    gravaXMLCCe.WriteElementString("cOrgao", UF_N(frm_Principal.st_UF.Text)) 'CODIGO DA UF

                    gravaXMLCCe.WriteElementString("tpAmb", Ambiente_NFE())

                    If Nr_CNPJ_Filial.Length = 14 Then
                        gravaXMLCCe.WriteElementString("CNPJ", Nr_CNPJ_Filial)
                    Else
                        gravaXMLCCe.WriteElementString("CPF", Nr_CNPJ_Filial)
                    End If

                    gravaXMLCCe.WriteElementString("chNFe", .Fields("NR_CHAVE_NFE").Value)
                    gravaXMLCCe.WriteElementString("dhEvento", Dt_Hr_Evento)
                    gravaXMLCCe.WriteElementString("tpEvento", "110110")

                    gravaXMLCCe.WriteElementString("nSeqEvento", Cod_Item)
                    gravaXMLCCe.WriteElementString("verEvento", "1.00")
                    gravaXMLCCe.WriteStartElement("detEvento")
                    gravaXMLCCe.WriteAttributeString("versao", "1.00")
                    gravaXMLCCe.WriteElementString("descEvento", "Carta de Correcao")

                    gravaXMLCCe.WriteElementString("xCorrecao", .Fields("DS_CORRECAO").Value)
                    gravaXMLCCe.WriteElementString("xCondUso", "A Carta de Correcao e disciplinada pelo paragrafo 1o-A do art. 7o do Convenio S/N, de 15 de dezembro de 1970 e pode ser utilizada " & _
                                                               "para regularizacao de erro ocorrido na emissao de documento fiscal, desde que o erro nao esteja relacionado com: " & _
                                                               "I - as variaveis que determinam o valor do imposto tais como: base de calculo, aliquota, diferenca de preco, quantidade, " & _
                                                               "valor da operacao ou da prestacao; " & _
                                                               "II - a correcao de dados cadastrais que implique mudanca do remetente ou do destinatario; " & _
                                                               "III - a data de emissao ou de saida.")

                    ' Only detEvento is closed explicitly; Close on the next line finishes
                    ' infEvento and evento.
                    gravaXMLCCe.WriteEndElement()

                    gravaXMLCCe.Close()

                End If

                If RsDados.State = 1 Then RsDados.Close()
                RsDados = Nothing

            End With

            frm_Principal.st_Status.Text = "Pronto."

        Catch eGeral As Exception
            'CORRECAO PARA FECHAR ÚLTIMO XML ABERTO PARA GRAVACAO DE MENSAGEM DE ERRO
            Try
                ' Releases the file handle if writing failed midway, so a later run can delete and
                ' rewrite the same path.
                If gravaXMLCCe IsNot Nothing Then gravaXMLCCe.Close()
                gravaXMLCCe = Nothing
            Catch eFecha As Exception

            End Try

            Trata_Erros(eGeral.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try

    End Sub

    '==============================================================================================
    Public Sub XML_Manifesto_Destinatario(ByVal Cod_Lancamento As String, ByVal Nr_CNPJ_Filial As String, ByVal Nr_Chave_MDe As String,
                                          ByVal Cod_Item As String)

        ' Builds a recipient manifest event from the row whose CD_ID equals Cod_Lancamento; the
        ' event type, note key, date, time and justification all come from that row.
        Dim SQL As String = ""
        Dim RsDados As New ADODB.Recordset

        Dim gravaXML_ManifestoDest As XmlTextWriter

        Try

            SQL = ""

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados MD-e."
            Application.DoEvents()

            With RsDados

                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()

                SQL = "SELECT * FROM DBO.SEL_NFE_MANIFESTO_DESTINATARIO WHERE CD_ID = " & CLng(Cod_Lancamento)
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, "", 0, RsDados, SQL)
                SQL = String.Empty

                If .RecordCount > 0 Then

                    ' Unlike the correction letters, the CNPJ comes from the argument and is
                    ' unmasked only when a row was found.
                    Nr_CNPJ_Filial = Replace(Nr_CNPJ_Filial, ".", "")
                    Nr_CNPJ_Filial = Replace(Nr_CNPJ_Filial, "/", "")
                    Nr_CNPJ_Filial = Replace(Nr_CNPJ_Filial, "-", "")

                    ''//Formato: 2011-02-07T10:32:03-03:00
                    'TimeZone correction as the value should be expressed as a time relative to UTC in ISO 8601 format.
                    Dim TimeZone As System.TimeZone = System.TimeZone.CurrentTimeZone
                    Dim Dt_Hr_Manifesto As String

                    ' Follows the same pattern as the correction letters: date from DT_MANIFESTO,
                    ' time from HR_MANIFESTO, offset from the current clock.
                    Dt_Hr_Manifesto = Format(.Fields("DT_MANIFESTO").Value, "yyyy-MM-dd") & "T" & Format(.Fields("HR_MANIFESTO").Value, "HH:mm:ss") & Now.ToString("zzz")

                    ' The file name puts CD_EVENTO before the key, so different manifest events
                    ' for one note go to separate files.
                    Dim file As String = My.Application.Info.DirectoryPath + "\MDe\Geradas\ID" & .Fields("CD_EVENTO").Value & Nr_Chave_MDe & ".xml"
                    If IO.File.Exists(file) = True Then
                        IO.File.Delete(file)
                    End If
                    ' Cod_Evento_NFE is shared state outside this method; it holds the event code
                    ' of the last manifest file that was started.
                    Cod_Evento_NFE = .Fields("CD_EVENTO").Value
                    gravaXML_ManifestoDest = New XmlTextWriter(file, System.Text.Encoding.UTF8)

                    gravaXML_ManifestoDest.WriteStartDocument()

                    gravaXML_ManifestoDest.WriteStartElement("evento")
                    gravaXML_ManifestoDest.WriteAttributeString("xmlns", "http://www.portalfiscal.inf.br/nfe")
                    gravaXML_ManifestoDest.WriteAttributeString("versao", "1.00")
                    gravaXML_ManifestoDest.WriteStartElement("infEvento")
                    ' The sequence is fixed at 1 and formatted as "01", matching the constant
                    ' nSeqEvento below, so the Id is "ID", the event code, the key and "01".
                    gravaXML_ManifestoDest.WriteAttributeString("Id", "ID" & .Fields("CD_EVENTO").Value & .Fields("NR_CHAVE_NFE").Value & Format(CDbl("1"), "00"))
                    'Possíveis órgãos a serem informados como autor do evento - TEMOS Q DEIXAR DESTA FORMA, RECEPTOR
                    gravaXML_ManifestoDest.WriteElementString("cOrgao", "91")          '# Ambiente Nacional 91

                    gravaXML_ManifestoDest.WriteElementString("tpAmb", Ambiente_NFE()) 'tag identificando o ambiente: 2- Homologação / 1- Produção

                    ' The stripped number is always written under CNPJ here, with no length check.
                    gravaXML_ManifestoDest.WriteElementString("CNPJ", Nr_CNPJ_Filial)  '# Empresa Emitente interessada nos eventos MD-e #
                    gravaXML_ManifestoDest.WriteElementString("chNFe", .Fields("NR_CHAVE_NFE").Value)
                    gravaXML_ManifestoDest.WriteElementString("dhEvento", Dt_Hr_Manifesto)
                    ' tpEvento repeats CD_EVENTO, the same code used in the Id and the file name.
                    gravaXML_ManifestoDest.WriteElementString("tpEvento", .Fields("CD_EVENTO").Value)
                    gravaXML_ManifestoDest.WriteElementString("nSeqEvento", "1")
                    gravaXML_ManifestoDest.WriteElementString("verEvento", "1.00")

                    gravaXML_ManifestoDest.WriteStartElement("detEvento") '<detEvento versao="1.00">
                    gravaXML_ManifestoDest.WriteAttributeString("versao", "1.00")

                    ' Only the four listed codes write a descEvento; any other CD_EVENTO value
                    ' leaves detEvento without one.
                    Select Case .Fields("CD_EVENTO").Value
                        Case 210200  '# Confirmação da Operacao #
                            '<descEvento>Confirmacao da Operacao</descEvento>
                            gravaXML_ManifestoDest.WriteElementString("descEvento", "Confirmacao da Operacao")

                        Case 210210  '# Ciência da Operacao #
                            '<descEvento>Ciencia da Operacao</descEvento>
                            gravaXML_ManifestoDest.WriteElementString("descEvento", "Ciencia da Operacao")

                        Case 210220  '# Desconhecimento da Operacao #
                            '<descEvento>Desconhecimento da Operacao</descEvento>
                            gravaXML_ManifestoDest.WriteElementString("descEvento", "Desconhecimento da Operacao")

                        Case 210240  '# Operacao não Realizada #
                            '<descEvento>Operação Não Realizada</descEvento>
                            gravaXML_ManifestoDest.WriteElementString("descEvento", "Operacao nao Realizada")

                    End Select

                    ' xJust is written only when DS_JUSTIFICATIVA is not NULL; an empty string
                    ' would still be written as an empty element.
                    If IsDBNull(.Fields("DS_JUSTIFICATIVA").Value) = False Then
                        gravaXML_ManifestoDest.WriteElementString("xJust", .Fields("DS_JUSTIFICATIVA").Value)
                    End If
                    ' Closes detEvento; the remaining open elements are closed by the Close call
                    ' that follows.
                    gravaXML_ManifestoDest.WriteEndElement()

                    gravaXML_ManifestoDest.Close()

                End If

                If RsDados.State = 1 Then RsDados.Close()
                RsDados = Nothing

            End With

            frm_Principal.st_Status.Text = "Pronto."

        Catch eGeral As Exception
            'CORRECAO PARA FECHAR ÚLTIMO XML ABERTO PARA GRAVACAO DE MENSAGEM DE ERRO
            Try
                If gravaXML_ManifestoDest IsNot Nothing Then gravaXML_ManifestoDest.Close()
                gravaXML_ManifestoDest = Nothing
            Catch eFecha As Exception

            End Try

            Trata_Erros(eGeral.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Writes an inutilization request for a range of numbers, taking the model, series, range,
    ''' year and justification from frm_Nfe_Inutilizacao, so that form must be loaded and filled
    ''' first.
    ''' </summary>
    Public Sub XML_Inutilizacao_2(ByVal Nr_ChaveNFE As String, ByVal Nr_CNPJ As String)

        Dim gravaXML_Inutilizacao As XmlTextWriter

        Try

            frm_Principal.st_Status.Text = "Aguarde... Gerando Arquivo Inutilização NF-e."
            Application.DoEvents()

            ' There is no delete step; this XmlTextWriter constructor creates the file and
            ' overwrites any existing file with the same name.
            gravaXML_Inutilizacao = New XmlTextWriter(My.Application.Info.DirectoryPath + "\NFe\Inutilizadas\" & Nr_ChaveNFE & "-ped-inu.xml", System.Text.Encoding.UTF8)

            gravaXML_Inutilizacao.WriteStartDocument()

            gravaXML_Inutilizacao.WriteStartElement("inutNFe")
            gravaXML_Inutilizacao.WriteAttributeString("xmlns", "http://www.portalfiscal.inf.br/nfe")
            ' The version attribute comes from Versao_Dados for the "inutNFe" layout instead of a
            ' fixed string.
            gravaXML_Inutilizacao.WriteAttributeString("versao", Versao_Dados("inutNFe"))

            gravaXML_Inutilizacao.WriteStartElement("infInut")
            ' PadLeft adds leading zeros only up to 14 characters; a longer Nr_ChaveNFE is used as
            ' it is.
            gravaXML_Inutilizacao.WriteAttributeString("Id", "ID" & Nr_ChaveNFE.PadLeft(14, "0"c))
            gravaXML_Inutilizacao.WriteElementString("tpAmb", Ambiente_NFE()) '# Tipo de ambiente: 1 - Produção, 2 – Homologação
            gravaXML_Inutilizacao.WriteElementString("xServ", "INUTILIZAR")
            gravaXML_Inutilizacao.WriteElementString("cUF", UF_N(frm_Principal.st_UF.Text)) '# Código da UF do emitente#
            ' Mid takes the third and fourth characters, so a four-digit year becomes its last two
            ' digits; a shorter entry gives fewer characters.
            gravaXML_Inutilizacao.WriteElementString("ano", Mid(frm_Nfe_Inutilizacao.txt_Ano.Text, 3, 2))
            ' Nr_CNPJ is used as passed, with no mask removal, so it must already be digits only
            ' for the 14-character CNPJ test to work.
            If Nr_CNPJ.Length = 14 Then
                gravaXML_Inutilizacao.WriteElementString("CNPJ", Nr_CNPJ)
            Else
                gravaXML_Inutilizacao.WriteElementString("CPF", Nr_CNPJ)
            End If
            ' These fields are copied from the text boxes without checks; spaces or blanks go into
            ' the XML as entered.
            gravaXML_Inutilizacao.WriteElementString("mod", frm_Nfe_Inutilizacao.txt_Modelo.Text)
            gravaXML_Inutilizacao.WriteElementString("serie", frm_Nfe_Inutilizacao.txt_Serie.Text)
            gravaXML_Inutilizacao.WriteElementString("nNFIni", frm_Nfe_Inutilizacao.txt_NrInicial.Text)
            gravaXML_Inutilizacao.WriteElementString("nNFFin", frm_Nfe_Inutilizacao.txt_NrFinal.Text)
            gravaXML_Inutilizacao.WriteElementString("xJust", frm_Nfe_Inutilizacao.txt_Justificativa.Text)
            ' The first WriteEndElement closes infInut and the second closes inutNFe, so the
            ' document is complete before Close.
            gravaXML_Inutilizacao.WriteEndElement()

            gravaXML_Inutilizacao.WriteEndElement()

            gravaXML_Inutilizacao.Close()

            frm_Principal.st_Status.Text = "Pronto."

        Catch eGeral As Exception
            ' This Catch does not close the writer; a failure after it is created leaves the file
            ' handle to the garbage collector.
            Trata_Erros(eGeral.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try

    End Sub

#End Region

End Class
