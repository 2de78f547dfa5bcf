' Shared helpers for fiscal and billing screens. They check whether a DAV or service-order DAV was
' already printed on a fiscal printer, set the module-level PAF-ECF profile for a state, and tell
' whether a receivable installment's collection agreement has bank commands. They also post
' invoice documents to the e-Doc REST service and flag the note row, build branch-restriction SQL
' fragments for the current user, and let the user pick a digital certificate from the Windows
' store. Database work goes through the shared `ConexaoBd.CnBanco` connection. Numeric codes pass
' through `ValorNumericoSql` before being concatenated into SQL. Most failures are routed to
' `Trata_Erros`, after which the function returns its type's default value.
Imports System.IO.Compression
Imports System.Management
Imports System.Runtime.Serialization.Json
Imports System.Security.Cryptography
Imports System.Text
Imports System.Xml
Imports System.Xml.Serialization
Imports ADODB
Imports Microsoft.Win32
Imports dalroLor.my
Imports nMivorio.Core.Dominio
Imports nMivorio.Core.Helpers
Imports calviFen.DeclaracaoImportacao.Dominio
Imports nMivorio.Feed.Dominio
Imports calviFen.IntegracaoContabil.Dominio
Imports nMivorio.ServicosBancarios.Dominio
Imports dalroLor.Formularios
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.IntegracaoApiPE.Dominio
Imports Mivorio.Empresarial.IntegracaoBigData.Dominio
Imports Mivorio.Empresarial.IntegracaoDeskManager.Dominio
Imports Mivorio.Empresarial.IntegracaoTalroLix.Dominio
Imports Mivorio.Empresarial.IntegracaoNfseNotaFacil.Dominio
Imports Mivorio.Empresarial.IntegracaoNps.Dominio
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.TalsaRo.Entities
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.MercosMobile
Imports Mivorio.Power
Imports Mivorio.SuporteOnline
Imports Mivorio.Windows
Imports RestSharp
Imports Newtonsoft.Json

Partial Public Module Funcoes

#Region "Arquivos"

