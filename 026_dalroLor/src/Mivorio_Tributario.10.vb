' Exports the stock of one material for one company and branch to a remote tax service. Inventario
' queries a database view, writes one item element per row into a temporary XML file, and closes
' that file. It then reads the file back as an XmlDocument and sends the root element to a SOAP
' method, using a header token and the configured URL. A reply that starts with "NF" counts as
' success. Any other reply, or any exception, goes to Trata_Erros. The status bar and loading
' indicator are updated along the way.
Imports System
Imports System.IO
Imports System.Xml
Imports System.Xml.XPath
Imports ADODB
Imports System.Security
Imports System.Security.Cryptography
Imports System.Text
Imports System.Security.Cryptography.X509Certificates
Imports System.Security.Cryptography.Xml

Partial Public Class Mivorio_Tributario

    ''' <summary>
    ''' Cod_Empresa must parse as an integer because CInt converts it for the query parameter. A
    ''' non-numeric value throws, and the Catch block reports it.
    ''' </summary>
    Public Sub Inventario(ByVal Cod_Material As Integer, _
                          ByVal Cod_Empresa As String, _
                          ByVal Cod_Filial As String, _
                          ByVal Cod_Filial_Mivorio As String, _
                          ByVal X_Exportacao_Unica As Boolean)

        ' Opening the writer creates or overwrites Temp_XML.xml in the application folder at once,
        ' so the file exists even when no rows are found.
        Dim oXmlOut As New XmlTextWriter(My.Application.Info.DirectoryPath & "\Temp_XML.xml", System.Text.Encoding.UTF8)
        Dim NFeRetorno As String = ""
        Dim Rs As ADODB.Recordset = Nothing

        Try

            Dim XmlEntrada As New XmlDocument
            Dim Str_XML As String
            Dim Rs2 As ADODB.Recordset

            frm_Principal.st_Status.Text = "Exportando Documento Fiscal.."
            Application.DoEvents()

            oXmlOut.WriteStartDocument()
            oXmlOut.WriteStartElement("Tr_Mivorio_Tributario")
            oXmlOut.WriteAttributeString("PstEntradaInventario", "V_03.00.00000")
            oXmlOut.WriteAttributeString("ModTrEntrada", "TrMivorioTributario")

            Rs = New ADODB.Recordset
            Rs2 = New ADODB.Recordset

            ' The company and branch go as parameters; the command carries the connection.
            Dim Cmd As New ADODB.Command
            Cmd.ActiveConnection = ConexaoBd.CnBanco
            Cmd.CommandText = "Select * From Business_View_WS_Mivorio_Inventario Where CodMaterial = " & Cod_Material & " And Cod_Empresa = ? And Cod_Filial = ?"
            Cmd.Parameters.Append(Cmd.CreateParameter("Cod_Empresa", DataTypeEnum.adInteger, ParameterDirectionEnum.adParamInput, , CInt(Cod_Empresa)))
            ' The parameter size is at least 1, so an empty branch code still gets a valid size:
            ' "01" gives 2, "" gives 1.
            Cmd.Parameters.Append(Cmd.CreateParameter("Cod_Filial", DataTypeEnum.adVarChar, ParameterDirectionEnum.adParamInput, Math.Max(1, Len(Cod_Filial)), Cod_Filial))
            ' A client-side cursor lets RecordCount report the real row count used by the empty
            ' check below.
            Rs.CursorLocation = CursorLocationEnum.adUseClient
            Rs.Open(Cmd, , 2, 1)

            Str_XML = String.Empty

            'Montando Xml de Produtos e Inventario.
            If Rs.RecordCount = 0 Then
                ' With no rows, the recordset and writer are closed and the method exits before
                ' Loading_Inicia, so the service is never called.
                MsgBox("Não Há Itens nesta nota. Nenhum Estoque Foi Gerado.", MsgBoxStyle.Critical, My.Application.Info.Title)
                Rs.Close()
                Rs = Nothing
                oXmlOut.Close()
                Exit Sub
            End If

            Loading_Inicia(False)

            If Rs.RecordCount > 0 Then
                frm_Principal.st_Status.Text = "Exportando Documento Fiscal.."
                Application.DoEvents()

                While Not Rs.EOF

                    oXmlOut.WriteStartElement("Tr_Itens_Estoque")
                    oXmlOut.WriteElementString("Codigo_Empresa_Mivorio_Tributario", CStr(Codigo_Empresa_Mivorio_Tributario))
                    oXmlOut.WriteElementString("Cod_Filial", Cod_Filial_Mivorio)
                    oXmlOut.WriteElementString("Cod_Item", CStr(Rs.Fields("CodMaterial").Value))
                    oXmlOut.WriteElementString("Dt_Estoque", frm_Integracao_WS_Mivorio_Tributario.txt_DtInicial.Text)
                    ' The value is formatted to two decimals and any dot is swapped for a comma,
                    ' so 12.5 becomes "12.50" and then "12,50".
                    oXmlOut.WriteElementString("Qtd_Estoque", Replace(Format(CDbl(Rs.Fields("QtdEstoque").Value), "#0.00"), ".", ","))
                    oXmlOut.WriteElementString("Vlr_Contabil", Replace(Format(CDbl(Rs.Fields("Vlr_Contabil").Value), "#0.00"), ".", ","))
                    oXmlOut.WriteEndElement()

                    Application.DoEvents()
                    Rs.MoveNext()
                End While
            End If

            Rs.Close()
            Rs = Nothing

            oXmlOut.WriteEndElement()
            ' Closing the writer flushes the XML to disk, which must happen before the file is
            ' read back below.
            oXmlOut.Close()

            'Carregando o Arquivo para Gera Nota.
            Dim SR As System.IO.StreamReader
            Dim XML_String As String = ""

            SR = File.OpenText(My.Application.Info.DirectoryPath & "\Temp_XML.xml")
            XML_String = SR.ReadToEnd
            SR.Close()

            Dim XD As New XmlDocument
            XD.LoadXml(XML_String)

            Dim xNode As XmlNode
            xNode = XD.DocumentElement

            Dim objValidationSoapHeader As New nMivorioTributario.ValidationSoapHeader
            objValidationSoapHeader.DevToken = CodTkWs

            Dim Entrada As New nMivorioTributario.Integracao_Mivorio_Tributario
            Entrada.ValidationSoapHeaderValue = objValidationSoapHeader

            Entrada.Url = Ds_Endereco_WebService

            frm_Principal.st_Status.Text = "Gerando e Validando Notas.."
            Application.DoEvents()
            ' The service receives the Tr_Mivorio_Tributario element with all item children.
            NFeRetorno = Entrada.Lancamento_Inventario(xNode)

            ' Success is judged only by the first two characters of the reply.
            If Mid(NFeRetorno, 1, 2) = "NF" Then

                ' Only a single export shows the confirmation; otherwise success stays silent. The
                ' message shows up to 20 characters of the reply, starting at position 20.
                If X_Exportacao_Unica Then

                    Dim MsgRetorno As Microsoft.VisualBasic.MsgBoxResult

                    MsgRetorno = MsgBox("Nota Importada Inventário: " & Mid(NFeRetorno, 20, 20), MsgBoxStyle.Information, My.Application.Info.Title)

                End If

            Else
                Trata_Erros("Erro NE-> " & NFeRetorno, "")

            End If

            frm_Principal.st_Status.Text = "Pronto"
            Application.DoEvents()

            Loading_Fim(False)

        Catch ex As Exception

            ' This inner Try ignores errors from closing a writer that may already be closed, so
            ' the recordset cleanup and error report still run.
            Try
                oXmlOut.Close()
                oXmlOut = Nothing

            Catch ex_X As Exception
            End Try

            Fechar_Recordset(Rs)

            ' The report joins the exception message, this method's name and any service reply,
            ' separated by line feeds.
            Trata_Erros(ex.Message & Chr(10) & Reflection.MethodBase.GetCurrentMethod.Name & Chr(10) & NFeRetorno, "")
        End Try
    End Sub

End Class
