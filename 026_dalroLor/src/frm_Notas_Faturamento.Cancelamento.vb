' Cancels the invoice shown in lbl_Cod. Documento_Cancela first runs checks that can stop it, such
' as imported status 99 and user permission. It then decides whether the NFS-e must be cancelled
' electronically and, if so, cancels it through one of the API services or through the jalneMex
' objects with XML, schema and web-service steps. Only a status 2 document reaches the local
' cancellation inside Transacao_Iniciar/Transacao_Finalizar, which records the cancelled note,
' sets status 4, reverses stock and kardex rows, and flags linked orders, quotes and contracts.
' After the commit it removes retention, relationship, financial and payment data and runs
' Localizar.
Imports System.IO
Imports ADODB
Imports Mivorio.Empresarial.Negocios.Integracoes.NotaFacil
Imports Mivorio.Empresarial.Negocios.Integracoes.TecnoSpeed
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Negocios.Integracoes.TalsaRo

Partial Public Class frm_Notas_Faturamento
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The method is Async Sub so the TalsaRo cancellation can be awaited; callers get control back
    ''' at the first Await and cannot wait for the end. Code after that Await, including all
    ''' database work, still runs inside this Try. A blank or non-numeric lbl_Cod makes the method
    ''' do nothing.
    ''' </summary>
    Private Async Sub Documento_Cancela()

        Try

            If IsNumeric(lbl_Cod.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Verificando Dados."
                System.Windows.Forms.Application.DoEvents()

                'verifica se e documento importado sistemas de terceiros

                If ed_Status.Text = 99 Then

                    ' The text of ed_Status is converted for the comparison with 99; on a match
                    ' the method stops before any permission check or write.
                    MsgBox("ATENÇÃO! DOCUMENTO IMPORTADO - IMPOSSÍVEL CONTINUAR.", MsgBoxStyle.Exclamation + MsgBoxStyle.DefaultButton1, My.Application.Info.Title)
                    Exit Sub

                End If

                'verifica se tem permissao para cancelar nf
                frm_Principal.st_Status.Text = "Aguarde... Verificando Permissão do Usuário Cancelar NF."
                System.Windows.Forms.Application.DoEvents()

                ' The user's X_CANCELA_NF flag is converted with CBool, and a False value ends the
                ' method here.
                If Not CBool(Busca_Campo_Tabela(NameOf(Documento_Cancela), Name, "X_CANCELA_NF", "TBL_USUARIOS", $"CD_CODUSUARIO = {Codigo_Usuario}", "", "")) Then

                    MsgBox("Usuário sem Permissão de Cancelamento de Nota Fiscal.", MsgBoxStyle.Exclamation + MsgBoxStyle.DefaultButton1, My.Application.Info.Title)
                    Exit Sub

                End If

                'verifica se o documento está integrado
                If Not IsDBNull(TbNotaFaturamento.Fields("CD_CHAVE_MIVORIO_TRIBUTARIO").Value) Then

                    ' An integration key only produces this notice; the cancellation still goes
                    ' on.
                    MsgBox(String.Format("Atenção! Lançamento já Integrado.{1}Chave Mivorio Tributário:  {0}", TbNotaFaturamento.Fields("CD_CHAVE_MIVORIO_TRIBUTARIO").Value, vbNewLine), MsgBoxStyle.Information + MsgBoxStyle.DefaultButton1, My.Application.Info.Title)

                End If

                ' The branch's CD_RAIS_FILIAL is read as text and later compared with
                ' arrCodigosIbge, with 4200804 and with "3550308"; these comparisons switch the
                ' NFS-e route.
                Dim Rais_filial As String = Busca_Campo_Tabela(NameOf(Documento_Cancela), Name, "CD_RAIS_FILIAL", "SEL_EMPRESAS_FILIAIS",
                                                 $"CD_EMPRESA  = {Codigo_Empresa} AND CD_FILIAL = {Codigo_Filial}", "", "")

                ' Software names for which an invoice without an NFe number counts for electronic
                ' cancellation even when there is no protocol number.
                Dim arrIntegracao As String() = {"DEISS", "MGM", "SISNFE", "WEBISS", "GIAP", "E-TRANSPARENCIA", "SIMPLISS"}
                Dim arrCodigosIbge As Integer() = {4307005}
                ' integracao starts as the opposite of CancelarNfseSomentePeloSite when ed_NFE is
                ' blank and there is either a protocol number or a software listed in
                ' arrIntegracao; otherwise it is False. If _configuracaoNfse is Nothing, the
                ' nullable comparison gives Nothing, which the later If treats as not True.
                Dim integracao As Boolean? = If((Trim(ed_NFE.Text) = "" AndAlso (Trim(ed_NrProtocoloNFE.Text) <> "" Or arrIntegracao.Contains(Ds_Software_NFSE))), _configuracaoNfse?.CancelarNfseSomentePeloSite <> True, False)
                Dim codigoIbge As Boolean?

                ' Branch code 4307005 forces integracao to True, whatever the earlier result.
                integracao = If(arrCodigosIbge.Contains(Rais_filial), True, integracao)
                codigoIbge = integracao

                ' This step and the next keep a True result; otherwise they set True when
                ' UtilizaApi is 2 or 5. Example: blank ed_NFE, a protocol number and
                ' CancelarNfseSomentePeloSite True give False at first, but UtilizaApi 5 turns it
                ' back to True. With UtilizaApi 0 it stays False, and the method goes straight to
                ' the local cancellation.
                integracao = If(codigoIbge.HasValue AndAlso integracao, True, If(_configuracaoNfse?.UtilizaApi = 2, True, codigoIbge))
                codigoIbge = integracao

                integracao = If(codigoIbge.HasValue AndAlso integracao, True, If(_configuracaoNfse?.UtilizaApi = 5, True, integracao))

                ' Electronic cancellation is only tried for a status 2 document whose RPS label holds
                ' the successful batch message; otherwise the method goes straight to the local
                ' cancellation.
                If (integracao) AndAlso (lbl_RPS.ToString.IndexOf("LOTE NFS-e PROCESSADO COM SUCESSO") >= 0) AndAlso Documento_Status() = 2 Then

                    'verifica se já foi cancelada a NFS-e
                    frm_Principal.st_Status.Text = "Aguarde... Verificando Situação da NFS-e."
                    System.Windows.Forms.Application.DoEvents()

                    ' If X_CANCELAMENTO_NFSE is already set, the electronic steps are skipped and
                    ' only the local cancellation runs.
                    If Not CBool(Busca_Campo_Tabela(NameOf(Documento_Cancela), Name, "X_CANCELAMENTO_NFSE",
                                                    "TBL_NOTAS_FATURAMENTO", $"CD_LANCAMENTO = {lbl_Cod.Text}", "", "")) Then

                        ' The prompt defaults to No, and answering No leaves everything unchanged.
                        If MsgBox("A NFS-e também será Cancelada sendo Impossível Desfazer o Processo! Confirma? " &
                                  ed_Documento.Text & "?", MsgBoxStyle.YesNo + MsgBoxStyle.Critical +
                                  MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then
                            Exit Sub
                        End If

                        ' An empty Ds_Software_NFSE stops the method after the user has confirmed,
                        ' before any route is tried.
                        If Trim(Ds_Software_NFSE) = "" Then

                            MsgBox("Software Validador da NFS-e não Configurado!" & vbNewLine &
                                   "Verifique o Cadastro da Filial.", MsgBoxStyle.Exclamation,
                                   My.Application.Info.Title)
                            Exit Sub

                        End If

                        Codigo_Pesquisado = lbl_Cod.Text

                        ' A UtilizaApi other than 0 picks an API service by number; 0 or a missing
                        ' configuration falls to the routes in the Else branch.
                        If Not IsNothing(_configuracaoNfse) AndAlso Not _configuracaoNfse.UtilizaApi = 0 Then
                            frm_Principal.st_Status.Text = "Aguarde... Cancelando Nfse."

                            ' After any of these calls, the method goes on to the local
                            ' cancellation without re-reading X_CANCELAMENTO_NFSE. The
                            ' integracaoPE and jalneMex routes do re-read it and stop when it is
                            ' not set.
                            Select Case _configuracaoNfse.UtilizaApi
                                Case 1, 4
                                    ' Routes 1 and 4 share NfseIntegracaoServico, built with the
                                    ' repository instance, company, branch and the certificate
                                    ' from ObterCertificado.
                                    Dim nfseCancelar As New NfseIntegracaoServico(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia, Codigo_Empresa, Codigo_Filial, ObterCertificado())

                                    nfseCancelar.Cancelar(lbl_Cod.Text)
                                    Exit Select
                                Case 2
                                    Dim notaFacilServico As New NotaFiscalEmissaoServico(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia, Codigo_Empresa, Codigo_Filial, _configuracaoNfse)

                                    notaFacilServico.CancelarNotaFiscal(lbl_Cod.Text)
                                    Exit Select
                                Case 3
                                    ' Route 3 gets a request object from the TecnoSpeed service
                                    ' and sends the cancellation through it.
                                    Dim servicoTecnoSpeed = New TecnoSpeedServico(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia, Codigo_Empresa, Codigo_Filial, _bancoContexto)
                                    Dim requisicao = servicoTecnoSpeed.CriarTecnoSpeedNfseRequisicoes()

                                    requisicao.CancelarNotaFiscal(lbl_Cod.Text)
                                    Exit Select
                                Case 5
                                    ' Route 5 is awaited, so the rest of the method resumes only
                                    ' after TalsaRo finishes, while the UI thread stays free.
                                    Dim nfseCancelar = Await New TalsaRoServico(Codigo_Empresa, Codigo_Filial).CancelarNotaServico(lbl_Cod.Text)

                                    Exit Select
                            End Select
                        Else

                            ' For branch code 4200804, neither the integracaoPE route nor the
                            ' jalneMex route runs, so no electronic request is sent from this Else
                            ' branch.
                            If (integracaoPE) And (Rais_filial <> 4200804) Then

                                CancelarNFSe(lbl_Cod.Text, Rais_filial, ambiente, Ds_Software_NFSE)

                                ' The local cancellation goes on only when CancelarNFSe has set
                                ' X_CANCELAMENTO_NFSE on the invoice; otherwise the method ends
                                ' with nothing changed locally.
                                If Not CBool(Busca_Campo_Tabela(NameOf(Documento_Cancela), Name, "X_CANCELAMENTO_NFSE", "TBL_NOTAS_FATURAMENTO",
                                                                $"CD_LANCAMENTO = {lbl_Cod.Text}", "", "")) Then
                                    Exit Sub
                                End If

                            ElseIf (Rais_filial <> 4200804) Then

                                Dim X_Autorizado_Cancelar_Nfse As Boolean

                                ' Softwares in the first list go through the jalneMex web-service
                                ' flow. Those in the second list only get a message telling the
                                ' user to cancel on the website, and the local cancellation still
                                ' proceeds. Any other name does neither and also continues to the
                                ' local cancellation.
                                Select Case Ds_Software_NFSE

                                    Case "GOVBR", "ABACO", "ABASE", "AGILI BLUE - CORE", "BOA-NOTA", "CONSIST e.ISS", "DBSELLER", "DSFNET",
                                         "DUETO", "E-TRANSPARENCIA", "FLY-NOTA", "GINFES", "INFISC", "ISSINTEL", "NOTA LEGAL", "IPM WS",
                                         "PRÓPRIO DO MUNICÍPIO", "SIGISS", "THEMA", "ELOTECH", "FISS-LEX", "GOV-DIGITAL", "BHSISS",
                                         "GINFES-FORTALEZA", "SIMPLISS", "ISS ONLINE", "PUBLICA", "DEISS", "MGM", "SISNFE"

                                        X_Autorizado_Cancelar_Nfse = True

                                        Select Case Ds_Software_NFSE

                                            Case "CONSIST e.ISS", "DBSELLER", "DUETO", "BHSISS", "E-TRANSPARENCIA", "FLY-NOTA", "INFISC", "NOTA LEGAL", "GOV-DIGITAL"

                                                ' For these softwares, the site-only setting blocks
                                                ' sending, and the flag check at the end of this
                                                ' case then stops the method unless
                                                ' X_CANCELAMENTO_NFSE was already set.
                                                If X_Cancela_NFSE_Somente_Site = True Then

                                                    X_Autorizado_Cancelar_Nfse = False
                                                    MsgBox("A Nota Fiscal de Serviços Eletrônica também deve ser Cancelada via Internet Explorer!" & vbNewLine &
                                                           "Abra seu Navegador Web e Acesse o Ambiente de Visualização da NFS-e para efetuar o seu Cancelamento.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                                                End If

                                        End Select

                                        ' Branch code "3550308" sends the cancellation even when
                                        ' the site-only rule above has cleared the authorisation.
                                        If X_Autorizado_Cancelar_Nfse Or Rais_filial = "3550308" Then
                                            ' The connection object carries the main form's user,
                                            ' period, state, status bar, database connections,
                                            ' company, branch, user code, menus, error provider
                                            ' and proxy, so the jalneMex classes work within the
                                            ' same session.
                                            Dim ObjNFSe As New jalneMex.Conexao

                                            ObjNFSe.Ds_Usuario = frm_Principal.st_Usuario.Text
                                            ObjNFSe.Ds_Periodo = frm_Principal.st_Periodo.Text
                                            ObjNFSe.Ds_UF = frm_Principal.st_UF.Text
                                            ObjNFSe.st_Status_Principal = frm_Principal.st_Status
                                            ObjNFSe.Tag_Exportacao = ""
                                            ObjNFSe.frm_Pai_Principal = frm_Principal
                                            ObjNFSe.CnBanco_Principal = CnBanco
                                            ObjNFSe.CnBanco_Log_Principal = CnBanco_Log
                                            ObjNFSe.X_Database_Log_Principal = X_Database_Log
                                            ObjNFSe.Codigo_Empresa_Principal = Codigo_Empresa
                                            ObjNFSe.Codigo_Filial_Principal = Codigo_Filial
                                            ObjNFSe.Codigo_Usuario_Principal = Codigo_Usuario
                                            ObjNFSe.ErrorProvider_Principal = frm_Principal.ErrorProvider
                                            ObjNFSe.img_Menus_Principal = frm_Principal.img_Menus
                                            ObjNFSe.sta_Menu_Principal = frm_Principal.sta_Menu
                                            ObjNFSe.Proxy_Principal = Get_Proxy()

                                            ' obj_nfse holds the document number and invoice code
                                            ' used by the XML, storage and send steps below.
                                            Dim obj_nfse As New jalneMex.nfse(ObjNFSe)

                                            obj_nfse.Nr_Documento = ed_Documento.Text
                                            obj_nfse.Cod_Lancamento = lbl_Cod.Text

                                            'verifica nome do certificado digital
                                            If Not Funcoes.Contains(Ds_Software_NFSE, {"SIGISS", "SIMPLISS", "AGILI BLUE - CORE"}) Then
                                                ' SIGISS, SIMPLISS and AGILI BLUE - CORE skip the
                                                ' certificate; every other software needs a
                                                ' certificate name. An empty name is taken from
                                                ' Busca_Nome_X509 and kept in Ds_Nome_Certificado
                                                ' for later calls; if it is still empty, the method
                                                ' stops without a message.
                                                If Trim(Ds_Nome_Certificado) = "" Then

                                                    Ds_Nome_Certificado = obj_nfse.Busca_Nome_X509

                                                    If Trim(Ds_Nome_Certificado) = "" Then Exit Sub

                                                End If
                                                obj_nfse.Ds_Nome_Certificado = Ds_Nome_Certificado
                                            End If

                                            ' Ambiente_NFSE runs after the certificate name is set
                                            ' and before WebService looks up the addresses.
                                            obj_nfse.Ambiente_NFSE()

                                            'buscar caminho do webservice e schema xsd
                                            frm_Principal.st_Status.Text = "Aguarde... Buscando Schema NFS-e."
                                            System.Windows.Forms.Application.DoEvents()

                                            Dim ws_CancelarNfse As String = ""
                                            Dim ws_MsgCabecalho As String = ""
                                            Dim ds_Schema As String = ""

                                            ' WebService fills the header message name and the
                                            ' cancellation address through its ByRef arguments; a
                                            ' False result stops the method, and so does an empty
                                            ' header name below.
                                            If Not obj_nfse.WebService("CancelarNfse", ws_MsgCabecalho, ws_CancelarNfse, True) Then Exit Sub

                                            If Trim(ws_MsgCabecalho) = "" Then

                                                MsgBox("Arquivo de Schema XSD não Configurado para Envio de NFS-e.",
                                                       MsgBoxStyle.Exclamation + MsgBoxStyle.DefaultButton1,
                                                       My.Application.Info.Title)

                                                Exit Sub

                                            End If

                                            ' ds_Schema names the folder under NFSe\Schemas, and
                                            ' softwares not listed leave it empty. Example:
                                            ' GINFES-FORTALEZA maps to Ginfes, so the file checked
                                            ' is the application folder plus NFSe\Schemas\Ginfes\
                                            ' followed by ws_MsgCabecalho and ".xsd".
                                            Select Case Ds_Software_NFSE

                                                Case "ABACO"

                                                    ds_Schema = "ABACO"

                                                Case "ABASE"

                                                    ds_Schema = "ABASE"

                                                Case "AGILI BLUE - CORE"

                                                    ds_Schema = "AGILI BLUE - CORE"

                                                Case "BOA-NOTA"

                                                    ds_Schema = "BoaNota"

                                                Case "DBSELLER"

                                                    ds_Schema = "DBSELLER"

                                                Case "DUETO"

                                                    ds_Schema = "DUETO"

                                                Case "DSFNET"

                                                    ds_Schema = "DSFNET"

                                                Case "E-TRANSPARENCIA"

                                                    ds_Schema = "E-TRANSPARENCIA"

                                                Case "FINTELISS"

                                                    ds_Schema = "FIntelISS"

                                                Case "FLY-NOTA"

                                                    ds_Schema = "FlyNota"

                                                Case "GINFES", "GINFES-FORTALEZA"

                                                    ds_Schema = "Ginfes"

                                                Case "INFISC"

                                                    ds_Schema = "INFISC"

                                                Case "ISSINTEL"

                                                    ds_Schema = "IssIntel"

                                                Case "ISSNET"

                                                    ds_Schema = "IssNet"

                                                Case "NOTACONTROL"

                                                    ds_Schema = "NotaControl"

                                                Case "NOTA LEGAL", "BHSISS"

                                                    ds_Schema = "NotaLegal"

                                                Case "PUBLICA"

                                                    ds_Schema = "PUBLICA"

                                                Case "WEBISS"

                                                    ds_Schema = "WebIss"

                                                Case "SIGISS"

                                                    ds_Schema = "SIGISS"

                                                Case "SIMPLISS"

                                                    ds_Schema = "SIMPLISS"

                                                Case "THEMA"

                                                    ds_Schema = "THEMA"

                                                Case "ELOTECH"

                                                    ds_Schema = "ELOTECH"

                                                Case "FISS-LEX"

                                                    ds_Schema = "FISS-LEX"

                                                Case "GOV-DIGITAL"

                                                    ds_Schema = "GOV-DIGITAL"

                                                Case "GOVBR"

                                                    ds_Schema = "GOVBR"

                                                Case "ISS ONLINE"

                                                    ds_Schema = "ISSONLINE"

                                                Case "DEISS"

                                                    ds_Schema = "Deiss"
                                            End Select

                                            ' The listed softwares skip the schema file check; all
                                            ' others stop if the .xsd built from ds_Schema and the
                                            ' header name does not exist.
                                            Select Case Ds_Software_NFSE

                                                Case "CONSIST e.ISS", "IPM WS", "PRÓPRIO DO MUNICÍPIO",
                                                     "E-TRANSPARENCIA", "ISS ONLINE", "MGM"

                                                Case Else

                                                    If File.Exists(My.Application.Info.DirectoryPath & "\NFSe\Schemas\" & ds_Schema & "\" &
                                                                   ws_MsgCabecalho & ".xsd") = False Then

                                                        MsgBox("Arquivo de Schema XSD não Existe para Envio de NFS-e.",
                                                               MsgBoxStyle.Exclamation + MsgBoxStyle.DefaultButton1, My.Application.Info.Title)

                                                        Exit Sub

                                                    End If

                                            End Select

                                            Select Case Ds_Software_NFSE

                                                Case "ABACO", "ABASE", "AGILI BLUE - CORE", "BOA-NOTA", "CONSIST e.ISS", "DBSELLER", "DUETO",
                                                     "DSFNET", "E-TRANSPARENCIA", "FINTELISS", "FLY-NOTA", "GIAP", "GINFES", "GINFES-FORTALEZA",
                                                     "INFISC", "ISSINTEL", "ISSNET", "NOTACONTROL", "NOTA LEGAL", "BHSISS", "GOV-DIGITAL",
                                                     "WEBISS", "SIGISS", "THEMA", "ELOTECH", "FISS-LEX", "PRÓPRIO DO MUNICÍPIO", "GOVBR",
                                                     "DEISS", "SISNFE"

                                                Case "NÃO CONFIGURADO"

                                                    MsgBox("Módulo de Recepção da NFS-e não Configurado no Cadastro da Filial!",
                                                           MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                                    Exit Sub

                                                Case ""

                                                    MsgBox("Módulo de Recepção da NFS-e não Configurado no Cadastro da Filial!",
                                                           MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                                    Exit Sub

                                            End Select

                                            frm_Principal.st_Status.Text = "Aguarde... Buscando CNPJ Empresa."
                                            System.Windows.Forms.Application.DoEvents()

                                            Dim ws_NrCNPJ_Filial As String

                                            ' The branch CNPJ is looked up by CD_FILIAL alone.
                                            ws_NrCNPJ_Filial = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "NR_CPFCNPJ", "SEL_EMPRESAS_FILIAIS",
                                                                          "CD_FILIAL = " & Codigo_Filial, "", "")

                                            ' Dots, slashes and dashes are stripped, so
                                            ' "12.345.678/0001-90" becomes "12345678000190". This
                                            ' is the form used in the XML file name and passed to
                                            ' XML_Cancelar_RPS and WS_Cancela.
                                            ws_NrCNPJ_Filial = Replace(ws_NrCNPJ_Filial, ".", "")
                                            ws_NrCNPJ_Filial = Replace(ws_NrCNPJ_Filial, "/", "")
                                            ws_NrCNPJ_Filial = Replace(ws_NrCNPJ_Filial, "-", "")

                                            ' MGM skips building, validating and storing the
                                            ' cancellation XML and goes straight to WS_Cancela.
                                            If Ds_Software_NFSE <> "MGM" Then

                                                ' The next steps read the file at
                                                ' NFSe\Canceladas\rps_ plus CNPJ, "_", document
                                                ' number and "_.xml", under the application folder.
                                                obj_nfse.XML_Cancelar_RPS(lbl_Cod.Text, ed_Documento.Text,
                                                                      Ds_Software_NFSE, ws_NrCNPJ_Filial)

                                                ' Schema validation is skipped for the listed
                                                ' softwares; for all others, a failed ValidaXml
                                                ' stops the method before anything is sent.
                                                Select Case Ds_Software_NFSE

                                                    Case "CONSIST e.ISS", "INFISC", "IPM WS", "PRÓPRIO DO MUNICÍPIO",
                                                         "ELOTECH", "E-TRANSPARENCIA", "GOVBR", "ISS ONLINE", "DEISS",
                                                         "SISNFE"


                                                    Case Else

                                                        If Not obj_nfse.ValidaXml(My.Application.Info.DirectoryPath & "\NFSe\Canceladas\" & "rps_" & ws_NrCNPJ_Filial & "_" &
                                                                              ed_Documento.Text & "_" & ".xml", My.Application.Info.DirectoryPath & "\NFSe\Schemas\" & ds_Schema & "\" &
                                                                                  ws_MsgCabecalho & ".xsd", Ds_Software_NFSE, 0) Then

                                                            Exit Sub

                                                        End If

                                                End Select

                                                ' The XML is stored in the database before
                                                ' WS_Cancela sends the request.
                                                obj_nfse.Grava_XML_DataBase(lbl_Cod.Text, ed_Documento.Text, My.Application.Info.DirectoryPath & "\NFSe\Canceladas\" & "rps_" & ws_NrCNPJ_Filial &
                                                                        "_" & ed_Documento.Text & "_" & ".xml")

                                            End If

                                            'enviar xml para servidor cancelamento nfse
                                            obj_nfse.WS_Cancela(Ds_Nome_Certificado, Ds_Software_NFSE, ed_Documento.Text, ws_CancelarNfse, ws_NrCNPJ_Filial, 0)

                                        End If

                                        ' Whatever happened in the web-service flow, the local
                                        ' cancellation goes on only if X_CANCELAMENTO_NFSE is now
                                        ' set on the invoice.
                                        If Not CBool(Busca_Campo_Tabela(NameOf(Documento_Cancela), Name, "X_CANCELAMENTO_NFSE", "TBL_NOTAS_FATURAMENTO",
                                                                        $"CD_LANCAMENTO = {lbl_Cod.Text}", "", "")) Then
                                            Exit Sub
                                        End If

                                    Case "AGILI", "EQUIPLANO", "FINTELISS", "GEFISCO", "IPM", "ISSNET", "MODERNA", "NOTACONTROL",
                                         "NOTACONTROL-ABRASF", "WEBISS"

                                        MsgBox("A Nota Fiscal de Serviços Eletrônica também deve ser Cancelada via Internet Explorer!" & vbNewLine &
                                               "Abra seu Navegador Web e Acesse o Ambiente de Visualização da NFS-e para efetuar o seu Cancelamento.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                                End Select
                            End If
                        End If
                    End If

                End If

                ' Every route that did not exit meets this check; a status other than 2 stops the
                ' method before the transaction starts.
                If Documento_Status() <> 2 Then

                    MsgBox("O STATUS DO DOCUMENTO NÃO PERMITE O CANCELAMENTO.", MsgBoxStyle.Exclamation + MsgBoxStyle.DefaultButton1, My.Application.Info.Title)
                    Exit Sub

                Else

                    ' The plain confirmation is asked only when the invoice has no NFe status, no
                    ' protocol number and X_Serie_NFSE is False. In that case the cancellation
                    ' reason is also recorded when X_Solicita_MSG_Cancelamento is True.
                    If Trim(ed_Status_NFE.Text) = "" AndAlso Trim(ed_NrProtocoloNFE.Text) = "" AndAlso
                            Not X_Serie_NFSE Then

                        If MsgBox("Confirma CANCELAR a Nota Fiscal Nr.: " & ed_Documento.Text & "?",
                                  MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then

                            Exit Sub

                        End If

                        If X_Solicita_MSG_Cancelamento = True Then GravarMotivoCancelamento()

                    End If

                End If

                ' All local writes from here to Transacao_Finalizar belong to one transaction; if
                ' Transacao_Iniciar returns False, nothing below runs.
                If Transacao_Iniciar(Me) Then

                    ' For an invoice without an NFe number but with a protocol, the listed
                    ' softwares with the site-only setting get the NFS-e marked as cancelled on
                    ' the invoice: CD_STATUS_NFSE 5, X_CANCELAMENTO_NFSE 1 and the server date.
                    If (Trim(ed_NFE.Text) = "" And Trim(ed_NrProtocoloNFE.Text) <> "") Then
                        Select Case Ds_Software_NFSE

                            Case "CONSIST e.ISS", "DBSELLER", "DUETO", "FLY-NOTA", "INFISC", "NOTA LEGAL", "GOV-DIGITAL", "BHSISS", "IPM WS"

                                If X_Cancela_NFSE_Somente_Site = True Then
                                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Dados Cancelamento NFS-e."
                                    System.Windows.Forms.Application.DoEvents()

                                    CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO " &
                                                          "SET CD_STATUS_NFSE = 5, X_CANCELAMENTO_NFSE = 1, DT_CANCELAMENTO_NFSE = GETDATE() " &
                                                        "WHERE CD_LANCAMENTO = " & lbl_Cod.Text)

                                End If

                        End Select

                    End If

                    'atualizar status

                    frm_Principal.st_Status.Text = "Aguarde... Verificando Documento."
                    System.Windows.Forms.Application.DoEvents()

                    Dim ws_Consulta_SQL As String = ""

                    ' NR_DOCUMENTO is read again from the table rather than taken from the form.
                    Dim TbVerifica_Movimento As New Recordset
                    TbVerifica_Movimento.ActiveConnection = CnBanco
                    TbVerifica_Movimento.CursorLocation = CursorLocationEnum.adUseClient

                    ws_Consulta_SQL = "SELECT NR_DOCUMENTO " &
                                        "FROM DBO.TBL_NOTAS_FATURAMENTO " &
                                       "WHERE (CD_LANCAMENTO = " & lbl_Cod.Text & ")"

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, TbVerifica_Movimento, ws_Consulta_SQL)

                    ws_Consulta_SQL = ""

                    ' A document number above 0 is copied into TBL_NOTAS_CANCELADAS with origin 1
                    ' and the current user code; an invoice without a number gets no row there.
                    If TbVerifica_Movimento.Fields("NR_DOCUMENTO").Value > 0 Then
                        CnBanco.Execute("INSERT INTO DBO.TBL_NOTAS_CANCELADAS " &
                                              "(CD_ORIGEM, CD_LANCAMENTO, CD_EMPRESA, CD_FILIAL, CD_ENTIDADE, CD_USUARIO, " &
                                               "            NR_DOCUMENTO, DT_EMISSAO) " &
                                        "SELECT                                1,         CD_LANCAMENTO, CD_EMPRESA, CD_FILIAL, CD_CLIENTE,  " &
                                                Codigo_Usuario & ", NR_DOCUMENTO, DT_EMISSAO " &
                                          "FROM DBO.TBL_NOTAS_FATURAMENTO " &
                                         "WHERE (CD_LANCAMENTO = " & lbl_Cod.Text & ")")
                    End If

                    TbVerifica_Movimento.Close()
                    TbVerifica_Movimento = Nothing

                    frm_Principal.st_Status.Text = "Aguarde... Cancelando Documento."
                    System.Windows.Forms.Application.DoEvents()

                    ' CD_STATUS 4 is the value this method writes for the cancelled invoice, and
                    ' the imported pre-sales get the same 4 through Atualizar_Status_Pre_Venda.
                    CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET CD_STATUS = 4 WHERE (CD_LANCAMENTO = " & lbl_Cod.Text & ")")

                    'atualiza status pré-venda
                    If Not IsDBNull(TbNotaFaturamento.Fields("CD_PRE_VENDAS_IMPORTADAS").Value) Then
                        Atualizar_Status_Pre_Venda(TbNotaFaturamento.Fields("CD_PRE_VENDAS_IMPORTADAS").Value, 4)
                    End If

                    'atualiza estoque
                    frm_Principal.st_Status.Text = "Aguarde... Cancelando Estoque."
                    System.Windows.Forms.Application.DoEvents()

                    Dim TbEstoque_Material As New Recordset

                    TbEstoque_Material.ActiveConnection = CnBanco
                    TbEstoque_Material.CursorLocation = CursorLocationEnum.adUseClient

                    ' One row per invoice item, with its id, warehouse, lot and material plus the
                    ' invoice's date, company and branch.
                    ws_Consulta_SQL = "SELECT DBO.TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO, " &
                                             "DBO.TBL_NOTAS_FATURAMENTO_ITENS.CD_ID, " &
                                             "DBO.TBL_NOTAS_FATURAMENTO_ITENS.CD_ALMOXARIFADO, " &
                                             "DBO.TBL_NOTAS_FATURAMENTO_ITENS.CD_LOTE, " &
                                             "DBO.TBL_NOTAS_FATURAMENTO.DT_EMISSAO, " &
                                             "DBO.TBL_NOTAS_FATURAMENTO.CD_FILIAL, " &
                                             "DBO.TBL_NOTAS_FATURAMENTO.CD_EMPRESA, " &
                                             "DBO.TBL_NOTAS_FATURAMENTO_ITENS.CD_MATERIAL " &
                                        "FROM DBO.TBL_NOTAS_FATURAMENTO " &
                                  "INNER JOIN DBO.TBL_NOTAS_FATURAMENTO_ITENS " &
                                          "ON DBO.TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO = DBO.TBL_NOTAS_FATURAMENTO_ITENS.CD_LANCAMENTO " &
                                       "WHERE(DBO.TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO = " & lbl_Cod.Text & ")"

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, TbEstoque_Material, ws_Consulta_SQL)

                    ws_Consulta_SQL = ""

                    If TbEstoque_Material.RecordCount > 0 Then

                        Do While Not TbEstoque_Material.EOF

                            ' Calls PROCEDURE_CALCULA_ESTOQUE with the company, origin 41,
                            ' invoice, item id, the emission date as a six-character yyMMdd
                            ' string, branch and material, in that order.
                            CnBanco.Execute("PROCEDURE_CALCULA_ESTOQUE " &
                                             TbEstoque_Material.Fields("CD_EMPRESA").Value & ", 41," &
                                             TbEstoque_Material.Fields("CD_LANCAMENTO").Value & ", " &
                                             TbEstoque_Material.Fields("CD_ID").Value & ", '" &
                                             Format(TbEstoque_Material.Fields("DT_EMISSAO").Value, "yyMMdd") & "', " &
                                             TbEstoque_Material.Fields("CD_FILIAL").Value & ", " &
                                             TbEstoque_Material.Fields("CD_MATERIAL").Value)

                            ' The kardex deletes are keyed only by origin 41 and the invoice, so
                            ' the first pass clears the rows of every item and later passes find
                            ' none left.
                            CnBanco.Execute("DELETE FROM  	DBO.TBL_MATERIAIS_KARDEX_CUSTO  			  " &
                                                     "WHERE (CD_ORIGEM = 41) AND " &
                                                           "(CD_LANCAMENTO = " & lbl_Cod.Text & ")")

                            CnBanco.Execute("DELETE FROM  	DBO.TBL_MATERIAIS_KARDEX_ESTOQUE  			  " &
                                                     "WHERE (CD_ORIGEM = 41) AND " &
                                                           "(CD_LANCAMENTO = " & lbl_Cod.Text & ")")

                            CnBanco.Execute("DELETE FROM  	DBO.TBL_MATERIAIS_KARDEX_ESTOQUE_LOTES  	  " &
                                                     "WHERE (CD_ORIGEM = 41) AND " &
                                                           "(CD_LANCAMENTO = " & lbl_Cod.Text & ")")

                            CnBanco.Execute("DELETE FROM  	DBO.TBL_MATERIAIS_KARDEX_ESTOQUE_ALMOXARIFADO " &
                                                     "WHERE (CD_ORIGEM = 41) AND " &
                                                           "(CD_LANCAMENTO = " & lbl_Cod.Text & ")")

                            ' Lot and warehouse balances are recalculated after the deletes above,
                            ' and only when the item has a numeric lot or warehouse code.
                            If IsNumeric(TbEstoque_Material.Fields("CD_LOTE").Value) Then

                                CnBanco.Execute("SP_CALCULA_ESTOQUE_LOTES " &
                                                    TbEstoque_Material.Fields("CD_LOTE").Value &
                                                        ", " & TbEstoque_Material.Fields("CD_MATERIAL").Value)

                            End If

                            If IsNumeric(TbEstoque_Material.Fields("CD_ALMOXARIFADO").Value) Then

                                CnBanco.Execute("SP_CALCULA_ESTOQUE_ALMOXARIFADO " &
                                                    TbEstoque_Material.Fields("CD_ALMOXARIFADO").Value &
                                                        ", " & TbEstoque_Material.Fields("CD_MATERIAL").Value)

                            End If

                            TbEstoque_Material.MoveNext()

                        Loop

                    End If

                    TbEstoque_Material.Close()
                    TbEstoque_Material = Nothing

                    'atualiza estoque serviços
                    If X_Controlar_Estoque_Servicos = True Then

                        ' Service stock is reversed only when X_Controlar_Estoque_Servicos is set.
                        ' It mirrors the item loop with origin 49 and the
                        ' TBL_NOTAS_FATURAMENTO_SERVICOS rows, but clears only the cost and stock
                        ' kardex tables.
                        frm_Principal.st_Status.Text = "Aguarde... Cancelando Estoque Serviços."
                        System.Windows.Forms.Application.DoEvents()

                        Dim TbEstoque_Servicos As New Recordset

                        TbEstoque_Servicos.ActiveConnection = CnBanco
                        TbEstoque_Servicos.CursorLocation = CursorLocationEnum.adUseClient

                        ws_Consulta_SQL = "SELECT DBO.TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO, " &
                                                 "DBO.TBL_NOTAS_FATURAMENTO_SERVICOS.CD_ID, " &
                                                 "DBO.TBL_NOTAS_FATURAMENTO.DT_EMISSAO, " &
                                                 "DBO.TBL_NOTAS_FATURAMENTO.CD_FILIAL, " &
                                                 "DBO.TBL_NOTAS_FATURAMENTO.CD_EMPRESA, " &
                                                 "DBO.TBL_NOTAS_FATURAMENTO_SERVICOS.CD_SERVICO " &
                                            "FROM DBO.TBL_NOTAS_FATURAMENTO " &
                                      "INNER JOIN DBO.TBL_NOTAS_FATURAMENTO_SERVICOS " &
                                              "ON DBO.TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO = DBO.TBL_NOTAS_FATURAMENTO_SERVICOS.CD_LANCAMENTO " &
                                           "WHERE(DBO.TBL_NOTAS_FATURAMENTO.CD_LANCAMENTO = " & lbl_Cod.Text & ")"

                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, TbEstoque_Servicos, ws_Consulta_SQL)

                        ws_Consulta_SQL = ""

                        If TbEstoque_Servicos.RecordCount > 0 Then

                            Do While Not TbEstoque_Servicos.EOF

                                CnBanco.Execute("PROCEDURE_CALCULA_ESTOQUE " &
                                                 TbEstoque_Servicos.Fields("CD_EMPRESA").Value & ", 49," &
                                                 TbEstoque_Servicos.Fields("CD_LANCAMENTO").Value & ", " &
                                                 TbEstoque_Servicos.Fields("CD_ID").Value & ", '" &
                                                 Format(TbEstoque_Servicos.Fields("DT_EMISSAO").Value, "yyMMdd") & "', " &
                                                 TbEstoque_Servicos.Fields("CD_FILIAL").Value & ", " &
                                                 TbEstoque_Servicos.Fields("CD_SERVICO").Value)

                                ' As with items, these deletes cover the whole invoice for origin
                                ' 49, so only the first pass removes rows.
                                CnBanco.Execute("DELETE FROM DBO.TBL_MATERIAIS_KARDEX_CUSTO  " &
                                                      " WHERE (CD_ORIGEM = 49) AND " &
                                                            "(CD_LANCAMENTO = " & lbl_Cod.Text & ")")

                                CnBanco.Execute("DELETE FROM DBO.TBL_MATERIAIS_KARDEX_ESTOQUE " &
                                                      "WHERE (CD_ORIGEM = 49) AND " &
                                                            "(CD_LANCAMENTO = " & lbl_Cod.Text & ")")

                                TbEstoque_Servicos.MoveNext()

                            Loop

                        End If

                        TbEstoque_Servicos.Close()
                        TbEstoque_Servicos = Nothing

                    End If

                    'apagar limite de credito
                    CnBanco.Execute("DELETE FROM DBO.TBL_ENTIDADES_LIMITE_CREDITO " &
                                          "WHERE CD_LANCAMENTO_FATURAMENTO = " & lbl_Cod.Text)

                    Dim ws_Cd_Cereais As String

                    ' When CD_CEREAIS on the invoice is numeric, the grain movement with that code
                    ' loses its NFe number and gets status 4.
                    ws_Cd_Cereais = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "CD_CEREAIS", "TBL_NOTAS_FATURAMENTO",
                                                       "CD_LANCAMENTO = " & lbl_Cod.Text, "", "")

                    If IsNumeric(ws_Cd_Cereais) Then
                        CnBanco.Execute("UPDATE DBO.TBL_CEREAIS_MOVIMENTO_ENTRADA_SAIDA SET NR_NFE = NULL, CD_STATUS = 4 " &
                                            "WHERE (CD_LANCAMENTO = " & ws_Cd_Cereais & ")")

                    End If

                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Status Itens Pedido Parcial."
                    System.Windows.Forms.Application.DoEvents()

                    ' Order and quote items billed by this invoice are flagged X_CANCELADO rather
                    ' than deleted.
                    CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS_ITENS_FATURAMENTO SET X_CANCELADO = 1 " &
                                          "WHERE CD_LANCAMENTO_FATURAMENTO = " & lbl_Cod.Text)


                    'atualizar status itens faturados orçamento

                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Status Itens Orçamento Parcial."
                    System.Windows.Forms.Application.DoEvents()

                    CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS_ITENS_FATURAMENTO SET X_CANCELADO = 1 " &
                                          "WHERE CD_LANCAMENTO_FATURAMENTO = " & lbl_Cod.Text)

                    CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS_SERVICOS_FATURAMENTO SET X_CANCELADO = 1 " &
                                          "WHERE CD_LANCAMENTO_FATURAMENTO = " & lbl_Cod.Text)

                    ' The contract links of the invoice are deleted inside the same transaction.
                    CnBanco.Execute("DELETE FROM TBL_NOTAS_FATURAMENTO_CONTRATOS_VINCULADOS " &
                                                          "WHERE CD_LANCAMENTO = " & lbl_Cod.Text)

                    ' The steps inside this block run only after a successful commit and outside
                    ' the transaction, so a failure in them leaves the cancellation already
                    ' committed.
                    If Transacao_Finalizar(Me) Then

                        If X_Regra_Pis_Cofins_CSLL = True Then

                            frm_Principal.st_Status.Text = "Aguarde... Atualizando Status Retenção Pis/Cofins/Csll."
                            System.Windows.Forms.Application.DoEvents()

                            ' Cumulative retention rows for the invoice are removed only when
                            ' X_Regra_Pis_Cofins_CSLL is set.
                            CnBanco.Execute("DELETE FROM DBO.TBL_NOTAS_FATURAMENTO_RETENCAO_IMPOSTOS_CUMULATIVO " &
                                                    "WHERE CD_LANCAMENTO = " & lbl_Cod.Text)

                        End If

                        ' Codigo_Pesquisado is set to the invoice before ExcluirFinanceiro and
                        ' ExcluirPagamento run, and Localizar comes last.
                        Cancela_Relacionamentos(lbl_Cod.Text, 0)
                        Codigo_Pesquisado = lbl_Cod.Text
                        ExcluirFinanceiro()
                        ExcluirPagamento()
                        Localizar()

                    End If

                End If

            End If

        Catch ex As Exception
            Try

                ' The rollback sits in its own Try with an empty Catch, so a failure there cannot
                ' replace the original error; Trata_Erros and Localizar still run.
                Transacao_Cancelar(Me)

            Catch
            End Try

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

            ' Localizar runs on both the success path and the error path.
            Localizar()

        End Try

    End Sub
End Class
