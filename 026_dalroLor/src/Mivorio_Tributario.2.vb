' Exports one outbound fiscal entry, identified by Cd_Lancamento, to a SOAP web service as an XML
' document. The method reads the company row first, because its flag columns decide which sections
' are written. It then builds a local file section by section with a single XmlTextWriter, reads
' the finished file back, and sends its root element to the service proxy. When the reply starts
' with "OK", it marks the LancamentoSaida row as imported and stores the returned code. The header
' recordset stays open until every section is written, because later sections read its Tipo_Nota,
' Data_Documento and Cd_Cidade. The document key built from the header is shared by those sections
' in the same way.
Imports ADODB
Imports System.Xml
Partial Public Class Mivorio_Tributario

    ''' <summary>
    ''' Builds the XML for one entry, sends it, and records the service's reply. X_Exportacao_Unica
    ''' only decides whether a success message box is shown, so batch callers can run this once per
    ''' entry without a prompt for each. The company row, the parceiro view, the header row and the
    ''' service reply are each read with Fields directly. Any missing row or field that cannot be
    ''' converted therefore raises an error, which ends in the Catch block instead of writing a
    ''' partial entry.
    ''' </summary>
    Sub LctoFisSai_Faturamento(ByVal Cd_Lancamento As Integer, ByVal X_Exportacao_Unica As Boolean, Optional ByVal X_Integracao_WebService As Boolean = True)

        'Descrição: Exportação do Lançamento Fiscal de Saídas

        Dim oArquivoXML As XmlTextWriter = New XmlTextWriter(My.Application.Info.DirectoryPath & "\Lancamento_Fiscal_Saidas.xml", System.Text.Encoding.UTF8)
        ' Declared outside the Try so the Catch block can append the service reply to its error
        ' text. It stays empty if the failure happens before the service answers.
        Dim oRegistro_Retorno As String = ""
        ' Despite its name, this holds the composed title/document number. It is rebuilt from
        ' scratch for each parcel, item, service and complement row.
        Dim CNPJ_Destino As String = ""

        Try

            Dim oXML As XmlDocument = New XmlDocument()
            Dim oNode As XmlNode

            ' Each counter numbers the "num" attribute of one repeated section: x is used for
            ' faturas and then for NF-e items, w for parcels, y for services, z for complements
            ' and k for barcode rateios. x is also written as the item Sequencia.
            Dim x, y, z, w, k As Long
            x = 0
            y = 0
            z = 0
            w = 0
            k = 0

            Dim RtParceiro As New ADODB.Recordset
            Dim RtParceiroEndereco As New ADODB.Recordset
            Dim RtLancamentoFaturas As New ADODB.Recordset
            Dim RtLancamentoRateioCobrancas As New ADODB.Recordset
            Dim RtLancamentoNFeItens As New ADODB.Recordset
            Dim RtLancamentoNFeServicos As New ADODB.Recordset
            Dim RtLancamentoNFeComplementos As New ADODB.Recordset
            Dim RtLancamentoRateio_CodigoBarras As New ADODB.Recordset
            Dim RtLancamentoNFeTransportadora As New ADODB.Recordset
            ' These three are created with New only when they are needed. The header recordset
            ' must stay open until the transport section has finished, so it is closed near the
            ' end of the method.
            Dim RdEmpresas As ADODB.Recordset
            Dim RtLancamentoSaidas As ADODB.Recordset
            Dim RtLancamentoParcelas As ADODB.Recordset

            Dim sSql As String

            Dim Ds_Documento As String
            ' Amounts are kept as String. A number assigned to one of these is converted with the
            ' current culture, so it may carry a comma decimal separator. That is why each of them
            ' passes through Replace(",", ".") when it is written.
            Dim Vl_Diferenca, Vl_Complemento As String
            Dim Vl_Acrescimo_Parcela, Vl_Abatimento_Parcela As String
            Dim Vl_Acrescimo_Item, Vl_Desconto_Item, Vl_Outros_Item, Vl_Base_Outros_Item As String
            ' Numbers the transport rows. It is reset to 0 before the loop, so the first volume
            ' gets 1.
            Dim Sequencia_Volume As Long

            Dim Ds_Conteudo_XML As String
            Dim oLeitor As IO.StreamReader
            Dim oXMLEnvio As XmlDocument
            ' These are the generated SOAP proxy types. The header carries the token, and the
            ' service object carries the URL and the call.
            Dim oCabecalho As nMivorioTributario.ValidationSoapHeader
            Dim oServico As nMivorioTributario.Integracao_Mivorio_Tributario

            ' DoEvents lets the form repaint the status text while this long method runs on the UI
            ' thread. The same pattern is used before each section.
            frm_Principal.st_Status.Text = "Exportando Lançamento Fiscal de Saídas..."
            Application.DoEvents()

            'OBTEMOS OS DADOS DA EMPRESA QUE SERÃO TRANSFERIDAS PARA O MIVORIO TRIBUTÁRIO
            RdEmpresas = New ADODB.Recordset
            With RdEmpresas
                .ActiveConnection = CnBanco
                ' A client-side cursor makes ADO load the whole result, so RecordCount is exact
                ' and not -1. The adOpenDynamic request is replaced by a static cursor here, and
                ' every query in this method relies on that for its RecordCount test.
                .CursorLocation = CursorLocationEnum.adUseClient
                ' Codigo_Empresa picks the single company row whose Importa_* flags drive the rest
                ' of the export.
                sSql = "SELECT *  FROM Empresa (NoLock) WHERE Codigo = " & Codigo_Empresa & ""
                .Open(sSql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                sSql = String.Empty
                ' Without a company row there are no flags to read, so the export stops here.
                ' Nothing beyond the file's creation has been written at this point.
                If .RecordCount <= 0 Then
                    MsgBox("Não foi possível exportar as Notas/Lançamentos. Faltam dados da Empresa.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    .Close()
                    RdEmpresas = Nothing
                    ' Closing the writer releases the file handle before leaving. Loading_Inicia
                    ' has not been called yet, so there is no loading state to undo.
                    oArquivoXML.Close()
                    Exit Sub
                End If
            End With

            ' Opens the root element "Documentos". Every section below is written as a child of
            ' it, and the element is closed just before the file is closed.
            oArquivoXML.WriteStartDocument()
            oArquivoXML.WriteStartElement("Documentos")
            oArquivoXML.WriteAttributeString("xmlns:xsi", "http://www.w3.org/2001/XMLSchema-instance")
            oArquivoXML.WriteAttributeString("xmlns:xsd", "http://www.w3.org/2001/XMLSchema")

            ' Paired with Loading_Fim at the end of the Try. A normal run reaches that call both
            ' when the reply is OK and when it is not, but an exception skips it.
            Call Loading_Inicia(False)

            'EXPORTAÇÃO DOS CADASTROS

            'EXPORTAÇÃO DA ENTIDADE 
            If RdEmpresas.Fields("Importa_Lancamento_Fiscal_Saida").Value = True Then

                ' This section runs only when Importa_Lancamento_Fiscal_Saida is true. It writes
                ' one Cadastros element from the first row of the view and does not loop. The view
                ' must return a row, because reading Fields at EOF raises an error that ends the
                ' export.
                frm_Principal.st_Status.Text = "Exportando Cadastros de Parceiros..."
                Application.DoEvents()
                With RtParceiro
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    sSql = "SELECT *  FROM vw_LancamentoSaida_Parceiro (NoLock) WHERE Cd_Lancamento = " & Cd_Lancamento
                    .Open(sSql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                    sSql = String.Empty

                    ' Fields guarded with IsDBNull are written as empty elements when null. The
                    ' unguarded ones must be non-null, because converting DBNull to the String
                    ' parameter raises an error.
                    oArquivoXML.WriteStartElement("Cadastros")
                    oArquivoXML.WriteElementString("Codigo_Lancamento", .Fields("Codigo").Value)
                    oArquivoXML.WriteElementString("Razao_Social", .Fields("Nome").Value)
                    oArquivoXML.WriteElementString("Sequencia", .Fields("Cd_Parceiro").Value)
                    oArquivoXML.WriteElementString("Apelido", .Fields("Nome_Fantasia").Value)
                    oArquivoXML.WriteElementString("Numero", .Fields("Numero_Endereco").Value)
                    If Not IsDBNull(.Fields("Complemento_Endereco").Value) Then
                        oArquivoXML.WriteElementString("Complemento", .Fields("Complemento_Endereco").Value)
                    Else
                        oArquivoXML.WriteElementString("Complemento", "")
                    End If
                    oArquivoXML.WriteElementString("Bairro", .Fields("Bairro_Endereco").Value)
                    oArquivoXML.WriteElementString("Cidade", .Fields("Cd_Cidade").Value)
                    oArquivoXML.WriteElementString("Estado", .Fields("UF").Value)
                    If Not IsDBNull(.Fields("Pais").Value) Then
                        oArquivoXML.WriteElementString("Nome_Pais", .Fields("Pais").Value)
                    Else
                        oArquivoXML.WriteElementString("Nome_Pais", "")
                    End If
                    If Not IsDBNull(.Fields("Cd_IBGE").Value) Then
                        oArquivoXML.WriteElementString("Codigo_Cidade_IBGE", .Fields("Cd_IBGE").Value)
                    Else
                        oArquivoXML.WriteElementString("Codigo_Cidade_IBGE", "")
                    End If
                    oArquivoXML.WriteElementString("Inscricao_Estadual", .Fields("IE").Value)
                    If Not IsDBNull(.Fields("IM").Value) Then
                        oArquivoXML.WriteElementString("Inscricao_Municipal", .Fields("IM").Value)
                    Else
                        oArquivoXML.WriteElementString("Inscricao_Municipal", "")
                    End If
                    ' A Boolean field is converted to its text, such as "True", and not to 1 or 0,
                    ' unlike Bonificacao further down.
                    oArquivoXML.WriteElementString("Cliente", .Fields("X_Cliente").Value)
                    ' The state registration is repeated as the client registration only when
                    ' X_Cliente is true. Otherwise that element is written empty.
                    If .Fields("X_Cliente").Value = True Then
                        oArquivoXML.WriteElementString("Inscricao_Estadual_Cliente", .Fields("IE").Value)
                    Else
                        oArquivoXML.WriteElementString("Inscricao_Estadual_Cliente", "")
                    End If

                    If Not IsDBNull(.Fields("SUFRAMA").Value) Then
                        oArquivoXML.WriteElementString("Inscricao_SUFRAMA", .Fields("SUFRAMA").Value)
                    Else
                        oArquivoXML.WriteElementString("Inscricao_SUFRAMA", "")
                    End If

                    If Not IsDBNull(.Fields("Estrangeiro").Value) Then
                        oArquivoXML.WriteElementString("ISO_Pais", .Fields("Estrangeiro").Value)
                    Else
                        oArquivoXML.WriteElementString("ISO_Pais", "")
                    End If
                    If Not IsDBNull(.Fields("Cd_Pais_BACEN").Value) Then
                        oArquivoXML.WriteElementString("Codigo_Pais_BACEN", .Fields("Cd_Pais_BACEN").Value)
                    Else
                        oArquivoXML.WriteElementString("Codigo_Pais_BACEN", "")
                    End If

                    oArquivoXML.WriteElementString("X_Alterado", .Fields("Alterado").Value)
                    oArquivoXML.WriteEndElement()

                    ' Each recordset is closed and released as soon as its section is written.
                    ' Only the company row and the header remain open across sections.
                    .Close()
                    RtParceiro = Nothing
                End With
            End If

            'EXPORTAÇÃO DOS ENDEREÇOS DE ENTREGA
            If RdEmpresas.Fields("Importa_Parceiro_Endereco").Value = True Then

                ' This section runs only when Importa_Parceiro_Endereco is true. Like the parceiro
                ' block, it writes a single element from the first row and expects that row to
                ' exist.
                frm_Principal.st_Status.Text = "Exportando Endereços de Parceiros..."
                Application.DoEvents()
                With RtParceiroEndereco
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    sSql = "SELECT *  FROM vw_LancamentoSaida_Endereco (NoLock) WHERE Cd_Lancamento = " & Cd_Lancamento
                    .Open(sSql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                    sSql = String.Empty

                    oArquivoXML.WriteStartElement("Local_Entrega")
                    oArquivoXML.WriteElementString("CNPJ_Entrega", .Fields("CNPJ_Entrega").Value)
                    oArquivoXML.WriteElementString("Codigo_Lancamento", .Fields("Cd_Lancamento_Saida").Value)
                    oArquivoXML.WriteEndElement()

                    .Close()
                    RtParceiroEndereco = Nothing
                End With
            End If

            'EXPORTAÇÃO DE FATURAS
            If RdEmpresas.Fields("Importa_Faturas").Value = True Then

                ' This section runs only when Importa_Faturas is true. It writes one
                ' DadosFaturas/Faturas pair per row, ordered by Numero_Fatura, with num counting
                ' 1, 2, 3…
                frm_Principal.st_Status.Text = "Exportando Títulos de Lançamento Fiscal de Saídas..."
                Application.DoEvents()
                With RtLancamentoFaturas
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    sSql = "SELECT *  FROM LancamentoFaturas (NoLock) where Cd_Lancamento = " & Cd_Lancamento & " Order by Numero_Fatura"
                    .Open(sSql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                    sSql = String.Empty

                    ' An empty result writes no fatura elements. Because of the client cursor,
                    ' RecordCount is 0 in that case, not -1.
                    If .RecordCount > 0 Then

                        .MoveFirst()

                        While Not .EOF

                            x = x + 1

                            oArquivoXML.WriteStartElement("DadosFaturas")
                            oArquivoXML.WriteAttributeString("num", x)

                            oArquivoXML.WriteStartElement("Faturas")
                            oArquivoXML.WriteElementString("Codigo_Empresa", Codigo_Empresa_Mivorio_Tributario)
                            ' Cd_Emitente fills both Codigo_Filial and Codigo_Emitente.
                            oArquivoXML.WriteElementString("Codigo_Filial", .Fields("Cd_Emitente").Value)
                            oArquivoXML.WriteElementString("Codigo_Lancamento", .Fields("Cd_Lancamento").Value)
                            oArquivoXML.WriteElementString("Codigo_Emitente", .Fields("Cd_Emitente").Value)

                            ' IsNumeric is false for null and for text that is not a number. In
                            ' both cases the table code is written as "00".
                            If IsNumeric(.Fields("Cd_Tabela_Financeiro").Value) Then
                                oArquivoXML.WriteElementString("Codigo_Tabela_Financeiro", .Fields("Cd_Tabela_Financeiro").Value)
                            Else
                                oArquivoXML.WriteElementString("Codigo_Tabela_Financeiro", "00")
                            End If
                            If Not IsDBNull(.Fields("Dt_Emissao").Value) Then
                                ' Treats the field as an 8-character yyyyMMdd string and inserts
                                ' dots. For example, "12345678" becomes "1234.56.78". Other fatura
                                ' dates in this method use Format with "yyyy-MM-dd" instead.
                                oArquivoXML.WriteElementString("Data_Emissao", Mid(.Fields("Dt_Emissao").Value, 1, 4) & "." & Mid(.Fields("Dt_Emissao").Value, 5, 2) & "." & Mid(.Fields("Dt_Emissao").Value, 7, 2))
                            Else
                                oArquivoXML.WriteElementString("Data_Emissao", "")
                            End If

                            oArquivoXML.WriteElementString("Valor", .Fields("Valor_Fatura").Value)
                            oArquivoXML.WriteElementString("Codigo_Cliente", .Fields("Cd_Cliente").Value)

                            oArquivoXML.WriteEndElement()
                            oArquivoXML.WriteEndElement()

                            .MoveNext()

                        End While

                    End If
                    .Close()
                    RtLancamentoFaturas = Nothing
                    ' x is cleared after the faturas, so the NF-e item numbering below starts
                    ' again at 1. When this section is skipped, x is still 0 from its start value.
                    x = 0
                End With

            End If

            'EXPORTAÇÃO DOS REGISTROS DE LANÇAMENTOS 
            frm_Principal.st_Status.Text = "Exportando Cabeçalho do Lançamento Fiscal de Saídas..."
            Application.DoEvents()
            RtLancamentoSaidas = New ADODB.Recordset
            ' These defaults remain when the header query returns no row. In that case no
            ' LancamentosFiscaisSaidas element is written, and the later sections that read header
            ' fields raise an error.
            Ds_Documento = "0"
            Vl_Diferenca = "0"
            Vl_Complemento = "0"
            With RtLancamentoSaidas
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                sSql = "SELECT *  FROM LancamentoSaida (NoLock) where Cd_Lancamento = " & Cd_Lancamento
                .Open(sSql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                sSql = String.Empty

                If .RecordCount > 0 Then

                    ' The document key joins the fixed prefix "SAI" and the invoice number, so
                    ' Numero 123 gives "SAI123". Every later section writes this same value as
                    ' Documento, to tie its rows to this header.
                    Ds_Documento = "SAI" & .Fields("Numero").Value

                    ' With no discount, the difference is the full total. With a discount
                    ' different from the total, it is the total minus the discount, so 100 and 15
                    ' give 85. When the discount equals the total, the difference is 0. Every
                    ' branch leaves the complement at 0.
                    If .Fields("Valor_Desconto").Value = 0 Then
                        Vl_Diferenca = .Fields("Valor_Total").Value
                        Vl_Complemento = 0
                    ElseIf CDbl(.Fields("Valor_Total").Value) <> CDbl(.Fields("Valor_Desconto").Value) Then
                        Vl_Diferenca = CDbl(.Fields("Valor_Total").Value) - CDbl(.Fields("Valor_Desconto").Value)
                        Vl_Complemento = 0
                    Else
                        Vl_Diferenca = 0
                        Vl_Complemento = 0
                    End If

                    ' Tipo_Nota 4 overrides the result above and zeroes both values, whichever
                    ' branch ran.
                    If .Fields("Tipo_Nota").Value = 4 Then
                        Vl_Diferenca = 0
                        Vl_Complemento = 0
                    End If

                    'GRAVAÇÃO DO CABEÇALHO DAS INFORMAÇÕES DE LANÇAMENTOS FISCAIS
                    oArquivoXML.WriteStartElement("LancamentosFiscaisSaidas")
                    oArquivoXML.WriteElementString("Documento", Ds_Documento)
                    oArquivoXML.WriteElementString("Codigo_Empresa", Codigo_Empresa_Mivorio_Tributario)
                    oArquivoXML.WriteElementString("Codigo_Estabelecimento", .Fields("Cd_Estabelecimento").Value)
                    oArquivoXML.WriteElementString("Codigo_Destino", .Fields("Cd_Destino").Value)
                    ' Serie is trimmed and Serie_Original is sent as stored, so padded values such
                    ' as "1  " arrive in both forms.
                    oArquivoXML.WriteElementString("Serie", Trim(.Fields("Serie_Nota").Value))
                    oArquivoXML.WriteElementString("Serie_Original", .Fields("Serie_Nota").Value)

                    ' Only the exact code "NFE" is renamed to "NF-e". Any other species is passed
                    ' through unchanged.
                    If .Fields("Especie").Value = "NFE" Then
                        oArquivoXML.WriteElementString("Especie_Documento", "NF-e")
                    Else
                        oArquivoXML.WriteElementString("Especie_Documento", .Fields("Especie").Value)
                    End If

                    oArquivoXML.WriteElementString("Codigo_Vendedor", .Fields("Cd_Vendedor").Value)
                    oArquivoXML.WriteElementString("Codigo_Operacao", .Fields("Cd_Operacao").Value)
                    ' CDate parses the stored date, and Format fixes the output as year-month-day
                    ' no matter how the database returned it.
                    oArquivoXML.WriteElementString("Data_Lancamento", Format(CDate(.Fields("Data_Documento").Value), "yyyy-MM-dd"))

                    ' Only Tipo_Nota 2 sends the real total, discount and freight. Every other
                    ' type sends "0". CStr of the Double may use a comma as the decimal separator,
                    ' so Replace turns 10,5 into 10.5.
                    If .Fields("Tipo_Nota").Value = 2 Then
                        oArquivoXML.WriteElementString("Valor_Contabil", Replace(CStr(CDbl(.Fields("Valor_Total").Value)), ",", "."))
                    Else
                        oArquivoXML.WriteElementString("Valor_Contabil", "0")
                    End If
                    If .Fields("Tipo_Nota").Value = 2 Then
                        oArquivoXML.WriteElementString("Valor_Desconto_Nota", Replace(CStr(CDbl(.Fields("Valor_Desconto").Value)), ",", "."))
                    Else
                        oArquivoXML.WriteElementString("Valor_Desconto_Nota", "0")
                    End If
                    If .Fields("Tipo_Nota").Value = 2 Then
                        oArquivoXML.WriteElementString("Valor_Frete", Replace(CStr(CDbl(.Fields("Vl_Frete").Value)), ",", "."))
                    Else
                        oArquivoXML.WriteElementString("Valor_Frete", "0")
                    End If

                    ' Both values were set above and converted to strings. Replace fixes the
                    ' decimal separator, so a difference of 85,5 is sent as 85.5.
                    oArquivoXML.WriteElementString("Valor_Complemento", Replace(Vl_Complemento, ",", "."))
                    oArquivoXML.WriteElementString("Valor_Diferenca", Replace(Vl_Diferenca, ",", "."))

                    ' Only Situacao "A" is sent as not cancelled. Any other value is sent as
                    ' cancelled.
                    If .Fields("Situacao").Value = "A" Then
                        oArquivoXML.WriteElementString("Cancelada", "0")
                    Else
                        oArquivoXML.WriteElementString("Cancelada", "1")
                    End If

                    ' From here on, several elements are sent as fixed constants and are not read
                    ' from the row.
                    oArquivoXML.WriteElementString("Nota_Complementar", "0")
                    oArquivoXML.WriteElementString("Codigo_Cidade", .Fields("Cd_Cidade").Value)
                    oArquivoXML.WriteElementString("Alterado_Nota", .Fields("Alterado").Value)
                    oArquivoXML.WriteElementString("Codigo_Nota_Referencia", .Fields("Cd_Nota_Referencia").Value)
                    oArquivoXML.WriteElementString("Chave_Acesso_Nota_Referencia", .Fields("Chave_Nota_Referencia").Value)
                    oArquivoXML.WriteElementString("Chave_Acesso", .Fields("Chave_NFe").Value)
                    oArquivoXML.WriteElementString("Valor_Seguro", .Fields("Vl_Seguro").Value)
                    oArquivoXML.WriteElementString("Valor_Outras_Despesas", .Fields("Vl_Outras_Despesas_Nota").Value)
                    oArquivoXML.WriteElementString("Valor_IPI", .Fields("Vl_IPI").Value)
                    oArquivoXML.WriteElementString("Valor_ICMS", .Fields("Vl_ICMS").Value)
                    oArquivoXML.WriteElementString("Valor_ICMS_ST", .Fields("Vl_ICMS_ST").Value)
                    oArquivoXML.WriteElementString("Local_Entrega", "N")

                    If Not IsDBNull(.Fields("Observacao").Value) Then
                        oArquivoXML.WriteElementString("Observacoes", .Fields("Observacao").Value)
                    Else
                        oArquivoXML.WriteElementString("Observacoes", "")
                    End If

                    If Not IsDBNull(.Fields("Msg_Nota_Fiscal").Value) Then
                        oArquivoXML.WriteElementString("Mensagem_Nota_Fiscal", .Fields("Msg_Nota_Fiscal").Value)
                    Else
                        oArquivoXML.WriteElementString("Mensagem_Nota_Fiscal", "")
                    End If

                    oArquivoXML.WriteElementString("Modalidade_Frete", .Fields("Tipo_Frete").Value)
                    oArquivoXML.WriteElementString("Tipo_Pagamento", .Fields("Forma_Pagamento").Value)

                    ' Tipo_Nota 2 sends Entrada and Devolucao as "0". Every other type sends "S"
                    ' and "1".
                    If .Fields("Tipo_Nota").Value = 2 Then
                        oArquivoXML.WriteElementString("Entrada", "0")
                    Else
                        oArquivoXML.WriteElementString("Entrada", "S")
                    End If
                    If .Fields("Tipo_Nota").Value = 2 Then
                        oArquivoXML.WriteElementString("Devolucao", "0")
                    Else
                        oArquivoXML.WriteElementString("Devolucao", "1")
                    End If

                    ' Fixed flags and the version string "1.00" close the header.
                    ' Quantidade_Volumes is always "0" here, even though the transport section
                    ' below counts volumes.
                    oArquivoXML.WriteElementString("Atualiza_Tabela_Verificacao", "0")
                    oArquivoXML.WriteElementString("Atualiza_Servicos_Tomados", "0")
                    oArquivoXML.WriteElementString("Codigo_Transportador", .Fields("Cd_Transportador").Value)
                    oArquivoXML.WriteElementString("Observacao_Fiscal", "")
                    oArquivoXML.WriteElementString("Quantidade_Volumes", "0")
                    oArquivoXML.WriteElementString("Versao", "1.00")

                    oArquivoXML.WriteEndElement()
                End If
            End With

            'EXPORTAÇÃO DAS PARCELAS
            frm_Principal.st_Status.Text = "Exportando Parcelas do Lançamento Fiscal de Saídas..."
            Application.DoEvents()
            ' Parcels are not gated by any company flag, so they are always exported. Each row
            ' becomes a DadosParcelas/Numero_Documento pair numbered by w.
            RtLancamentoParcelas = New ADODB.Recordset
            ' The adjustments start at "0" and are overwritten on every row by one of the two
            ' tests below. Each parcel therefore gets its own values and never inherits the
            ' previous row's.
            Vl_Acrescimo_Parcela = "0"
            Vl_Abatimento_Parcela = "0"
            With RtLancamentoParcelas
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                sSql = "SELECT *  FROM LancamentoSaida_Parcelas (NoLock) Where Cd_Lancamento = " & Cd_Lancamento
                .Open(sSql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                sSql = String.Empty

                If .RecordCount > 0 Then

                    .MoveFirst()

                    While Not .EOF

                        ' Equal original and parcel values clear both adjustments.
                        If .Fields("Valor_Original").Value = .Fields("Valor_Parcela").Value Then
                            Vl_Acrescimo_Parcela = 0
                            Vl_Abatimento_Parcela = 0
                        End If

                        ' For Tipo_Ajuste 1, the difference goes to Acrescimo: original 100 and
                        ' parcel 110 give 10. Any other type puts the same parcel-minus-original
                        ' difference in Abatimento, so 100 and 90 give -10.
                        If .Fields("Valor_Original").Value <> .Fields("Valor_Parcela").Value Then
                            If .Fields("Tipo_Ajuste").Value = 1 Then
                                Vl_Acrescimo_Parcela = .Fields("Valor_Parcela").Value - .Fields("Valor_Original").Value
                                Vl_Abatimento_Parcela = 0
                            Else
                                Vl_Abatimento_Parcela = .Fields("Valor_Parcela").Value - .Fields("Valor_Original").Value
                                Vl_Acrescimo_Parcela = 0
                            End If
                        End If

                        w = w + 1

                        oArquivoXML.WriteStartElement("DadosParcelas")
                        oArquivoXML.WriteAttributeString("num", w)

                        oArquivoXML.WriteStartElement("Numero_Documento")
                        oArquivoXML.WriteElementString("Codigo_Empresa", Codigo_Empresa_Mivorio_Tributario)
                        oArquivoXML.WriteElementString("Codigo_Estabelecimento", .Fields("Cd_Estabelecimento").Value)
                        oArquivoXML.WriteElementString("Documento", Ds_Documento)

                        ' Builds the title number in three steps. First it removes dots from the
                        ' invoice number. Next it appends the parcel number for Forma_Pagamento 0,
                        ' or the duplicate number for 1 and 2. Last it removes slashes. For
                        ' example, "1.234" with duplicate "5/3" gives "123453". Any other payment
                        ' form uses the invoice number alone. The items, services and complements
                        ' sections repeat this logic, and all four copies must stay the same.
                        CNPJ_Destino = Replace(.Fields("Numero_Nota").Value, ".", "")
                        Select Case .Fields("Forma_Pagamento").Value
                            Case 0
                                CNPJ_Destino = CNPJ_Destino & .Fields("Numero_Parcela").Value
                            Case 1
                                CNPJ_Destino = CNPJ_Destino & .Fields("Numero_Duplicata").Value
                            Case 2
                                CNPJ_Destino = CNPJ_Destino & .Fields("Numero_Duplicata").Value
                        End Select
                        CNPJ_Destino = Replace(CNPJ_Destino, "/", "")

                        oArquivoXML.WriteElementString("Numero_Titulo", CNPJ_Destino)
                        oArquivoXML.WriteElementString("Tipo_Titulo", "1")

                        ' The parcel amounts read Tipo_Nota and Data_Documento from the header
                        ' recordset. This works only because that recordset is still open and
                        ' positioned on its single row.
                        If RtLancamentoSaidas.Fields("Tipo_Nota").Value = 2 Then
                            oArquivoXML.WriteElementString("Valor_Base", Replace(Format(CDbl(.Fields("Vl_Base").Value), "0.00"), ",", "."))
                        Else
                            oArquivoXML.WriteElementString("Valor_Base", "0")
                        End If

                        ' Format with "0.00" fixes two decimals before the comma is swapped, so
                        ' 12,5 is sent as 12.50.
                        oArquivoXML.WriteElementString("Data_Emissao_Documento", Format(CDate(RtLancamentoSaidas.Fields("Data_Documento").Value), "yyyy-MM-dd"))

                        If RtLancamentoSaidas.Fields("Tipo_Nota").Value = 2 Then
                            oArquivoXML.WriteElementString("Valor_Parcela_Titulo", Replace(Format(CDbl(.Fields("Valor_Parcela").Value), "0.00"), ",", "."))
                        Else
                            oArquivoXML.WriteElementString("Valor_Parcela_Titulo", "0")
                        End If
                        If RtLancamentoSaidas.Fields("Tipo_Nota").Value = 2 Then
                            oArquivoXML.WriteElementString("Valor_Original_Titulo", Replace(Format(CDbl(.Fields("Valor_Original").Value), "0.00"), ",", "."))
                        Else
                            oArquivoXML.WriteElementString("Valor_Original_Titulo", "0")
                        End If
                        If RtLancamentoSaidas.Fields("Tipo_Nota").Value = 2 Then
                            oArquivoXML.WriteElementString("Valor_Juros", Replace(Format(CDbl(.Fields("Vl_Juros").Value), "0.00"), ",", "."))
                        Else
                            oArquivoXML.WriteElementString("Valor_Juros", "0")
                        End If
                        If RtLancamentoSaidas.Fields("Tipo_Nota").Value = 2 Then
                            ' The adjustment strings computed above are sent only for Tipo_Nota 2.
                            ' Other types send "0", even when an adjustment was calculated.
                            oArquivoXML.WriteElementString("Valor_Acrescimo", Replace(Vl_Acrescimo_Parcela, ",", "."))
                        Else
                            oArquivoXML.WriteElementString("Valor_Acrescimo", "0")
                        End If
                        If RtLancamentoSaidas.Fields("Tipo_Nota").Value = 2 Then
                            oArquivoXML.WriteElementString("Valor_Abatimento", Replace(Vl_Abatimento_Parcela, ",", "."))
                        Else
                            oArquivoXML.WriteElementString("Valor_Abatimento", "0")
                        End If

                        ' Fine and history are always sent as "0" and empty.
                        oArquivoXML.WriteElementString("Valor_Multa", "0")
                        oArquivoXML.WriteElementString("Historico", "")

                        oArquivoXML.WriteEndElement()
                        oArquivoXML.WriteEndElement()

                        .MoveNext()

                    End While

                End If
                .Close()
                RtLancamentoParcelas = Nothing
            End With

            'EXPORTAÇÃO DE RATEIOS E COBRANÇAS
            If RdEmpresas.Fields("Importa_Cobrancas").Value = True Then

                ' This section runs only when Importa_Cobrancas is true. It writes one Cobranca
                ' element that holds a single Fatura followed by one Duplicata per row.
                frm_Principal.st_Status.Text = "Exportando Rateios e Cobranças..."
                Application.DoEvents()
                With RtLancamentoRateioCobrancas
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    sSql = "SELECT *  FROM LancamentoSaida_Cobrancas (NoLock) Where Cd_Lancamento = " & Cd_Lancamento
                    .Open(sSql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                    sSql = String.Empty

                    If .RecordCount > 0 Then

                        .MoveFirst()

                        ' The Fatura number and amount come from the first row only. Later rows
                        ' contribute only their own Duplicata.
                        oArquivoXML.WriteStartElement("Cobranca")
                        oArquivoXML.WriteStartElement("Fatura")
                        oArquivoXML.WriteElementString("Numero", .Fields("Numero_Fatura_Cobranca").Value)
                        oArquivoXML.WriteElementString("Valor_Documento", Replace(Format(CDbl(.Fields("Vl_Fatura_Cobranca").Value), "0.00"), ",", "."))
                        oArquivoXML.WriteEndElement()

                        ' The sequence is declared inside the block, so it starts at 0 for each
                        ' export.
                        Dim Sequencia_Duplicata As Long = 0

                        While Not .EOF

                            Sequencia_Duplicata = Sequencia_Duplicata + 1

                            oArquivoXML.WriteStartElement("Duplicata")
                            ' The suffix is the row position, so duplicates are numbered in
                            ' sequence. Three rows numbered "10" give "10-1", "10-2" and "10-3".
                            oArquivoXML.WriteElementString("Numero", .Fields("Numero_Cobranca").Value & "-" & Sequencia_Duplicata)
                            ' Due dates use day/month/year order, unlike the year-month-day dates
                            ' in the other sections.
                            oArquivoXML.WriteElementString("Vencimento", Format(CDate(.Fields("Data_Vencimento").Value), "dd/MM/yyyy"))
                            oArquivoXML.WriteElementString("Valor_Documento", Replace(Format(CDbl(.Fields("Valor_Duplicata").Value), "0.00"), ",", "."))
                            oArquivoXML.WriteEndElement()

                            .MoveNext()

                        End While

                        ' Closes Cobranca. This happens only when rows existed, so it matches the
                        ' WriteStartElement inside the same If.
                        oArquivoXML.WriteEndElement()

                    End If
                    .Close()
                    RtLancamentoRateioCobrancas = Nothing
                End With

            End If

            'EXPORTAÇÃO DE ITENS DE NF-E
            If RdEmpresas.Fields("Importa_Itens_NFe").Value = True Then

                ' This section runs only when Importa_Itens_NFe is true. Rows are read in
                ' Sequencia order, and each becomes a DadosItensNFe/DadosItens pair.
                frm_Principal.st_Status.Text = "Exportando Itens de NF-e..."
                Application.DoEvents()
                ' Assigning 0 to these String variables stores "0", which is what is sent if a row
                ' leaves them untouched.
                Vl_Acrescimo_Item = 0
                Vl_Desconto_Item = 0
                Vl_Outros_Item = 0
                Vl_Base_Outros_Item = 0
                With RtLancamentoNFeItens
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    sSql = "SELECT *  FROM LancamentoSaida_Item (NoLock) Where Cd_Lancamento = " & Cd_Lancamento & " Order by Sequencia"
                    .Open(sSql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                    sSql = String.Empty

                    If .RecordCount > 0 Then

                        .MoveFirst()

                        While Not .EOF

                            ' Equal values clear both adjustments. For Tipo_Ajuste 1, a liquid
                            ' value above the original goes to Acrescimo. For other types, a liquid
                            ' value below the original goes to Desconto. The other direction
                            ' clears both. Original 50 and liquid 55 give 5 in Acrescimo (type 1),
                            ' and liquid 45 gives 5 in Desconto (other types).
                            If .Fields("Valor_Original").Value = .Fields("Valor_Liquido").Value Then
                                Vl_Acrescimo_Item = 0
                                Vl_Desconto_Item = 0
                            End If

                            ' The comment above covers the direction rules. The nested tests only
                            ' decide which of the two values gets the positive difference.
                            If .Fields("Valor_Original").Value <> .Fields("Valor_Liquido").Value Then
                                If .Fields("Tipo_Ajuste").Value = 1 Then
                                    If .Fields("Valor_Original").Value <= .Fields("Valor_Liquido").Value Then
                                        Vl_Acrescimo_Item = .Fields("Valor_Liquido").Value - .Fields("Valor_Original").Value
                                        Vl_Desconto_Item = 0
                                    Else
                                        Vl_Acrescimo_Item = 0
                                        Vl_Desconto_Item = 0
                                    End If
                                Else
                                    If .Fields("Valor_Original").Value > .Fields("Valor_Liquido").Value Then
                                        Vl_Desconto_Item = .Fields("Valor_Original").Value - .Fields("Valor_Liquido").Value
                                        Vl_Acrescimo_Item = 0
                                    Else
                                        Vl_Desconto_Item = 0
                                        Vl_Acrescimo_Item = 0
                                    End If
                                End If
                            End If

                            ' An item without a rateio discount sends liquid value plus IPI as
                            ' Outros, so 50 and 5 give 55. An item with a discount sends 0.
                            ' Base_Outros is 0 in both cases.
                            If .Fields("Valor_Desconto").Value = 0 Then
                                Vl_Outros_Item = .Fields("Valor_Liquido").Value + .Fields("Vl_IPI").Value
                                Vl_Base_Outros_Item = 0
                            Else
                                Vl_Base_Outros_Item = 0
                                Vl_Outros_Item = 0
                            End If

                            ' The running count, not the row's own Sequencia column, becomes both
                            ' the num attribute and the Sequencia element. Because the query
                            ' orders by Sequencia, the numbering follows that order.
                            x = x + 1

                            oArquivoXML.WriteStartElement("DadosItensNFe")
                            oArquivoXML.WriteAttributeString("num", x)

                            oArquivoXML.WriteStartElement("DadosItens")

                            oArquivoXML.WriteElementString("Codigo_Empresa", Codigo_Empresa_Mivorio_Tributario)
                            oArquivoXML.WriteElementString("Codigo_Estabelecimento", .Fields("Cd_Estabelecimento").Value)
                            oArquivoXML.WriteElementString("Documento", Ds_Documento)
                            ' The emission date comes from the header row, not from the item.
                            oArquivoXML.WriteElementString("Data_Emissao_Documento", Format(CDate(RtLancamentoSaidas.Fields("Data_Documento").Value), "yyyy-MM-dd"))
                            oArquivoXML.WriteElementString("Sequencia", x)
                            oArquivoXML.WriteElementString("Codigo_Filial_Item", .Fields("Cd_Emitente").Value)

                            CNPJ_Destino = Replace(.Fields("Numero_Nota").Value, ".", "")
                            Select Case .Fields("Forma_Pagamento").Value
                                Case 0
                                    CNPJ_Destino = CNPJ_Destino & .Fields("Numero_Parcela").Value
                                Case 1
                                    CNPJ_Destino = CNPJ_Destino & .Fields("Numero_Duplicata").Value
                                Case 2
                                    CNPJ_Destino = CNPJ_Destino & .Fields("Numero_Duplicata").Value
                            End Select
                            CNPJ_Destino = Replace(CNPJ_Destino, "/", "")

                            oArquivoXML.WriteElementString("Numero_Documento", CNPJ_Destino)
                            oArquivoXML.WriteElementString("Codigo_CFOP", .Fields("Cd_CFOP").Value)
                            oArquivoXML.WriteElementString("Valor", .Fields("Valor_Fatura").Value)
                            ' Quantities, prices and most amounts are formatted with four decimals
                            ' and a dot, so 2 is sent as 2.0000.
                            oArquivoXML.WriteElementString("Quantidade", Replace(Format(CDbl(.Fields("Qtde").Value), "0.0000"), ",", "."))
                            oArquivoXML.WriteElementString("Valor_Unitario", Replace(Format(CDbl(.Fields("Vl_Unitario").Value), "0.0000"), ",", "."))
                            oArquivoXML.WriteElementString("Valor_Total_Item", Replace(Format(CDbl(.Fields("Valor_Liquido").Value), "0.0000"), ",", "."))
                            oArquivoXML.WriteElementString("Valor_Bruto_Item", Replace(Format(CDbl(.Fields("Valor_Original").Value), "0.0000"), ",", "."))
                            oArquivoXML.WriteElementString("Base_Calculo_ICMS_Item", Replace(Format(CDbl(.Fields("Vl_Base").Value), "0.0000"), ",", "."))
                            oArquivoXML.WriteElementString("Valor_Juros_Item", Replace(Format(CDbl(.Fields("Vl_Juros").Value), "0.0000"), ",", "."))
                            oArquivoXML.WriteElementString("Valor_Acrescimo_Item", Replace(Vl_Acrescimo_Item, ",", "."))
                            oArquivoXML.WriteElementString("Valor_Desconto_Item", Replace(Vl_Desconto_Item, ",", "."))
                            oArquivoXML.WriteElementString("Valor_Desconto_Rateado", Replace(Format(CDbl(.Fields("Valor_Desconto").Value), "0.0000"), ",", "."))
                            oArquivoXML.WriteElementString("Valor_Despesas_Item", Replace(Format(CDbl(.Fields("Vl_Despesas").Value), "0.0000"), ",", "."))
                            oArquivoXML.WriteElementString("Valor_Frete", Replace(Format(CDbl(.Fields("Vl_Frete").Value), "0.0000"), ",", "."))
                            oArquivoXML.WriteElementString("Valor_Base_Outros", Replace(Vl_Base_Outros_Item, ",", "."))
                            oArquivoXML.WriteElementString("Valor_Outros", Replace(Vl_Outros_Item, ",", "."))
                            ' Exempt, untaxed, reduced, deferred and suspended values, along with
                            ' PIS, COFINS and ISS, are always sent as "0".
                            oArquivoXML.WriteElementString("Valor_Isentas", "0")
                            oArquivoXML.WriteElementString("Valor_Nao_Tributadas", "0")
                            oArquivoXML.WriteElementString("Valor_Reducao", "0")
                            oArquivoXML.WriteElementString("Valor_Diferido", "0")
                            oArquivoXML.WriteElementString("Valor_Suspenso", "0")
                            oArquivoXML.WriteElementString("Aliquota_ICMS_Item", Replace(Format(CDbl(.Fields("Aliquota_ICMS").Value), "0.0000"), ",", "."))
                            oArquivoXML.WriteElementString("Aliquota_IPI_Item", Replace(Format(CDbl(.Fields("Aliquota_IPI").Value), "0.0000"), ",", "."))
                            oArquivoXML.WriteElementString("Base_Calculo_IPI_Item", Replace(Format(CDbl(.Fields("Vl_Base_IPI").Value), "0.0000"), ",", "."))
                            oArquivoXML.WriteElementString("Valor_Seguro", Replace(Format(CDbl(.Fields("Vl_Seguro").Value), "0.0000"), ",", "."))
                            oArquivoXML.WriteElementString("Valor_ICMS_Item", Replace(Format(CDbl(.Fields("Vl_ICMS").Value), "0.0000"), ",", "."))
                            oArquivoXML.WriteElementString("Codigo_ST_ICMS", .Fields("Cd_ST_ICMS").Value)
                            oArquivoXML.WriteElementString("Codigo_ST_IPI", .Fields("Cd_ST_IPI").Value)
                            oArquivoXML.WriteElementString("Codigo_Enquadramento_IPI", "")

                            ' A second CFOP is sent for IPI only when the item has an IPI base. A
                            ' zero base sends it empty.
                            If .Fields("Vl_Base_IPI").Value = 0 Then
                                oArquivoXML.WriteElementString("Codigo_CFOP_IPI", "")
                            Else
                                oArquivoXML.WriteElementString("Codigo_CFOP_IPI", .Fields("Cd_CFOP").Value)
                            End If

                            oArquivoXML.WriteElementString("Codigo_Servico", "")
                            ' IPI and ICMS ST are sent as stored, with only the comma swapped.
                            ' They do not get the four-decimal format.
                            oArquivoXML.WriteElementString("Valor_IPI_Item", Replace(.Fields("Vl_IPI").Value, ",", "."))
                            oArquivoXML.WriteElementString("Valor_ICMS_ST_Item", Replace(.Fields("Vl_ICMS_ST").Value, ",", "."))
                            oArquivoXML.WriteElementString("Valor_PIS_Item", "0")
                            oArquivoXML.WriteElementString("Valor_COFINS_Item", "0")
                            oArquivoXML.WriteElementString("Valor_ISS_Item", "0")

                            ' A true bonus flag is sent as "1", and any other value as "0".
                            If .Fields("X_Bonificacao").Value = True Then
                                oArquivoXML.WriteElementString("Bonificacao", "1")
                            Else
                                oArquivoXML.WriteElementString("Bonificacao", "0")
                            End If

                            oArquivoXML.WriteEndElement()

                            oArquivoXML.WriteEndElement()

                            .MoveNext()

                        End While

                    End If
                    .Close()
                    RtLancamentoFaturas = Nothing
                End With

            End If

            'EXPORTAÇÃO DE SERVIÇOS DA NF-E
            If RdEmpresas.Fields("Importa_Servicos").Value = True Then

                ' This section runs only when Importa_Servicos is true. Each service row is
                ' numbered by y in Sequencia order and written as DadosServicosNFe/DadosServicos.
                frm_Principal.st_Status.Text = "Exportando Serviços da NF-e..."
                Application.DoEvents()
                With RtLancamentoNFeServicos
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    sSql = "SELECT *  FROM LancamentoSaida_Servico (NoLock) Where Cd_Lancamento = " & Cd_Lancamento & " Order by Sequencia"
                    .Open(sSql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                    sSql = String.Empty

                    If .RecordCount > 0 Then

                        .MoveFirst()

                        While Not .EOF

                            y = y + 1

                            oArquivoXML.WriteStartElement("DadosServicosNFe")
                            oArquivoXML.WriteAttributeString("num", y)

                            oArquivoXML.WriteStartElement("DadosServicos")
                            oArquivoXML.WriteElementString("Codigo_Empresa", Codigo_Empresa_Mivorio_Tributario)
                            oArquivoXML.WriteElementString("Codigo_Estabelecimento", .Fields("Cd_Estabelecimento").Value)
                            oArquivoXML.WriteElementString("Documento", Ds_Documento)
                            oArquivoXML.WriteElementString("Data_Emissao_Documento", Format(CDate(RtLancamentoSaidas.Fields("Data_Documento").Value), "yyyy-MM-dd"))
                            oArquivoXML.WriteElementString("Sequencia", y)
                            oArquivoXML.WriteElementString("Codigo_Filial_Item", .Fields("Cd_Emitente").Value)

                            CNPJ_Destino = Replace(.Fields("Numero_Nota").Value, ".", "")
                            Select Case .Fields("Forma_Pagamento").Value
                                Case 0
                                    CNPJ_Destino = CNPJ_Destino & .Fields("Numero_Parcela").Value
                                Case 1
                                    CNPJ_Destino = CNPJ_Destino & .Fields("Numero_Duplicata").Value
                                Case 2
                                    CNPJ_Destino = CNPJ_Destino & .Fields("Numero_Duplicata").Value
                            End Select
                            CNPJ_Destino = Replace(CNPJ_Destino, "/", "")

                            oArquivoXML.WriteElementString("Numero_Documento", CNPJ_Destino)
                            ' The service total fills both the service value and the ISS base.
                            oArquivoXML.WriteElementString("Valor_Servico", Replace(Format(CDbl(.Fields("Valor_Total").Value), "0.0000"), ",", "."))
                            oArquivoXML.WriteElementString("Valor_Base_ISS", Replace(Format(CDbl(.Fields("Valor_Total").Value), "0.0000"), ",", "."))

                            ' Quantity is sent only for Tipo_Tributacao 3. Other types send "0".
                            If .Fields("Tipo_Tributacao").Value = 3 Then
                                oArquivoXML.WriteElementString("Quantidade", Replace(Format(CDbl(.Fields("Qtde").Value), "0.0000"), ",", "."))
                            Else
                                oArquivoXML.WriteElementString("Quantidade", "0")
                            End If

                            ' The same Tipo_Tributacao value is sent twice, as the service
                            ' taxation type and as Situacao_Tributaria.
                            oArquivoXML.WriteElementString("Tipo_Tributacao_Servico", .Fields("Tipo_Tributacao").Value)
                            oArquivoXML.WriteElementString("Aliquota_ISS", Replace(.Fields("Aliq_ISS").Value, ",", "."))
                            oArquivoXML.WriteElementString("Valor_ISS", Replace(.Fields("Vl_ISS").Value, ",", "."))
                            oArquivoXML.WriteElementString("Situacao_Tributaria", .Fields("Tipo_Tributacao").Value)
                            oArquivoXML.WriteElementString("Aliquota_ISS_Retido", Replace(.Fields("Aliq_ISS_Retido").Value, ",", "."))
                            oArquivoXML.WriteElementString("Valor_ISS_Retido", Replace(.Fields("Vl_ISS_Retido").Value, ",", "."))
                            oArquivoXML.WriteElementString("Valor_Deducoes", "0")
                            oArquivoXML.WriteElementString("Valor_Outras_Retencoes", "0")

                            If Not IsDBNull(.Fields("Cd_Servico").Value) Then
                                oArquivoXML.WriteElementString("Codigo_Servico_Municipal", .Fields("Cd_Servico").Value)
                            Else
                                oArquivoXML.WriteElementString("Codigo_Servico_Municipal", "")
                            End If

                            oArquivoXML.WriteEndElement()
                            oArquivoXML.WriteEndElement()

                            .MoveNext()

                        End While

                    End If
                    .Close()
                    RtLancamentoNFeServicos = Nothing
                End With

            End If

            'EXPORTAÇÃO DE COMPLEMENTOS DA NF-E
            If RdEmpresas.Fields("Importa_Complementos").Value = True Then

                ' This section runs only when Importa_Complementos is true. Each complement row is
                ' numbered by z and written with two-decimal amounts.
                frm_Principal.st_Status.Text = "Exportando Complementos da NF-e..."
                Application.DoEvents()
                With RtLancamentoNFeComplementos
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    sSql = "SELECT *  FROM LancamentoSaida_Complemento (NoLock) Where Cd_Lancamento = " & Cd_Lancamento
                    .Open(sSql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                    sSql = String.Empty

                    If .RecordCount > 0 Then

                        .MoveFirst()

                        While Not .EOF

                            z = z + 1

                            oArquivoXML.WriteStartElement("DadosComplementosNFe")
                            oArquivoXML.WriteAttributeString("num", z)

                            oArquivoXML.WriteStartElement("DadosComplementos")
                            oArquivoXML.WriteElementString("Codigo_Empresa", Codigo_Empresa_Mivorio_Tributario)
                            oArquivoXML.WriteElementString("Codigo_Estabelecimento", .Fields("Cd_Estabelecimento").Value)
                            oArquivoXML.WriteElementString("Documento", Ds_Documento)
                            oArquivoXML.WriteElementString("Data_Emissao_Documento", Format(CDate(RtLancamentoSaidas.Fields("Data_Documento").Value), "yyyy-MM-dd"))
                            oArquivoXML.WriteElementString("Sequencia", z)
                            oArquivoXML.WriteElementString("Codigo_Filial_Item", .Fields("Cd_Emitente").Value)

                            CNPJ_Destino = Replace(.Fields("Numero_Nota").Value, ".", "")
                            Select Case .Fields("Forma_Pagamento").Value
                                Case 0
                                    CNPJ_Destino = CNPJ_Destino & .Fields("Numero_Parcela").Value
                                Case 1
                                    CNPJ_Destino = CNPJ_Destino & .Fields("Numero_Duplicata").Value
                                Case 2
                                    CNPJ_Destino = CNPJ_Destino & .Fields("Numero_Duplicata").Value
                            End Select
                            CNPJ_Destino = Replace(CNPJ_Destino, "/", "")

                            oArquivoXML.WriteElementString("Numero_Documento", CNPJ_Destino)
                            oArquivoXML.WriteElementString("Valor_ICMS_Item", Replace(Format(CDbl(.Fields("Vl_ICMS_Complemento").Value), "0.00"), ",", "."))
                            oArquivoXML.WriteElementString("Codigo_Ajuste", .Fields("Cd_Ajuste").Value)
                            oArquivoXML.WriteElementString("Valor_Ajuste", Replace(.Fields("Vl_Ajuste").Value, ",", "."))
                            oArquivoXML.WriteElementString("Tipo_Ajuste_Complemento", .Fields("Tp_Ajuste").Value)
                            oArquivoXML.WriteElementString("Aliquota_ICMS_Item", Replace(Format(CDbl(.Fields("Aliquota_ICMS").Value), "0.00"), ",", "."))
                            ' The element named Base_Calculo_IPI_Item is filled from the ICMS base
                            ' column.
                            oArquivoXML.WriteElementString("Base_Calculo_IPI_Item", Replace(Format(CDbl(.Fields("Vl_Base_ICMS").Value), "0.00"), ",", "."))
                            oArquivoXML.WriteElementString("Valor_Credito", "0")
                            oArquivoXML.WriteElementString("Valor_Debito", "0")
                            ' The destination city comes from the header row, so every complement
                            ' carries the invoice's city.
                            oArquivoXML.WriteElementString("Codigo_Cidade_Destino", RtLancamentoSaidas.Fields("Cd_Cidade").Value)
                            oArquivoXML.WriteElementString("Descricao_Complemento", "")
                            oArquivoXML.WriteElementString("Observacao_Complemento", "")

                            oArquivoXML.WriteEndElement()
                            oArquivoXML.WriteEndElement()

                            .MoveNext()

                        End While

                    End If
                    .Close()
                    RtLancamentoNFeComplementos = Nothing
                End With

            End If

            'EXPORTAÇÃO DE RATEIOS CODIGO DE BARRAS
            If RdEmpresas.Fields("Importa_Codigo_Barras").Value = True Then

                ' This section runs only when Importa_Codigo_Barras is true. Each row is numbered
                ' by k and sent with its barcode as Numero_Pagamento and its rateio value with two
                ' decimals.
                frm_Principal.st_Status.Text = "Exportando Rateios com Código de Barras..."
                Application.DoEvents()
                With RtLancamentoRateio_CodigoBarras
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    sSql = "SELECT *  FROM LancamentoSaida_Rateio_CodigoBarras (NoLock) Where Cd_Lancamento = " & Cd_Lancamento
                    .Open(sSql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                    sSql = String.Empty

                    If .RecordCount > 0 Then

                        .MoveFirst()

                        While Not .EOF

                            k = k + 1

                            oArquivoXML.WriteStartElement("DadosTitulosCobrancasCodigosBarras")
                            oArquivoXML.WriteAttributeString("num", k)

                            oArquivoXML.WriteStartElement("DadosCobrancasCodigosBarras")
                            oArquivoXML.WriteElementString("Codigo_Empresa", Codigo_Empresa_Mivorio_Tributario)
                            oArquivoXML.WriteElementString("Documento", Ds_Documento)
                            oArquivoXML.WriteElementString("Numero_Pagamento", .Fields("Codigo_Barras").Value)
                            oArquivoXML.WriteElementString("Valor_Pagamento", Replace(Format(CDbl(.Fields("Valor_Rateio").Value), "0.00"), ",", "."))

                            oArquivoXML.WriteEndElement()
                            oArquivoXML.WriteEndElement()

                            .MoveNext()

                        End While

                    End If
                    .Close()
                    RtLancamentoRateio_CodigoBarras = Nothing
                End With

            End If

            'EXPORTAÇÃO DOS DADOS DA TRANSPORTADORA
            If RdEmpresas.Fields("Importa_Transportadora").Value = True Then

                ' This section runs only when Importa_Transportadora is true. Each row is one
                ' volume entry, numbered by Sequencia_Volume in both the attribute and the
                ' element.
                frm_Principal.st_Status.Text = "Exportando Dados da Transportadora..."
                Application.DoEvents()
                With RtLancamentoNFeTransportadora
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    sSql = "SELECT *  FROM LancamentoSaida_Transportadora (NoLock) Where Cd_Lancamento = " & Cd_Lancamento
                    .Open(sSql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                    sSql = String.Empty

                    If .RecordCount > 0 Then

                        Sequencia_Volume = 0
                        .MoveFirst()

                        While Not .EOF

                            Sequencia_Volume = Sequencia_Volume + 1

                            oArquivoXML.WriteStartElement("DadosTransportadoraNFe")
                            oArquivoXML.WriteAttributeString("num", Sequencia_Volume)

                            oArquivoXML.WriteStartElement("DadosTransportadora")
                            oArquivoXML.WriteElementString("Codigo_Empresa", Codigo_Empresa_Mivorio_Tributario)
                            oArquivoXML.WriteElementString("Codigo_Filial_Transporte", .Fields("Cd_Estabelecimento").Value)
                            oArquivoXML.WriteElementString("Documento", Ds_Documento)
                            ' Vehicle plate, UF, RNTC, seals, volume numbering and observation are
                            ' always sent empty.
                            oArquivoXML.WriteElementString("Sequencia_Volume", Sequencia_Volume)
                            oArquivoXML.WriteElementString("Data_Saida", Format(CDate(RtLancamentoSaidas.Fields("Data_Documento").Value), "yyyy-MM-dd"))
                            oArquivoXML.WriteElementString("Placa_Veiculo", "")
                            oArquivoXML.WriteElementString("UF_Veiculo", "")
                            oArquivoXML.WriteElementString("RNTC", "")
                            oArquivoXML.WriteElementString("Lacres", "")
                            ' Species is written without a null check, so it must be present.
                            ' Brand is the only guarded field in this block.
                            oArquivoXML.WriteElementString("Especie_Volume", .Fields("Especie_Volumes").Value)

                            If Not IsDBNull(.Fields("Marca").Value) Then
                                oArquivoXML.WriteElementString("Marca_Volume", .Fields("Marca").Value)
                            Else
                                oArquivoXML.WriteElementString("Marca_Volume", "")
                            End If

                            oArquivoXML.WriteElementString("Quantidade_Volume", .Fields("Qtde_Volumes").Value)
                            ' Weights keep their stored precision, with only the comma swapped for
                            ' a dot.
                            oArquivoXML.WriteElementString("Peso_Bruto", Replace(.Fields("Vl_Peso_Bruto").Value, ",", "."))
                            oArquivoXML.WriteElementString("Peso_Liquido", Replace(.Fields("Vl_Peso_Liquido").Value, ",", "."))
                            oArquivoXML.WriteElementString("Numeracao_Volume", "")
                            oArquivoXML.WriteElementString("Observacao_Volume", "")
                            oArquivoXML.WriteElementString("Codigo_Transportadora", .Fields("Cd_Transportadora").Value)

                            oArquivoXML.WriteEndElement()
                            oArquivoXML.WriteEndElement()

                            .MoveNext()

                        End While

                    End If
                    .Close()
                    RtLancamentoNFeTransportadora = Nothing
                End With

            End If

            ' Closes the "Documentos" root. Closing the writer then flushes the file and releases
            ' it, which the read below depends on.
            oArquivoXML.WriteEndElement()
            oArquivoXML.Close()

            ' The header is closed only now, because every section above reads it.
            RtLancamentoSaidas.Close()
            RtLancamentoSaidas = Nothing

            ' Checked because the recordset's state is not tracked along the normal path. Closing
            ' a recordset that is not open would raise an error.
            If RdEmpresas.State = ObjectStateEnum.adStateOpen Then
                RdEmpresas.Close()
            End If
            RdEmpresas = Nothing

            'ENVIO DO ARQUIVO PARA O WEBSERVICE
            Ds_Conteudo_XML = ""
            ' Reads the whole file back as text, then closes the reader before the file is written
            ' again on a later export.
            oLeitor = IO.File.OpenText(My.Application.Info.DirectoryPath & "\Lancamento_Fiscal_Saidas.xml")
            Ds_Conteudo_XML = oLeitor.ReadToEnd()
            oLeitor.Close()

            oXMLEnvio = New XmlDocument()
            ' With no resolver, loading never fetches external DTDs or entities referenced by the
            ' text.
            oXMLEnvio.XmlResolver = Nothing
            oXMLEnvio.LoadXml(Ds_Conteudo_XML)
            ' The root element "Documentos", with all its sections, is the node sent to the
            ' service.
            oNode = oXMLEnvio.DocumentElement

            ' The token from CodTkWs goes in the SOAP header that the proxy sends with the call.
            oCabecalho = New nMivorioTributario.ValidationSoapHeader()
            oCabecalho.DevToken = CodTkWs

            ' The URL comes from Ds_Endereco_WebService, so the endpoint can change without
            ' changing this code.
            oServico = New nMivorioTributario.Integracao_Mivorio_Tributario()
            oServico.ValidationSoapHeaderValue = oCabecalho
            oServico.Url = Ds_Endereco_WebService

            frm_Principal.st_Status.Text = "Enviando Lançamento Fiscal de Saídas ao Mivorio Tributário..."
            Application.DoEvents()

            ' The service answers with a string. Its first two characters signal success, and a
            ' code sits further along.
            oRegistro_Retorno = oServico.Lancamentos_Fiscal_Saidas(oNode)

            ' Success is decided only by a leading "OK". Mid(…, 20, 20) takes characters 20 to 39.
            ' A shorter reply gives what is left, and a reply under 20 characters gives an empty
            ' code.
            If Mid(oRegistro_Retorno, 1, 2) = "OK" Then
                ' The message box appears only for single exports, so a batch caller runs without
                ' prompts.
                If X_Exportacao_Unica Then
                    MsgBox("Lançamento Fiscal de Saídas exportado com sucesso. Código: " & Mid(oRegistro_Retorno, 20, 20), MsgBoxStyle.Information, My.Application.Info.Title)
                End If
                frm_Principal.st_Status.Text = "Atualizando Lançamento Fiscal de Saídas..."
                ' Marks the entry as imported and stores the returned code. Single quotes in the
                ' code are doubled so it stays inside the SQL string literal.
                CnBanco.Execute("UPDATE LancamentoSaida SET Importado = 1, Codigo_Mivorio_Tributario = '" & Replace(Mid(oRegistro_Retorno, 20, 20), "'", "''") & "' WHERE Cd_Lancamento = " & Cd_Lancamento)
            Else
                ' Any reply that does not start with "OK" goes to Trata_Erros in full. The row's
                ' Importado flag and code are left unchanged.
                Trata_Erros("Erro ao exportar o Lançamento Fiscal de Saídas: " & oRegistro_Retorno, "")
            End If

            frm_Principal.st_Status.Text = "Pronto."
            Application.DoEvents()
            ' Ends the loading state that Loading_Inicia started before the sections were written.
            Call Loading_Fim(False)

        Catch ex As Exception
            ' The writer may already be closed, for example after the root was closed. Any error
            ' from closing it again is swallowed, so the original exception is the one reported.
            Try
                oArquivoXML.Close()
                oArquivoXML = Nothing
            Catch ex2 As Exception
            End Try
            ' The message names the current method and appends the service reply. The reply is
            ' empty unless the failure came after the call returned.
            Trata_Erros(ex.Message & " - " & System.Reflection.MethodBase.GetCurrentMethod().Name & " - Retorno: " & oRegistro_Retorno, "")
        End Try

    End Sub

End Class
