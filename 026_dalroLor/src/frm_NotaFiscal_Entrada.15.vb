' Handles three follow-up steps of a purchase invoice entry in this form: syncing linked purchase
' orders after invoicing, checking serial numbers for products under weapon control, and
' generating a complementary GNRE. The GNRE routine works inside one database transaction on
' ConexaoBd.CnBanco. It first rewrites each item's guide ST value and operation cost, then sums
' those guide values. It then records a GNRE header, a payable title and one installment per
' day-row of the payment form. All steps read their keys and amounts from the form's own fields
' (txt_Codigo, lbl_Cod, the ed_* value boxes and txt_FrPagto).
Imports System.Reflection
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.BD.Tabelas.Compras
Imports Mivorio.Empresarial.Negocios.Compras
Imports Mivorio.Empresarial.Negocios.Faturamento
Imports Mivorio.Empresarial.Negocios.Faturamento.Fiscal
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Utilitarios.Enums.Faturamento

Partial Public Class frm_NotaFiscal_Entrada
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads the purchase orders linked to the import code in txt_Codigo, optionally consumes them
    ''' into purchase notes, records billing data (entry date and document number), and finally
    ''' recalculates each order's status from its balance; the status step runs last so it sees the
    ''' billing data just registered.
    ''' </summary>
    Private Sub AtualizarStatusOrdensCompraFaturamentoNota()
        Dim ordensCompra As List(Of OrdemCompra)
        ordensCompra = _comprasServico.ObterOrdensCompraVinculadasImportacao(CInt(Me.txt_Codigo.Text))

        ' Orders are consumed into purchase notes only when the status field reads 4; otherwise
        ' only billing data and status are updated.
        If Me.ed_Status.Text = 4 Then
            Me._comprasServico.ConsumirOrdensCompraEmNotasCompra(CInt(Me.txt_Codigo.Text),
                                                                 ordensCompra.Select(Function(x) x.CodigoOrdemCompra).ToList,
                                                                 False,
                                                                 Nothing)
        End If

        _comprasServico.RegistrarDadosFaturamento(ordensCompra, CDate(Me.txt_DtEntrada.Text), CInt(Me.txt_Documento.Text))

        ' A positive statusOrdemCompra is passed on as an EStatusLancamento value; zero or a
        ' negative value passes 0 to the service instead.
        If Me.statusOrdemCompra > 0 Then
            _comprasServico.AtualizarStatusConformeSaldoOrdemCompra(ordensCompra, CType(Me.statusOrdemCompra, EStatusLancamento))
        Else
            _comprasServico.AtualizarStatusConformeSaldoOrdemCompra(ordensCompra, 0)
        End If
    End Sub

    ''' <summary>
    ''' Returns the service's verdict for the given entry code, showing an information box when
    ''' serial numbers are still missing. If an exception is raised it is reported through
    ''' Trata_Erros and the function falls through to the Boolean default, False.
    ''' </summary>
    Private Function ValidaProdutoArmamentoNumeroSerie(codigoLancamento As String) As Boolean
        Try
            If Not _LancamentoServicoItem.ValidaProdutoArmamentoNumeroSerie(CInt(codigoLancamento)) Then
                MsgBox("Lançamento contendo produtos com controle de Armamento! Necessário informar o Número de Série!",
                       MsgBoxStyle.Information,
                       My.Application.Info.Title)
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Generates a complementary GNRE for the entry in lbl_Cod. It writes item guide values, a GNRE
    ''' header row, a payable title and its installments, and either commits all of them or rolls
    ''' them all back.
    ''' </summary>
    Private Sub GNRE_Complementar()

        Dim lCodigoGNRE As Long
        Dim lCodigoLancamento As Long
        Dim dValorTotalST As Double
        Dim strValorGNRE As String
        Dim strValorTotalST As String
        Dim strBaseGNRE As String
        Dim strSQL As String
        Dim rs_ As ADODB.Recordset
        Dim rs_Rateio As ADODB.Recordset
        Dim strVlGNRE As String
        Dim dVlParcela As Double
        Dim rs_FrPagto As ADODB.Recordset
        Dim dVlAcerto As Double
        Dim dVlResto As Double
        Dim dVlAcertoParcela As Double

        Try
            ' Runs only when the form shows a positive GNRE ST value or a grade ST above the
            ' invoice ST; otherwise the method does nothing.
            If (CDbl(Me.ed_VlICMSST_GNRE.Text) > 0) Or (CDbl(Me.ed_VlICMSST_GRADE.Text) > CDbl(Me.ed_VlICMS_Subst.Text)) Then

                frm_Principal.st_Status.Text = "Aguarde... Verificando se Existe GNRE Complementar."
                Application.DoEvents()

                ' If a GNRE row already exists for this entry, the whole generation is skipped, so
                ' a second run cannot create a duplicate guide or title.
                Dim _QtdSQL = Funcoes.Busca_Count("TBL_COMPRAS_NOTAFISCAL_ENTRADA_GNRE", "CD_ENTRADA = " & CLng(Me.lbl_Cod.Text))

                If _QtdSQL <= 0 Then
                    Dim _Msg2 = MsgBox("Confirma Gerar GNRE Complementar?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title)
                    If _Msg2 = vbNo Then
                        Exit Sub
                    End If

                    lCodigoGNRE = 0
                    lCodigoLancamento = 0
                    dValorTotalST = 0
                    ' The string variables take "0" through implicit conversion, so the later CDbl
                    ' calls yield 0 when no query fills them.
                    strValorGNRE = 0
                    strValorTotalST = 0
                    strBaseGNRE = 0

                    ' From here on, each path out of the method either cancels or finalizes this
                    ' transaction, including the exception handler.
                    If Procedures.Transacao_Iniciar(Me) = False Then
                        Exit Sub
                    End If

                    frm_Principal.st_Status.Text = "Aguarde... Verificando GNRE."
                    Application.DoEvents()

                    rs_ = New ADODB.Recordset
                    strSQL = ""

                    rs_.ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor is used so that RecordCount returns the real row count,
                    ' which the following checks rely on.
                    rs_.CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    strSQL = "SELECT CD_ID, VL_ICMS_SUBST_GRADE, VL_ICMS_SUBST, VL_ST_GUIA " &
                             "FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS " &
                             "WHERE (VL_ST_GUIA > 0 OR VL_ICMS_SUBST_GRADE > 0) " &
                             " AND CD_ENTRADA = " & CLng(Me.lbl_Cod.Text)
                    rs_.Open(strSQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

                    strSQL = String.Empty

                    If rs_.RecordCount > 0 Then
                        Dim strDiferencia As String = ""

                        Do Until rs_.EOF
                            ' Items without a guide value get the difference between grade ST and
                            ' invoice ST, while items with a guide value keep it. dVlResto ends
                            ' with the value from the last row read; when guide values are summed
                            ' below, that total replaces it as the amount split into installments.
                            If CDbl(rs_.Fields("VL_ST_GUIA").Value) <= 0 Then
                                ' Example: grade ST 150.00 and invoice ST 100.00 on a row give a
                                ' guide value of 50.00 for that item.
                                strDiferencia = CDbl(rs_.Fields("VL_ICMS_SUBST_GRADE").Value) - CDbl(rs_.Fields("VL_ICMS_SUBST").Value)
                                dVlResto = CDbl(ed_VlICMSST_GRADE.Text) - CDbl(ed_VlICMS_Subst.Text)
                            Else
                                strDiferencia = CDbl(rs_.Fields("VL_ST_GUIA").Value)
                                dVlResto = CDbl(rs_.Fields("VL_ST_GUIA").Value)
                            End If

                            frm_Principal.st_Status.Text = "Aguarde... Atualizando Valor ST Guia/Custo Operação."
                            Application.DoEvents()
                            ' Stores the item's guide value and adds its per-unit share to the
                            ' operation cost, dividing by the converted quantity when positive,
                            ' else by the plain quantity; 50.00 over 10 units adds 5.00. Commas
                            ' are replaced with dots so the decimal literal is valid SQL under a
                            ' comma-decimal locale.
                            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS " &
                                                     "SET VL_ST_GUIA = " & Replace(CDbl(strDiferencia), ",", ".") & ", " &
                                                     "VL_CUSTO_OPERACAO = VL_CUSTO_OPERACAO + " & "(" & Replace(CDbl(strDiferencia), ",", ".") & "/ (CASE WHEN NR_QUANTIDADE_CONVERTIDA > 0 THEN NR_QUANTIDADE_CONVERTIDA ELSE NR_QUANTIDADE END)) " &
                                                     "WHERE (CD_ID = " & rs_.Fields("CD_ID").Value & ")")

                            rs_.MoveNext()
                        Loop
                    End If

                    ' A zero here means no item rows matched, or the last row's difference netted
                    ' to zero; nothing is written to the financial tables and the item updates are
                    ' rolled back.
                    If dVlResto = 0 Then
                        MsgBox("Valor Total Igual a Zero.",
                                MsgBoxStyle.Critical,
                                My.Application.Info.Title)
                        Call Procedures.Transacao_Cancelar(Me)
                        If rs_.State = 1 Then
                            Call rs_.Close()
                        End If
                        Exit Sub
                    End If

                    If rs_.State = 1 Then
                        Call rs_.Close()
                    End If

                    ' Only rows with a positive guide value are summed, which now includes the
                    ' rows given a positive difference in the loop above.
                    strSQL = "SELECT SUM(VL_ICMS_ST_GNRE) AS VL_ICMS_ST_GNRE, " &
                             "SUM(VL_ST_GUIA) AS VL_ST_GUIA, " &
                             "SUM(VL_BASE_ICMS_ST_GNRE) AS VL_BASE_ICMS_ST_GNRE " &
                             "FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS " &
                             "WHERE VL_ST_GUIA > 0 AND CD_ENTRADA = " & CLng(Me.lbl_Cod.Text)

                    rs_.Open(strSQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

                    strSQL = String.Empty

                    If rs_.RecordCount > 0 Then
                        strVlGNRE = CStr(CDbl(rs_.Fields("VL_ICMS_ST_GNRE").Value))
                        strValorTotalST = CStr(CDbl(rs_.Fields("VL_ST_GUIA").Value))
                        strBaseGNRE = CStr(CDbl(rs_.Fields("VL_BASE_ICMS_ST_GNRE").Value))
                        ' A positive summed guide total replaces the last-row value, so
                        ' installments are split from the whole entry's guide amount.
                        If CDbl(strValorTotalST) > 0 Then
                            dVlResto = CDbl(strValorTotalST)
                        End If
                    End If

                    If rs_.State = 1 Then
                        Call rs_.Close()
                    End If

                    strSQL = "SELECT * FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_GNRE " &
                             "WHERE CD_ENTRADA = " & CLng(Me.lbl_Cod.Text)

                    rs_.Open(strSQL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

                    strSQL = String.Empty

                    ' The header is inserted only when no GNRE row exists for the entry. Base and
                    ' value come from the summed item totals when both are positive. Otherwise
                    ' they come from the form, for example grade ST 150 + GNRE ST 20 − invoice ST
                    ' 100 gives 70.
                    If rs_.RecordCount <= 0 Then
                        frm_Principal.st_Status.Text = "Aguarde... Gravando Dados GNRE."
                        Application.DoEvents()

                        rs_.AddNew()
                        rs_.Fields("CD_ENTRADA").Value = Me.lbl_Cod.Text
                        rs_.Fields("CD_ENTIDADE").Value = Me.txt_Fornecedor.Text
                        rs_.Fields("CD_CARTEIRA").Value = Me.txt_Carteira.Text
                        rs_.Fields("CD_FORMA_PAGAMENTO").Value = Me.txt_FrPagto.Text
                        rs_.Fields("NR_DOCUMENTO").Value = Me.txt_Documento.Text
                        If CDbl(strValorTotalST) > 0 And CDbl(strBaseGNRE) > 0 Then
                            rs_.Fields("VL_BASE_CALCULO_GNRE").Value = Replace(CDbl(strBaseGNRE), ",", ".")
                            rs_.Fields("VL_GNRE").Value = Replace(CDbl(strValorTotalST), ",", ".")
                        Else
                            rs_.Fields("VL_BASE_CALCULO_GNRE").Value = CDbl(Me.ed_VlBaseICMSST_GRADE.Text) + CDbl(Me.ed_VlBaseICMSST_GNRE.Text)
                            rs_.Fields("VL_GNRE").Value = CDbl(Me.ed_VlICMSST_GRADE.Text) + CDbl(Me.ed_VlICMSST_GNRE.Text) - CDbl(Me.ed_VlICMS_Subst.Text)
                        End If
                        rs_.Update()

                        ' The new header's identity links the payable title to the GNRE; it stays
                        ' 0 if no header was inserted.
                        lCodigoGNRE = Funcoes.Busca_Identity("TBL_COMPRAS_NOTAFISCAL_ENTRADA_GNRE")

                    End If

                    Call rs_.Close()

                    rs_ = Nothing

                    frm_Principal.st_Status.Text = "Aguarde... Gerando Cabeçalho Titulos a Pagar."
                    Application.DoEvents()

                    ' With no summed guide total, the title value is grade ST minus invoice ST
                    ' from the form; otherwise it is the summed guide total. Company, branch,
                    ' dates, installment count and document come from the view row for this entry.
                    If CDbl(strValorTotalST) = 0 Then
                        ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_FINANCEIRO_TITULOS_APAGAR(CD_GNRE,      CD_ORIGEM_DADOS, CD_EMPRESA, CD_FILIAL,     CD_FORNECEDOR,                  CD_CARTEIRA,                  CD_FORMA_PAGAMENTO,          CD_USUARIO,             CD_USUARIOAT,       DT_EMISSAO, DT_LANCAMENTO, NR_PARCELAS,  DS_OBS,                                                                                                    NR_DOCUMENTO,     VL_TITULO,                                                                           DS_ESPECIE) " &
                                                  "SELECT " & vbTab & "    " & vbTab & vbTab & "                   " & lCodigoGNRE & ", 31,              CD_EMPRESA, CD_FILIAL, " &
                                                  CLng(Me.txt_Fornecedor.Text) & ", " &
                                                  CLng(Me.txt_Carteira.Text) & ", " &
                                                  CLng(Me.txt_FrPagto.Text) & ", " &
                                                  Variaveis.Codigo_Usuario & ", " &
                                                  Variaveis.Codigo_Usuario & ", DT_EMISSAO, DT_EMISSAO,    NR_PARCELAS, " &
                                                  "'GNRE GERADO LANCAMENTO ' + CONVERT(VARCHAR, CD_ENTRADA) + " & "' Documento: ' + CONVERT(VARCHAR, NR_DOCUMENTO), NR_DOCUMENTO, " &
                                                  Replace(CDbl(Me.ed_VlICMSST_GRADE.Text) - CDbl(Me.ed_VlICMS_Subst.Text), ",", ".") & ",  'GNRE' " &
                                                  "FROM DBO.SEL_GERA_TITULOS_APAGAR_COMPRAS_NOTAFISCAL_ENTRADA " &
                                                  "WHERE CD_ENTRADA = " & CLng(Me.lbl_Cod.Text))
                    Else
                        ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_FINANCEIRO_TITULOS_APAGAR(CD_GNRE,      CD_ORIGEM_DADOS, CD_EMPRESA, CD_FILIAL,     CD_FORNECEDOR,                  CD_CARTEIRA,                  CD_FORMA_PAGAMENTO,          CD_USUARIO,             CD_USUARIOAT,       DT_EMISSAO, DT_LANCAMENTO, NR_PARCELAS,  DS_OBS,                                                                                                                        NR_DOCUMENTO,  VL_TITULO,                               DS_ESPECIE) " &
                                                  "SELECT " & vbTab & "    " & vbTab & vbTab & "                   " & lCodigoGNRE & ", 31,              CD_EMPRESA, CD_FILIAL, " &
                                                  CLng(Me.txt_Fornecedor.Text) & ", " &
                                                  CLng(Me.txt_Carteira.Text) & ", " &
                                                  CLng(Me.txt_FrPagto.Text) & ", " &
                                                  Variaveis.Codigo_Usuario & ", " &
                                                  Variaveis.Codigo_Usuario & ", DT_EMISSAO, DT_EMISSAO,    NR_PARCELAS, " &
                                                  "'GNRE GERADO LANCAMENTO ' + CONVERT(VARCHAR, CD_ENTRADA) + " & "' Documento: ' + CONVERT(VARCHAR, NR_DOCUMENTO), NR_DOCUMENTO, " &
                                                  Replace(CDbl(strValorTotalST), ",", ".") & ", 'GNRE' " &
                                                  "FROM DBO.SEL_GERA_TITULOS_APAGAR_COMPRAS_NOTAFISCAL_ENTRADA " &
                                                  "WHERE CD_ENTRADA = " & CLng(Me.lbl_Cod.Text))
                    End If

                    ' The identity of the title just inserted becomes CD_LANCAMENTO for every
                    ' installment written below.
                    lCodigoLancamento = Funcoes.Busca_Identity("TBL_FINANCEIRO_TITULOS_APAGAR")

                    frm_Principal.st_Status.Text = "Aguarde... Buscando Intervalos Forma Pagamento."
                    Application.DoEvents()

                    rs_Rateio = New ADODB.Recordset

                    ' Both variables point at the same recordset object, so rs_FrPagto and
                    ' rs_Rateio share rows, cursor position and state.
                    rs_FrPagto = rs_Rateio

                    rs_FrPagto.ActiveConnection = ConexaoBd.CnBanco
                    rs_FrPagto.CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    strSQL = "SELECT CD_ITEM, NR_DIAS FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO_DIAS " &
                             "WHERE (CD_FORMA_PAGAMENTO = " & CLng(Me.txt_FrPagto.Text) & ")"

                    Call Procedures.Abrir_RecordSet(MethodBase.GetCurrentMethod.Name,
                                                   Me.Name,
                                                   0,
                                                   rs_Rateio,
                                                   strSQL)

                    strSQL = String.Empty

                    ' A payment form with no day rows cannot produce installments, so the
                    ' transaction is cancelled in the Else branch.
                    If rs_FrPagto.RecordCount > 0 Then

                        ' With a negative dVlResto, dVlParcela stays 0, no installments are
                        ' written, and the transaction is rolled back below.
                        If dVlResto > 0 Then
                            ' Example: 100.00 over 3 day-rows gives 33.33 per installment. The
                            ' remainder is 100.00 − 99.99 = 0.01, stored as 1 cent. The first
                            ' installment then becomes 33.34 and the others stay 33.33.
                            dVlParcela = Format((dVlResto / rs_Rateio.RecordCount), "0.00")
                            ' Keeps the value only up to two characters after the comma found in
                            ' its Standard-formatted text, which assumes a comma decimal
                            ' separator.
                            dVlParcela = Strings.Left(dVlParcela, InStr(1, Format(dVlParcela, "Standard"), ",") + 2)
                            dVlAcerto = Format((dVlResto - (dVlParcela * rs_Rateio.RecordCount)), "0.00")
                            dVlAcerto = Int(dVlAcerto * 100)
                        End If

                        If dVlParcela > 0 Then
                            Do While Not rs_FrPagto.EOF
                                ' The remainder in cents decides how many installments get one
                                ' extra cent. AbsolutePosition is 1-based, so positions 1 to N
                                ' each get +0.01 (or −0.01 when the remainder is negative) and the
                                ' rest get none.
                                If dVlAcerto > 0 Then
                                    If dVlAcerto >= rs_FrPagto.AbsolutePosition Then
                                        dVlAcertoParcela = 0.01
                                    Else
                                        dVlAcertoParcela = 0
                                    End If
                                ElseIf dVlAcerto < 0 Then
                                    If (dVlAcerto * -1) >= rs_FrPagto.AbsolutePosition Then
                                        dVlAcertoParcela = -0.01
                                    Else
                                        dVlAcertoParcela = 0
                                    End If
                                End If

                                ' Each installment is numbered by the day-row's CD_ITEM and falls
                                ' due on the issue date plus that row's Nr_Dias. The date is sent
                                ' as yyyy/MM/dd and parsed by CONVERT style 102.
                                ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS (    CD_LANCAMENTO,          CD_CARTEIRA,                  CD_USUARIO,             CD_USUARIOAT,            NR_PARCELA,                  DT_VENCIMENTO,                                                                                                                                VL_PARCELA) " &
                                                        "VALUES                                                 (" & lCodigoLancamento & ", " & CLng(Me.txt_Carteira.Text) & ", " & Variaveis.Codigo_Usuario & ", " & Variaveis.Codigo_Usuario & ", " & rs_FrPagto.Fields("CD_ITEM").Value & ", " &
                                                        "CONVERT(DATETIME, '" & Format(CDate(Me.txt_DtEmissao.Text).AddDays(rs_FrPagto.Fields("Nr_Dias").Value), "yyyy/MM/dd") & "',102), " &
                                                        Replace(CDbl(dVlParcela + dVlAcertoParcela), ",", ".") & ")")
                                rs_FrPagto.MoveNext()
                            Loop
                        Else
                            ' Reached when the amount to split is zero or negative; everything
                            ' written since the transaction began, item updates included, is
                            ' rolled back.
                            Call Procedures.Transacao_Cancelar(Me)
                            Call rs_FrPagto.Close()
                            MsgBox("GNRE não Pode ser Gerada!" & vbCrLf & "Valor Total Menor ou Igual a Zero.",
                                   MsgBoxStyle.Critical,
                                   My.Application.Info.Title)
                            Exit Sub
                        End If

                        dVlParcela = 0
                        dVlAcerto = 0
                        dVlAcertoParcela = 0

                        ' The commit covers the item updates, the GNRE header, the title and all
                        ' installments together; if it fails, the method only closes the recordset
                        ' and leaves.
                        If Procedures.Transacao_Finalizar(Me) = False Then
                            Call rs_FrPagto.Close()
                            Exit Sub
                        End If

                        MsgBox("GNRE Gerada Com Sucesso!",
                               MsgBoxStyle.Information,
                               My.Application.Info.Title)

                    Else
                        Call Procedures.Transacao_Cancelar(Me)

                        MsgBox("GNRE não Pode ser Gerada!" & vbCrLf &
                               "Forma de Pagamento Configurada para não Gerar Parcelas Financeiras." & vbCrLf &
                               "Verifique o Cadastro [Menu / Financeiro / Cadastros / Forma de Pagamento]",
                               MsgBoxStyle.Exclamation,
                               My.Application.Info.Title)

                    End If

                    ' Closing through rs_FrPagto also closes rs_Rateio, since both names refer to
                    ' the same object.
                    Call rs_FrPagto.Close()

                    rs_Rateio = Nothing

                    rs_FrPagto = Nothing

                End If

            End If
        Catch e As Exception
            ' Cancelling is wrapped in its own Try so that a failure here does not stop the
            ' recordsets from being closed or the original error from being reported.
            Try
                Call Procedures.Transacao_Cancelar(Me)
            Catch
            End Try
            Try
                ' Only open recordsets are closed; rs_Rateio also covers rs_FrPagto because they
                ' are the same object.
                If rs_ IsNot Nothing AndAlso rs_.State = 1 Then rs_.Close()
                If rs_Rateio IsNot Nothing AndAlso rs_Rateio.State = 1 Then rs_Rateio.Close()
            Catch
            End Try
            Call Procedures.Trata_Erros(e.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

End Class
