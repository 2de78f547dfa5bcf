' Queries the status of one issued service invoice and writes any failure message into the form's
' Vetor_Falha_NFe array at the index it is given. The method takes one of four routes. When
' integracaoPE is set it calls ConsultarNFSe. Otherwise the company and branch UtilizaApi setting
' picks a TecnoSpeedServico or a TalsaRoServico request. Failing both, it uses a jalneMex.nfse
' object wired to the main form's connections and status controls. On that last route the steps
' run in order: resolve the certificate name, pick a schema folder from Ds_Software_NFSE, build,
' validate and send the status query, then do the same for the lot-by-RPS query, with nfse.Erros
' carrying each step's failure back to the array.
Imports System.IO
Imports System.Xml
Imports jalneMex
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos.Nfse
Imports Mivorio.Empresarial.Entities.Configuracoes.Nfse
Imports Mivorio.Empresarial.Negocios.Configuracoes.Nfse
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Enumeradores.Integracoes.Nfse
Imports Mivorio.Empresarial.Entities.Configuracoes
Imports Mivorio.Empresarial.Negocios.Integracoes.TecnoSpeed
Imports Mivorio.Empresarial.Negocios.Integracoes.TalsaRo

Partial Public Class frm_Notas_Faturamento_Dinamico
    Inherits Form

    ''' <summary>
    ''' mNota becomes nfse.Nr_Documento and is passed as the note number to every builder and send
    ''' below. cdLanctoNota is the key that all four routes use. Vetor_X is the slot in
    ''' Vetor_Falha_NFe that receives a failure message. Because this is an Async Sub, the caller
    ''' regains control at the Await in the TalsaRo branch and cannot wait for it to finish.
    ''' </summary>
    Friend Async Sub Consultar_Nfse_PE(mNota As String,
                                       cdLanctoNota As String,
                                       Vetor_X As Long)

        ' Expects a configuration row for the current company and branch. FirstOrDefault returns
        ' Nothing when there is none, and utilizaApi is then Nothing, so neither provider branch
        ' is taken. The value is read even when integracaoPE sends the call down the first branch.
        Dim utilizaApi = RepositorioBaseEmpresarial.ObterInstancia.BuscarTodosPorQueryGerador(Of ConfiguracaoNfse)(String.Format("CD_EMPRESA = {0} AND CD_FILIAL = {1}",
                                                                                                                             Variaveis.Codigo_Empresa,
                                                                                                                             Variaveis.Codigo_Filial)).FirstOrDefault()?.UtilizaApi

        ' integracaoPE takes priority over the API setting. A False result from ConsultarNFSe is
        ' the only failure this branch records, and it uses the form's cdRaisMunicipio, not
        ' nfse.Cod_Rais_Municipio.
        If integracaoPE Then
            If Not ConsultarNFSe(cdLanctoNota,
                                 cdRaisMunicipio,
                                 ambiente,
                                 Ds_Software_NFSE,
                                 Nothing,
                                 1) Then

                Vetor_Falha_NFe(Vetor_X) = "Não foi possível consultar!"
            End If

            Exit Sub

        ElseIf utilizaApi = Mivorio.Empresarial.Utilitarios.Enums.Faturamento.ETipoApiNfse.TecnoSpeed Then
            Try
                ' This call runs synchronously. An exception goes to Trata_Erros with the method
                ' name appended, and nothing is written to Vetor_Falha_NFe for this row.
                Call New TecnoSpeedServico(RepositorioBaseEmpresarial.ObterInstancia,
                                           Variaveis.Codigo_Empresa,
                                           Variaveis.Codigo_Filial,
                                           _contexto) _
                    .CriarTecnoSpeedNfseRequisicoes() _
                    .ConsultarNotaFiscal(cdLanctoNota)
            Catch ex As Exception
                Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                                 Me.Name,
                                 Nothing)
            End Try

            ' Each API branch ends with Exit Sub, so none of them falls through into the jalneMex
            ' flow below.
            Exit Sub

        ElseIf utilizaApi = Mivorio.Empresarial.Utilitarios.Enums.Faturamento.ETipoApiNfse.DocFiscais Then
            Try
                ' The Await sits inside the Try, so a faulted request is caught here and reported
                ' through Trata_Erros, the same way as in the TecnoSpeed branch.
                Await New TalsaRoServico(Variaveis.Codigo_Empresa,
                                                   Variaveis.Codigo_Filial) _
                       .ConsultarNotaServico(cdLanctoNota)
            Catch ex As Exception
                Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                                 Me.Name,
                                 Nothing)
            End Try

            Exit Sub
        End If

        ' The Conexao object carries the main form's user, period, state, status bar, database and
        ' log connections, codes, menus and proxy into nfse. Every field is assigned before nfse
        ' is constructed from it.
        Dim frm_Conexao As New jalneMex.Conexao
        Dim nfse As jalneMex.nfse
        Dim arquivoSchemaConsLote As String = ""
        Dim diretorioOrgao As String = ""
        Dim Ds_Municipio_Busca As String = ""

        frm_Conexao.X_Adiciona_Forma_Pagamento_Parcela_XML_NFSE_Principal = X_Adiciona_Forma_Pagamento_Parcela_XML_NFSE
        frm_Conexao.Ds_Usuario = frm_Principal.st_Usuario.Text
        frm_Conexao.Ds_Periodo = frm_Principal.st_Periodo.Text
        frm_Conexao.Ds_UF = frm_Principal.st_UF.Text
        frm_Conexao.st_Status_Principal = frm_Principal.st_Status

        frm_Conexao.Tag_Exportacao = ""

        frm_Conexao.frm_Pai_Principal = frm_Principal
        frm_Conexao.CnBanco_Principal = ConexaoBd.CnBanco
        frm_Conexao.CnBanco_Log_Principal = ConexaoBd.CnBanco_Log
        frm_Conexao.X_Database_Log_Principal = Variaveis.X_Database_Log
        frm_Conexao.Codigo_Empresa_Principal = Variaveis.Codigo_Empresa
        frm_Conexao.Codigo_Filial_Principal = Variaveis.Codigo_Filial
        frm_Conexao.Codigo_Usuario_Principal = Variaveis.Codigo_Usuario
        frm_Conexao.ErrorProvider_Principal = frm_Principal.ErrorProvider
        frm_Conexao.img_Menus_Principal = frm_Principal.img_Menus
        frm_Conexao.sta_Menu_Principal = frm_Principal.sta_Menu

        frm_Conexao.Proxy_Principal = Get_Proxy()
        ' A new nfse is built on each call, so no Erros text or generated data carries over
        ' between invoices.
        nfse = New jalneMex.nfse(frm_Conexao)

        nfse.Nr_Documento = mNota
        nfse.Cod_Lancamento = cdLanctoNota

        ' SIGISS, SIMPLISS and AGILI BLUE - CORE skip certificate handling entirely. For them
        ' nfse.Ds_Nome_Certificado is never set, yet Variaveis.Ds_Nome_Certificado is still passed
        ' to the sends below.
        If Funcoes.Contains(Ds_Software_NFSE, {"SIGISS", "SIMPLISS", "AGILI BLUE - CORE"}) = False Then

            If Trim(Variaveis.Ds_Nome_Certificado) = "" Then

                ' The name is cached in the global, so later calls skip this lookup. If the lookup
                ' returns a blank name, the method ends without writing anything to
                ' Vetor_Falha_NFe.
                Variaveis.Ds_Nome_Certificado = nfse.Busca_Nome_X509

                If Trim(Variaveis.Ds_Nome_Certificado) = "" Then

                    Exit Sub

                End If

            End If

            nfse.Ds_Nome_Certificado = Variaveis.Ds_Nome_Certificado

        End If

        nfse.Ambiente_NFSE()

        ' arquivoSchemaConsLote and diretorioOrgao start empty and are read afterwards, so their
        ' values come from this lookup for "ConsultarSituacaoLoteRps". A False return skips
        ' everything and records no failure.
        If nfse.WebService("ConsultarSituacaoLoteRps",
                           arquivoSchemaConsLote,
                           diretorioOrgao,
                           True) Then

            ' A blank schema name shows a warning and also skips the send, because the whole query
            ' flow sits in the Else.
            If Trim(arquivoSchemaConsLote) = "" Then
                MsgBox("Arquivo de Schema XSD para Consulta NFS-e não Configurado.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Else

                ' For MGM there is no schema folder, file check, XML build or validation. The
                ' status query is sent directly, and the lot query below is skipped too.
                If Ds_Software_NFSE <> "MGM" Then

                    ' This maps the software name to its schema subfolder. Some folders differ in
                    ' case, and GINFES/GINFES-FORTALEZA and NOTA LEGAL/BHSISS share one folder
                    ' each. For example, "ISSNET" with schema name "x" resolves to
                    ' ...\NFSe\Schemas\IssNet\x.xsd. Names not listed, such as "IPM WS", leave
                    ' Ds_Municipio_Busca empty.
                    Select Case Ds_Software_NFSE

                        Case "ABACO"

                            Ds_Municipio_Busca = "ABACO"

                        Case "ABASE"

                            Ds_Municipio_Busca = "ABASE"

                        Case "AGILI"

                            Ds_Municipio_Busca = "Agili"

                        Case "AGILI BLUE"

                            Ds_Municipio_Busca = "AGILI BLUE"

                        Case "AGILI BLUE - CORE"

                            Ds_Municipio_Busca = "AGILI BLUE - CORE"

                        Case "BOA-NOTA"

                            Ds_Municipio_Busca = "BoaNota"

                        Case "DBSELLER"

                            Ds_Municipio_Busca = "DBSELLER"

                        Case "DSFNET"

                            Ds_Municipio_Busca = "DSFNET"

                        Case "DUETO"

                            Ds_Municipio_Busca = "DUETO"

                        Case "EQUIPLANO"

                            Ds_Municipio_Busca = "EQUIPLANO"

                        Case "E-TRANSPARENCIA"

                            Ds_Municipio_Busca = "E-TRANSPARENCIA"

                        Case "FINTELISS"

                            Ds_Municipio_Busca = "FIntelISS"

                        Case "FLY-NOTA"

                            Ds_Municipio_Busca = "FlyNota"

                        Case "INFISC"

                            Ds_Municipio_Busca = "INFISC"

                        Case "ISISS"

                            Ds_Municipio_Busca = "ISISS"

                        Case "ISSINTEL"

                            Ds_Municipio_Busca = "IssIntel"

                        Case "ISSNET"

                            Ds_Municipio_Busca = "IssNet"

                        Case "ISS ONLINE"

                            ' These providers stop with a message and record nothing in
                            ' Vetor_Falha_NFe.
                            MsgBox("Consulta Situação NFS-e não Disponível para ISS ONLINE!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            Exit Sub

                        Case "GINFES", "GINFES-FORTALEZA"

                            Ds_Municipio_Busca = "Ginfes"

                        Case "GOVBR"

                            Ds_Municipio_Busca = "GOVBR"

                        Case "GOVERNA"

                            MsgBox("Consulta Situação NFS-e não Disponível para GOVERNA!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            Exit Sub

                        Case "MODERNA"

                            Ds_Municipio_Busca = "MODERNA"

                        Case "NOTACONTROL"

                            Ds_Municipio_Busca = "NotaControl"

                        Case "NOTA LEGAL", "BHSISS"

                            Ds_Municipio_Busca = "NotaLegal"

                        Case "PUBLICA"

                            Ds_Municipio_Busca = "PUBLICA"

                        Case "SIMPLISS"

                            Ds_Municipio_Busca = "SIMPLISS"

                        Case "WEBISS"

                            Ds_Municipio_Busca = "WebIss"

                        Case "SIGISS"

                            Ds_Municipio_Busca = "SIGISS"

                        Case "THEMA"

                            Ds_Municipio_Busca = "THEMA"

                        Case "ELOTECH"

                            Ds_Municipio_Busca = "ELOTECH"

                        Case "FISS-LEX"

                            Ds_Municipio_Busca = "FISS-LEX"

                        Case "GOV-DIGITAL"

                            Ds_Municipio_Busca = "GOV-DIGITAL"

                        ' Here the folder is chosen by nfse.Cod_Rais_Municipio, read from the nfse
                        ' object. An unlisted code shows a message and ends without recording a
                        ' failure.
                        Case "PRÓPRIO DO MUNICÍPIO"

                            Select Case nfse.Cod_Rais_Municipio

                                Case "4307005"

                                    Ds_Municipio_Busca = "Erechim_RS"

                                Case "4108304"

                                    Ds_Municipio_Busca = "Foz_Iguacu_PR"

                                Case "5208707"

                                    Ds_Municipio_Busca = "Goiania_GO"

                                Case "3136702"

                                    Ds_Municipio_Busca = "Juiz_Fora_MG"

                                Case "4115200"

                                    Ds_Municipio_Busca = "Maringa_PR"

                                Case "2408102"

                                    Ds_Municipio_Busca = "Natal_RN"

                                Case "2611606"

                                    Ds_Municipio_Busca = "Recife_PE"

                                Case "2927408"

                                    Ds_Municipio_Busca = "Salvador_BA"

                                Case "1600600"

                                    Ds_Municipio_Busca = "Santana_AP"

                                Case "4318705"

                                    Ds_Municipio_Busca = "Sao_Leopoldo_RS"

                                Case "3534708"

                                    Ds_Municipio_Busca = "Ourinhos_SP"

                                Case "3550308"

                                    Ds_Municipio_Busca = "Sao_Paulo_SP"

                                Case Else

                                    MsgBox("Consulta NFS-e não Disponível para o Município Atual.!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                    Exit Sub

                            End Select

                    End Select

                    ' Only these three names skip the check that the .xsd exists on disk. Every
                    ' other name, even one with an empty folder, must pass it before any XML is
                    ' built.
                    Select Case Ds_Software_NFSE

                        Case "CONSIST e.ISS",
                             "IPM WS",
                             "E-TRANSPARENCIA"

                        Case Else

                            If File.Exists(My.Application.Info.DirectoryPath +
                                           "\NFSe\Schemas\" &
                                           Ds_Municipio_Busca & "\" & arquivoSchemaConsLote & ".xsd") = False Then

                                MsgBox("Arquivo de Schema XSD para Consulta NFS-e não Existe.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                Exit Sub

                            End If

                    End Select

                    ' Any configured name has XML_Consulta_NFSE_Situacao build the query.
                    ' ValidaXml below then checks \NFSe\consSitNFSe.xml against the chosen schema.
                    Select Case Ds_Software_NFSE

                        Case "NÃO CONFIGURADO"

                            MsgBox("Módulo de Recepção da NFS-e não Configurado no Cadastro da Filial!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            Exit Sub

                        Case ""

                            MsgBox("Módulo de Recepção da NFS-e não Configurado no Cadastro da Filial!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            Exit Sub

                        Case Else

                            nfse.XML_Consulta_NFSE_Situacao(cdLanctoNota, mNota, Ds_Software_NFSE)

                    End Select

                    ' For INFISC the query is built and sent without schema validation.
                    If Ds_Software_NFSE <> "INFISC" Then

                        If Not nfse.ValidaXml(My.Application.Info.DirectoryPath & "\NFSe\consSitNFSe.xml",
                                              My.Application.Info.DirectoryPath &
                                              "\NFSe\Schemas\" &
                                              Ds_Municipio_Busca & "\" & arquivoSchemaConsLote & ".xsd",
                                              Ds_Software_NFSE,
                                              1) Then

                            ' The validation message is copied to the row, and the status query is
                            ' never sent.
                            Vetor_Falha_NFe(Vetor_X) = nfse.Erros

                            Exit Sub

                        End If

                    End If

                End If

                ' This send reports errors through nfse.Erros, not through a return value. A
                ' non-empty value ends the method before the lot query.
                nfse.WS_Consulta_Situacao(Variaveis.Ds_Nome_Certificado,
                                          Ds_Software_NFSE,
                                          mNota,
                                          diretorioOrgao,
                                          1)

                If nfse.Erros <> "" Then

                    Vetor_Falha_NFe(Vetor_X) = nfse.Erros

                    Exit Sub

                End If

                ' This second lookup, for "ConsultarLoteRps", overwrites arquivoSchemaConsLote and
                ' diretorioOrgao, so the lot query uses its own schema name and directory. It
                ' keeps the Ds_Municipio_Busca folder chosen above. A False return ends the method
                ' after a successful status query.
                If Ds_Software_NFSE <> "MGM" AndAlso
                   nfse.WebService("ConsultarLoteRps",
                                   arquivoSchemaConsLote,
                                   diretorioOrgao, True) Then

                    If Trim(arquivoSchemaConsLote) = "" Then

                        MsgBox("Arquivo de Schema XSD para Consulta NFS-e não Configurado.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                    Else

                        ' These three names skip the existence check. Every other name needs the
                        ' lot schema file in the same folder as the status schema.
                        Select Case Ds_Software_NFSE

                            Case "ISS ONLINE",
                                 "GOVERNA",
                                 "E-TRANSPARENCIA"

                            Case Else

                                If File.Exists(My.Application.Info.DirectoryPath &
                                               "\NFSe\Schemas\" &
                                               Ds_Municipio_Busca & "\" & arquivoSchemaConsLote & ".xsd") = False Then

                                    MsgBox("Arquivo de Schema XSD para Consulta Lote NFS-e por RPS não Existe.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                    Exit Sub

                                End If

                        End Select

                        ' The validation below uses the same consSitNFSe.xml path as the status
                        ' phase, this time against the lot schema.
                        nfse.XML_Consulta_NFSE_Lote(cdLanctoNota, mNota, Ds_Software_NFSE)

                        If Ds_Software_NFSE <> "INFISC" Then

                            If Not nfse.ValidaXml(My.Application.Info.DirectoryPath & "\NFSe\consSitNFSe.xml",
                                                  My.Application.Info.DirectoryPath &
                                                  "\NFSe\Schemas\" &
                                                  Ds_Municipio_Busca & "\" & arquivoSchemaConsLote & ".xsd",
                                                  Ds_Software_NFSE,
                                                  1) Then

                                Vetor_Falha_NFe(Vetor_X) = nfse.Erros

                                Exit Sub

                            End If

                        End If

                        ' This send follows the same error protocol as the status send: nfse.Erros
                        ' is read afterwards rather than a return value.
                        nfse.WS_Consulta_Lote(Variaveis.Ds_Nome_Certificado,
                                              Ds_Software_NFSE,
                                              mNota,
                                              diretorioOrgao,
                                              1)

                        ' When Erros is empty after both sends, the row in Vetor_Falha_NFe is left
                        ' untouched.
                        If nfse.Erros <> "" Then

                            Vetor_Falha_NFe(Vetor_X) = nfse.Erros

                            Exit Sub

                        End If

                    End If

                End If

            End If

        End If

    End Sub

End Class
