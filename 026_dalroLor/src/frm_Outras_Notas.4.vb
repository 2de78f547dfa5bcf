' Windows Forms logic for a fiscal note entry form covers DANFE printing, publishing the note XML
' to FTP or another remote service, loading company and branch settings, and gating edits.
' Relatorio_Danfe makes sure the record is saved, fills the DANFE temp table from the database or
' from the stored XML, and builds barcode or QR images. It may upload the XML by FTP before
' choosing a report layout. The layout choice uses the X_Gera_Danfe_Paisagem_Retrato flag that
' Carrega_Configuracoes_Filial sets. Alterar and the IsPermitir functions decide whether the form
' may enter edit mode.
Imports System.Net
Imports System.Xml
Imports ADODB
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.BD.Arquivos
Imports Mivorio.Empresarial.BD.Tabelas
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.DocFiscais
Imports Mivorio.Empresarial.DocFiscais.Serviços.ProcessamentoNfce
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.TalsaRo.Servicos
Imports Mivorio.Empresarial.Serialization
Imports Mivorio.Empresarial.Utilitarios
Imports nMivorio.TabOrder

Partial Public Class frm_Outras_Notas
    Inherits Form


#Region "Relatórios"

    ''' <summary>
    ''' X_Simplificado picks the simplified layout, and impressaoXML rebuilds the print data from
    ''' the stored XML instead of from the note's tables.
    ''' </summary>
    Private Sub Relatorio_Danfe(X_Simplificado As Boolean, Optional impressaoXML As Boolean = False)
        Try
            ' A record without a numeric code has not been saved yet, so it is saved first; if
            ' saving still leaves no code, there is nothing to print and the method stops.
            If Not IsNumeric(lbl_Cod.Text) Then
                Gravar(0)

                If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso Not btn_Editar.Enabled Then
                If MsgBox("Salvar Registro?", vbYesNo + vbQuestion, My.Application.Info.Title) = MsgBoxResult.Yes Then
                    Call Gravar(0)
                End If
            End If

            ' When impressaoXML is set but no XML can be found, only a message is shown and
            ' printing goes on with whatever the temp table already holds.
            If Not impressaoXML Then
                Funcoes.GerarDadosDanfeOutrasNotas(lbl_Cod.Text, True)
            ElseIf VerificaSeExisteXMLGerado() Then
                GerarDadosDanfeAtravesDoXml(CInt(lbl_Cod.Text))
            Else
                MessageBox.Show("Não foi possível localizar o XML da Nota!", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

            Dim oNfe As New nfe

            ' AndAlso binds tighter than OrElse. The barcode is made when the note is authorized,
            ' or the type is not 1, or it is cancelled and cancelled printing is allowed. CDbl
            ' throws on a non-numeric type, and the outer Catch reports it.
            If _statusNfe = Enums.Faturamento.EStatusNfe.Autorizada OrElse CDbl(txt_Tipo_NFe.Text) <> 1 OrElse _statusNfe = Enums.Faturamento.EStatusNfe.Cancelada AndAlso (Variaveis.X_Permite_Impressao_Danfe_Cancelado) Then
                ' The barcode image file name includes the session ID, so sessions sharing the
                ' application folder write to separate images.
                oNfe.Gera_Codigo_BarraNFE(ed_NFE.Text, My.Application.Info.DirectoryPath & "\NFe\Imagens\Barras_" & Variaveis.Sessao_ID & ".jpeg")
            End If
            'NFCom
            If txtSintegra.Text = "62" Then
                Dim certificado As System.Security.Cryptography.X509Certificates.X509Certificate2 = Nothing
                ' Type 1 passes no certificate to the QR code service; any other type loads one
                ' through Funcoes.ObterCertificado.
                If CInt(txt_Tipo_NFe.Text) = 1 Then
                    certificado = Nothing
                Else
                    certificado = Funcoes.ObterCertificado
                End If

                _nfcomQrCodeServico.GerarQrCodeDanfe(ed_NFE.Text, CInt(oNfe.Ambiente_NFE), CType(txt_Tipo_NFe.Text, Enums.Faturamento.ETipoEmissaoDFe), frm_Principal.st_UF.Text, certificado)
            End If

            ' The frm_Chamou tag is set before the print configuration form opens: "_Danfe" for an
            ' invoiced and authorized note or for type 5, otherwise "_Pre_Danfe".
            If _statusLancamento = Enums.Faturamento.EStatusLancamento.Faturado And _statusNfe = Enums.Faturamento.EStatusNfe.Autorizada Then
                Variaveis.frm_Chamou = Me.Name & "_Danfe"

                ' X_Armazena_XML is compared as text, so any value other than the exact string
                ' "True" triggers the FTP upload without forcing a repeat upload.
                If Variaveis.X_Armazena_XML <> "True" Then
                    Call Arquivo_XML_FTP(False)
                End If
            ElseIf txt_Tipo_NFe.Text = 5 Then
                Variaveis.frm_Chamou = Me.Name & "_Danfe"
            Else
                Variaveis.frm_Chamou = Me.Name & "_Pre_Danfe"
            End If

            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The formula limits the shared temp table to this entry and this user; for code 15
            ' and user 3 it reads "{TMP_NFE_DANFE.CD_LANCAMENTO} = 15 AND
            ' {TMP_NFE_DANFE.CD_USUARIO} = 3".
            Variaveis.Ds_Formula_Relatorio = "{TMP_NFE_DANFE.CD_LANCAMENTO} = " & lbl_Cod.Text & " AND {TMP_NFE_DANFE.CD_USUARIO} = " & Codigo_Usuario
            Dim xImpressaoAutomaticoRomaneio As Boolean = Funcoes.retornarValorConsulta(Of Boolean)($"SELECT X_IMPRESSAO_AUTOMATICO_ROMANEIO FROM TBL_USUARIOS WHERE CD_CODUSUARIO = {Codigo_Usuario}")

            Dim ocr As Opcoes_Relatorio = Nothing
            ' When the user's flag is on, ImprimirRomaneio is attached as the report's close
            ' action, so the packing list prints as soon as the DANFE viewer is closed.
            If xImpressaoAutomaticoRomaneio Then
                ocr = New Opcoes_Relatorio() With {.AcaoFecharRelatorio = AddressOf ImprimirRomaneio}
            End If

            ' Code 62 always uses the DanfeCom layout. Otherwise the simplified layout wins, and
            ' after that branch setting 0 gives portrait and any other value gives landscape.
            If txtSintegra.Text <> "62" Then
                If Not X_Simplificado Then
                    If X_Gera_Danfe_Paisagem_Retrato = 0 Then
                        Call Centra_Relatorio("rel_DanfeRetrato.lay", "Danfe - Documento Auxiliar de Venda.", "Documento Auxiliar de Venda", ocr, "")
                    Else
                        Call Centra_Relatorio("rel_DanfePaisagem.lay", "Danfe - Documento Auxiliar de Venda.", "Documento Auxiliar de Venda", ocr, "")
                    End If
                Else
                    Call Centra_Relatorio("rel_DanfeRetratoSimplificado.lay", "Danfe - Documento Auxiliar de Venda.", "Documento Auxiliar de Venda", ocr, "")
                End If
            Else
                Call Centra_Relatorio("rel_DanfeCom_retrato.lay", "Danfe - Documento Auxiliar de Venda.", "Documento Auxiliar de Venda", ocr, "")
            End If
            ' The observation text is read back from the temp table filled above, so txt_OBS shows
            ' the text as it was assembled for the DANFE.
            txt_OBS.Text = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of String)($"SELECT DS_OBS FROM TMP_NFE_DANFE WHERE  CD_LANCAMENTO = {CLng(txt_Codigo.Text)}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' The stored XML bytes are checked first, then the signed file named by the access key under
    ''' NFe\Assinadas; either one is enough to return True.
    ''' </summary>
    Private Function VerificaSeExisteXMLGerado() As Boolean
        Dim outrasNotasEmitidas As OutrasNotasEmitidas = _buscaOutrasNotasServico.BuscarOutrasNotas(CLng(txt_Codigo.Text))
        If Not IsNothing(outrasNotasEmitidas.Xml) AndAlso outrasNotasEmitidas.Xml.Length > 0 Then
            Return True
        ElseIf System.IO.File.Exists(My.Application.Info.DirectoryPath & $"\NFe\Assinadas\{outrasNotasEmitidas.NumeroChaveNfe}-nfe_sign.xml") Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' The same source order as VerificaSeExisteXMLGerado is used here; when neither source exists,
    ''' _xDoc stays Nothing and no data is generated.
    ''' </summary>
    Private Sub GerarDadosDanfeAtravesDoXml(codigoLancamento As Integer)
        Dim outrasNotasEmitidas As OutrasNotasEmitidas = _buscaOutrasNotasServico.BuscarOutrasNotas(codigoLancamento)
        Dim _xDoc As XDocument
        If Not IsNothing(outrasNotasEmitidas.Xml) AndAlso outrasNotasEmitidas.Xml.Length > 0 Then
            _xDoc = UtilitarioXml.CarregarXmlDeBytes(outrasNotasEmitidas.Xml)
        ElseIf System.IO.File.Exists(My.Application.Info.DirectoryPath & "\NFe\Assinadas\" & outrasNotasEmitidas.NumeroChaveNfe & "-nfe_sign.xml") Then
            _xDoc = UtilitarioXml.CarregarXmlDeBytes(System.IO.File.ReadAllBytes(My.Application.Info.DirectoryPath & $"\NFe\Assinadas\{outrasNotasEmitidas.NumeroChaveNfe}-nfe_sign.xml"))
        End If
        If Not IsNothing(_xDoc) Then
            ' The current user code goes along with the document so the generated rows match the
            ' user filter later used in Ds_Formula_Relatorio.
            _reimpressaoDanfeServico.GeraDadosDanfeAtravesXml(_xDoc, codigoLancamento, CInt(Codigo_Usuario))
        End If
    End Sub

#End Region

    ''' <summary>
    ''' The note XML is uploaded to the branch's FTP folder when the branch has FTP publishing
    ''' enabled. X_Gravar_Novamente forces a new upload even when the note is already flagged as
    ''' sent.
    ''' </summary>
    Private Sub Arquivo_XML_FTP(X_Gravar_Novamente As Boolean)
        Try
            Dim X_Nfe_Gravado As Boolean = False
            frm_Principal.st_Status.Text = "Aguarde... Buscando Configurações Gravar NF-e OnLine."
            Cursor.Current = Cursors.WaitCursor
            Application.DoEvents()

            Dim oRs As New Recordset
            Dim Sql As String

            oRs.ActiveConnection = ConexaoBd.CnBanco
            oRs.CursorLocation = CursorLocationEnum.adUseClient

            Sql = "SELECT " &
                  "NR_NOME_ARQUIVOS, " &
                  "DS_ENDERECO_FTP_NFE, " &
                  "DS_ENDERECO_FTP_CTE, " &
                  "X_ENDERECO_FTP_NFE_CNPJ, " &
                  "X_GRAVA_XML_NFE_FTP, " &
                  "X_GRAVA_XML_CTE_FTP, " &
                  "DS_USUARIO_FTP, " &
                  "DS_SENHA_FTP " &
                  "FROM DBO.TBL_EMPRESAS_FILIAIS_DADOS_ADICIONAIS " &
                  "WHERE (CD_EMPRESA = " & Variaveis.Codigo_Empresa & ") " &
                  "AND (CD_FILIAL = " & CLng(ed_Filial.Text) & ")"
            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, oRs, Sql)

            Sql = String.Empty

            ' If the branch has no additional-data row, nothing is uploaded and no message is
            ' shown.
            If oRs.RecordCount > 0 Then
                If oRs.Fields("X_GRAVA_XML_NFE_FTP").Value = True Then
                    frm_Principal.st_Status.Text = "Aguarde... Verificando se Grava Arquivo NF-e OnLine."
                    Application.DoEvents()

                    ' Without a forced repeat, the X_GRAVOU_XML_FTP flag on the note decides; a
                    ' note already flagged returns at once, so normal prints upload only once.
                    If X_Gravar_Novamente = True Then
                        X_Nfe_Gravado = False
                    ElseIf Not CBool(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_GRAVOU_XML_FTP", "TBL_NOTAS_EMITIDAS", "CD_NOTA = " & CLng(lbl_Cod.Text))) Then
                        X_Nfe_Gravado = False
                    Else
                        X_Nfe_Gravado = True
                    End If

                    If X_Nfe_Gravado = True Then
                        oRs.Close()
                        Cursor.Current = Cursors.Default

                        Exit Sub
                    End If

                    ' Folder, user and password are each required. Each early exit closes the
                    ' recordset and restores the cursor itself, because the common cleanup at the
                    ' end is skipped.
                    If IsDBNull(oRs.Fields("DS_ENDERECO_FTP_NFE").Value) Then
                        oRs.Close()
                        MsgBox("Endereço FTP para Gravar Arquivos NF-e não está Configurado para a Filial Atual!" & vbCrLf &
                               "Não é Possível Gravar/Disponibilizar o XML NF-e OnLine." & vbCrLf &
                               "Verifique o Cadastro da Filial.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                        Cursor.Current = Cursors.Default

                        Exit Sub
                    End If

                    If IsDBNull(oRs.Fields("DS_USUARIO_FTP").Value) Then
                        oRs.Close()
                        MsgBox("Usuário FTP para Gravar Arquivos NF-e não está Configurado para a Filial Atual!" & vbCrLf &
                               "Não é Possível Gravar/Disponibilizar o XML NF-e OnLine." & vbCrLf &
                               "Verifique o Cadastro da Filial.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                        Cursor.Current = Cursors.Default

                        Exit Sub
                    End If

                    If IsDBNull(oRs.Fields("DS_SENHA_FTP").Value) Then
                        oRs.Close()
                        MsgBox("Senha FTP para Gravar Arquivos NF-e não está Configurado para a Filial Atual!" & vbCrLf &
                               "Não é Possível Gravar/Disponibilizar o XML NF-e OnLine." & vbCrLf &
                               "Verifique o Cadastro da Filial.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                        Cursor.Current = Cursors.Default

                        Exit Sub
                    End If

                    ' The distribution XML is generated before the source file is looked up, so
                    ' the procNFe file below can exist for this note.
                    Call Gera_XML_Distribuicao(False)

                    Dim Diretorio_FTP As String = ""
                    Dim Cnpj As String

                    ' Punctuation is stripped from the entity's document number, so
                    ' "12.345.678/0001-99" becomes "12345678000199"; that value is used for the
                    ' folder and for the file name.
                    Cnpj = Replace(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_CPFCNPJ", "TBL_ENTIDADES", "CD_ENTIDADE = " & CLng(txt_Entidade.Text)), ".", "")
                    Cnpj = Replace(Cnpj, "/", "")
                    Cnpj = Replace(Cnpj, "-", "")

                    ' With the per-CNPJ option on, each entity gets its own subfolder, for example
                    ' "<address>/12345678000199".
                    If oRs.Fields("X_ENDERECO_FTP_NFE_CNPJ").Value = True Then
                        Diretorio_FTP = oRs.Fields("DS_ENDERECO_FTP_NFE").Value & "/" & Cnpj
                    Else
                        Diretorio_FTP = oRs.Fields("DS_ENDERECO_FTP_NFE").Value
                    End If

                    'Login e senha para acessar o FTP
                    Dim uName As String = oRs.Fields("DS_USUARIO_FTP").Value
                    Dim Password As String = oRs.Fields("DS_SENHA_FTP").Value

                    Dim Origem_Arquivo_NFe As String = ""
                    Dim Origem_Arquivo_Nome As String = ""
                    Dim xRecibo = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_RECIBO_NFE", "TBL_NOTAS_EMITIDAS", "(CD_NOTA = " & CLng(lbl_Cod.Text) & ")")

                    ' The protocol-bearing distribution file, named by receipt number, is
                    ' preferred over the signed file named by access key. If neither exists, the
                    ' path stays empty, ReadAllBytes throws, and the outer Catch reports it.
                    If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\NFe\Distribuicao\" & xRecibo & "-procNFe.xml") Then
                        Origem_Arquivo_NFe = My.Application.Info.DirectoryPath & "\NFe\Distribuicao\" & xRecibo & "-procNFe.xml"
                        Origem_Arquivo_Nome = xRecibo & "-procNFe.xml"
                    ElseIf System.IO.File.Exists(My.Application.Info.DirectoryPath & "\NFE\Assinadas\" & ed_NFE.Text & "-nfe_sign.xml") Then
                        Origem_Arquivo_NFe = My.Application.Info.DirectoryPath & "\NFE\Assinadas\" & ed_NFE.Text & "-nfe_sign.xml"
                        Origem_Arquivo_Nome = ed_NFE.Text & "-nfe_sign.xml"
                    End If

                    ' File naming mode 1 replaces the local name: "J" for a 14-digit CNPJ,
                    ' otherwise "F", then the number padded to 14 digits, then the document number
                    ' in 8 digits. CNPJ 12345678000199 with document 123 gives
                    ' "J1234567800019900000123.xml", and an 11-digit CPF gets three leading zeros.
                    If oRs.Fields("NR_NOME_ARQUIVOS").Value = 1 Then
                        If Len(Cnpj) = 14 Then
                            Origem_Arquivo_Nome = "J" & Cnpj.PadLeft(14, "0"c) & Format(CDbl(ed_Documento.Text), "00000000") & ".xml"
                        Else
                            Origem_Arquivo_Nome = "F" & Cnpj.PadLeft(14, "0"c) & Format(CDbl(ed_Documento.Text), "00000000") & ".xml"
                        End If
                    End If

                    'Definindo a localização do objeto FTP
                    Dim ftpRequest As FtpWebRequest = WebRequest.Create(Diretorio_FTP)
                    Dim reqFTP As FtpWebRequest

                    ' Criando um request pra upar o arquivo ftp
                    reqFTP = WebRequest.Create(Diretorio_FTP & "/" & Origem_Arquivo_Nome)

                    ' Definindo o método pra WebRequestMethods.FTP.UploadFile (Sobe um arquivo para o ftp)
                    reqFTP.Method = "STOR"

                    'Escrevendo o login e senha para fazer acesso ao FTP
                    reqFTP.Credentials = New NetworkCredential(uName, Password)
                    'Copiando o arquivo para upar
                    Dim fileContents As Byte() = System.IO.File.ReadAllBytes(Origem_Arquivo_NFe)

                    Dim strz As System.IO.Stream

                    Try
                        ' The whole file is written to the STOR request stream; the upload request
                        ' is never made on the FTP address object created above.
                        strz = reqFTP.GetRequestStream()

                        strz.Write(fileContents, 0, fileContents.Length)

                        strz.Close()
                        strz.Dispose()

                        'Não foi possivel efetuar a gravação do XML da Nota Fiscal OnLine
                    Catch ex As WebException
                        oRs.Close()
                        ' A "File unavailable" reply is treated as a missing folder for this
                        ' entity, which mostly happens with the per-CNPJ subfolder option. Other
                        ' WebExceptions show the raw reason, and other exception types fall
                        ' through to the outer Catch.
                        If ex.Message.ToString.IndexOf("File unavailable") >= 0 Then
                            MsgBox("Pasta não Está Configurada no FTP para o Cliente/Entidade Atual!" & vbCrLf &
                                   "Não é Possível Disponibilizar o Arquivo XML/NF-e no FTP." & vbCrLf &
                                   "Erro Original: " & ex.Message, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Else
                            MsgBox("Não é Possível Disponibilizar o Arquivo XML/NF-e no FTP" & vbCrLf &
                                   "Motivo: " & ex.Message, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        End If

                        Exit Sub
                    End Try

                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Status de Envio XML/NF-e OnLine."
                    Application.DoEvents()

                    ' Setting the flag makes later calls without a forced repeat return early at
                    ' the already-sent check; GravarMD5 is then run for the same note row right
                    ' after the update.
                    Call _
                        ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET X_GRAVOU_XML_FTP = 1 WHERE CD_NOTA = " & CLng(lbl_Cod.Text), , -1)

                    Call GravarMD5($"CD_NOTA = {CLng(lbl_Cod.Text)}", "TBL_NOTAS_EMITIDAS")
                ElseIf X_Gravar_Novamente = True Then
                    MsgBox("Filial não Configurada para Gravar Arquivo NF-e OnLine", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                End If
            End If

            oRs.Close()
            oRs = Nothing

            frm_Principal.st_Status.Text = "Pronto."
            Cursor.Current = Cursors.Default
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' The note XML is sent as a single-item list to the shared remote import routine, tagged as an
    ''' entry or an exit document.
    ''' </summary>
    Private Sub EnviarXmlQDrive()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Buscando Configurações para Gravar NF-e no QDrive."
            Cursor.Current = Cursors.WaitCursor
            Application.DoEvents()

            Dim listaDeDocumentos As New List(Of DocumentoImportar)

            ' The distribution XML is generated first so the procNFe file can be preferred; the
            ' fallback is the signed file, in the same order as the FTP upload.
            Call Gera_XML_Distribuicao(False)

            Dim Origem_Arquivo_NFe As String = ""
            Dim xRecibo As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_RECIBO_NFE", "TBL_NOTAS_EMITIDAS", "(CD_NOTA = " & CLng(lbl_Cod.Text) & ")")
            If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\NFe\Distribuicao\" & xRecibo & "-procNFe.xml") Then
                Origem_Arquivo_NFe = My.Application.Info.DirectoryPath & "\NFe\Distribuicao\" & xRecibo & "-procNFe.xml"
            ElseIf System.IO.File.Exists(My.Application.Info.DirectoryPath & "\NFE\Assinadas\" & ed_NFE.Text & "-nfe_sign.xml") Then
                Origem_Arquivo_NFe = My.Application.Info.DirectoryPath & "\NFE\Assinadas\" & ed_NFE.Text & "-nfe_sign.xml"
            End If


            Dim xmlDocument = New System.Xml.XmlDocument
            ' Load goes through XmlDocument so the content is parsed before it is sent; an empty
            ' path or a malformed file throws here, and the Catch reports it.
            xmlDocument.Load(Origem_Arquivo_NFe)

            Dim documento As New DocumentoImportar() With
                {
                   .Xml = xmlDocument.OuterXml
                }

            Dim tipoOperacaoDocumento As Integer = retornarValorConsulta(Of Integer)($"SELECT DOC.CD_OPERACAO FROM TBL_NOTAS_EMITIDAS NOTA INNER JOIN TBL_TIPO_DOCUMENTOS DOC ON NOTA.CD_TIPODOCUMENTO = DOC.CD_TIPODOCUMENTO WHERE NOTA.CD_NOTA = {CLng(lbl_Cod.Text)}")

            ' Operation code 1 on the note's document type marks an entry; every other code,
            ' including 0 when the query returns nothing, is sent as an exit.
            If tipoOperacaoDocumento = 1 Then
                documento.Tipo = TipoDocumento.Entrada
            Else
                documento.Tipo = TipoDocumento.Saida
            End If


            listaDeDocumentos.Add(documento)

            Call Funcoes.EnviarDadosQDrive(listaDeDocumentos, "importarxmlnfearray", lbl_Cod.Text, False)

            frm_Principal.st_Status.Text = "Pronto."
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Only NR_TIPO_EMPRESA is copied, into Cod_Tipo_Empresa. Without a matching company row,
    ''' reading the field on an empty recordset raises an error, which Trata_Erros reports.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Empresa()
        Try
            Dim oRs As New Recordset
            Dim Sql As String

            oRs.ActiveConnection = ConexaoBd.CnBanco
            oRs.CursorLocation = CursorLocationEnum.adUseClient

            Sql = "SELECT " &
            "CD_MODELO, " &
            "NR_TIPO_EMPRESA " &
            "FROM DBO.TBL_EMPRESAS " &
            "WHERE CD_EMPRESA = " & Variaveis.Codigo_Empresa

            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, oRs, Sql)

            Sql = String.Empty

            Cod_Tipo_Empresa = oRs.Fields("NR_TIPO_EMPRESA").Value

            oRs.Close()
            oRs = Nothing
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' The branch settings are loaded into form fields. X_DANFE_PAI_RET becomes 0 or 1 for the
    ''' layout choice in Relatorio_Danfe, and X_DATA_HORA_SAIDA_NF becomes a Boolean. When no row
    ''' matches, all three keep their previous values.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Filial()
        Try
            Dim oRs As New Recordset
            Dim Sql As String = ""

            oRs.ActiveConnection = ConexaoBd.CnBanco
            oRs.CursorLocation = CursorLocationEnum.adUseClient

            Sql = "SELECT " &
            "DS_URL_ARMAZENAMENTO_XML, " &
            "X_DANFE_PAI_RET, " &
            "X_DATA_HORA_SAIDA_NF " &
            "FROM DBO.TBL_EMPRESAS_FILIAIS " &
            "WHERE CD_FILIAL = " & Variaveis.Codigo_Filial & " " &
            "AND CD_EMPRESA = " & Variaveis.Codigo_Empresa

            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, oRs, Sql)

            Sql = String.Empty

            If oRs.RecordCount > 0 Then
                If oRs.Fields("X_DANFE_PAI_RET").Value = False Then
                    X_Gera_Danfe_Paisagem_Retrato = 0
                Else
                    X_Gera_Danfe_Paisagem_Retrato = 1
                End If

                If oRs.Fields("X_DATA_HORA_SAIDA_NF").Value = False Then
                    X_Data_Hora_Saida_NF = False
                Else
                    X_Data_Hora_Saida_NF = True
                End If

                ' A NULL storage URL falls back to a fixed default address, so later use never
                ' sees DBNull.
                If Not IsDBNull(oRs.Fields("DS_URL_ARMAZENAMENTO_XML").Value) Then
                    Ds_URL_Armazena_XML = oRs.Fields("DS_URL_ARMAZENAMENTO_XML").Value
                Else
                    Ds_URL_Armazena_XML = "http://xml-storage.example/nArmazenaXML"
                End If
            End If

            oRs.Close()
            oRs = Nothing
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Ex)
        End Try
    End Sub

    ''' <summary>
    ''' The checks run from the most general to the most specific. Status and origin rules come
    ''' first, then the document type block, the Edit button state and the allowed number of days
    ''' since registration; any failure leaves the form unchanged.
    ''' </summary>
    Private Sub Alterar()
        Try
            If Not Me.IsPermitirAlterar Then
                Exit Sub
            End If

            If X_Bloquear_Edicao_Dados Then
                MsgBox("Tipo de Documento não Permite Edição de Dados!" & vbCrLf &
                       "Verifique as Configurações." & vbCrLf &
                       "[Menu / Faturamento / Cadastros / Tipo de Documento]", vbExclamation, My.Application.Info.Title)

                Exit Sub
            End If

            If Not btn_Editar.Enabled Then Exit Sub

            If Not Verifica_Dias_Alterar_Dados(Me, lbl_DtCadastro.Text) Then Exit Sub

            ' Linked purchase orders are checked only after the button state changes to edit mode
            ' (code 3).
            Controla_Botoes(3)
            VerificarOrdensCompraVinculadas(False)

            If txt_Codigo.Enabled Then txt_Codigo.Focus()

            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Ex)
        End Try
    End Sub

#Region "Verificação de Permissões de Alteração/Exclusão/Lançamento"
    ''' <summary>
    ''' Public, so other code can ask the same question; status checks run only when the shared
    ''' validations return no message.
    ''' </summary>
    Public Function IsPermitirAlterar() As Boolean
        Dim mensagem As String = Me.ValidacoesPermitirComum

        If String.IsNullOrWhiteSpace(mensagem) Then
            If Me._statusLancamento = Enums.Faturamento.EStatusLancamento.Faturado Then
                mensagem = "Faturada"
            ElseIf Me._statusLancamento = Enums.Faturamento.EStatusLancamento.Importado Then
                Dim origemLancamento As Integer? = Me.DocumentoOrigem
                ' The nullable comparison decides import cases. Origin 2 gives False, so the note
                ' stays editable. Any other origin gives True and blocks it as "Importada". No
                ' origin gives Nothing, which If treats as not true, so the note stays editable.
                If origemLancamento?.Equals(2) = False Then
                    mensagem = "Importada"
                End If
            End If
        End If

        ' The status text is handed to IsPermitirValido together with a template whose {0} slot
        ' takes it; an empty message means no status rule blocked the change.
        Return Me.IsPermitirValido("Não é possível Alterar uma Nota Fiscal '{0}'!", mensagem)
    End Function

    ''' <summary>
    ''' Invoicing checks only the shared validations; the invoiced and imported status rules used
    ''' for editing do not apply here.
    ''' </summary>
    Private Function IsPermitirFaturar() As Boolean
        Dim mensagem As String = Me.ValidacoesPermitirComum

        Return Me.IsPermitirValido("Não é possível Faturar uma Nota Fiscal '{0}'!", mensagem)
    End Function

#End Region

End Class
