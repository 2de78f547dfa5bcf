' Numbers service invoices, gathers and checks their NFS-e data, and finishes them afterwards.
' Numerar_Documento takes the next number of the note's series from
' TBL_EMPRESAS_FILIAIS_SERIE_NOTAS. It refuses a number already registered, then writes the number
' to the note, the series counter and the series register. The NFS-e helpers build a Documentos
' object from branch, tomador and RPS data, generate and sign the XML, and save sent and returned
' XML under NFSe folders. They also read the protocol and query the provider for the lot's
' situation and NFS-e number. A module checks and totals the note's service rows.
Imports System.IO
Imports System.Reflection
Imports LinqToDB.Data
Imports Mivorio.Empresarial.BD
Imports Mivorio.PequenasEmpresas.DocumentosEletronicos._NFSE.Resources.Class

Partial Public Class frm_Notas_Faturamento_NFSe
    Inherits System.Windows.Forms.Form

    Private _repositorioNota As New NfseNotaRepositorio
    Private _repositorioFiliais As New NfseNotaRepositorio
    ''' <summary>The text of a reply whose note was concluded (WebService4PdfOficinal).</summary>
    Private ReadOnly _codigoNotaConcluida As String = cls_Certificado.NOTA_FATUCAO_SUCESSO
    Private X_Gravar_Boleto_Email As Boolean
    ''' <summary>
    ''' When True, Verifica_Envia_Email opens frm_Email without asking.
    ''' </summary>
    Private X_EnviarEmail_NFSE As Boolean
    Private X_AlterouCarteira As Boolean

