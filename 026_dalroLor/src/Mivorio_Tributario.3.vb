' Builds XML payloads from local database rows and sends them to a SOAP integration service. Each
' public routine writes an XML document with an XmlTextWriter to a fixed file in the application
' directory, reads that file back, loads it into an XmlDocument and passes the root element to a
' service method, sending a token in the SOAP header. The accounting-entry routine also saves the
' ID returned by the service onto the source rows; the entity routine only shows it. Status-bar
' text and DoEvents calls keep the main form responsive, and any exception goes to Trata_Erros
' together with the method name and the service reply.
Imports System.Xml
Imports dalroLor.Funcoes
Imports dalroLor.ConexaoBd
Imports dalroLor.Procedures
Imports ADODB

Partial Public Class Mivorio_Tributario

#Region "Lancamentos Contabeis"
    ''' <summary>
    ''' Exports every lcto_ctb row whose codigo_lancamento_lctobanco equals Codigo_Lancamento as one
    ''' Lancamentos element each. On an "OK" reply it writes the returned ID back to those rows.
    ''' X_Exportacao_Unica only controls whether a success box is shown, and X_Integracao_WebService
    ''' is not read in the body.
    ''' </summary>
    Public Sub LctoCtb_Lancamentos_Diarios(ByVal Codigo_Lancamento As Integer, _
                                           ByVal X_Exportacao_Unica As Boolean, Optional ByVal X_Integracao_WebService As Boolean = True)
        Dim XmlString As String
        ' Constructing the writer creates or overwrites xml_lcto straight away. Because this
        ' happens before the Try, an error opening the file reaches the caller instead of the
        ' Catch below.
        Dim xmlLcto As New XmlTextWriter(My.Application.Info.DirectoryPath & "\xml_lcto", System.Text.Encoding.UTF8)
        Dim msgRet As String = ""
        ' Declared outside the Try and set to Nothing so the Catch block can hand it to
        ' Fechar_Recordset at any stage.
        Dim rsLctoCtb As ADODB.Recordset = Nothing
        Try
            Dim documento As New XmlDocument()

            Dim i As Int64 = 0
            Dim Historico_LctoCtb As String = ""

            frm_Principal.st_Status.Text = "Integrando lançamentos contábeis..."
            Application.DoEvents()

            Call Loading_Inicia(False)

            xmlLcto.WriteStartDocument()

            xmlLcto.WriteStartElement("Mivorio")
            xmlLcto.WriteAttributeString("Versao", "1.00")
            xmlLcto.WriteAttributeString("Aplicacao", "Mivorio Empresarial")

            xmlLcto.WriteStartElement("Dados_Empresa")
            xmlLcto.WriteElementString("Cod_Empresa_Mivorio", Codigo_Empresa_Mivorio_Tributario)
            xmlLcto.WriteEndElement()


            'Carrega os dados que serão manipulados
            'Cursor
            rsLctoCtb = New ADODB.Recordset
            With rsLctoCtb
                .ActiveConnection = CnBanco
                ' A client-side cursor makes RecordCount return the real number of rows, which the
                ' check below relies on.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            XmlString = "SELECT * FROM lcto_ctb WHERE codigo_lancamento_lctobanco = " & Codigo_Lancamento & ";"

            rsLctoCtb.Open(XmlString, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)

            'Limpa a variável
            XmlString = String.Empty

            ' With no rows the loop is skipped, and a document holding only Dados_Empresa is still
            ' sent.
            If rsLctoCtb.RecordCount > 0 Then
                rsLctoCtb.MoveFirst()

                ' Only Tipo_Lancamento 2 and 3 get a prefixed history built from the Historico
                ' column. Any other type sends an empty Historico element.
                Do While Not rsLctoCtb.EOF

                    '-- Gera o historico do lançamento --
                    Select Case rsLctoCtb.Fields.Item("Tipo_Lancamento").Value
                        Case 2
                            Historico_LctoCtb = "Débito de movimento bancário -> " & rsLctoCtb.Fields.Item("Historico").Value
                        Case 3
                            Historico_LctoCtb = "Crédito de movimento bancário -> " & rsLctoCtb.Fields.Item("Historico").Value
                        Case Else
                            Historico_LctoCtb = ""
                    End Select
                    ' Numbers the Lancamentos elements from 1 in the order they are read, so three
                    ' rows give item 1, 2 and 3.
                    i = i + 1

                    xmlLcto.WriteStartElement("Lancamentos")
                    xmlLcto.WriteAttributeString("item", i)
                    xmlLcto.WriteStartElement("Dados_Lancamentos")
                    xmlLcto.WriteElementString("Cod_Empresa_Mivorio", Codigo_Empresa_Mivorio_Tributario)
                    xmlLcto.WriteElementString("Data_Movimento", rsLctoCtb.Fields.Item("Data_Lancamento").Value)
                    xmlLcto.WriteElementString("Historico", Historico_LctoCtb)
                    xmlLcto.WriteElementString("Grupo", rsLctoCtb.Fields.Item("Grupo_Movimento").Value)
                    xmlLcto.WriteElementString("Valor", rsLctoCtb.Fields.Item("Complemento").Value)
                    xmlLcto.WriteElementString("Conta_Debito", rsLctoCtb.Fields.Item("Conta_Debito").Value)
                    xmlLcto.WriteElementString("Conta_Credito", rsLctoCtb.Fields.Item("Conta_Credito").Value)
                    xmlLcto.WriteElementString("Nr_Nota_Fiscal", rsLctoCtb.Fields.Item("Numero_Nota").Value)
                    ' Mid keeps at most the first 299 characters, and a shorter complement is sent
                    ' whole.
                    xmlLcto.WriteElementString("Compl_Historico", Mid(rsLctoCtb.Fields.Item("Complemento_Historico").Value, 1, 299))
                    ' Formats to two decimals and swaps a comma for a dot, so the separator is a
                    ' dot under any culture. For example, 1234.5 formatted as "1234,50" becomes
                    ' "1234.50". The "0.00" pattern adds no thousands separator.
                    xmlLcto.WriteElementString("Valor_Lancamento", Replace(Format(CDbl(rsLctoCtb.Fields.Item("Valor_Lancamento").Value), "0.00"), ",", "."))
                    xmlLcto.WriteElementString("Tipo_Lancamento", rsLctoCtb.Fields.Item("Tipo_Lancamento").Value)
                    xmlLcto.WriteEndElement()

                    ' Closes the Lancamentos wrapper, so each row yields one Lancamentos holding
                    ' one Dados_Lancamentos.
                    xmlLcto.WriteEndElement()

                    rsLctoCtb.MoveNext()
                Loop
            End If

            rsLctoCtb.Close()
            rsLctoCtb = Nothing
            i = 0


            ' Closes the root Mivorio element. The Close that follows flushes the writer and
            ' releases the file so it can be reopened for reading.
            xmlLcto.WriteEndElement()

            xmlLcto.Close()

            Dim strArquivo As String = ""

            Dim strXML As System.IO.StreamReader
            strXML = System.IO.File.OpenText(My.Application.Info.DirectoryPath & "\xml_lcto")
            strArquivo = strXML.ReadToEnd
            strXML.Close()

            'Declaração do documento XML 
            Dim documentoXML As New System.Xml.XmlDocument() 'Carrega o conteúdo do arquivo na variável XMLDoc do tipo XmlDocument. 
            documentoXML.LoadXml(strArquivo)


            ' The service takes the root "Mivorio" element, not the XmlDocument itself.
            Dim oNode As System.Xml.XmlNode = documentoXML.DocumentElement

            'Instanciando o objeto Wbl_Nfe 
            Dim nfeCab As New dalroLor.nMivorioTributario.ValidationSoapHeader
            ' CodTkWs travels in the SOAP header of every call made through wbl.
            nfeCab.DevToken = CodTkWs

            'Instanciando o objeto Wbl_Nfe 
            Dim wbl As New dalroLor.nMivorioTributario.Integracao_Mivorio_Tributario
            wbl.ValidationSoapHeaderValue = nfeCab
            wbl.Url = Variaveis.Ds_Endereco_WebService

            frm_Principal.st_Status.Text = "Enviando dados..."
            Application.DoEvents()
            msgRet = wbl.Lancamentos_Contabeis(oNode)
            ' Only a reply starting with "OK" counts as success. Any other reply, including an
            ' empty one, goes to Trata_Erros.
            If Mid$(msgRet, 1, 2) = "OK" Then
                If X_Exportacao_Unica Then
                    ' The ID is characters 20 to 39 of the reply. A shorter reply gives fewer
                    ' characters or an empty string.
                    MsgBox("Dados importados com sucesso. ID = " & Mid$(msgRet, 20, 20), MsgBoxStyle.Information, My.Application.Info.Title)
                End If

                frm_Principal.st_Status.Text = "Atualizando ID's..."

                ' The same ID substring is stored on every lcto_ctb row of this bank entry, not
                ' only on one row.
                Dim Codigo_Retorno As String = Mid$(msgRet, 20, 20)
                Dim cmdAtualiza As New ADODB.Command
                cmdAtualiza.ActiveConnection = CnBanco
                cmdAtualiza.CommandType = ADODB.CommandTypeEnum.adCmdText
                cmdAtualiza.CommandText = "UPDATE lcto_ctb SET codigo_retorno_integracao = ? WHERE codigo_lancamento_lctobanco = " & Codigo_Lancamento
                ' The parameter size is the ID length but never below 1, so an empty substring
                ' still gets size 1 instead of 0.
                cmdAtualiza.Parameters.Append(cmdAtualiza.CreateParameter("Codigo_Retorno", ADODB.DataTypeEnum.adVarChar, ADODB.ParameterDirectionEnum.adParamInput, Math.Max(1, Len(Codigo_Retorno)), Codigo_Retorno))
                cmdAtualiza.Execute()
            Else
                ' The whole service reply is put into the error text shown to the user.
                Call Trata_Erros("Não foi possível exportar os lançamentos contábeis. (Erro = " & msgRet, "")
            End If

            frm_Principal.st_Status.Text = "Grade carregada."
            Application.DoEvents()

            ' Loading_Fim runs only when the method finishes normally. The Catch path does not
            ' call it.
            Call Loading_Fim(False)

        Catch ex As Exception
            ' Closing the writer inside its own Try ignores errors from a writer that is already
            ' closed or failed, so the recordset cleanup and the error report still run.
            Try
                xmlLcto.Close()
                xmlLcto = Nothing
            Catch excp As Exception
            End Try
            ' rsLctoCtb is Nothing here if the failure came after it was closed and released.
            Call Fechar_Recordset(rsLctoCtb)

            Call Trata_Erros(ex.Message & vbNewLine & vbNewLine & "Classe : " & _
                             System.Reflection.MethodInfo.GetCurrentMethod().Name & vbNewLine & vbNewLine & _
                             "Retorno : " & msgRet, "")
        End Try
    End Sub
