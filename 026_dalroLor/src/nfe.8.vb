' Handles the network and validation side of electronic invoice work: a quick status query sent as
' a certificate-authenticated web service call, lookup of service URLs from a local XML file or a
' database table with a fallback entry, schema validation of invoice XML with its error text
' rewritten into Portuguese, and small helpers that map state abbreviations to codes and build
' schema paths. Most public methods show progress on the main form's status bar and loading
' indicator, and they report failures through Trata_Erros or message boxes instead of throwing.
' Validation keeps its results in shared fields that both the shared handler and ValidaXml write,
' so one validation run must finish before another starts.
Imports System.Data.SqlClient
Imports System.Xml
Imports System.Xml.Schema
Imports System.Linq
Imports System.Security.Cryptography
Imports System.Security.Cryptography.Pkcs
Imports System.Security.Cryptography.X509Certificates
Imports System.IO
Imports System.Security
Imports dalroLor.SefazServices
Imports System.Net.Security
Imports AutoMapper
Imports jalneMex
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Utilitarios

Partial Public Class nfe

#Region " Consulta Rapida "

	''' <summary>
	''' Sends a status query for one invoice key and passes the service's reply, together with
	''' Nr_Tela_NFe, to Ler_XML_Consulta_Rapida. A Ds_Nome_Certificado of exactly one space opens a
	''' picker dialog. Any other value, including an empty string, is matched against certificate
	''' subject distinguished names.
	''' </summary>
	Public Sub WS_Consulta_Rapida(ByVal Ds_Nome_Certificado As String, _
																ByVal Ds_URL As String, _
																ByVal Nr_ChaveNFE As String, _
																ByVal Nr_Tela_NFe As Long)

		Dim Certificado As New X509Certificate2
		Dim ws_nfeconsulta As New dalroLor.nfeConsultaNF.NfeConsulta

		Dim Cabecalho As String
		Dim Dados As String

		ws_nfeconsulta.Url = Ds_URL

		' The two XML builders run before the existence checks. The checks then look for the
		' header and data files under NFe, named with the current user's code as a suffix.
		XML_Cabecalho("consSitNFe")
		XML_Consulta_NFE(Nr_ChaveNFE)

		If Not System.IO.File.Exists(My.Application.Info.DirectoryPath & "\NFe\cabecMsg_" & Codigo_Usuario & ".xml") Then
			MsgBox("Arquivo [ XML de Cabeçalho ] para Consulta Situação NFe não existe.", MsgBoxStyle.Critical, My.Application.Info.Title)
			Exit Sub
		End If

		If Not System.IO.File.Exists(My.Application.Info.DirectoryPath & "\NFe\consSitNFe_" & Codigo_Usuario & ".xml") Then
			MsgBox("Arquivo [ XML de Dados ] para Consulta Situação NFe não existe.", MsgBoxStyle.Critical, My.Application.Info.Title)
			Exit Sub
		End If

#Disable Warning BC42016 ' Conversão de "Long" para "String" implícita.
		Dim sr As StreamReader = File.OpenText(My.Application.Info.DirectoryPath & "\NFe\cabecMsg_" & Codigo_Usuario & ".xml")
#Enable Warning BC42016 ' Conversão de "Long" para "String" implícita.
#Disable Warning BC42016 ' Conversão de "Long" para "String" implícita.
		Dim y As StreamReader = File.OpenText(My.Application.Info.DirectoryPath & "\NFe\consSitNFe_" & Codigo_Usuario & ".xml")
