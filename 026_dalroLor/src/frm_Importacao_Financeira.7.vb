' Posts advance settlements for rows of the import grid dgv_Pesquisa into
' TBL_ENTIDADES_ADIANTAMENTOS, with one method for payables and one for receivables.
' ValorAdiantamentoInferior compares an entity's stored advance balance with the summed VL_SALDO
' of its grid rows. It then files the entity's import documents into the form-level lists
' listaLancamentoSemAdiantamento or listaLancamentoComAdiantamento.
' CalcularAdiantamentoContasAReceber skips any document in the first list, so for receivables the
' classification has to run before posting. A supplier's balance is SUM(VL_SAIDA - VL_ENTRADA) and
' a client's is SUM(VL_ENTRADA - VL_SAIDA), so each posting writes to the column that lowers that
' balance.
Imports Mivorio.Empresarial.DBO

Partial Public Class frm_Importacao_Financeira
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Records one payable row's use of its supplier's advance by inserting a VL_ENTRADA row tied
    ''' to the entry through CD_LCTO_CP, which lowers the balance that later calls read back.
    ''' Example: a supplier with saídas of 500 and a row with VL_SALDO 200 gets an entrada of 200,
    ''' so the next call sees 300.
    ''' </summary>
    Private Sub CalcularAdiantamentoContasAPagar(ByVal linha As DataGridViewRow)
        Dim valorAdiantamentoUtilizar As Decimal = 0
        Dim valorAdiantamento As Decimal = 0
        ' Reset to "0" on every call, so the comparison below fails only when the row's
        ' CD_ENTIDADE itself converts to "0"; the amount then stays zero and no insert happens.
        Dim CodigoFornecedorAdiantamento As String = "0"
        Dim ContaAdiantamento As String = ""
        Dim saldoLancamento As Decimal = linha.Cells("VL_SALDO").Value
        ' The configuration flag only chooses between the two branches below, which post the same
        ' insert; CLng throws if the company or branch box holds non-numeric text.
        Dim permitirEscolherAdiantamento = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Boolean)(String.Format("SELECT X_PERMITIR_SELECAO_CC_ADIANTAMENTO FROM TBL_FINANCEIRO_CONFIGURACOES WHERE CD_EMPRESA = {0} AND CD_FILIAL = {1}", CLng(txt_Empresa.Text), CLng(txt_Filial.Text)))
        ' ISNULL makes an entity with no advance rows give 0 instead of NULL, so it fails the > 0
        ' test. The totals filter by the form's company and branch boxes, while the lookups and
        ' inserts below use Variaveis.Codigo_Empresa and Codigo_Filial.
        Dim valorTotalAdiantamentoCliente = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Decimal)(String.Format("SELECT ISNULL(SUM(VL_SAIDA - VL_ENTRADA), 0) AS VL_ADIANTAMENTO FROM TBL_ENTIDADES_ADIANTAMENTOS WHERE CD_EMPRESA = {0} AND CD_FILIAL = {1} AND CD_ENTIDADE = {2}", CLng(txt_Empresa.Text), CLng(txt_Filial.Text), linha.Cells("CD_ENTIDADE").Value))


        If permitirEscolherAdiantamento = False Then

            If CodigoFornecedorAdiantamento <> System.Convert.ToString(linha.Cells("CD_ENTIDADE").Value) Then
                CodigoFornecedorAdiantamento = System.Convert.ToString(linha.Cells("CD_ENTIDADE").Value)
                valorAdiantamentoUtilizar = valorTotalAdiantamentoCliente
            End If

            ' Only a positive balance leads to a posting; the amount posted is the row's whole
            ' VL_SALDO and is not limited to this balance here.
            If valorAdiantamentoUtilizar > 0 Then


                ' The entry current account comes from the supplier's existing advance rows and is
                ' concatenated unquoted into VALUES, so it has to be a numeric account code for
                ' the statement to be valid.
                ContaAdiantamento = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of String)(String.Format("SELECT CD_CONTA_CORRENTE_ENTRADA FROM TBL_ENTIDADES_ADIANTAMENTOS WHERE CD_EMPRESA = {0} AND CD_ENTIDADE = {1} AND X_ADTO_FORNECEDOR = 1", Variaveis.Codigo_Empresa, linha.Cells("CD_ENTIDADE").Value))

                ' When the supplier's accounting account is not above zero, valorAdiantamento
                ' stays 0 and the insert below still runs with an entrada of zero.
                If RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Integer)(String.Format("SELECT CD_CONTA_CTB_FOR FROM SEL_ENTIDADES_CONTA_CONTABEIS WHERE CD_EMPRESA = {0} AND CD_ENTIDADE = {1}", Variaveis.Codigo_Empresa, linha.Cells("CD_ENTIDADE").Value)) > 0 Then
                    valorAdiantamento = CDbl(linha.Cells("VL_SALDO").Value)
                End If

                ' Replace turns a culture decimal comma into a point for SQL, e.g. 1234,5 becomes
                ' 1234.5. The server date goes through CONVERT with style 102, and quotes in
                ' NR_DOCUMENTO are doubled so the DS_REFERENTE literal stays closed.
                RepositorioBaseEmpresarial.ObterInstancia.Inserir("INSERT INTO DBO.TBL_ENTIDADES_ADIANTAMENTOS" & _
                                               "(    CD_ENTIDADE,                                                  CD_ITEM, NR_PARCELA,                                                         CD_CONTA_CORRENTE_ENTRADA,    CD_EMPRESA,             CD_FILIAL,             VL_ENTRADA,                                  DT_LANCAMENTO,                                                                                CD_LCTO_CP,                                                      DS_REFERENTE,                                                                               X_ADTO_FORNECEDOR)" & _
                                               "VALUES                                     (" & linha.Cells("CD_ENTIDADE").Value & ", 1, " & linha.Cells("NR_PARCELA").Value & "," & ContaAdiantamento & ", " & Variaveis.Codigo_Empresa & ", " & Variaveis.Codigo_Filial & ", " & Replace(System.Convert.ToDouble(valorAdiantamento), ",", ".") & ",     CONVERT(DATETIME, '" & Format(Funcoes.Busca_DataHora_Servidor(1), "yyyy/MM/dd") & "', 102), " & linha.Cells("CD_LANCAMENTO").Value & ",  'BAIXA DO ADTO NA NF NR.:" & Replace(System.Convert.ToString(linha.Cells("NR_DOCUMENTO").Value), "'", "''") & "', 1)")

                valorAdiantamentoUtilizar -= valorAdiantamento

                ' This branch posts at most once per call and then leaves; the other branch
                ' reaches End Sub without a Return.
                Return

            End If

        Else

            ' With selection allowed, the entity code is not compared, so any positive balance
            ' leads to the same insert as in the first branch.
            CodigoFornecedorAdiantamento = System.Convert.ToString(linha.Cells("CD_ENTIDADE").Value)
            valorAdiantamentoUtilizar = valorTotalAdiantamentoCliente

            If valorAdiantamentoUtilizar > 0 Then


                ContaAdiantamento = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of String)(String.Format("SELECT CD_CONTA_CORRENTE_ENTRADA FROM TBL_ENTIDADES_ADIANTAMENTOS WHERE CD_EMPRESA = {0} AND CD_ENTIDADE = {1} AND X_ADTO_FORNECEDOR = 1", Variaveis.Codigo_Empresa, linha.Cells("CD_ENTIDADE").Value))

                If RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Integer)(String.Format("SELECT CD_CONTA_CTB_FOR FROM SEL_ENTIDADES_CONTA_CONTABEIS WHERE CD_EMPRESA = {0} AND CD_ENTIDADE = {1}", Variaveis.Codigo_Empresa, linha.Cells("CD_ENTIDADE").Value)) > 0 Then
                    valorAdiantamento = CDbl(linha.Cells("VL_SALDO").Value)
                End If

                ' Same statement as the first branch: VL_ENTRADA is the row's VL_SALDO, or 0 when
                ' the supplier has no accounting account.
                RepositorioBaseEmpresarial.ObterInstancia.Inserir("INSERT INTO DBO.TBL_ENTIDADES_ADIANTAMENTOS" & _
                                               "(    CD_ENTIDADE,                                                  CD_ITEM, NR_PARCELA,                                                         CD_CONTA_CORRENTE_ENTRADA,    CD_EMPRESA,             CD_FILIAL,             VL_ENTRADA,                                  DT_LANCAMENTO,                                                                                CD_LCTO_CP,                                                      DS_REFERENTE,                                                                               X_ADTO_FORNECEDOR)" & _
                                               "VALUES                                     (" & linha.Cells("CD_ENTIDADE").Value & ", 1, " & linha.Cells("NR_PARCELA").Value & "," & ContaAdiantamento & ", " & Variaveis.Codigo_Empresa & ", " & Variaveis.Codigo_Filial & ", " & Replace(System.Convert.ToDouble(valorAdiantamento), ",", ".") & ",     CONVERT(DATETIME, '" & Format(Funcoes.Busca_DataHora_Servidor(1), "yyyy/MM/dd") & "', 102), " & linha.Cells("CD_LANCAMENTO").Value & ",  'BAIXA DO ADTO NA NF NR.:" & Replace(System.Convert.ToString(linha.Cells("NR_DOCUMENTO").Value), "'", "''") & "', 1)")

                valorAdiantamentoUtilizar -= valorAdiantamento
                valorTotalAdiantamentoCliente -= valorAdiantamento

            End If

        End If
    End Sub

    ''' <summary>
    ''' Posts one receivable row against its client's advance. Unless ValorAdiantamentoInferior
    ''' flagged the document as short of advance, it writes a VL_SAIDA row linked by CD_LCTO_CR,
    ''' which lowers the client's SUM(VL_ENTRADA - VL_SAIDA) balance.
    ''' </summary>
    Private Sub CalcularAdiantamentoContasAReceber(ByVal linha As DataGridViewRow)
        ' Declared as String, so the computed amount below is held as text and converted back with
        ' CDbl before it goes into SQL.
        Dim ValorAdiantamento As String = 0
        Dim ContaSaidaAdiant As String = ""
        Dim ContaReferencial As String = ""

        Dim valorTotalAdiantamentoCliente = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Decimal)(String.Format("SELECT ISNULL(SUM(VL_ENTRADA - VL_SAIDA), 0) AS VL_ADIANTAMENTO FROM TBL_ENTIDADES_ADIANTAMENTOS WHERE CD_EMPRESA = {0} AND CD_FILIAL = {1} AND CD_ENTIDADE = {2}", CLng(txt_Empresa.Text), CLng(txt_Filial.Text), linha.Cells("CD_ENTIDADE").Value))

        ' Documents already judged short of advance are skipped entirely, so nothing is posted for
        ' them.
        If listaLancamentoSemAdiantamento.Contains(linha.Cells("NR_DOCUMENTO").Value) Then
            Return
        End If

        ' Both the entry and exit account columns of the insert receive this exit account.
        ContaSaidaAdiant = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of String)(String.Format("SELECT CD_CONTA_CORRENTE_SAIDA FROM TBL_ENTIDADES_ADIANTAMENTOS WHERE CD_EMPRESA = {0} AND CD_FILIAL = {1} AND CD_ENTIDADE = {2} AND X_ADTO_CLIENTE = 1", CLng(txt_Empresa.Text), CLng(txt_Filial.Text), linha.Cells("CD_ENTIDADE").Value))

        My.Forms.frm_Principal.st_Status.Text = "Aguarde ... Gerando Adiantamento ao Cliente informado."

        ' DoEvents lets the status bar repaint before the queries and the insert run on the UI
        ' thread.
        Application.DoEvents()

        ' The String is converted to a number for this comparison; only a positive account code
        ' continues.
        If ContaSaidaAdiant > 0 Then

            ' An accounting account typed on the form overrides the client's registered one from
            ' SEL_ENTIDADES_CONTA_CONTABEIS.
            If txt_Conta_Contabil.Text = "" Then
                ContaReferencial = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Integer)(String.Format("SELECT CD_CONTA_CTB_CLI FROM SEL_ENTIDADES_CONTA_CONTABEIS WHERE CD_EMPRESA = {0} AND CD_ENTIDADE = {1}", CLng(txt_Empresa.Text), linha.Cells("CD_ENTIDADE").Value))
            Else
                ContaReferencial = txt_Conta_Contabil.Text
            End If

            ' Without a positive accounting account, no advance row is written.
            If CDbl(ContaReferencial) > 0 Then

                ' The amount is the balance net of discount, e.g. VL_SALDO 1000 and VL_DESCONTO 50
                ' give 950, written as VL_SAIDA.
                ValorAdiantamento = CDbl(linha.Cells("VL_SALDO").Value) - CDbl(linha.Cells("VL_DESCONTO").Value)

                My.Forms.frm_Principal.st_Status.Text = "Aguarde... Gerando Adiantamento ao Cliente informado."
                Application.DoEvents()

                ' Follows the same literal rules as the payables insert: decimal comma replaced by
                ' a point, server date through CONVERT style 102, and doubled quotes in the
                ' document number. X_ADTO_CLIENTE = 1 makes the row count in
                ' ValorAdiantamentoInferior's client total.
                RepositorioBaseEmpresarial.ObterInstancia.Inserir("" & _
                                                        vbCrLf & _
                                                        "                        INSERT INTO DBO.TBL_ENTIDADES_ADIANTAMENTOS" & vbCrLf & _
                                                        "                            (CD_ENTIDADE," & vbCrLf & _
                                                        "                            CD_ITEM," & vbCrLf & _
                                                        "                            NR_PARCELA," & vbCrLf & _
                                                        "                            CD_CONTA_CORRENTE_ENTRADA," & vbCrLf & _
                                                        "                            CD_CONTA_CORRENTE_SAIDA," & vbCrLf & _
                                                        "                            CD_EMPRESA," & vbCrLf & _
                                                        "                            CD_FILIAL," & vbCrLf & _
                                                        "                            VL_SAIDA," & vbCrLf & _
                                                        "                            DT_LANCAMENTO," & vbCrLf & _
                                                        "                            CD_LCTO_CR," & vbCrLf & _
                                                        "                            DS_REFERENTE," & vbCrLf & _
                                                        "                            X_ADTO_CLIENTE)" & vbCrLf & _
                                                        "                        VALUES                                     " & vbCrLf & _
                                                        "                            (" & linha.Cells("CD_ENTIDADE").Value & ", " & _
                                                                                          "1, " & _
                                                                                          linha.Cells("NR_PARCELA").Value & ", " & _
                                                                                          ContaSaidaAdiant & ", " & _
                                                                                          ContaSaidaAdiant & ", " & _
                                                                                          Variaveis.Codigo_Empresa & ", " & _
                                                                                          Variaveis.Codigo_Filial & ", " & _
                                                                                          Replace(CDbl(ValorAdiantamento), ",", ".") & ", " & _
                                                                                          "CONVERT(DATETIME, '" & Format(Funcoes.Busca_DataHora_Servidor(1), "yyyy/MM/dd") & "', 102), " & _
                                                                                          linha.Cells("CD_LANCAMENTO").Value & ", " & _
                                                                                          "'BAIXA DO ADTO NA NF NR.:" & Replace(System.Convert.ToString(linha.Cells("NR_DOCUMENTO").Value), "'", "''") & "', " & _
                                                                                          "1)" & _
                                                        vbCrLf & _
                                                        "                       ")

            End If
        End If


    End Sub

    ''' <summary>
    ''' Classifies the import rows of the given row's entity as having or lacking enough advance. It
    ''' compares the entity's stored balance with the VL_SALDO summed over its grid rows for the
    ''' same branch. The result is kept only in the two document lists, which
    ''' CalcularAdiantamentoContasAReceber reads.
    ''' </summary>
    Private Function ValorAdiantamentoInferior(ByRef adiantamento As DataGridViewRow)

        ' Verificar se o lançamento tem adiantamento suficiente
        If Not listaLancamentoSemAdiantamento.Contains(adiantamento.Cells("NR_DOCUMENTO").Value) AndAlso
               Not listaLancamentoComAdiantamento.Contains(adiantamento.Cells("NR_DOCUMENTO").Value) Then

            Dim valorAdiantamentoCadastrado As Double = 0
            Dim valorTotalAdiantamentoEntidade As Decimal = 0

            ' Buscar valor total do adiantamento
            If cmb_Tipo_Arquivo_Importacao.SelectedItem = "Contas a Pagar" Then
                ' Unlike the posting methods, these totals count only rows flagged as supplier or
                ' client advances. If the combo box holds neither text, the total stays 0, so any
                ' positive grid sum marks the rows as lacking.
                valorTotalAdiantamentoEntidade = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Decimal)(String.Format("SELECT ISNULL(SUM(VL_SAIDA - VL_ENTRADA), 0) AS VL_ADIANTAMENTO FROM TBL_ENTIDADES_ADIANTAMENTOS WHERE CD_EMPRESA = {0} AND CD_FILIAL = {1} AND CD_ENTIDADE = {2} AND X_ADTO_FORNECEDOR = 1", CLng(txt_Empresa.Text), CLng(txt_Filial.Text), adiantamento.Cells("CD_ENTIDADE").Value))
            End If
            If cmb_Tipo_Arquivo_Importacao.SelectedItem = "Contas a Receber" Then
                valorTotalAdiantamentoEntidade = RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Decimal)(String.Format("SELECT ISNULL(SUM(VL_ENTRADA - VL_SAIDA), 0) AS VL_ADIANTAMENTO FROM TBL_ENTIDADES_ADIANTAMENTOS WHERE CD_EMPRESA = {0} AND CD_FILIAL = {1} AND CD_ENTIDADE = {2} AND X_ADTO_CLIENTE = 1", CLng(txt_Empresa.Text), CLng(txt_Filial.Text), adiantamento.Cells("CD_ENTIDADE").Value))
            End If

            ' Calcular valor do adiantamento
            For Each linha As DataGridViewRow In dgv_Pesquisa.Rows
                Dim idEntidade As Integer
                Dim idFilial As Integer
                Dim vlSaldo As Double


                ' Sums VL_SALDO of every grid row with the same entity and branch, whether or not
                ' it is marked X_IMPORTAR; rows whose entity, branch or balance do not parse are
                ' left out of the sum.
                If Not linha.IsNewRow AndAlso
                        linha.Cells("CD_ENTIDADE").Value = adiantamento.Cells("CD_ENTIDADE").Value AndAlso
                        Integer.TryParse(System.Convert.ToString(linha.Cells("CD_ENTIDADE").Value), idEntidade) AndAlso
                        Integer.TryParse(System.Convert.ToString(linha.Cells("CD_FILIAL").Value), idFilial) AndAlso
                        Double.TryParse(System.Convert.ToString(linha.Cells("VL_SALDO").Value), vlSaldo) AndAlso
                        idEntidade = adiantamento.Cells("CD_ENTIDADE").Value AndAlso
                        idFilial = adiantamento.Cells("CD_FILIAL").Value Then
                    valorAdiantamentoCadastrado += vlSaldo
                End If

            Next

            ' Only a strictly smaller balance flags the rows as lacking; an equal balance is
            ' enough. Example: a balance of 300 against rows of 200 and 150 (350) puts both
            ' documents in listaLancamentoSemAdiantamento, while a balance of 350 puts them in
            ' listaLancamentoComAdiantamento.
            If System.Convert.ToDouble(valorTotalAdiantamentoEntidade) < valorAdiantamentoCadastrado Then

                For Each linha As DataGridViewRow In dgv_Pesquisa.Rows
                    ' The flagging loops match on entity only, not branch, and take only rows
                    ' marked X_IMPORTAR. The lists hold NR_DOCUMENTO alone, so a document number
                    ' shared by two entities shares one flag.
                    If Not linha.IsNewRow AndAlso
                           linha.Cells("X_IMPORTAR").Value AndAlso
                           linha.Cells("CD_ENTIDADE").Value = adiantamento.Cells("CD_ENTIDADE").Value AndAlso
                           Not listaLancamentoSemAdiantamento.Contains(linha.Cells("NR_DOCUMENTO").Value) Then

                        listaLancamentoSemAdiantamento.Add(linha.Cells("NR_DOCUMENTO").Value)

                    End If

                Next

            Else

                For Each linha As DataGridViewRow In dgv_Pesquisa.Rows
                    If Not linha.IsNewRow AndAlso
                           linha.Cells("X_IMPORTAR").Value AndAlso
                           linha.Cells("CD_ENTIDADE").Value = adiantamento.Cells("CD_ENTIDADE").Value AndAlso
                           Not listaLancamentoComAdiantamento.Contains(linha.Cells("NR_DOCUMENTO").Value) Then

                        ' Once a document is in either list, the check at the top makes later
                        ' calls for that document return without recomputing.
                        listaLancamentoComAdiantamento.Add(linha.Cells("NR_DOCUMENTO").Value)

                    End If

                Next

            End If

        End If

    End Function

End Class
