' Queries a municipal NFS-e service for the RPS batch behind the invoice shown on the form: first
' the batch situation, then the batch itself. A jalneMex.Conexao is filled from the main form's
' session state and handed to a jalneMex.nfse object, which reads the signing certificate and
' environment and makes every service call. Each of the two queries runs the same chain:
' WebService gives the schema name, Ds_Software_NFSE (plus the municipality code for own-city
' systems) picks the schema folder, the .xsd file must exist, and the request XML is built and,
' for listed systems, validated before it is sent. The situation query must come first, because
' Pasta and Identificador are reused and overwritten for the lot query.
' Variaveis.Ds_Nome_Certificado is shared across calls as a cached certificate name, and
' Variaveis.Codigo_Pesquisado feeds Localizar at the end.
Imports System.IO
Imports System.Math
Imports System.Xml
Imports System.Security.Cryptography.X509Certificates
Imports Microsoft.VisualBasic
Imports nMivorio.Ciano.Edi.Aplicacao
Imports Mivorio.Empresarial.Bibliotecas
Imports jalneMex
Imports System.Xml.XPath
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Design.ViewModels
Imports IntegradorApiPrefeitura
Imports System.Net.Http
Imports System.Xml.Serialization

Partial Public Class frm_Notas_Faturamento_NFSe
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the situation query and then the batch query for the invoice in lbl_Cod. Every stop
    ''' returns False, and any exception is reported and returns False. True only means no stop was hit,
    ''' because the results of the service calls are never inspected here.
    ''' </summary>
    Private Function Consulta_Situacao_Lote_NFSE_WS() As Boolean
        ' Starts True and is only ever set to False, so reaching the final Return without a stop
        ' gives True.
        Dim blnRetorno As Boolean = True
        Try
            ' Reads X_CANCELAMENTO_NFSE for the launch whose CD_LANCAMENTO equals lbl_Cod.Text,
            ' with the text placed into the filter as is; a True result stops both queries before
            ' any service call is made.
            If Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "X_CANCELAMENTO_NFSE", "TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " & lbl_Cod.Text, "", "") Then
                blnRetorno = False
                Return blnRetorno
            End If
            ' Copies user, period, UF, status bar, database and log connections, company, branch,
            ' user codes, menus and the HTTP proxy from frm_Principal, ConexaoBd and Variaveis.
            ' The nfse object therefore works in the same session context as the main form.
            Dim Proxy As New jalneMex.Conexao
            Proxy.Ds_Usuario = frm_Principal.st_Usuario.Text
            Proxy.Ds_Periodo = frm_Principal.st_Periodo.Text
            Proxy.Ds_UF = frm_Principal.st_UF.Text
            Proxy.st_Status_Principal = frm_Principal.st_Status
            Proxy.Tag_Exportacao = ""
            Proxy.frm_Pai_Principal = frm_Principal
            Proxy.CnBanco_Principal = ConexaoBd.CnBanco
            Proxy.CnBanco_Log_Principal = ConexaoBd.CnBanco_Log
            Proxy.X_Database_Log_Principal = Variaveis.X_Database_Log
            Proxy.Codigo_Empresa_Principal = Variaveis.Codigo_Empresa
            Proxy.Codigo_Filial_Principal = Variaveis.Codigo_Filial
            Proxy.Codigo_Usuario_Principal = Variaveis.Codigo_Usuario
            Proxy.ErrorProvider_Principal = frm_Principal.ErrorProvider
            Proxy.img_Menus_Principal = frm_Principal.img_Menus
            Proxy.sta_Menu_Principal = frm_Principal.sta_Menu
            Proxy.Proxy_Principal = Get_Proxy()
            ' The nfse object is tied to this invoice through the document number and launch code,
            ' and the same instance serves both the situation query and the lot query.
            Dim nfse = New jalneMex.nfse(Proxy)
            nfse.Nr_Documento = ed_Documento.Text
            nfse.Cod_Lancamento = lbl_Cod.Text
            ' The certificate name is cached in the shared Variaveis.Ds_Nome_Certificado, so
            ' Busca_Nome_X509 runs only when the cache is blank. It is skipped for SIMPLISS and
            ' AGILI BLUE - CORE, which may go ahead with a blank name. For every other system, a
            ' blank result from the lookup returns False with no message.
            If Not Funcoes.Contains(Ds_Software_NFSE, New String() {"SIMPLISS", "AGILI BLUE - CORE"}) AndAlso Variaveis.Ds_Nome_Certificado.Trim.Equals("") Then
                Variaveis.Ds_Nome_Certificado = nfse.Busca_Nome_X509
                If Variaveis.Ds_Nome_Certificado.Trim.Equals("") Then
                    Return False
                End If
            End If
            nfse.Ds_Nome_Certificado = Variaveis.Ds_Nome_Certificado
            ' Ambiente_NFSE runs only after the certificate name is assigned and before the first
            ' WebService call, so the service lookups use the environment it sets.
            nfse.Ambiente_NFSE()
            ' DoEvents lets the status bar repaint before the blocking service and file work that
            ' follows.
            frm_Principal.st_Status.Text = "Aguarde... Buscando Schema NFS-e."
            Application.DoEvents()
            Dim Retorno As String = ""
            Dim Identificador As String = ""
            Dim Pasta As String = ""
            ' Looks up the ConsultarSituacaoLoteRps operation. Identificador is checked straight
            ' afterwards as the schema file name, so if it is still blank the operation has no
            ' schema configured. A False result stops the query silently.
            If nfse.WebService("ConsultarSituacaoLoteRps", Identificador, Retorno, True) = False Then
                blnRetorno = False
                Return blnRetorno
            End If
            If Trim(Identificador) = "" Then
                MsgBox("Arquivo de Schema XSD para Consulta NFS-e não Configurado.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                blnRetorno = False
                Return blnRetorno
            End If
            ' Maps the system name to its folder under NFSe\Schemas. For example,
            ' "GINFES-FORTALEZA" maps to "Ginfes", which gives <app
            ' dir>\NFSe\Schemas\Ginfes\<Identificador>.xsd. A name not listed here leaves Pasta as
            ' "".
            Select Case Ds_Software_NFSE
                Case "ABASE"
                    Pasta = "ABASE"
                Case "AGILI"
                    Pasta = "Agili"
                Case "AGILI BLUE"
                    Pasta = "AGILI BLUE"
                Case "AGILI BLUE - CORE"
                    Pasta = "AGILI BLUE - CORE"
                Case "BOA-NOTA"
                    Pasta = "BoaNota"
                Case "DSFNET"
                    Pasta = "DSFNET"
                Case "DUETO"
                    Pasta = "DUETO"
                Case "EQUIPLANO"
                    Pasta = "EQUIPLANO"
                Case "FINTELISS"
                    Pasta = "FIntelISS"
                Case "FLY-NOTA"
                    Pasta = "FlyNota"
                Case "ISISS"
                    Pasta = "ISISS"
                Case "ISSINTEL"
                    Pasta = "IssIntel"
                Case "ISSNET"
                    Pasta = "IssNet"
                Case "GINFES", "GINFES-FORTALEZA"
                    Pasta = "Ginfes"
                Case "GOVBR"
                    Pasta = "GOVBR"
                Case "GOVERNA"
                    MsgBox("Consulta Situação NFS-e não Disponível para GOVERNA!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                    blnRetorno = False
                    Return blnRetorno
                Case "MODERNA"
                    Pasta = "MODERNA"
                Case "NOTACONTROL"
                    Pasta = "NotaControl"
                Case "NOTA LEGAL", "BHSISS"
                    Pasta = "NotaLegal"
                Case "PUBLICA"
                    Pasta = "PUBLICA"
                Case "SIMPLISS"
                    Pasta = "SIMPLISS"
                Case "WEBISS"
                    Pasta = "WebIss"
                Case "SIGISS"
                    Pasta = "SIGISS"
                Case "THEMA"
                    Pasta = "THEMA"
                Case "ELOTECH"
                    Pasta = "ELOTECH"
                Case "FISS-LEX"
                    Pasta = "FISS-LEX"
                Case "GOV-DIGITAL"
                    Pasta = "GOV-DIGITAL"
                Case "PRÓPRIO DO MUNICÍPIO"
                    ' Own-city systems choose the folder by nfse.Cod_Rais_Municipio instead of the
                    ' system name. Any value not listed stops the query with a message.
                    Select Case nfse.Cod_Rais_Municipio
                        Case "4307005"
                            Pasta = "Erechim_RS"
                        Case "4108304"
                            Pasta = "Foz_Iguacu_PR"
                        Case "5208707"
                            Pasta = "Goiania_GO"
                        Case "3136702"
                            Pasta = "Juiz_Fora_MG"
                        Case "4115200"
                            Pasta = "Maringa_PR"
                        Case "2408102"
                            Pasta = "Natal_RN"
                        Case "2611606"
                            Pasta = "Recife_PE"
                        Case "2927408"
                            Pasta = "Salvador_BA"
                        Case "1600600"
                            Pasta = "Santana_AP"
                        Case "4318705"
                            Pasta = "Sao_Leopoldo_RS"
                        Case "3534708"
                            Pasta = "Ourinhos_SP"
                        Case "3550308"
                            Pasta = "Sao_Paulo_SP"
                        Case Else
                            MsgBox("Consulta NFS-e não Disponível para o Município Atual.!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                            blnRetorno = False
                            Return blnRetorno
                    End Select
            End Select
            ' The schema must be on disk before any request XML is built, so a missing file stops
            ' the query before anything is sent.
            If Not IO.File.Exists(My.Application.Info.DirectoryPath & "\NFSe\Schemas\" & Pasta & "\" & Identificador & ".xsd") Then
                MsgBox("Arquivo de Schema XSD para Consulta NFS-e não Existe.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                blnRetorno = False
                Return blnRetorno
            End If
            ' Only "NÃO CONFIGURADO" and the empty name act here. Every other listed case is empty
            ' and falls through to building the request.
            Select Case Ds_Software_NFSE
                Case "ABASE"
                Case "AGILI"
                Case "AGILI BLUE"
                Case "AGILI BLUE - CORE"
                Case "BOA-NOTA"
                Case "DSFNET"
                Case "DUETO"
                Case "EQUIPLANO"
                Case "FINTELISS"
                Case "FLY-NOTA"
                Case "GINFES"
                Case "GINFES-FORTALEZA"
                Case "GOVBR"
                Case "GOVERNA"
                Case "ISISS"
                Case "ISSINTEL"
                Case "ISSNET"
                Case "MODERNA"
                Case "NOTACONTROL"
                Case "NOTA LEGAL"
                Case "BHSISS"
                Case "PUBLICA"
                Case "GOV-DIGITAL"
                Case "SIMPLISS"
                Case "SIGISS"
                Case "WEBISS"
                Case "THEMA"
                Case "ELOTECH"
                Case "FISS-LEX"
                Case "E-TRANSPARENCIA"
                Case "PRÓPRIO DO MUNICÍPIO"
                Case "NÃO CONFIGURADO"
                    MsgBox("Módulo de Recepção da NFS-e não Configurado no Cadastro da Filial!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                    blnRetorno = False
                    Return blnRetorno
                Case ""
                    MsgBox("Módulo de Recepção da NFS-e não Configurado no Cadastro da Filial!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                    blnRetorno = False
                    Return blnRetorno
            End Select
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            nfse.XML_Consulta_NFSE_Situacao(lbl_Cod.Text, ed_Documento.Text, Ds_Software_NFSE)
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            Select Case Ds_Software_NFSE
                ' The XML_Consulta_NFSE_Situacao call just above writes the request that is
                ' validated here, at NFSe\consSitNFSe.xml, against the schema found above; a
                ' validation failure returns False. GOVBR, SIGISS and AGILI BLUE - CORE are not in
                ' this list and send without validation.
                Case "ABASE", "AGILI", "AGILI BLUE", "BOA-NOTA", "DSFNET", "DUETO", "EQUIPLANO", "FINTELISS", "FLY-NOTA",
                     "GINFES", "ISISS", "ISSINTEL", "ISSNET", "MODERNA", "NOTACONTROL-ABRASF", "NOTA LEGAL", "PUBLICA", "WEBISS", "THEMA",
                     "ELOTECH", "FISS-LEX", "GOV-DIGITAL", "BHSISS", "GINFES-FORTALEZA", "SIMPLISS"
                    If Not nfse.ValidaXml(My.Application.Info.DirectoryPath & "\NFSe\consSitNFSe.xml", My.Application.Info.DirectoryPath & "\NFSe\Schemas\" & Pasta & "\" & Identificador & ".xsd", Ds_Software_NFSE, 0) Then
                        Return False
                    End If
                Case "PRÓPRIO DO MUNICÍPIO"
                    Select Case nfse.Cod_Rais_Municipio
                        ' These two municipality values send the situation request without schema
                        ' validation; every other own-city value is validated.
                        Case "3534708", "3534401"
                        Case Else
                            If Not nfse.ValidaXml(My.Application.Info.DirectoryPath & "\NFSe\consSitNFSe.xml", My.Application.Info.DirectoryPath & "\NFSe\Schemas\" & Pasta & "\" & Identificador & ".xsd", Ds_Software_NFSE, 0) Then
                                Return False
                            End If
                    End Select
                ' NOTACONTROL goes straight to the service call with no schema validation.
                Case "NOTACONTROL"
            End Select
            ' Sends the situation query with the cached certificate name, the system name and the
            ' document number, and Retorno is passed along. Its result is not inspected, so the
            ' lot query always follows.
            nfse.WS_Consulta_Situacao(Variaveis.Ds_Nome_Certificado, Ds_Software_NFSE, ed_Documento.Text, Retorno, 0)
            ' The second lookup, for ConsultarLoteRps, overwrites Identificador with the lot
            ' schema name and reuses Retorno. A False result stops the query silently.
            If nfse.WebService("ConsultarLoteRps", Identificador, Retorno, True) = False Then
                blnRetorno = False
                Return blnRetorno
            End If
            ' ISS ONLINE and GOVERNA skip the blank-schema check; GOVERNA stops with its own
            ' message in the mapping below anyway.
            Select Case Ds_Software_NFSE
                Case "ISS ONLINE", "GOVERNA"
                Case Else
                    If Trim(Identificador) = "" Then
                        MsgBox("Arquivo de Schema XSD para Consulta NFS-e não Configurado.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                        blnRetorno = False
                        Return blnRetorno
                    End If
            End Select
            ' Pasta is recomputed for the lot schema. Unlike the first mapping, AGILI BLUE, AGILI
            ' BLUE - CORE and municipality 5208707 stop here. For those systems the situation
            ' query has already been sent before False is returned.
            Select Case Ds_Software_NFSE
                Case "ABASE"
                    Pasta = "ABASE"
                Case "AGILI"
                    Pasta = "Agili"
                Case "AGILI BLUE"
                    MsgBox("Consulta Lote NFS-e não Disponível para Agili Blue!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                    Return False
                Case "AGILI BLUE - CORE"
                    MsgBox("Consulta Lote NFS-e não Disponível para Agili Blue - Core!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                    Return False
                Case "BOA-NOTA"
                    Pasta = "BoaNota"
                Case "DSFNET"
                    Pasta = "DSFNET"
                Case "DUETO"
                    Pasta = "DUETO"
                Case "EQUIPLANO"
                    Pasta = "EQUIPLANO"
                Case "FINTELISS"
                    Pasta = "FIntelISS"
                Case "FLY-NOTA"
                    Pasta = "FlyNota"
                Case "GINFES", "GINFES-FORTALEZA"
                    Pasta = "Ginfes"
                Case "GOVBR"
                    Pasta = "GOVBR"
                Case "GOVERNA"
                    MsgBox("Consulta Lote NFS-e não Disponível para GOVERNA!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                    blnRetorno = False
                    Return blnRetorno
                Case "ISISS"
                    Pasta = "ISISS"
                Case "ISSINTEL"
                    Pasta = "IssIntel"
                Case "ISSNET"
                    Pasta = "IssNet"
                Case "MODERNA"
                    Pasta = "MODERNA"
                Case "NOTACONTROL"
                    Pasta = "NotaControl"
                Case "NOTA LEGAL", "BHSISS"
                    Pasta = "NotaLegal"
                Case "PUBLICA"
                    Pasta = "PUBLICA"
                Case "SIMPLISS"
                    Pasta = "SIMPLISS"
                Case "WEBISS"
                    Pasta = "WebIss"
                Case "SIGISS"
                    Pasta = "SIGISS"
                Case "THEMA"
                    Pasta = "THEMA"
                Case "ELOTECH"
                    Pasta = "ELOTECH"
                Case "FISS-LEX"
                    Pasta = "FISS-LEX"
                Case "GOV-DIGITAL"
                    Pasta = "GOV-DIGITAL"
                Case "PRÓPRIO DO MUNICÍPIO"
                    Select Case nfse.Cod_Rais_Municipio
                        Case "4307005"
                            Pasta = "Erechim_RS"
                        Case "4108304"
                            Pasta = "Foz_Iguacu_PR"
                        Case "5208707"
                            MsgBox("Consulta Lote NFS-e não Disponível para GOIANIA!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                            blnRetorno = False
                            Return blnRetorno
                        Case "3136702"
                            Pasta = "Juiz_Fora_MG"
                        Case "4115200"
                            Pasta = "Maringa_PR"
                        Case "2408102"
                            Pasta = "Natal_RN"
                        Case "2611606"
                            Pasta = "Recife_PE"
                        Case "2927408"
                            Pasta = "Salvador_BA"
                        Case "1600600"
                            Pasta = "Santana_AP"
                        Case "4318705"
                            Pasta = "Sao_Leopoldo_RS"
                        Case "3534708"
                            Pasta = "Ourinhos_SP"
                        Case "3550308"
                            Pasta = "Sao_Paulo_SP"
                        Case Else
                            MsgBox("Consulta Lote NFS-e não Disponível para o Município Atual.!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                            blnRetorno = False
                            Return blnRetorno
                    End Select
            End Select
            ' Same existence check as for the situation schema, now for the lot schema file chosen
            ' by the new Pasta and Identificador.
            If Not IO.File.Exists(My.Application.Info.DirectoryPath & "\NFSe\Schemas\" & Pasta & "\" & Identificador & ".xsd") Then
                MsgBox("Arquivo de Schema XSD para Consulta Lote NFS-e por RPS não Existe.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                blnRetorno = False
                Return blnRetorno
            End If
            ' As before, only "NÃO CONFIGURADO" and the empty name stop here, and every other
            ' listed case falls through.
            Select Case Ds_Software_NFSE
                Case "ABASE"
                Case "AGILI"
                Case "AGILI BLUE"
                Case "AGILI BLUE - CORE"
                Case "BOA-NOTA"
                Case "DSFNET"
                Case "DUETO"
                Case "EQUIPLANO"
                Case "FINTELISS"
                Case "FLY-NOTA"
                Case "GINFES"
                Case "GINFES-FORTALEZA"
                Case "GOVBR"
                Case "GOVERNA"
                Case "ISISS"
                Case "ISSINTEL"
                Case "ISSNET"
                Case "ISS ONLINE"
                Case "MODERNA"
                Case "NOTACONTROL"
                Case "NOTA LEGAL"
                Case "BHSISS"
                Case "PUBLICA"
                Case "GOV-DIGITAL"
                Case "SIGISS"
                Case "SIMPLISS"
                Case "WEBISS"
                Case "THEMA"
                Case "ELOTECH"
                Case "FISS-LEX"
                Case "E-TRANSPARENCIA"
                Case "PRÓPRIO DO MUNICÍPIO"
                Case "NÃO CONFIGURADO"
                    MsgBox("Módulo de Recepção da NFS-e não Configurado no Cadastro da Filial!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                    blnRetorno = False
                    Return blnRetorno
                Case ""
                    MsgBox("Módulo de Recepção da NFS-e não Configurado no Cadastro da Filial!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                    blnRetorno = False
                    Return blnRetorno
            End Select
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            nfse.XML_Consulta_NFSE_Lote(lbl_Cod.Text, ed_Documento.Text, Ds_Software_NFSE)
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            Select Case Ds_Software_NFSE
                ' This list differs from the situation-query list. Every own-city system is
                ' validated with no municipality exception, while MODERNA, GOVBR, SIGISS and AGILI
                ' BLUE - CORE skip validation.
                Case "ABASE", "AGILI", "AGILI BLUE", "BOA-NOTA", "DSFNET", "DUETO", "EQUIPLANO", "FINTELISS", "FLY-NOTA",
                     "GINFES", "ISISS", "ISSINTEL", "ISSNET", "NOTACONTROL-ABRASF", "NOTA LEGAL", "PUBLICA", "PRÓPRIO DO MUNICÍPIO",
                     "WEBISS", "THEMA", "ELOTECH", "FISS-LEX", "GOV-DIGITAL", "BHSISS", "GINFES-FORTALEZA", "SIMPLISS"
                    ' Validates the XML at NFSe\consSitNFSe.xml against the lot schema resolved
                    ' above; a failure returns False.
                    If Not nfse.ValidaXml(My.Application.Info.DirectoryPath & "\NFSe\consSitNFSe.xml", My.Application.Info.DirectoryPath & "\NFSe\Schemas\" & Pasta & "\" & Identificador & ".xsd", Ds_Software_NFSE, 0) Then
                        blnRetorno = False
                        Return blnRetorno
                    End If
                Case "NOTACONTROL"
            End Select
            ' Sends the lot query with the same certificate, system name and document number. As
            ' with the situation call, its result is not checked here.
            nfse.WS_Consulta_Lote(Variaveis.Ds_Nome_Certificado, Ds_Software_NFSE, ed_Documento.Text, Retorno, 0)
            ' Only for NOTA LEGAL, WEBISS, BHSISS and own-city municipality 4108304, and only when
            ' lbl_Cod.Text is numeric, Localizar runs after the lot query. The shared
            ' Variaveis.Codigo_Pesquisado is set first because Localizar takes no arguments.
            Select Case Ds_Software_NFSE
                Case "NOTA LEGAL", "WEBISS", "BHSISS"
                    If IsNumeric(lbl_Cod.Text) Then
                        Variaveis.Codigo_Pesquisado = lbl_Cod.Text
                        Call Localizar()
                    End If
                Case "PRÓPRIO DO MUNICÍPIO"
                    Select Case nfse.Cod_Rais_Municipio
                        Case "4108304"
                            If IsNumeric(lbl_Cod.Text) Then
                                Variaveis.Codigo_Pesquisado = lbl_Cod.Text
                                Call Localizar()
                            End If
                    End Select
            End Select
            ' Still True here, since every stop above has already returned False.
            Return blnRetorno
        Catch ex As Exception
            ' The error is reported through Trata_Erros and the caller sees False.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            blnRetorno = False
            Return blnRetorno
        End Try
    End Function

End Class
