' Sends a tax-reform event XML to the NF-e event reception web service and records the outcome in
' TBL_EVENTO by event code, and writes the presumed-credit (IBS/CBS) group of an item's XML from a
' recordset row. The send path reads the file, picks the endpoint and client certificate, posts
' the root element, then parses the reply twice and writes status, protocol and state back. On the
' XML side, GerarTagsgCredPresOper asks ItemUsaCreditoPresumido whether the item qualifies and
' asks BuscaCreditoPresumido for the code to emit. Queries embed values as literals, with single
' quotes doubled.
Imports System.Security.Cryptography.X509Certificates
Imports System.IO
Imports System.Xml
Imports System.Xml.Linq
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Entities.Contabilidade

Partial Public Class nfe

  ''' <summary>
  ''' Returns without sending when the file or a certificate is missing. An exception anywhere,
  ''' including a reply with no cStat element, is caught and stops the remaining updates, but
  ''' updates already run are kept.
  ''' </summary>
  Public Sub WS_Enviar_Evento_Reforma(caminhoXml As String, codigoEvento As Integer)

    Dim naturezaEvento As String = vbNewLine &
      "Natureza do Evento WS: " & System.Reflection.MethodBase.GetCurrentMethod().Name

    Dim certificado As X509Certificate2 = New X509Certificate2

    Try

      ' Verificar se o arquivo XML existe
      If Not System.IO.File.Exists(caminhoXml) Then
        Dim mensagemArquivo As String = "Arquivo XML do Evento não encontrado." & naturezaEvento
        Return
      End If


      ' Ler o conteúdo do arquivo XML
      Dim conteudoXML As String = System.IO.File.ReadAllText(caminhoXml)

      ' Criar o cliente do serviço de recepção de evento
      Dim ws As New NfeRecepcaoEvento4.NFeRecepcaoEvento4

      ' Definir a URL dependendo do ambiente (produção ou homologação)
      If Ambiente_NFE() = 2 Then
        ' An Ambiente_NFE() value of 2 selects the homologation endpoint, and any other value goes
        ' to production.
        ws.Url = "https://nfe-homologacao.svrs.rs.gov.br/ws/recepcaoevento/recepcaoevento4.asmx"
      Else
        ws.Url = "https://nfe.svrs.rs.gov.br/ws/recepcaoevento/recepcaoevento4.asmx"
      End If

      ' Carregar o certificado digital para autenticação no WS
      Dim certificateX509 As X509Certificate2 = Nothing
      Dim certificados As X509Certificate2Collection = Nothing

      ' The central certificate service takes precedence. Otherwise the first certificate of the
      ' local collection is used, and an empty or Nothing collection leaves the certificate unset.
      If Variaveis.CentralCertificadosServico.ObterUsoCentralCertificados() Then
        certificateX509 = Variaveis.CentralCertificadosServico.ObterCertificadoParaAssinatura()
      Else
        certificados = RetornarCertificadoDigital()
        If certificados IsNot Nothing AndAlso certificados.Count > 0 Then
          certificateX509 = certificados.Item(0)
        End If
      End If

      If certificateX509 Is Nothing Then
        Dim mensagemCertificado As String = "Nenhum Certificado Válido foi Encontrado." & naturezaEvento
        Return
      End If

      certificado = certificateX509

      ' Adicionar o certificado ao cliente
      ws.ClientCertificates.Add(certificado)

      ' Carregar o XML como um XmlDocument para envio
      Dim xmlDoc As New XmlDocument
      ' The file must hold well-formed XML, or the parse error goes to the Catch before anything
      ' is sent.
      xmlDoc.LoadXml(conteudoXML)

      ' Enviar o XML para o serviço e obter a resposta
      Dim resultado As String = ws.nfeRecepcaoEvento(xmlDoc.DocumentElement).OuterXml

      ' Carregar e processar a resposta XML
      Dim retornoDoc As New XmlDocument
      retornoDoc.LoadXml(resultado)

      ' Namespace da NF-e para acessar corretamente os nós
      Dim nsMgr As New XmlNamespaceManager(retornoDoc.NameTable)
      ' A prefix is required because XPath without one does not match elements in a namespace.
      nsMgr.AddNamespace("nfe", "http://www.portalfiscal.inf.br/nfe")

      ' Acessar os valores de cStat, xMotivo, nProt
      Dim cStat As String = retornoDoc.SelectSingleNode("//nfe:retEvento/nfe:infEvento/nfe:cStat", nsMgr)?.InnerText
      ' Each of these lookups yields Nothing when its node is absent, through the null-conditional
      ' operator, so the matching update below is skipped rather than failing.
      Dim xMotivo As String = retornoDoc.SelectSingleNode("//nfe:retEvento/nfe:infEvento/nfe:xMotivo", nsMgr)?.InnerText
      Dim nProt As String = retornoDoc.SelectSingleNode("//nfe:retEvento/nfe:infEvento/nfe:nProt", nsMgr)?.InnerText

      ' Atualizar o banco de dados com os valores extraídos
      If cStat IsNot Nothing AndAlso xMotivo IsNot Nothing Then
        ' cStat goes into the numeric column through CInt and into the description as "cStat -
        ' xMotivo", so 135 with its reason gives "135 - reason".
        ConexaoBd.CnBanco.Execute(String.Format("UPDATE DBO.TBL_EVENTO SET CD_STATUS_PROCESSAMENTO = {0}, DS_STATUS_PROCESSAMENTO = '{1} - {2}' " & " WHERE CD_EVENTO = {3}", CInt(cStat), cStat.Replace("'", "''"), xMotivo.Replace("'", "''"), codigoEvento))
      End If

      If nProt IsNot Nothing Then
        ConexaoBd.CnBanco.Execute(String.Format("UPDATE DBO.TBL_EVENTO SET  NR_PROTOCOLO = '{0}' " & " WHERE CD_EVENTO = {1}", nProt.Replace("'", "''"), codigoEvento))
      End If

      ' Atualizar o evento em caso de cancelamento
      If cStat = 135 OrElse cStat = 136 Then
        ' Status 135 or 136 from the lookup above marks the event with CD_STATUS 2. The string
        ' cStat is converted to a number for this comparison.
        ConexaoBd.CnBanco.Execute(String.Format("UPDATE DBO.TBL_EVENTO SET CD_STATUS = 2 " & " WHERE CD_EVENTO = {0}", codigoEvento))
      End If

      ' Usando LINQ to XML para encontrar o último valor de cStat e xMotivo
      Dim ns As XNamespace = XNamespace.Get("http://www.portalfiscal.inf.br/nfe")

      ' The reply is parsed again so that the last cStat and xMotivo in document order can be
      ' read, wherever they are nested.
      Dim xmlDocLinq As XDocument = XDocument.Parse(resultado)

      ' Acessar os valores de cStat e xMotivo dentro de retEnvEvento
      Dim cStatLinq As String = xmlDocLinq.Descendants(ns + "cStat").Last.Value
      ' Last throws when the reply has no such element, and that lands in the Catch after the
      ' earlier updates have already been run.
      Dim xMotivoLinq As String = xmlDocLinq.Descendants(ns + "xMotivo").Last.Value

      ' Atualizar o banco de dados com os valores extraídos
      If cStatLinq IsNot Nothing AndAlso xMotivoLinq IsNot Nothing Then
        ' This rewrites the same two columns set earlier, so the values from the last cStat in the
        ' reply are the ones that stay.
        ConexaoBd.CnBanco.Execute(String.Format("UPDATE DBO.TBL_EVENTO SET CD_STATUS_PROCESSAMENTO = {0}, DS_STATUS_PROCESSAMENTO = '{1} - {2}' " & " WHERE CD_EVENTO = {3}", CInt(cStatLinq), cStatLinq.Replace("'", "''"), xMotivoLinq.Replace("'", "''"), codigoEvento))
      End If

    Catch ex As Exception
      Dim mensagemErro As String = ex.Message & naturezaEvento
    End Try
  End Sub

  ''' <summary>
  ''' Reads the deduction flag of the presumed-credit entry linked to the given CME, and the
  ''' repository converts the single column to Boolean.
  ''' </summary>
  Private Function PossuiDeducaoCreditoPresumido(codigoCme As String) As Boolean
    Dim strQuery As New System.Text.StringBuilder
    strQuery.AppendLine("SELECT")
    strQuery.AppendLine("  TBL_CREDITO_PRESUMIDO_IBS_CBS.X_DEDUZ_CREDITO_PRESUMIDO")
    strQuery.AppendLine("FROM TBL_CME")
    strQuery.AppendLine("  LEFT JOIN TBL_CREDITO_PRESUMIDO_IBS_CBS ON TBL_CME.CD_CREDITO_PRESUMIDO_IBS_CBS = TBL_CREDITO_PRESUMIDO_IBS_CBS.CD_ID")
    strQuery.AppendLine($"WHERE TBL_CME.CD_CME = '{Replace(codigoCme, "'", "''")}'")

    Return _repositorioEmpresarial.BuscarPorQuery(Of Boolean)(strQuery.ToString())
  End Function

  ''' <summary>
  ''' Writes gCredPresOper only when the item qualifies and has a nonzero base or credit code. The
  ''' IBS and CBS subgroups appear only when their rate or value is nonzero, and zero fields are
  ''' left out.
  ''' </summary>
  Private Sub GerarTagsgCredPresOper(recordset As ADODB.Recordset, xml As XmlTextWriter)
    Dim vlCreditoPresumido As Double = recordset.Fields("VL_BASE_CREDITO_PRESUMIDO_IBS_CBS").Value
    Dim codigoCreditoPresumido = recordset.Fields("CD_CREDITO_PRESUMIDO_IBS_CBS").Value

    If ItemUsaCreditoPresumido(recordset.Fields("CD_CME").Value, recordset.Fields("CD_CST_IBS_CBS").Value, recordset.Fields("CD_CLASSIFICACAO_TRIBUTARIA_IBS_CBS").Value) Then
      If vlCreditoPresumido <> 0 OrElse codigoCreditoPresumido <> 0 Then
        xml.WriteStartElement("gCredPresOper")

        If vlCreditoPresumido <> 0 Then
          ' Format gives a comma decimal under comma cultures, and the replace turns it into a
          ' dot, so 1234.5 becomes "1234,50" and then "1234.50". The pattern has no thousands
          ' separator, so only the decimal mark changes.
          xml.WriteElementString("vBCCredPres", Replace(Format(vlCreditoPresumido, "0.00"), ",", "."))
        End If

        If codigoCreditoPresumido <> 0 Then
          ' Translates the row's CD_ID into CD_CREDITO_PRESUMIDO and pads it to two digits, so 7
          ' becomes "07".
          xml.WriteElementString("cCredPres", BuscaCreditoPresumido(codigoCreditoPresumido).ToString("D2"))
        End If

        Dim aliquotaCreditoPresumidoIbs As Double = recordset.Fields("AL_CREDITO_PRESUMIDO_IBS").Value
        Dim vlTotalCreditoPresumidoIbs As Double = recordset.Fields("VL_CREDITO_PRESUMIDO_IBS").Value

        If aliquotaCreditoPresumidoIbs <> 0 OrElse vlTotalCreditoPresumidoIbs <> 0 Then
          xml.WriteStartElement("gIBSCredPres")

          If aliquotaCreditoPresumidoIbs <> 0 Then
            xml.WriteElementString("pCredPres", Replace(Format(aliquotaCreditoPresumidoIbs, "0.00"), ",", "."))
          End If

          If vlTotalCreditoPresumidoIbs <> 0 Then
            xml.WriteElementString("vCredPres", Replace(Format(vlTotalCreditoPresumidoIbs, "0.00"), ",", "."))
          End If

          ' Closes gIBSCredPres. Each WriteEndElement closes the innermost open element, so the
          ' calls must stay paired with their starts.
          xml.WriteEndElement()
        End If

        Dim aliquotaCreditoPresumidoCbs As Double = recordset.Fields("AL_CREDITO_PRESUMIDO_CBS").Value
        Dim vlTotalCreditoPresumidoCbs As Double = recordset.Fields("VL_CREDITO_PRESUMIDO_CBS").Value

        If aliquotaCreditoPresumidoCbs <> 0 OrElse vlTotalCreditoPresumidoCbs <> 0 Then
          xml.WriteStartElement("gCBSCredPres")

          If aliquotaCreditoPresumidoCbs <> 0 Then
            xml.WriteElementString("pCredPres", Replace(Format(aliquotaCreditoPresumidoCbs, "0.00"), ",", "."))
          End If

          If vlTotalCreditoPresumidoCbs <> 0 Then
            xml.WriteElementString("vCredPres", Replace(Format(vlTotalCreditoPresumidoCbs, "0.00"), ",", "."))
          End If

          xml.WriteEndElement()
        End If

        ' Closes gCredPresOper after both optional subgroups have been closed.
        xml.WriteEndElement()
      End If
    End If
  End Sub

  ''' <summary>
  ''' Maps a row id of TBL_CREDITO_PRESUMIDO_IBS_CBS to the credit code written in cCredPres.
  ''' </summary>
  Private Function BuscaCreditoPresumido(codigo As String) As Integer
    Return _repositorioEmpresarial.BuscarPorQuery(Of Integer)($"SELECT CD_CREDITO_PRESUMIDO FROM TBL_CREDITO_PRESUMIDO_IBS_CBS WHERE CD_ID = '{Replace(codigo, "'", "''")}'")
  End Function

  ''' <summary>
  ''' Returns True only when both the CME and the matching CST/classification pair carry the
  ''' presumed-credit flag. An unknown CME or an unknown pair gives False.
  ''' </summary>
  Private Function ItemUsaCreditoPresumido(codigoCme As Integer, codigoCstIbsCbs As String, codigoClassificacaoTributariaIbsCbs As String) As Boolean
    Dim cme As Cme = _contextoBase.BuscarTodosRegistros(Of Cme)(Function(x) x.Codigo = codigoCme).FirstOrDefault()
    If cme Is Nothing Then Return False

    ' Both codes are compared as text against the stored CST and classification.
    Dim classificacaoTributaria As ClassificacaoTributaria =
        _contextoBase.BuscarTodosRegistros(Of ClassificacaoTributaria)(Function(x) x.CodigoCstIbsCbs = String.Format("{0}", codigoCstIbsCbs) And x.CodigoClassificacaoTributaria = String.Format("{0}", codigoClassificacaoTributariaIbsCbs)).FirstOrDefault()

    If classificacaoTributaria Is Nothing Then Return False

    Return cme.XCreditoPresumido AndAlso classificacaoTributaria.XCreditoPresumido

  End Function


  Private Function RemoverCaracteresEspeciais(texto As String) As String

    ' Null or whitespace-only input returns an empty string. Otherwise & becomes "e" and the other
    ' four characters are dropped, so "A & B <x>" gives "A e B x".
    If String.IsNullOrWhiteSpace(texto) Then Return String.Empty

    Return texto.Replace("&", "e").
                  Replace("<", "").
                  Replace(">", "").
                  Replace("""", "").
                  Replace("'", "")


  End Function

End Class
