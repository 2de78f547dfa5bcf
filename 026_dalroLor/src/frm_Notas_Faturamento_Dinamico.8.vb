' Transmits one billing invoice, identified by its launch code and document number, and shows the
' outcome on the grid row passed in. When the series is not an NFS-e series, the code either
' builds, signs, validates and sends an NF-e XML, or, when the series' Sintegra code is 62,
' builds, signs and validates an NFCom XML. For NFS-e it takes one of three paths: an API
' integration service, an in-process NFSE component, or a component that writes RPS XML, checks it
' against XSD files under the application folder, sends it and then polls for the result. The
' paths share form state such as the cached certificate name Ds_Nome_Certificado and the stop flag
' X_Parar_Emissao, and they read results back from TBL_NOTAS_FATURAMENTO after each remote call.
' Failures paint the row LightCoral and store the collected messages in DS_ERRO_VALIDACAO through
' RegistrarFalhaValidacao or the closing block; successes paint it PaleGreen and set X_TRANSMITIR.
Imports System.Reflection
Imports ADODB
Imports Mivorio.Empresarial.DBO
Imports System.Xml
Imports System.IO
Imports System.Text
Imports Mivorio.Empresarial.Entities.Faturamento.NotaFiscal
Imports jalneMex
Imports Mivorio.Empresarial.Enumerador
Imports Mivorio.Empresarial.Entities.Administrativo.Produto
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports System.Math
Imports System.Net.Mail
Imports System.Windows.Forms.DataVisualization.Charting
Imports MRG.Controls.UI
Imports System.Threading
Imports dalroLor_DDA
Imports System.Net.Mime.MediaTypeNames
Imports NfeRetRecepcao
Imports Mivorio.Empresarial.Entities.Transferencia
Imports nMivorio.ServicosBancarios.ServicosBancarios
Imports System.Security.Cryptography.X509Certificates
Imports Mivorio.Empresarial.Entities.Financeiro
Imports Mivorio.Empresarial.UI.Impressao.Faturamento
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Entities.Administrativo.Cidade
Imports Mivorio.Empresarial.Repositorio
Imports System.Security.Cryptography
Imports Mivorio.Empresarial.Utilitarios.Constantes
Imports Mivorio.Empresarial.IntegracaoTalroLix
Imports Mivorio.Empresarial.Entities.Administrativo.Cliente
Imports Mivorio.Empresarial.Resources
Imports Mivorio.Empresarial.Entities.Integracao.ConfiguracaoIntegracao
Imports Mivorio.Empresarial.Entities.Faturamento
Imports calviFen.IntegracaoContabil.Entities.ModuloImportar
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.IntegracaoNps
Imports Mivorio.Empresarial.Entities.Integracao.EDoc
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos.Utils
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class.Retorno
Imports Mivorio.Empresarial.IntegracaoDUIMP
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos.NFCom
Imports Mivorio.Empresarial.Negocios.Faturamento.NFCom
Imports Mivorio.Empresarial.IntegracaoDeskManager.Modelos