#Region "Documento"

    ''' <summary>Bills the document (numbering it); X_NFe or X_NFSe when it precedes the electronic emission.</summary>
    Private Sub Documento_NotaFiscal(Optional ByVal X_NFe As Boolean = False, Optional ByVal X_NFSe As Boolean = False)
        ' Runs Documento_Fatura in mode 1 and passes both flags on unchanged.
        Call Documento_Fatura(1, X_NFe, X_NFSe)
    End Sub

    ''' <summary>
    ''' Gives the entry the next number of its series (NR_ULTIMA_NOTA + 1), unless it already has one.
    ''' 1 when the entry is numbered, 0 when the number is taken or the series is not linked to the branch.
    ''' </summary>
    Private Function Documento_NotaFiscal_Numero(ByVal X_NFe As Boolean) As Byte
        Return Numerar_Documento(txt_SerieNF.Text)
    End Function

    ''' <summary>Numbers the entry in the series set to send the NFS-e data (CD_SERIE_ENVIAR_DADOS_NFSE of its series).</summary>
    Private Sub Documento_NotaFiscal_Numero_Enviar_NFSE()
        Try
            ' Only a saved note, one with a numeric lbl_Cod, can be numbered.
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            ' Looks up the send series for the note's series, company and branch. Val turns text
            ' such as "" into 0, so the CLng calls do not throw.
            Dim Cod_Serie_Enviar As String = Funcoes.Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "CD_SERIE_ENVIAR_DADOS_NFSE", "TBL_EMPRESAS_FILIAIS_SERIE_NOTAS",
                                                                        "CD_SERIE = " & CLng(Val(txt_SerieNF.Text)) & " AND CD_EMPRESA = " & CLng(Codigo_Empresa) & " AND CD_FILIAL = " & CLng(Val(ed_Filial.Text)))
            ' A non-numeric answer means no send series is configured, and nothing is numbered.
            If Not IsNumeric(Cod_Serie_Enviar) Then Exit Sub
            ' A result of 1 means the note was numbered now or already had a number. Either way
            ' the note is reloaded through Localizar, so the form shows the stored data.
            If Numerar_Documento(Cod_Serie_Enviar) = 1 Then
                Codigo_Pesquisado = CLng(lbl_Cod.Text)
                Localizar()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns 1 when the note holds a number, whether it already had one or just got one. Returns
    ''' 0 for an unlinked series, a duplicate number or any error. The CLng calls below throw on
    ''' non-numeric branch, series or entry; the Catch handles this and the result is 0.
    ''' </summary>
    Private Function Numerar_Documento(ByVal Cod_Serie_NF As String) As Byte
        Dim Nr_Sequencia As Byte = 1
        Try
            Dim Cod_Filial As Long = CLng(ed_Filial.Text)
            Dim Cod_Serie As Long = CLng(Cod_Serie_NF)
            Dim Cod_Lancamento_NF As Long = CLng(lbl_Cod.Text)
            ' A note that already shows a number keeps it, and the series counter is not touched.
            If IsNumeric(ed_Documento.Text) Then Return 1
            Using contexto As New BancoContexto()
                ' Builds a new array of series, company and branch parameters on each call. The
                ' SELECT and the final UPDATE both use it.
                Dim parametros = Function() {New DataParameter("serie", Cod_Serie), New DataParameter("empresa", CLng(Codigo_Empresa)), New DataParameter("filial", Cod_Filial)}
                ' ISNULL turns a null counter into 0, so a linked series that has never issued a
                ' number starts at 1. Only a missing series row gives Nothing.
                Dim ultima = contexto.Query(Of Long?)("SELECT ISNULL(NR_ULTIMA_NOTA, 0) FROM DBO.TBL_EMPRESAS_FILIAIS_SERIE_NOTAS WHERE CD_SERIE = @serie AND CD_EMPRESA = @empresa AND CD_FILIAL = @filial", parametros()).FirstOrDefault()
                If Not ultima.HasValue Then
                    MsgBox("Série da Nota Fiscal Informada no Lançamento " & Cod_Lancamento_NF & " não está Vinculada a Filial Atual", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Return 0
                End If
                ' For example, an NR_ULTIMA_NOTA of 41 gives 42.
                Dim numeroDocumento As Long = ultima.Value + 1
                ' The number is first checked in the series register under kind "NFV". On a clash
                ' the conflicting entry is shown and neither table changes.
                If Busca_Duplicidade_Lancamento_Serie(Cod_Serie, numeroDocumento, "NFV", Cod_Lancamento_NF, Codigo_Empresa, Cod_Filial) Then
                    Exibe_Duplicidade_Lancamento_Serie(Cod_Serie, numeroDocumento, "NFV", Cod_Lancamento_NF, Codigo_Empresa, Cod_Filial)
                    Return 0
                End If
                ' The note gets its number first and the series counter second. Both updates are
                ' separate statements. The number is then recorded in the series register and
                ' shown in ed_Documento.
                contexto.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_DOCUMENTO = @numero WHERE CD_LANCAMENTO = @lancamento",
                                 New DataParameter("numero", numeroDocumento), New DataParameter("lancamento", Cod_Lancamento_NF))
                contexto.Execute("UPDATE DBO.TBL_EMPRESAS_FILIAIS_SERIE_NOTAS SET NR_ULTIMA_NOTA = @numero WHERE CD_SERIE = @serie AND CD_EMPRESA = @empresa AND CD_FILIAL = @filial",
                                 {New DataParameter("numero", numeroDocumento)}.Concat(parametros()).ToArray())
                Gravar_Lancamento_Serie(Cod_Serie, numeroDocumento, "NFV", Cod_Lancamento_NF, Codigo_Empresa, Cod_Filial)
                ed_Documento.Text = numeroDocumento
            End Using
        Catch ex As Exception
            Nr_Sequencia = 0
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
        Return Nr_Sequencia
    End Function

    ''' <summary>
    ''' The customer's federal police licence for a controlled product: after DT_LICENCA_PF the sale
    ''' goes on only while the emission date is not after DT_LIBERA_VENDA_PF.
    ''' </summary>
    Private Function Verifica_Licenca_PF(ByVal Dt_Emissao As String, ByVal Cod_Entidade As String, ByVal Cod_Material As String) As Boolean
        Using contexto As New BancoContexto()
            Dim datas = contexto.Query(Of Object())(Function(r) New Object() {r("DT_LICENCA_PF"), r("DT_LIBERA_VENDA_PF")},
                                                    "SELECT DT_LICENCA_PF, DT_LIBERA_VENDA_PF FROM DBO.TBL_ENTIDADES_DADOS_ADICIONAIS WHERE CD_ENTIDADE = @entidade",
                                                    New DataParameter("entidade", CLng(Val(Cod_Entidade)))).FirstOrDefault()
            ' A sale is allowed when there is no row, no licence date, or the emission is on or
            ' before the licence date. For example, with the licence ending on day 10, an emission
            ' on day 12 passes only if DT_LIBERA_VENDA_PF is day 12 or later.
            If datas Is Nothing OrElse IsDBNull(datas(0)) OrElse CDate(Dt_Emissao) <= CDate(datas(0)) Then Return True
            If Not IsDBNull(datas(1)) AndAlso CDate(Dt_Emissao) <= CDate(datas(1)) Then Return True
        End Using
        ' Every other case, including a null release date, shows this message and returns False.
        MsgBox("Data de Emissão da Nota Fiscal é Maior que a Data de Licença da Polícia Federal. Material: " & Cod_Material, MsgBoxStyle.Exclamation, My.Application.Info.Title)
        Return False
    End Function

#End Region

#Region "NFS-e"

    ''' <summary>The tomador (customer) of the NFS-e; its address comes through BuscaEnderecoTmg.</summary>
    Private Function getDadosTomador(ByVal tipoRegistroEntidade As Integer, ByVal codigoEntidade As String, ByRef dsEndereco As String, ByRef dsNumero As String, ByRef dsComplemento As String) As TomadorNfse
        Using contexto As New BancoContexto()
            ' Returns Nothing when the entity has no row. Null columns become "" through ToString.
            ' Codigo and TipoRegistro are copied from the arguments.
            Return contexto.Query(Of TomadorNfse)(Function(r) New TomadorNfse With {.Codigo = codigoEntidade, .TipoRegistro = tipoRegistroEntidade,
                                                      .RazaoSocial = r("DS_ENTIDADE").ToString(), .CpfCnpj = r("NR_CPFCNPJ").ToString(), .Email = r("DS_EMAIL").ToString()},
                                                  "SELECT DS_ENTIDADE, NR_CPFCNPJ, DS_EMAIL FROM DBO.SEL_ENTIDADES WHERE CD_ENTIDADE = @entidade",
                                                  New DataParameter("entidade", CLng(Val(codigoEntidade)))).FirstOrDefault()
        End Using
    End Function

    ''' <summary>The customer's address (SEL_ENTIDADES); False, with a message, when it has none.</summary>
    Private Function BuscaEnderecoTmg(ByVal codigoEntidade As String, ByVal tipoEndereco As String, ByRef dsEndereco As String, ByRef dsNumero As String, ByRef dsComplemento As String) As Boolean
        Using contexto As New BancoContexto()
            Dim endereco = contexto.Query(Of String())(Function(r) New String() {r("DS_ENDERECO").ToString(), r("NR_NUMERO").ToString(), r("DS_COMPLEMENTO").ToString()},
                                                       "SELECT DS_ENDERECO, NR_NUMERO, DS_COMPLEMENTO FROM DBO.SEL_ENTIDADES WHERE CD_ENTIDADE = @entidade",
                                                       New DataParameter("entidade", CLng(Val(codigoEntidade)))).FirstOrDefault()
            ' A missing row or a blank street gives False and leaves the ByRef outputs as they
            ' came. Number and complement may be empty.
            If endereco Is Nothing OrElse Trim(endereco(0)) = "" Then
                MsgBox("Endereço do Tomador do Serviço não Informado.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Return False
            End If
            dsEndereco = endereco(0) : dsNumero = endereco(1) : dsComplemento = endereco(2)
            Return True
        End Using
    End Function

    ''' <summary>The document number must be a number; otherwise the field is flagged and False returned.</summary>
    Private Function Format_Documento(ByVal Campo As Control, ByVal Documento As String) As Boolean
        ' Zero and negative numbers fail too, so "0" and "abc" are flagged while "15" passes.
        ' Passing "" on success clears any earlier error icon.
        If IsNumeric(Documento) AndAlso CLng(Documento) > 0 Then
            Provider_Erro(frm_Principal.ErrorProvider, Campo, "", ErrorIconAlignment.MiddleLeft)
            Return True
        End If
        Provider_Erro(frm_Principal.ErrorProvider, Campo, "Número do Documento Inválido.", ErrorIconAlignment.MiddleLeft)
        Return False
    End Function

    ''' <summary>The tomador must have its CPF/CNPJ.</summary>
    Private Function ValidaDadosAdicionais(ByVal tipoRegistroEntidade As Integer) As Boolean
        ' Checks the customer typed in txt_Cliente. An entity with no row counts as having no
        ' CPF/CNPJ.
        Dim tomador = getDadosTomador(tipoRegistroEntidade, txt_Cliente.Text, Nothing, Nothing, Nothing)
        If tomador Is Nothing OrElse Trim(tomador.CpfCnpj) = "" Then
            MsgBox("CPF/CNPJ do Tomador do Serviço não Informado.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Return False
        End If
        Return True
    End Function

    Private Function GetDadosDocumento(ByVal filial As FilialNfse, ByVal serie As String, ByVal numero As String, ByVal dataEmissao As Date, ByVal tomador As TomadorNfse,
                                       ByVal valorDesconto As Double, ByVal dsEndereco As String, ByVal dsNumero As String, ByVal dsComplemento As String) As Documentos
        ' Municipality and CNPJ come from the branch, the entry code from lbl_Cod, and the RPS
        ' gets the given number and series.
        Return New Documentos With {.CodigoLancamento = lbl_Cod.Text, .CodigoMunicipio = filial.CodigoMunicipio, .Cnpj = filial.Cnpj, .DataEmissao = dataEmissao,
                                    .Tomador = tomador, .ValorDesconto = valorDesconto, .Rps = New RpsNfse With {.Numero = numero, .Serie = serie}}
    End Function

    ''' <summary>Itaquaquecetuba: fixed RPS model and series; the number is the invoice's own.</summary>
    Private Function GetDadosDocumentoItaqua(ByVal filial As FilialNfse, ByVal rpsModelo As String, ByVal rpsSerie As String, ByVal dataEmissao As Date, ByVal tomador As TomadorNfse,
                                             ByVal valorDesconto As Double, ByVal dsEndereco As String, ByVal dsNumero As String, ByVal dsComplemento As String) As Documentos
        ' The series goes into the RPS series and the model is set afterwards on the returned
        ' object.
        Dim documento = GetDadosDocumento(filial, rpsSerie, ed_Documento.Text, dataEmissao, tomador, valorDesconto, dsEndereco, dsNumero, dsComplemento)
        documento.Rps.Modelo = rpsModelo
        Return documento
    End Function

    ''' <summary>Generates the RPS lot; ERRO_GERACAO when nothing was generated.</summary>
    Private Function GerarXmlNFSe(ByVal conexaoDoc As CLS_Nfse, ByVal X_Somente_Gerar_Dados As Boolean) As NFSERetorno
        ' The generated XML is stored as the document's XmlEnviar. On success Mensagem also holds
        ' the XML.
        Dim xml = conexaoDoc.Documento.Gerar()
        conexaoDoc.Documento.XmlEnviar = xml
        Dim retorno As New NFSERetorno With {.XmlCriptografado = xml, .Mensagem = xml}
        If xml = "" Then retorno.Erro = ERRO_NFSE.ERRO_GERACAO : retorno.Mensagem = "Não foi possível gerar o XML da NFS-e."
        Return retorno
    End Function

    Private Function AplicarAssinaturaDigitalNota(ByVal documento As Documentos, ByVal xml As String) As Documentos
        Return documento.Assinar(xml)
    End Function

    ''' <summary>Keeps the XML about to be sent under NFSe\Enviadas.</summary>
    Private Sub GravarXmlNotaFiscal(ByVal xml As String)
        cls_Certificado.Grava_NFSE_Controle("E", "NFSe\Enviadas", xml)
    End Sub

    ''' <summary>The protocol in the reply (&lt;Protocolo&gt;); "" when there is none.</summary>
    Private Function ObterProtocoloNfse(ByVal mensagem As String, ByVal codigoMunicipio As Integer) As String
        ' Both tags must be present, and only the first pair is read. For example, "<x><Protocolo>
        ' 123 </Protocolo></x>" gives "123".
        If String.IsNullOrEmpty(mensagem) OrElse Not mensagem.Contains("<Protocolo>") OrElse Not mensagem.Contains("</Protocolo>") Then Return ""
        Dim inicio = mensagem.IndexOf("<Protocolo>") + "<Protocolo>".Length
        Return mensagem.Substring(inicio, mensagem.IndexOf("</Protocolo>") - inicio).Trim()
    End Function

    ''' <summary>The text of the reply without its tags.</summary>
    Private Function GetTextoRetornoEnvio(ByVal mensagem As String) As String
        ' Each tag becomes a space and the ends are trimmed. For example, "<a>Erro</a><b>X</b>"
        ' gives "Erro  X", and Nothing gives "".
        Return Trim(System.Text.RegularExpressions.Regex.Replace(If(mensagem, ""), "<[^>]+>", " "))
    End Function

    ''' <summary>Keeps the reply under NFSe\Retorno and gives its detailed description (the reply without tags).</summary>
    Private Sub Gravar_Descricao_Detalhada(ByVal mensagem As String, ByVal codigoMunicipio As Integer, ByRef descricaoDetalhada As String)
        cls_Certificado.Grava_NFSE_Controle("R", "NFSe\Retorno", mensagem)
        descricaoDetalhada = GetTextoRetornoEnvio(mensagem)
    End Sub

    Private Sub Grava_Parcela_Conta_Receber()
        Call GerarFinanceiro(True)
    End Sub

    ''' <summary>The slips of the invoiced note, by its carteira's convênio.</summary>
    Private Sub Gravar_Boleto(ByVal X_Duplicata As Boolean, ByVal X_NFe As Boolean, ByVal sql_NFe As String, ByVal Cod_Lancamento As String, ByRef Nr_NF As Long,
                              ByVal Ds_UF As String, ByVal X_Enviar_Email As Boolean, ByVal X_Alterou_Carteira As Boolean)
        Call dadosBoletoAutomaticoNuemeroNfse()
    End Sub

    ''' <summary>Offers to send the document to the customer by e-mail.</summary>
    Private Sub Verifica_Envia_Email(ByVal codigoMunicipio As Integer, ByVal tipoDocumento As String)
        ' OrElse skips the question when X_EnviarEmail_NFSE is set.
        If X_EnviarEmail_NFSE OrElse MsgBox("Enviar Informações para o Destinatário/Cliente?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
            Call Centra_Pesquisa_Sem_Maximizar(frm_Email)
        End If
    End Sub

    ''' <summary>The situation of the note's lot at the provider (CD_STATUS_NFSE after the query).</summary>
    Private Function ConsultarSituacaoNFSe(ByVal Chave As String, ByVal Serie As String) As String
        Dim nfse = Documentos.Servico(lbl_Cod.Text, ed_Documento.Text)
        Dim schema As String = "", url As String = ""
        ' Returns "" when no endpoint is found for ConsultarSituacaoLoteRps. Otherwise it builds
        ' the query XML, calls the service and then reads CD_STATUS_NFSE back from the note.
        If Not nfse.WebService("ConsultarSituacaoLoteRps", schema, url) Then Return ""
        nfse.XML_Consulta_NFSE_Situacao(lbl_Cod.Text, ed_Documento.Text, Ds_Software_NFSE)
        nfse.WS_Consulta_Situacao(nfse.Ds_Nome_Certificado, Ds_Software_NFSE, ed_Documento.Text, url)
        ' Any text in Erros is returned in place of the status.
        If nfse.Erros <> "" Then Return nfse.Erros
        Return "Situação do Lote NFS-e: " & Funcoes.Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "CD_STATUS_NFSE", "TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " & CLng(Val(lbl_Cod.Text)))
    End Function

    ''' <summary>The NFS-e of the note's lot at the provider (NR_NUMERO_NFSE after the query).</summary>
    Private Function ConsultarNFSeLote(ByVal Chave As String, ByVal Serie As String) As String
        Dim nfse = Documentos.Servico(lbl_Cod.Text, ed_Documento.Text)
        Dim schema As String = "", url As String = ""
        ' Follows the same order as ConsultarSituacaoNFSe, using the lot query. Any text in Erros
        ' is returned instead of the number.
        If Not nfse.WebService("ConsultarLoteRps", schema, url) Then Return ""
        nfse.XML_Consulta_NFSE_Lote(lbl_Cod.Text, ed_Documento.Text, Ds_Software_NFSE)
        nfse.WS_Consulta_Lote(nfse.Ds_Nome_Certificado, Ds_Software_NFSE, ed_Documento.Text, url)
        If nfse.Erros <> "" Then Return nfse.Erros
        Return "Número NFS-e: " & Funcoes.Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "NR_NUMERO_NFSE", "TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " & CLng(Val(lbl_Cod.Text)))
    End Function

#End Region

#Region "Fechamento"

    ''' <summary>Saves the note when it is being edited.</summary>
    Private Sub Salvar_Nota()
        ' btn_Editar disabled is taken as edit mode.
        If btn_Editar.Enabled = False Then Call Gravar(0)
    End Sub

    ''' <summary>The pre-sales imported into a billed note (CD_PRE_VENDAS_IMPORTADAS) are marked billed (2), as billing does.</summary>
    Private Sub Salvar_Excluir_Pedidos_Clientes()
        ' Only a saved note whose ed_Status is "2" passes. The imported pre-sales list is handed
        ' over exactly as stored on the note.
        If Not IsNumeric(lbl_Cod.Text) OrElse ed_Status.Text <> "2" Then Exit Sub
        Call Atualizar_Status_Pre_Venda(Funcoes.Busca_Campo_Tabela(MethodBase.GetCurrentMethod.Name, Me.Name, "CD_PRE_VENDAS_IMPORTADAS", "TBL_NOTAS_FATURAMENTO", "CD_LANCAMENTO = " & CLng(lbl_Cod.Text)), 2)
    End Sub

    ''' <summary>Records the note's integrity hash (GravarMD5), which its change history checks.</summary>
    Private Sub Salvar_Excluir_Historicos()
        If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
        Call Procedures.GravarMD5("CD_LANCAMENTO = " & CLng(lbl_Cod.Text), "TBL_NOTAS_FATURAMENTO", "")
    End Sub

