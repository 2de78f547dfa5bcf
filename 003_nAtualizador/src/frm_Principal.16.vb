' Builds the lists of stored procedures and pending views for the updater's main form, then passes
' each list to Atualiza_Procedures or Atualiza_Views. Each routine first puts the marker
' "Tabela_Base.csv" in slot 0 of its array and calls its apply step only when that marker has been
' replaced. The procedure list is a fixed set of names. The view list comes, after Conectar_Remoto
' is called, from FALTANTE_EXTERNO_GERAL over CnBanco_Limpa: first a count of the pending view
' rows, then pages of those rows.
Imports ADODB
Partial Public Class frm_Principal
    Inherits System.Windows.Forms.Form

#Region "Procedures"
    ''' <summary>
    ''' Fills Vetor_Procedure with 103 procedure names at indices 0 to 102 and hands the list to
    ''' Atualiza_Procedures.
    ''' </summary>
    Private Sub Carrega_Vetor_Alteracoes_Procedures()
        Try

            ' The marker is in place only while the status label is shown; the ReDim below,
            ' without Preserve, discards it.
            ReDim Vetor_Procedure(0)
            Vetor_Procedure(0) = "Tabela_Base.csv"
            lbl_Informacao.Text = "Verificando procedures..."
            ' DoEvents lets the label repaint, because all the work runs on the UI thread.
            Application.DoEvents()

            ' ReDim without Preserve replaces the array with 103 empty slots, and every index is
            ' filled below. Adding a name means raising this bound too, or the new assignment
            ' throws IndexOutOfRangeException and the Catch reports it.
            ReDim Vetor_Procedure(102)
            Vetor_Procedure(0) = "SP_CAD_USR"
            Vetor_Procedure(1) = "SP_CAD_PRODUTO"
            Vetor_Procedure(2) = "SP_CAD_NCM"
            Vetor_Procedure(3) = "SP_CAD_EMPR"
            Vetor_Procedure(4) = "SP_ARCT_CONFIG_NOTA_EMPR"
            Vetor_Procedure(5) = "SP_CAD_PAIS"
            Vetor_Procedure(6) = "SP_CAD_CRED"
            Vetor_Procedure(7) = "SP_CAD_BCO"
            Vetor_Procedure(8) = "SP_CAD_CATG_PRODT"
            Vetor_Procedure(9) = "SP_CAD_PRODUTO_FILIAL_MANUTENCAO"
            Vetor_Procedure(10) = "SP_ARCT_CONFIG_NOTA_EMPR_MANUTENCAO"
            Vetor_Procedure(11) = "SP_CAD_SBCATG_PRODT"
            Vetor_Procedure(12) = "Cria_Usuario"
            Vetor_Procedure(13) = "PRC_INSERT_OR_UPDATE_USUARIO_EMAIL_AUTENTICADO"
            Vetor_Procedure(14) = "PRC_CAD_CEP"
            Vetor_Procedure(15) = "SP_CAD_ITEM_PADRAO_NOTA"
            Vetor_Procedure(16) = "SP_ARCT_CONFIG_NOTA_EMPR_MANUTENCAO_2"
            Vetor_Procedure(17) = "Pesquisa_Produtos"
            Vetor_Procedure(18) = "SP_INSERT_LINK_EMAIL_ENTIDADE"
            Vetor_Procedure(19) = "CAD_ORDEM_DE_SERVICO"
            Vetor_Procedure(20) = "CAD_ORDEM_DE_SERVICO_BUSCA_ORDEM"
            Vetor_Procedure(21) = "CAD_ORDEM_DE_SERVICO_ITENS"
            Vetor_Procedure(22) = "CAD_ORDEM_DE_SERVICO_ITENS_BUSCA_ITEM"
            Vetor_Procedure(23) = "CAD_ORDEM_DE_SERVICO_PARCELAS"
            Vetor_Procedure(24) = "CAD_ORDEM_DE_SERVICO_PARCELAS_BUSCA_PARCELA"
            Vetor_Procedure(25) = "CAD_ORDEM_DE_ENTRADA"
            Vetor_Procedure(26) = "SP_CALCULA_PESO_OTIMO_ROTAS"
            Vetor_Procedure(27) = "SP_DELETA_ROTAS_DESALOCADAS"
            Vetor_Procedure(28) = "SP_LISTA_MOVEL_INTERNET"
            Vetor_Procedure(29) = "SP_TRAZ_IMAGENS_SERVICOJA"
            Vetor_Procedure(30) = "SP_MANUTENCAO_RAMO_ATIVIDADE"
            Vetor_Procedure(31) = "Cadastro_Grupo_Usuario"
            Vetor_Procedure(32) = "SP_Get_Ctas_Bancarias_Parceiro"
            Vetor_Procedure(33) = "SP_ALTERAR_ITENS_TICKET_BANCO"
            Vetor_Procedure(34) = "SP_RETORNA_CORREIO"
            Vetor_Procedure(35) = "SP_JOGA_PRODUTOS_PARA_MOVEIS"
            Vetor_Procedure(36) = "SP_TESTE_DESCONTROLADOR"
            Vetor_Procedure(37) = "SP_ACERTA_TABELAS_X_CORREIO"
            Vetor_Procedure(38) = "SP_GERA_ITENS_AMARRACAO"
            Vetor_Procedure(39) = "SP_VERIFICA_ORDENS_CRIADAS_COMO_INVESTIGACAO"
            Vetor_Procedure(40) = "SP_PRAZO_TIPO_ENTREGA"
            Vetor_Procedure(41) = "SP_CORRIGE_PESO_PREVISAO"
            Vetor_Procedure(42) = "SP_CAD_ARCT_X_CORREIO"
            Vetor_Procedure(43) = "SP_CORRIGE_PESO_PREVISAO"
            Vetor_Procedure(44) = "SP_ARCT_ADICIONAL_VALOR_NOTA_X_CORREIO"
            Vetor_Procedure(45) = "SP_TIPO_ENTREGA"
            Vetor_Procedure(46) = "SP_CAD_CARGA_MOVEL_PRV"
            Vetor_Procedure(47) = "SP_GET_VALOR_ICMS"
            Vetor_Procedure(48) = "SP_TICKET_BANCO_ATUALIZA_COBRANCA"
            Vetor_Procedure(49) = "SP_TICKET_BANCO_ATUALIZA_IOF"
            Vetor_Procedure(50) = "SP_VALORES_TABELAS_X_CORREIO"
            Vetor_Procedure(51) = "sp_IMPORTA_BASE_PARA_TABELAS"
            Vetor_Procedure(52) = "SP_ACERRTA_MERCADORIA"
            Vetor_Procedure(53) = "SP_INSERT_USUARIO_PARA_EMPRESA"
            Vetor_Procedure(54) = "SP_CARREGA_LISTA_NOTAS"
            Vetor_Procedure(55) = "SPP_TICKET_BANCO_ATUALIZA_TAXA_BOLETO"
            Vetor_Procedure(56) = "SP_CAD_ORDEM_ENTR_ENVIO_EMAIL_BASE"
            Vetor_Procedure(57) = "SP_CARREGA_PRIORIDADE_RAMO_ATIVIDADE"
            Vetor_Procedure(58) = "SP_Modulos_Usuario_Empresa"
            Vetor_Procedure(59) = "SP_GET_ENTIDADE"
            Vetor_Procedure(60) = "SP_TICKET_BANCO_CALCULO_IOF"
            Vetor_Procedure(61) = "SP_GET_LINK_EMAIL_TIPO_ENTIDADE"
            Vetor_Procedure(62) = "SP_INSERT_LINK_EMAIL_ORDEM_ENT"
            Vetor_Procedure(63) = "Cria_Vincula_Ticket_Computador"
            Vetor_Procedure(64) = "SP_TRAZ_MANUTENCAOES_TOP_2006_MONITOR"
            Vetor_Procedure(65) = "SP_TRAZ_MANUTENCAOES_TOP_DIST_2006_MONITOR"
            Vetor_Procedure(66) = "SP_TRAZ_MANUTENCAOES_TOP_DET_2006_MONITOR"
            Vetor_Procedure(67) = "SP_ACERTA_TABELAS_X_CORREIO_FILIAIS_EMPR_PREV"
            Vetor_Procedure(68) = "SP_MANIFESTO_VALORES_FRETE"
            Vetor_Procedure(69) = "SP_TRAZ_VIAGENS_PREV_VS_EXEC"
            Vetor_Procedure(70) = "SP_TRAZ_VIAGENS_PREV_VS_EXEC_2"
            Vetor_Procedure(71) = "SP_TRAZ_OCORRENCIAS_X_CLIENTE"
            Vetor_Procedure(72) = "SP_TRAZ_OCORRENCIAS_X_CLIENTE_detalhado"
            Vetor_Procedure(73) = "SP_TRAZ_NOTAS_X_VIAGEM"
            Vetor_Procedure(74) = "SP_BUSCA_DDD_ESTADO"
            Vetor_Procedure(75) = "sp_grava_telefones_clientes"
            Vetor_Procedure(76) = "sp_get_telefones_clientes"
            Vetor_Procedure(77) = "sp_edita_telefone_cliente"
            Vetor_Procedure(78) = "sp_deleta_telefone_cliente"
            Vetor_Procedure(79) = "SP_INSERT_BAIRRO_CLIENTE"
            Vetor_Procedure(80) = "SP_DEL_BAIRRO_CLIENTE"
            Vetor_Procedure(81) = "SPG_SESSAO_EMPREGADO"
            Vetor_Procedure(82) = "SP_TRAZ_CIDADES_METROPOLE_NCIAS"
            Vetor_Procedure(83) = "SP_RELATORIO_FORMAS_PAGAMENTO_PCKG"
            Vetor_Procedure(84) = "SP_RELATORIO_FORMAS_PAGAMENTO_PCKG_HTML"
            Vetor_Procedure(85) = "SP_RELATORIO_FORMAS_PAGAMENTO_PCKG_SUS"
            Vetor_Procedure(86) = "SP_RELATORIO_FORMAS_PAGAMENTO_PCKG_HTML_SUS"
            Vetor_Procedure(87) = "SP_TRAZ_HISTORICO_CLIENTE_RISK_M"
            Vetor_Procedure(88) = "SP_CADASTRA_BONUS"
            Vetor_Procedure(89) = "SP_TRAZ_QTD_CLIENTE_RISK_M"
            Vetor_Procedure(90) = "SP_IMPORTAR_OCORRENCIAS_CURITIBA"
            Vetor_Procedure(91) = "SPG_SESSAO_BONUS"
            Vetor_Procedure(92) = "SP_LIBERA_VERIFICADOS_SESSION"
            Vetor_Procedure(93) = "SP_INSERT_PROCEDIMENTO_MANUTENCAO_FICHA"
            Vetor_Procedure(94) = "SP_TRAZ_RELATORIO_VIAGENS_ENTRE_DATAS"
            Vetor_Procedure(95) = "SP_CAD_SRVC_JA"
            Vetor_Procedure(96) = "SP_ACERTA_BUSCA_NULL_X_CORREIO"
            Vetor_Procedure(97) = "SP_DESCONTROLA_ESTOQUE"
            Vetor_Procedure(98) = "SP_GET_COBRANCA_TICKET_BANCO"
            Vetor_Procedure(99) = "SP_IMPORTA_NOTAS_PARA_CLIENTES"
            Vetor_Procedure(100) = "SP_TRAZ_VIAGEM_PELO_AGREGADO_2"
            Vetor_Procedure(101) = "SP_VINCULA_AGREGADO_VIAGEM"
            Vetor_Procedure(102) = "SP_VINCULA_FOTO_AGREGADO"

            ' Index 0 now holds SP_CAD_USR, so this test passes and Atualiza_Procedures runs
            ' whenever the fill completes.
            If Vetor_Procedure(0) <> "Tabela_Base.csv" Then
                Call Atualiza_Procedures()
            End If
        Catch oErr As Exception
            ' Trata_Erros receives the exception message and the current method's name joined by
            ' "|".
            Call Trata_Erros(oErr.Message & "|" & System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub

#End Region

#Region "Views"
    ''' <summary>
    ''' Counts the pending view rows and loads each row's path and DESCRIPTOGRAFADO value into
    ''' Vetor_View_Cryptografa. It sizes Vetor_View_Full_Text from the paths that contain secu_crip,
    ''' then calls Atualiza_Views.
    ''' </summary>
    Private Sub Carrega_Vetor_Alteracoes_Views_Cryptografadas()
        ' Declared outside the Try so the Catch can close the recordset if a query fails partway
        ' through.
        Dim Rst_Busca_Recordset As ADODB.Recordset = Nothing
        Try
            'Segundo Ponto - Verificação e busca de views;
            Conectar_Remoto()

            ' Same empty-list marker as for procedures: if no pending view is counted, Atualiza_Views
            ' is skipped.
            ReDim Vetor_View_Cryptografa(0)
            Vetor_View_Cryptografa(0) = "Tabela_Base.csv"
            lbl_Informacao.Text = "Buscando Views..."
            st_Status.Text = "Buscando Views..."
            Application.DoEvents()

            Dim Sql As String
            Rst_Busca_Recordset = New Recordset
            Sql = ""
            With Rst_Busca_Recordset
                .ActiveConnection = CnBanco_Limpa
                ' A client-side cursor makes ADO fetch the whole result, so RecordCount gives the
                ' real row count that the count check and the paging loop both depend on.
                .CursorLocation = CursorLocationEnum.adUseClient


                bar_Progresso.Value = 0
                ' Until the count is known, the bar maximum is the length of the one-slot marker
                ' array, which is 1.
                bar_Progresso.Maximum = Vetor_View_Cryptografa.Length
                Cursor.Current = Cursors.WaitCursor
                If Rst_Busca_Recordset.State = 1 Then Rst_Busca_Recordset.Close()
                Sql = "SELECT " & _
                                "COUNT(*) AS CAMINHO_ARQUIVO " & _
                            "FROM " & _
                                "FALTANTE_EXTERNO_GERAL " & _
                            "WHERE " & _
                                "TIPO_REGISTRO = 'View' " & _
                                "AND CHECK_SUM_FEITO_PASTA = 0 " & _
                                "AND CHECK_SUM_FEITO_BASE = 1"
                ' The arguments are cursor type 2 (dynamic) and lock type 1 (read-only); with a
                ' client-side cursor, ADO supplies a static read-only snapshot.
                .Open(Sql, , 2, 1)
                Sql = String.Empty
                Cursor.Current = Cursors.Default
                ' A COUNT(*) without grouping returns one row, so the value check is what decides
                ' whether any work is done.
                If Rst_Busca_Recordset.RecordCount > 0 AndAlso Rst_Busca_Recordset.Fields("CAMINHO_ARQUIVO").Value > 0 Then
                    ' CAMINHO_ARQUIVO holds the count of pending view rows, the same rows the pages
                    ' below read, e.g. 120 gives 121 slots and a bar maximum of 121.
                    ReDim Vetor_View_Cryptografa(Rst_Busca_Recordset.Fields("CAMINHO_ARQUIVO").Value)
                    bar_Progresso.Value = 0
                    ' One bar step is taken per loaded row, so with 120 rows the bar ends at 120
                    ' of 121.
                    bar_Progresso.Maximum = Rst_Busca_Recordset.Fields("CAMINHO_ARQUIVO").Value + 1

                    Dim Contador_Views_Cryptografa As Long
                    Dim Descriptografado As String
                    Dim Total_Views_Base As Long
                    Dim Total_Views_Cryptografadas As Long
                    Dim Total_Views_Nao_Cryptografadas As Long
                    Dim Total_View_Full_Text As Long

                    ' Starts at -1 so that after n matching paths, the ReDim below gives n slots,
                    ' indices 0 to n-1. With no match, ReDim to -1 gives an empty array.
                    Total_View_Full_Text = -1
                    Descriptografado = ""
                    Contador_Views_Cryptografa = 0
                    Total_Views_Base = Rst_Busca_Recordset.Fields("CAMINHO_ARQUIVO").Value
                    Total_Views_Cryptografadas = 0
                    ' Serves as the LIMIT of each page. It starts at 50 and grows by one per
                    ' loaded row, while Total_Views_Cryptografadas is the OFFSET and equals the
                    ' number of rows read so far.
                    Total_Views_Nao_Cryptografadas = 50

                    ' The first pass tests the one-row count result; each later pass tests the
                    ' page just read, so the loop ends once a page comes back empty. With 120
                    ' rows, the pages are limit 50 offset 0 (50 rows), then limit 100 offset 50
                    ' (70 rows), then limit 170 offset 120 (no rows).
                    While Rst_Busca_Recordset.RecordCount > 0
                        ' Closes the previous page, or the count result on the first pass, because
                        ' an open recordset cannot run a new query.
                        If Rst_Busca_Recordset.State = 1 Then Rst_Busca_Recordset.Close()
                        Sql = "SELECT " & _
                                            "CAMINHO_ARQUIVO, " & _
                                            "DESCRIPTOGRAFADO " & _
                                        "FROM " & _
                                            "FALTANTE_EXTERNO_GERAL " & _
                                        "WHERE " & _
                                            "TIPO_REGISTRO = 'View' " & _
                                            "AND CHECK_SUM_FEITO_PASTA = 0 " & _
                                            "AND CHECK_SUM_FEITO_BASE = 1 " & _
                                        "limit " & Total_Views_Nao_Cryptografadas & " offset " & Total_Views_Cryptografadas
                        .Open(Sql, , 2, 1)
                        Sql = String.Empty
                        If Rst_Busca_Recordset.RecordCount > 0 Then

                            While Not .EOF
                                ' The counter is zero-based, so one is added for display, showing
                                ' 1 / 120 on the first row.
                                lbl_Informacao.Text = "Carregando Views cryptografadas " & Contador_Views_Cryptografa + 1 & " / " & Total_Views_Base & "..."
                                st_Status.Text = "Cryptografando View..."
                                Application.DoEvents()
                                Descriptografado = Rst_Busca_Recordset.Fields("CAMINHO_ARQUIVO").Value
                                ' Each entry starts with "|", so splitting it on "|" gives an
                                ' empty first element, then the path, then the DESCRIPTOGRAFADO
                                ' value.
                                Vetor_View_Cryptografa(Contador_Views_Cryptografa) = "|" & Descriptografado & "|" & Rst_Busca_Recordset.Fields("DESCRIPTOGRAFADO").Value
                                bar_Progresso.Value += 1
                                Application.DoEvents()
                                ' Rows fill the slots in read order, so with matching totals the
                                ' last row lands at index count-1 and the extra slot from the
                                ' ReDim stays empty.
                                Contador_Views_Cryptografa += 1
                                Total_Views_Nao_Cryptografadas += 1
                                Total_Views_Cryptografadas += 1

                                ' Only the number of paths containing secu_crip is kept. It sizes
                                ' Vetor_View_Full_Text, but nothing is stored in that array here.
                                If Descriptografado.IndexOf("secu_crip") >= 0 Then
                                    Total_View_Full_Text += 1
                                End If
                                .MoveNext()
                            End While

                        End If
                    End While
                    ' With 3 matching paths, Total_View_Full_Text is -1+3=2, giving indices 0 to
                    ' 2.
                    ReDim Vetor_View_Full_Text(Total_View_Full_Text)
                End If

                ' Closes the final empty page, or the count result when the count was zero, before
                ' the recordset is released.
                If .State = 1 Then
                    .Close()
                End If
                Rst_Busca_Recordset = Nothing
            End With


            ' The ReDim after a nonzero count clears the marker, so Atualiza_Views runs only when
            ' pending view rows were counted.
            If Vetor_View_Cryptografa(0) <> "Tabela_Base.csv" Then
                Call Atualiza_Views()
            End If
        Catch oErr As Exception
            ' Closes the recordset if it is still open, so an error in the middle of the paging
            ' does not leave it open before the error is reported.
            If Rst_Busca_Recordset IsNot Nothing AndAlso Rst_Busca_Recordset.State = 1 Then Rst_Busca_Recordset.Close()
            Call Trata_Erros(oErr.Message & "|" & System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub

#End Region


End Class