Partial Public Class frm_Notas_Faturamento_Dinamico
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only on the NF-e path when the stored return status is "100", or on an NFS-e
    ''' path when no error message was collected. Every other outcome returns False, including a
    ''' caught exception. On a normal return, listaErros is replaced with the responses collected
    ''' from EnviarEDoc, not with the error text; the error text goes to the grid row instead.
    ''' linhaGrid must be a row that has the cells NR_CHAVE_NFE, CD_STATUS_NFE_RETORNO,
    ''' X_TRANSMITIR, DS_ESPECIE_NF, DS_ERRO_VALIDACAO and BTN_VISUALIZAR_FALHA_VALIDACAO.
    ''' </summary>
    Public Function Gera_NFe(Nr_Documento As String,
                             Cod_Lancamento_NF As String,
                             ByVal X_Retransmissao As Boolean,
                             ByRef listaErros As StringBuilder,
                             ByRef linhaGrid As DataGridViewRow) As Boolean
        ' Any exception from the branches below ends in the Catch block, which reports it through
        ' Trata_Erros and returns False. This includes the Throw used after a failed NFS-e XML
        ' save.
        Try
            ' retornosEDoc gathers e-document integration responses for the caller. mensagensErro
            ' gathers validation and transmission errors, and whether it is empty at the end
            ' decides the NFS-e result and the row's failure label.
            Dim retornosEDoc As StringBuilder = New StringBuilder()
            Dim mensagensErro As StringBuilder = New StringBuilder()

            ' X_Serie_NFSE is form state set outside this method. False selects the
            ' product-invoice paths (NF-e or NFCom), True selects the NFS-e paths.
            If X_Serie_NFSE = False Then
                Dim oBj_Nfe As New nfe
                Dim Chave As String
                Chave = ""

                ' The query returns bit 1 only when the active series row for this series, filial
                ' and company has CD_SINTEGRA 62; that value routes the invoice to the NFCom
                ' branch. A non-numeric series text skips the query, and FirstOrDefault on no row
                ' leaves False, so both cases fall to the NF-e branch.
                Dim X_Sintegra_NFCe As Boolean = False
                If IsNumeric(txt_SerieNF.Text) Then
                    X_Sintegra_NFCe = _contexto.ExecutarComando(Of Boolean)($"Select Case When CD_SINTEGRA = 62 Then CAST(1 As BIT) Else CAST(0 As BIT) End As t1 FROM TBL_EMPRESAS_FILIAIS_SERIE_NOTAS WHERE CD_SERIE = {txt_SerieNF.Text} And CD_FILIAL = {txt_Filial.Text} And CD_EMPRESA = {Codigo_Empresa} And X_ATIVO = 1").FirstOrDefault()
                End If

                ' The result is nullable. A Nothing result makes the comparison Nothing, which
                ' VB's If treats as not true, so the local certificate lookup runs only when
                ' central certificates are explicitly off.
                Dim usarCentralNFS As Boolean? = CentralCertificadosServico.ObterUsoCentralCertificados()
                If usarCentralNFS = False Then
                    ' The certificate name is cached in the form field. The lookup runs only while
                    ' it is blank, and if it is still blank afterwards the method returns False
                    ' without colouring the row or adding a message.
                    If Trim(Ds_Nome_Certificado) = "" Then
                        Ds_Nome_Certificado = oBj_Nfe.Busca_Nome_X509()

                        If (Trim(Ds_Nome_Certificado) = "") Then
                            Return False
                        End If

                    End If
                End If

                ' NF-e branch. The NFCom branch in the Else uses the same nfe object only for the
                ' key, signing and validation helpers.
                If X_Sintegra_NFCe = False Then
                    ' A non-numeric document number means the launch was not invoiced yet. This
                    ' block then builds, signs and validates the XML in the Validacao folder as a
                    ' check only, and the guard that follows always rejects the launch afterwards.
                    If Not IsNumeric(Nr_Documento) Then
                        oBj_Nfe.CriaXmlNfeFaturamento(Chave, Cod_Lancamento_NF)

                        ' A non-empty result from Assinar is treated as a successful signature.
                        ' Schema validation runs only in that case, against the signed file named
                        ' from the access key.
                        If Not oBj_Nfe.Assinar(Chave, "0", Ds_Nome_Certificado, "Validacao") = "" Then
                            If oBj_Nfe.ValidaXml(My.Application.Info.DirectoryPath &
                               "\NFe\Validacao\" & Chave & "-nfe_sign.xml",
                               oBj_Nfe.GetSchemaNFe("nfe"), 6) = False Then
                                ' A schema failure marks the row, copies the validator's Erros
                                ' text into the row and stops before anything is stored or sent.
                                linhaGrid.DefaultCellStyle.BackColor = Color.LightCoral
                                mensagensErro.AppendLine(oBj_Nfe.Erros.ToString)
                                Cursor = Cursors.Default
                                RegistrarFalhaValidacao(linhaGrid, mensagensErro)
                                Return False
                            End If
                        End If

                        ' The Validacao copy is stored in the database whether or not signing
                        ' produced output, because this call sits outside the signing check.
                        oBj_Nfe.Grava_XML_DataBase(Cod_Lancamento_NF, Chave, My.Application.Info.DirectoryPath &
                                                           "\NFe\Validacao\" & Chave & "-nfe_sign.xml", 6)
                    End If

                    ' Guard for both passes: an invoice without a numeric document number is
                    ' refused with a message and a red row. Because of this guard, Nr_Documento is
                    ' numeric in the SQL built further on.
                    If Not IsNumeric(Nr_Documento) Then
                        MsgBox("Lançamento [ " & Cod_Lancamento_NF & " ]  ainda não foi Faturado. Processo não pode ser Realizado.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        linhaGrid.DefaultCellStyle.BackColor = Color.LightCoral
                        Return False
                    End If

                    Cursor = Cursors.WaitCursor

                    ' The form name is recorded in the shared frm_Chamou field before the XML is
                    ' rebuilt for transmission.
                    frm_Chamou = Me.Name

                    ' The XML is built again, and this time it is signed into the Assinadas
                    ' folder, which is the file that is sent and stored.
                    oBj_Nfe.CriaXmlNfeFaturamento(Chave, Cod_Lancamento_NF)

                    If Not oBj_Nfe.Assinar(Chave, "0", Ds_Nome_Certificado, "Assinadas") = "" Then

                        ' The access key is written to the invoice before GravarMD5 runs, so the
                        ' tracking hash covers the new key. Every write to TBL_NOTAS_FATURAMENTO
                        ' in this method is followed by GravarMD5 in the same way.
                        CnBanco.Execute("UPDATE TBL_NOTAS_FATURAMENTO Set NR_CHAVE_NFE = '" & Chave & "' WHERE CD_LANCAMENTO = " & Cod_Lancamento_NF)
                        GravarMD5($"CD_LANCAMENTO = {Cod_Lancamento_NF}", "TBL_NOTAS_FATURAMENTO")

                        ' Sends the signed XML to the endpoint that WS_Endereco returns for
                        ' "NfeAutorizacao", then stores the Assinadas copy of the XML in the
                        ' database.
                        oBj_Nfe.WS_EnviarNFE_3_10(Ds_Nome_Certificado, oBj_Nfe.WS_Endereco("NfeAutorizacao"), Chave, 6)
                        oBj_Nfe.Grava_XML_DataBase(Cod_Lancamento_NF, Chave, My.Application.Info.DirectoryPath &
                                                           "\NFe\Assinadas\" & Chave & "-nfe_sign.xml", 6)

                    Else

                        ' A signing failure only records a message. The history insert and status
                        ' read below still run, and the stored status then decides the row colour.
                        mensagensErro.AppendLine("Ao assinar o documento - Tipo de provedor inválido especificado.")

                    End If

                    Codigo_Pesquisado = Cod_Lancamento_NF
                    ' Writes a history row with origin 1 for this user. The key is cut to its
                    ' first 44 characters with Mid, and the document number goes in unquoted
                    ' because the earlier guard made it numeric.
                    CnBanco.Execute("INSERT INTO DBO.TBL_NFE_HISTORICOS (CD_ORIGEM, CD_USUARIO, NR_CHAVE_NFE, NR_DOCUMENTO) VALUES (1, " & Codigo_Usuario & ", '" & Mid(Chave, 1, 44) & "', " & Nr_Documento & ")")
                    ' The outcome is taken from CD_STATUS_NFE_RETORNO as stored in the database
                    ' after sending, not from a return value of the send call. The same status,
                    ' together with the invoice's series, is passed to
                    ' Atualiza_Chave_Lancamento_Serie.
                    Dim X_Status_NFE As String = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "CD_STATUS_NFE_RETORNO", "TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " & Cod_Lancamento_NF)
                    Atualiza_Chave_Lancamento_Serie(Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "CD_SERIE_NF", "TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " & Cod_Lancamento_NF), Nr_Documento, Chave, X_Status_NFE)

                    Cursor = Cursors.Default

                    ' Only the exact text "100" counts as success here. Any other stored value,
                    ' including an empty one, goes to the red-row branch.
                    If X_Status_NFE = "100" Then
                        ' When X_WebService is on, the authorized launch is also passed to
                        ' LctoFisSai_Faturamento. A non-numeric launch code returns False at this
                        ' point, even though the note was already authorized and the row was not
                        ' yet marked.
                        If X_WebService = True Then
                            If Not IsNumeric(Cod_Lancamento_NF) Then
                                Return False
                            End If
                            Dim cAplicativo As New Mivorio_Tributario
                            Dim cConexao As New Conexao
                            cConexao.CnBanco_Principal = ConexaoBd.CnBanco
                            cConexao.CnBanco_Log_Principal = ConexaoBd.CnBanco_Log
                            cConexao.X_Database_Log_Principal = X_Database_Log
                            Call Get_Exportacao_Arquivos("frm_Integracao_WS_Mivorio_Tributario", False)
                            cAplicativo.LctoFisSai_Faturamento(Cod_Lancamento_NF, True, True)
                        End If
                        ' Success marking: the row turns PaleGreen and X_TRANSMITIR is set to
                        ' True.
                        linhaGrid.DefaultCellStyle.BackColor = Color.PaleGreen
                        linhaGrid.Cells!X_TRANSMITIR.Value = True

                        ' On retransmission, the DANFE print offer depends on the row's own
                        ' CD_STATUS_NFE_RETORNO cell, not on the X_Status_NFE value read above.
                        ' The print uses the key from the NR_CHAVE_NFE cell, or an empty key when
                        ' that cell is DBNull.
                        If X_Retransmissao Then

                            Dim senf As String = ""

                            If Not IsDBNull(linhaGrid.Cells!NR_CHAVE_NFE.Value) Then senf = linhaGrid.Cells!NR_CHAVE_NFE.Value

                            If linhaGrid.Cells!CD_STATUS_NFE_RETORNO.Value = 100 Then
                                If MsgBox("Deseja Imprimir a Danfe?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                    Relatorio_Danfe(senf, linhaGrid.Cells!NR_DOCUMENTO.Value, linhaGrid.Cells!CD_LANCAMENTO.Value)
                                End If
                            End If
                        End If

                        ' E-document integration runs only when dadosIntegracao exists and
                        ' integrarAutomaticamente is True. The ?. operator gives Nothing when
                        ' there is no data, and If treats Nothing as not true.
                        Dim cdCliente As Integer = retornarValorConsulta(Of Integer)($"SELECT CD_CLIENTE FROM TBL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = {Cod_Lancamento_NF}", 0)
                        If dadosIntegracao?.integrarAutomaticamente Then
                            retornosEDoc.AppendLine(EnviarEDoc(Cod_Lancamento_NF, cdCliente))
                        End If
                        listaErros = retornosEDoc
                        Return True
                    Else
                        If X_Retransmissao Then

                            Dim senf As String = ""

                            If Trim(senf) = "" Then

                                senf = "CD_LANCAMENTO = " & linhaGrid.Cells!CD_LANCAMENTO.Value

                            Else

                                senf = senf & " OR CD_LANCAMENTO = " & linhaGrid.Cells!CD_LANCAMENTO.Value

                            End If

                            If Trim(senf) <> "" Then

                                senf = "(" & senf & ")"

                            Else

                                Return False

                            End If

                        End If
                        ' Failure marking for any status other than "100". The row turns red and
                        ' is deselected, and the method then reaches the closing block, which
                        ' returns False.
                        linhaGrid.DefaultCellStyle.BackColor = Color.LightCoral
                        linhaGrid.Selected = False
                    End If
                Else
                    ' NFCom branch. The service is created with the current company and filial
                    ' codes and is used only to generate the XML.
                    Dim oBj_NFCom As NFComunicacaoServico = New NFComunicacaoServico(CInt(Codigo_Empresa),
                                                                                     CInt(Codigo_Filial))

                    Dim Digito As String = ""
                    Dim C_Numerico As String = ""

                    ' When the invoice already has a stored key, the key is reused. Its 44th
                    ' character becomes the check digit, and a numeric code is derived from the
                    ' launch code with a length of 8 through ObterNumeroCriptografado.
                    Dim chaveNFCom As String = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "NR_CHAVE_NFE", "TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " & Cod_Lancamento_NF)

                    If chaveNFCom <> "" Then chaveNFCom = chaveNFCom : Digito = Mid(chaveNFCom, 44, 1) : C_Numerico = ObterNumeroCriptografado(Cod_Lancamento_NF, 8)

                    ' With no stored key, a new one is composed. In this case Digito and
                    ' C_Numerico are still empty when they are passed to ChaveAcesso_NFE_3_10.
                    If chaveNFCom = "" Then

                        Dim Nr_Serie_Nota As String = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "NR_SERIE_DANFE", "TBL_EMPRESAS_FILIAIS_SERIE_NOTAS", "CD_SERIE = " & CLng(txt_SerieNF.Text))

                        Dim NrCnpj As String = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "NR_CPFCNPJ", "TBL_ENTIDADES", "CD_ENTIDADE = ( SELECT CD_ENTIDADE FROM TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & CLng(txt_Filial.Text) & ")")

                        ' Key parts, in order: the UF code from the status bar UF, the last two
                        ' digits of the emission year (Mid of the four-digit year from position
                        ' 3), the emission month, the filial CNPJ with dots, dashes and slashes
                        ' removed, the literal "62", the series padded to three digits (for
                        ' example series 7 becomes "007"), the document number, 1, and then the
                        ' check digit, numeric code and launch code.
                        chaveNFCom = oBj_Nfe.ChaveAcesso_NFE_3_10(oBj_Nfe.UF_N(frm_Principal.st_UF.Text),
                                                     Mid(Year(linhaGrid.Cells!DT_EMISSAO.Value), 3, 2),
                                                     Month(linhaGrid.Cells!DT_EMISSAO.Value),
                                                     NrCnpj.ToString.Replace(".", "").Replace("-", "").Replace("/", ""),
                                                     "62",
                                                     Format(CDbl(Nr_Serie_Nota), "000"),
                                                     Nr_Documento,
                                                     1, Digito, C_Numerico, Cod_Lancamento_NF)
                    End If

                    ' The timestamp joins the server date-time returned by
                    ' Busca_DataHora_Servidor(3) with the local UTC offset, which the "zzz" format
                    ' gives in a form such as "-03:00".
                    Dim dataHoraTrasnmissao = $"{Busca_DataHora_Servidor(3)}{Now.ToString("zzz")}"
                    oBj_NFCom.GerarXmlNFCom(chaveNFCom, Cod_Lancamento_NF, "Envio", oBj_Nfe.Ambiente_NFE(), dataHoraTrasnmissao)

                    ' Chave takes the NFCom key so that signing and the file path below use it.
                    ' Signing is called with "8", while the NF-e branch uses "0".
                    Chave = chaveNFCom

                    ' Validation runs only after a non-empty signing result, and checks the file
                    ' "NFCom<key>-nfe_sign.xml" under NFCom\Assinadas against the "nfcom" schema.
                    ' A failure paints the row and stores the message, and the branch then falls
                    ' through to the closing block.
                    If Not oBj_Nfe.Assinar(Chave, "8", Ds_Nome_Certificado, "Assinadas") = "" Then

                        If oBj_Nfe.ValidaXml(My.Application.Info.DirectoryPath &
                           "\NFCom\Assinadas\NFCom" & Chave & "-nfe_sign.xml",
                           oBj_Nfe.GetSchemaNFCom("nfcom"), 8) = False Then
                            Cursor.Current = Cursors.Default
                            linhaGrid.DefaultCellStyle.BackColor = Color.LightCoral
                            mensagensErro.AppendLine(oBj_Nfe.Erros.ToString)
                        End If

                    End If
                End If

            Else
                ' First NFS-e path: when an NFS-e configuration exists and its UtilizaApi is 1, 4
                ' or 5, a lot number is generated and NfseIntegracaoServico emits and queries in
                ' one call. Control then goes directly to the shared post-processing after the
                ' NFS-e branches.
                If (Not IsNothing(_configuracaoNfse)) AndAlso New List(Of Integer)() From {1, 4, 5}.Contains(_configuracaoNfse.UtilizaApi) Then
                    gerarNumeroLote(Cod_Lancamento_NF)
                    frm_Principal.st_Status.Text = "Aguarde... Transmitindo Nf."

                    Dim servico As NfseIntegracaoServico = New NfseIntegracaoServico(RepositorioBaseEmpresarial.ObterInstancia _
      , Codigo_Empresa, Codigo_Filial, ObterCertificado())
                    servico.EmitirComConsulta(Cod_Lancamento_NF)
                ElseIf integracaoPE = True Then
                    Loading_Inicia()
                    ' Second path: the note is loaded by launch code, and a lot number is
                    ' generated only when the current one is missing or zero. In VB, comparing a
                    ' String to Nothing is also true for an empty string, so "" counts as missing
                    ' as well.
                    Dim nf As NotaFiscal = New Mivorio.Empresarial.Repositorio.RepositorioBase().BuscarPorQueryGerador(Of NotaFiscal)(Convert.ToInt32(Cod_Lancamento_NF))
                    Dim numeroLote As String = nf.NumeroLote
                    If numeroLote = Nothing OrElse CDbl(numeroLote) = 0 Then
                        gerarNumeroLote(Cod_Lancamento_NF)
                    End If

                    ' The component is built from the certificate, the integer municipality code
                    ' from ObterCodigoMunicipio, the environment and the transmission
                    ' configuration for Ds_Software_NFSE.
                    Dim certificado As X509Certificate2 = ObterCertificado()
                    Dim cdRaisMunicipioInt As Integer = ObterCodigoMunicipio(cdRaisMunicipio)
                    Dim nfsee = New Mivorio.PequenasEmpresas.DocumentosEletronicos.NFSE(cdRaisMunicipioInt, certificado, ambiente, ObterNotaConfiguracao(cdRaisMunicipio, TipoServicoNfseEnum.Transmissao, Ds_Software_NFSE), True)

                    ' ObterNotaTransmitir returns Nothing when no RPS can be built. The method
                    ' then closes the loading display and returns False without adding an error
                    ' message to the row.
                    Dim RPS = ObterNotaTransmitir(Cod_Lancamento_NF, Ds_Software_NFSE, cdRaisMunicipioInt)

                    If (RPS Is Nothing) Then
                        Loading_Fim()
                        Return False
                    End If

                    Dim retorno As _NFSE.Resources.Class.NFSERetorno = nfsee.Transmitir(RPS)

                    ' Any returned message means the note was not authorized. The messages are
                    ' listed as "key - value" lines, and X_Parar_Emissao is set so the caller can
                    ' stop.
                    If (retorno.Mensagens.Count > 0) Then
                        linhaGrid.DefaultCellStyle.BackColor = Color.LightCoral
                        mensagensErro.AppendLine(String.Format("NFS-e não autorizada!{0}{1}", Environment.NewLine, String.Join(Environment.NewLine, (From d In retorno.Mensagens Select $"{d.Key} - {d.Value}"))))
                        X_Parar_Emissao = True
                        ' Exception to the stop: when a protocol came back, the municipality code
                        ' is 2408102 and the messages include key "E180", emission continues. In
                        ' every case the protocol and messages are stored through
                        ' GravarProtocoloNfse.
                        If (Not String.IsNullOrWhiteSpace(retorno.Protocolo)) AndAlso (cdRaisMunicipioInt = 2408102) AndAlso (retorno.Mensagens.ContainsKey("E180")) Then
                            X_Parar_Emissao = False
                        End If

                        GravarProtocoloNfse(cdRaisMunicipioInt, ToLong(Cod_Lancamento_NF), retorno.Protocolo, retorno.Mensagens)
                    Else
                        ' For municipality 4115200 the NFS-e number is read from the query XML,
                        ' and for all others from the transmission XML. The verification code
                        ' falls back to the query XML when the transmission XML has none.
                        Dim numero As String = ObterNumeroRetornoNfse(If(cdRaisMunicipioInt = 4115200, retorno.XmlConsulta, retorno.Xml))
                        Dim lote As String = ObterNumeroLote(retorno.Xml)
                        Dim verificacao As String = ObterCodigoVerificacao(retorno.Xml)
                        If String.IsNullOrEmpty(verificacao) Then
                            verificacao = ObterCodigoVerificacao(retorno.XmlConsulta)
                        End If
                        Dim data As String = ObterDataRps(retorno.Xml)
                        Dim link As String = ObterLinkNfse(retorno.Xml)

                        ' With no number yet, only the protocol is kept on the RPS, and a
                        ' follow-up query with ConsultarNFSe (passing 10) runs unless the filial's
                        ' RAIS code is 2408102.
                        If (String.IsNullOrWhiteSpace(numero)) Then
                            RPS.Protocolo = retorno.Protocolo
                            If New Mivorio.Empresarial.Repositorio.RepositorioBase().BuscarPorQuery(Of String)($"SELECT CD_RAIS_FILIAL FROM SEL_EMPRESAS_FILIAIS WHERE CD_EMPRESA = {Codigo_Empresa} AND CD_FILIAL = {Codigo_Filial}") <> "2408102" Then
                                ConsultarNFSe(Cod_Lancamento_NF, cdRaisMunicipio, ambiente, Ds_Software_NFSE, RPS, 10)
                            End If
                        Else
                            ' Stores the authorized result with status 4. The dates are placed
                            ' into the SQL through FormatStandardDateTime, and the text fields use
                            ' "?" placeholders.
                            Dim cmdNfse As New ADODB.Command
                            With cmdNfse
                                .ActiveConnection = CnBanco
                                .CommandType = ADODB.CommandTypeEnum.adCmdText
                                .CommandText = $"UPDATE DBO.TBL_NOTAS_FATURAMENTO SET
                            NR_LOTE_NFSE = ?,
                            NR_NUMERO_NFSE = ?,
                            NR_PROTOCOLO_NFSE = ?,
                            DT_PROTOCOLO_NFSE = {FormatStandardDateTime(data)},
                            DT_EMISSAO_NFSE = {FormatStandardDateTime(data)},
                            CD_STATUS_NFSE = 4,
                            DS_VERIFICACAO_NFSE = ?,
                            DS_LINK_IMPRESSAO_RPS_NFSE = ?
                            WHERE CD_LANCAMENTO = {Cod_Lancamento_NF}"
                                ' ADODB binds "?" placeholders by position, so these appends must
                                ' keep the order lote, numero, protocolo, verificacao, link. An
                                ' empty lot and a blank link are stored as NULL, while a missing
                                ' protocol or verification code is stored as an empty string.
                                .Parameters.Append(CriarParametroTextoNfse(cmdNfse, "lote", If(lote = "", Nothing, lote)))
                                .Parameters.Append(CriarParametroTextoNfse(cmdNfse, "numero", numero))
                                .Parameters.Append(CriarParametroTextoNfse(cmdNfse, "protocolo", If(retorno.Protocolo, "")))
                                .Parameters.Append(CriarParametroTextoNfse(cmdNfse, "verificacao", If(verificacao, "")))
                                .Parameters.Append(CriarParametroTextoNfse(cmdNfse, "link", If(String.IsNullOrWhiteSpace(link), Nothing, link)))
                                .Execute()
                            End With
                        End If
                        ' This runs after both the stored-number case and the query case. The
                        ' financial update, XML storage and MD5 therefore happen, and the row
                        ' turns green, even when no NFS-e number came back.
                        AtualizarFinanceiroNFSe(Cod_Lancamento_NF)
                        GravarXML(Cod_Lancamento_NF, retorno.Xml)
                        GravarMD5($"CD_LANCAMENTO = {Cod_Lancamento_NF}", "TBL_NOTAS_FATURAMENTO")
                        linhaGrid.DefaultCellStyle.BackColor = Color.PaleGreen
                        linhaGrid.Cells!X_TRANSMITIR.Value = True
                    End If
                    ' Any returned XML is also written to NFSe\Lotes, and the folder is created if
                    ' it is missing. The file is named rps_<provider CPF/CNPJ>_<RPS number>_.xml,
                    ' and the StreamWriter overwrites an existing file with the same name.
                    If (Not String.IsNullOrWhiteSpace(retorno.Xml)) Then
                        If (Not Directory.Exists(Path.Combine(My.Application.Info.DirectoryPath, "NFSe", "Lotes"))) Then
                            Directory.CreateDirectory(Path.Combine(My.Application.Info.DirectoryPath, "NFSe", "Lotes"))
                        End If
                        Using sw = New StreamWriter(Path.Combine(My.Application.Info.DirectoryPath, "NFSe", "Lotes", $"rps_{RPS.Prestador.CPFCNPJ}_{RPS.Numero}_.xml"))
                            sw.Write(retorno.Xml)
                        End Using
                    End If
                    Loading_Fim()
                Else

                    ' Third path: the form's and main window's context (user, period, UF,
                    ' connections, company, filial, proxy and UI controls) is copied into the
                    ' Conexao object that the nfse component is built from.
                    Dim cAplicativo As New jalneMex.Conexao

                    cAplicativo.X_Adiciona_Forma_Pagamento_Parcela_XML_NFSE_Principal = X_Adiciona_Forma_Pagamento_Parcela_XML_NFSE
                    cAplicativo.Ds_Usuario = frm_Principal.st_Usuario.Text
                    cAplicativo.Ds_Periodo = frm_Principal.st_Periodo.Text
                    cAplicativo.Ds_UF = frm_Principal.st_UF.Text
                    cAplicativo.st_Status_Principal = frm_Principal.st_Status
                    cAplicativo.Tag_Exportacao = ""
                    cAplicativo.frm_Pai_Principal = frm_Principal
                    cAplicativo.CnBanco_Principal = ConexaoBd.CnBanco
                    cAplicativo.CnBanco_Log_Principal = ConexaoBd.CnBanco_Log
                    cAplicativo.X_Database_Log_Principal = X_Database_Log
                    cAplicativo.Codigo_Empresa_Principal = Codigo_Empresa
                    cAplicativo.Codigo_Filial_Principal = Codigo_Filial
                    cAplicativo.Codigo_Usuario_Principal = Codigo_Usuario
                    cAplicativo.ErrorProvider_Principal = frm_Principal.ErrorProvider
                    cAplicativo.img_Menus_Principal = frm_Principal.img_Menus
                    cAplicativo.sta_Menu_Principal = frm_Principal.sta_Menu
                    cAplicativo.Proxy_Principal = Get_Proxy()

                    Dim oBj_NfSe As New jalneMex.nfse(cAplicativo)

                    oBj_NfSe.Nr_Documento = Nr_Documento
                    oBj_NfSe.Cod_Lancamento = Cod_Lancamento_NF

                    ' Configurar Identificação de Schema

                    Select Case Ds_Software_NFSE

                        ' These modules are not transmitted from this screen. The user is told to
                        ' use the RPS export menu, and the method returns False without marking
                        ' the row.
                        Case "NOTABLU", "IPM", "MODERNA", "CONAM"

                            MsgBox("NFS-e deve ser Gerada Através do [ Menu Arquivos / Exportar RPS NFS-e ] de Acordo com o Módulo NFS-e Configurado no Cadastro da Filial.!", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                            Return False

                        Case "PRÓPRIO DO MUNICÍPIO"

                            ' For the municipality's own system, the RAIS code decides what
                            ' happens: the listed municipalities continue, Joinville and
                            ' Florianópolis are sent to the export menu, and any other code is
                            ' refused.
                            Select Case oBj_NfSe.Cod_Rais_Municipio

                                Case "4209102" ' Joinville / SC

                                    MsgBox("NFS-e deve ser Gerada Através do [ Menu Arquivos / Exportar RPS NFS-e ] de Acordo com o Módulo NFS-e Configurado no Cadastro da Filial.!", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                                    Return False

                                ' This Case is empty on purpose: these codes leave the Select and
                                ' continue to transmission.
                                Case "4115200", "4108304", "5208707", "4318705", "2927408", "3136702", "1600600", "1600303", "3534708", "3534401", "3550308" ' Maringá / PR ~ Foz Iguaçu / PR ~ Goiânia / GO ~ São Leopoldo / RS ~ Salvador / BA ~ Juiz de Fora / MG ~ Santana / AP ~ Macapá / AP ~ Ourinhos / SP ~ Osasco / SP ~ São Paulo / SP

                                Case "4205407" ' Florianópolis / SC

                                    MsgBox("NFS-e deve ser Gerada Através do [ Menu Arquivos / Exportar RPS NFS-e ] de Acordo com o Módulo NFS-e Configurado no Cadastro da Filial.!", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                                    Return False

                                Case Else

                                    MsgBox("NFS-e não Disponível para o Município Atual.!", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                                    Return False

                            End Select

                    End Select

                    ' AGILI BLUE - CORE proceeds without a certificate name. For other modules a
                    ' blank name triggers the component's lookup, and a name that is still blank
                    ' returns False.
                    If (Not Ds_Software_NFSE.Equals("AGILI BLUE - CORE")) AndAlso (Trim(Ds_Nome_Certificado) = "") Then

                        Ds_Nome_Certificado = oBj_NfSe.Busca_Nome_X509

                        If (Trim(Ds_Nome_Certificado) = "") Then

                            Return False

                        End If

                    End If

                    oBj_NfSe.Ds_Nome_Certificado = Ds_Nome_Certificado

                    ' Called on the component before its web service settings are read.
                    oBj_NfSe.Ambiente_NFSE()

                    ' Obter Schema para Validação

                    frm_Principal.st_Status.Text = "Aguarde... Buscando Schema NFS-e."

                    ' DoEvents lets the status label repaint while the rest of this work runs on
                    ' the UI thread.
                    System.Windows.Forms.Application.DoEvents()

                    ' These variables start empty. The checks that follow treat them as filled by
                    ' WebService with the schema file name and the environment type.
                    Dim ds_Arquivo_Schema As String = ""
                    Dim tipoAmbiente As String = ""

                    ' uf recebe a pasta de schemas usada para validar e consultar a NFS-e
                    Dim uf As String = ""

                    ' Reads the settings for the "RecepcionarLoteRps" operation. A False result
                    ' returns without a message from this method.
                    If Not oBj_NfSe.WebService("RecepcionarLoteRps", ds_Arquivo_Schema, tipoAmbiente, True) Then

                        Return False

                    End If

                    ' A configured schema name is required. The module then picks the schema
                    ' subfolder in uf.
                    If Trim(ds_Arquivo_Schema) = "" Then

                        MsgBox("Arquivo de Schema XSD não Configurado para Envio de NFS-e.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                        Return False

                    Else

                        ' uf becomes the folder name under NFSe\Schemas, for example "GINFES"
                        ' gives "Ginfes" and "NOTA LEGAL" gives "NotaLegal". Modules outside this
                        ' list leave uf empty, so their schema path becomes
                        ' NFSe\Schemas\\<schema>.xsd.
                        Select Case Ds_Software_NFSE

                            Case "ABASE", "FLY-NOTA", "BOA-NOTA", "ISSINTEL", "FINTELISS", "AGILI", "AGILI BLUE - CORE", "GINFES", "ISSNET", "NOTACONTROL", "WEBISS", "DUETO", "DSFNET", "GOVBR", "MODERNA", "PUBLICA", "EQUIPLANO", "SIMPLISS",
                             "DBSELLER", "SIGISS", "NOTA LEGAL", "INFISC", "PRÓPRIO DO MUNICÍPIO"

                                Select Case Ds_Software_NFSE

                                    Case "ABASE"
                                        uf = "ABASE"
                                    Case "FLY-NOTA"
                                        uf = "FlyNota"
                                    Case "BOA-NOTA"
                                        uf = "BoaNota"
                                    Case "ISSINTEL"
                                        uf = "IssIntel"
                                    Case "FINTELISS"
                                        uf = "FIntelISS"
                                    Case "AGILI"
                                        uf = "Agili"
                                    Case "AGILI BLUE - CORE"
                                        uf = "AGILI BLUE - CORE"
                                    Case "GINFES"
                                        uf = "Ginfes"
                                    Case "ISSNET"
                                        uf = "IssNet"
                                    Case "NOTACONTROL"
                                        uf = "NotaControl"
                                    Case "WEBISS"
                                        uf = "WebIss"
                                    Case "DUETO"
                                        uf = "DUETO"
                                    Case "DSFNET"
                                        uf = "DSFNET"
                                    Case "GOVBR"
                                        uf = "GOVBR"
                                    Case "MODERNA"
                                        uf = "MODERNA"
                                    Case "PUBLICA"
                                        uf = "PUBLICA"
                                    Case "EQUIPLANO"
                                        uf = "EQUIPLANO"
                                    Case "SIMPLISS"
                                        uf = "SIMPLISS"
                                    Case "DBSELLER"
                                        uf = "DBSELLER"
                                    Case "SIGISS"
                                        uf = "SIGISS"
                                    Case "NOTA LEGAL"
                                        uf = "NotaLegal"
                                    Case "INFISC"
                                        uf = "INFISC"
                                    Case "PRÓPRIO DO MUNICÍPIO"

                                        ' For the municipality's own system, the RAIS code picks
                                        ' the folder. Joinville and Florianópolis never get here
                                        ' because they were refused earlier.
                                        Select Case oBj_NfSe.Cod_Rais_Municipio

                                            Case "4115200"
                                                uf = "Maringa_PR"
                                            Case "4108304"
                                                uf = "Foz_Iguacu_PR"
                                            Case "4318705"
                                                uf = "Sao_Leopoldo_PR"
                                            Case "2927408"
                                                uf = "Salvador_BA"
                                            Case "3136702"
                                                uf = "Juiz_Fora_MG"
                                            Case "5208707"
                                                uf = "Goiania_GO"
                                            Case "1600600"
                                                uf = "Santana_AP"
                                            Case "1600303"
                                                uf = "Macapa_AP"
                                            Case "3534708"
                                                uf = "Ourinhos_SP"
                                            Case "3534401"
                                                uf = "Osasco_SP"
                                            Case "3550308"
                                                uf = "Sao_Paulo_SP"

                                        End Select

                                End Select

                        End Select

                    End If

                    ' Montar XML NFSe/RPS

                    frm_Principal.st_Status.Text = "Aguarde... Buscando CNPJ Empresa."

                    System.Windows.Forms.Application.DoEvents()

                    ' The filial CNPJ, with punctuation removed, is used in the RPS file names and
                    ' in the send and sign calls.
                    Dim nr_Cnpj_Empresa As String = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "NR_CPFCNPJ", "SEL_EMPRESAS_FILIAIS", "CD_FILIAL = " & Codigo_Filial)

                    nr_Cnpj_Empresa = Replace(nr_Cnpj_Empresa, ".", "")
                    nr_Cnpj_Empresa = Replace(nr_Cnpj_Empresa, "/", "")
                    nr_Cnpj_Empresa = Replace(nr_Cnpj_Empresa, "-", "")

                    ' These modules skip the check that the schema file exists. All others need
                    ' NFSe\Schemas\<uf>\<schema>.xsd on disk or the method returns False.
                    Select Case Ds_Software_NFSE

                        Case "CONSIST e.ISS", "E-TRANSPARENCIA", "IPM WS", "ISS ONLINE", "GOVERNA", "MGM"

                        Case Else

                            If Not File.Exists(My.Application.Info.DirectoryPath &
                               "\NFSe\Schemas\" & uf & "\" & ds_Arquivo_Schema & ".xsd") Then

                                MsgBox("Arquivo de Schema XSD não Existe para Envio de NFS-e.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                                Return False

                            End If

                    End Select

                    ' A module that is "NÃO CONFIGURADO" or blank after Trim is refused here. Any
                    ' other module gets a new lot number.
                    Select Case Ds_Software_NFSE.Trim()

                        Case "NÃO CONFIGURADO"

                            MsgBox("Módulo de Recepção da NFS-e não Configurado no Cadastro da Filial!", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                            Return False

                        Case ""

                            MsgBox("Módulo de Recepção da NFS-e não Configurado no Cadastro da Filial!", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                            Return False

                        Case Else

                            Dim oDs_Recordset As New ADODB.Recordset

                            Dim Ds_Sql As String = ""

                            With oDs_Recordset
                                .ActiveConnection = ConexaoBd.CnBanco
                                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                            End With

                            ' The next lot number is the series' NR_LOTE_NFSE plus one, with NULL
                            ' read as 0. For example, 41 stored becomes 42 on both the invoice and
                            ' the series. The read and the two updates are separate statements.
                            Ds_Sql = "SELECT ISNULL(NR_LOTE_NFSE,0) AS NR_LOTE_NFSE FROM DBO.TBL_EMPRESAS_FILIAIS_SERIE_NOTAS WHERE (CD_SERIE = " & CLng(txt_SerieNF.Text) & ") AND (CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & Codigo_Filial & ")"

                            Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, oDs_Recordset, Ds_Sql)

                            Ds_Sql = ""

                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_LOTE_NFSE = " & oDs_Recordset.Fields("NR_LOTE_NFSE").Value + 1 & " WHERE (CD_LANCAMENTO = " & Cod_Lancamento_NF & ")")

                            CnBanco.Execute("UPDATE DBO.TBL_EMPRESAS_FILIAIS_SERIE_NOTAS SET NR_LOTE_NFSE = " & oDs_Recordset.Fields("NR_LOTE_NFSE").Value + 1 & " WHERE (CD_SERIE = " & CLng(txt_SerieNF.Text) & ") AND (CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & Codigo_Filial & ")")

                            ' Grava Rastreabilidade dos Dados

                            GravarMD5($"CD_LANCAMENTO = {Cod_Lancamento_NF}", "TBL_NOTAS_FATURAMENTO")

                            oDs_Recordset.Close()
                            oDs_Recordset = Nothing

                    End Select

                    Select Case Ds_Software_NFSE

                        Case "MGM"

                        Case Else

                            oBj_NfSe.XML_RPS(Cod_Lancamento_NF, Nr_Documento, Ds_Software_NFSE, nr_Cnpj_Empresa, , oBj_NfSe.Cod_Rais_Municipio)

                            Select Case Ds_Software_NFSE

                                ' SIMPLISS validates the generated, unsigned file with mode 0 and
                                ' is not signed here. A failure marks the row and returns False.
                                Case "SIMPLISS"

                                    If Not oBj_NfSe.ValidaXml(My.Application.Info.DirectoryPath & "\NFSe\Geradas\rps_" & nr_Cnpj_Empresa & "_" & Nr_Documento & "_.xml",
                                        My.Application.Info.DirectoryPath & "\NFSe\Schemas\" & uf & "\" & ds_Arquivo_Schema & ".xsd", Ds_Software_NFSE, 0) Then

                                        linhaGrid.DefaultCellStyle.BackColor = Color.LightCoral
                                        mensagensErro.AppendLine(oBj_NfSe.Erros)
                                        RegistrarFalhaValidacao(linhaGrid, mensagensErro)

                                        Return False

                                    End If

                                ' ISS ONLINE stores the unsigned XML without signing. IPM WS does
                                ' the same and also stores NFSe\Retorno_WS.html.
                                Case "ISS ONLINE"
                                    oBj_NfSe.Grava_XML_DataBase(Cod_Lancamento_NF, Nr_Documento,
                                                          My.Application.Info.DirectoryPath & "\NFSe\Geradas\rps_" & nr_Cnpj_Empresa & "_" & Nr_Documento & "_.xml")
                                    Exit Select
                                Case "IPM WS"
                                    oBj_NfSe.Grava_XML_DataBase(Cod_Lancamento_NF, Nr_Documento,
                                                          My.Application.Info.DirectoryPath & "\NFSe\Geradas\rps_" & nr_Cnpj_Empresa & "_" & Nr_Documento & "_.xml")
                                    oBj_NfSe.Grava_HTML_DataBase(Cod_Lancamento_NF, Nr_Documento,
                                                           My.Application.Info.DirectoryPath & "\NFSe\Retorno_WS.html")

                                ' The remaining modules sign the RPS into NFSe\Assinadas, store
                                ' that file and then validate it with mode 1. When signing returns
                                ' empty, storage and validation are both skipped and the flow goes
                                ' on to sending.
                                Case Else

                                    ' Assinar XML RPS / NFSe

                                    If Not oBj_NfSe.Assinar_XML(Nr_Documento,
                                                                My.Application.Info.DirectoryPath & "\NFSe\Geradas\rps_" & nr_Cnpj_Empresa & "_" & Nr_Documento & "_.xml",
                                                                Ds_Nome_Certificado, "Assinadas", "Id", , nr_Cnpj_Empresa) = "" Then

                                        Try

                                            oBj_NfSe.Grava_XML_DataBase(Cod_Lancamento_NF, Nr_Documento,
                                                           My.Application.Info.DirectoryPath & "\NFSe\Assinadas\rps_" & nr_Cnpj_Empresa & "_" & Nr_Documento & "_.xml")

                                            If Not oBj_NfSe.ValidaXml(My.Application.Info.DirectoryPath & "\NFSe\Assinadas\rps_" & nr_Cnpj_Empresa & "_" & Nr_Documento & "_.xml",
                                                                      My.Application.Info.DirectoryPath & "\NFSe\Schemas\" & uf & "\" & ds_Arquivo_Schema & ".xsd", Ds_Software_NFSE, 1) Then

                                                linhaGrid.DefaultCellStyle.BackColor = Color.LightCoral
                                                mensagensErro.AppendLine(oBj_NfSe.Erros)
                                                RegistrarFalhaValidacao(linhaGrid, mensagensErro)
                                                Return False

                                            End If

                                        Catch ex As Exception

                                            ' A storage or validation exception is shown to the
                                            ' user and then rethrown, which ends the method
                                            ' through the outer Catch.
                                            MsgBox("Ocorreu um problema ao salvar o xml na base de dados.", MsgBoxStyle.Information, "Atenção")
                                            Throw

                                        End Try

                                    End If

                                    Exit Select

                            End Select

                    End Select

                    ' Enviar para o WebService do Município

                    If Not oBj_NfSe.WS_Enviar(Ds_Nome_Certificado, Ds_Software_NFSE, Nr_Documento, tipoAmbiente, nr_Cnpj_Empresa, 1) Then
                        ' A failed send closes the loading display and returns False. The errors
                        ' the component collected after a send are handled next.
                        Loading_Fim()
                        Return False

                    End If

                    ' Errors after sending end the attempt. Only IPM WS also raises the stop flag
                    ' in this case.
                    If Not String.IsNullOrEmpty(oBj_NfSe.Erros) Then
                        linhaGrid.DefaultCellStyle.BackColor = Color.LightCoral
                        mensagensErro.AppendLine(oBj_NfSe.Erros)
                        Cursor = Cursors.Default
                        Loading_Fim()
                        If Ds_Software_NFSE = "IPM WS" Then
                            X_Parar_Emissao = True
                        End If
                        Return False

                    Else

                        Codigo_Pesquisado = Cod_Lancamento_NF

                        ' Consultar Lote XML Retorno NFSe

                        Dim X_Esta_Transmitindo As Boolean = True

                        ' The follow-up query depends on the module. Only the long list below
                        ' re-reads schemas and validates the query XML; INFISC, BOA-NOTA, ISS
                        ' ONLINE and MGM call their queries directly.
                        Select Case Ds_Software_NFSE

                            Case "INFISC"

                                oBj_NfSe.XML_Consulta_NFSE_Situacao(Cod_Lancamento_NF, Nr_Documento, Ds_Software_NFSE)

                                oBj_NfSe.WS_Consulta_Situacao(Ds_Nome_Certificado, Ds_Software_NFSE, Nr_Documento, tipoAmbiente, 0)

                            Case "BOA-NOTA"
                                ConsultarNfseBoaNota(Nr_Documento, Cod_Lancamento_NF, oBj_NfSe, tipoAmbiente)
                            Case "ISS ONLINE"

                                ' ISS ONLINE waits 30 seconds on the UI thread before building and
                                ' sending the lot query.
                                System.Threading.Thread.Sleep(30000)

                                oBj_NfSe.XML_Consulta_NFSE_Lote(Cod_Lancamento_NF, Nr_Documento, Ds_Software_NFSE)

                                oBj_NfSe.WS_Consulta_Lote(Ds_Nome_Certificado, Ds_Software_NFSE, Nr_Documento, tipoAmbiente)

                            Case "SIGISS", "ABASE", "FLY-NOTA", "ISSINTEL", "FINTELISS", "AGILI", "AGILI BLUE - CORE", "WEBISS", "DUETO", "GINFES",
                                 "ISSNET", "DSFNET", "GOVBR", "MODERNA", "PUBLICA", "EQUIPLANO", "SIMPLISS", "DBSELLER", "PRÓPRIO DO MUNICÍPIO"

                                ' Obter Schema para Consulta Lote NFSe

                                If Not oBj_NfSe.WebService("ConsultarSituacaoLoteRps", ds_Arquivo_Schema, tipoAmbiente, True) Then

                                    ' Settings for the "ConsultarSituacaoLoteRps" operation
                                    ' overwrite ds_Arquivo_Schema, and the schema file must exist
                                    ' in the same uf folder.
                                    Return False

                                End If

                                If Trim(ds_Arquivo_Schema) = "" Then

                                    MsgBox("Arquivo de Schema XSD para Consulta NFS-e não Configurado.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                                    Return False

                                Else

                                    If Not File.Exists(My.Application.Info.DirectoryPath &
                                           "\NFSe\Schemas\" & uf & "\" & ds_Arquivo_Schema & ".xsd") Then

                                        MsgBox("Arquivo de Schema XSD para Consulta NFS-e não Existe.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                                        Return False

                                    End If

                                End If

                                ' Consultar Lote XML Retorno NFSe

                                Select Case Ds_Software_NFSE

                                    Case "PRÓPRIO DO MUNICÍPIO"

                                        Select Case oBj_NfSe.Cod_Rais_Municipio

                                            ' Ourinhos, Santana and Osasco skip all polling. With
                                            ' X_Esta_Transmitindo False, the final status read and
                                            ' the row marking below are skipped as well.
                                            Case "3534708", "1600600", "3534401" 'Ourinhos, Santana e Osasco

                                                X_Esta_Transmitindo = False

                                        End Select

                                End Select

                                ' Waits before querying, blocking the UI thread: 50 seconds for
                                ' ISSNET, 40 for GINFES and WEBISS, 10 for SIGISS, none for São
                                ' Paulo and 30 for the rest.
                                If X_Esta_Transmitindo = True Then

                                    Loading_Inicia()

                                    Select Case Ds_Software_NFSE

                                        Case "DSFNET"

                                            System.Threading.Thread.Sleep(30000)

                                        Case "GOVBR"

                                            System.Threading.Thread.Sleep(30000)

                                        Case "MODERNA"

                                            System.Threading.Thread.Sleep(30000)

                                        Case "GINFES"

                                            System.Threading.Thread.Sleep(40000)

                                        Case "WEBISS"

                                            System.Threading.Thread.Sleep(40000)

                                        Case "DUETO"

                                            System.Threading.Thread.Sleep(30000)

                                        Case "PRÓPRIO DO MUNICÍPIO"

                                            Select Case oBj_NfSe.Cod_Rais_Municipio

                                                Case "3550308" 'São Paulo - SP

                                                Case Else

                                                    System.Threading.Thread.Sleep(30000)

                                            End Select

                                        Case "ISSNET"

                                            System.Threading.Thread.Sleep(50000)

                                        Case "SIMPLISS"

                                            System.Threading.Thread.Sleep(30000)

                                        Case "SIGISS"

                                            System.Threading.Thread.Sleep(10000)

                                        Case Else

                                            System.Threading.Thread.Sleep(30000)

                                    End Select

                                    ' São Paulo skips the situation query. Other modules write
                                    ' NFSe\consSitNFSe.xml, validate it against the situation
                                    ' schema and send it with mode 1.
                                    If Not oBj_NfSe.Cod_Rais_Municipio = "3550308" Then  'São Paulo - SP

                                        oBj_NfSe.XML_Consulta_NFSE_Situacao(Cod_Lancamento_NF, Nr_Documento, Ds_Software_NFSE)

                                        If Not oBj_NfSe.ValidaXml(My.Application.Info.DirectoryPath &
                                                                  "\NFSe\consSitNFSe.xml",
                                                                  My.Application.Info.DirectoryPath &
                                                                  "\NFSe\Schemas\" & uf & "\" & ds_Arquivo_Schema & ".xsd", Ds_Software_NFSE, 1) Then
                                            linhaGrid.DefaultCellStyle.BackColor = Color.LightCoral
                                            mensagensErro.AppendLine(oBj_NfSe.Erros)
                                            Cursor = Cursors.Default
                                            Loading_Fim()
                                            RegistrarFalhaValidacao(linhaGrid, mensagensErro)
                                            Return False

                                        End If

                                        oBj_NfSe.WS_Consulta_Situacao(Ds_Nome_Certificado, Ds_Software_NFSE, Nr_Documento, tipoAmbiente, 1)

                                    End If

                                    ' The "ConsultarLoteRps" settings replace ds_Arquivo_Schema,
                                    ' so the lot query below is validated against the lot schema
                                    ' and not the situation schema.
                                    If Not oBj_NfSe.WebService("ConsultarLoteRps", ds_Arquivo_Schema, tipoAmbiente, True) Then
                                        Loading_Fim()
                                        Return False

                                    End If

                                    If Trim(ds_Arquivo_Schema) = "" Then

                                        MsgBox("Arquivo de Schema XSD para Consulta Lote NFS-e não Configurado.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                        Loading_Fim()
                                        Return False

                                    Else

                                        If Not File.Exists(My.Application.Info.DirectoryPath &
                                           "\NFSe\Schemas\" & uf & "\" & ds_Arquivo_Schema & ".xsd") Then

                                            MsgBox("Arquivo de Schema XSD para Consulta Lote NFS-e não Existe.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                            Loading_Fim()
                                            Return False

                                        End If

                                    End If

                                    ' WEBISS and DUETO wait another 40 seconds. For example,
                                    ' WEBISS waits 80 seconds in total before the lot query.
                                    Select Case Ds_Software_NFSE

                                        Case "WEBISS"

                                            System.Threading.Thread.Sleep(40000)

                                        Case "DUETO"

                                            System.Threading.Thread.Sleep(40000)

                                    End Select

                                    ' Exit Select here leaves the module Select around this Case,
                                    ' so AGILI BLUE - CORE skips the lot query and goes directly
                                    ' to the final status check.
                                    If Ds_Software_NFSE.Equals("AGILI BLUE - CORE") Then
                                        Exit Select
                                    End If

                                    ' The lot query is also written to consSitNFSe.xml, which
                                    ' overwrites the situation query file, and it is validated
                                    ' before being sent.
                                    oBj_NfSe.XML_Consulta_NFSE_Lote(Cod_Lancamento_NF, Nr_Documento, Ds_Software_NFSE)

                                    If Not oBj_NfSe.ValidaXml(My.Application.Info.DirectoryPath &
                                                              "\NFSe\consSitNFSe.xml", My.Application.Info.DirectoryPath &
                                                              "\NFSe\Schemas\" & uf & "\" & ds_Arquivo_Schema & ".xsd", Ds_Software_NFSE, 1) Then
                                        linhaGrid.DefaultCellStyle.BackColor = Color.LightCoral
                                        mensagensErro.AppendLine(oBj_NfSe.Erros)
                                        Loading_Fim()
                                        RegistrarFalhaValidacao(linhaGrid, mensagensErro)

                                        Return False

                                    End If

                                    oBj_NfSe.WS_Consulta_Lote(Ds_Nome_Certificado, Ds_Software_NFSE, Nr_Documento, tipoAmbiente)

                                End If

                            Case "MGM"

                                oBj_NfSe.WS_Consulta_Situacao(Ds_Nome_Certificado, Ds_Software_NFSE, Nr_Documento, tipoAmbiente, 1)

                        End Select

                        ' The status is read back from the database after the queries. Status "4"
                        ' sets X_TRANSMITIR even when the component reported errors; without
                        ' errors the row also turns green.
                        If X_Esta_Transmitindo = True Then

                            Dim X_Status_NFSE As String = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "CD_STATUS_NFSE", "TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " & Cod_Lancamento_NF)
                            Cursor = Cursors.Default

                            If X_Status_NFSE = "4" Then

                                linhaGrid.Cells!X_TRANSMITIR.Value = True

                            End If

                            ' Query errors paint the row red and raise the stop flag. BOA-NOTA
                            ' clears the flag again, so a batch can continue after its errors.
                            If oBj_NfSe.Erros <> "" Then
                                linhaGrid.DefaultCellStyle.BackColor = Color.LightCoral
                                mensagensErro.AppendLine(oBj_NfSe.Erros)
                                X_Parar_Emissao = True
                                If Ds_Software_NFSE = "BOA-NOTA" Then
                                    X_Parar_Emissao = False
                                End If
                            Else

                                linhaGrid.DefaultCellStyle.BackColor = Color.PaleGreen
                                linhaGrid.Cells!X_TRANSMITIR.Value = True

                            End If

                        End If

                    End If

                End If

                ' Shared post-processing for all NFS-e paths: the financial update runs unless the
                ' filial's RAIS code is 2408102, and automatic boleto data is handled for the
                ' launch.
                If (New Mivorio.Empresarial.Repositorio.RepositorioBase().BuscarPorQuery(Of String)($"SELECT CD_RAIS_FILIAL FROM SEL_EMPRESAS_FILIAIS WHERE CD_EMPRESA = {Codigo_Empresa} AND CD_FILIAL = {Codigo_Filial}") <> "2408102") Then
                    AtualizarFinanceiroNFSe(Cod_Lancamento_NF)
                End If
                dadosBoletoAutomaticoNuemeroNfse(Cod_Lancamento_NF)
                Dim cdCliente As Integer = retornarValorConsulta(Of Integer)($"SELECT CD_CLIENTE FROM TBL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = {Cod_Lancamento_NF}", 0)
                ' E-document integration runs only when the stored NFS-e status is 4 and automatic
                ' integration is on. A missing integration object makes the value Nothing, which
                ' If treats as not true.
                Dim nfseTransmitida As Boolean? = retornarValorConsulta(Of Integer)($"SELECT CD_STATUS_NFSE FROM TBL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = {Cod_Lancamento_NF}", 0) = 4 AndAlso dadosIntegracao?.integrarAutomaticamente
                If nfseTransmitida Then
                    retornosEDoc.AppendLine(EnviarEDoc(Cod_Lancamento_NF, cdCliente))
                End If
                ' NFS-e succeeds only when no error message was collected, whatever the stored
                ' status.
                If String.IsNullOrEmpty(mensagensErro.ToString()) Then
                    listaErros = retornosEDoc
                    Return True
                End If
            End If

            ' Reached by every non-success outcome: NF-e with a status other than "100", the NFCom
            ' branch, and NFS-e with messages. listaErros still receives the e-document responses.
            listaErros = retornosEDoc

            ' With errors, the button text depends on the species: "NF/NFE" gives "Falha NF-e" and
            ' "NFSE" gives "Falha NFS-e". Other species leave the button unchanged, but the
            ' message text is still stored. Without errors the button text is cleared.
            If Not String.IsNullOrEmpty(mensagensErro.ToString()) Then
                If linhaGrid.Cells!DS_ESPECIE_NF.Value = "NF/NFE" Then
                    linhaGrid.Cells!BTN_VISUALIZAR_FALHA_VALIDACAO.Value = $"Falha NF-e"
                ElseIf linhaGrid.Cells!DS_ESPECIE_NF.Value = "NFSE" Then
                    linhaGrid.Cells!BTN_VISUALIZAR_FALHA_VALIDACAO.Value = $"Falha NFS-e"
                End If
                linhaGrid.Cells!DS_ERRO_VALIDACAO.Value = mensagensErro.ToString()
            Else
                linhaGrid.Cells!BTN_VISUALIZAR_FALHA_VALIDACAO.Value = ""
            End If
            Return False

        Catch ex As Exception
            ' The message includes the method name. Assigning to the function name returns False.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name)
            Gera_NFe = False
        End Try

    End Function

    ''' <summary>
    ''' Builds an input adVarWChar parameter whose size equals the text length but is never below 1.
    ''' For example, "ABC" gets size 3, "" gets size 1 with an empty string, and Nothing gets size 1
    ''' with DBNull, which stores NULL.
    ''' </summary>
    Private Shared Function CriarParametroTextoNfse(cmd As ADODB.Command, nome As String, valor As String) As ADODB.Parameter
        Dim tamanho As Integer = If(valor Is Nothing, 1, Max(1, valor.Length))
        Dim valorParametro As Object = If(valor Is Nothing, CObj(DBNull.Value), CObj(valor))
        Return cmd.CreateParameter(nome, ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, tamanho, valorParametro)
    End Function

    ''' <summary>
    ''' Labels the row's failure button from DS_ESPECIE_NF and copies the collected messages into
    ''' DS_ERRO_VALIDACAO. Species other than "NF/NFE" and "NFSE" leave the button unchanged but
    ''' still receive the text.
    ''' </summary>
    Private Shared Sub RegistrarFalhaValidacao(linhaGrid As DataGridViewRow, mensagensErro As StringBuilder)
        If linhaGrid.Cells!DS_ESPECIE_NF.Value = "NF/NFE" Then
            linhaGrid.Cells!BTN_VISUALIZAR_FALHA_VALIDACAO.Value = $"Falha NF-e"
        ElseIf linhaGrid.Cells!DS_ESPECIE_NF.Value = "NFSE" Then
            linhaGrid.Cells!BTN_VISUALIZAR_FALHA_VALIDACAO.Value = $"Falha NFS-e"
        End If
        linhaGrid.Cells!DS_ERRO_VALIDACAO.Value = mensagensErro.ToString()
    End Sub

End Class