#Region "Verifica Documento Impresso Este ECF / Fiscal"
    ''' <summary>
    ''' Returns True when the record behind the given form is flagged `X_IMPRIMIU_DAV`, and
    ''' optionally warns the user. Form names not listed in either case return False without any
    ''' query. The ByRef arguments are only read.
    ''' </summary>
    Public Function Verifica_Documento_ImpressoECF_Fiscal(ByRef Formulario As String, ByRef Codigo As String, ByRef X_Mensagem As Boolean) As Boolean

        Try
            Dim X_Documento_ImpressoECF_Fiscal As Boolean = False
            Dim Ds_Mensagem As String = String.Empty

            Select Case Formulario
                Case "frm_Ordem_Servico", "frm_Ordem_Servico_Simplificado", "frm_Ordem_Servico_Agrupamento", "frm_Busca_Ordem_Servico_Pendentes", "frm_Importar_Lancamentos_DAVOS"
                    ' Service-order forms read the flag from `TBL_ORDEM_SERVICO` keyed by
                    ' `CD_ORDEM`. The field value is converted to Boolean on assignment.
                    X_Documento_ImpressoECF_Fiscal = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, "", "X_IMPRIMIU_DAV", "TBL_ORDEM_SERVICO", "CD_ORDEM = " & ValorNumericoSql(Codigo), "", "")
                    Ds_Mensagem = "Conforme a Legislação do PAF-ECF, Requisito VI, Item 8," & vbNewLine &
                        "Não é Permitido Alteração, Cancelamento ou Re-Impressão" & vbNewLine &
                        "Após o DAV-OS Impresso em Impressora Fiscal."

                ' Quote and order forms, including the import screens for DAV, orders and other
                ' notes, read the same flag from `TBL_ORCAMENTOS` keyed by `CD_ORCAMENTO`.
                Case "frm_Orcamentos", "frm_Orcamentos_Balcao", "frm_Busca_Orcamentos_Pendentes", "frm_Importar_Lancamentos_DAV", "frm_Importar_Lancamentos_Pedidos", "frm_Importar_Lancamentos_OutrasNF"
                    X_Documento_ImpressoECF_Fiscal = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, "", "X_IMPRIMIU_DAV", "TBL_ORCAMENTOS", "CD_ORCAMENTO = " & ValorNumericoSql(Codigo), "", "")
                    Ds_Mensagem = "Conforme a Legislação do PAF-ECF, Requisito VI, Item 8," & vbNewLine &
                        "Não é Permitido Alteração, Cancelamento ou Re-Impressão" & vbNewLine &
                        "Após o DAV Impresso em Impressora Fiscal."
            End Select

            ' The message shows only when the caller asked for it and the document was printed, so
            ' callers can test silently by passing False.
            If X_Mensagem Then
                If X_Documento_ImpressoECF_Fiscal Then
                    MsgBox(Ds_Mensagem, MsgBoxStyle.Exclamation, My.Application.Info.Title)
                End If
            End If

            Return X_Documento_ImpressoECF_Fiscal
        Catch ex As Exception
            ' A non-numeric `Codigo` makes `ValorNumericoSql` throw and lands here. With no Return
            ' after the handler, the function yields False, which callers will read as "not
            ' printed".
            Call Trata_Erros(ex.Message() & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name)
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Writes the state's profile letter and its support flag into module-level globals instead of
    ''' returning them. Callers must read those globals after this call.
    ''' </summary>
    Public Sub Get_Perfil_Requisitos_PAFECF_Por_Estado(ByVal Estado As String)
        Select Case Estado
            ' These states get profile "ND" with the flag False. Any state code not listed,
            ' including an empty string, changes neither global.
            Case "AC", "AL", "AP", "AM", "CE", "MG", "PA", "PR", "PE", "PI", "RN", "RS", "RO", "RR", "SP"
                Perfil_Requisitos_PAFECF_Por_Estado = "ND"
                X_Atende_Perfil_Requisitos_PAFECF_Por_Estado = False
            Case "BA"
                Perfil_Requisitos_PAFECF_Por_Estado = "Z"
                X_Atende_Perfil_Requisitos_PAFECF_Por_Estado = True
            Case "DF"
                Perfil_Requisitos_PAFECF_Por_Estado = "U"
                X_Atende_Perfil_Requisitos_PAFECF_Por_Estado = True
            Case "ES", "PB"
                Perfil_Requisitos_PAFECF_Por_Estado = "Y"
                X_Atende_Perfil_Requisitos_PAFECF_Por_Estado = True
            Case "GO", "MS"
                Perfil_Requisitos_PAFECF_Por_Estado = "W"
                X_Atende_Perfil_Requisitos_PAFECF_Por_Estado = True
            Case "MA"
                Perfil_Requisitos_PAFECF_Por_Estado = "S"
                X_Atende_Perfil_Requisitos_PAFECF_Por_Estado = True
            Case "RJ"
                Perfil_Requisitos_PAFECF_Por_Estado = "R"
                X_Atende_Perfil_Requisitos_PAFECF_Por_Estado = True
            Case "SC"
                Perfil_Requisitos_PAFECF_Por_Estado = "V"
                X_Atende_Perfil_Requisitos_PAFECF_Por_Estado = True
            ' "TO" sets only the profile letter to "T" and leaves
            ' `X_Atende_Perfil_Requisitos_PAFECF_Por_Estado` with whatever value it already had.
            Case "TO"
                Perfil_Requisitos_PAFECF_Por_Estado = "T"
        End Select
    End Sub

    ''' <summary>
    ''' Normalizes a numeric code before it is concatenated into SQL, so only an optional leading
    ''' minus and digits reach the statement text.
    ''' </summary>
    Private Function ValorNumericoSql(ByVal valor As String) As String
        ' Surrounding spaces are trimmed, then the text is parsed as a 64-bit integer in the
        ' invariant culture. For example, " +007 " becomes "7" and "-12" stays "-12". Decimals,
        ' thousands separators, empty text and values beyond the Long range throw, so callers'
        ' catch blocks handle bad codes.
        Return Long.Parse(Trim(valor), System.Globalization.NumberStyles.AllowLeadingSign,
                          System.Globalization.CultureInfo.InvariantCulture).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Returns the MD5 digest of the text as 32 uppercase hex characters. It returns an empty
    ''' string if hashing fails, for example on a null argument.
    ''' </summary>
    Public Function Get_MD5(ByVal texto As String) As String
        Dim resultado As String = String.Empty

        Try
            Dim cript As New System.Security.Cryptography.MD5CryptoServiceProvider()
            ' The text is encoded as ISO-8859-1, so the hash matches systems that hash Latin-1
            ' bytes. Characters outside that set are replaced before hashing.
            Dim byteOriginal As Byte() = System.Text.Encoding.GetEncoding("iso-8859-1").GetBytes(texto)

            Dim byteCriptografado As Byte() = cript.ComputeHash(byteOriginal)
            cript.Clear()

            ' `BitConverter` yields pairs like "9E-10-7D"; removing the dashes gives a continuous
            ' hex string.
            resultado = BitConverter.ToString(byteCriptografado).Replace("-", String.Empty)

        Catch
            Return ""
        End Try

        Return resultado
    End Function
#Region "Boletos Bancários Com Convênio"
#Region "Verifica Comandos bancários de Baixa e Alteração Aplicado Sobre Parcela Selecionada"
    ''' <summary>
    ''' Returns True when the collection agreement attached to an installment defines either a
    ''' due-date-change command or a write-off command.
    ''' </summary>
    Public Function Verifica_Comando_Baixa_Comando_Alteracao_Convenio_Boleto(ByVal Ds_Origem As String,
                                                                             ByVal Cd_Lancamento As String,
                                                                             ByVal Nr_Parcela As String) As Boolean

        Try
            Dim X_Comando_Baixa As Boolean = False
            Dim CD_Convenio As String = String.Empty

            ' Only the "CR" (receivables) origin looks up an agreement. Any other origin leaves
            ' `CD_Convenio` empty and the function returns False at the next check.
            Select Case Ds_Origem
                Case "CR"
                    CD_Convenio = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, _
                    "", "CD_CONVENIO", "TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS", _
                    "CD_LANCAMENTO = " & ValorNumericoSql(Cd_Lancamento) & " AND NR_PARCELA = " & ValorNumericoSql(Nr_Parcela), "", "")
            End Select

            ' An installment without an agreement cannot carry bank commands, so it returns False
            ' without opening a recordset.
            If Trim(CD_Convenio) = "" Then Return X_Comando_Baixa

            ' A client-side cursor on the shared connection. It is closed below only on the normal
            ' path.
            Dim RSS As New ADODB.Recordset
            Dim Ds_Sql As String = String.Empty

            With RSS
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            Ds_Sql = "SELECT CD_COMANDO_ALTERACAO_VENCIMENTO, CD_COMANDO_BAIXA " & _
                    "FROM TBL_FINANCEIRO_BOLETOS_CONVENIOS " & _
                    "WHERE CD_CONVENIO = " & ValorNumericoSql(CD_Convenio)
            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, "", 0, RSS, Ds_Sql)

            Ds_Sql = String.Empty
            ' Either command column being numeric gives True. Null or non-numeric in both gives False.
            ' With no row for the agreement, the field access throws, Trata_Erros runs and the
            ' function returns False.
            If IsNumeric(RSS.Fields("CD_COMANDO_ALTERACAO_VENCIMENTO").Value) OrElse IsNumeric(RSS.Fields("CD_COMANDO_BAIXA").Value) Then
                X_Comando_Baixa = True
            Else
                X_Comando_Baixa = False
            End If

            RSS.Close()
            RSS = Nothing

            Return X_Comando_Baixa

        Catch ex As Exception
            Call Trata_Erros(ex.Message() & vbNewLine & _
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name)
        End Try
    End Function
#End Region
#End Region

    ''' <summary>
    ''' Posts a list of documents to the e-Doc service. It sets `X_ARMAZENOU_QDRIVE` on the
    ''' invoicing note (`TBL_NOTAS_FATURAMENTO`) when `isFaturamento` is True, otherwise on the
    ''' issued note (`TBL_NOTAS_EMITIDAS`). It has no declared return type and no Return statement,
    ''' so callers always get Nothing.
    ''' </summary>
    Public Function EnviarDadosQDrive(ByVal listaNfe As IList(Of DocumentoImportar), _
                                      ByVal restMethodName As String, _
                                      ByVal codigoLancamento As String, _
                                      ByVal isFaturamento As Boolean)
        Dim RS_Edoc As New ADODB.Recordset()
        Try
            Dim Ds_Sql As String = String.Empty


            With RS_Edoc
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            ' URL and access key come from the first row of the e-Doc configuration view. With no
            ' row, the user is told where to configure them and nothing is sent.
            Ds_Sql = "SELECT * FROM DBO.SEL_CONFIGURACOES_EDOC WHERE (CD_ID > 0)"
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, "", 0, RS_Edoc, Ds_Sql)

            Ds_Sql = String.Empty

            ' `Exit Function` here skips the explicit Close below, but the Finally block still
            ' runs `Fechar_Recordset`.
            If RS_Edoc.RecordCount <= 0 Then
                Loading_Fim()
                MsgBox("Verifique se estão configuradas a URL e Chave de acesso ao Zen: " & vbCr &
                                  " Gerenciador Empresa > Configuração e-Doc", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Function
            End If

            ' Both URL and key must be non-null. `And` evaluates both field reads, which is
            ' harmless here.
            If Not IsDBNull(RS_Edoc.Fields("DS_URL").Value) _
                And Not IsDBNull(RS_Edoc.Fields("DS_CHAVE_ACESSO_WS").Value) Then


                Dim uri As String = RS_Edoc.Fields("DS_URL").Value

                Dim clientRest As New RestClient(uri)
                ' Builds the endpoint as `{DS_URL}/api/v1/{access key}/{restMethodName}` and sends
                ' a POST with the document list serialized as JSON.
                Dim request As New RestRequest($"api/v1/{RS_Edoc.Fields("DS_CHAVE_ACESSO_WS").Value}/{restMethodName}", RestSharp.Method.POST) With {
                            .RequestFormat = DataFormat.Json
                            }

                request.AddBody(listaNfe)

                Dim response As RestSharp.IRestResponse = clientRest.Execute(request)

                'caso não tenha sido processado
                If response.Content = "" Then
                    MsgBox("Não foi possível se conectar com Zen." & vbCr &
                           " Verifique a URL e CHAVE de conexão: " & vbCr &
                                  " Gerenciador Empresa > Configuração e-Doc", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Else
                    ' Any non-empty body is parsed for an error list. A body that is not the
                    ' expected JSON throws and goes to `Trata_Erros`.
                    Dim erros As String = Funcoes.GetJsonContent(response.Content)
                    If erros <> "" Then

                        ' When an error says the document already exists, the note is still marked
                        ' as stored. The failure message below is shown in this case too.
                        If erros.ToLower.Contains("já existe") Then
                            Dim update As String
                            If isFaturamento Then
                                update = "UPDATE DBO.TBL_NOTAS_FATURAMENTO SET X_ARMAZENOU_QDRIVE = 1 WHERE CD_LANCAMENTO = " & ValorNumericoSql(codigoLancamento)
                            Else
                                update = "UPDATE DBO.TBL_NOTAS_EMITIDAS SET X_ARMAZENOU_QDRIVE = 1 WHERE CD_NOTA = " & ValorNumericoSql(codigoLancamento)
                            End If

                            ConexaoBd.CnBanco.Execute(update)
                        End If

                        MsgBox("Falha ao importar no Q-Drive. Motivo: " & vbCr & erros & vbCr & " Para realizar a importação novamente acesse os Detalhamentos da nota e clique na opção: Enviar XML Q-Drive", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                    Else

                        ' Pumps pending UI messages before the success-path update.
                        System.Windows.Forms.Application.DoEvents()
                        If isFaturamento Then
                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET X_ARMAZENOU_QDRIVE = 1 WHERE CD_LANCAMENTO = " & ValorNumericoSql(codigoLancamento))
                        Else
                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET X_ARMAZENOU_QDRIVE = 1 WHERE CD_NOTA = " & ValorNumericoSql(codigoLancamento))

                        End If

                    End If
                    ' Runs whenever the service answered with content, whether or not errors came
                    ' back. It is skipped only when the response body was empty.
                    If isFaturamento Then
                        Call GravarMD5($"CD_LANCAMENTO = {ValorNumericoSql(codigoLancamento)}", "TBL_NOTAS_FATURAMENTO")
                    Else
                        Call GravarMD5($"CD_NOTA = {ValorNumericoSql(codigoLancamento)}", "TBL_NOTAS_EMITIDAS")
                    End If
                End If
            Else
                MsgBox("Verifique se estão configuradas a URL e Chave de acesso ao Zen:   " & vbCr &
                           " Gerenciador Empresa > Configuração e-Doc", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            End If


            RS_Edoc.Close()
            RS_Edoc = Nothing

        Catch ex As Exception
            Call Trata_Erros(ex.Message() & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name)
        Finally
            ' Runs on every exit path, including the early `Exit Function` and exceptions.
            Fechar_Recordset(RS_Edoc)
        End Try

    End Function

    ''' <summary>
    ''' Joins the `Erros` entries of the service result, each followed by `Environment.NewLine`. For
    ''' example, ["A","B"] gives "A\r\nB\r\n" and an empty list gives "". A result whose `Erros` is
    ''' null throws in the loop.
    ''' </summary>
    Private Function GetJsonContent(ByVal content As String) As String
        Dim acumulador As String = ""
        For Each retorno In JsonConvert.DeserializeObject(Of ZenImportResult)(content).Erros
            acumulador += retorno + Environment.NewLine

        Next

        Return acumulador
    End Function

    ''' <summary>
    ''' Returns a SQL fragment starting with " AND " for appending to an existing WHERE clause. It
    ''' limits `campo` to the branches the user may see, or returns empty for no restriction.
    ''' `campo` is inserted verbatim.
    ''' </summary>
    Public Function ObterFiltroFilial(ByVal campo As String) As String

        ' Administrators, and sessions where branch validation is off, see every branch.
        If X_Usuario_Administrador Or Not validarFiliaisPermitidas Then Return String.Empty

        ' A user in a group (code > 0) is governed only by the group's list. For group 3 with rows
        ' and `campo` "T.CD_FILIAL", the result is " AND T.CD_FILIAL IN (SELECT CD_FILIAL FROM
        ' TBL_USUARIOS_GRUPO_ACESSOS_FILIAIS WHERE CD_GRUPO = 3)".
        If Not String.IsNullOrWhiteSpace(Cod_Grupo_Usuario.ToString()) AndAlso Cod_Grupo_Usuario > 0 Then
            If CInt(Busca_Count("TBL_USUARIOS_GRUPO_ACESSOS_FILIAIS", $"CD_GRUPO = {Cod_Grupo_Usuario}")) > 0 Then
                Return $" AND {campo} IN (SELECT CD_FILIAL FROM TBL_USUARIOS_GRUPO_ACESSOS_FILIAIS WHERE CD_GRUPO = {Cod_Grupo_Usuario})"

            End If
            ' A group with no branch rows means no restriction. The per-user list is not consulted
            ' for grouped users.
            Return String.Empty
        End If

        ' Users without a group fall back to their own branch list, if they have one.
        If CInt(Busca_Count("TBL_USUARIOS_ACESSOS_FILIAIS", $"CD_USUARIO = {Codigo_Usuario}")) > 0 Then
            Return $" AND {campo} IN (SELECT CD_FILIAL FROM TBL_USUARIOS_ACESSOS_FILIAIS WHERE CD_USUARIO = {Codigo_Usuario})"
        End If

        Return String.Empty
    End Function
    ''' <summary>
    ''' Shows the user's valid certificates in a single-selection dialog and returns the chosen
    ''' certificate's subject distinguished name, or an empty string if nothing was chosen. It warns
    ''' when the certificate is expired or close to expiry.
    ''' </summary>
    Function BuscarNomeCertificado() As String


        Try
            Dim store As System.Security.Cryptography.X509Certificates.X509Store
            Dim collection As System.Security.Cryptography.X509Certificates.X509Certificate2Collection
            Dim collectionSearch As System.Security.Cryptography.X509Certificates.X509Certificate2Collection

            Dim collectionFiltered As System.Security.Cryptography.X509Certificates.X509Certificate2Collection
            Dim collectionDates As System.Security.Cryptography.X509Certificates.X509Certificate2Collection
            Dim collectionKey As System.Security.Cryptography.X509Certificates.X509Certificate2Collection
            Dim certificate As System.Security.Cryptography.X509Certificates.X509Certificate2
            Dim certificateSel As System.Security.Cryptography.X509Certificates.X509Certificate2Collection
            Dim VencimentoNotAfter As Date

            certificate = New System.Security.Cryptography.X509Certificates.X509Certificate2

            ' Reads the current user's personal ("MY") store. The certificates are copied to a
            ' collection, so the store can be closed right away.
            store = New System.Security.Cryptography.X509Certificates.X509Store("MY", System.Security.Cryptography.X509Certificates.StoreLocation.CurrentUser)
            store.Open(System.Security.Cryptography.X509Certificates.OpenFlags.OpenExistingOnly)

            collectionSearch = New System.Security.Cryptography.X509Certificates.X509Certificate2Collection
            collection = store.Certificates
            store.Close()

            collectionFiltered = New System.Security.Cryptography.X509Certificates.X509Certificate2Collection
            ' Only certificates valid at the local machine's current time are offered in the
            ' dialog.
            collectionFiltered = collection.Find(System.Security.Cryptography.X509Certificates.X509FindType.FindByTimeValid, Now, False)

            collectionDates = New System.Security.Cryptography.X509Certificates.X509Certificate2Collection
            collectionKey = collection.Find(System.Security.Cryptography.X509Certificates.X509FindType.FindByKeyUsage, System.Security.Cryptography.X509Certificates.X509KeyUsageFlags.DigitalSignature, False)

            ' Returns an empty collection when the user cancels or the list is empty.
            certificateSel = System.Security.Cryptography.X509Certificates.X509Certificate2UI.SelectFromCollection(collectionFiltered, "Certificado(s) Digital(is) disponível(is)",
                "Selecione o Certificado Digital para uso no aplicativo", System.Security.Cryptography.X509Certificates.X509SelectionFlag.SingleSelection)

            If certificateSel.Count = 0 Then
                certificate.Reset()

                Return String.Empty
            End If

            certificate = certificateSel.Item(0)
            ' Expiry is judged against the database server's date, not the local clock. A
            ' certificate offered as valid locally can still trigger the expired warning.
            Dim DataAtual As Date = Busca_DataHora_Servidor(1)

            ' The time of day is dropped from `NotAfter`, so the day difference counts whole
            ' calendar days. For example, with server date 10/03 and validity 25/03, DateDiff
            ' gives 15, which triggers the "less than 30 days" warning. A difference of 0 or less
            ' counts as expired, exactly 30 gets its own message, and more than 30 shows nothing.
            VencimentoNotAfter = New Date(certificate.NotAfter.Year, certificate.NotAfter.Month, certificate.NotAfter.Day)

            'INTERVALO ENTRE DATA ATUAL E DATA VALIDADE DO CERTIFICADO
            If DateDiff(DateInterval.Day, DataAtual, VencimentoNotAfter) <= 0 Then
                MsgBox($"O Certificado Digital Atual Encontra-se Vencido!{vbNewLine}" &
                                    $"A Licença do Certificado Digital deve ser Renovada com o Agente Autorizado.{vbNewLine}" &
                                    $"Data Validade do Certificado:{VencimentoNotAfter.ToString("dd/MM/yyyy")}{vbNewLine}" &
                                     $"Data Atual: {DataAtual.ToString("dd/MM/yyyy")}", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            ElseIf DateDiff(DateInterval.Day, DataAtual, VencimentoNotAfter) < 30 Then

                MsgBox($"A Validade do Certificado Digital Expira em Menos de 30 Dias!{vbNewLine}" &
                        $"Renove a Licença do Certificado Digital com o Agente Autorizado.{vbNewLine}" &
                        $"Data Validade do Certificado: {VencimentoNotAfter.ToString("dd/MM/yyyy")}{vbNewLine}" &
                        $"Data Atual: {DataAtual.ToString("dd/MM/yyyy")}", MsgBoxStyle.Exclamation, My.Application.Info.Title)

            ElseIf DateDiff(DateInterval.Day, DataAtual, VencimentoNotAfter) = 30 Then

                MsgBox($"A Validade do Certificado Digital Expira em 30 Dias!{vbNewLine}" &
                                    $"Renove a Licença do Certificado Digital com o Agente Autorizado.{vbNewLine}" &
                                    $"Data Validade do Certificado: {VencimentoNotAfter}{vbNewLine}" &
                                    $"Data Atual {DataAtual.ToString("dd/MM/yyyy")}", MsgBoxStyle.Exclamation, My.Application.Info.Title)

            End If

            ' The subject name is returned even after an expiry warning; the warnings do not block
            ' selection.
            Return certificate.SubjectName.Name
        Catch ex As Exception
            ' Errors are rethrown unchanged, so callers must handle them; `Trata_Erros` is not
            ' used here.
            Throw
        End Try

    End Function


    ''' <summary>
    ''' Returns a message naming the issued note linked to the order with its document number and
    ''' issue date, or "" when no note is linked.
    ''' </summary>
    Function BuscaOutrasNotasGerada(ByVal codPedido As Integer) As String

        ' Passes 0 as the second argument, and `CD_NOTA` values of 0 or less are treated as "no
        ' linked note".
        Dim cdNota As Integer = retornarValorConsulta(Of Integer)($"SELECT CD_NOTA FROM TBL_NOTAS_EMITIDAS WHERE CD_PEDIDO = {codPedido}", 0)
        If cdNota > 0 Then
            Dim nota As Integer = retornarValorConsulta(Of Integer)($"SELECT NR_DOCUMENTO FROM TBL_NOTAS_EMITIDAS WHERE CD_NOTA = {cdNota}", 0)
            ' The date is concatenated with its default string form, so the text follows the
            ' current culture's date format.
            Dim dataEmissao As Date = retornarValorConsulta(Of Date)($"SELECT DT_EMISSAO FROM TBL_NOTAS_EMITIDAS WHERE CD_NOTA = {cdNota}")
            Return "Pedido Vinculado a Nota Fiscal : " & nota & " Emitida em: " & dataEmissao
        Else : Return ""

        End If


    End Function
#End Region
End Module
