' Helper routines for the other-notes form, grouped by region, that read form fields and act on
' the database through the ADODB connection, service objects and repositories. For a producer
' counter-note on an operation with code 1, the advance routine sums the supplier's advance
' outflows and inflows. If the user agrees, it spends the open balance across the installments of
' the payable entry linked to this note, inserting a settlement row and a matching advance inflow
' row per installment and posting each installment to accounting. Other routines append the FCP ST
' total to the note's observation and save it, pass complementary-note cost and stock parameters
' to a service, start the ICMS ST refund calculation for outgoing notes, and check the credit
' limit with an authorization form as fallback. The service-order routines build a condition from
' a comma-separated list of incoming note codes and write return data onto the matching orders
' while a table trigger is disabled.
Partial Public Class frm_Outras_Notas
    Inherits System.Windows.Forms.Form

#Region "O/S"

    ''' <summary>
    ''' Acts only when the document type lookup succeeds and the type is a producer counter-note
    ''' with operation code 1; status-bar messages followed by DoEvents keep the window repainting
    ''' between the database steps, and any exception goes to Trata_Erros.
    ''' </summary>
    Private Sub GerarAdiantamentoContraNotaProdutorRural()
        Try
            ' Every working amount is declared as String and converted with CDbl at each use, so
            ' the zero seeds below become the text "0".
            Dim Saldo, _EntradaBaixa, _Diferenca, TotalBaixa, _ParcelaBaixa, X_Conta_Adto As String

            Saldo = 0
            _EntradaBaixa = 0
            _Diferenca = 0
            TotalBaixa = 0
            _ParcelaBaixa = 0
            X_Conta_Adto = ""

            frm_Principal.st_Status.Text = "Aguarde... Verificando se o Fornecedor Atual tem Adiantamentos."
            Application.DoEvents()

            ' When the lookup yields Nothing, the method ends without touching the database.
            Dim TipoDoc = _faturamentoServicoBusca.BuscarTipoDocumento(CInt(txt_TipoDoc.Text))
            If IsNothing(TipoDoc) = False Then

                If TipoDoc.ContraNotaProdutor = True AndAlso TipoDoc.CodigoOperacao = 1 Then

                    Dim _Rst, _Rst_Parc As New ADODB.Recordset
                    Dim X_SQL As String = ""
                    ' A non-numeric entity field makes CLng throw, which lands in the Catch
                    ' handler.
                    Dim codigoEntidade As Long = CLng(txt_Entidade.Text)

                    With _Rst
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = 3

                        ' This flag widens the advance search from the current branch to every
                        ' branch of the company; both queries group by entry account, so each
                        ' returned row is one account's total for this supplier.
                        If Variaveis.X_Exibir_Adiantamentos_Todas_Filiais = False Then
                            X_SQL = "SELECT ISNULL(SUM(VL_SAIDA),0) AS VL_SAIDA, CD_CONTA_CORRENTE_ENTRADA FROM dbo.TBL_ENTIDADES_ADIANTAMENTOS " &
                                            "WHERE (CD_EMPRESA = " & Variaveis.Codigo_Empresa & ") AND (CD_FILIAL = " & Variaveis.Codigo_Filial & ") " &
                                            "GROUP BY CD_CONTA_CORRENTE_ENTRADA, CD_ENTIDADE, X_ADTO_FORNECEDOR " &
                                            "HAVING CD_ENTIDADE = " & codigoEntidade.ToString() & " AND X_ADTO_FORNECEDOR = 1"
                        Else
                            X_SQL = "SELECT ISNULL(SUM(VL_SAIDA),0) AS VL_SAIDA, CD_CONTA_CORRENTE_ENTRADA FROM dbo.TBL_ENTIDADES_ADIANTAMENTOS " &
                                            "WHERE (CD_EMPRESA = " & Variaveis.Codigo_Empresa & ") " &
                                            "GROUP BY CD_CONTA_CORRENTE_ENTRADA, CD_ENTIDADE, X_ADTO_FORNECEDOR " &
                                            "HAVING CD_ENTIDADE = " & codigoEntidade.ToString() & " AND X_ADTO_FORNECEDOR = 1"
                        End If

                        ' Only the current, first grouped row is read after this call, so with
                        ' advances on several entry accounts Saldo holds the outflow sum of that
                        ' first account only.
                        Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, _Rst, X_SQL)
                        X_SQL = String.Empty

                        If .RecordCount > 0 Then Saldo = .Fields("VL_SAIDA").Value
                        ' The recordset is closed here so the same object can be reopened for the
                        ' inflow query.
                        If .State = 1 Then .Close()

                        If Variaveis.X_Exibir_Adiantamentos_Todas_Filiais = False Then
                            X_SQL = "SELECT ISNULL(SUM(VL_ENTRADA),0) AS VL_ENTRADA, CD_CONTA_CORRENTE_ENTRADA FROM dbo.TBL_ENTIDADES_ADIANTAMENTOS " &
                                            "WHERE (CD_EMPRESA = " & Variaveis.Codigo_Empresa & ") AND (CD_FILIAL = " & Variaveis.Codigo_Filial & ") " &
                                            "GROUP BY CD_CONTA_CORRENTE_ENTRADA, CD_ENTIDADE, X_ADTO_FORNECEDOR " &
                                            "HAVING CD_ENTIDADE = " & codigoEntidade.ToString() & " AND X_ADTO_FORNECEDOR = 1"
                        Else
                            X_SQL = "SELECT ISNULL(SUM(VL_ENTRADA),0) AS VL_ENTRADA, CD_CONTA_CORRENTE_ENTRADA FROM dbo.TBL_ENTIDADES_ADIANTAMENTOS " &
                                            "WHERE (CD_EMPRESA = " & Variaveis.Codigo_Empresa & ") " &
                                            "GROUP BY CD_CONTA_CORRENTE_ENTRADA, CD_ENTIDADE, X_ADTO_FORNECEDOR " &
                                            "HAVING CD_ENTIDADE = " & codigoEntidade.ToString() & " AND X_ADTO_FORNECEDOR = 1"
                        End If

                        ' This second result stays open because the entry account is read from its
                        ' current row further down.
                        Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, _Rst, X_SQL)
                        X_SQL = String.Empty

                        If .RecordCount > 0 Then _EntradaBaixa = .Fields("VL_ENTRADA").Value

                        ' Open balance is outflows minus inflows already recorded, e.g. 1500 paid
                        ' out and 400 settled gives 1100.
                        _Diferenca = CDbl(Saldo) - CDbl(_EntradaBaixa)

                        ' The Standard format keeps two decimals and group separators, so the
                        ' value stays a string that IsNumeric and CDbl accept; anything
                        ' non-numeric falls back to "0".
                        _Diferenca = Format(_Diferenca, "Standard")
                        If IsNumeric(_Diferenca) = False Then _Diferenca = "0"
                        ' Only a positive balance goes on; zero or negative balances end the
                        ' method.
                        If CDbl(_Diferenca) <> 0 AndAlso CDbl(_Diferenca) > 0 Then
                            If Variaveis.X_Permitir_Baixar_Adto = True Then
                                frm_Principal.st_Status.Text = "Aguarde ... Buscando Lançamento CR."
                                Application.DoEvents()
                                ' Looks for the payable entry whose CD_NOTA_EMITIDA is this note's
                                ' code; a non-numeric result means none was found and nothing more
                                ' is done.
                                Dim X_Lanc_CR As String = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_LANCAMENTO", "TBL_FINANCEIRO_TITULOS_APAGAR", "CD_NOTA_EMITIDA = " & lbl_Cod.Text, "", "")
                                If IsNumeric(X_Lanc_CR) = True Then
                                    ' The No button is the default, so pressing Enter declines
                                    ' using the balance.
                                    If MsgBox("Atenção! O Fornecedor Atual Possui Adiantamento em Aberto." &
                                            vbCrLf & "Saldo de Adiantamentos em Aberto: " & _Diferenca & vbCrLf & "Deseja usar o Saldo de Adiantamento?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbYes Then

                                        ' Entry account from the current row of the inflow query;
                                        ' it becomes the settlement's bank account and both the
                                        ' entry and exit account of the new advance rows.
                                        X_Conta_Adto = _Rst("CD_CONTA_CORRENTE_ENTRADA").Value
                                        Dim _T_Codigo_Conta_Contabil As String = ""
                                        Dim _T_Codigo_Historico As String = ""
                                        frm_Principal.st_Status.Text = "Aguarde ... Gerando Adiantamento ao Fornecedor informado."
                                        Application.DoEvents()
                                        With _Rst_Parc
                                            .ActiveConnection = ConexaoBd.CnBanco
                                            .CursorLocation = 3
                                            ' Installments of the payable entry, with no ORDER BY,
                                            ' so they are consumed in whatever order the server
                                            ' returns.
                                            X_SQL = "SELECT NR_PARCELA, VL_PARCELA FROM DBO.TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS " &
                                                      "WHERE CD_LANCAMENTO = " & X_Lanc_CR
                                            Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, _Rst_Parc, X_SQL)
                                            X_SQL = String.Empty

                                            If .RecordCount > 0 Then
                                                ' The accounting account is searched with the label
                                                ' from ValidaConformeTipoDocumento; a non-numeric
                                                ' result skips the whole settlement and shows the
                                                ' message in the Else branch.
                                                _T_Codigo_Conta_Contabil = Busca_Conta_Contabil(ValidaConformeTipoDocumento)
                                                If IsNumeric(_T_Codigo_Conta_Contabil) = True Then
                                                    ' TotalBaixa starts at the full open balance and is
                                                    ' reduced by each installment settled.
                                                    TotalBaixa = CDbl(_Diferenca)

                                                    Dim _DS_S As New DataSet
                                                    ' The history code is taken from the first row of
                                                    ' the branch configuration when it is numeric.
                                                    _DS_S = Get_Configuracoes_Filial()
                                                    If _DS_S.Tables.Count > 0 Then
                                                        If _DS_S.Tables(0).Rows.Count > 0 Then
                                                            If IsNumeric(_DS_S.Tables(0).Rows(0).Item("CD_HISTORICO_ADIANTAMENTO_FORNECEDOR").ToString) = True Then
                                                                _T_Codigo_Historico = _DS_S.Tables(0).Rows(0).Item("CD_HISTORICO_ADIANTAMENTO_FORNECEDOR").ToString
                                                            End If
                                                        End If
                                                    End If

                                                    ' Without a configured history code the user is
                                                    ' warned and the code falls back to any CD_HISTORICO
                                                    ' greater than zero from the accounting history
                                                    ' table.
                                                    If IsNumeric(_T_Codigo_Historico) = False Then
                                                        MsgBox("Histórico de Adiantamentos não Configurado!" &
                                                               vbCrLf & "Verifique o Cadastro de Filiais." & vbCrLf & "[Menu / Gerenciador Empresa / Cadastro de Filiais].",
                                                               MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                                        frm_Principal.st_Status.Text = "Aguarde ... Buscando Código do Histórico."
                                                        Application.DoEvents()
                                                        _T_Codigo_Historico = _
                                                            Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_HISTORICO", "TBL_CONTABIL_HISTORICO", "CD_HISTORICO > 0", "", "")

                                                    End If

                                                    ' Stops when installments run out or the balance is
                                                    ' spent; with balance 1100 and installments 600,
                                                    ' 600, 600, the first gets 600, the second gets the
                                                    ' remaining 500, and the third is left untouched.
                                                    Do While Not _Rst_Parc.EOF AndAlso CDbl(TotalBaixa) > 0

                                                        frm_Principal.st_Status.Text = "Aguarde ... Gerando Baixa Título/Adiantamento."
                                                        Application.DoEvents()
                                                        ' The test is strict, so a balance equal to the
                                                        ' installment goes to the Else branch, which settles
                                                        ' the same amount.
                                                        If CDbl(TotalBaixa) > CDbl(_Rst_Parc.Fields("VL_PARCELA").Value) Then
                                                            _ParcelaBaixa = _Rst_Parc.Fields("VL_PARCELA").Value
                                                            With ConexaoBd.CnBanco
                                                                ' Settlement row for this installment with item 1,
                                                                ' currency 1 and origin 38; the issue date is sent
                                                                ' as yyyy/MM/dd to match CONVERT style 102, and
                                                                ' commas become dots so SQL reads the amount as a
                                                                ' decimal.
                                                                .Execute(String.Format("INSERT INTO DBO.TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS(    CD_LANCAMENTO,             NR_PARCELA,                                  CD_ITEM, CD_EMPRESA,             CD_HISTORICO,          CD_CONTA_CORRENTE,      CD_MOEDA, CD_CONTA_CONTABIL,     CD_USUARIO,             CD_USUARIOAT,       DT_PAGAMENTO,                                                                         CD_ORIGEM_DADOS, DT_CADASTRO, DT_ATUALIZACAO, VL_PAGAMENTO){0}", vbCrLf) &
                                                                         String.Format("VALUES                                              ({0},{1},1,{2},{3},{4},1,{5},{6},{7}, CONVERT(DATETIME, '{8}', 102), 38, GETDATE(),   GETDATE(), {9})", X_Lanc_CR, _Rst_Parc.Fields("NR_PARCELA").Value, Variaveis.Codigo_Empresa, _T_Codigo_Historico, X_Conta_Adto, _T_Codigo_Conta_Contabil, Variaveis.Codigo_Usuario, Variaveis.Codigo_Usuario, Format(CDate(txt_DtEmissao.Text), "yyyy/MM/dd"), Replace(CDbl(_ParcelaBaixa), ",", ".")))
                                                            End With

                                                            frm_Principal.st_Status.Text = "Aguarde ... Gerando Adiantamento ao Fornecedor informado."
                                                            Application.DoEvents()

                                                            With ConexaoBd.CnBanco
                                                                ' The matching inflow row raises VL_ENTRADA, so the
                                                                ' next balance computation subtracts this amount;
                                                                ' the note code in DS_REFERENTE has its quotes
                                                                ' doubled.
                                                                .Execute(String.Format("INSERT INTO DBO.TBL_ENTIDADES_ADIANTAMENTOS(       CD_ENTIDADE,             CD_ITEM, NR_PARCELA,                                     CD_CONTA_CORRENTE_ENTRADA,  CD_CONTA_CORRENTE_SAIDA,    CD_EMPRESA,             CD_FILIAL,             VL_ENTRADA,                                DT_LANCAMENTO,                                                                            CD_LCTO_CP,             DS_REFERENTE,                                          X_ADTO_FORNECEDOR){0}", vbCrLf) &
                                                                         String.Format("VALUES                                     ({0},1,{1},{2},{3},{4},{5},{6}, CONVERT(DATETIME, '{7}', 102),{8}, 'BAIXA DO ADTO DE OUTRAS NOTAS LANÇAMENTO NR.: {9}', 1)", codigoEntidade.ToString(), _Rst_Parc.Fields("NR_PARCELA").Value, X_Conta_Adto, X_Conta_Adto, Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial, Replace(CDbl(_ParcelaBaixa), ",", "."), Format(CDate(txt_DtEmissao.Text), "yyyy/MM/dd"), X_Lanc_CR, Replace(txt_Codigo.Text, "'", "''")))
                                                            End With

                                                        Else
                                                            ' Partial settlement: the installment is larger than
                                                            ' or equal to what is left, so only the remaining
                                                            ' balance is paid on it.
                                                            _ParcelaBaixa = CDbl(TotalBaixa)
                                                            With ConexaoBd.CnBanco
                                                                .Execute(String.Format("INSERT INTO DBO.TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS(    CD_LANCAMENTO,             NR_PARCELA,                                  CD_ITEM, CD_EMPRESA,             CD_HISTORICO,          CD_CONTA_CORRENTE,      CD_MOEDA, CD_CONTA_CONTABIL,     CD_USUARIO,             CD_USUARIOAT,       DT_PAGAMENTO,                                                                         CD_ORIGEM_DADOS, DT_CADASTRO, DT_ATUALIZACAO, VL_PAGAMENTO){0}", vbCrLf) &
                                                                         String.Format("VALUES                                              ({0},{1},1,{2},{3},{4},1,{5},{6},{7}, CONVERT(DATETIME, '{8}', 102), 38,              GETDATE(),   GETDATE(),  {9})", X_Lanc_CR, _Rst_Parc.Fields("NR_PARCELA").Value, Variaveis.Codigo_Empresa, _T_Codigo_Historico, X_Conta_Adto, _T_Codigo_Conta_Contabil, Variaveis.Codigo_Usuario, Variaveis.Codigo_Usuario, Format(CDate(txt_DtEmissao.Text), "yyyy/MM/dd"), Replace(CDbl(_ParcelaBaixa), ",", ".")))
                                                            End With

                                                            frm_Principal.st_Status.Text = "Aguarde ... Gerando Adiantamento ao Fornecedor informado."
                                                            Application.DoEvents()

                                                            With ConexaoBd.CnBanco
                                                                .Execute(String.Format("INSERT INTO DBO.TBL_ENTIDADES_ADIANTAMENTOS(    CD_ENTIDADE,                CD_ITEM, NR_PARCELA,                                     CD_CONTA_CORRENTE_ENTRADA,  CD_CONTA_CORRENTE_SAIDA,    CD_EMPRESA,             CD_FILIAL,             VL_ENTRADA,                                DT_LANCAMENTO,                                                                            CD_LCTO_CP,             DS_REFERENTE,                                           X_ADTO_FORNECEDOR){0}", vbCrLf) &
                                                                         String.Format("VALUES                                     ({0},1,{1},{2},{3},{4},{5},{6}, CONVERT(DATETIME, '{7}', 102),{8}, 'BAIXA DO ADTO DE OUTRAS NOTAS LANÇAMENTO NR.: {9}', 1)", codigoEntidade.ToString(), _Rst_Parc.Fields("NR_PARCELA").Value, X_Conta_Adto, X_Conta_Adto, Variaveis.Codigo_Empresa, Variaveis.Codigo_Filial, Replace(CDbl(_ParcelaBaixa), ",", "."), Format(CDate(txt_DtEmissao.Text), "yyyy/MM/dd"), X_Lanc_CR, Replace(txt_Codigo.Text, "'", "''")))
                                                            End With

                                                        End If
                                                        ' After a partial settlement this reaches zero and
                                                        ' the loop condition ends the loop.
                                                        TotalBaixa = CDbl(TotalBaixa) - CDbl(_ParcelaBaixa)

                                                        ' Builds an accounting posting for the payable entry
                                                        ' and the current installment number, item 1, on the
                                                        ' same connection; it runs once per settled
                                                        ' installment.
                                                        Dim X_Contabil As New jalneMex.Contabilizacao.Contabilizacao(ConexaoBd.CnBanco,
                                                                                                                                     jalneMex.Contabilizacao.OrigemContabilizacao.BaixaTituloReceber,
                                                                                                                                     ToInteger(X_Lanc_CR, 0), Convert.ToInt32(_Rst_Parc.Fields("NR_PARCELA").Value), 1)

                                                        X_Contabil.ProcessarLancamento()

                                                        _Rst_Parc.MoveNext()

                                                    Loop
                                                Else
                                                    MsgBox("Saldo de Adiantamento não pode ser Utilizado!" & vbCrLf & "Entidade não Possui Nenhuma Conta Contábil Vinculada.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                                                End If
                                            End If
                                        End With

                                        ' Closes the installment recordset only when it is still
                                        ' open.
                                        If _Rst_Parc.State = 1 Then _Rst_Parc.Close()
                                        _Rst_Parc = Nothing

                                    End If
                                End If 'Verifica se achou Lançamento CR da NF Produtor Rural 
                            End If 'Verifica se usuário pode baixar Adiantamentos conforme Parametros
                        End If

                        ' Reached on every path under the counter-note check, so the advance
                        ' recordset is released even when no balance was used.
                        If _Rst.State = 1 Then _Rst.Close()
                        _Rst = Nothing

                    End With
                End If
            End If

        Catch ex As Exception
            ' The method name is appended so the error report shows where it happened.
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the label passed to Busca_Conta_Contabil: FORNECEDOR when the document type's
    ''' operation code is 1, otherwise CLIENTE; it queries the type again through a second
    ''' repository, and with no return type declared the result is an Object.
    ''' </summary>
    Private Function ValidaConformeTipoDocumento()

        If _outrasNotasRepositorio.BuscarTipoDocumento(CInt(txt_TipoDoc.Text)).CodigoOperacao = 1 Then
            Return "FORNECEDOR"
        Else
            Return "CLIENTE"
        End If

    End Function

