' Applies customer and supplier advance balances to the titles in the multiple-settlement grid by
' writing consumption rows into TBL_ENTIDADES_ADIANTAMENTOS. Gerar_Baixa_Adiantamento is the entry
' point. It does nothing unless advance settlement is enabled, and otherwise branches on the
' caption of the selected tab. For receivables it queries each entity's remaining advance and
' records VL_SAIDA rows. For payables it hands off to CalcularAbatimentoAdiantamentoSaldo, which
' records VL_ENTRADA rows. Both walk the grid from top to bottom and carry a running remainder, so
' an advance is spread over titles in grid order.
Imports ADODB
Imports Componentes
Imports Microsoft.VisualBasic.CompilerServices
Imports jalneMex.Arquivos

Partial Public Class frm_Financeiro_Baixa_Titulos_Baixa_Multipla
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Everything runs inside one Try, so any failure stops the remaining rows and goes to
    ''' Trata_Erros. Such failures include an unparsable txt_DtRecebimento, a non-numeric cell or an
    ''' SQL error. No transaction is begun in this method, so inserts already executed for earlier
    ''' rows are not rolled back here.
    ''' </summary>
    Private Sub Gerar_Baixa_Adiantamento()
        Dim Rst_Adiantamento As Recordset = Nothing
        Try
            If Variaveis.X_Permitir_Baixar_Adto Then
                ' These totals are Strings that hold numbers. Arithmetic on them relies on
                ' implicit conversion, so they pass through CDbl or numeric comparison wherever
                ' they are used.
                Dim vlrTotSaida As String
                Dim VlrTotEntrada As String
                Dim VlrTotVlCre As String
                Dim VlTotCre As String
                Dim VlAbatimento As String
                Dim CdContaCorrenteSaida As String
                Dim CdEntidadeOld As String
                Dim CdContaContabil As String

                ' Only the receivables tab exits early on an empty grid. On the payables tab, an
                ' empty grid just makes the loop in CalcularAbatimentoAdiantamentoSaldo run zero
                ' times.
                Select Case tab_Principal.SelectedTab.Text

                    Case "Contas a Receber"
                        If dgv_Titulos.RowCount <= 0 Then Exit Sub

                    Case Else
                End Select

                ' Assigning 0 to these String variables stores "0", which the CDbl calls below
                ' need for the first accumulation.
                vlrTotSaida = 0
                VlrTotEntrada = 0
                VlrTotVlCre = 0
                VlTotCre = 0
                VlAbatimento = 0
                CdContaCorrenteSaida = ""
                CdEntidadeOld = ""
                CdContaContabil = ""

                '   ***   Checando se Existem Adiantamentos do Fornecedor.
                frm_Principal.st_Status.Text = "Aguarde... Verificando se o Existem Adiantamentos Financeiros."
                ' DoEvents lets the status text repaint before the blocking query, and it also
                ' lets other UI events run in between.
                System.Windows.Forms.Application.DoEvents()

                ' The client-side cursor makes RecordCount reliable and allows MoveFirst after the
                ' entrada loop has read to EOF.
                Rst_Adiantamento = New Recordset
                With Rst_Adiantamento
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                Dim SQL As String = ""
                Select Case tab_Principal.SelectedTab.Text
                    Case "Contas a Receber"
                        ' The balance is fetched only when CD_ENTIDADE differs from the previous
                        ' row, so an entity's titles share one balance only while they are
                        ' adjacent in the grid. If the entity reappears later, it is queried
                        ' again, and the sums then include the VL_SAIDA rows this loop has already
                        ' inserted.
                        For i = 0 To dgv_Titulos.RowCount - 1

                            With Rst_Adiantamento
                                If CdEntidadeOld <> Convert.ToString(dgv_Titulos.Rows(i).Cells("CD_ENTIDADE").Value) Then
                                    VlTotCre = 0
                                    VlrTotSaida = 0
                                    VlrTotEntrada = 0
                                    '   ***   Total de Adiantamento para a Entidade.
                                    frm_Principal.st_Status.Text = "Aguarde... Buscando Dados Adiantamentos - Saída."
                                    System.Windows.Forms.Application.DoEvents()
                                    ' The same Recordset object is reused for every query, so it
                                    ' has to be closed before each reopen.
                                    If .State = 1 Then .Close()
                                    ' Without the all-branches option the sums are limited to the
                                    ' current branch; with it, they cover the whole company. The
                                    ' entity is filtered in HAVING after grouping, so one row
                                    ' comes back per CD_CONTA_CORRENTE_SAIDA.
                                    If Not Variaveis.X_Exibir_Adiantamentos_Todas_Filiais Then
                                        SQL = "SELECT ISNULL(SUM(VL_SAIDA),0) AS VL_SAIDA, CD_CONTA_CORRENTE_SAIDA FROM dbo.TBL_ENTIDADES_ADIANTAMENTOS WHERE (CD_EMPRESA = " & Variaveis.Codigo_Empresa & ") AND (CD_FILIAL = " & Variaveis.Codigo_Filial & ") GROUP BY CD_CONTA_CORRENTE_SAIDA, CD_ENTIDADE, X_ADTO_CLIENTE HAVING CD_ENTIDADE = " & dgv_Titulos.Rows(i).Cells("CD_ENTIDADE").Value & " AND X_ADTO_CLIENTE = 1 "
                                    Else
                                        SQL = "SELECT ISNULL(SUM(VL_SAIDA),0) AS VL_SAIDA, CD_CONTA_CORRENTE_SAIDA FROM dbo.TBL_ENTIDADES_ADIANTAMENTOS WHERE (CD_EMPRESA = " & Variaveis.Codigo_Empresa & ") GROUP BY CD_CONTA_CORRENTE_SAIDA, CD_ENTIDADE, X_ADTO_CLIENTE HAVING CD_ENTIDADE = " & dgv_Titulos.Rows(i).Cells("CD_ENTIDADE").Value & " AND X_ADTO_CLIENTE = 1 "

                                    End If

                                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Adiantamento, SQL)
                                    SQL = String.Empty
                                    ' One row per account: the entity's advance adds up every row.
                                    Do While Not .EOF
                                        VlrTotSaida = CDbl(VlrTotSaida) + CDbl(.Fields("VL_SAIDA").Value)
                                        .MoveNext()
                                    Loop

                                    frm_Principal.st_Status.Text = "Aguarde... Buscando Dados Adiantamentos - Entrada."
                                    System.Windows.Forms.Application.DoEvents()
                                    If .State = 1 Then .Close()
                                    If Not Variaveis.X_Exibir_Adiantamentos_Todas_Filiais Then
                                        SQL = "SELECT ISNULL(SUM(VL_ENTRADA),0) AS VL_ENTRADA, CD_CONTA_CORRENTE_SAIDA FROM dbo.TBL_ENTIDADES_ADIANTAMENTOS WHERE (CD_EMPRESA = " & Variaveis.Codigo_Empresa & ") AND (CD_FILIAL = " & Variaveis.Codigo_Filial & ") GROUP BY CD_CONTA_CORRENTE_SAIDA, CD_ENTIDADE, X_ADTO_CLIENTE HAVING CD_ENTIDADE = " & dgv_Titulos.Rows(i).Cells("CD_ENTIDADE").Value & " AND X_ADTO_CLIENTE = 1"
                                    Else
                                        SQL = "SELECT ISNULL(SUM(VL_ENTRADA),0) AS VL_ENTRADA, CD_CONTA_CORRENTE_SAIDA FROM dbo.TBL_ENTIDADES_ADIANTAMENTOS WHERE (CD_EMPRESA = " & Variaveis.Codigo_Empresa & ") GROUP BY CD_CONTA_CORRENTE_SAIDA, CD_ENTIDADE, X_ADTO_CLIENTE HAVING CD_ENTIDADE = " & dgv_Titulos.Rows(i).Cells("CD_ENTIDADE").Value & " AND X_ADTO_CLIENTE = 1"
                                    End If

                                    ' The entrada query groups the same way. The recordset stays
                                    ' on this result, and CD_CONTA_CORRENTE_SAIDA is later read
                                    ' from it.
                                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Adiantamento, SQL)
                                    SQL = String.Empty
                                    Do While Not .EOF
                                        VlrTotEntrada = CDbl(VlrTotEntrada) + CDbl(.Fields("VL_ENTRADA").Value)
                                        .MoveNext()
                                    Loop
                                    ' The account below is read from the first row.
                                    If .RecordCount > 0 Then .MoveFirst()

                                    ' The available advance is total entradas minus total saidas.
                                    ' For example, entradas of 500 and saidas of 350 leave 150.
                                    VlTotCre = VlrTotEntrada - VlrTotSaida
                                    ' The difference is passed through the Standard format, and
                                    ' anything IsNumeric rejects is forced to "0", so the
                                    ' comparisons below always see a number.
                                    VlTotCre = Format(VlTotCre, "Standard")
                                    '   ******
                                    If Not IsNumeric(VlTotCre) Then VlTotCre = "0"
                                    ' VlAbatimento is the remainder that is consumed title by
                                    ' title. VlTotCre keeps the entity's starting balance and only
                                    ' decides whether the entity has any advance at all.
                                    VlAbatimento = CDbl(VlTotCre)
                                End If

                                ' Only a positive balance produces rows. A zero or negative
                                ' balance leaves the entity's titles untouched.
                                If VlTotCre <> 0 Then
                                    If VlTotCre > 0 Then
                                        ' When an entity has advances in several accounts, the
                                        ' account from the first entrada row is used for every
                                        ' insert of that entity.
                                        CdContaCorrenteSaida = Rst_Adiantamento.Fields("CD_CONTA_CORRENTE_SAIDA").Value

                                        frm_Principal.st_Status.Text = "Aguarde ... Gerando Adiantamento ao Cliente informado."
                                        System.Windows.Forms.Application.DoEvents()

                                        If .RecordCount > 0 Then
                                            If CdEntidadeOld <> Convert.ToString(dgv_Titulos.Rows(i).Cells("CD_ENTIDADE").Value) Then
                                                ' The accounting account is looked up once per
                                                ' entity. A non-numeric result skips the inserts for
                                                ' all of that entity's titles.
                                                CdContaContabil = Busca_Conta_Contabil(dgv_Titulos.Rows(i).Cells("CD_ENTIDADE").Value)
                                            End If

                                            If IsNumeric(CdContaContabil) Then
                                                ' BuscarHistorico runs for each title that passes
                                                ' the account check, before its insert.
                                                Call BuscarHistorico()
                                                ' Once the remainder reaches 0, the entity's later
                                                ' titles get no row.
                                                If VlAbatimento > 0 Then
                                                    ' Worked example: with a remainder of 150 and two
                                                    ' titles with VL_SALDO_TOTAL of 100 each, the first
                                                    ' title takes 100 (capped at its balance) and leaves
                                                    ' 50. The second title then takes the remaining 50.
                                                    If CDbl(VlAbatimento) > CDbl(dgv_Titulos.Rows(i).Cells("VL_SALDO_TOTAL").Value) Then
                                                        VlrTotVlCre = dgv_Titulos.Rows(i).Cells("VL_SALDO_TOTAL").Value

                                                        frm_Principal.st_Status.Text = "Aguarde ... Gerando Adiantamento ao Cliente informado."
                                                        System.Windows.Forms.Application.DoEvents()

                                                        ' CDbl's text uses the culture's decimal separator,
                                                        ' so the comma is replaced with a dot (1234,5
                                                        ' becomes 1234.5). The date is sent as yyyy/MM/dd
                                                        ' with CONVERT style 102, quotes in the document
                                                        ' number are doubled, and both account columns
                                                        ' receive the same account.
                                                        ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_ENTIDADES_ADIANTAMENTOS(    CD_ENTIDADE,                                                  CD_ITEM, NR_PARCELA,                                                     CD_CONTA_CORRENTE_ENTRADA,  CD_CONTA_CORRENTE_SAIDA,    CD_EMPRESA,             CD_FILIAL,             VL_SAIDA,                                  DT_LANCAMENTO,                                                                                CD_LCTO_CR,                                                      DS_REFERENTE,                                                                               X_ADTO_CLIENTE)" &
                                            "VALUES                                     (" & dgv_Titulos.Rows(i).Cells("CD_ENTIDADE").Value & ", 1 ,  " & dgv_Titulos.Rows(i).Cells("NR_PARCELA").Value & "," & CdContaCorrenteSaida & ", " & CdContaCorrenteSaida & ", " & Variaveis.Codigo_Empresa & ", " & Variaveis.Codigo_Filial & ", " & Replace(CDbl(VlrTotVlCre), ",", ".") & ", CONVERT(DATETIME, '" & Format(CDate(txt_DtRecebimento.Text), "yyyy/MM/dd") & "', 102), " & dgv_Titulos.Rows(i).Cells("CD_LANCAMENTO").Value & ", 'BAIXA DO ADTO NA NF NR.:" & Replace(Convert.ToString(dgv_Titulos.Rows(i).Cells("NR_DOCUMENTO").Value), "'", "''") & "', 1)")
                                                    Else
                                                        ' When the remainder fits within the title balance,
                                                        ' all of it is consumed on this title.
                                                        VlrTotVlCre = CDbl(VlAbatimento)
                                                        '   ***   Atualizando a Tabela de Adiantamentos.
                                                        frm_Principal.st_Status.Text = "Aguarde ... Gerando Adiantamento ao Cliente informado."
                                                        System.Windows.Forms.Application.DoEvents()

                                                        ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_ENTIDADES_ADIANTAMENTOS(    CD_ENTIDADE,                                                  CD_ITEM, NR_PARCELA,                                                     CD_CONTA_CORRENTE_ENTRADA,  CD_CONTA_CORRENTE_SAIDA,    CD_EMPRESA,             CD_FILIAL,             VL_SAIDA,                                  DT_LANCAMENTO,                                                                                CD_LCTO_CR,                                                      DS_REFERENTE,                                                                               X_ADTO_CLIENTE)" &
                                            "VALUES                                     (" & dgv_Titulos.Rows(i).Cells("CD_ENTIDADE").Value & ", 1,   " & dgv_Titulos.Rows(i).Cells("NR_PARCELA").Value & "," & CdContaCorrenteSaida & ", " & CdContaCorrenteSaida & ", " & Variaveis.Codigo_Empresa & ", " & Variaveis.Codigo_Filial & ", " & Replace(CDbl(VlrTotVlCre), ",", ".") & ", CONVERT(DATETIME, '" & Format(CDate(txt_DtRecebimento.Text), "yyyy/MM/dd") & "', 102), " & dgv_Titulos.Rows(i).Cells("CD_LANCAMENTO").Value & ", 'BAIXA DO ADTO NA NF NR.:" & Replace(Convert.ToString(dgv_Titulos.Rows(i).Cells("NR_DOCUMENTO").Value), "'", "''") & "', 1)")
                                                    End If

                                                    ' Both branches subtract exactly the amount
                                                    ' inserted, so the remainder never drops below zero.
                                                    VlAbatimento = VlAbatimento - VlrTotVlCre
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End With

                            ' This is updated on every row, inserted or not, so the next row's
                            ' entity check compares against this row.
                            CdEntidadeOld = Convert.ToString(dgv_Titulos.Rows(i).Cells("CD_ENTIDADE").Value)
                        Next

                    Case "Contas a Pagar"
                        ' The payables path computes its balances inside
                        ' CalcularAbatimentoAdiantamentoSaldo, does not use Rst_Adiantamento, and
                        ' receives RealizaBaixaAdiantamento as its on/off switch.
                        CalcularAbatimentoAdiantamentoSaldo(RealizaBaixaAdiantamento)
                End Select

                ' On success the recordset is closed and released here, so Finally then passes
                ' Nothing to Fechar_Recordset. On an error the reference is still set, and
                ' Fechar_Recordset receives the open recordset.
                If Rst_Adiantamento.State = 1 Then Rst_Adiantamento.Close()
                Rst_Adiantamento = Nothing
            End If

        Catch ex As Exception
            ' The error is reported with the method and form names and is not rethrown, so the
            ' caller carries on as if the method had finished.
            Procedures.Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name(), Me.Name(), Nothing)

        Finally
            Fechar_Recordset(Rst_Adiantamento)
        End Try
    End Sub

    ''' <summary>
    ''' Spreads supplier advances over the grid's titles and records each share as a VL_ENTRADA row
    ''' flagged X_ADTO_FORNECEDOR. By default, each entity's balance comes from BuscarAdiantamento
    ''' and is spent on that entity's adjacent titles. When permitirSelecaoCCAdiantamento is set,
    ''' one form-level balance and account are spent across all rows regardless of entity. Nothing
    ''' happens when possuiAdiantamento is False.
    ''' </summary>
    Private Sub CalcularAbatimentoAdiantamentoSaldo(possuiAdiantamento As Boolean)
        If possuiAdiantamento Then
            Dim vlTotalAdiantamento As Decimal = 0
            Dim vlInseridoAdiantamento As Decimal = 0
            ' Starting at "0" makes the first row trigger a lookup unless its entity code is
            ' itself "0".
            Dim cdEntidade As String = "0"
            Dim vlAdiantamentoTitulo As Decimal = 0
            Dim cdContaCorrenteAdiantamento As String = ""

            For i As Integer = 0 To dgv_Titulos.RowCount - 1
                ' The title balance is read before the branch because it is the cap used by
                ' Math.Min below.
                vlAdiantamentoTitulo = dgv_Titulos.Rows(i).Cells("VL_SALDO_TOTAL").Value

                If Not permitirSelecaoCCAdiantamento Then
                    '   Buscando novo adiantamento ao acessar nova entidade.
                    If cdEntidade <> Convert.ToString(dgv_Titulos.Rows(i).Cells("CD_ENTIDADE").Value) Then
                        cdEntidade = Convert.ToString(dgv_Titulos.Rows(i).Cells("CD_ENTIDADE").Value)
                        vlTotalAdiantamento = BuscarAdiantamento(cdEntidade)
                    End If

                    If vlTotalAdiantamento > Decimal.Zero Then
                        ' The account is fetched again on every row with a positive balance, not
                        ' only when the entity changes.
                        cdContaCorrenteAdiantamento = BuscarContaCorrenteAdiantamento(cdEntidade)
                        '   Verificando se o saldo de adiantamento é maior ou menor que o saldo do título.
                        If IsNumeric(Busca_Conta_Contabil(cdEntidade)) AndAlso Convert.ToDouble(vlTotalAdiantamento) <= CDbl(dgv_Titulos.Rows(i).Cells("VL_SALDO_TOTAL").Value) Then
                            Call BuscarHistorico()
                            vlInseridoAdiantamento = vlTotalAdiantamento
                        Else
                            ' Example: with a balance of 300 and two titles of 200, the first row
                            ' takes Min(300, 200) = 200 and leaves 100. The second row then takes
                            ' that 100 through the branch above.
                            vlInseridoAdiantamento = Math.Min(vlTotalAdiantamento, vlAdiantamentoTitulo)
                        End If

                        ' The literals are formatted as in the receivables inserts. Here the
                        ' account fills only CD_CONTA_CORRENTE_ENTRADA, and the title code goes to
                        ' CD_LCTO_CP.
                        ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_ENTIDADES_ADIANTAMENTOS(    CD_ENTIDADE,                                                  CD_ITEM, NR_PARCELA,                                                         CD_CONTA_CORRENTE_ENTRADA,    CD_EMPRESA,             CD_FILIAL,             VL_ENTRADA,                                  DT_LANCAMENTO,                                                                                CD_LCTO_CP,                                                      DS_REFERENTE,                                                                               X_ADTO_FORNECEDOR)" &
                                                  "VALUES                                     (" & dgv_Titulos.Rows(i).Cells("CD_ENTIDADE").Value & ", 1, " & dgv_Titulos.Rows(i).Cells("NR_PARCELA").Value & "," & cdContaCorrenteAdiantamento & ", " & Variaveis.Codigo_Empresa & ", " & Variaveis.Codigo_Filial & ", " & Replace(Convert.ToDouble(vlInseridoAdiantamento), ",", ".") & ",     CONVERT(DATETIME, '" & Format(CDate(txt_DtRecebimento.Text), "yyyy/MM/dd") & "', 102), " & dgv_Titulos.Rows(i).Cells("CD_LANCAMENTO").Value & ",  'BAIXA DO ADTO NA NF NR.:" & Replace(Convert.ToString(dgv_Titulos.Rows(i).Cells("NR_DOCUMENTO").Value), "'", "''") & "', 1)")

                        '   Subtraindo o valor inserido em adiantamento para calcular o restante.
                        vlTotalAdiantamento = vlTotalAdiantamento - vlInseridoAdiantamento
                    End If
                Else
                    cdEntidade = Convert.ToString(dgv_Titulos.Rows(i).Cells("CD_ENTIDADE").Value)
                    ' This is reloaded from the form field on every row, so the amount consumed on
                    ' earlier rows carries over through vlSaldoContaAdiantamento rather than
                    ' through the local.
                    vlTotalAdiantamento = vlSaldoContaAdiantamento

                    If vlTotalAdiantamento > Decimal.Zero Then
                        cdContaCorrenteAdiantamento = cdContaAdiantamento
                        '   Verificando se o saldo de adiantamento é maior ou menor que o saldo do título.
                        If IsNumeric(Busca_Conta_Contabil(cdEntidade)) AndAlso Convert.ToDouble(vlTotalAdiantamento) <= CDbl(dgv_Titulos.Rows(i).Cells("VL_SALDO_TOTAL").Value) Then
                            Call BuscarHistorico()
                            vlInseridoAdiantamento = vlTotalAdiantamento
                        Else
                            vlInseridoAdiantamento = Math.Min(vlTotalAdiantamento, vlAdiantamentoTitulo)
                        End If

                        ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_ENTIDADES_ADIANTAMENTOS(    CD_ENTIDADE,                                                  CD_ITEM, NR_PARCELA,                                                         CD_CONTA_CORRENTE_ENTRADA,    CD_EMPRESA,             CD_FILIAL,             VL_ENTRADA,                                  DT_LANCAMENTO,                                                                                CD_LCTO_CP,                                                      DS_REFERENTE,                                                                               X_ADTO_FORNECEDOR)" &
                                                  "VALUES                                     (" & dgv_Titulos.Rows(i).Cells("CD_ENTIDADE").Value & ", 1, " & dgv_Titulos.Rows(i).Cells("NR_PARCELA").Value & "," & cdContaCorrenteAdiantamento & ", " & Variaveis.Codigo_Empresa & ", " & Variaveis.Codigo_Filial & ", " & Replace(Convert.ToDouble(vlInseridoAdiantamento), ",", ".") & ",     CONVERT(DATETIME, '" & Format(CDate(txt_DtRecebimento.Text), "yyyy/MM/dd") & "', 102), " & dgv_Titulos.Rows(i).Cells("CD_LANCAMENTO").Value & ",  'BAIXA DO ADTO NA NF NR.:" & Replace(Convert.ToString(dgv_Titulos.Rows(i).Cells("NR_DOCUMENTO").Value), "'", "''") & "', 1)")

                        '   Subtraindo o valor inserido em adiantamento para calcular o restante.
                        vlTotalAdiantamento = vlTotalAdiantamento - vlInseridoAdiantamento
                        ' The form-level balance is reduced in place and stays reduced after the
                        ' method returns, so a later call starts from what is left.
                        vlSaldoContaAdiantamento -= vlInseridoAdiantamento
                    End If
                End If
            Next
        End If
    End Sub

End Class
