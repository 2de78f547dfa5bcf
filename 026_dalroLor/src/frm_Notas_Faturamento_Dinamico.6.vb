' These are the invoice form's routines for the steps of billing a note. They look up the client's
' ledger account, append DIFAL and FCP ST totals to the note's observation text, and retain
' cumulative service taxes. They also generate financial entries, allocate the document number and
' NSU, post accounting, and fill delivery-control and message rows. Most take the note's launch
' code (CD_LANCAMENTO) and work through either the shared ADODB connection CnBanco or the
' repository instance. Progress goes to the main form's status bar, with Application.DoEvents so
' it repaints mid-work. Most routines catch exceptions and hand them to Trata_Erros, so callers
' see failure only through results such as an empty account code or a zero from
' Documento_NotaFiscal_Numero.
Imports ADODB
Imports System.Text
Imports System.Drawing.Printing
Imports System.Net.Mail
Imports System.Windows.Forms
Imports System.Threading
Imports Mivorio.Empresarial.Repositorio.Usuarios
Imports Mivorio.Empresarial.Usuarios
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Financeiro.Faturamento
Imports Mivorio.Empresarial.Negocios.Contabilidade
Imports Mivorio.Empresarial.Negocios.Financeiro
Imports Mivorio.Empresarial.IntegracaoNfseNotaFacil.Nfse
Imports Mivorio.Empresarial.Design
Imports Mivorio.Empresarial.Repositorio

