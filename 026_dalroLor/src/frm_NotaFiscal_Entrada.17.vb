' Cancels a saved purchase entry by first running a series of guards, then undoing the entry's
' effects in a fixed order. That order is: payables and their children, complementary GNRE and
' complementary links, status change to 4, kardex and stock recalculation, cash lines, optional
' accounting and cost rows, advance transfers, linked purchase orders, technical sheet, and
' last-purchase dates on materials. Progress appears in frm_Principal.st_Status, with DoEvents
' between stages. A pipe-separated trail of reached stages builds up in a StringBuilder, and the
' Finally block writes it to TBL_LOG on every exit path, including early exits and exceptions.
' RetornaDataUltimaNotaEntrada supplies the latest remaining status-2 entry date per material for
' the final update.
Imports System.Text
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Negocios.Compras

Partial Public Class frm_NotaFiscal_Entrada
    Inherits System.Windows.Forms.Form

#Region "Grava Recordset"
    '----------------------------------------------------------------------------------------------------------
    Private Sub Cancela_Lancamento()

        ' -- Grava Logs Materiais
        Dim X_Str_Log As New StringBuilder
        ' Recordsets are declared outside the Try so the Finally block can close whichever of them
        ' is still open, whatever path ended the run.
        Dim Tb1 As ADODB.Recordset = Nothing
        Dim Tb2 As ADODB.Recordset = Nothing
        Dim TbComposicao As ADODB.Recordset = Nothing

        Try
            ' lbl_Cod holds the entry key, which is concatenated into the SQL statements below, so
            ' a non-numeric value stops the run before any query is built.
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub

            ' The period method setting picks the date that decides the fiscal period: 0 checks
            ' the issue date, any other value checks the entry date. A True result exits without
            ' any message here.
            If Variaveis.Nr_Metodo_Periodo_Contabil = 0 Then
                If Funcoes.Get_Situacao_Periodo_Contabil_Fiscal(Variaveis.Codigo_Empresa, txt_Filial.Text, txt_DtEmissao.Text) = True Then
                    Exit Sub
                End If
            Else
                If Funcoes.Get_Situacao_Periodo_Contabil_Fiscal(Variaveis.Codigo_Empresa, txt_Filial.Text, txt_DtEntrada.Text) = True Then
                    Exit Sub
                End If
            End If

            ' Tags are appended only after a stage is passed, so the saved trail shows how far the
            ' run got before it stopped or failed.
            X_Str_Log.Append("Get_Situacao_Periodo_Contabil_Fiscal|")

            ' CDbl throws if ed_Status is not numeric, which sends the run to the Catch block and
            ' still logs the trail.
            If CDbl(ed_Status.Text) = 99 Then
                MsgBox("ATENÇÃO! DOCUMENTO IMPORTADO - IMPOSSÍVEL CONTINUAR.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' The helper receives the form and the entry date; a False result ends the
            ' cancellation.
            If Procedures.Verifica_Dias_Alterar_Dados(Me, txt_DtEntrada.Text) = False Then Exit Sub

            ' -- Verifica se o Usuario Pode Cancelar NF após gravada
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissão do Usuário Cancelar NF."
            Application.DoEvents()

            ' The user's X_CANCELA_NF_COMPRA column is read from TBL_USUARIOS and converted with
            ' CBool, so False blocks the cancellation and an unconvertible value throws into the
            ' Catch.
            If CBool(Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_CANCELA_NF_COMPRA", "TBL_USUARIOS", "CD_CODUSUARIO = " & Variaveis.Codigo_Usuario, "", "")) = False Then
                MsgBox("Usuário sem Permissão de Cancelamento de Nota Fiscal." & vbNewLine &
                       "Verifique o Cadastro de Usuários." & vbNewLine &
                       "[Menu / Gerenciador Empresa / Cadastros de Usuários].", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' This check only informs the user; the cancellation continues even when
            ' CD_CHAVE_MIVORIO_TRIBUTARIO is filled.
            If Not IsDBNull(TbNFEntrada.Fields("CD_CHAVE_MIVORIO_TRIBUTARIO").Value) Then
                MsgBox("Atenção! Lançamento já Integrado." & vbCrLf & "Chave Mivorio Tributário: " & TbNFEntrada.Fields("CD_CHAVE_MIVORIO_TRIBUTARIO").Value,
                       MsgBoxStyle.Information, My.Application.Info.Title)
            End If

            ' -- Verifica se Lançamento tem Materiais com Número de Série usados em Vendas
            If (_comprasServico.BuscaRelacaoDeEntradaComVendaPorNumeroSerie(CInt(Me.lbl_Cod.Text))) Then

                ' Serial numbers from this entry already used in a sales invoice make the
                ' cancellation impossible.
                MsgBox($"Cancelamento não permitido!{vbNewLine}Número(s) de Série já vinculado(s) em Nota Fiscal de Venda.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub

            End If

            '20150906124003
            If CDbl(ed_Status.Text) <> 2 Then
                ' Only status 2 passes. Status 4, which this method writes below, fails here, so a
                ' second run on the same entry stops at this point.
                MsgBox("O STATUS DO DOCUMENTO NÃO PERMITE O CANCELAMENTO.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If
            ' The confirmation is the last guard; from here on, statements change data.
            If MsgBox("Confirma Cancelar Lançamento?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbNo Then
                Exit Sub
            End If

            ' Tb1 lists the payables (CD_LANCAMENTO) created by this entry and stays open until
            ' the delete loop below has walked it.
            Tb1 = New ADODB.Recordset
            Dim X_SQL As String = ""

            '-- verifica se existe Titulo gerado baixado
            With Tb1
                .ActiveConnection = ConexaoBd.CnBanco
                ' Cursor location 3 is the ADO client-side cursor, which gives RecordCount a real
                ' count instead of -1.
                .CursorLocation = 3
            End With

            frm_Principal.st_Status.Text = "Aguarde... Verificando Financeiro - CP."
            Application.DoEvents()

            X_SQL = "SELECT CD_LANCAMENTO " &
                    "FROM DBO.TBL_FINANCEIRO_TITULOS_APAGAR " &
                    "WHERE (CD_ENTRADA_COMPRA = " & lbl_Cod.Text & ")"

            Call Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb1, X_SQL)
            X_SQL = String.Empty

            ' Every payable of the entry is checked for settlements before any of them is deleted.
            Dim CmdBaixas As New ADODB.Command
            ' The settlement query is parameterised with the entry key as adBigInt, so CLng
            ' requires lbl_Cod to fit in a Long.
            With CmdBaixas
                .ActiveConnection = ConexaoBd.CnBanco
                .CommandType = ADODB.CommandTypeEnum.adCmdText
                .CommandText = "SELECT B.CD_LANCAMENTO FROM DBO.TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS B INNER JOIN DBO.TBL_FINANCEIRO_TITULOS_APAGAR T ON B.CD_LANCAMENTO = T.CD_LANCAMENTO WHERE T.CD_ENTRADA_COMPRA = ?"
                .Parameters.Append(.CreateParameter("", ADODB.DataTypeEnum.adBigInt, ADODB.ParameterDirectionEnum.adParamInput, 0, CLng(lbl_Cod.Text)))
            End With
            Tb2 = CmdBaixas.Execute()
            ' A single settlement row on any payable of the entry ends the run before the loop, so
            ' no payable is deleted while any of them has a settlement.
            If Not Tb2.EOF Then
                MsgBox("Atenção! Titulo já baixado pelo Financeiro Contas a Pagar! Para Cancelar Cancele a Baixa do Titulo.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                frm_Principal.st_Status.Text = "Titulo Já Baixado pelo Financeiro."
                Application.DoEvents()
                Exit Sub
            End If
            Tb2.Close()

            ' None of the payables has a settlement now, so for each of them the receipts,
            ' installments and agenda items keyed by its CD_LANCAMENTO are removed before the
            ' title row.
            If Tb1.RecordCount > 0 Then

                While Tb1.EOF = False

                    Call Procedures.Deleta_RegTabela("TBL_FINANCEIRO_RECIBO", "CD_LANCAMENTO_CP", Tb1.Fields("CD_LANCAMENTO").Value)
                    Call Procedures.Deleta_RegTabela("TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS", "CD_LANCAMENTO", Tb1.Fields("CD_LANCAMENTO").Value)
                    Call Procedures.Deleta_RegTabela("TBL_AGENDA_COMPROMISSOS", "CD_LANCAMENTO_CP", Tb1.Fields("CD_LANCAMENTO").Value)

                    ' The title row is deleted directly on the connection, using the key from the
                    ' current Tb1 row, which is read before MoveNext advances.
                    ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_FINANCEIRO_TITULOS_APAGAR WHERE (CD_LANCAMENTO = " & Tb1.Fields("CD_LANCAMENTO").Value & ")")

                    Tb1.MoveNext()

                End While

            End If

            ' Setting Tb1 to Nothing makes the Finally check skip it.
            Tb1.Close() : Tb1 = Nothing
            X_Str_Log.Append("TbTituloAPagar|")

            ' --Gnre Complementar
            If Funcoes.Busca_Count("TBL_COMPRAS_NOTAFISCAL_ENTRADA_GNRE", "CD_ENTRADA = " & lbl_Cod.Text) > 0 Then

                MsgBox("Este Lançamento Possui GNRE Complementar." & vbNewLine &
                       "Será Excluído a GNRE Complementar!", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                ' Cancela_GNRE_Complementar runs only when at least one GNRE row is linked to this
                ' entry, and only after the user has been told.
                Call Cancela_GNRE_Complementar()

            End If
            ' The tag is appended whether or not a GNRE existed.
            X_Str_Log.Append("Cancela_GNRE_Complementar|")

            ' ----------------------
            ' -- Atualiza Status Da Entrada
            ' ----------------------
            frm_Principal.st_Status.Text = "Aguarde... Atualizando Status do Lançamento."
            Application.DoEvents()

            ' Links in TBL_COMPRAS_NOTAFISCAL_ENTRADA_COMPLEMENTARES for this entry are deleted
            ' only when the count is positive.
            If Funcoes.retornarValorConsulta(Of Integer)(String.Format("SELECT COUNT(CD_ENTRADA) FROM TBL_COMPRAS_NOTAFISCAL_ENTRADA_COMPLEMENTARES WHERE CD_ENTRADA = {0}", lbl_Cod.Text), 0, False) > 0 Then
                'VALIDAR EXCLUSAO SE NF COMPLEMENTAR
                Deleta_RegTabela("TBL_COMPRAS_NOTAFISCAL_ENTRADA_COMPLEMENTARES", "CD_ENTRADA", lbl_Cod.Text)
            End If

            X_Str_Log.Append("Cancela_GNRE_Complementar|")

            ' The loading indicator opened here is closed by Loading_Fim at the end of the path
            ' that completes without an exception.
            Call Procedures.Loading_Inicia(False)

            ' Moving CD_STATUS away from 2 has to happen before the last-purchase dates are
            ' recomputed, because RetornaDataUltimaNotaEntrada only looks at status-2 entries;
            ' this entry then no longer counts as a purchase.
            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA Set CD_STATUS = 4 WHERE CD_ENTRADA = " & lbl_Cod.Text)

            ' --------------------------------
            ' -- Verifica se Zera Estoque
            ' --------------------------------
            frm_Principal.st_Status.Text = "Aguarde... Atualizando Estoque - Cancelando Entrada."
            Application.DoEvents()

            ' -- Material Produzido
            TbComposicao = New ADODB.Recordset

            With TbComposicao
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = 3
            End With

            ' The query returns one row per item of the entry, carrying company, branch, entry
            ' date, material, lot and warehouse for the stock recalculation.
            X_SQL = "SELECT DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA.CD_ENTRADA, DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS.CD_ID, DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS.CD_ALMOXARIFADO, " & _
                    "DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS.CD_LOTE, DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA.DT_ENTRADA, DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA.CD_FILIAL, " & _
                    "DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA.CD_EMPRESA, DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS.CD_MATERIAL " & _
                    "FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA INNER JOIN " & _
                    "DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS ON DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA.CD_ENTRADA = DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS.CD_ENTRADA " & _
                    "WHERE(DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA.CD_ENTRADA = " & lbl_Cod.Text & ")"

            Call Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbComposicao, X_SQL)
            X_SQL = String.Empty
            ' RecordCount here relies on the client cursor set just above.
            X_Str_Log.Append($"TbProduto_Produzido{TbComposicao.RecordCount ()}|")

            ' -- Atualiza Ultimo Custo Cadastro Materiais?
            If TbComposicao.RecordCount > 0 Then

                ' The item recordset is first handed to PopularFiltrosEProcessarKardexRetroativo.
                ' Only when that call returns False are this entry's kardex rows deleted and stock
                ' recalculated here.
                If Not PopularFiltrosEProcessarKardexRetroativo(TbComposicao) Then
                    Dim X_Str_Exec As New List(Of String)

                    ' All four kardex deletes filter on origin 1 plus the entry key, the same
                    ' origin value that the cost-split delete further down uses.
                    ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_MATERIAIS_KARDEX_CUSTO  " & vbTab & vbTab & "WHERE (CD_ORIGEM = 1) AND (CD_LANCAMENTO = " & Me.lbl_Cod.Text & ")")

                    ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_MATERIAIS_KARDEX_ESTOQUE  " & vbTab & vbTab & "WHERE (CD_ORIGEM = 1) AND (CD_LANCAMENTO = " & Me.lbl_Cod.Text & ")")

                    ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_MATERIAIS_KARDEX_ESTOQUE_LOTES WHERE (CD_ORIGEM = 1) AND (CD_LANCAMENTO = " & Me.lbl_Cod.Text & ")")
                    ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_MATERIAIS_KARDEX_ESTOQUE_ALMOXARIFADO WHERE (CD_ORIGEM = 1) AND (CD_LANCAMENTO = " & Me.lbl_Cod.Text & ")")

                    ' Procedure calls are collected per item and run only after the loop, so every
                    ' recalculation starts once all of the entry's kardex rows are already gone.
                    While TbComposicao.EOF = False

                        ' Example: company 1, entry 500, item 3, branch 2 and material 77 give
                        ' "PROCEDURE_CALCULA_ESTOQUE 1, 1,500, 3, '<entry date as yyMMdd>', 2,
                        ' 77", where the second argument is the fixed value 1.
                        X_Str_Exec.Add("PROCEDURE_CALCULA_ESTOQUE " & TbComposicao.Fields("CD_EMPRESA").Value &
                                   ", " & 1 & "," &
                                   TbComposicao.Fields("CD_ENTRADA").Value &
                                   ", " & TbComposicao.Fields("CD_ID").Value &
                                   ", '" & Format(TbComposicao.Fields("DT_ENTRADA").Value, "yyMMdd") &
                                   "', " & TbComposicao.Fields("CD_FILIAL").Value &
                                   ", " & TbComposicao.Fields("CD_MATERIAL").Value)

                        ' Lot and warehouse recalculations are queued only when those columns hold
                        ' numbers, so an item with a null lot or warehouse gets only the general
                        ' stock call.
                        If IsNumeric(TbComposicao.Fields("CD_LOTE").Value) Then
                            X_Str_Exec.Add("SP_CALCULA_ESTOQUE_LOTES " & TbComposicao.Fields("CD_LOTE").Value &
                                       ", " & TbComposicao.Fields("CD_MATERIAL").Value)
                        End If

                        If IsNumeric(TbComposicao.Fields("CD_ALMOXARIFADO").Value) Then
                            X_Str_Exec.Add("SP_CALCULA_ESTOQUE_ALMOXARIFADO " & TbComposicao.Fields("CD_ALMOXARIFADO").Value &
                                       ", " & TbComposicao.Fields("CD_MATERIAL").Value)
                        End If

                        X_Str_Log.Append($"CD_ENTRADA{TbComposicao.Fields("CD_ENTRADA").Value}|")
                        X_Str_Log.Append($"CD_LANCAMENTO{Me.lbl_Cod.Text}|")
                        X_Str_Log.Append($"CD_LOTE{TbComposicao.Fields("CD_LOTE").Value}|")
                        X_Str_Log.Append($"CD_ALMOXARIFADO{TbComposicao.Fields("CD_ALMOXARIFADO").Value}|")

                        ' -- Atualiza Ultimo Custo Fator Multiplicativo
                        Call Procedures.Verifica_Ultima_Compra_Material_Atualiza_Custo_Final(TbComposicao.Fields("CD_MATERIAL").Value, TbComposicao.Fields("CD_FILIAL").Value, TbComposicao.Fields("CD_EMPRESA").Value)

                        TbComposicao.MoveNext()

                    End While

                    For Each X_Str As String In X_Str_Exec
                        ConexaoBd.CnBanco.Execute(X_Str)
                    Next

                End If
            End If
            TbComposicao.Close() : TbComposicao = Nothing
            ' --------------------------------

            ' --------------------------------
            ' -- Verifica Se Cancela Caixa
            ' --------------------------------
            frm_Principal.st_Status.Text = "Aguarde... Cancelando Caixa."
            Application.DoEvents()

            ' Cash-account lines of the entry are deleted unconditionally, unlike the accounting
            ' and cost rows below, which depend on flags.
            ConexaoBd.CnBanco.Execute($"DELETE FROM DBO.TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS WHERE CD_ENTRADA_COMPRA = {lbl_Cod.Text}")

            ' --------------------------------
            ' -- Verifica se Cancela Contabilização
            ' --------------------------------
            '20160121120607
            If X_Excluir_Lancamento_CTB_Cancelar_NF = True Then
                frm_Principal.st_Status.Text = "Aguarde... Cancelando Contabilização Do Lançamento."
                Application.DoEvents()

                ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_CONTABIL_LANCAMENTOS_CTB WHERE CD_LANCAMENTO = " & lbl_Cod.Text & " And CD_ORIGEM = 30")
            End If

            ' -- Exclui Desdobramentos de Custos
            '20160721170240
            If X_Excluir_Custos_Cancelar_NF = True Then
                frm_Principal.st_Status.Text = "Aguarde... Cancelando Desdobramentos de Custos."
                Application.DoEvents()

                ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_CUSTOS_DESDOBRADOS WHERE (CD_LANCAMENTO = " & lbl_Cod.Text & ") And (CD_ORIGEM = 1)")
            End If

            ' --------------------------------
            ' -- Verifica Transferencia de Adiantamento
            ' --------------------------------
            ' -- Alterado em 27/08/2014 para Buscar o Codigo do Lançamento
            ' -- de Transferencia
            frm_Principal.st_Status.Text = "Aguarde... Verificando Transferência de Adiantamento."
            Application.DoEvents()

            ' The transfer key must be read before the transfer rows are deleted further down,
            ' because the advances are found only through that key.
            Dim X_Lancamento As String = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_TRANSFERENCIA", "TBL_FINANCEIRO_CONTA_CORRENTE_TRANSFERENCIAS", "CD_ENTRADA_COMPRA = " & lbl_Cod.Text, "", "")
            ' IsNumeric skips the advance delete when no transfer row exists and the lookup comes
            ' back empty or non-numeric.
            If IsNumeric(X_Lancamento) Then

                frm_Principal.st_Status.Text = "Aguarde... Cancelando Dados Transferência Adiantamentos."
                Application.DoEvents()

                ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TBL_ENTIDADES_ADIANTAMENTOS WHERE CD_LCTO_TRANSFERENCIA = " & X_Lancamento)
            End If

            ' -- As Devoluções Vinculadas a Movimentação de Transferencia
            frm_Principal.st_Status.Text = "Aguarde... Cancelando Dados Transferência Devolução Vinculadas."
            Application.DoEvents()
            Call Procedures.Deleta_RegTabela("TBL_FINANCEIRO_CONTA_CORRENTE_TRANSFERENCIAS", "CD_ENTRADA_COMPRA", lbl_Cod.Text)
            ' Linked purchase orders are handled after the transfer rows are gone.
            CancelaOrdensCompraVinculadas()
            ' --------------------------------

            ' --------------------------------
            ' -- Verifica se Atualiza Cadastro Ficha Técnica a Partir da Entrada de Materiais
            ' --------------------------------
            frm_Principal.st_Status.Text = "Aguarde... Verificando se Atualiza Ficha Técnica."
            Application.DoEvents()

            ' The branch setting is read with the branch from txt_Filial, so CLng throws into the
            ' Catch if that field is not numeric.
            Dim X_Al_f02 As String = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_ATUALIZA_FICHA_TECNICA_NFENTRADA", "TBL_EMPRESAS_FILIAIS", "CD_EMPRESA = " & Variaveis.Codigo_Empresa & " And CD_FILIAL = " & CLng(txt_Filial.Text), "", "")

            ' A blank setting counts as False; any other text is compared with True to decide
            ' whether the technical sheet is refreshed from this entry.
            If If(String.IsNullOrWhiteSpace(X_Al_f02), False, X_Al_f02) = True Then
                Call Procedures.Atualiza_Ficha_Tecnica(1, lbl_Cod.Text, "", "")
            End If
            ' --------------------------------

            Dim listaDeItens As List(Of String) = Funcoes.RetornaItensNota(Me.txt_Codigo.Text, False)

            ' Materials of the entry get DT_ULTIMA_COMPRA recomputed from the remaining status-2
            ' entries; an empty list skips the batch entirely.
            If listaDeItens.Count > 0 Then

                Dim sb As New StringBuilder()
                For Each codigoItem In listaDeItens
                    ' RetornaDataUltimaNotaEntrada is queried up to three times per material and
                    ' returns a String or Nothing, so the IsDBNull test passes each time. A
                    ' material whose only purchase was this entry gets NULL, and one with other
                    ' status-2 entries gets its latest yyyyMMdd date quoted.
                    If Not IsDBNull(RetornaDataUltimaNotaEntrada(codigoItem)) Then
                        sb.AppendLine($"UPDATE DBO.TBL_MATERIAIS SET DT_ULTIMA_COMPRA = {If(IsNothing(RetornaDataUltimaNotaEntrada(codigoItem)), "NULL", $"'{RetornaDataUltimaNotaEntrada(codigoItem)}'")} WHERE CD_MATERIAL = {codigoItem}")
                    End If
                Next

                ' All the UPDATE lines are sent as one newline-separated batch through
                ' _contextoIoc.
                _contextoIoc.ExecutarComando(sb.ToString())
            End If

            Call Procedures.Loading_Fim(False)

            ' Codigo_Pesquisado is set to this entry so that Localizar reloads it and shows the
            ' new status.
            Variaveis.Codigo_Pesquisado = CLng(lbl_Cod.Text)
            Localizar()

        Catch ex As Exception
            ' The exception text becomes the last part of the trail saved in the Finally block.
            X_Str_Log.Append($"Exception:{ex.ToString()}")
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        Finally

            ' Recordsets left open by an early exit, such as Tb1 and Tb2 when a settlement is
            ' found, are closed here.
            If Tb1 IsNot Nothing AndAlso Tb1.State = ADODB.ObjectStateEnum.adStateOpen Then Tb1.Close()
            If Tb2 IsNot Nothing AndAlso Tb2.State = ADODB.ObjectStateEnum.adStateOpen Then Tb2.Close()
            If TbComposicao IsNot Nothing AndAlso TbComposicao.State = ADODB.ObjectStateEnum.adStateOpen Then TbComposicao.Close()

            ' The log insert has its own Try that ignores failures, so a logging error cannot
            ' replace the result of the cancellation or its error handling.
            Try
                ' ----------------------------------
                ' -- Grava Logs Materiais
                ' ----------------------------------
                Dim sC As String

                ' The row uses user 0 and the entry key as table key. Single quotes in the trail
                ' are doubled so that exception text cannot break the string literal.
                sC = "INSERT INTO TBL_LOG(CD_USUARIO, CD_CHAVE_TABELA,   CD_FORMULARIO, DS_FORMULARIO, DS_NOMEFORM, DT_LOG,    DS_CAMPO, DS_DADOS_ATUAIS,       DS_DADOS_ANTERIORES, DS_TABELA) values " &
                     $"(0,{vbTab}{vbTab}   {lbl_Cod.Text}, 0,{vbTab}{vbTab}{vbTab} '{Me.Name}',   '',          GETDATE(), '',       '{X_Str_Log.ToString().Replace("'", "''")}',{vbTab} '',{vbTab}{vbTab}{vbTab}{vbTab}  '')"

                ConexaoBd.CnBanco.Execute(sC)

            Catch ex As Exception

            End Try

        End Try

    End Sub

    ''' <summary>
    ''' Retorna a última Data de Lançamento(compra) que aquele Item
    ''' foi comprado através do código fornecido
    ''' </summary>
    ''' <remarks>
    '''  - Para fins de atualização da Data de Última Compra no Cadastro de Produtos
    ''' </remarks>
    Private Function RetornaDataUltimaNotaEntrada(ByVal codigoItem As String) As String

        ' The query uses the material code and the global company and branch values, not the
        ' branch typed on the form, and considers only entries with status 2.
        Dim x_SQL As New StringBuilder

        ' FORMAT to yyyyMMdd makes text order match date order, so ORDER BY 1 DESC with TOP 1
        ' yields the latest entry date as a string.
        x_SQL.AppendLine("SELECT TOP 1 FORMAT(DT_ENTRADA, 'yyyyMMdd') FROM TBL_COMPRAS_NOTAFISCAL_ENTRADA")
        x_SQL.AppendLine("INNER JOIN TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS")
        x_SQL.AppendLine("ON TBL_COMPRAS_NOTAFISCAL_ENTRADA.CD_ENTRADA = TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS.CD_ENTRADA")
        x_SQL.AppendLine($"WHERE TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS.CD_MATERIAL = {codigoItem}")
        x_SQL.AppendLine($"AND TBL_COMPRAS_NOTAFISCAL_ENTRADA.CD_STATUS = 2")
        x_SQL.AppendLine($"AND CD_EMPRESA =  {Variaveis.Codigo_Empresa} AND CD_FILIAL = {Variaveis.Codigo_Filial}")
        x_SQL.AppendLine(" ORDER BY 1 DESC")

        ' The single string result comes from the shared repository instance, not from
        ' ConexaoBd.CnBanco.
        Dim data = Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia().BuscarPorQuery(Of String)(x_SQL.ToString())

        ' In Visual Basic string comparison, Nothing equals "", so both an empty result and a
        ' missing result become Nothing, which the caller writes as SQL NULL.
        If data = "" Then
            Return Nothing
        End If

        Return data

    End Function
    '----------------------------------------------------------------------------------------------------------
#End Region

End Class