#Enable Warning BC42016 ' Conversão de "Long" para "String" implícita.

		' Both files are read whole as raw XML text and sent unchanged as the header and body
		' arguments of the service call.
		Cabecalho = sr.ReadToEnd()
		Dados = y.ReadToEnd()

		sr.Close()
		y.Close()

		If Len(Cabecalho) <= 0 Then
			MsgBox("Arquivo [ XML de Cabeçalho ] para Consulta Situação NFe sem Informação.", MsgBoxStyle.Critical, My.Application.Info.Title)
			Exit Sub
		End If

		If Len(Dados) <= 0 Then
			MsgBox("Arquivo [ XML de Dados ] para Consulta Situação NFe sem Informação.", MsgBoxStyle.Critical, My.Application.Info.Title)
			Exit Sub
		End If

		' The proxy is set before the Try block, so an exception raised by Get_Proxy is not caught
		' by this method's handler.
		ws_nfeconsulta.Proxy = Get_Proxy()

		Try

			frm_Principal.st_Status.Text = "Aguarde... WebService de Consulta NF-e."

			' DoEvents lets the status text repaint before the blocking store access and network
			' call.
			System.Windows.Forms.Application.DoEvents()

			' The store is opened in read-only existing mode and copied into a collection, so it
			' can be closed before any filtering happens.
			Dim certStore1 As New X509Store("MY", StoreLocation.CurrentUser)
			certStore1.Open(OpenFlags.OpenExistingOnly)
			Dim certsCollection1 As X509Certificate2Collection = New X509Certificate2Collection(certStore1.Certificates)
			certStore1.Close()
			Dim filterCollectionFind1 As X509Certificate2Collection = New X509Certificate2Collection(certsCollection1.Find(X509FindType.FindByTimeValid, DateTime.Now, False))
			' Only certificates whose key usage allows digital signature are offered or searched,
			' in both branches below.
			Dim FilterCollectionFind2 As X509Certificate2Collection = New X509Certificate2Collection(certsCollection1.Find(X509FindType.FindByKeyUsage, X509KeyUsageFlags.DigitalSignature, False))

			Loading_Inicia(False)

			If Ds_Nome_Certificado = " " Then

				Dim objCertificado01 As X509Certificate2
				Dim filterCollectionSelected As X509Certificate2Collection = New X509Certificate2Collection(X509Certificate2UI.SelectFromCollection(FilterCollectionFind2, "Certificado(s) Digital(is) disponível(is)", "Selecione o Certificado Digital para uso no aplicativo", X509SelectionFlag.SingleSelection))

				If filterCollectionSelected.Count = 0 Then
					MsgBox("Nenhum Certificado Selecionado.", MsgBoxStyle.Critical, My.Application.Info.Title)
					' When nothing matches, no call is made. Reset clears the local certificate
					' object, and execution continues to Loading_Fim and the "Pronto" status.
					Certificado.Reset()
				Else
					' Only the first selected or matched certificate is attached as the client
					' certificate for the TLS connection.
					objCertificado01 = filterCollectionSelected.Item(0)
					Certificado = objCertificado01
					ws_nfeconsulta.ClientCertificates.Add(Certificado)

					Ler_XML_Consulta_Rapida(ws_nfeconsulta.nfeConsultaNF(Cabecalho, Dados), Nr_Tela_NFe)
				End If

			Else
				Dim objCertificado01 As X509Certificate2
				Dim filterCollectionSelected As X509Certificate2Collection = New X509Certificate2Collection(FilterCollectionFind2.Find(X509FindType.FindBySubjectDistinguishedName, Ds_Nome_Certificado, False))

				If filterCollectionSelected.Count = 0 Then
					MsgBox("Nenhum certificado válido foi encontrado com o Ds_Nome_Certificado informado: " & Ds_Nome_Certificado & " Atenção", MsgBoxStyle.Critical, My.Application.Info.Title)
					Certificado.Reset()
				Else
					objCertificado01 = filterCollectionSelected.Item(0)
					Certificado = objCertificado01
					ws_nfeconsulta.ClientCertificates.Add(Certificado)

					Ler_XML_Consulta_Rapida(ws_nfeconsulta.nfeConsultaNF(Cabecalho, Dados), Nr_Tela_NFe)
				End If

			End If

			Loading_Fim(False)

			frm_Principal.st_Status.Text = "Pronto"

		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
		End Try

	End Sub

#End Region

