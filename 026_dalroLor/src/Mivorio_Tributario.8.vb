' Builds a reduction-Z batch XML for one posting and sends it to a SOAP web service. It reads four
' sources through ADODB recordsets in turn: the posting header, a summary view, the product items
' and the PIS items. Each one is written to a UTF-8 file beside the executable by a single
' XmlTextWriter. That writer is shared by all four stages, so the stages must run in the written
' order, and the root element stays open until the last stage ends. After the writer is closed,
' the file is read back into an XmlDocument and its root element is sent. On an "OK" reply the
' returned control number is stored on the posting; any other reply, or any exception, goes to
' Trata_Erros.
Imports ADODB
Imports System.Convert
Imports System.Xml
Imports System.Web.Services.Protocols
Imports System.Data.SqlClient
Imports System.IO
Imports System.Xml.Schema
Imports System.Web

Partial Public Class Mivorio_Tributario

    ''' <summary>
    ''' Exports the posting identified by Cd_Lancamento. X_Exportacao_Unica only decides whether a
    ''' success message box is shown; the database update after an "OK" reply happens either way.
    ''' </summary>
    Public Sub LctoFisSai_Reducao_Z(ByVal Cd_Lancamento As Integer, ByVal X_Exportacao_Unica As Boolean)

        '04/03/2015 - BUG DO FECHAMENTO MÊS 0
        ' Por algum motivo o Acesso não está exportando todos os itens na integração quando o lançamento possui muitos registros
        ' Por esse motivo a rotina esta sendo adaptada para acessar o banco de dados e gerar o xml sem precisar passar pelo Acesso

        Dim nArqXml As New XmlTextWriter(My.Application.Info.DirectoryPath & "\XML-Tributario-NFe.xml", System.Text.Encoding.UTF8)
        ' Declared outside the Try so the Catch block can put the service reply in the error text;
        ' it is still empty if the failure happens before the service call.
        Dim Retorno As String = ""
        ' Declared outside the Try so the Catch block can pass each one to Fechar_Recordset; a
        ' stage that was never reached, or has already finished, leaves its variable at Nothing.
        Dim Rst, Rst_Informacao, Rst_Itens, Rst_Pis As ADODB.Recordset

        Try

            Dim xmlDoc As New XmlDocument()

            ' Numbers the product item elements from 1 upward and is reset to 0 after the product
            ' loop.
            Dim Contador_Produtos As Long = 0
            ' A separate counter, so PIS numbering restarts at 1: three products and two PIS rows
            ' give Sequencial values 1, 2, 3 and then 1, 2.
            Dim Sequencial_Multiplicador As Long = 0 'Uso para o BUG do MRG 

            ' Kept as the document number for every item element when the summary view returns no
            ' row; otherwise it is replaced with "RZ-" plus Nr_Documento.
            Dim NNf_Documento As String = "000000000" 'Opcional

            Dim X_String As String
            Dim xmlLote As XmlNode

            ' DoEvents lets the status bar repaint before the blocking database work starts.
            frm_Principal.st_Status.Text = "Abrindo conexao com o banco de dados..."
            System.Windows.Forms.Application.DoEvents()

            Call Loading_Inicia(False)

            'Criar "cabeçalho"
            nArqXml.WriteStartDocument()
            ' The root element stays open across all four stages and is only closed after the PIS
            ' loop.
            nArqXml.WriteStartElement("ReducaoZLote")
            nArqXml.WriteAttributeString("xmlns", "http://www.w3.org/2001/XMLSchema-instance")
            nArqXml.WriteAttributeString("xmlns:xsi", "http://www.w3.org/2001/XMLSchema")

            Rst = New ADODB.Recordset()
            With Rst
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' Cd_Lancamento is an Integer, so CStr puts only digits into the SQL text.
                X_String = "SELECT * FROM Lancamento WHERE Cd_Lancamento = " & CStr(Cd_Lancamento)
                .Open(X_String, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                X_String = String.Empty

                ' The header fields are read from the current row without a RecordCount check, so
                ' a posting with no Lancamento row raises an ADODB error and control jumps to the
                ' Catch block.
                nArqXml.WriteStartElement("Cabecalho")
                nArqXml.WriteElementString("CodigoEmpresa", CStr(Variaveis.Codigo_Empresa_Mivorio_Tributario))
                nArqXml.WriteElementString("DataMovimento", CStr(.Fields("Dt_Lancamento").Value))
                nArqXml.WriteElementString("CnpjProprio", CStr(.Fields("Cd_CGC").Value))
                ' Mid(..., 1, 50) keeps at most the first 50 characters; shorter values pass
                ' through unchanged, and the model field below is cut the same way at 20.
                nArqXml.WriteElementString("SerieEquipamentoFiscal", Mid(CStr(.Fields("Nr_SerieImpressoraFiscal").Value), 1, 50))
                nArqXml.WriteElementString("ModeloEquipamentoFiscal", Mid(CStr(.Fields("Ds_EspecieDoc").Value), 1, 20))
                ' CooInicial, CooFinal and CampoAdicional are fixed literals, not values read from
                ' the database.
                nArqXml.WriteElementString("CooInicial", "0")
                nArqXml.WriteElementString("CooFinal", "000000000")
                nArqXml.WriteElementString("CampoAdicional", "000000000")
                nArqXml.WriteElementString("ValorTotalDocumento", CStr(.Fields("Vr_MovPro").Value))

                'Novo campo para na integração da redução Z 27/04/2012 - Total Grande (espécie CFC)
                nArqXml.WriteElementString("NumeroCrzEquipamentoFiscal", "0")

                nArqXml.WriteEndElement()

                ' Setting the variable to Nothing after Close means the Catch block's
                ' Fechar_Recordset call receives Nothing for this stage.
                .Close()
                Rst = Nothing
            End With

            frm_Principal.st_Status.Text = "Lendo dados do lançamento..."
            System.Windows.Forms.Application.DoEvents()

            Rst_Informacao = New ADODB.Recordset()
            With Rst_Informacao
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                X_String = "SELECT * FROM Vw_Lancamento_ReducaoZ WHERE Cd_Lancamento = " & CStr(Cd_Lancamento)
                .Open(X_String, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                X_String = String.Empty

                ' The client-side cursor makes RecordCount available. Only the current (first) row
                ' is read, and when there are no rows no DetalheReducaoZ element is written.
                If .RecordCount > 0 Then ' Se há dados no recordset passado 

                    NNf_Documento = "RZ-" & .Fields("Nr_Documento").Value

                    nArqXml.WriteStartElement("DetalheReducaoZ")
                    nArqXml.WriteElementString("NumeroDocumento", NNf_Documento)
                    nArqXml.WriteElementString("CodigoEmpresa", CStr(Variaveis.Codigo_Empresa_Mivorio_Tributario))
                    nArqXml.WriteElementString("DataMovimento", CStr(.Fields("Dt_Lancamento").Value))
                    nArqXml.WriteElementString("CnpjProprio", CStr(.Fields("Cd_CGC").Value))
                    ' CStr raises an exception on a DBNull value, so a null in any of these text
                    ' fields aborts the export through the Catch block.
                    nArqXml.WriteElementString("InformacaoAdicional01", CStr(.Fields("Ds_Informacao01").Value))
                    nArqXml.WriteElementString("InformacaoAdicional02", CStr(.Fields("Ds_Informacao02").Value))
                    nArqXml.WriteElementString("InformacaoAdicional03", CStr(.Fields("Ds_Informacao03").Value))
                    nArqXml.WriteElementString("InformacaoAdicional04", CStr(.Fields("Ds_Informacao04").Value))
                    nArqXml.WriteElementString("InformacaoAdicional05", CStr(.Fields("Ds_Informacao05").Value))
                    ' Format "##0.00" gives at least one integer digit, two decimals and no group
                    ' separator. Replacing the comma forces a dot as the decimal mark whatever the
                    ' culture: 1234.5 formatted as "1234,50" becomes "1234.50".
                    nArqXml.WriteElementString("ValorTotalLiquido", Replace(Format(CDbl(.Fields("Vl_Baseitem").Value), "##0.00"), ",", "."))
                    ' The same money pattern is applied to the item count, so 3 is written as
                    ' "3.00".
                    nArqXml.WriteElementString("NumeroItemDocumento", Replace(Format(CDbl(.Fields("Nr_Item_Pro").Value), "##0.00"), ",", "."))
                    nArqXml.WriteElementString("AliquotaIcms", Replace(Format(CDbl(.Fields("TOTAL_ALIQ").Value), "##0.00"), ",", "."))

                    nArqXml.WriteElementString("ValorContabilEscrita01", Replace(Format(CDbl(.Fields("Valor_Contabil").Value), "##0.00"), ",", "."))
                    nArqXml.WriteElementString("ValorBaseCalculoEscrita01", Replace(Format(CDbl(.Fields("BASE_ICMS").Value), "##0.00"), ",", "."))
                    nArqXml.WriteElementString("ValorIsentaNaoTributadaEscrita01", Replace(Format(CDbl(.Fields("ISENTO_NTRIB_ICMS").Value), "##0.00"), ",", "."))
                    nArqXml.WriteElementString("ValorOutrasEscrita01", Replace(Format(CDbl(.Fields("OUTROS_ICMS").Value), "##0.00"), ",", "."))
                    nArqXml.WriteElementString("ValorBaseCalculoEscrita02", Replace(Format(CDbl(.Fields("Vr_BaseCalculoRed_IcmsSt").Value), "##0.00"), ",", "."))
                    nArqXml.WriteElementString("ValorIsentaNaoTributadaEscrita02", Replace(Format(CDbl(.Fields("Vr_OutrosRed_IcmsSt").Value), "##0.00"), ",", "."))
                    nArqXml.WriteElementString("ValorOutrasEscrita02", Replace(Format(CDbl(.Fields("Vr_OutrosIcms_NRed").Value), "##0.00"), ",", "."))
                    nArqXml.WriteElementString("ValorBaseCalculoEscrita03", Replace(Format(CDbl(.Fields("Vr_BaseCalculoNao_IcmsSt").Value), "##0.00"), ",", "."))
                    nArqXml.WriteElementString("ValorIsentaNaoTributadaEscrita03", Replace(Format(CDbl(.Fields("Vr_OutrosNao_IcmsSt").Value), "##0.00"), ",", "."))
                    nArqXml.WriteElementString("ValorOutrasEscrita03", Replace(Format(CDbl(.Fields("Vr_OutrosIcms_NNRed").Value), "##0.00"), ",", "."))
                    nArqXml.WriteElementString("ValorBaseCalculoEscrita04", Replace(Format(CDbl(.Fields("Vr_BaseCalculoCmp_IcmsSt").Value), "##0.00"), ",", "."))
                    nArqXml.WriteElementString("ValorIsentaNaoTributadaEscrita04", Replace(Format(CDbl(.Fields("Vr_OutrosCmp_IcmsSt").Value), "##0.00"), ",", "."))
                    nArqXml.WriteElementString("ValorOutrasEscrita04", Replace(Format(CDbl(.Fields("Vr_OutrosIcms_NCmp").Value), "##0.00"), ",", "."))
                    nArqXml.WriteElementString("ValorAdicional01", Replace(Format(CDbl(.Fields("Vr_Adicional01").Value), "##0.00"), ",", "."))
                    nArqXml.WriteElementString("ValorAdicional02", Replace(Format(CDbl(.Fields("Vr_Adicional02").Value), "##0.00"), ",", "."))
                    nArqXml.WriteElementString("ValorAdicional03", Replace(Format(CDbl(.Fields("Vr_Adicional03").Value), "##0.00"), ",", "."))
                    nArqXml.WriteElementString("ValorAdicional04", Replace(Format(CDbl(.Fields("Vr_Adicional04").Value), "##0.00"), ",", "."))

                    ' Cd_EspecieItem is the only field in this block checked for DBNull; a null
                    ' writes an empty CodigoSituacaoTributaria element instead of failing.
                    If Not IsDBNull(.Fields("Cd_EspecieItem").Value) = True Then
                        nArqXml.WriteElementString("CodigoSituacaoTributaria", CStr(.Fields("Cd_EspecieItem").Value))
                    Else
                        nArqXml.WriteElementString("CodigoSituacaoTributaria", "")
                    End If

                    ' Closes DetalheReducaoZ, so the item elements that follow become its siblings
                    ' under the root.
                    nArqXml.WriteEndElement()
                End If

                .Close()
                Rst_Informacao = Nothing
            End With

            frm_Principal.st_Status.Text = "Lendo dados dos produtos..."
            System.Windows.Forms.Application.DoEvents()

            Rst_Itens = New ADODB.Recordset()
            With Rst_Itens
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                X_String = "SELECT * FROM Itens_Lancamento WHERE Cd_Lancamento = " & CStr(Cd_Lancamento)
                .Open(X_String, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                X_String = String.Empty

                If .RecordCount > 0 Then ' Se há dados no recordset passado 

                    ' The loop runs from the first row until EOF; MoveNext at the end of the body
                    ' is what moves it forward.
                    .MoveFirst()
                    While .EOF = False

                        Contador_Produtos += 1 'BUG do MRG

                        ' Each product is wrapped in Itens_Reducao_Z with its Sequencial attribute
                        ' and an inner Detalhe element. The two WriteEndElement calls below close
                        ' Detalhe first and then the wrapper.
                        nArqXml.WriteStartElement("Itens_Reducao_Z")
                        nArqXml.WriteAttributeString("Sequencial", CStr(Contador_Produtos))

                        nArqXml.WriteStartElement("Detalhe")
                        nArqXml.WriteElementString("CodigoEmpresa", CStr(Variaveis.Codigo_Empresa_Mivorio_Tributario))
                        ' Every item carries the document number built in the summary stage, which
                        ' ties the items to that DetalheReducaoZ.
                        nArqXml.WriteElementString("NumeroDocumento", NNf_Documento)
                        ' The product code goes through the same two-decimal pattern, so code 42
                        ' is written as "42.00".
                        nArqXml.WriteElementString("CodigoItem", Replace(Format(CDbl(.Fields("Cd_Produto").Value), "##0.00"), ",", "."))
                        nArqXml.WriteElementString("ValorTotal", Replace(Format(CDbl(.Fields("Vr_Produto").Value), "##0.00"), ",", "."))
                        nArqXml.WriteElementString("ValorDescontoItem", Replace(Format(CDbl(.Fields("Vr_Desconto").Value), "##0.00"), ",", "."))

                        nArqXml.WriteEndElement()
                        nArqXml.WriteEndElement()

                        .MoveNext()
                    End While
                End If

                .Close()
                Rst_Itens = Nothing
                Contador_Produtos = 0
            End With

            frm_Principal.st_Status.Text = "Lendo lançamento do PIS..."
            System.Windows.Forms.Application.DoEvents()

            '-------------------------------------------------------------------------------------------------------------------
            'PIS
            '-------------------------------------------------------------------------------------------------------------------
            Rst_Pis = New ADODB.Recordset()
            With Rst_Pis
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' The PIS rows use the same fields and wrapper as the products, but the inner
                ' element is DetalhePis.
                X_String = "SELECT * FROM ItensPis_Lancamento WHERE Cd_Lancamento = " & CStr(Cd_Lancamento)
                .Open(X_String, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                X_String = String.Empty

                If .RecordCount > 0 Then ' Se há dados no recordset passado 

                    .MoveFirst()
                    While .EOF = False

                        Sequencial_Multiplicador += 1
                        nArqXml.WriteStartElement("Itens_Reducao_Z")
                        nArqXml.WriteAttributeString("Sequencial", CStr(Sequencial_Multiplicador))

                        nArqXml.WriteStartElement("DetalhePis")
                        nArqXml.WriteElementString("CodigoEmpresa", CStr(Variaveis.Codigo_Empresa_Mivorio_Tributario))
                        nArqXml.WriteElementString("NumeroDocumento", NNf_Documento)
                        nArqXml.WriteElementString("CodigoItem", Replace(Format(CDbl(.Fields("Cd_Produto").Value), "##0.00"), ",", "."))
                        nArqXml.WriteElementString("ValorTotal", Replace(Format(CDbl(.Fields("Vr_Produto").Value), "##0.00"), ",", "."))
                        nArqXml.WriteElementString("ValorDescontoItem", Replace(Format(CDbl(.Fields("Vr_Desconto").Value), "##0.00"), ",", "."))

                        nArqXml.WriteEndElement()
                        nArqXml.WriteEndElement()

                        .MoveNext()
                    End While
                End If

                .Close()
                Rst_Pis = Nothing
                Sequencial_Multiplicador = 0
            End With

            ' Closes the ReducaoZLote root element opened before the header stage.
            nArqXml.WriteEndElement()

            ' Close flushes the writer and releases the file, so it can be opened again for
            ' reading below.
            nArqXml.Close()

            Dim Xml_String As String = ""

            Dim objReader As StreamReader
            ' The whole file is read back as one string. LoadXml then parses it, and malformed
            ' content raises an exception that reaches the Catch block.
            objReader = File.OpenText(My.Application.Info.DirectoryPath & "\XML-Tributario-NFe.xml")
            Xml_String = objReader.ReadToEnd()
            objReader.Close()

            xmlDoc.LoadXml(Xml_String)
            ' Only the root element is passed to the service, not the XmlDocument itself.
            xmlLote = xmlDoc.DocumentElement

            'Enviar o lote
            Dim header As New nMivorioTributario.ValidationSoapHeader

            ' The token travels in the SOAP header, not in the XML batch.
            header.DevToken = Variaveis.CodTkWs

            Dim objTributario As New nMivorioTributario.Integracao_Mivorio_Tributario
            objTributario.ValidationSoapHeaderValue = header
            ' The endpoint is set from Variaveis at each call instead of using the proxy's
            ' built-in address.
            objTributario.Url = Variaveis.Ds_Endereco_WebService

            frm_Principal.st_Status.Text = "Enviando o lote..."
            System.Windows.Forms.Application.DoEvents()

            ' A blocking call; the returned string decides between the success path and the error
            ' path below.
            Retorno = objTributario.Lancamentos_Reducao_Z(xmlLote)

            'Gravar o retorno de sucesso ou não
            If Mid(Retorno, 1, 2) = "OK" Then
                If X_Exportacao_Unica = True Then
                    ' The control number is taken as up to 20 characters starting at character 20
                    ' of the reply. The UPDATE below stores the same substring.
                    MsgBox("Enviado com sucesso, número: " & Mid(Retorno, 20, 20), vbInformation, My.Application.Info.Title)
                End If

                frm_Principal.st_Status.Text = "Gravando retorno..."
                ' Single quotes in the substring are doubled so it stays one valid SQL string
                ' literal.
                ConexaoBd.CnBanco.Execute("UPDATE LANCAMENTO SET Nr_Controle_Tributario = '" & Replace(Mid(Retorno, 20, 20), "'", "''") & "' WHERE Cd_Lancamento = " & CStr(Cd_Lancamento))

            Else
                ' A reply that does not start with "OK" is passed whole to the error routine, and
                ' the posting is not updated.
                Call Trata_Erros("Erro no loading do arquivo: " & Retorno, "")
            End If

            frm_Principal.st_Status.Text = ""
            System.Windows.Forms.Application.DoEvents()

            Call Loading_Fim(False)

        Catch ex As Exception

            ' Wrapped in its own Try because the writer may already be closed. Any error from
            ' Close is ignored so the recordset cleanup below still runs.
            Try
                nArqXml.Close()
                nArqXml = Nothing

            Catch ex_1 As Exception
            End Try

            ' Each stage's variable is either an open recordset or Nothing, depending on where the
            ' failure happened.
            Call Fechar_Recordset(Rst)
            Call Fechar_Recordset(Rst_Informacao)
            Call Fechar_Recordset(Rst_Itens)
            Call Fechar_Recordset(Rst_Pis)

            ' The method name comes from reflection, and the service reply is appended; it is
            ' empty when the failure happened before the service call.
            Call Trata_Erros(ex.Message & vbCrLf & "Exceção no procedimento " & System.Reflection.MethodBase.GetCurrentMethod.Name & "." & vbCrLf & "XML: " & vbCrLf & Retorno, "")

        End Try

    End Sub

End Class
