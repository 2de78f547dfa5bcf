' Queries a municipal NFS-e web service about the invoice shown on the form, first for the
' situation of its batch and then for the batch itself. Consulta_Situacao_Lote_NFSE_WS builds a
' jalneMex.nfse helper from the main form's session and connection state, then runs two similar
' phases. In each phase it asks WebService for the schema name, maps Ds_Software_NFSE (and
' Cod_Rais_Municipio for municipality-specific setups) to a schema folder, checks that the .xsd
' file exists, generates the query XML, validates it and calls the service. Any failed step shows
' a message or logs the exception and returns False, while reaching the end returns True. For a
' few providers the form reloads the record afterwards.
Imports System.IO
Imports System.Xml
Imports System.Data.SqlClient
Imports ADODB
Imports jalneMex


Partial Public Class frm_Notas_Faturamento_Simplificado

    Inherits System.Windows.Forms.Form

#Region "Declarations"

#Region "Consulta Lote NFS-e"
    ''' <summary>
    ''' Reads the form fields lbl_Cod and ed_Documento and the shared values Ds_Software_NFSE,
    ''' Ds_Nome_Certificado, company, branch, user and connection objects. It may overwrite
    ''' Ds_Nome_Certificado and Codigo_Pesquisado as side effects.
    ''' </summary>
    Private Function Consulta_Situacao_Lote_NFSE_WS() As Boolean
        ' The default is True, so the many Exit Function and Return paths below only have to set
        ' False when a step fails.
        Consulta_Situacao_Lote_NFSE_WS = True
        Try
            ' Guard step: a True result from looking up X_CANCELAMENTO_NFSE in
            ' TBL_NOTAS_FATURAMENTO for the current CD_LANCAMENTO stops before any web-service
            ' work. lbl_Cod.Text is concatenated unquoted into the filter, so it is expected to
            ' hold the numeric launch code.
            If Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "X_CANCELAMENTO_NFSE", "TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " & lbl_Cod.Text, "", "") Then
                Consulta_Situacao_Lote_NFSE_WS = False
                Exit Function
            End If
            ' The connection object carries the session, status bar, database connections,
            ' company, branch, user and proxy from the main form. All of these properties are
            ' assigned before it is handed to the nfse constructor below, so any new context value
            ' must be set inside this block.
            Dim NFSE As New jalneMex.Conexao
            NFSE.Ds_Usuario = frm_Principal.st_Usuario.Text
            NFSE.Ds_Periodo = frm_Principal.st_Periodo.Text
            NFSE.Ds_UF = frm_Principal.st_UF.Text
            NFSE.st_Status_Principal = frm_Principal.st_Status
            NFSE.Tag_Exportacao = ""
            NFSE.frm_Pai_Principal = frm_Principal
            NFSE.CnBanco_Principal = CnBanco
            NFSE.CnBanco_Log_Principal = CnBanco_Log
            NFSE.X_Database_Log_Principal = X_Database_Log
            NFSE.Codigo_Empresa_Principal = Codigo_Empresa
            NFSE.Codigo_Filial_Principal = Codigo_Filial
            NFSE.Codigo_Usuario_Principal = Codigo_Usuario
            NFSE.ErrorProvider_Principal = frm_Principal.ErrorProvider
            NFSE.img_Menus_Principal = frm_Principal.img_Menus
            NFSE.sta_Menu_Principal = frm_Principal.sta_Menu
            NFSE.Proxy_Principal = Get_Proxy()
            Dim MDL_NFE_NFCE As New jalneMex.nfse(NFSE)

            ' The document number and launch code are set on the helper here and are also passed
            ' explicitly to the XML and web-service calls below. A change to which form field
            ' supplies them has to be made in both places.
            MDL_NFE_NFCE.Nr_Documento = ed_Documento.Text
            MDL_NFE_NFCE.Cod_Lancamento = lbl_Cod.Text

            'Busca Nome Certificado
            If Not (Funcoes.Contains(Ds_Software_NFSE, New String() {"SIMPLISS", "AGILI BLUE - CORE"})) Then
                ' Ds_Nome_Certificado lives on the form, so the certificate lookup runs only while
                ' it is empty, and an empty lookup result aborts with False. When Funcoes.Contains
                ' matches SIMPLISS or AGILI BLUE - CORE, the lookup is skipped and the field is
                ' passed on as it is, even if empty.
                If Ds_Nome_Certificado.Trim.Equals("") Then
                    Ds_Nome_Certificado = MDL_NFE_NFCE.Busca_Nome_X509()
                    If Ds_Nome_Certificado.Trim.Equals("") Then
                        Return False
                    End If
                End If
            End If
            MDL_NFE_NFCE.Ds_Nome_Certificado = Ds_Nome_Certificado

            'Muda NFS-e Producao ou Homologação
            MDL_NFE_NFCE.Ambiente_NFSE()

            ' DoEvents lets the status bar repaint before the blocking web-service call.
            frm_Principal.st_Status.Text = "Aguarde... Buscando Schema NFS-e."
            Application.DoEvents()

            ' Codigo_Mensagem and Ds_Schema_XSD start empty and are handed to WebService. The
            ' empty-schema check right after the call treats the schema name as coming from it,
            ' and Codigo_Mensagem is reused by both service queries.
            Dim Codigo_Mensagem As String = ""
            Dim Ds_Schema_XSD As String = ""
            ' Ds_Municipio names the folder under NFSe\Schemas that holds the provider's XSD
            ' files. It is not reset between the two phases, so a provider that falls into Case
            ' Else in the second mapping keeps the folder chosen in the first.
            Dim Ds_Municipio As String = ""

            'Executado Função WEBSERVICE
            If Not (MDL_NFE_NFCE.WebService("ConsultarSituacaoLoteRps", Ds_Schema_XSD, Codigo_Mensagem, True)) Then
                Consulta_Situacao_Lote_NFSE_WS = False
                Exit Function
            End If

            ''Valida se Schema XSD foi preenchido no Tipos Padões de Contas
            If Trim(Ds_Schema_XSD) = "" Then
                MsgBox("Arquivo de Schema XSD para Consulta NFS-e não Configurado.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Consulta_Situacao_Lote_NFSE_WS = False
                Exit Function
            End If

            'Validação Schema Consulta Somente WEBSERVICE
            Select Case Ds_Software_NFSE
                ' Maps the configured provider to its schema folder, whose spelling differs from
                ' the provider name in several cases. For example, GINFES-FORTALEZA gives Ginfes,
                ' so the schema is read from NFSe\Schemas\Ginfes\<Ds_Schema_XSD>.xsd. GOVERNA is
                ' rejected here, and providers not listed leave Ds_Municipio empty.
                Case "ABACO"
                    Ds_Municipio = "ABACO"
                Case "ABASE"
                    Ds_Municipio = "ABASE"
                Case "AGILI"
                    Ds_Municipio = "Agili"
                Case "AGILI BLUE"
                    Ds_Municipio = "AGILI BLUE"
                Case "AGILI BLUE - CORE"
                    Ds_Municipio = "AGILI BLUE - CORE"
                Case "BOA-NOTA"
                    Ds_Municipio = "BoaNota"
                Case "DSFNET"
                    Ds_Municipio = "DSFNET"
                Case "DUETO"
                    Ds_Municipio = "DUETO"
                Case "EQUIPLANO"
                    Ds_Municipio = "EQUIPLANO"
                Case "FINTELISS"
                    Ds_Municipio = "FIntelISS"
                Case "FLY-NOTA"
                    Ds_Municipio = "FlyNota"
                Case "ISISS"
                    Ds_Municipio = "ISISS"
                Case "ISSINTEL"
                    Ds_Municipio = "IssIntel"
                Case "ISSNET"
                    Ds_Municipio = "IssNet"
                Case "GINFES", "GINFES-FORTALEZA"
                    Ds_Municipio = "Ginfes"
                Case "GOVBR"
                    Ds_Municipio = "GOVBR"
                Case "GOVERNA"
                    MsgBox("Consulta Situação NFS-e não Disponível para GOVERNA!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Consulta_Situacao_Lote_NFSE_WS = False
                    Exit Function
                Case "MODERNA"
                    Ds_Municipio = "MODERNA"
                Case "NOTACONTROL"
                    Ds_Municipio = "NotaControl"
                Case "NOTA LEGAL", "BHSISS"
                    Ds_Municipio = "NotaLegal"
                Case "PUBLICA"
                    Ds_Municipio = "PUBLICA"
                Case "SIMPLISS"
                    Ds_Municipio = "SIMPLISS"
                Case "WEBISS"
                    Ds_Municipio = "WebIss"
                Case "SIGISS"
                    Ds_Municipio = "SIGISS"
                Case "THEMA"
                    Ds_Municipio = "THEMA"
                Case "ELOTECH"
                    Ds_Municipio = "ELOTECH"
                Case "FISS-LEX"
                    Ds_Municipio = "FISS-LEX"
                Case "GOV-DIGITAL"
                    Ds_Municipio = "GOV-DIGITAL"
                Case "PRÓPRIO DO MUNICÍPIO"
                    'Válida se município tem schema próprio para envio
                    Select Case MDL_NFE_NFCE.Cod_Rais_Municipio
                        ' For a municipality's own system the folder comes from
                        ' Cod_Rais_Municipio; code 4108304, for instance, selects Foz_Iguacu_PR.
                        ' Any code not listed ends the function with a message and False.
                        Case "4307005"
                            Ds_Municipio = "Erechim_RS"
                        Case "4108304"
                            Ds_Municipio = "Foz_Iguacu_PR"
                        Case "5208707"
                            Ds_Municipio = "Goiania_GO"
                        Case "3136702"
                            Ds_Municipio = "Juiz_Fora_MG"
                        Case "4115200"
                            Ds_Municipio = "Maringa_PR"
                        Case "2408102"
                            Ds_Municipio = "Natal_RN"
                        Case "2611606"
                            Ds_Municipio = "Recife_PE"
                        Case "2927408"
                            Ds_Municipio = "Salvador_BA"
                        Case "1600600"
                            Ds_Municipio = "Santana_AP"
                        Case "4318705"
                            Ds_Municipio = "Sao_Leopoldo_RS"
                        Case "3534708"
                            Ds_Municipio = "Ourinhos_SP"
                        Case "3550308"
                            Ds_Municipio = "Sao_Paulo_SP"
                        Case Else
                            MsgBox("Consulta NFS-e não Disponível para o Município Atual.!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            Consulta_Situacao_Lote_NFSE_WS = False
                            Exit Function
                    End Select
                Case Else
            End Select

            ''Valida se Schema XSD existe para fazer Envio
            If Not (System.IO.File.Exists(My.Application.Info.DirectoryPath + "\NFSe\Schemas\" & Ds_Municipio & "\" & Ds_Schema_XSD & ".xsd")) Then
                ' The path is built from the application directory, the folder chosen above and
                ' the schema name returned by WebService. A missing file stops the query before
                ' any XML is generated.
                MsgBox("Arquivo de Schema XSD para Consulta NFS-e não Existe.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Consulta_Situacao_Lote_NFSE_WS = False
                Exit Function
            End If

            'Válida Módulo de Recepção da NFS-e Configurado
            Select Case Ds_Software_NFSE
                ' An empty or NÃO CONFIGURADO provider is rejected only at this point, after the
                ' schema lookup and folder mapping have already run with it.
                Case "NÃO CONFIGURADO"
                    MsgBox("Módulo de Recepção da NFS-e não Configurado no Cadastro da Filial!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Consulta_Situacao_Lote_NFSE_WS = False
                    Exit Function
                Case ""
                    MsgBox("Módulo de Recepção da NFS-e não Configurado no Cadastro da Filial!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Consulta_Situacao_Lote_NFSE_WS = False
                    Exit Function
                Case Else
            End Select

            'Gera XML da Consulta
            MDL_NFE_NFCE.XML_Consulta_NFSE_Situacao(lbl_Cod.Text, ed_Documento.Text, Ds_Software_NFSE)

            ' Only the listed providers have the generated consSitNFSe.xml checked against the
            ' schema; any other provider goes to the service without this check. A validation
            ' failure returns False.
            Select Case Ds_Software_NFSE
                'Utiliza o Schema do Notacontrol-ABRASF
                Case "ABACO", "ABASE", "AGILI", "AGILI BLUE", "BOA-NOTA", "DSFNET", "DUETO", "EQUIPLANO", "FINTELISS", "FLY-NOTA", "GINFES", "ISISS", "ISSINTEL", "ISSNET", "MODERNA", "NOTACONTROL-ABRASF", "NOTA LEGAL", "PUBLICA", "WEBISS", "SIGISS", "THEMA", "ELOTECH", "FISS-LEX", "GOV-DIGITAL", "BHSISS", "GINFES-FORTALEZA", "SIMPLISS"
                    If Not (MDL_NFE_NFCE.ValidaXml(My.Application.Info.DirectoryPath & "\NFSe\consSitNFSe.xml", My.Application.Info.DirectoryPath & "\NFSe\Schemas\" & Ds_Municipio & "\" & Ds_Schema_XSD & ".xsd", Ds_Software_NFSE, 0)) Then
                        Consulta_Situacao_Lote_NFSE_WS = False
                        Exit Function
                    End If
                Case "PRÓPRIO DO MUNICÍPIO"
                    Select Case MDL_NFE_NFCE.Cod_Rais_Municipio
                        ' These two municipality codes skip schema validation of the situation
                        ' query, while every other own-system municipality is validated.
                        Case "3534708", "3534401"
                        Case Else
                            If Not (MDL_NFE_NFCE.ValidaXml(My.Application.Info.DirectoryPath & "\NFSe\consSitNFSe.xml", My.Application.Info.DirectoryPath & "\NFSe\Schemas\" & Ds_Municipio & "\" & Ds_Schema_XSD & ".xsd", Ds_Software_NFSE, 0)) Then
                                Consulta_Situacao_Lote_NFSE_WS = False
                                Exit Function
                            End If
                    End Select
                Case Else
            End Select

            ' Sends the situation query signed with the certificate name. The function then goes
            ' straight into the batch phase, which repeats the schema lookup for the
            ' ConsultarLoteRps operation.
            MDL_NFE_NFCE.WS_Consulta_Situacao(Ds_Nome_Certificado, Ds_Software_NFSE, ed_Documento.Text, Codigo_Mensagem, 0)
            'Cosulta LOTE de Recibo
            'Executado Função WEBSERVICE
            If Not (MDL_NFE_NFCE.WebService("ConsultarLoteRps", Ds_Schema_XSD, Codigo_Mensagem, True)) Then
                ' The batch phase asks WebService again, for the ConsultarLoteRps operation,
                ' reusing the same Ds_Schema_XSD and Codigo_Mensagem variables.
                Return False
            End If

            ''Valida se Schema XSD foi preenchido no Tipos Padões de Contas
            'Válida Nome Schema
            Select Case Ds_Software_NFSE
                ' ISS ONLINE and GOVERNA are exempt from the empty-schema check here, while every
                ' other provider must have a schema name.
                Case "ISS ONLINE", "GOVERNA"
                Case Else
                    If Trim(Ds_Schema_XSD) = "" Then
                        MsgBox("Arquivo de Schema XSD para Consulta NFS-e não Configurado.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Return False
                    End If
            End Select

            'Válida Nome Schema
            Select Case Ds_Software_NFSE
                ' Same folder mapping as the situation phase, except that AGILI BLUE, AGILI BLUE -
                ' CORE and GOVERNA reject the batch query with a message and False. Among
                ' own-system municipalities, Goiania is rejected the same way.
                Case "ABACO"
                    Ds_Municipio = "ABACO"
                Case "ABASE"
                    Ds_Municipio = "ABASE"
                Case "AGILI"
                    Ds_Municipio = "Agili"
                Case "AGILI BLUE"
                    MsgBox("Consulta Lote NFS-e não Disponível para Agili Blue!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Return False
                Case "AGILI BLUE - CORE"
                    MsgBox("Consulta Lote NFS-e não Disponível para Agili Blue - Core!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Return False
                Case "BOA-NOTA"
                    Ds_Municipio = "BoaNota"
                Case "DSFNET"
                    Ds_Municipio = "DSFNET"
                Case "DUETO"
                    Ds_Municipio = "DUETO"
                Case "EQUIPLANO"
                    Ds_Municipio = "EQUIPLANO"
                Case "FINTELISS"
                    Ds_Municipio = "FIntelISS"
                Case "FLY-NOTA"
                    Ds_Municipio = "FlyNota"
                Case "GINFES", "GINFES-FORTALEZA"
                    Ds_Municipio = "Ginfes"
                Case "GOVBR"
                    Ds_Municipio = "GOVBR"
                Case "GOVERNA"
                    MsgBox("Consulta Lote NFS-e não Disponível para GOVERNA!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Return False
                Case "ISISS"
                    Ds_Municipio = "ISISS"
                Case "ISSINTEL"
                    Ds_Municipio = "IssIntel"
                Case "ISSNET"
                    Ds_Municipio = "IssNet"
                Case "MODERNA"
                    Ds_Municipio = "MODERNA"
                Case "NOTACONTROL"
                    Ds_Municipio = "NotaControl"
                Case "NOTA LEGAL", "BHSISS"
                    Ds_Municipio = "NotaLegal"
                Case "PUBLICA"
                    Ds_Municipio = "PUBLICA"
                Case "SIMPLISS"
                    Ds_Municipio = "SIMPLISS"
                Case "WEBISS"
                    Ds_Municipio = "WebIss"
                Case "SIGISS"
                    Ds_Municipio = "SIGISS"
                Case "THEMA"
                    Ds_Municipio = "THEMA"
                Case "ELOTECH"
                    Ds_Municipio = "ELOTECH"
                Case "FISS-LEX"
                    Ds_Municipio = "FISS-LEX"
                Case "GOV-DIGITAL"
                    Ds_Municipio = "GOV-DIGITAL"
                Case "PRÓPRIO DO MUNICÍPIO"
                    'Válida se município tem schema próprio para envio
                    Select Case MDL_NFE_NFCE.Cod_Rais_Municipio
                        Case "4307005"
                            Ds_Municipio = "Erechim_RS"
                        Case "4108304"
                            Ds_Municipio = "Foz_Iguacu_PR"
                        Case "5208707"
                            MsgBox("Consulta Lote NFS-e não Disponível para GOIANIA!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            Return False
                        Case "3136702"
                            Ds_Municipio = "Juiz_Fora_MG"
                        Case "4115200"
                            Ds_Municipio = "Maringa_PR"
                        Case "2408102"
                            Ds_Municipio = "Natal_RN"
                        Case "2611606"
                            Ds_Municipio = "Recife_PE"
                        Case "2927408"
                            Ds_Municipio = "Salvador_BA"
                        Case "1600600"
                            Ds_Municipio = "Santana_AP"
                        Case "4318705"
                            Ds_Municipio = "Sao_Leopoldo_RS"
                        Case "3534708"
                            Ds_Municipio = "Ourinhos_SP"
                        Case "3550308"
                            Ds_Municipio = "Sao_Paulo_SP"
                        Case Else
                            MsgBox("Consulta Lote NFS-e não Disponível para o Município Atual.!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                            Return False
                    End Select
                Case Else
            End Select

            'Válida se Schema XSD existe para fazer Envio
            If Not (System.IO.File.Exists(My.Application.Info.DirectoryPath + "\NFSe\Schemas\" & Ds_Municipio & "\" & Ds_Schema_XSD & ".xsd")) Then
                ' Same existence check as in the situation phase, now applied to the batch schema
                ' name; a missing file returns False.
                MsgBox("Arquivo de Schema XSD para Consulta Lote NFS-e por RPS não Existe.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Consulta_Situacao_Lote_NFSE_WS = False
                Exit Function
            End If

            'Válida Módulo de Recepção da NFS-e Configurado
            Select Case Ds_Software_NFSE
                Case "NÃO CONFIGURADO"
                    MsgBox("Módulo de Recepção da NFS-e não Configurado no Cadastro da Filial!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Return False
                Case ""
                    MsgBox("Módulo de Recepção da NFS-e não Configurado no Cadastro da Filial!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Return False
                Case Else
            End Select

            'Gera XML da Consulta
            MDL_NFE_NFCE.XML_Consulta_NFSE_Lote(lbl_Cod.Text, ed_Documento.Text, Ds_Software_NFSE)

            ' Batch XML is validated for the listed providers, including every own-system
            ' municipality with no code exceptions. It uses the same ValidaXml call and file path
            ' as the situation phase.
            Select Case Ds_Software_NFSE
                'Utiliza o Schema do Notacontrol-ABRASF
                Case "ABACO", "ABASE", "AGILI", "AGILI BLUE", "BOA-NOTA", "DSFNET", "DUETO", "EQUIPLANO", "FINTELISS", "FLY-NOTA", "GINFES", "ISISS", "ISSINTEL", "ISSNET", "NOTACONTROL-ABRASF", "NOTA LEGAL", "PRÓPRIO DO MUNICÍPIO", "PUBLICA", "WEBISS", "SIGISS", "THEMA", "ELOTECH", "FISS-LEX", "GOV-DIGITAL", "BHSISS", "GINFES-FORTALEZA", "SIMPLISS"
                    If Not (MDL_NFE_NFCE.ValidaXml(My.Application.Info.DirectoryPath & "\NFSe\consSitNFSe.xml", My.Application.Info.DirectoryPath & "\NFSe\Schemas\" & Ds_Municipio & "\" & Ds_Schema_XSD & ".xsd", Ds_Software_NFSE, 0)) Then
                        Return False
                    End If
                Case Else
            End Select

            ' Sends the batch query with the same certificate name, document number and message
            ' code as the situation query.
            MDL_NFE_NFCE.WS_Consulta_Lote(Ds_Nome_Certificado, Ds_Software_NFSE, ed_Documento.Text, Codigo_Mensagem, 0)

            ' For these providers the form is refreshed after the batch query: Codigo_Pesquisado
            ' is set to the launch code and Localizar runs the form's search again. IsNumeric
            ' guards CLng, so an empty or non-numeric lbl_Cod, such as "" or "A1", skips the
            ' refresh instead of throwing.
            Select Case Ds_Software_NFSE
                Case "NOTA LEGAL", "WEBISS", "GOV-DIGITAL", "BHSISS"
                    If IsNumeric(lbl_Cod.Text) Then
                        Codigo_Pesquisado = CLng(lbl_Cod.Text)

                        'Chama Rotina de Pesquisa de Dados
                        Localizar()
                    End If
                Case "PRÓPRIO DO MUNICÍPIO"
                    Select Case MDL_NFE_NFCE.Cod_Rais_Municipio
                        ' Among own-system municipalities, only code 4108304 triggers the refresh.
                        Case "4108304"
                            'Verifica se Municipio tem Schema Próprio
                            If IsNumeric(lbl_Cod.Text) Then
                                Codigo_Pesquisado = CLng(lbl_Cod.Text)

                                'Chama Rotina de Pesquisa de Dados
                                Localizar()
                            End If

                    End Select
                Case Else
            End Select

        Catch ex As Exception
            ' The error is reported through Trata_Erros and the caller sees False.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
            ' The web-service calls, XML generation and Localizar all run inside this Try. An
            ' exception from any of them, even after the situation query was already sent, still
            ' yields False.
            Consulta_Situacao_Lote_NFSE_WS = False
        End Try

    End Function

#End Region

#End Region

End Class