#End Region

End Class

''' <summary>The service items (TBL_NOTAS_FATURAMENTO_SERVICOS) of a service invoice.</summary>
Public Module Faturamento_Servicos

    ''' <summary>Every service of the invoice needs its CME; False, with a message, when one lacks it.</summary>
    Public Function Validar_Itens_Servico_NF(ByVal Cod_Lancamento As String) As Boolean
        ' A non-numeric entry passes, so notes not yet saved are not blocked.
        If Not IsNumeric(Cod_Lancamento) Then Return True
        Using contexto As New BancoContexto()
            ' A null CD_CME and a CD_CME of 0 both count as missing. For example, three services
            ' with one CD_CME of 0 stop the process and report 1.
            Dim semCme = contexto.Query(Of Integer)("SELECT COUNT(*) FROM DBO.TBL_NOTAS_FATURAMENTO_SERVICOS WHERE CD_LANCAMENTO = @lancamento AND (CD_CME IS NULL OR CD_CME = 0)",
                                                    New DataParameter("lancamento", CLng(Cod_Lancamento))).FirstOrDefault()
            If semCme > 0 Then
                MsgBox("Existe(m) " & semCme & " Serviço(s) sem CME no Lançamento Atual. Processo não pode ser Realizado.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Return False
            End If
        End Using
        Return True
    End Function

    ''' <summary>Writes the total of the services (VL_SERVICOS) into the invoice.</summary>
    Public Sub Grava_Itens_Servico_NF(ByVal Cod_Lancamento As String)
        Using contexto As New BancoContexto()
            ' The total is recomputed from the service rows in one statement, and ISNULL gives 0
            ' when there are none. Val turns non-numeric text into 0, which matches no note.
            contexto.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET VL_SERVICOS = (SELECT ISNULL(SUM(VL_TOTAL), 0) FROM DBO.TBL_NOTAS_FATURAMENTO_SERVICOS WHERE CD_LANCAMENTO = @lancamento) WHERE CD_LANCAMENTO = @lancamento",
                             New DataParameter("lancamento", CLng(Val(Cod_Lancamento))))
        End Using
    End Sub

End Module