#End Region

#Region "Pessoas Contas Contábeis"
    ''' <summary>
    ''' Sends one Dados_Pessoa_Conta_Ctb element for the clientes_fornecedores entity with the given
    ''' codigo, carrying the reduced code of its linked accounting account. X_Cliente chooses the
    ''' association table to read (assoc_clientes or assoc_cliente_fornecedor) and which output
    ''' element receives the code.
    ''' </summary>
    Public Sub Pessoa_Conta_Ctb(ByVal Codigo_Entidade As Integer, _
                                ByVal X_Cliente As Boolean, _
                                ByVal X_Exportacao_Unica As Boolean)
        Dim XmlString As String
        ' Creates or overwrites Xml_CtaCtb before the Try, so an error opening it is not handled
        ' here.
        Dim XmlCtaCtb As New XmlTextWriter(My.Application.Info.DirectoryPath & "\Xml_CtaCtb", System.Text.Encoding.UTF8)
        Dim msgRet As String = ""
        Try
            Dim documento As New XmlDocument()

            frm_Principal.st_Status.Text = "Integrando pessoas e plano de contas..."
            Application.DoEvents()

            'Início
            XmlCtaCtb.WriteStartDocument()

            XmlCtaCtb.WriteStartElement("Mivorio")
            XmlCtaCtb.WriteAttributeString("Versao", "1.00")
            XmlCtaCtb.WriteAttributeString("Aplicacao", "Mivorio Empresarial")

            'Carrega os dados que serão manipulados
            Dim rsCliente As New ADODB.Recordset
            Dim rsConta As New ADODB.Recordset

            'Cliente
            With rsCliente
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            If X_Cliente Then
                ' COALESCE returns 0 when the entity has no association row. An existing entity
                ' therefore always gives a row, and an empty result means no clientes_fornecedores
                ' row has that codigo.
                XmlString = "SELECT nome, COALESCE((SELECT cod_contacontabil_plano_contas FROM assoc_clientes WHERE codigo_cliente = clientes_fornecedores.codigo),0) as cod_contacontabil_plano_contas FROM clientes_fornecedores WHERE codigo = " & Codigo_Entidade
            Else
                XmlString = "SELECT nome, COALESCE((SELECT cod_contacontabil_plano_contas FROM assoc_cliente_fornecedor WHERE codigo_cliente = clientes_fornecedores.codigo),0) as cod_contacontabil_plano_contas FROM clientes_fornecedores WHERE codigo = " & Codigo_Entidade
            End If
            rsCliente.Open(XmlString, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)

            'Limpa a variável
            XmlString = String.Empty

            ' This early exit closes both the writer and the recordset and shows the message
            ' whatever X_Exportacao_Unica is. Loading_Inicia has not run yet at this point.
            If rsCliente.RecordCount = 0 Then
                MsgBox("Falta associar contábil para esta entidade.", MsgBoxStyle.Critical, My.Application.Info.Title)
                XmlCtaCtb.Close()
                rsCliente.Close()
                Exit Sub
            End If

            Call Loading_Inicia(False)

            If rsCliente.RecordCount > 0 Then
                frm_Principal.st_Status.Text = "Buscando alias..."
                Application.DoEvents()

                ' Reads Usar_Alias_Plano_Contas from parametro_estoque for Codigo_Empresa. The
                ' result is converted implicitly to Boolean and chooses between plano_contas_alias
                ' and plano_contas below.
                Dim Usar_Alias_Plano_Contas As Boolean = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod().Name, _
                                                                            "", _
                                                                            "Usar_Alias_Plano_Contas", _
                                                                            "parametro_estoque", _
                                                                            "Codigo_Empresa = " & Codigo_Empresa)
                Application.DoEvents()

                Do While Not rsCliente.EOF
                    Dim Nome_Conta As String = rsCliente.Fields.Item("Nome").Value
                    ' Becomes "0" when COALESCE supplied the default, and the account lookup is
                    ' then made with "0".
                    Dim Codigo_Conta As String = rsCliente.Fields.Item("cod_contacontabil_plano_contas").Value

                    'Conta
                    With rsConta
                        .ActiveConnection = CnBanco
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    End With

                    Dim Valor_Conta As String
                    ' The query and lookup value depend only on Usar_Alias_Plano_Contas. Both
                    ' X_Cliente branches build the same text, and X_Cliente matters only when the
                    ' element is written.
                    If X_Cliente Then
                        If Usar_Alias_Plano_Contas Then
                            XmlString = "SELECT COALESCE(Codigo_Reduzido,0) as Codigo_Reduzido FROM plano_contas_alias WHERE Codigo_Conta = ? AND codigo_empresa = " & Codigo_Empresa & ";"
                            ' The alias table is searched with at most the first 10 characters of
                            ' the account code. A shorter code is used whole.
                            Valor_Conta = Mid(Codigo_Conta, 1, 10)
                        Else
                            XmlString = "SELECT COALESCE(Codigo_Reduzido,0) as Codigo_Reduzido FROM plano_contas WHERE Codigo_Conta = ? AND codigo_empresa = " & Codigo_Empresa & ";"
                            Valor_Conta = Codigo_Conta
                        End If
                    Else
                        If Usar_Alias_Plano_Contas Then
                            XmlString = "SELECT COALESCE(Codigo_Reduzido,0) as Codigo_Reduzido FROM plano_contas_alias WHERE Codigo_Conta = ? AND codigo_empresa = " & Codigo_Empresa & ";"
                            Valor_Conta = Mid(Codigo_Conta, 1, 10)
                        Else
                            XmlString = "SELECT COALESCE(Codigo_Reduzido,0) as Codigo_Reduzido FROM plano_contas WHERE Codigo_Conta = ? AND codigo_empresa = " & Codigo_Empresa & ";"
                            Valor_Conta = Codigo_Conta
                        End If
                    End If
                    ' The account code is bound to the ? placeholder, while Codigo_Empresa is
                    ' joined into the SQL text.
                    rsConta = Abre_Consulta_Parametro(XmlString, Valor_Conta)

                    'Limpa a variável
                    XmlString = String.Empty

                    ' If no plan row matches, nothing is written for this entity. A document
                    ' holding only the root element is then still sent.
                    If rsConta.RecordCount > 0 Then
                        'Gera a tag principal
                        XmlCtaCtb.WriteStartElement("Dados_Pessoa_Conta_Ctb")

                        XmlCtaCtb.WriteElementString("Cod_Empresa_Mivorio", Codigo_Empresa_Mivorio_Tributario)
                        XmlCtaCtb.WriteElementString("Cod_Entidade", Nome_Conta)
                        ' A customer puts the reduced code in Cod_Conta_Contabil with an empty
                        ' Cod_Account_Contabil. A supplier gets the reverse, and the order of the
                        ' two elements also differs between the branches.
                        If X_Cliente Then
                            XmlCtaCtb.WriteElementString("Cod_Conta_Contabil", rsConta.Fields.Item("Codigo_Reduzido").Value)
                            XmlCtaCtb.WriteElementString("Cod_Account_Contabil", "")
                        Else
                            XmlCtaCtb.WriteElementString("Cod_Account_Contabil", rsConta.Fields.Item("Codigo_Reduzido").Value)
                            XmlCtaCtb.WriteElementString("Cod_Conta_Contabil", "")
                        End If

                        XmlCtaCtb.WriteEndElement()
                    End If
                    ' Each pass replaces rsConta with a new recordset from Abre_Consulta_Parametro
                    ' and closes it here before moving on.
                    rsConta.Close()

                    Application.DoEvents()

                    rsCliente.MoveNext()
                Loop
            End If
            rsCliente.Close()

            'Final
            XmlCtaCtb.WriteEndElement()
            XmlCtaCtb.Close()

            Dim strArquivo As String = ""

            Dim strXML As System.IO.StreamReader
            strXML = System.IO.File.OpenText(My.Application.Info.DirectoryPath & "\Xml_CtaCtb")
            strArquivo = strXML.ReadToEnd
            strXML.Close()

            'Declaração do documento XML 
            Dim documentoXML As New System.Xml.XmlDocument() 'Carrega o conteúdo do arquivo na variável XMLDoc do tipo XmlDocument. 
            documentoXML.LoadXml(strArquivo)


            Dim oNode As System.Xml.XmlNode = documentoXML.DocumentElement

            'Instanciando o objeto Wbl_Nfe 
            Dim nfeCab As New dalroLor.nMivorioTributario.ValidationSoapHeader
            nfeCab.DevToken = CodTkWs

            'Instanciando o objeto Wbl_Nfe 
            Dim wbl As New dalroLor.nMivorioTributario.Integracao_Mivorio_Tributario
            wbl.ValidationSoapHeaderValue = nfeCab
            wbl.Url = Variaveis.Ds_Endereco_WebService

            frm_Principal.st_Status.Text = "Enviando dados..."
            Application.DoEvents()
            ' The same "OK"-prefix rule applies. Unlike the accounting-entry export, the returned
            ' ID is only shown, not stored.
            msgRet = wbl.Pessoa_Conta_Ctb(oNode)
            If Mid$(msgRet, 1, 2) = "OK" Then
                If X_Exportacao_Unica Then
                    MsgBox("Dados importados com sucesso. ID = " & Mid$(msgRet, 20, 20), MsgBoxStyle.Information, My.Application.Info.Title)
                End If
            Else
                Call Trata_Erros("Não foi possível exportar as entidades e plano de contas contábeis. (Erro = " & msgRet, "")
            End If

            frm_Principal.st_Status.Text = "Grade carregada."
            Application.DoEvents()

            Call Loading_Fim(False)

        Catch ex As Exception
            ' Only the writer is cleaned up here. The recordsets are declared inside the Try and
            ' are out of scope in this block.
            Try
                XmlCtaCtb.Close()
                XmlCtaCtb = Nothing
            Catch excp As Exception
            End Try

            Call Trata_Erros(ex.Message & vbNewLine & vbNewLine & "Classe : " & _
                             System.Reflection.MethodInfo.GetCurrentMethod().Name & vbNewLine & vbNewLine & _
                             "Retorno : " & msgRet, "")
        End Try
    End Sub

    ''' <summary>
    ''' Runs a text query that has exactly one ? placeholder, binding Valor as an input adVarChar
    ''' whose size is its length and at least 1. For example, "1.01.001" gives size 8. It returns an
    ''' open recordset that the caller must close.
    ''' </summary>
    Private Function Abre_Consulta_Parametro(ByVal Sql As String, ByVal Valor As String) As ADODB.Recordset
        Dim cmd As New ADODB.Command
        cmd.ActiveConnection = CnBanco
        cmd.CommandType = ADODB.CommandTypeEnum.adCmdText
        cmd.CommandText = Sql
        cmd.Parameters.Append(cmd.CreateParameter("Valor", ADODB.DataTypeEnum.adVarChar, ADODB.ParameterDirectionEnum.adParamInput, Math.Max(1, Len(Valor)), Valor))
        Dim rs As New ADODB.Recordset
        rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        ' Opening through the Command carries over its connection and parameter. The client-side
        ' cursor gives an accurate RecordCount for the caller's check.
        rs.Open(cmd, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
        Return rs
    End Function
#End Region

End Class
