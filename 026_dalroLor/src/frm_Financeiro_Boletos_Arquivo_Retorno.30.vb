' Marks the receivable installments ticked in the titles grid with one chosen collection situation
' and records each change in a history table. AtualizarSituacaoTitulos validates the form and asks
' for confirmation. It then reads the chosen situation and its description once and walks every
' grid row. For each ticked row it runs one UPDATE keyed by CD_LANCAMENTO and NR_PARCELA, which
' raises one flag column and zeroes the other flags it names. It follows that with one history
' INSERT carrying the same date, the current user code and the description. Any exception ends the
' loop and is passed to Trata_Erros with the method name.
Imports Mivorio.Enumerador
Imports System.Data.SqlClient
Imports Mivorio.Empresarial.Entidades
Imports Mivorio.Empresarial.Repositorio
Imports Mivorio.Empresarial.Design.ViewModels
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Enumerador
Imports Mivorio.Funcoes
Imports Mivorio.Constantes
Imports Mivorio.Parametros
Imports System.Runtime.Remoting.Messaging
Imports MRG.Controls.UI


Partial Public Class frm_Financeiro_Boletos_Arquivo_Retorno
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Statements are sent one at a time as the loop advances, and the Catch issues no rollback. An
    ''' exception partway therefore leaves the statements for earlier rows already sent, while later
    ''' ticked rows get none.
    ''' </summary>
    Private Sub AtualizarSituacaoTitulos()
        Try
            ' When ValidarDadosInformadosSituacaoTitulos returns False, the method leaves before
            ' any prompt or statement. Past this point, txtDataAtualizacaoSituacao goes through
            ' CDate in every statement, so text that CDate cannot read raises an exception at the
            ' first ticked row, which the Catch reports.
            If Not ValidarDadosInformadosSituacaoTitulos() Then Exit Sub

            ' DefaultButton2 gives focus to No, so pressing Enter cancels; only an explicit Yes
            ' lets the loop run.
            If MsgBox("Confirma Atualizar Situação dos Títulos Selecionados?", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Atualizando Situação dos Títulos."
            ' DoEvents lets the main form repaint its status strip now; otherwise the loop keeps
            ' the UI thread busy until every row is done, and the waiting text would not be seen.
            Application.DoEvents()

            ' Both values are read once before the loop, so every ticked row receives the same
            ' history text in DS_SITUACAO.
            Dim vDescricaoEvento = ObterDescricaoTipoSituacaoTitulo()
            ' This value picks the Case below for every ticked row, so one run applies a single
            ' situation to all of them.
            Dim vEventoTitulo = ObterTipoSituacaoTitulo()

            ' Walks every row by index, ticked or not; an empty grid makes the loop run zero times
            ' and the success message still appears. The key cells are placed in the SQL text
            ' unquoted. For example, a row with CD_LANCAMENTO 120 and NR_PARCELA 3 yields WHERE
            ' CD_LANCAMENTO = 120 AND NR_PARCELA = 3, and the history VALUES start with 120, 3.
            For vIndice = 0 To dgv_Titulos.RowCount - 1
                ' The DBNull check comes first because comparing a DBNull cell to True with =
                ' raises an exception in Visual Basic; an unset tick counts as not ticked.
                If Not IsDBNull(dgv_Titulos.Rows(vIndice).Cells("X_BAIXAR").Value) Then
                    ' Only ticked rows get statements, and each ticked row gets exactly one UPDATE
                    ' at most plus one history INSERT.
                    If dgv_Titulos.Rows(vIndice).Cells("X_BAIXAR").Value = True Then
                        ' Each Case writes only the flag columns it lists, and columns it does not
                        ' name keep their stored value, so the cleared sets differ from case to
                        ' case. When vEventoTitulo matches no Case, no UPDATE runs, yet the
                        ' history INSERT after End Select still runs for the row.
                        Select Case vEventoTitulo
                            ' The date is sent as yyyy-MM-dd text read through CONVERT style 102,
                            ' a year-first style. The history INSERT instead sends the same day as
                            ' an unseparated yyyyMMdd literal, which SQL Server reads the same way
                            ' under any language setting. This Case raises X_DESCONTADO, clears
                            ' X_LIQUIDACAO_DESCONTO and leaves X_BAIXADO as stored.
                            Case TipoSituacaoTitulo.DESCONTADO
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS SET DT_ATUALIZOU_SITUACAO = CONVERT(DATETIME, '" & Format(CDate(txtDataAtualizacaoSituacao.Text), "yyyy-MM-dd") & "', 102), X_DESCONTADO = 1, " &
                                                          "            X_EM_EXECUCAO = 0, X_PROCEDIMENTO_COBRANCA = 0, X_CHEQUE_DEVOLVIDO = 0, X_CANCELADO = 0,  X_SPC =      0, X_SERASA =  0, X_SUSTADO    = 0, X_ENDOSSO    = 0, X_SEM_LUCRO = 0, X_CARTORIO =  0, X_PROTESTADO = 0, X_PRIMEIRA_CARTA = 0, X_SEGUNDA_CARTA = 0, X_LIQUIDACAO_DESCONTO = 0 WHERE CD_LANCAMENTO = " & dgv_Titulos.Rows(vIndice).Cells("CD_LANCAMENTO").Value & " AND NR_PARCELA = " & dgv_Titulos.Rows(vIndice).Cells("NR_PARCELA").Value)
                            ' Raises X_ENDOSSO and lowers X_DESCONTADO among the others; like the
                            ' Case above, it does not name X_BAIXADO.
                            Case TipoSituacaoTitulo.ENDOSSO
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS SET DT_ATUALIZOU_SITUACAO = CONVERT(DATETIME, '" & Format(CDate(txtDataAtualizacaoSituacao.Text), "yyyy-MM-dd") & "', 102), X_ENDOSSO    = 1, " &
                                                          "            X_EM_EXECUCAO = 0, X_PROCEDIMENTO_COBRANCA = 0, X_CHEQUE_DEVOLVIDO = 0, X_CANCELADO = 0,  X_SPC =      0, X_SERASA =  0, X_SUSTADO    = 0, X_DESCONTADO = 0, X_SEM_LUCRO = 0, X_CARTORIO =  0, X_PROTESTADO = 0, X_PRIMEIRA_CARTA = 0, X_SEGUNDA_CARTA = 0, X_LIQUIDACAO_DESCONTO = 0 WHERE CD_LANCAMENTO = " & dgv_Titulos.Rows(vIndice).Cells("CD_LANCAMENTO").Value & " AND NR_PARCELA = " & dgv_Titulos.Rows(vIndice).Cells("NR_PARCELA").Value)
                            ' Raises X_SEM_LUCRO and lowers X_DESCONTADO and X_ENDOSSO; X_BAIXADO
                            ' keeps its stored value.
                            Case TipoSituacaoTitulo.SEM_LUCRO
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS SET DT_ATUALIZOU_SITUACAO = CONVERT(DATETIME, '" & Format(CDate(txtDataAtualizacaoSituacao.Text), "yyyy-MM-dd") & "', 102), X_SEM_LUCRO  = 1, " &
                                                          "            X_EM_EXECUCAO = 0, X_PROCEDIMENTO_COBRANCA = 0, X_CHEQUE_DEVOLVIDO = 0, X_CANCELADO = 0,  X_SPC =      0, X_SERASA =  0, X_SUSTADO    = 0, X_DESCONTADO = 0, X_ENDOSSO =   0, X_CARTORIO =  0, X_PROTESTADO = 0, X_PRIMEIRA_CARTA = 0, X_SEGUNDA_CARTA = 0, X_LIQUIDACAO_DESCONTO = 0 WHERE CD_LANCAMENTO = " & dgv_Titulos.Rows(vIndice).Cells("CD_LANCAMENTO").Value & " AND NR_PARCELA = " & dgv_Titulos.Rows(vIndice).Cells("NR_PARCELA").Value)
                            ' The EM_CARTORIO situation is stored in the X_CARTORIO column;
                            ' X_PROTESTADO is lowered with it.
                            Case TipoSituacaoTitulo.EM_CARTORIO
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS SET DT_ATUALIZOU_SITUACAO = CONVERT(DATETIME, '" & Format(CDate(txtDataAtualizacaoSituacao.Text), "yyyy-MM-dd") & "', 102), X_CARTORIO   = 1, " &
                                                          "            X_EM_EXECUCAO = 0, X_PROCEDIMENTO_COBRANCA = 0, X_CHEQUE_DEVOLVIDO = 0, X_CANCELADO = 0,  X_SPC =      0, X_SERASA =  0, X_SUSTADO    = 0, X_DESCONTADO = 0, X_ENDOSSO =   0, X_SEM_LUCRO = 0, X_PROTESTADO = 0, X_PRIMEIRA_CARTA = 0, X_SEGUNDA_CARTA = 0, X_LIQUIDACAO_DESCONTO = 0 WHERE CD_LANCAMENTO = " & dgv_Titulos.Rows(vIndice).Cells("CD_LANCAMENTO").Value & " AND NR_PARCELA = " & dgv_Titulos.Rows(vIndice).Cells("NR_PARCELA").Value)
                            ' Raises X_PROTESTADO and lowers X_CARTORIO, so the two do not stay 1
                            ' together after this statement.
                            Case TipoSituacaoTitulo.PROTESTADO
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS SET DT_ATUALIZOU_SITUACAO = CONVERT(DATETIME, '" & Format(CDate(txtDataAtualizacaoSituacao.Text), "yyyy-MM-dd") & "', 102), X_PROTESTADO = 1, " &
                                                          "            X_EM_EXECUCAO = 0, X_PROCEDIMENTO_COBRANCA = 0, X_CHEQUE_DEVOLVIDO = 0, X_CANCELADO = 0,  X_SPC =      0, X_SERASA =  0, X_SUSTADO    = 0, X_DESCONTADO = 0, X_ENDOSSO =   0, X_SEM_LUCRO = 0, X_CARTORIO = 0, X_PRIMEIRA_CARTA = 0, X_SEGUNDA_CARTA = 0, X_LIQUIDACAO_DESCONTO = 0 WHERE CD_LANCAMENTO = " & dgv_Titulos.Rows(vIndice).Cells("CD_LANCAMENTO").Value & " AND NR_PARCELA = " & dgv_Titulos.Rows(vIndice).Cells("NR_PARCELA").Value)
                            ' Same set of lowered columns as the nearby cases in a different
                            ' order, with X_SPC raised and X_SERASA lowered.
                            Case TipoSituacaoTitulo.SPC
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS SET DT_ATUALIZOU_SITUACAO = CONVERT(DATETIME, '" & Format(CDate(txtDataAtualizacaoSituacao.Text), "yyyy-MM-dd") & "', 102), X_SPC =        1, " &
                                                          "            X_EM_EXECUCAO = 0,  X_PROCEDIMENTO_COBRANCA = 0, X_CHEQUE_DEVOLVIDO = 0, X_CANCELADO = 0,  X_SERASA =   0, X_SUSTADO = 0, X_PROTESTADO = 0, X_DESCONTADO = 0, X_ENDOSSO =   0, X_SEM_LUCRO = 0, X_CARTORIO = 0, X_PRIMEIRA_CARTA = 0, X_SEGUNDA_CARTA = 0, X_LIQUIDACAO_DESCONTO = 0 WHERE CD_LANCAMENTO = " & dgv_Titulos.Rows(vIndice).Cells("CD_LANCAMENTO").Value & " AND NR_PARCELA = " & dgv_Titulos.Rows(vIndice).Cells("NR_PARCELA").Value)
                            ' Mirror of the SPC Case: X_SERASA raised, X_SPC lowered.
                            Case TipoSituacaoTitulo.SERASA
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS SET DT_ATUALIZOU_SITUACAO = CONVERT(DATETIME, '" & Format(CDate(txtDataAtualizacaoSituacao.Text), "yyyy-MM-dd") & "', 102), X_SERASA =     1, " &
                                                          "            X_EM_EXECUCAO = 0, X_PROCEDIMENTO_COBRANCA = 0, X_CHEQUE_DEVOLVIDO = 0, X_CANCELADO = 0,  X_SPC =      0, X_SUSTADO = 0, X_PROTESTADO = 0, X_DESCONTADO = 0, X_ENDOSSO =   0, X_SEM_LUCRO = 0, X_CARTORIO = 0, X_PRIMEIRA_CARTA = 0, X_SEGUNDA_CARTA = 0, X_LIQUIDACAO_DESCONTO = 0 WHERE CD_LANCAMENTO = " & dgv_Titulos.Rows(vIndice).Cells("CD_LANCAMENTO").Value & " AND NR_PARCELA = " & dgv_Titulos.Rows(vIndice).Cells("NR_PARCELA").Value)
                            ' Raises X_SUSTADO and lowers X_PROTESTADO and X_CARTORIO; X_BAIXADO
                            ' is not named.
                            Case TipoSituacaoTitulo.SUSTADO
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS SET DT_ATUALIZOU_SITUACAO = CONVERT(DATETIME, '" & Format(CDate(txtDataAtualizacaoSituacao.Text), "yyyy-MM-dd") & "', 102), X_SUSTADO =    1, " &
                                                          "            X_EM_EXECUCAO = 0, X_PROCEDIMENTO_COBRANCA = 0, X_CHEQUE_DEVOLVIDO = 0, X_CANCELADO = 0,  X_SPC =      0, X_SERASA =  0, X_PROTESTADO = 0, X_DESCONTADO = 0, X_ENDOSSO =   0, X_SEM_LUCRO = 0, X_CARTORIO = 0, X_PRIMEIRA_CARTA = 0, X_SEGUNDA_CARTA = 0, X_LIQUIDACAO_DESCONTO = 0 WHERE CD_LANCAMENTO = " & dgv_Titulos.Rows(vIndice).Cells("CD_LANCAMENTO").Value & " AND NR_PARCELA = " & dgv_Titulos.Rows(vIndice).Cells("NR_PARCELA").Value)
                            ' Raises X_BAIXADO, but names neither X_SUSTADO nor X_PROTESTADO, so
                            ' those two keep whatever they held.
                            Case TipoSituacaoTitulo.BAIXADO
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS SET DT_ATUALIZOU_SITUACAO = CONVERT(DATETIME, '" & Format(CDate(txtDataAtualizacaoSituacao.Text), "yyyy-MM-dd") & "', 102), X_BAIXADO =    1, " &
                                                          "            X_EM_EXECUCAO = 0, X_PROCEDIMENTO_COBRANCA = 0, X_CHEQUE_DEVOLVIDO = 0, X_CANCELADO = 0,  X_SPC =      0, X_SERASA =  0, X_DESCONTADO = 0, X_ENDOSSO =    0, X_SEM_LUCRO = 0, X_CARTORIO =  0, X_PRIMEIRA_CARTA = 0, X_SEGUNDA_CARTA = 0, X_LIQUIDACAO_DESCONTO = 0    WHERE CD_LANCAMENTO = " & dgv_Titulos.Rows(vIndice).Cells("CD_LANCAMENTO").Value & " AND NR_PARCELA = " & dgv_Titulos.Rows(vIndice).Cells("NR_PARCELA").Value)
                            ' Lowers X_BAIXADO along with the other flags; like BAIXADO, it leaves
                            ' X_SUSTADO and X_PROTESTADO as stored.
                            Case TipoSituacaoTitulo.CANCELADO
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS SET DT_ATUALIZOU_SITUACAO = CONVERT(DATETIME, '" & Format(CDate(txtDataAtualizacaoSituacao.Text), "yyyy-MM-dd") & "', 102), X_CANCELADO =  1, " &
                                                          "            X_EM_EXECUCAO = 0, X_PROCEDIMENTO_COBRANCA = 0, X_CHEQUE_DEVOLVIDO = 0, X_BAIXADO =   0,  X_SPC =      0, X_SERASA =  0, X_DESCONTADO = 0, X_ENDOSSO =    0, X_SEM_LUCRO = 0, X_CARTORIO =  0, X_PRIMEIRA_CARTA = 0, X_SEGUNDA_CARTA = 0, X_LIQUIDACAO_DESCONTO = 0    WHERE CD_LANCAMENTO = " & dgv_Titulos.Rows(vIndice).Cells("CD_LANCAMENTO").Value & " AND NR_PARCELA = " & dgv_Titulos.Rows(vIndice).Cells("NR_PARCELA").Value)
                            ' The DEVOLUCAO_CHEQUE situation is stored in X_CHEQUE_DEVOLVIDO;
                            ' X_SUSTADO and X_PROTESTADO are not named.
                            Case TipoSituacaoTitulo.DEVOLUCAO_CHEQUE
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS SET DT_ATUALIZOU_SITUACAO = CONVERT(DATETIME, '" & Format(CDate(txtDataAtualizacaoSituacao.Text), "yyyy-MM-dd") & "', 102), X_CHEQUE_DEVOLVIDO = 1,       " &
                                                          "X_EM_EXECUCAO = 0, X_PROCEDIMENTO_COBRANCA = 0, X_CANCELADO = 0,        X_BAIXADO =   0,  X_SPC =      0, X_SERASA =  0, X_DESCONTADO = 0, X_ENDOSSO =    0, X_SEM_LUCRO = 0, X_CARTORIO =  0, X_PRIMEIRA_CARTA = 0, X_SEGUNDA_CARTA = 0, X_LIQUIDACAO_DESCONTO = 0    WHERE CD_LANCAMENTO = " & dgv_Titulos.Rows(vIndice).Cells("CD_LANCAMENTO").Value & " AND NR_PARCELA = " & dgv_Titulos.Rows(vIndice).Cells("NR_PARCELA").Value)
                            ' Raises X_PROCEDIMENTO_COBRANCA and lowers X_BAIXADO; X_SUSTADO and
                            ' X_PROTESTADO keep their stored value.
                            Case TipoSituacaoTitulo.PROCEDIMENTO_COBRANCA
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS SET DT_ATUALIZOU_SITUACAO = CONVERT(DATETIME, '" & Format(CDate(txtDataAtualizacaoSituacao.Text), "yyyy-MM-dd") & "', 102), X_PROCEDIMENTO_COBRANCA = 1,  " &
                                                          "X_EM_EXECUCAO = 0, X_CHEQUE_DEVOLVIDO = 0,      X_CANCELADO = 0,        X_BAIXADO =   0,  X_SPC =      0, X_SERASA =  0, X_DESCONTADO = 0, X_ENDOSSO =    0, X_SEM_LUCRO = 0, X_CARTORIO =  0, X_PRIMEIRA_CARTA = 0, X_SEGUNDA_CARTA = 0, X_LIQUIDACAO_DESCONTO = 0    WHERE CD_LANCAMENTO = " & dgv_Titulos.Rows(vIndice).Cells("CD_LANCAMENTO").Value & " AND NR_PARCELA = " & dgv_Titulos.Rows(vIndice).Cells("NR_PARCELA").Value)
                            ' Lowers X_SEGUNDA_CARTA, so the two letter flags do not stay 1
                            ' together after this statement; X_BAIXADO is left as stored.
                            Case TipoSituacaoTitulo.PRIMEIRA_CARTA
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS SET DT_ATUALIZOU_SITUACAO = CONVERT(DATETIME, '" & Format(CDate(txtDataAtualizacaoSituacao.Text), "yyyy-MM-dd") & "', 102), X_PRIMEIRA_CARTA = 1,         " &
                                                          "X_EM_EXECUCAO = 0,  X_PROCEDIMENTO_COBRANCA = 0, X_CHEQUE_DEVOLVIDO = 0, X_CANCELADO = 0,  X_SPC =      0, X_SERASA =  0, X_SUSTADO    = 0, X_ENDOSSO =    0, X_SEM_LUCRO = 0, X_CARTORIO =  0, X_PROTESTADO = 0,     X_DESCONTADO =    0, X_SEGUNDA_CARTA = 0, X_LIQUIDACAO_DESCONTO = 0    WHERE CD_LANCAMENTO = " & dgv_Titulos.Rows(vIndice).Cells("CD_LANCAMENTO").Value & " AND NR_PARCELA = " & dgv_Titulos.Rows(vIndice).Cells("NR_PARCELA").Value)
                            ' Mirror of the Case above: X_SEGUNDA_CARTA raised, X_PRIMEIRA_CARTA
                            ' lowered.
                            Case TipoSituacaoTitulo.SEGUNDA_CARTA
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS SET DT_ATUALIZOU_SITUACAO = CONVERT(DATETIME, '" & Format(CDate(txtDataAtualizacaoSituacao.Text), "yyyy-MM-dd") & "', 102), X_SEGUNDA_CARTA = 1,          " &
                                                          "X_EM_EXECUCAO = 0, X_PROCEDIMENTO_COBRANCA = 0, X_CHEQUE_DEVOLVIDO = 0, X_CANCELADO = 0,  X_SPC =      0, X_SERASA =  0, X_SUSTADO    = 0, X_ENDOSSO =    0, X_SEM_LUCRO = 0, X_CARTORIO =  0, X_PROTESTADO = 0,     X_DESCONTADO =    0, X_PRIMEIRA_CARTA = 0, X_LIQUIDACAO_DESCONTO = 0   WHERE CD_LANCAMENTO = " & dgv_Titulos.Rows(vIndice).Cells("CD_LANCAMENTO").Value & " AND NR_PARCELA = " & dgv_Titulos.Rows(vIndice).Cells("NR_PARCELA").Value)
                            ' Every flag named here, X_EM_EXECUCAO included, is set to 0, so this
                            ' choice raises no flag and only clears. The history row still records
                            ' vDescricaoEvento for it.
                            Case TipoSituacaoTitulo.EM_EXECUCAO
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS SET DT_ATUALIZOU_SITUACAO = CONVERT(DATETIME, '" & Format(CDate(txtDataAtualizacaoSituacao.Text), "yyyy-MM-dd") & "', 102), X_PROCEDIMENTO_COBRANCA = 0,  X_EM_EXECUCAO = 0, X_CANCELADO = 0,             X_CHEQUE_DEVOLVIDO = 0, X_BAIXADO =   0,  X_SPC =      0, X_SERASA =  0, X_DESCONTADO = 0, X_ENDOSSO =    0, X_SEM_LUCRO = 0, X_CARTORIO =  0, X_SUSTADO = 0,        X_PROTESTADO = 0, X_PRIMEIRA_CARTA = 0, X_SEGUNDA_CARTA = 0, X_LIQUIDACAO_DESCONTO = 0  WHERE CD_LANCAMENTO = " & dgv_Titulos.Rows(vIndice).Cells("CD_LANCAMENTO").Value & " AND NR_PARCELA = " & dgv_Titulos.Rows(vIndice).Cells("NR_PARCELA").Value)
                            ' This Case is the one that raises X_EM_EXECUCAO; it names neither
                            ' X_SUSTADO nor X_PROTESTADO.
                            Case TipoSituacaoTitulo.EM_JUDICE
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS SET DT_ATUALIZOU_SITUACAO = CONVERT(DATETIME, '" & Format(CDate(txtDataAtualizacaoSituacao.Text), "yyyy-MM-dd") & "', 102),  X_EM_EXECUCAO = 1,           " &
                                                          "X_PROCEDIMENTO_COBRANCA = 0, X_CHEQUE_DEVOLVIDO = 0,      X_CANCELADO = 0,        X_BAIXADO =   0,  X_SPC =      0, X_SERASA =  0, X_DESCONTADO = 0, X_ENDOSSO =    0, X_SEM_LUCRO = 0, X_CARTORIO =  0, X_PRIMEIRA_CARTA = 0, X_SEGUNDA_CARTA = 0, X_LIQUIDACAO_DESCONTO = 0    WHERE CD_LANCAMENTO = " & dgv_Titulos.Rows(vIndice).Cells("CD_LANCAMENTO").Value & " AND NR_PARCELA = " & dgv_Titulos.Rows(vIndice).Cells("NR_PARCELA").Value)
                            ' Raises X_LIQUIDACAO_DESCONTO and lowers X_DESCONTADO, so the two
                            ' discount flags end as 1 and 0; X_BAIXADO is not named.
                            Case TipoSituacaoTitulo.LIQUIDACAO_DESCONTO
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS SET DT_ATUALIZOU_SITUACAO = CONVERT(DATETIME, '" & Format(CDate(txtDataAtualizacaoSituacao.Text), "yyyy-MM-dd") & "', 102), X_LIQUIDACAO_DESCONTO = 1,    X_DESCONTADO = 0, " &
                                                          " X_EM_EXECUCAO = 0, X_PROCEDIMENTO_COBRANCA = 0, X_CHEQUE_DEVOLVIDO = 0, X_CANCELADO = 0,  X_SPC =      0, X_SERASA =  0, X_SUSTADO    = 0, X_ENDOSSO    = 0, X_SEM_LUCRO = 0, X_CARTORIO =  0, X_PROTESTADO = 0, X_PRIMEIRA_CARTA = 0, X_SEGUNDA_CARTA = 0 WHERE CD_LANCAMENTO = " & dgv_Titulos.Rows(vIndice).Cells("CD_LANCAMENTO").Value & " AND NR_PARCELA = " & dgv_Titulos.Rows(vIndice).Cells("NR_PARCELA").Value)
                        End Select

                        ' Gravacao do Historico do Titulo Baixado ::  *****************************************************************************************************************************************************************************
                        ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS_HISTORICO (" &
                                                  "    CD_LANCAMENTO," &
                                                  "    NR_PARCELA," &
                                                  "    CD_USUARIO," &
                                                  "    DT_ATUALIZOU_SITUACAO," &
                                                  "    DS_SITUACAO" &
                                                  ")VALUES" &
                                                  " (" & dgv_Titulos.Rows(vIndice).Cells("CD_LANCAMENTO").Value & ", " & dgv_Titulos.Rows(vIndice).Cells("NR_PARCELA").Value & ", " & Variaveis.Codigo_Usuario & ", '" & Format(CDate(txtDataAtualizacaoSituacao.Text), "yyyyMMdd") & "', '" & vDescricaoEvento & "')")
                        ' *************************************************************************************************************************************************************************************************************************************************

                    End If
                End If
            Next

            ' Reached only when all ticked rows ran without an exception, and shown whether zero
            ' or many rows were ticked.
            MsgBox("Atualização Realizada com Sucesso!", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, My.Application.Info.Title)
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            ' The text joins ex.Message, a line break and "Natureza do Evento:" with the running
            ' method's name, here AtualizarSituacaoTitulos. Me.Name passes the form's name
            ' alongside it.
            Trata_Erros(String.Format("{0}{1}Natureza do Evento: {2}", ex.Message, vbNewLine, System.Reflection.MethodBase.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub
End Class