Partial Public Class frm_Notas_Faturamento_Dinamico
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the client's ledger account code, or an empty string when none is found. It first
    ''' reads the client's CPF/CNPJ from TBL_ENTIDADES. It then takes one of two sources: when the
    ''' company generates accounts automatically, it searches the chart of accounts by that
    ''' document; otherwise it reads the account linked to the entity in
    ''' SEL_ENTIDADES_CONTA_CONTABEIS.
    ''' </summary>
    Private Function Busca_Conta_Contabil(ByVal codigoCliente As Integer) As String
        Busca_Conta_Contabil = ""
        Dim Cod_Rateio_Aux As String = ""
        Dim Cod_CPF_CGC_Cliente As String = ""
        Try
            frm_Principal.st_Status.Text = "Aguarde... Buscando CNPJ/CPF do Cliente."
            Application.DoEvents()

            Cod_CPF_CGC_Cliente = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name,
                                                     Me.Name, "NR_CPFCNPJ",
                                                     "TBL_ENTIDADES",
                                                     "CD_ENTIDADE = " & codigoCliente,
                                                     "", "")
            Dim Tabela1 As New ADODB.Recordset
            Dim SQL_Aux As String = ""

            Tabela1.ActiveConnection = CnBanco
            Tabela1.CursorLocation = CursorLocationEnum.adUseClient

            If Funcoes.Verifica_Empresa_Gera_Conta_Ctb_Automatica Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Configuração Empresa."
                Application.DoEvents()

                Dim Nr_Configuracao_Empresa_Usa_Conta_Matriz_Filial As Boolean

                ' The company flag X_USA_CONTA_CTB_MATRIZ_FILIAL, converted with CBool, decides
                ' how the document is matched in the chart of accounts below.
                Nr_Configuracao_Empresa_Usa_Conta_Matriz_Filial =
                    CBool(Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name,
                                             Me.Name,
                                             "X_USA_CONTA_CTB_MATRIZ_FILIAL",
                                             "TBL_EMPRESAS",
                                             "CD_EMPRESA = " & Codigo_Empresa,
                                             "", ""))

                frm_Principal.st_Status.Text = "Aguarde... Buscando Conta Contábil do Cliente."
                Application.DoEvents()

                With Tabela1
                    If .State = 1 Then .Close()

                    If Nr_Configuracao_Empresa_Usa_Conta_Matriz_Filial Then
                        ' In head-office/branch mode only the first 10 characters of the client's
                        ' document are matched with LIKE, so any account whose document contains
                        ' that prefix qualifies. Quotes are doubled so the literal stays valid
                        ' SQL.
                        SQL_Aux = "SELECT CD_CONTA, DS_CONTA FROM DBO.TBL_CONTABIL_PLANO_CONTAS WHERE " &
                                  "(NR_CPFCNPJ Like '%" & Replace(Mid(Cod_CPF_CGC_Cliente, 1, 10), "'", "''") & "%') AND " &
                                  "(X_ATRIBUTO = 1) AND (CD_EMPRESA = " & Codigo_Empresa & ")"
                    Else
                        ' Without that flag the stored document must equal the client's exactly;
                        ' both queries also require X_ATRIBUTO = 1 and the current company.
                        SQL_Aux = "SELECT CD_CONTA, DS_CONTA FROM DBO.TBL_CONTABIL_PLANO_CONTAS WHERE " &
                                  "(NR_CPFCNPJ = '" & Replace(Cod_CPF_CGC_Cliente, "'", "''") & "') AND " &
                                  "(X_ATRIBUTO = 1) AND (CD_EMPRESA = " & Codigo_Empresa & ")"
                    End If

                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Tabela1, SQL_Aux)
                    SQL_Aux = String.Empty
                    ' With no ORDER BY, when several accounts match, only the first row returned
                    ' supplies CD_CONTA.
                    If .RecordCount > 0 Then
                        Cod_Rateio_Aux = .Fields("CD_CONTA").Value
                    End If
                    .Close()
                End With
                Tabela1 = Nothing
            Else
                frm_Principal.st_Status.Text = "Aguarde... Buscando Conta Contábil Vinculado do Cliente."
                Application.DoEvents()
                With Tabela1
                    If .State = 1 Then .Close()

                    SQL_Aux = "SELECT * FROM DBO.SEL_ENTIDADES_CONTA_CONTABEIS WHERE (CD_ENTIDADE = " & codigoCliente & ")"
                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Tabela1, SQL_Aux)
                    SQL_Aux = String.Empty
                    If .RecordCount > 0 Then
                        ' A null or non-numeric linked account leaves the result as an empty
                        ' string instead of copying the field.
                        If IsNumeric(.Fields("CD_CONTA_CTB_CLI").Value) Then
                            Cod_Rateio_Aux = .Fields("CD_CONTA_CTB_CLI").Value
                        End If
                    End If
                    .Close()
                End With
                Tabela1 = Nothing
            End If
            Busca_Conta_Contabil = Cod_Rateio_Aux
        Catch ex As Exception
            Trata_Erros(ex.Message & Constants.vbNewLine & "Natureza do Evento: " &
                        System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
            ' On error the function returns whatever account was found before the failure, usually
            ' the initial empty string.
            Busca_Conta_Contabil = Cod_Rateio_Aux
        End Try

        Return Busca_Conta_Contabil
    End Function

    ''' <summary>
    ''' Reads the user through the user repository and returns its permission to settle entity
    ''' advances; there is no error handling here, so a failed lookup reaches the caller.
    ''' </summary>
    Private Function UsarAdiantamentoNotaVenda(ByVal codigoUsuario As Integer) As Boolean
        Dim RepositorioUsuario As New UsuarioRepositorio(RepositorioBaseEmpresarial.ObterInstancia)

        Dim usuario = RepositorioUsuario.ObterUsuario(codigoUsuario)

        Return usuario.PermitirBaixarAdiantamentoEntidade
    End Function

    ''' <summary>
    ''' Appends DIFAL totals to the note's DS_OBS, but only when Gera_Grupo_Difal_NFe is set. The
    ''' update and the MD5 recording happen only inside that branch.
    ''' </summary>
    Private Sub gerarObservacaoDIFAL(ByVal codigoCliente As String, ByVal codigoLancamento As String)
        Try

            Dim construtor As New StringBuilder()

            ' The CLng round trip reduces the code to plain digits, so " 0042" becomes "42", and
            ' any non-numeric value throws into the Catch before any query runs.
            codigoLancamento = CStr(CLng(codigoLancamento))

            Get_Classificacao_Entidade(codigoCliente, codigoLancamento)

            Dim repositorio As Mivorio.Empresarial.DBO.RepositorioBase = RepositorioBaseEmpresarial.ObterInstancia

            ' Both results are late-bound objects whose columns are read by name, such as
            ' VL_ICMS_TOTAL_UF_DEST and VFCPUFDEST.
            Dim produtos As Object = repositorio.BuscarPorQuery($"SELECT * FROM SEL_NFE_FATURAMENTO_TOTAIS_PRODUTOS WHERE CD_LANCAMENTO = {codigoLancamento}")
            Dim nota As Object = repositorio.BuscarPorQuery($"SELECT * FROM TBL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = {codigoLancamento}")

            If Gera_Grupo_Difal_NFe = True Then

                If nota IsNot Nothing AndAlso nota.VL_ICMS_TOTAL_UF_DEST > 0 Then
                    ' Amounts are formatted with two decimals and any comma swapped for a dot, so
                    ' 1234,5 in a comma-decimal culture is written as "1234.50".
                    construtor.AppendLine(
                        $"Valor total do ICMS Interestadual para a UF de destino: {Replace(Format(CDbl(nota.VL_ICMS_TOTAL_UF_DEST), "0.00"), ",", ".")} "
                    )

                    construtor.AppendLine(
                         $"Valor total do ICMS Interestadual para a UF do remetente: {Replace(Format(CDbl(nota.VL_ICMS_TOTAL_UF_REMET), "0.00"), ",", ".")}"
                    )
                End If

                ' The FCP line needs both the note and the product totals to exist, plus a
                ' positive VFCPUFDEST.
                If nota IsNot Nothing AndAlso produtos IsNot Nothing AndAlso produtos.VFCPUFDEST > 0 Then
                    construtor.AppendLine(
                        $"Valor do ICMS relativo Fundo Combate Pobreza (FCP) da UF destino: {Replace(Format(CDbl(produtos.VFCPUFDEST), "0.00"), ",", ".")}"
                    )
                End If

                ' ISNULL keeps a null observation from turning the whole concatenation null, so
                ' the new lines are appended after any existing text. When no line was built, the
                ' update appends nothing.
                repositorio.ExecutarComando(
                    $"UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_OBS = ISNULL(DS_OBS, '') + '{construtor.ToString()}' WHERE CD_LANCAMENTO = {codigoLancamento}"
                    )

                Procedures.GravarMD5($"CD_LANCAMENTO = {codigoLancamento}", "TBL_NOTAS_FATURAMENTO", "")

            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & Constants.vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Appends the FCP ST amount to DS_OBS when the product totals show a positive VL_FCP_ST.
    ''' </summary>
    Private Sub gerarObservacaoFCPST(ByVal lancamento As String)
        Try

            Dim construtor As New StringBuilder()

            ' Same CLng normalisation as the DIFAL routine, rejecting non-numeric launch codes
            ' through the Catch.
            lancamento = CStr(CLng(lancamento))


            Dim repositorio As Mivorio.Empresarial.DBO.RepositorioBase = RepositorioBaseEmpresarial.ObterInstancia

            Dim produtos As Object = repositorio.BuscarPorQuery($"SELECT * FROM SEL_NFE_FATURAMENTO_TOTAIS_PRODUTOS WHERE CD_LANCAMENTO = {lancamento}")

            If produtos IsNot Nothing AndAlso produtos.VL_FCP_ST > 0 Then
                construtor.AppendLine($"Valor do ICMS ST relativo Fundo Combate Pobreza (FCP): {Replace(Format(CDbl(produtos.VL_FCP_ST), "0.00"), ",", ".")}")
            End If

            ' Unlike the DIFAL routine, the update and Procedures.GravarMD5 run on every call,
            ' appending an empty string when there is no FCP ST.
            repositorio.ExecutarComando($"UPDATE DBO.TBL_NOTAS_FATURAMENTO SET DS_OBS = ISNULL(DS_OBS, '') + '{construtor.ToString()}' WHERE CD_LANCAMENTO = {lancamento}")

            Procedures.GravarMD5($"CD_LANCAMENTO = {lancamento}", "TBL_NOTAS_FATURAMENTO", "")

        Catch ex As Exception
            Trata_Erros(ex.Message & Constants.vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' Builds FinanceiroNotaFiscalServico for the launch code through its base type and lets it
    ''' generate the financial entries, passing movimentaCredito unchanged. No Try is used, so
    ''' errors propagate.
    ''' </summary>
    Private Sub GerarFinanceiro(ByVal codigoLancamento As Integer, movimentaCredito As Boolean)

        Dim financeiro As FinanceiroLancamentoFiscalServico = New FinanceiroNotaFiscalServico(RepositorioBaseEmpresarial.ObterInstancia, codigoLancamento)

        financeiro.GerarFinanceiro(movimentaCredito)
    End Sub

    ''' <summary>
    ''' Retains the cumulative service taxes first. Only when
    ''' Nr_Metodo_Gerar_Observacao_Imposto_Servico equals 1 does it write the total-note tax
    ''' observation, receiving the existing observation text as given.
    ''' </summary>
    Private Sub CalcularImpostosCumulativos(ByVal x_Serie_NFSE As Boolean, ByVal x_Serie_NFE As Boolean, ByVal codigoLancamento As Integer, ByVal observacaoExistente As String)

        Atualizar_Menu_Status("Aguarde... Gerando informações de impostos retidos.")

        ReterImpostosCumulativosSobreServicos(codigoLancamento)

        If Nr_Metodo_Gerar_Observacao_Imposto_Servico = 1 Then
            Funcoes.GerarObservacaoImpostosCumulativosTotalNota(x_Serie_NFSE, x_Serie_NFE, codigoLancamento, observacaoExistente)
        End If
    End Sub

    ''' <summary>
    ''' Returns the note's current DS_OBS as a String, read through the repository rather than
    ''' CnBanco.
    ''' </summary>
    Private Function RetornarObservacaoExistente(ByVal codigoLancamento As Integer) As String
        Dim repositorio As Mivorio.Empresarial.DBO.RepositorioBase = RepositorioBaseEmpresarial.ObterInstancia

        Return repositorio.BuscarPorQuery(Of String)($"SELECT DS_OBS FROM TBL_NOTAS_FATURAMENTO WHERE CD_LANCAMENTO = {codigoLancamento}")
    End Function

    Private Sub ReterImpostosCumulativosSobreServicos(ByVal codigoLancamento As Integer)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Atualizando Valores dos Impostos Retidos."

            Application.DoEvents()

            ' The retention service is scoped to the current company, with Codigo_Empresa
            ' converted by CInt.
            Dim retencaoImpostos As RetencaoImpostosAcumulativosServico =
                New RetencaoImpostosAcumulativosServico(RepositorioBaseEmpresarial.ObterInstancia, CInt(Codigo_Empresa))

            retencaoImpostos.ReterImpostosCumulativosSobreServicos(codigoLancamento)

        Catch ex As Exception

            Trata_Erros(ex.Message & Constants.vbNewLine & "Natureza do Evento: " &
                        System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


    ''' <summary>
    ''' Sets CD_STATUS on each pre-sale listed in a semicolon-separated string. For example,
    ''' "12;abc;15;" updates pre-sales 12 and 15, while "abc" and the empty trailing item are
    ''' skipped.
    ''' </summary>
    Private Sub Atualizar_Status_Pre_Venda(ByVal codigos As String, ByVal [status] As Integer)

        Try
            If IsDBNull(codigos) Then
                Exit Sub
            End If

            ' A blank list ends the routine before the status bar is touched.
            If Trim(codigos) = "" Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Status da Pré-Venda."

            Application.DoEvents()

            Dim construtor As String() = Split(codigos, ";")
            Dim x As Long = 0
            For x = 0 To construtor.Length - 1 Step +1
                ' Each numeric entry is updated by its own statement, so an error partway leaves
                ' the earlier updates applied.
                If IsNumeric(construtor(x)) Then
                    Dim SQL_Aux As String = "UPDATE DBO.TBL_PDV_PRE_VENDA SET CD_STATUS = " & status & " WHERE CD_PRE_VENDA = " & construtor(x)
                    CnBanco.Execute(SQL_Aux)
                End If
            Next
        Catch ex As Exception
            Trata_Erros(ex.Message & Constants.vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Allocates the next document number and NSU from the series counters for the company and
    ''' branch. Returns 1 on success and 0 when the series is not linked to the branch, the number
    ''' is already taken, or an error occurs. numeroDocumento is ByRef: a value that is already
    ''' numeric is kept, and only the NSU is generated.
    ''' </summary>
    Private Function Documento_NotaFiscal_Numero(ByVal X_NFe As Boolean, ByRef numeroDocumento As String, ByVal Cod_Filial As String, ByVal Cod_Serie_NF As String, ByVal Cod_Lancamento_NF As String) As Byte

        Dim Nr_Sequencia As Long = 1

        Try
            ' CLng round trips normalise the three codes and send non-numeric input to the Catch,
            ' which returns 0.
            Cod_Filial = CStr(CLng(Cod_Filial))
            Cod_Serie_NF = CStr(CLng(Cod_Serie_NF))
            Cod_Lancamento_NF = CStr(CLng(Cod_Lancamento_NF))

            Dim Tabela As New Recordset
            Dim SQL_Aux As String = ""
            With Tabela
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                SQL_Aux = "SELECT ISNULL(NR_ULTIMA_NOTA,0) AS NR_DOCUMENTO FROM DBO.TBL_EMPRESAS_FILIAIS_SERIE_NOTAS WHERE (CD_SERIE = " & Cod_Serie_NF & ") AND (CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & Cod_Filial & ")"
                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Tabela, SQL_Aux)
                SQL_Aux = String.Empty
                If .RecordCount > 0 Then
                    ' A new number is taken only when none exists. For example, with
                    ' NR_ULTIMA_NOTA 150 the note gets 151, the counter becomes 151 and the number
                    ' is recorded as used for series type NFV.
                    If Not IsNumeric(numeroDocumento) Then
                        numeroDocumento = .Fields("NR_DOCUMENTO").Value + 1
                        ' The duplicate check runs before anything is written, so a taken number
                        ' leaves both the note and the counter unchanged and returns 0.
                        If Not Busca_Duplicidade_Lancamento_Serie(Cod_Serie_NF, numeroDocumento, "NFV", Cod_Lancamento_NF, Codigo_Empresa, Cod_Filial) Then
                            CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_DOCUMENTO = " & numeroDocumento & " WHERE (CD_LANCAMENTO = " & Cod_Lancamento_NF & ")")
                            CnBanco.Execute("UPDATE DBO.TBL_EMPRESAS_FILIAIS_SERIE_NOTAS SET NR_ULTIMA_NOTA = " & numeroDocumento & " WHERE (CD_SERIE = " & Cod_Serie_NF & ") AND (CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & Cod_Filial & ")")
                            Gravar_Lancamento_Serie(Cod_Serie_NF, numeroDocumento, "NFV", Cod_Lancamento_NF, Codigo_Empresa, Cod_Filial)
                            Threading.Thread.Sleep(1000)
                        Else
                            Exibe_Duplicidade_Lancamento_Serie(Cod_Serie_NF, numeroDocumento, "NFV", Cod_Lancamento_NF, Codigo_Empresa, Cod_Filial)
                            Nr_Sequencia = 0
                        End If
                    End If
                Else
                    MsgBox("Série da Nota Fiscal Informada no Lançamento " & Cod_Lancamento_NF & " não está Vinculada a Filial Atual", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Nr_Sequencia = 0
                End If
                .Close()
            End With
            ' The NSU step runs after a successful allocation, or when the note already had a
            ' number.
            If Nr_Sequencia = 1 Then
                With Tabela
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    SQL_Aux = "SELECT ISNULL(NR_ULTIMA_NSU,0) AS NR_NSU FROM DBO.TBL_EMPRESAS_FILIAIS_SERIE_NOTAS WHERE (CD_SERIE = " & Cod_Serie_NF & ") AND (CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & Cod_Filial & ")"
                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Tabela, SQL_Aux)
                    SQL_Aux = String.Empty
                    If .RecordCount > 0 Then
                        ' The NSU is read once, and the value plus 1 is written both to the note,
                        ' with its generation time, and to the series counter. A null counter
                        ' reads as 0 through ISNULL and yields NSU 1.
                        CnBanco.Execute("UPDATE DBO.TBL_NOTAS_FATURAMENTO SET NR_NSU = " & .Fields("NR_NSU").Value + 1 & ", DT_GERACAO_NSU = GETDATE() WHERE (CD_LANCAMENTO = " & Cod_Lancamento_NF & ")")
                        CnBanco.Execute("UPDATE DBO.TBL_EMPRESAS_FILIAIS_SERIE_NOTAS SET NR_ULTIMA_NSU = " & .Fields("NR_NSU").Value + 1 & " WHERE (CD_SERIE = " & Cod_Serie_NF & ") AND (CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & Cod_Filial & ")")
                    Else
                        MsgBox("Série da Nota Fiscal Informada no Lançamento " & Cod_Lancamento_NF & " não está Vinculada a Filial Atual", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                        Nr_Sequencia = 0
                    End If
                    .Close()
                End With
            End If
            Tabela = Nothing
            ' The MD5 is recorded even when the result is 0, because this line follows both steps.
            Procedures.GravarMD5($"CD_LANCAMENTO = {Cod_Lancamento_NF}", "TBL_NOTAS_FATURAMENTO", "")
            Documento_NotaFiscal_Numero = CByte(Nr_Sequencia)
        Catch ex As Exception
            Trata_Erros(ex.Message & Constants.vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
            Nr_Sequencia = 0
            Documento_NotaFiscal_Numero = CByte(Nr_Sequencia)
        End Try
    End Function

    ''' <summary>
    ''' Exits silently unless the launch, branch and payment codes are all numeric and
    ''' X_Contabilizar is set. Only the launch code reaches the accounting object; the branch and
    ''' payment codes act solely as guards.
    ''' </summary>
    Private Sub Gera_Contabilizacao(ByVal Cod_Lancamento_NF As String, ByVal Cod_Filial As String, ByVal Cod_Forma_Pagamento As String)

        Try
            If Not IsNumeric(Cod_Lancamento_NF) Then
                Exit Sub
            End If

            If Not IsNumeric(Cod_Filial) Then
                Exit Sub
            End If

            If Not IsNumeric(Cod_Forma_Pagamento) Then
                Exit Sub
            End If

            If Not X_Contabilizar Then
                Exit Sub
            End If

            If Not X_Contabilizar Then
                Exit Sub
            End If

            ' The accounting entry is built over CnBanco with the sales-billing origin and the
            ' launch code as an Integer.
            Dim contabilizacaoNota As New jalneMex.Contabilizacao.Contabilizacao(CnBanco, jalneMex.Contabilizacao.OrigemContabilizacao.VendasFaturamento, CInt(Cod_Lancamento_NF))
            contabilizacaoNota.ProcessarLancamento()
        Catch ex As Exception
            Trata_Erros(ex.Message & Constants.vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' When X_Gera_Creditos is set, copies this note's rows from
    ''' SEL_GERA_CONTROLE_ENTREGA_NOTA_FATURAMENTO into TBL_CONTROLE_ENTREGAS, stamping the current
    ''' user as both creator and updater. No earlier rows are removed, so each call adds rows.
    ''' </summary>
    Private Sub Gera_Controle_Entrega(ByVal Cod_Lancamento_NF As String)

        Try
            If X_Gera_Creditos = True Then
                Cod_Lancamento_NF = CStr(CLng(Cod_Lancamento_NF))
                ' Column mapping: CD_CLIENTE goes to CD_ENTIDADE, DS_CME to DS_HISTORICO,
                ' NR_QUANTIDADE to NR_QUANTIDADE_VENDIDA, and CD_LANCAMENTO to
                ' CD_NOTA_FATURAMENTO.
                CnBanco.Execute("INSERT INTO dbo.TBL_CONTROLE_ENTREGAS(CD_ENTIDADE, CD_EMPRESA, CD_FILIAL, CD_MATERIAL, CD_USUARIO,              CD_USUARIOAT,       DS_ORIGEM, DS_HISTORICO, DT_LANCAMENTO, NR_DOCUMENTO, NR_QUANTIDADE_CREDITO, VL_LANCAMENTO, NR_QUANTIDADE_VENDIDA, CD_NOTA_FATURAMENTO) SELECT" & vbTab & vbTab & vbTab & "                       CD_CLIENTE,  CD_EMPRESA, CD_FILIAL, CD_MATERIAL, " & Codigo_Usuario & ", " & Codigo_Usuario & "  ,DS_ORIGEM, DS_CME,       DT_LANCAMENTO, NR_DOCUMENTO, NR_QUANTIDADE_CREDITO, VL_LANCAMENTO, NR_QUANTIDADE,         CD_LANCAMENTO       FROM DBO.SEL_GERA_CONTROLE_ENTREGA_NOTA_FATURAMENTO WHERE CD_LANCAMENTO = " & Cod_Lancamento_NF)
                frm_Principal.st_Status.Text = "Controle de Entrega Gerado com Sucesso."
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & Constants.vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the note's message rows from scratch, so calling it again replaces rather than
    ''' duplicates them.
    ''' </summary>
    Private Sub Gera_Mensagens(ByVal Cod_Lancamento_NF As String)
        Try
            Cod_Lancamento_NF = CStr(CLng(Cod_Lancamento_NF))
            ' The delete must precede the insert, or a rerun would add the same messages twice.
            CnBanco.Execute("DELETE FROM DBO.TBL_NOTAS_FATURAMENTO_MENSAGENS WHERE CD_LANCAMENTO = " & Cod_Lancamento_NF)
            ' UNION merges the product and service message views and drops identical rows that
            ' appear in both.
            CnBanco.Execute("INSERT INTO dbo.TBL_NOTAS_FATURAMENTO_MENSAGENS(CD_LANCAMENTO, CD_MENSAGEM, DS_MENSAGEM) SELECT" & vbTab & vbTab & vbTab & "                                 CD_LANCAMENTO, CD_MENSAGEM, DS_MENSAGEM FROM DBO.SEL_GERA_NOTAS_FATURAMENTO_MENSAGENS          WHERE CD_LANCAMENTO = " & Cod_Lancamento_NF & " UNION SELECT" & vbTab & vbTab & vbTab & "                                 CD_LANCAMENTO, CD_MENSAGEM, DS_MENSAGEM FROM DBO.SEL_GERA_NOTAS_FATURAMENTO_MENSAGENS_SERVICOS WHERE CD_LANCAMENTO = " & Cod_Lancamento_NF)
            frm_Principal.st_Status.Text = "Mensagens Geradas com Sucesso."
        Catch ex As Exception
            Trata_Erros(ex.Message & Constants.vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