#End Region

#Region "Utilizar Nota Complementar"

    ''' <summary>
    ''' Does nothing when no complemented note is filled in; a non-numeric code makes CInt throw,
    ''' and with no Try here the error goes to the caller.
    ''' </summary>
    Private Sub AtualizarCustoNotaComplementar(valor As Decimal, cancelamento As Boolean)

        If txtNotaComplementada.Text <> "" Then
            _outrasNotasServico.AtualizarCustosNotaComplementar(CInt(txtNotaComplementada.Text), valor, DadosProcedureCalcularEstoque(), cancelamento)
        End If

    End Sub

    ''' <summary>
    ''' Stock-calculation parameters for the current note: origin 43, the note code from lbl_Cod as
    ''' the lançamento, the issue date as the kardex date, plus the current company and branch.
    ''' </summary>
    Private Function DadosProcedureCalcularEstoque() As Mivorio.Empresarial.Entities.Estoque.DadosProcedureParametrosCalculaEstoque

        Dim dados As New Mivorio.Empresarial.Entities.Estoque.DadosProcedureParametrosCalculaEstoque()

        dados.CD_EMPRESA = CInt(Variaveis.Codigo_Empresa)

        dados.CD_ORIGEM = 43

        dados.CD_LANCAMENTO = CInt(lbl_Cod.Text)

        dados.DT_KARDEX = CDate(txt_DtEmissao.Text)

        dados.CD_FILIAL = CInt(Variaveis.Codigo_Filial)

        Return dados

    End Function

    ''' <summary>
    ''' True only when the type code returned for the form's document type is 1.
    ''' </summary>
    Private Function VerificarOperacaoDocumentoEntrada() As Boolean
        Return _faturamentoRepositorio.RetornarCodigoTipoDocumento(CInt(txt_TipoDoc.Text)) = 1
    End Function

#End Region

#Region "Gerar Observação FCP Referencia Total ICMS ST"
    ''' <summary>
    ''' Appends the FCP ST total of the note's items to the observation text and then always saves
    ''' the observation.
    ''' </summary>
    Private Sub gerarObservacaoFCPST()

        Try

            Dim totalFCPST As Decimal = Funcoes.retornarValorConsulta(Of Decimal)(String.Format("SELECT SUM(VL_FCP_ST) FROM TBL_NOTAS_EMITIDAS_ITENS WHERE CD_NOTA = {0}", lbl_Cod.Text), 0, False)

            If totalFCPST > 0 Then
                ' Text is appended, so each run with a positive total adds the phrase again; the
                ' amount is formatted with two decimals and a dot, e.g. 12.5 becomes 12.50.
                txt_OBS.Text = Trim(txt_OBS.Text) + " Valor do ICMS ST relativo Fundo Combate Pobreza (FCP): " & Replace(Format(CDbl(totalFCPST), "0.00"), ",", ".")
            End If

            With ConexaoBd.CnBanco

                ' Saves the trimmed observation whether or not text was appended, with single
                ' quotes doubled for the SQL literal.
                .Execute(String.Format("UPDATE DBO.TBL_NOTAS_EMITIDAS SET DS_OBS = '{0}' WHERE CD_NOTA = {1}", Replace(Trim(txt_OBS.Text), "'", "''"), lbl_Cod.Text))

                ' GravarMD5 runs after the update, using the same row condition.
                GravarMD5(String.Format("CD_NOTA = {0}", lbl_Cod.Text), "TBL_NOTAS_EMITIDAS", "")

            End With

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, ex)
        End Try

    End Sub
#End Region

#Region "Ressarcimento ST"

    ''' <summary>
    ''' Only a note whose operation label is exactly SAÍDA after trimming gets the refund
    ''' calculation, with OUTRAS_NOTAS as its origin.
    ''' </summary>
    Private Sub CalcularValorRessarcimentoICMSST()
        If Trim(lbl_Operacao.Text) = "SAÍDA" Then
            Funcoes.Atualizar_Menu_Status("Aguarde... Calculando Ressarcimento do ICMS ST.")
            Dim servicoRessarcimentoST As New Mivorio.Empresarial.Servico.Faturamento.CalculoRessarcimentoICMSST

            servicoRessarcimentoST.CalcularRessarcimentoICMSST(CInt(lbl_Cod.Text), CInt(Variaveis.Codigo_Filial), Mivorio.Empresarial.Enumerador.OrigemCalculoRessarcimentoICMSST.OUTRAS_NOTAS)
        End If
    End Sub

#End Region

#Region "Verificação do Limite de Credito"

    ''' <summary>
    ''' Skips the check and returns True when X_NFe is True; otherwise a failed limit check can
    ''' still pass if the user asks for authorization and it is granted.
    ''' </summary>
    Private Function Validar_Limite_Credito(ByRef X_NFe As Boolean) As Boolean
        Dim msgValidarLimiteCredito = "Aguarde... Verificando limite de crédito."
        Funcoes.Atualizar_Menu_Status(msgValidarLimiteCredito)

        If X_NFe = False Then
            If Verifica_Limite_Credito(True, txt_FrPagto.Text, txt_Entidade.Text, ed_VlTotalNF.Text, "TBL_NOTAS_EMITIDAS", Mivorio.Empresarial.Entities.Faturamento.OrigemPagamento.OUTRAS_NOTAS, lbl_Cod.Text, "") = False Then
                ' Declining the authorization prompt blocks the credit and returns False.
                If MsgBox("DESEJA AUTORIZAR CRÉDITO/VENDA?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = vbYes Then
                    Variaveis.frm_Chamou = Me.Name
                    ' The form name is stored in Variaveis.frm_Chamou before the authorization
                    ' form opens, and the outcome is read from Variaveis.X_Autorizou_Credito once
                    ' it returns.
                    Call Centra_Pesquisa_Sem_Maximizar(frm_Autoriza_Credito)
                    Return Variaveis.X_Autorizou_Credito
                Else
                    Return False
                End If
            Else
                Return True
            End If
        Else
            Return True
        End If
    End Function
#End Region

#Region "Gerar Comissão"

    ''' <summary>
    ''' Exact match on the trimmed label, so any other text, such as an unaccented spelling, counts
    ''' as not outgoing.
    ''' </summary>
    Private Function Verificar_Saida() As Boolean
        Return Trim(lbl_Operacao.Text) = "SAÍDA"
    End Function

#End Region

#Region "Ordem de Serviço"

    ''' <summary>
    ''' True only when the linked-note field is filled and at least one service order has a matching
    ''' incoming note; on an exception the error is reported and the function falls through,
    ''' returning the Boolean default False.
    ''' </summary>
    Private Function VerificaEntradaViculadoOrdemServico(ByRef X_NFe As Boolean) As Boolean

        Try
            If ed_Lancamento_Faturamento.Text <> "" Then

                If Funcoes.Busca_Count("TBL_ORDEM_SERVICO", CondicaoNotaEntradaOrdemServico()) > 0 Then
                    Return True
                End If
                Return False
            End If
            Return False
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, ex)
        End Try

    End Function

    ''' <summary>
    ''' Each comma piece is trimmed and run through CLng, so a non-numeric or empty piece throws;
    ''' "12, 15" gives CD_NOTA_ENTRADA IN(12,15) and "12" gives an equality on 12.
    ''' </summary>
    Private Function CondicaoNotaEntradaOrdemServico() As String
        Dim codigos As New System.Collections.Generic.List(Of String)
        For Each codigo As String In ed_Lancamento_Faturamento.Text.Split(","c)
            codigos.Add(CLng(Trim(codigo)).ToString())
        Next
        If ed_Lancamento_Faturamento.Text.Contains(",") Then
            Return $"CD_NOTA_ENTRADA IN({String.Join(",", codigos)})"
        End If
        Return $"CD_NOTA_ENTRADA  = {codigos(0)}"
    End Function

    ''' <summary>
    ''' Writes this note's code and document number onto every service order whose incoming note is
    ''' listed in the linked-note field.
    ''' </summary>
    Private Sub AtualizarInformacaoDevolucaoOrdemServico()
        Try

            Dim repositorio As New Mivorio.Empresarial.Repositorio.RepositorioBase

            If ed_Lancamento_Faturamento.Text <> "" Then

                Dim condicaoNotaEntrada As String = CondicaoNotaEntradaOrdemServico()
                Dim stringSql = $"UPDATE TBL_ORDEM_SERVICO SET CD_NOTA_DEVOLUCAO = {CLng(txt_Codigo.Text)}, NR_DOCUMENTO_DEVOLUCAO = '{Replace(ed_Documento.Text, "'", "''")}' WHERE {condicaoNotaEntrada}"

                With ConexaoBd.CnBanco
                    ' The update and the MD5 write run while this trigger is off; it is switched
                    ' back on right after them, and also in the Catch block.
                    .Execute("ALTER TABLE TBL_ORDEM_SERVICO DISABLE TRIGGER TRG_TBL_ORDEM_SERVICO_REGATUALIZAR")
                End With

                repositorio.Query(stringSql)
                ' GravarMD5 uses the same condition as the update, so the same set of orders is
                ' covered.
                GravarMD5(condicaoNotaEntrada, "TBL_ORDEM_SERVICO", "")

                With ConexaoBd.CnBanco
                    .Execute("ALTER TABLE TBL_ORDEM_SERVICO ENABLE TRIGGER TRG_TBL_ORDEM_SERVICO_REGATUALIZAR")
                End With

            End If

        Catch ex As Exception
            Try
                ' Errors from re-enabling are swallowed so that the original exception is the one
                ' reported.
                ConexaoBd.CnBanco.Execute("ALTER TABLE TBL_ORDEM_SERVICO ENABLE TRIGGER TRG_TBL_ORDEM_SERVICO_REGATUALIZAR")
            Catch
            End Try
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, ex)
        End Try
    End Sub

#End Region

End Class
