' Queries a municipal NFS-e web service in two stages for the invoice on this form: first the
' situation of its RPS batch, then the batch itself. Both stages follow the same order. The nfse
' object asks WebService for the schema name of the operation. A provider-specific schema folder
' is resolved, and the request XML is built and validated against that schema. Finally the service
' is called. Cod_Mun, Schema_Encontrado and Xml_Retorno are reused across the two stages. Any
' check that fails shows a message where one exists and makes the function return False.
Imports System.Data.SqlClient
Imports Microsoft.Win32
Imports System.Math
Imports Newtonsoft.Json
Imports System.Net.Mail
Imports System.Net.Http
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.IntegracaoDeskManager
Imports jalneMex
Imports System.Reflection.MethodBase

Partial Public Class frm_Notas_Faturamento

    ''' <summary>
    ''' Returns True only when both stages run to their service calls without an early exit or
    ''' exception. The replies of the two service calls are not inspected here, so True means the
    ''' steps ran rather than that the batch was processed.
    ''' </summary>
    Private Function Consulta_Situacao_Lote_NFSE_WS() As Boolean

        Dim Schema_Encontrado As String
        Dim Cod_Mun As String

        ' The result starts as True. Every failure path assigns False before Exit Function, and
        ' the Catch block does the same.
        Consulta_Situacao_Lote_NFSE_WS = True

        Try

            ' When the lookup of X_CANCELAMENTO_NFSE for the record keyed by lbl_Cod.Text returns
            ' True, neither query is attempted and the function returns False.
            If Funcoes.Busca_Campo_Tabela(GetCurrentMethod.Name, Name, "X_CANCELAMENTO_NFSE", "TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " & lbl_Cod.Text, "", "") Then
                Consulta_Situacao_Lote_NFSE_WS = False
                Exit Function
            End If

            Dim Conexao_Principal As New Conexao

            Conexao_Principal.Ds_Usuario = frm_Principal.st_Usuario.Text
            Conexao_Principal.Ds_Periodo = frm_Principal.st_Periodo.Text
            Conexao_Principal.Ds_UF = frm_Principal.st_UF.Text
            Conexao_Principal.st_Status_Principal = frm_Principal.st_Status
            Conexao_Principal.Tag_Exportacao = ""
            Conexao_Principal.frm_Pai_Principal = frm_Principal
            Conexao_Principal.CnBanco_Principal = ConexaoBd.CnBanco
            Conexao_Principal.CnBanco_Log_Principal = ConexaoBd.CnBanco_Log
            Conexao_Principal.X_Database_Log_Principal = Variaveis.X_Database_Log
            Conexao_Principal.Codigo_Empresa_Principal = Variaveis.Codigo_Empresa
            Conexao_Principal.Codigo_Filial_Principal = Variaveis.Codigo_Filial
            Conexao_Principal.Codigo_Usuario_Principal = Variaveis.Codigo_Usuario
            Conexao_Principal.ErrorProvider_Principal = frm_Principal.ErrorProvider
            Conexao_Principal.img_Menus_Principal = frm_Principal.img_Menus
            Conexao_Principal.sta_Menu_Principal = frm_Principal.sta_Menu
            Conexao_Principal.Proxy_Principal = Procedures.Get_Proxy()

            ' Nr_Documento and Cod_Lancamento come from the form's document field and record code.
            ' The same two fields are passed again to the XML builders and service calls below.
            Dim NFSE As New nfse(Conexao_Principal)

            NFSE.Nr_Documento = ed_Documento.Text

            NFSE.Cod_Lancamento = lbl_Cod.Text

            ' The certificate name is cached in Variaveis, so Busca_Nome_X509 runs only while the
            ' cache is blank and later calls reuse it. If the lookup still yields blank, the
            ' function returns False. SIMPLISS and AGILI BLUE - CORE skip this step, so for them
            ' the name may stay blank and is passed on as is.
            If Not Funcoes.Contains(Ds_Software_NFSE, {"SIMPLISS", "AGILI BLUE - CORE"}) Then
                If Variaveis.Ds_Nome_Certificado.Trim.Equals("") Then
                    Variaveis.Ds_Nome_Certificado = NFSE.Busca_Nome_X509
                    If Variaveis.Ds_Nome_Certificado.Trim.Equals("") Then
                        Consulta_Situacao_Lote_NFSE_WS = False
                        Exit Function
                    End If
                End If
            End If

            NFSE.Ds_Nome_Certificado = Variaveis.Ds_Nome_Certificado

            ' Ambiente_NFSE runs after the certificate name is set and before either WebService
            ' lookup.
            NFSE.Ambiente_NFSE()

            frm_Principal.st_Status.Text = "Aguarde... Buscando Schema NFS-e."

            ' DoEvents lets the status bar repaint the waiting message before the blocking service
            ' work that follows.
            Application.DoEvents()

            Dim Xml_Retorno As String

            Xml_Retorno = ""

            Schema_Encontrado = ""

            Cod_Mun = ""

            ' Schema_Encontrado and Xml_Retorno are reset to empty just before this call and read
            ' afterwards. The call is expected to fill them for the ConsultarSituacaoLoteRps
            ' operation.
            If Not NFSE.WebService("ConsultarSituacaoLoteRps", Schema_Encontrado, Xml_Retorno, True) Then

                Consulta_Situacao_Lote_NFSE_WS = False

                Exit Function

            End If

            ' A blank schema name means the operation has no schema configured for this provider,
            ' so the query stops here.
            If Trim(Schema_Encontrado) = "" Then

                MsgBox("Arquivo de Schema XSD para Consulta NFS-e não Configurado.", vbExclamation + vbOKOnly, My.Application.Info.Title)

                Consulta_Situacao_Lote_NFSE_WS = False

                Exit Function

            End If

            ' Maps the provider code to its schema folder name under NFSe\Schemas. Folder names
            ' differ in case and shape from the codes: GINFES-FORTALEZA uses Ginfes, and BHSISS
            ' shares NotaLegal. Provider codes not listed, such as NOTACONTROL-ABRASF or ISS
            ' ONLINE, leave Cod_Mun empty, so the path built below has an empty folder segment.
            Select Case Ds_Software_NFSE

                Case "ABACO"

                    Cod_Mun = "ABACO"

                Case "ABASE"

                    Cod_Mun = "ABASE"

                Case "AGILI"

                    Cod_Mun = "Agili"

                Case "AGILI BLUE"

                    Cod_Mun = "AGILI BLUE"

                Case "AGILI BLUE - CORE"

                    Cod_Mun = "AGILI BLUE - CORE"

                Case "BOA-NOTA"

                    Cod_Mun = "BoaNota"

                Case "DSFNET"

                    Cod_Mun = "DSFNET"

                Case "DUETO"

                    Cod_Mun = "DUETO"

                Case "EQUIPLANO"

                    Cod_Mun = "EQUIPLANO"

                Case "FINTELISS"

                    Cod_Mun = "FIntelISS"

                Case "FLY-NOTA"

                    Cod_Mun = "FlyNota"

                Case "ISISS"

                    Cod_Mun = "ISISS"

                Case "ISSINTEL"

                    Cod_Mun = "IssIntel"

                Case "ISSNET"

                    Cod_Mun = "IssNet"

                Case "GINFES", "GINFES-FORTALEZA"

                    Cod_Mun = "Ginfes"

                Case "GOVBR"

                    Cod_Mun = "GOVBR"

                Case "GOVERNA"

                    ' GOVERNA is rejected before any XML is built.
                    MsgBox("Consulta Situação NFS-e não Disponível para GOVERNA!", vbExclamation + vbOKOnly, My.Application.Info.Title)

                    Consulta_Situacao_Lote_NFSE_WS = False

                    Exit Function

                Case "MODERNA"

                    Cod_Mun = "MODERNA"

                Case "NOTACONTROL"

                    Cod_Mun = "NotaControl"

                Case "NOTA LEGAL", "BHSISS"

                    Cod_Mun = "NotaLegal"

                Case "PUBLICA"

                    Cod_Mun = "PUBLICA"

                Case "SIMPLISS"

                    Cod_Mun = "SIMPLISS"

                Case "WEBISS"

                    Cod_Mun = "WebIss"

                Case "SIGISS"

                    Cod_Mun = "SIGISS"

                Case "THEMA"

                    Cod_Mun = "THEMA"

                Case "ELOTECH"

                    Cod_Mun = "ELOTECH"

                Case "FISS-LEX"

                    Cod_Mun = "FISS-LEX"

                Case "GOV-DIGITAL"

                    Cod_Mun = "GOV-DIGITAL"

                ' For providers run by the municipality itself, the folder comes from
                ' NFSE.Cod_Rais_Municipio. For example, code 3550308 selects Sao_Paulo_SP. Codes
                ' not listed abort the query.
                Case "PRÓPRIO DO MUNICÍPIO"

                    Select Case NFSE.Cod_Rais_Municipio

                        Case "4307005"

                            Cod_Mun = "Erechim_RS"

                        Case "4108304"

                            Cod_Mun = "Foz_Iguacu_PR"

                        Case "5208707"

                            Cod_Mun = "Goiania_GO"

                        Case "3136702"

                            Cod_Mun = "Juiz_Fora_MG"

                        Case "4115200"

                            Cod_Mun = "Maringa_PR"

                        Case "2408102"

                            Cod_Mun = "Natal_RN"

                        Case "2611606"

                            Cod_Mun = "Recife_PE"

                        Case "2927408"

                            Cod_Mun = "Salvador_BA"

                        Case "1600600"

                            Cod_Mun = "Santana_AP"

                        Case "4318705"

                            Cod_Mun = "Sao_Leopoldo_RS"

                        Case "3534708"

                            Cod_Mun = "Ourinhos_SP"

                        Case "3550308"

                            Cod_Mun = "Sao_Paulo_SP"

                        Case Else

                            MsgBox("Consulta NFS-e não Disponível para o Município Atual.!", vbExclamation + vbOKOnly, My.Application.Info.Title)

                            Consulta_Situacao_Lote_NFSE_WS = False

                            Exit Function

                    End Select

            End Select

            ' With Cod_Mun = Ginfes and a schema name S, this checks <application
            ' folder>\NFSe\Schemas\Ginfes\S.xsd. The same path is used for validation below, so a
            ' missing file stops the query before any request is sent.
            If Not System.IO.File.Exists(My.Application.Info.DirectoryPath & "\NFSe\Schemas\" & Cod_Mun & "\" & Schema_Encontrado & ".xsd") Then

                MsgBox("Arquivo de Schema XSD para Consulta NFS-e não Existe.", vbExclamation + vbOKOnly, My.Application.Info.Title)

                Consulta_Situacao_Lote_NFSE_WS = False

                Exit Function

            End If

            ' The unconfigured-provider cases are only caught here, after the folder mapping and
            ' the file check. Only the Case Else branch builds the request.
            Select Case Ds_Software_NFSE

                Case "NÃO CONFIGURADO"

                    MsgBox("Módulo de Recepção da NFS-e não Configurado no Cadastro da Filial!", vbExclamation + vbOKOnly, My.Application.Info.Title)

                    Consulta_Situacao_Lote_NFSE_WS = False

                    Exit Function

                Case ""

                    MsgBox("Módulo de Recepção da NFS-e não Configurado no Cadastro da Filial!", vbExclamation + vbOKOnly, My.Application.Info.Title)

                    Consulta_Situacao_Lote_NFSE_WS = False

                    Exit Function

                Case Else

                    ' Builds the situation request for this record and document. It is validated
                    ' below as NFSe\consSitNFSe.xml in the application folder.
                    NFSE.XML_Consulta_NFSE_Situacao(lbl_Cod.Text, ed_Documento.Text, Ds_Software_NFSE)

                    ' Only the listed providers are schema-validated before sending. Others, such
                    ' as GOVBR, NOTACONTROL and AGILI BLUE - CORE, go straight to the service
                    ' call. A failed validation aborts with False.
                    Select Case Ds_Software_NFSE

                        Case "ABACO", "ABASE", "AGILI", "AGILI BLUE", "BOA-NOTA", "DSFNET", "DUETO", "EQUIPLANO", "FINTELISS",
                             "FLY-NOTA", "GINFES", "ISISS", "ISSINTEL", "ISSNET", "MODERNA", "NOTACONTROL-ABRASF",
                             "NOTA LEGAL", "PUBLICA", "WEBISS", "SIGISS", "THEMA", "ELOTECH", "FISS-LEX", "GOV-DIGITAL", "BHSISS", "GINFES-FORTALEZA", "SIMPLISS"

                            If Not NFSE.ValidaXml(My.Application.Info.DirectoryPath & "\NFSe\consSitNFSe.xml",
                                                  My.Application.Info.DirectoryPath & "\NFSe\Schemas\" & Cod_Mun & "\" & Schema_Encontrado & ".xsd",
                                                  Ds_Software_NFSE, 0) Then

                                Consulta_Situacao_Lote_NFSE_WS = False

                                Exit Function

                            End If

                        Case "PRÓPRIO DO MUNICÍPIO"

                            Select Case NFSE.Cod_Rais_Municipio

                                Case "3534708", "3534401"

                                    'Fazem Própria Conforme Orientação do Library

                                Case Else

                                    ' Municipal providers other than the two codes above validate
                                    ' against the schema in their own city folder.
                                    If Not NFSE.ValidaXml(My.Application.Info.DirectoryPath & "\NFSe\consSitNFSe.xml",
                                                           My.Application.Info.DirectoryPath & "\NFSe\Schemas\" & Cod_Mun & "\" & Schema_Encontrado & ".xsd",
                                                           Ds_Software_NFSE, 0) Then

                                        Consulta_Situacao_Lote_NFSE_WS = False

                                        Exit Function

                                    End If

                            End Select

                    End Select

            End Select

            ' Sends the situation query with the cached certificate name. The function continues
            ' to the batch stage whatever the reply, because no result is checked.
            NFSE.WS_Consulta_Situacao(Variaveis.Ds_Nome_Certificado, Ds_Software_NFSE, ed_Documento.Text, Xml_Retorno, 0)

            ' The schema name is cleared so the second lookup cannot inherit the situation schema
            ' if WebService leaves it untouched.
            Schema_Encontrado = ""

            ' Second stage: fetches the schema name for the ConsultarLoteRps operation.
            ' Xml_Retorno is passed in again.
            If Not NFSE.WebService("ConsultarLoteRps", Schema_Encontrado, Xml_Retorno, True) Then

                Consulta_Situacao_Lote_NFSE_WS = False

                Exit Function

            End If


            ' ISS ONLINE and GOVERNA are exempt from the blank-schema check in this stage. All
            ' other providers must have a schema configured.
            Select Case Ds_Software_NFSE

                Case "ISS ONLINE", "GOVERNA"

                Case Else

                    If Trim(Schema_Encontrado) = "" Then

                        MsgBox("Arquivo de Schema XSD para Consulta NFS-e não Configurado.", vbExclamation + vbOKOnly, My.Application.Info.Title)

                        Consulta_Situacao_Lote_NFSE_WS = False

                        Exit Function

                    End If

            End Select

            ' Cod_Mun is cleared and mapped again because this stage has its own rules. AGILI
            ' BLUE, AGILI BLUE - CORE and the municipal code 5208707 are rejected here, even
            ' though their situation query has already been sent.
            Cod_Mun = ""

            Select Case Ds_Software_NFSE

                Case "ABACO"

                    Cod_Mun = "ABACO"

                Case "ABASE"

                    Cod_Mun = "ABASE"

                Case "AGILI"

                    Cod_Mun = "Agili"

                Case "AGILI BLUE"

                    MsgBox("Consulta Lote NFS-e não Disponível para Agili Blue!", vbExclamation + vbOKOnly, My.Application.Info.Title)

                    Consulta_Situacao_Lote_NFSE_WS = False

                    Exit Function

                Case "AGILI BLUE - CORE"

                    MsgBox("Consulta Lote NFS-e não Disponível para Agili Blue - Core!", vbExclamation + vbOKOnly, My.Application.Info.Title)

                    Consulta_Situacao_Lote_NFSE_WS = False

                    Exit Function

                Case "BOA-NOTA"

                    Cod_Mun = "BoaNota"

                Case "DSFNET"

                    Cod_Mun = "DSFNET"

                Case "DUETO"

                    Cod_Mun = "DUETO"

                Case "EQUIPLANO"

                    Cod_Mun = "EQUIPLANO"

                Case "FINTELISS"

                    Cod_Mun = "FIntelISS"

                Case "FLY-NOTA"

                    Cod_Mun = "FlyNota"

                Case "GINFES", "GINFES-FORTALEZA"

                    Cod_Mun = "Ginfes"

                Case "GOVBR"

                    Cod_Mun = "GOVBR"

                Case "GOVERNA"

                    MsgBox("Consulta Lote NFS-e não Disponível para GOVERNA!", vbExclamation + vbOKOnly, My.Application.Info.Title)

                    Consulta_Situacao_Lote_NFSE_WS = False

                    Exit Function

                Case "ISISS"

                    Cod_Mun = "ISISS"

                Case "ISSINTEL"

                    Cod_Mun = "IssIntel"

                Case "ISSNET"

                    Cod_Mun = "IssNet"

                Case "MODERNA"

                    Cod_Mun = "MODERNA"

                Case "NOTACONTROL"

                    Cod_Mun = "NotaControl"

                Case "NOTA LEGAL", "BHSISS"

                    Cod_Mun = "NotaLegal"

                Case "PUBLICA"

                    Cod_Mun = "PUBLICA"

                Case "SIMPLISS"

                    Cod_Mun = "SIMPLISS"

                Case "WEBISS"

                    Cod_Mun = "WebIss"

                Case "SIGISS"

                    Cod_Mun = "SIGISS"

                Case "THEMA"

                    Cod_Mun = "THEMA"

                Case "ELOTECH"

                    Cod_Mun = "ELOTECH"
                Case "FISS-LEX"

                    Cod_Mun = "FISS-LEX"

                Case "GOV-DIGITAL"

                    Cod_Mun = "GOV-DIGITAL"

                Case "PRÓPRIO DO MUNICÍPIO"

                    Select Case NFSE.Cod_Rais_Municipio

                        Case "4307005"

                            Cod_Mun = "Erechim_RS"

                        Case "4108304"

                            Cod_Mun = "Foz_Iguacu_PR"

                        Case "5208707"

                            MsgBox("Consulta Lote NFS-e não Disponível para GOIANIA!", vbExclamation + vbOKOnly, My.Application.Info.Title)

                            Consulta_Situacao_Lote_NFSE_WS = False

                            Exit Function

                        Case "3136702"

                            Cod_Mun = "Juiz_Fora_MG"

                        Case "4115200"

                            Cod_Mun = "Maringa_PR"

                        Case "2408102"

                            Cod_Mun = "Natal_RN"

                        Case "2611606"

                            Cod_Mun = "Recife_PE"

                        Case "2927408"

                            Cod_Mun = "Salvador_BA"

                        Case "1600600"

                            Cod_Mun = "Santana_AP"

                        Case "4318705"

                            Cod_Mun = "Sao_Leopoldo_RS"

                        Case "3534708"

                            Cod_Mun = "Ourinhos_SP"

                        Case "3550308"

                            Cod_Mun = "Sao_Paulo_SP"

                        Case Else

                            MsgBox("Consulta Lote NFS-e não Disponível para o Município Atual.!", vbExclamation + vbOKOnly, My.Application.Info.Title)

                            Consulta_Situacao_Lote_NFSE_WS = False

                            Exit Function

                    End Select

            End Select

            ' Same existence check as the first stage, now using the batch operation's schema
            ' name.
            If Not System.IO.File.Exists(My.Application.Info.DirectoryPath & "\NFSe\Schemas\" & Cod_Mun & "\" & Schema_Encontrado & ".xsd") Then

                MsgBox("Arquivo de Schema XSD para Consulta Lote NFS-e por RPS não Existe.", vbExclamation + vbOKOnly, My.Application.Info.Title)

                Consulta_Situacao_Lote_NFSE_WS = False

                Exit Function

            End If

            ' The unconfigured-provider guard is repeated because this stage builds a new request
            ' of its own.
            Select Case Ds_Software_NFSE

                Case "NÃO CONFIGURADO"

                    MsgBox("Módulo de Recepção da NFS-e não Configurado no Cadastro da Filial!", vbExclamation + vbOKOnly, My.Application.Info.Title)

                    Consulta_Situacao_Lote_NFSE_WS = False

                    Exit Function

                Case ""

                    MsgBox("Módulo de Recepção da NFS-e não Configurado no Cadastro da Filial!", vbExclamation + vbOKOnly, My.Application.Info.Title)

                    Consulta_Situacao_Lote_NFSE_WS = False

                    Exit Function

                Case Else

                    ' Builds the batch request for the same record and document. Validation below
                    ' still reads NFSe\consSitNFSe.xml, but checks it against the batch schema.
                    NFSE.XML_Consulta_NFSE_Lote(lbl_Cod.Text, ed_Documento.Text, Ds_Software_NFSE)

                    ' This list differs from the first stage. It includes every PRÓPRIO DO
                    ' MUNICÍPIO code without exemptions and leaves out MODERNA, GOVBR and
                    ' NOTACONTROL, which are sent unvalidated.
                    Select Case Ds_Software_NFSE

                        Case "ABACO", "ABASE", "AGILI", "AGILI BLUE", "BOA-NOTA", "DSFNET", "DUETO", "EQUIPLANO", "FINTELISS",
                             "FLY-NOTA", "GINFES", "ISISS", "ISSINTEL", "ISSNET", "NOTACONTROL-ABRASF",
                             "NOTA LEGAL", "PUBLICA", "PRÓPRIO DO MUNICÍPIO", "WEBISS", "SIGISS", "THEMA", "ELOTECH", "FISS-LEX", "GOV-DIGITAL", "BHSISS", "GINFES-FORTALEZA", "SIMPLISS"

                            If Not NFSE.ValidaXml(My.Application.Info.DirectoryPath & "\NFSe\consSitNFSe.xml",
                                                  My.Application.Info.DirectoryPath & "\NFSe\Schemas\" & Cod_Mun & "\" & Schema_Encontrado & ".xsd",
                                                  Ds_Software_NFSE, 0) Then

                                Consulta_Situacao_Lote_NFSE_WS = False

                                Exit Function

                            End If

                    End Select

            End Select

            ' Sends the batch query. Its result is not checked before the form refresh below.
            NFSE.WS_Consulta_Lote(Variaveis.Ds_Nome_Certificado, Ds_Software_NFSE, ed_Documento.Text, Xml_Retorno, 0)

            ' For these providers and municipal code 4108304, the record is reloaded through
            ' Localizar after the query. The IsNumeric guard skips the reload when the form has no
            ' numeric record code. All other providers leave the form as it was.
            Select Case Ds_Software_NFSE

                Case "NOTA LEGAL", "WEBISS", "GOV-DIGITAL", "BHSISS"

                    If IsNumeric(lbl_Cod.Text) Then
                        Variaveis.Codigo_Pesquisado = lbl_Cod.Text
                        Localizar()
                    End If

                Case "PRÓPRIO DO MUNICÍPIO"

                    Select Case NFSE.Cod_Rais_Municipio

                        Case "4108304"

                            If IsNumeric(lbl_Cod.Text) Then
                                Variaveis.Codigo_Pesquisado = lbl_Cod.Text
                                Localizar()
                            End If

                    End Select


                Case Else

                    'Não Faz Localizar

            End Select

            ' Reaching this line means no step set the result to False, so True is returned.
            Return Consulta_Situacao_Lote_NFSE_WS

        Catch ex As Exception

            ' The error is reported through Trata_Erros and the caller sees False.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

            Consulta_Situacao_Lote_NFSE_WS = False

        End Try

    End Function

End Class
