' Builds an XML file of accounting entries for one daily posting code and sends it to a SOAP web
' service. If the reply starts with "05", it stamps the returned protocol onto the source rows.
' Rows are read from CTA_LANCAMENTO_DIARIO_XML and written through an XmlTextWriter to
' arqxml\FatoFinanceiro.xml under the application folder. That same file is then read back and its
' root element is passed to the service. The writer must be closed before the read, because both
' steps use the one path.
Option Strict Off
Option Explicit On

Imports dalroLor.nMivorioTributario
Imports System.IO
Imports System.Xml
Imports ADODB

Partial Public Class Mivorio_Tributario

    ''' <summary>
    ''' Codigo_Lancamento selects the rows to export. X_Exportacao_Unica decides whether a success
    ''' message box is shown.
    ''' </summary>
    Public Sub LctoCtb_Lancamentos_Diarios_Transferencias(ByVal Codigo_Lancamento As Integer, ByVal X_Exportacao_Unica As Boolean, Optional ByVal X_Integracao_WebService As Boolean = True)

        Dim X As System.Xml.XmlTextWriter = Nothing
        Dim RdT As ADODB.Recordset = Nothing
        Dim resposta As String = ""
        Dim StrSQL As String
        Try
            ' Creates or overwrites the file. If the arqxml folder is missing, the constructor
            ' throws and control goes to the Catch block.
            X = New System.Xml.XmlTextWriter(My.Application.Info.DirectoryPath & "\arqxml\FatoFinanceiro.xml", System.Text.Encoding.UTF8)

            Dim xmlDoc As New XmlDocument
            Dim Total_lancamentos As Long = 0
            Dim Ds_Historico As String

            frm_Principal.st_Status.Text = "Gerando Arquivo XML aguarde ..."
            ' DoEvents lets the status label repaint before the blocking work starts.
            Application.DoEvents()

            Loading_Inicia(False)

            X.WriteStartDocument()

            'A tag root deve conter os atributos 'versao' e 'xmlns'
            X.WriteStartElement("LancamentoContabilResposta")
            X.WriteAttributeString("versao", "1.00")
            X.WriteAttributeString("xmlns", "http://www.integracao.example/tributario")

            X.WriteStartElement("Empresa")
            X.WriteElementString("Codigo", Codigo_Empresa_Mivorio_Tributario)
            X.WriteEndElement()

            '-------------------------------------------------------
            RdT = New ADODB.Recordset
            With RdT
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                ' Only rows with St_Erro = 'N' are exported. The update later uses the same filter
                ' and replaces that flag, so a row is sent only until a success reply marks it.
                StrSQL = "SELECT * FROM CTA_LANCAMENTO_DIARIO_XML WHERE Cd_Lancamento_Diario = " & CStr(Codigo_Lancamento) & " AND St_Erro = 'N'"
                .Open(StrSQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)

                StrSQL = String.Empty

                ' With a client-side cursor, RecordCount is known up front. With zero rows the
                ' document still holds the Empresa element and is still sent.
                If .RecordCount > 0 Then

                    .MoveFirst()

                    Do Until .EOF

                        ' Concatenating with "" turns a DBNull complement into an empty string
                        ' instead of failing.
                        Ds_Historico = "" & .Fields("Ds_Complemento").Value

                        Total_lancamentos = Total_lancamentos + 1

                        X.WriteStartElement("Lancamento")
                        ' The codigo attribute is a 1-based sequence within this file, so the
                        ' third row read gets "3".
                        X.WriteAttributeString("codigo", CStr(Total_lancamentos))

                        X.WriteStartElement("Dados")
                        X.WriteElementString("Codigo", Codigo_Empresa_Mivorio_Tributario)
                        X.WriteElementString("Data", CStr(.Fields("Dt_Lancamento").Value))
                        X.WriteElementString("Historico", Ds_Historico)
                        X.WriteElementString("Plano_Conta", CStr(.Fields("Cd_Plano_Conta").Value))

                        ' Documento is always emitted, even as an empty element when the column is
                        ' null.
                        If Not IsDBNull(.Fields("Cd_Documento").Value) Then
                            X.WriteElementString("Documento", CStr(.Fields("Cd_Documento").Value))
                        Else
                            X.WriteElementString("Documento", "")
                        End If

                        X.WriteElementString("Codigo_Conta_Debito", CStr(.Fields("Cd_Conta_Debito").Value))
                        X.WriteElementString("Codigo_Conta_Credito", CStr(.Fields("Cd_Conta_Credito").Value))
                        X.WriteElementString("Valor", CStr(.Fields("Vl_Lancamento").Value))
                        ' Mid keeps at most the first 299 characters of the cost-centre code.
                        X.WriteElementString("Codigo_Centro_Custo", Mid(CStr(.Fields("Cd_Centro_Custo").Value), 1, 299))
                        ' Forces a comma as the decimal separator. For example, 1234.5 formats as
                        ' "1234.50" under a culture that uses a dot, then becomes "1234,50".
                        X.WriteElementString("Estrangeiro", Replace(Format(CDbl(.Fields("Vl_Moeda_Estrangeira").Value), "0.00"), ".", ",", 1, -1, CompareMethod.Binary))
                        X.WriteElementString("Tipo_Plano_Conta", CStr(.Fields("Cd_Plano_Conta").Value))
                        X.WriteEndElement()

                        X.WriteEndElement() 'Lancamento

                        .MoveNext()
                    Loop
                End If

                .Close()

                RdT = Nothing
                Total_lancamentos = 0

            End With

            '----------------------------------------------------------------
            X.WriteEndElement()
            ' Closing flushes the buffered XML and releases the file so File.OpenText can reopen
            ' it.
            X.Close()
            '----------------------------------------------------------------

            Dim xRespostaAPI As String = ""

            Dim aReader As StreamReader

            aReader = File.OpenText(My.Application.Info.DirectoryPath & "\arqxml\FatoFinanceiro.xml")
            xRespostaAPI = aReader.ReadToEnd()
            aReader.Close()

            Dim xmlDoc2 = New XmlDocument()

            xmlDoc2.LoadXml(xRespostaAPI)

            ' The service takes the root element node, not the file text.
            Dim xdd As XmlNode = xmlDoc2.DocumentElement

            ' The SOAP header object carries the token with every call made through objWS.
            Dim objCabecalho As New dalroLor.nMivorioTributario.ValidationSoapHeader
            'Seta o valor do token
            objCabecalho.DevToken = CodTkWs
            Dim objWS As New dalroLor.nMivorioTributario.Integracao_Mivorio_Tributario
            objWS.ValidationSoapHeaderValue = objCabecalho
            'TYPE - Endereço do webservice
            objWS.Url = Ds_Endereco_WebService
            frm_Principal.st_Status.Text = "Exportando FatoFinanceiro.xml aguarde..."
            Application.DoEvents()

            resposta = objWS.Lancamentos_Contabeis(xdd)

            ' Success is recognised only by the first two characters being "05". The protocol
            ' number is taken as characters 20 to 39 of the reply.
            If Mid(resposta, 1, 2) = "05" Then
                If X_Exportacao_Unica Then
                    Dim iResposta As MsgBoxResult = MsgBox("Processado com sucesso!" & vbNewLine & vbNewLine & "Numero protocolo : " & Mid(resposta, 20, 20), MsgBoxStyle.Information, My.Application.Info.Title)
                End If
                frm_Principal.st_Status.Text = "Atualizando FatoFinanceiro ..."
                Dim Cmd As New ADODB.Command
                Cmd.ActiveConnection = CnBanco
                Cmd.CommandText = "UPDATE CTA_LANCAMENTO_DIARIO_XML SET St_erro = ? WHERE Cd_Lancamento_Diario = ? AND St_Erro = 'N'"
                ' ADODB binds these parameters by position, so the append order must match the two
                ' ? placeholders. The protocol replaces 'N' in St_Erro, which removes those rows
                ' from later exports.
                Cmd.Parameters.Append(Cmd.CreateParameter("St_Erro", DataTypeEnum.adVarChar, ParameterDirectionEnum.adParamInput, 20, Mid(resposta, 20, 20)))
                Cmd.Parameters.Append(Cmd.CreateParameter("Cd_Lancamento_Diario", DataTypeEnum.adInteger, ParameterDirectionEnum.adParamInput, , Codigo_Lancamento))
                Dim rs As ADODB.Recordset = Cmd.Execute()
            Else
                ' Any other reply is reported as raw text, and the rows keep 'N', so they can be
                ' sent again.
                Call Trata_Erros("Erro :" & resposta, "")
            End If

            frm_Principal.st_Status.Text = "Concluido !"
            Application.DoEvents()

            Call Loading_Fim(False)

        Catch ex As Exception
            ' A nested Try is used because X may be Nothing or already closed when the exception
            ' occurs.
            Try
                X.Close()
                X = Nothing
            Catch ex2 As Exception
            End Try
            Call Fechar_Recordset(RdT)
            ' The error text adds the method name and whatever reply was received.
            Call Trata_Erros(ex.Message & vbNewLine & "Rotina: " & System.Reflection.MethodBase.GetCurrentMethod().Name & vbNewLine & "Resposta: " & resposta, "")
        End Try

    End Sub

End Class
