' Reads stored fiscal-document XML blobs from the database, writes them as files under the
' application folder and can open them with the program associated with .xml. It also builds
' request XML files (service status, cancellation event and distribution download query) for later
' steps. Abrir_XML picks a table from the screen code and hands each blob to GravarXmlDiretorio,
' which saves, optionally rewrites and reformats the file. When a row has no blob, both readers
' fall back to signed files that may already be on disk. All methods share module-level globals
' (CnBanco, frm_Principal's status bar, Ambiente_NFE, Codigo_Usuario, Ds_Motivo_Cancelamento) and
' send exceptions to Trata_Erros instead of rethrowing.
Imports System.Security.Cryptography.X509Certificates
Imports ADODB
Imports System.Runtime.InteropServices
Imports System.Drawing.Imaging
Imports System.Math
Imports System.IO
Imports System.Net.Mail
Imports System.Xml
Imports Mivorio.Empresarial.Entities.DadosConexao

Partial Public Class nfe
    ''' <summary>
    ''' Nr_Tela_NFe chooses the table and key column, and Cd_Lancamento is the key value. If no row
    ''' matches, nothing is written or opened and the status bar still ends as "Pronto.".
    ''' </summary>
    Sub Abrir_XML(
                  ByVal Cd_Lancamento As Long,
                  ByVal Nr_ChaveNFE As String,
                  ByVal Nr_Tela_NFe As Long,
                  ByVal X_Abrir_Arquivo As Boolean,
                  Optional ValidarTagProtNfe As Boolean = False)
        Try
            Dim Tb_XML As New ADODB.Recordset
            Dim Ds_SQL As String = ""
            Dim Abrir_nfe_sign As Boolean = False

            frm_Principal.st_Status.Text = "Aguarde... Buscando XML do Lançamento."
            ' DoEvents lets the status text repaint before the blocking query runs on the UI
            ' thread.
            System.Windows.Forms.Application.DoEvents()

            With Tb_XML
                .ActiveConnection = CnBanco
                ' In ADODB, 3 is the client-side cursor, which makes RecordCount at the check
                ' below return the real row count rather than -1.
                .CursorLocation = 3
            End With

            ' Only these screen codes select IM_XML_NFSE, and Abrir_nfe_sign records that. The
            ' fallback below reads that column only when the flag is set, because the other
            ' queries do not return it and reading a missing field would throw.
            If (Nr_Tela_NFe = 1 Or
                Nr_Tela_NFe = 2 Or
                Nr_Tela_NFe = 14 Or
                Nr_Tela_NFe = 6 Or
                Nr_Tela_NFe = 11 Or
                Nr_Tela_NFe = 8) Then
                Ds_SQL = String.Format("SELECT IM_XML, IM_XML_NFSE FROM DBO.TBL_NOTAS_FATURAMENTO WHERE (CD_LANCAMENTO = {0})", Cd_Lancamento)
                Abrir_nfe_sign = True
            ElseIf (Nr_Tela_NFe = 0 Or
                    Nr_Tela_NFe = 10 Or
                    Nr_Tela_NFe = 12 Or
                    Nr_Tela_NFe = 13 Or
                    Nr_Tela_NFe = 15 Or
                    Nr_Tela_NFe = 9) Then
                ' Codes 0, 10, 12, 13, 15 and 9 read TBL_NOTAS_EMITIDAS by CD_NOTA instead of the
                ' billing table.
                Ds_SQL = String.Format("SELECT IM_XML FROM DBO.TBL_NOTAS_EMITIDAS    WHERE (CD_NOTA = {0})", Cd_Lancamento)
            ElseIf Nr_Tela_NFe = 25 Then
                ' Code 25 reads the event table. Any code not listed in these branches falls
                ' through to TMP_NFE_DISTRIBUICAO.
                Ds_SQL = String.Format("SELECT IM_XML FROM DBO.TBL_EVENTO  WHERE (CD_EVENTO = {0})", Cd_Lancamento)
            Else
                Ds_SQL = String.Format("SELECT IM_XML FROM DBO.TMP_NFE_DISTRIBUICAO  WHERE (CD_ID = {0})", Cd_Lancamento)
            End If

            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, "", 0, Tb_XML, Ds_SQL)
            Ds_SQL = String.Empty

            ' The shared Codigo_Pesquisado is reset to 0 on every call, whether or not a row is
            ' found.
            Codigo_Pesquisado = 0
            If Tb_XML.RecordCount > 0 Then
                ' IM_XML takes precedence. IM_XML_NFSE is tried only when IM_XML is DBNull, and
                ' only for the billing-table codes.
                If Not IsDBNull(Tb_XML.Fields("IM_XML").Value) Then
                    Dim Byte_Array() As Byte = Tb_XML.Fields("IM_XML").Value
                    Call GravarXmlDiretorio(Byte_Array, Nr_ChaveNFE, X_Abrir_Arquivo, ValidarTagProtNfe)
                ElseIf Abrir_nfe_sign AndAlso Not IsDBNull(Tb_XML.Fields("IM_XML_NFSE").Value) Then
                    Dim Byte_Array() As Byte = Tb_XML.Fields("IM_XML_NFSE").Value
                    Call GravarXmlDiretorio(Byte_Array, Nr_ChaveNFE, X_Abrir_Arquivo, ValidarTagProtNfe)
                Else
                    ' With no blob in either column, the method looks for a signed file already on
                    ' disk, and only when the caller asked to open it. Otherwise it does nothing.
                    If X_Abrir_Arquivo Then
                        ' Codes 8 and 9 use the NFCom folder and put "NFCom" before the key, so
                        ' key K gives \NFCom\Assinadas\NFComK-nfe_sign.xml.
                        If Nr_Tela_NFe = 8 Or Nr_Tela_NFe = 9 Then
                            If File.Exists(My.Application.Info.DirectoryPath &
                                           "\NFCom\Assinadas\" &
                                           "NFCom" &
                                           Nr_ChaveNFE &
                                           "-nfe_sign.xml") Then
                                Process.Start(My.Application.Info.DirectoryPath &
                                              "\NFCom\Assinadas\" &
                                              "NFCom" &
                                              Nr_ChaveNFE &
                                              "-nfe_sign.xml")
                            Else
                                MsgBox("Arquivo XML não Existe neste Computador.",
                                       MsgBoxStyle.Exclamation,
                                       My.Application.Info.Title)
                            End If
                        ElseIf Nr_Tela_NFe = 25 Then
                            Dim Tp_Pessoa As String
                            Tp_Pessoa = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                                           "",
                                                           "NR_CPFCNPJ_SEM_FORMATO",
                                                           "TBL_ENTIDADES",
                                                           " CD_ENTIDADE = (SELECT CD_ENTIDADE FROM TBL_EMPRESAS WHERE CD_EMPRESA = " & Codigo_Empresa & ")",
                                                           "",
                                                           "")
                            If File.Exists(String.Format("{0}\NFe\Eventos\{1}\Assinados\{2}-evento.xml",
                                                         My.Application.Info.DirectoryPath.ToString,
                                                         Tp_Pessoa,
                                                         Nr_ChaveNFE)) Then
                                Process.Start(String.Format("{0}\NFe\Eventos\{1}\Assinados\{2}-evento.xml",
                                                            My.Application.Info.DirectoryPath.ToString,
                                                            Tp_Pessoa,
                                                            Nr_ChaveNFE))
                            Else
                                MsgBox("Arquivo XML não Existe neste Computador.",
                                       MsgBoxStyle.Exclamation,
                                       My.Application.Info.Title)
                            End If
                        Else
                            ' Every other screen code looks for \NFe\Assinadas\<key>-nfe_sign.xml.
                            If File.Exists(My.Application.Info.DirectoryPath &
                                           "\NFe\Assinadas\" &
                                           Nr_ChaveNFE &
                                           "-nfe_sign.xml") Then
                                Process.Start(My.Application.Info.DirectoryPath &
                                              "\NFe\Assinadas\" &
                                              Nr_ChaveNFE &
                                              "-nfe_sign.xml")
                            Else
                                MsgBox("Arquivo XML não Existe neste Computador.",
                                       MsgBoxStyle.Exclamation,
                                       My.Application.Info.Title)
                            End If
                        End If
                    End If
                End If
            End If

            With Tb_XML
                .Close()
            End With
            Tb_XML = Nothing

            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " &
                             System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the shared database login globals into a ConexaoDados for DanfeServico. The values
    ''' are read at call time, so they reflect whatever the globals hold at that moment.
    ''' </summary>
    Private Function ObterConexaoRelatorio() As ConexaoDados
        Return New ConexaoDados With {
            .SenhaBanco = Senha_DB,
            .ServerNameRelatorio = Endereco_Conexao,
            .UsuarioBanco = User_DB,
            .DataBaseRealatorio = Ds_DatabaseName_Relatorio
        }
    End Function

    ''' <summary>
    ''' Saves the blob as \Arquivos\&lt;key&gt;-nfe_sign.xml, then reloads and rewrites that file as
    ''' text, then opens it if X_Abrir_Arquivo is set. Each call overwrites any earlier file for the
    ''' same key.
    ''' </summary>
    Private Sub GravarXmlDiretorio(ByVal bytePicData As Byte(),
                                  ByVal Nr_ChaveNFE As String,
                                  ByVal X_Abrir_Arquivo As Boolean,
                                  Optional ValidarTagProtNfe As Boolean = False)
        Dim m_MemoryStream As New IO.MemoryStream(bytePicData)
        Dim path As String = String.Format("{0}\Arquivos\{1}-nfe_sign.xml",
                                            My.Application.Info.DirectoryPath,
                                            Nr_ChaveNFE)
        If Not Directory.Exists(My.Application.Info.DirectoryPath & "\Arquivos") Then Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\Arquivos")
        ' The old file is deleted first because FileMode.OpenOrCreate does not truncate. A shorter
        ' blob written over a longer file would otherwise keep the old trailing bytes and leave
        ' invalid XML.
        If File.Exists(path) Then File.Delete(path)

        ' With ValidarTagProtNfe, the bytes are parsed and the first nNF value is passed to
        ' DanfeServico, whose corrected document is saved in place of the raw bytes.
        If ValidarTagProtNfe Then
            Dim DanfeServico As New Mivorio.Empresarial.Negocios.Danfe.DanfeServico(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia, Codigo_Usuario, Me.ObterConexaoRelatorio)
            Dim XmlNota As XDocument = XDocument.Load(New IO.MemoryStream(bytePicData))
            ' Namespace + "nNF" matches nNF only in the root's namespace. An nNF in any other
            ' namespace is not found, and NumeroNota stays Nothing.
            Dim NumeroNota As XElement = (From xml_linq In XmlNota.Descendants(XmlNota.Root.Name.Namespace + "nNF")
                                          Select xml_linq).FirstOrDefault
            ' If nNF is missing or not numeric, nothing is saved. The Document.Load below then
            ' fails on the absent file and the exception reaches Abrir_XML's handler. A numeric
            ' value beyond Int32, such as "9999999999", passes IsNumeric but makes CInt overflow.
            If NumeroNota IsNot Nothing AndAlso IsNumeric(NumeroNota.Value) Then
                DanfeServico.CorrigirXmlTagProtocoloNFe(bytePicData, CInt(NumeroNota.Value)).Save(path)
            End If
        Else
            ' The memory stream wraps the same array, so its Length equals the blob size and the
            ' whole blob is written unchanged.
            Dim fs As New System.IO.FileStream(path, System.IO.FileMode.OpenOrCreate, System.IO.FileAccess.ReadWrite)
            fs.Write(bytePicData, 0, m_MemoryStream.Length)
            fs.Close()
        End If


        m_MemoryStream = Nothing
        bytePicData = Nothing

        ' The saved file is loaded again so that every path (raw or corrected) goes through the
        ' same text cleanup before it is opened.
        Dim Document As New System.Xml.XmlDocument
        Document.Load(My.Application.Info.DirectoryPath & "\Arquivos\" & Nr_ChaveNFE & "-nfe_sign.xml")

        Dim MyXMLAsString As String = Document.OuterXml
        ' Two literal replacements run on the serialized text. "<infProt xmlns="">" becomes
        ' "<infProt>", and a declaration written exactly as version "1.0" with encoding "utf-8" is
        ' removed. A declaration in any other spelling, such as "UTF-8", stays in the text.
        MyXMLAsString = MyXMLAsString.Replace("infProt xmlns=""""", "infProt").Replace("<?xml version=""1.0"" encoding=""utf-8""?>", "")
        ' StreamWriter(path) overwrites the file rather than appending, and writes UTF-8 without a
        ' byte order mark.
        Dim Teste2 = New IO.StreamWriter(My.Application.Info.DirectoryPath & "\Arquivos\" & Nr_ChaveNFE & "-nfe_sign.xml")
        Teste2.Write(MyXMLAsString)
        Teste2.Close()

        If X_Abrir_Arquivo Then
            ' The file was just written, so this check normally passes. The message blames the
            ' database because the blob came from there.
            If File.Exists(My.Application.Info.DirectoryPath & "\Arquivos\" & Nr_ChaveNFE & "-nfe_sign.xml") Then
                Process.Start(My.Application.Info.DirectoryPath & "\Arquivos\" & Nr_ChaveNFE & "-nfe_sign.xml")
            Else
                MsgBox("Arquivo XML não Existe no Banco de Dados.",
                       MsgBoxStyle.Exclamation,
                       My.Application.Info.Title)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes each correction-letter row with CD_STATUS_RETORNO_CCE = 135 for the document to its
    ''' own file, one per CD_ITEM. Cod_Itens is ByRef and only incremented, never reset, so the
    ''' caller must set its start value. Starting at 0 with three rows, it ends at 3.
    ''' </summary>
    Sub Abrir_XML_Carta_Correcao(ByVal Cd_Lancamento As Long, ByVal Nr_ChaveNFE As String, ByVal Nr_Tela_NFe As Long, ByRef Cod_Itens As Long, ByVal X_Abrir_Arquivo As Boolean)
        Try
            Dim Tb_XML As New ADODB.Recordset
            Dim Ds_SQL As String = ""

            frm_Principal.st_Status.Text = "Aguarde... Buscando XML do Lançamento."

            With Tb_XML
                .ActiveConnection = CnBanco
                .CursorLocation = 3
            End With

            ' Only codes 0 and 1 set a query. Any other code leaves Ds_SQL empty when it reaches
            ' Abrir_RecordSet.
            If Nr_Tela_NFe = 0 Then
                Ds_SQL = "SELECT CD_ITEM, IM_XML FROM DBO.TBL_NOTAS_EMITIDAS_CARTA_CORRECAO    WHERE (CD_NOTA       = " & Cd_Lancamento & ") AND (CD_STATUS_RETORNO_CCE = 135)"
            End If
            If Nr_Tela_NFe = 1 Then
                Ds_SQL = "SELECT CD_ITEM, IM_XML FROM DBO.TBL_NOTAS_FATURAMENTO_CARTA_CORRECAO WHERE (CD_LANCAMENTO = " & Cd_Lancamento & ") AND (CD_STATUS_RETORNO_CCE = 135)"
            End If

            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, "", 0, Tb_XML, Ds_SQL)
            Ds_SQL = String.Empty

            Codigo_Pesquisado = 0
            If Tb_XML.RecordCount > 0 Then
                ' The client-side cursor allows walking every row. The counter rises once per row,
                ' whether or not that row had a blob.
                Do While Not Tb_XML.EOF
                    If Not IsDBNull(Tb_XML.Fields("IM_XML").Value) Then
                        Dim Byte_Array() As Byte = Tb_XML.Fields("IM_XML").Value
                        Dim m_MemoryStream As New IO.MemoryStream(Byte_Array)

                        If Not Directory.Exists(My.Application.Info.DirectoryPath & "\Arquivos") Then Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\Arquivos")
                        ' The file name joins "ID1101", "10", the key and CD_ITEM formatted as
                        ' "00". For key K, item 3 gives ID110110K03.xml, and item 123 keeps all
                        ' three digits. The old file is deleted first for the same OpenOrCreate
                        ' reason as in GravarXmlDiretorio.
                        If File.Exists(My.Application.Info.DirectoryPath & "\Arquivos\ID1101" & "10" & Nr_ChaveNFE & Format(CDbl(Tb_XML.Fields("CD_ITEM").Value), "00") & ".xml") Then File.Delete(My.Application.Info.DirectoryPath & "\Arquivos\ID1101" & "10" & Nr_ChaveNFE & Format(CDbl(Tb_XML.Fields("CD_ITEM").Value), "00") & ".xml")
                        Dim fs As New System.IO.FileStream(My.Application.Info.DirectoryPath & "\Arquivos\ID1101" & "10" & Nr_ChaveNFE & Format(CDbl(Tb_XML.Fields("CD_ITEM").Value), "00") & ".xml", System.IO.FileMode.OpenOrCreate, System.IO.FileAccess.ReadWrite)
                        fs.Write(Byte_Array, 0, m_MemoryStream.Length)
                        fs.Close()

                        m_MemoryStream = Nothing
                        Byte_Array = Nothing

                        If X_Abrir_Arquivo Then
                            If File.Exists(My.Application.Info.DirectoryPath & "\Arquivos\ID1101" & "10" & Nr_ChaveNFE & Format(CDbl(Tb_XML.Fields("CD_ITEM").Value), "00") & ".xml") Then
                                Process.Start(My.Application.Info.DirectoryPath & "\Arquivos\ID1101" & "10" & Nr_ChaveNFE & Format(CDbl(Tb_XML.Fields("CD_ITEM").Value), "00") & ".xml")
                            Else
                                MsgBox("Arquivo XML não Existe no Banco de Dados.",
                                       MsgBoxStyle.Exclamation,
                                       My.Application.Info.Title)
                            End If
                        End If
                    Else
                        If X_Abrir_Arquivo Then
                            ' A row without a blob falls back to a signed file under
                            ' \CCe\Assinadas with the same naming. It is checked only when opening
                            ' was requested.
                            If File.Exists(My.Application.Info.DirectoryPath & "\CCe\Assinadas\ID1101" & "10" & Nr_ChaveNFE & Format(CDbl(Tb_XML.Fields("CD_ITEM").Value), "00") & ".xml") Then
                                Process.Start(My.Application.Info.DirectoryPath & "\CCe\Assinadas\ID1101" & "10" & Nr_ChaveNFE & Format(CDbl(Tb_XML.Fields("CD_ITEM").Value), "00") & ".xml")
                            Else
                                MsgBox("Arquivo XML não Existe neste Computador.",
                                       MsgBoxStyle.Exclamation,
                                       My.Application.Info.Title)
                            End If
                        End If
                    End If

                    Cod_Itens += 1

                    Tb_XML.MoveNext()
                Loop
            End If

            With Tb_XML
                .Close()
            End With
            Tb_XML = Nothing

            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " &
                             System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Writes a service status request to \NFe\consStatServ_&lt;user&gt;.xml. Including the user
    ''' code in the name keeps one file per user, and XmlTextWriter recreates the file on each call.
    ''' </summary>
    Sub XML_Status_Servico()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Gerando Arquivo de Status Serviço da NF-e."
            System.Windows.Forms.Application.DoEvents()

            Dim xmlstreaming As String = My.Application.Info.DirectoryPath & "\NFe\consStatServ_" & Codigo_Usuario & ".xml"
            Dim m_XmlTextWriter As New XmlTextWriter(xmlstreaming, System.Text.Encoding.UTF8)
            m_XmlTextWriter.WriteStartDocument()
            m_XmlTextWriter.WriteStartElement("consStatServ")
            m_XmlTextWriter.WriteAttributeString("xmlns", "http://www.portalfiscal.inf.br/nfe")
            m_XmlTextWriter.WriteAttributeString("versao", Versao_Dados("consStatServ"))

            m_XmlTextWriter.WriteElementString("tpAmb", Ambiente_NFE)
            ' cUF comes from the UF shown in the main form's status bar, converted by UF_N, so the
            ' request uses whatever state is displayed there.
            m_XmlTextWriter.WriteElementString("cUF", UF_N(frm_Principal.st_UF.Text))
            m_XmlTextWriter.WriteElementString("xServ", "STATUS")

            m_XmlTextWriter.WriteEndElement()

            ' Close ends the document, and the file is complete only after this call.
            m_XmlTextWriter.Close()

            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " &
                             System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub

    Sub XML_Cancelamento_Evento(ByVal Cod_Lancamento As String,
                                ByVal Nr_ChaveNFE As String,
                                ByVal Nr_Tela_NFe As Long)
        Dim m_XmlTextWriter As XmlTextWriter
        Try
            ' The shared motive is cleared first so a reason left from an earlier call cannot pass
            ' the length check.
            Ds_Motivo_Cancelamento = String.Empty
            frm_Principal.st_Status.Text = "Aguarde... Gerando Arquivo Cancelamento NF-e."
            System.Windows.Forms.Application.DoEvents()

            'Carrega tela para Motivo do Cancelamento
            If frm_Nome <> "frm_NFe_Gerenciamento" And frm_Nome <> "frm_NFe_Armazena_XML" Then 'Procedimento sera tratado na impressao
                frm_Nome = "NF-e"
                Call Centra_Pesquisa_Sem_Maximizar(frm_PesqNFe_Motivos_Cancelamento)
                ' An empty reason has length 0, so closing the dialog without typing also stops
                ' here. A 14-character reason is rejected, while 15 passes.
                If Len(Ds_Motivo_Cancelamento) < 15 Then
                    MsgBox("O Motivo Deve Conter no Mínimo 15 Caracteres!",
                           MsgBoxStyle.Exclamation,
                           My.Application.Info.Title)
                    Exit Sub
                End If
            Else
                ' Callers from the two listed forms get this fixed reason without any dialog.
                Ds_Motivo_Cancelamento = "Erro das Informações Cadastradas."
            End If
            ' Codes 8 and 9 stop after the reason step and no file is written, but
            ' Ds_Motivo_Cancelamento stays set for the caller to use.
            If Nr_Tela_NFe = 8 Or
               Nr_Tela_NFe = 9 Then
                Exit Sub
            End If

            Dim Tb_Dados_Cancelamento As New ADODB.Recordset
            Dim Ds_SQL As String = ""

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados Cancelamento NF-e."
            System.Windows.Forms.Application.DoEvents()

            With Tb_Dados_Cancelamento
                .ActiveConnection = CnBanco
                .CursorLocation = 3
            End With

            ' State 1 is adStateOpen, and the recordset is closed before being reused.
            If Tb_Dados_Cancelamento.State = 1 Then Tb_Dados_Cancelamento.Close()

            ' Only codes 0/16 and 1/17 set a query. The other codes that get this far leave Ds_SQL
            ' empty.
            Select Case Nr_Tela_NFe
                Case 0,
                     16
                    ' Val reads only leading digits, so "123abc" becomes 123 and text with no
                    ' leading digits becomes 0. Only a number is placed into the SQL text.
                    Ds_SQL = "SELECT * FROM DBO.SEL_NOTAS_EMITIDAS WHERE CD_NOTA = " & CLng(Val(Cod_Lancamento))
                Case 1,
                     17
                    Ds_SQL = "SELECT * FROM DBO.SEL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = " & CLng(Val(Cod_Lancamento))
            End Select

            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, "", 0, Tb_Dados_Cancelamento, Ds_SQL)
            Ds_SQL = String.Empty

            ' If no row matches, no cancellation file is written and no message is shown.
            If Tb_Dados_Cancelamento.RecordCount > 0 Then
                Dim End_CNPJ_Filial As String

                'Elimina Caracteres Especiais que não interessam para montagem nas Tags do Arquivo
                End_CNPJ_Filial = Replace(Tb_Dados_Cancelamento.Fields("NR_CPFCNPJ_FILIAL").Value, ".", "")
                End_CNPJ_Filial = Replace(End_CNPJ_Filial, "/", "")
                End_CNPJ_Filial = Replace(End_CNPJ_Filial, "-", "")

                'Formata o TimeZone para o Arquivos de Notas Fiscais de 3.0 (UTC 3:00)
                Dim tz As System.TimeZone
                tz = System.TimeZone.CurrentTimeZone
                Dim Data_Hora_Formatada As String = Busca_DataHora_Servidor(4)
                ' Server date and time with the local machine's UTC offset appended, written with
                ' its sign by the "zzz" format: -3 hours gives "-03:00" after HH:mm:ss.
                Data_Hora_Formatada = Format(CDate(Data_Hora_Formatada), "yyyy-MM-dd") & "T" & Format(CDate(Data_Hora_Formatada), "HH:mm:ss") & Now.ToString("zzz")

                Dim xmlstreaming As String = My.Application.Info.DirectoryPath & "\NFe\Canceladas\" & Nr_ChaveNFE & "-ped-can.xml"
                If File.Exists(xmlstreaming) Then File.Delete(xmlstreaming)
                m_XmlTextWriter = New XmlTextWriter(xmlstreaming, System.Text.Encoding.UTF8)
                m_XmlTextWriter.WriteStartDocument()

                m_XmlTextWriter.WriteStartElement("evento")
                m_XmlTextWriter.WriteAttributeString("xmlns", "http://www.portalfiscal.inf.br/nfe")
                m_XmlTextWriter.WriteAttributeString("versao", "1.00")

                m_XmlTextWriter.WriteStartElement("infEvento")
                ' The Id joins "ID", the same 110111 written as tpEvento, the key and "01". The
                ' "01" matches the fixed nSeqEvento of 1 written below.
                m_XmlTextWriter.WriteAttributeString("Id", "ID" & "110111" & Nr_ChaveNFE & "01")

                m_XmlTextWriter.WriteElementString("cOrgao", UF_N(frm_Principal.st_UF.Text))
                m_XmlTextWriter.WriteElementString("tpAmb", Ambiente_NFE)
                ' After the separators are stripped, a formatted 18-character CNPJ becomes 14
                ' digits and goes in a CNPJ element. Any other length, such as an 11-digit CPF, is
                ' written as CPF.
                If End_CNPJ_Filial.Length = 14 Then
                    m_XmlTextWriter.WriteElementString("CNPJ", End_CNPJ_Filial)
                Else
                    m_XmlTextWriter.WriteElementString("CPF", End_CNPJ_Filial)
                End If
                m_XmlTextWriter.WriteElementString("chNFe", Nr_ChaveNFE)
                m_XmlTextWriter.WriteElementString("dhEvento", Data_Hora_Formatada)
                m_XmlTextWriter.WriteElementString("tpEvento", "110111")
                m_XmlTextWriter.WriteElementString("nSeqEvento", 1)
                m_XmlTextWriter.WriteElementString("verEvento", "1.00")

                m_XmlTextWriter.WriteStartElement("detEvento")
                m_XmlTextWriter.WriteAttributeString("versao", "1.00")

                m_XmlTextWriter.WriteElementString("descEvento", "Cancelamento")
                ' A null protocol number produces an empty nProt element instead of an error.
                m_XmlTextWriter.WriteElementString("nProt", IIf(IsDBNull(Tb_Dados_Cancelamento.Fields("NR_PROTOCOLO_NFE").Value), "", Tb_Dados_Cancelamento.Fields("NR_PROTOCOLO_NFE").Value))
                m_XmlTextWriter.WriteElementString("xJust", Ds_Motivo_Cancelamento)

                ' Only detEvento is closed here. XmlTextWriter.Close closes the still-open
                ' infEvento and evento elements automatically.
                m_XmlTextWriter.WriteEndElement()
                m_XmlTextWriter.Close()
            End If

            If Tb_Dados_Cancelamento.State = 1 Then Tb_Dados_Cancelamento.Close()
            Tb_Dados_Cancelamento = Nothing

            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Try
                m_XmlTextWriter = Nothing
            Catch Erro As Exception
            End Try
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " &
                             System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Writes a distribution query for documents addressed to the branch to
    ''' \NFe\Destinadas\Downloads_&lt;user&gt;.xml. The query asks for everything after the NSU
    ''' given in NrUltNSU.
    ''' </summary>
    Public Sub XML_Consulta_Documentos_Download(ByVal Nr_CNPJ_Filial As String,
                                                ByVal cUF_Filial As Integer,
                                                ByVal NrUltNSU As String)
        Dim m_XmlTextWriter As XmlTextWriter
        Try
            'Elimina Caracteres Especiais que não interessam para montagem nas Tags do Arquivo
            Nr_CNPJ_Filial = Replace(Nr_CNPJ_Filial, ".", "")
            Nr_CNPJ_Filial = Replace(Nr_CNPJ_Filial, "/", "")
            Nr_CNPJ_Filial = Replace(Nr_CNPJ_Filial, "-", "")

            Dim xmlstreaming As String = My.Application.Info.DirectoryPath & "\NFe\Destinadas\Downloads_" & Codigo_Usuario & ".xml"
            m_XmlTextWriter = New XmlTextWriter(xmlstreaming, System.Text.Encoding.UTF8)
            m_XmlTextWriter.WriteStartDocument()
            m_XmlTextWriter.WriteStartElement("distDFeInt")
            m_XmlTextWriter.WriteAttributeString("versao", "1.01")
            m_XmlTextWriter.WriteAttributeString("xmlns", "http://www.portalfiscal.inf.br/nfe")
            m_XmlTextWriter.WriteElementString("tpAmb", Ambiente_NFE)
            m_XmlTextWriter.WriteElementString("cUFAutor", cUF_Filial)
            ' Same rule as in the cancellation file: exactly 14 characters writes CNPJ, and any
            ' other length writes CPF.
            If Len(Nr_CNPJ_Filial) = 14 Then
                m_XmlTextWriter.WriteElementString("CNPJ", Nr_CNPJ_Filial)
            Else
                m_XmlTextWriter.WriteElementString("CPF", Nr_CNPJ_Filial)
            End If
            m_XmlTextWriter.WriteStartElement("distNSU")
            ' The NSU is left-padded with zeros to 15 characters, so "1234" becomes
            ' "000000000001234". A value already longer than 15 is kept as is. A Nothing NrUltNSU
            ' throws here and goes to Trata_Erros.
            m_XmlTextWriter.WriteElementString("ultNSU", NrUltNSU.PadLeft(15, "0"))
            ' The first WriteEndElement closes distNSU and the second closes the root distDFeInt.
            m_XmlTextWriter.WriteEndElement()
            m_XmlTextWriter.WriteEndElement()
            m_XmlTextWriter.Close()

            ' This method sets "Pronto." without first showing a waiting message, so the status
            ' bar may change from an earlier caller's text.
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Try
                m_XmlTextWriter = Nothing
            Catch Erro As Exception
            End Try
            Call Trata_Erros(Ex.Message & vbNewLine &
                             "Natureza do Evento: " &
                             System.Reflection.MethodBase.GetCurrentMethod().Name, "", Nothing)
        End Try
    End Sub
End Class