#Region " Utilitários para Estado "

	''' <summary>
	''' Returns the numeric code for a two-letter state abbreviation. The comparisons are
	''' case-sensitive, so "sp" or an unknown value matches no branch and the function returns
	''' Integer's default of 0. For example, "SP" gives 35.
	''' </summary>
	Public Function UF_N(ByVal UF As String) As Integer
		Try

			' The status text is set and then reset right after one DoEvents, so it shows only
			' briefly.
			frm_Principal.st_Status.Text = "Aguarde... Consultando Código do Estado/UF."
			System.Windows.Forms.Application.DoEvents()
			frm_Principal.st_Status.Text = "Pronto."

			If UF = "RO" Then
				Return 11
			ElseIf UF = "AC" Then
				Return 12
			ElseIf UF = "AM" Then
				Return 13
			ElseIf UF = "RR" Then
				Return 14
			ElseIf UF = "PA" Then
				Return 15
			ElseIf UF = "AP" Then
				Return 16
			ElseIf UF = "TO" Then
				Return 17
			ElseIf UF = "MA" Then
				Return 21
			ElseIf UF = "PI" Then
				Return 22
			ElseIf UF = "CE" Then
				Return 23
			ElseIf UF = "RN" Then
				Return 24
			ElseIf UF = "PB" Then
				Return 25
			ElseIf UF = "PE" Then
				Return 26
			ElseIf UF = "AL" Then
				Return 27
			ElseIf UF = "SE" Then
				Return 28
			ElseIf UF = "BA" Then
				Return 29
			ElseIf UF = "MG" Then
				Return 31
			ElseIf UF = "ES" Then
				Return 32
			ElseIf UF = "RJ" Then
				Return 33
			ElseIf UF = "SP" Then
				Return 35
			ElseIf UF = "PR" Then
				Return 41
			ElseIf UF = "SC" Then
				Return 42
			ElseIf UF = "RS" Then
				Return 43
			ElseIf UF = "MS" Then
				Return 50
			ElseIf UF = "MT" Then
				Return 51
			ElseIf UF = "GO" Then
				Return 52
			ElseIf UF = "DF" Then
				Return 53
			End If

		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
		End Try
	End Function
#End Region

#Region " Validação "

	''' <summary>
	''' Runs once for each schema error raised while ValidaXml reads. It appends the message with
	''' the nfe namespace prefix removed, the last value captured by the read loop, and the
	''' late-bound type name of the reader's current value, then adds a separator line and bumps the
	''' shared counter.
	''' </summary>
	Public Shared Sub ValidationHandler(sender As Object, args As System.Xml.Schema.ValidationEventArgs)

		ErrorMessage += Replace(args.Message, "http://www.portalfiscal.inf.br/nfe:", "") & vbCr & "Valor Informado: ["
		ErrorMessage += ErrorMessage_Dados & "] ("
		ErrorMessage += sender.ValueType.Name & ") " & vbCr
		ErrorMessage += "--------------------------------------------------------------------------" & vbCr

		ErrorsCount += 1

	End Sub

	''' <summary>
	''' Validates an XML file against one XSD. It returns True when no schema errors occur, and
	''' False when there are errors or an exception. When Nr_Tela_NFe is 8, the schema is registered
	''' under the nfcom namespace instead of nfe.
	''' </summary>
	Function ValidaXml(ByVal arquivoXml As String, ByVal arquivoSchema As String, Optional Nr_Tela_NFe As Long = 0) As Boolean

		Dim schemaReader As XmlTextReader = Nothing
		Dim xmlSchemaCache As XmlSchemaCollection = Nothing
		Dim xmlDoc As XmlValidatingReader = Nothing

		Try

			' The shared accumulators are cleared here because ValidationHandler only appends to
			' them.
			ErrorMessage_Tecnica = ""
			ErrorMessage = ""
			ErrorsCount = 0

			Dim sr As StreamReader = File.OpenText(arquivoXml)

			Dim Xml As String = sr.ReadToEnd()

			sr.Close()

			schemaReader = New XmlTextReader(arquivoSchema)
			xmlSchemaCache = New XmlSchemaCollection()
			If (Nr_Tela_NFe <> 8) Then
				xmlSchemaCache.Add("http://www.portalfiscal.inf.br/nfe", schemaReader)
			Else
				xmlSchemaCache.Add("http://www.portalfiscal.inf.br/nfcom", schemaReader)
			End If

			xmlDoc = New XmlValidatingReader(Xml, XmlNodeType.Document, Nothing)
			xmlDoc.Schemas.Add(xmlSchemaCache)
			xmlDoc.ValidationType = ValidationType.Schema

			AddHandler xmlDoc.ValidationEventHandler, AddressOf ValidationHandler

			' Reading every node drives the validation. The value of each node is stored first, so
			' that a handler call has a recent node value to quote.
			Do While (xmlDoc.Read())
				ErrorMessage_Dados = xmlDoc.Value
			Loop

			xmlDoc.Close()

			If (ErrorsCount > 0) Then

				ErrorMessage = Replace(ErrorMessage, "List of possible elements expected", "Lista de possíveis elementos esperados")
				ErrorMessage = Replace(ErrorMessage, "has incomplete content", "apresenta conteúdo incompleto")
				ErrorMessage = Replace(ErrorMessage, "The element", "O elemento")
				ErrorMessage = Replace(ErrorMessage, "element is invalid - The value", "O valor do elemento")
				ErrorMessage = Replace(ErrorMessage, "is invalid according to its datatype", "é inválido de acordo com seu tipo de dados")
				ErrorMessage = Replace(ErrorMessage, "O valor do elemento ", "O Valor da Tag <")
				ErrorMessage = Replace(ErrorMessage, " é inválido de acordo com seu tipo de dados", "> é inválido de acordo com seu tipo de dados")
				ErrorMessage = Replace(ErrorMessage, "O elemento ", "A Tag <")
				If (Nr_Tela_NFe <> 8) Then
					' This pattern only matches after the text has already been localized into
					' Portuguese ("no espaço para nome"). It closes the tag bracket opened by the
					' earlier replacements.
					ErrorMessage = Replace(ErrorMessage, " no espaço para nome 'http://www.portalfiscal.inf.br/nfe'", ">")
				Else
					ErrorMessage = Replace(ErrorMessage, " no espaço para nome 'http://www.portalfiscal.inf.br/nfcom'", ">")
				End If
				ErrorMessage = Replace(ErrorMessage, "Lista de possíveis elementos", vbNewLine & "Lista de possíveis elementos")
				ErrorMessage = Replace(ErrorMessage, "'.", "")
				ErrorMessage = Replace(ErrorMessage, "'", "")

				' For screen numbers 2, 6, 10, 13, 14 and 15, no dialog is shown. The formatted
				' report is stored in Erros instead, so the caller can display or log it.
				If _
					 (Nr_Tela_NFe <> 2) And _
					 (Nr_Tela_NFe <> 6) And _
					 (Nr_Tela_NFe <> 10) And _
					 (Nr_Tela_NFe <> 13) And _
					 (Nr_Tela_NFe <> 14) And _
					 (Nr_Tela_NFe <> 15) _
					 Then

					MsgBox("--------------------------------------------------------------------------" & vbCr & _
						 "FALHA NA VALIDAÇÃO DA NF-e" & vbCr & _
						 "--------------------------------------------------------------------------" & vbCr & vbCr & _
						 "TOTAL DE ERROS: " & ErrorsCount & vbCr & vbCr & _
						 "--------------------------------------------------------------------------" & vbCr & _
						 ErrorMessage, MsgBoxStyle.Exclamation, My.Application.Info.Title)

				Else
					Erros = "--------------------------------------------------------------------------" & vbCr & _
									"FALHA NA VALIDAÇÃO DA NF-e" & vbCr & _
									"--------------------------------------------------------------------------" & vbCr & vbCr & _
									"TOTAL DE ERROS: " & ErrorsCount & vbCr & vbCr & _
									"--------------------------------------------------------------------------" & vbCr & _
									ErrorMessage
				End If

				Return False
			End If

			Return True

		Catch ex As Exception
			MsgBox("FALHA NA VALIDAÇÃO DA NF-e" & vbNewLine & _
						"Descrição da Falha: " & ex.Message, MsgBoxStyle.Critical, My.Application.Info.Title)
			Return False
		Finally
			' Only the schema reader is closed here. The validating reader is closed after the
			' loop on the normal path.
			If schemaReader IsNot Nothing Then schemaReader.Close()
		End Try

	End Function
#End Region

#Region " Pegar WebService NFe 4.00 "

	''' <summary>
	''' This function has no As clause, so it returns Object. It filters by the UF shown on the main
	''' form and the current environment, and doubles single quotes inside the literals.
	''' </summary>
	Public Function RetornarWebServiceNfcom(ByVal nomeWebService As String)

		Dim comandoSQL As String = String.Format("SELECT DS_URL FROM DBO.TBL_NFE_WEBSERVICE WHERE (DS_UF = '{0}') AND (DS_SERVICO = '{1}') AND (NR_AMBIENTE = {2})", Replace(frm_Principal.st_UF.Text, "'", "''"), Replace(nomeWebService, "'", "''"), Ambiente_NFE())
		Return retornarValorConsulta(Of String)(comandoSQL, "", False)

	End Function


	''' <summary>
	''' For version 4.00, URLs come from the webservices.xml file. Screens 8 and 9 always use the
	''' "RS" entry, and all other screens use the given UF or the form's UF. Older versions read the
	''' database table instead. Both paths retry with "VN" when the first lookup comes back empty.
	''' </summary>
	Public Function WS_Endereco(nomeServico As String, Optional Uf As String = Nothing, Optional numeroTelaNFe As Long = 0) As String
		Try

			Dim url As String = ""

			frm_Principal.st_Status.Text = "Aguarde... Buscando Endereço do WebService NF-e."
			Application.DoEvents()

			Loading_Inicia(False)

			If Right(frm_Principal.st_Versao_NFE.Text, 4) = "4.00" Then
				If (numeroTelaNFe <> 8 And numeroTelaNFe <> 9) Then
					' If() substitutes the form's UF only when Uf is Nothing. An empty string
					' passed as Uf is used as is.
					url = GetWebServiceNFe4(nomeServico, If(Uf, frm_Principal.st_UF.Text))
					If url = "" Then
						url = GetWebServiceNFe4(nomeServico, "VN")
					End If
				Else
					url = GetWebServiceNFe4(nomeServico, "RS")
					If url = "" Then
						url = GetWebServiceNFe4(nomeServico, "VN")
					End If
				End If

			Else
				Dim comandoSQL As String = String.Format("SELECT DS_URL FROM DBO.TBL_NFE_WEBSERVICE WHERE (DS_UF = '{0}') AND (DS_SERVICO = '{1}') AND (NR_AMBIENTE = {2})", Replace(If(Uf, frm_Principal.st_UF.Text), "'", "''"), Replace(nomeServico, "'", "''"), Ambiente_NFE())
				url = retornarValorConsulta(Of String)(comandoSQL, "", False)
				If url = "" Then
					comandoSQL = String.Format("SELECT DS_URL FROM DBO.TBL_NFE_WEBSERVICE WHERE (DS_UF = 'VN') AND (DS_SERVICO = '{0}') AND (NR_AMBIENTE = {1})", Replace(nomeServico, "'", "''"), Ambiente_NFE())
					url = retornarValorConsulta(Of String)(comandoSQL, "", False)
				End If
			End If

			Loading_Fim(False)

			frm_Principal.st_Status.Text = "Pronto."

			Return url

		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
			Return ""
		End Try

	End Function

	''' <summary>
	''' The first query has no UF filter, so it matches the service in any state for the current
	''' environment. The "VN" query runs only if that first query comes back empty.
	''' </summary>
	Public Function WSEnderecoNFCom(nomeServico As String, Optional Uf As String = Nothing) As String
		Try

			Dim url As String = ""

			frm_Principal.st_Status.Text = "Aguarde... Buscando Endereço do WebService NF-e."
			Application.DoEvents()

			Loading_Inicia(False)

			Dim comandoSQL As String = String.Format("SELECT DS_URL FROM DBO.TBL_NFE_WEBSERVICE WHERE (DS_SERVICO = '{0}') AND (NR_AMBIENTE = {1})", Replace(nomeServico, "'", "''"), Ambiente_NFE())
			url = retornarValorConsulta(Of String)(comandoSQL, "", False)
			If url = "" Then
				comandoSQL = String.Format("SELECT DS_URL FROM DBO.TBL_NFE_WEBSERVICE WHERE (DS_UF = 'VN') AND (DS_SERVICO = '{0}') AND (NR_AMBIENTE = {1})", Replace(nomeServico, "'", "''"), Ambiente_NFE())
				url = retornarValorConsulta(Of String)(comandoSQL, "", False)
			End If

			Loading_Fim(False)

			frm_Principal.st_Status.Text = "Pronto."

			Return url

		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
			Return ""
		End Try

	End Function

	''' <summary>
	''' Picks a URL by emission type: 3 maps to "CO", 6 to "VN" and 7 to "VR". A non-numeric type is
	''' treated as 3.
	''' </summary>
	Public Function WS_Endereco_SCAN(ByVal tipoEmissao As String, nomeServico As String) As String

		Try
			If Not IsNumeric(tipoEmissao) Then
				tipoEmissao = "3"
			End If

			Dim url As String = ""

			frm_Principal.st_Status.Text = "Aguarde... Buscando Endereço do WebService NF-e."
			Application.DoEvents()

			Loading_Inicia(False)

			If Right(frm_Principal.st_Versao_NFE.Text, 4) = "4.00" Then

				' The string is compared against integer cases after numeric conversion. In the
				' 4.00 branch, any other number leaves url empty, which triggers the warning
				' below.
				Select Case tipoEmissao

					Case 3
						url = GetWebServiceNFe4(nomeServico, "CO")
					Case 6
						url = GetWebServiceNFe4(nomeServico, "VN")
					Case 7
						url = GetWebServiceNFe4(nomeServico, "VR")

				End Select

			Else
				Dim comandoSQL = ""

				Select Case tipoEmissao
					Case 3
						comandoSQL = String.Format("SELECT DS_URL FROM DBO.TBL_NFE_WEBSERVICE WHERE (DS_UF = 'CO') AND (DS_SERVICO = '{0}') AND (NR_AMBIENTE = {1})", Replace(nomeServico, "'", "''"), Ambiente_NFE())
					Case 6
						comandoSQL = "SELECT DS_URL FROM DBO.TBL_NFE_WEBSERVICE WHERE (DS_UF = 'VN') AND (DS_SERVICO = '" & Replace(nomeServico, "'", "''") & "') AND (NR_AMBIENTE = " & Ambiente_NFE() & ")"
					Case 7
						comandoSQL = "SELECT DS_URL FROM DBO.TBL_NFE_WEBSERVICE WHERE (DS_UF = 'VR') AND (DS_SERVICO = '" & Replace(nomeServico, "'", "''") & "') AND (NR_AMBIENTE = " & Ambiente_NFE() & ")"
				End Select
				url = retornarValorConsulta(Of String)(comandoSQL, "", False)
			End If

			' The warning does not stop the method. The empty URL is still returned to the caller.
			If url = "" Then
				MsgBox("WEBSERVICE CONTINGÊNCIA SCAN NÃO CONFIGURADO NO BANCO DE DADOS!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
			End If

			Loading_Fim(False)
			frm_Principal.st_Status.Text = "Pronto."

			Return url

		Catch ex As Exception
			Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
			Return ""
		End Try

	End Function

	''' <summary>
	''' Busca o WebService da NFe 4.00
	''' </summary>
	Public Function GetWebServiceNFe4(ByVal metodo As String, ByVal UF As String) As String
		' An environment value of "2" selects the Homologacao section, and every other value
		' selects Producao. A missing file or an unmatched node yields "".
		Dim url As String
		Dim nAmbiente As String = Ambiente_NFE()
		Dim ambiente As String = If(nAmbiente = "2", "Homologacao", "Producao")
		If File.Exists(My.Application.Info.DirectoryPath & "\webservices.xml") Then
			' Walks WebServices, then the section named after the environment, then the elements
			' whose UF attribute equals UF, then the children whose webService attribute equals
			' metodo, and takes the first match. Every element at the UF and webService levels
			' must carry that attribute, because .Value is read without a null check.
			Dim node = XDocument.Load(My.Application.Info.DirectoryPath & "\webservices.xml").Descendants("WebServices").Elements.Where(Function(elemento) elemento.Name = ambiente).Elements.Where(Function(elemento) elemento.Attribute("UF").Value = UF).Elements.Where(Function(elemento) elemento.Attribute("webService").Value = metodo).FirstOrDefault
			If (Not node Is Nothing) Then
				url = node.Value
			Else
				url = ""
			End If
		Else
			url = ""
		End If
		Return url
	End Function

	Public Function GetSchemaNFe(ByVal metodo As String) As String

		Dim versaoNFE As String = Right(frm_Principal.st_Versao_NFE.Text, 4)
		' The version comes from the last four characters of the form's version label. For
		' example, metodo "nfe" with a label ending in "4.00" gives ...\NFe\Schemas\nfe_v4.00.xsd.
		Dim caminhoSchema As String = My.Application.Info.DirectoryPath & $"\NFe\Schemas\{metodo}_v{versaoNFE}.xsd"

		Return caminhoSchema

	End Function

	Public Function GetSchemaNFCom(ByVal metodo As String) As String

		' The version is fixed here rather than read from the form, so "x" always maps to
		' ...\NFCom\Schemas\x_v1.00.xsd.
		Dim versaoNFE As String = "1.00"
		Dim caminhoSchema As String = My.Application.Info.DirectoryPath & $"\NFCom\Schemas\{metodo}_v{versaoNFE}.xsd"

		Return caminhoSchema

	End Function


#End Region


End Class
