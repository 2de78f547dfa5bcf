' Searches NF-e documents for the grid and generates their distribution files. Localizar validates
' branch and period, empties the current user's rows in TMP_NFE_DISTRIBUICAO and refills them with
' two INSERT…SELECT statements, one for sales notes and one for other notes. It then calls
' Carrega_Grid, which binds the user's rows through Bs_Pesquisa to both the grid and the
' navigator. GerarXmlPdf works from one grid row: it sets Variaveis.frm_Chamou before the
' distribution routines, can build the DANFE report and copy its PDF under the key's name, and
' records the entry code in listaLancamentos. Rows are kept apart per user by CD_USUARIO, so each
' search replaces only that user's previous one.
Imports System.IO
Imports System.Reflection

Partial Public Class frm_NFe_Gerenciamento
    Inherits Form

    ''' <summary>
    ''' Pesquisa: refaz as linhas do usuário em TMP_NFE_DISTRIBUICAO com as NF-e (com chave) da
    ''' filial e do período, nas origens escolhidas (saídas: notas de venda e outras notas de
    ''' saída; entradas: outras notas de entrada), com os filtros de entidade, transportador e
    ''' faixa de documentos, e mostra o resultado.
    ''' </summary>
    Private Sub Localizar()
        Try
            ' IsDate only checks that the text parses. A final date before the initial one passes
            ' here and then simply matches nothing in the BETWEEN filter.
            If Not IsNumeric(txt_Filial.Text) OrElse Not IsDate(txt_DtInicial.Text) OrElse Not IsDate(txt_DtFinal.Text) Then
                MsgBox("Informe a Filial e o Período.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' The loading indicator opened here is closed both on success and in the Catch, so an
            ' error does not leave it on screen.
            Procedures.Loading_Inicia(False)
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Notas Fiscais."
            ' DoEvents lets the status bar repaint before the blocking statements run on the UI
            ' thread.
            Application.DoEvents()

            ' Clearing first keeps rows of an earlier search from mixing with this one. Only the
            ' current user's rows are deleted, so other users' rows in the same table remain.
            Executar_Consulta("DELETE FROM DBO.TMP_NFE_DISTRIBUICAO WHERE CD_USUARIO = ?", CLng(Codigo_Usuario))

            Dim Dt_Inicial As Date = CDate(txt_DtInicial.Text)
            ' The final date is pushed to the last second of that day so BETWEEN includes notes
            ' issued at any hour on it; e.g. 31/01 00:00:00 + 1 day - 1 second = 31/01 23:59:59.
            Dim Dt_Final As Date = CDate(txt_DtFinal.Text).AddDays(1).AddSeconds(-1)
            ' Zero means no filter. The SQL tests '? = 0 OR column = ?', so each optional filter
            ' value is passed twice: once for the test and once for the comparison.
            Dim Cd_Entidade As Long = If(IsNumeric(txt_Entidade.Text), CLng(txt_Entidade.Text), 0)
            Dim Cd_Transportador As Long = If(IsNumeric(txt_Transportador.Text), CLng(txt_Transportador.Text), 0)
            Dim Nr_Inicial As Long = If(IsNumeric(txt_NrDocumento_Inicial.Text), CLng(txt_NrDocumento_Inicial.Text), 0)
            ' With no numbers typed, the range is 0 to Long.MaxValue, which keeps every document
            ' number.
            Dim Nr_Final As Long = If(IsNumeric(txt_NrDocumento_Final.Text), CLng(txt_NrDocumento_Final.Text), Long.MaxValue)

            ' Both INSERTs fill this column list, so each SELECT must return its values in this
            ' order and count.
            Const Colunas As String = "(CD_USUARIO, X_GERAR, CD_LANCAMENTO, CD_FILIAL, NR_DOCUMENTO, DS_ORIGEM, DT_EMISSAO, CD_ENTIDADE, DS_ENTIDADE, " &
                                      "CD_STATUS_NFE_RETORNO, DS_STATUS_NFE_RETORNO, NR_CHAVE_NFE, VL_TOTAL, IM_XML, NR_RECIBO_NFE) "
            ' Parameters of this shared clause, in order: branch, start date, end date, first
            ' number, last number, then the carrier twice. Notes without a key are excluded.
            Const Filtros As String = "WHERE V.NR_CHAVE_NFE IS NOT NULL AND V.CD_FILIAL = ? AND V.DT_EMISSAO BETWEEN ? AND ? " &
                                      "AND V.NR_DOCUMENTO BETWEEN ? AND ? AND (? = 0 OR V.CD_TRANSPORTADOR = ?) "

            ' Notas de venda: sempre saídas.
            If Not x_Gerar_Entradas.Checked Then
                ' Sales rows get origin 'NFV', the customer as entity, and X_GERAR 0, so nothing
                ' starts out marked. The other-notes insert after this block always runs ('NFO').
                ' Its last two parameters work as follows: with x_Todos checked, 0 disables the
                ' operation filter; otherwise the document type's operation must be 1 when entries
                ' are chosen, or 2 when they are not.
                Executar_Consulta("INSERT INTO DBO.TMP_NFE_DISTRIBUICAO " & Colunas &
                                  "SELECT ?, 0, V.CD_LANCAMENTO, V.CD_FILIAL, V.NR_DOCUMENTO, 'NFV', V.DT_EMISSAO, V.CD_CLIENTE, V.DS_CLIENTE, " &
                                  "V.CD_STATUS_NFE_RETORNO, V.DS_STATUS_NFE_RETORNO, V.NR_CHAVE_NFE, V.VL_TOTAL, T.IM_XML, V.NR_RECIBO_NFE " &
                                  "FROM DBO.SEL_NOTAS_FATURAMENTO V INNER JOIN DBO.TBL_NOTAS_FATURAMENTO T ON T.CD_LANCAMENTO = V.CD_LANCAMENTO " &
                                  Filtros & "AND (? = 0 OR V.CD_CLIENTE = ?)",
                                  CLng(Codigo_Usuario), CLng(txt_Filial.Text), Dt_Inicial, Dt_Final, Nr_Inicial, Nr_Final,
                                  Cd_Transportador, Cd_Transportador, Cd_Entidade, Cd_Entidade)
            End If

            ' Outras notas: pela operação do tipo de documento (1 entrada, 2 saída).
            Executar_Consulta("INSERT INTO DBO.TMP_NFE_DISTRIBUICAO " & Colunas &
                              "SELECT ?, 0, V.CD_NOTA, V.CD_FILIAL, V.NR_DOCUMENTO, 'NFO', V.DT_EMISSAO, V.CD_ENTIDADE, V.DS_ENTIDADE, " &
                              "V.CD_STATUS_NFE_RETORNO, V.DS_STATUS_NFE_RETORNO, V.NR_CHAVE_NFE, V.VL_TOTAL, T.IM_XML, V.NR_RECIBO_NFE " &
                              "FROM DBO.SEL_NOTAS_EMITIDAS V INNER JOIN DBO.TBL_NOTAS_EMITIDAS T ON T.CD_NOTA = V.CD_NOTA " &
                              "INNER JOIN DBO.TBL_TIPO_DOCUMENTOS D ON D.CD_TIPODOCUMENTO = T.CD_TIPODOCUMENTO " &
                              Filtros & "AND (? = 0 OR V.CD_ENTIDADE = ?) AND (? = 0 OR D.CD_OPERACAO = ?)",
                              CLng(Codigo_Usuario), CLng(txt_Filial.Text), Dt_Inicial, Dt_Final, Nr_Inicial, Nr_Final,
                              Cd_Transportador, Cd_Transportador, Cd_Entidade, Cd_Entidade,
                              If(x_Todos.Checked, 0L, 1L), If(x_Gerar_Entradas.Checked, 1L, 2L))

            ' All rows just inserted are shown, not only marked ones. An empty grid afterwards
            ' triggers the no-records message.
            Carrega_Grid(False)

            Procedures.Loading_Fim(False)
            frm_Principal.st_Status.Text = "Pronto."

            ' The message comes after Loading_Fim, so the indicator is already gone when it
            ' appears.
            If dgv_Pesquisa.RowCount = 0 Then MsgBox("Nenhum Registro Localizado.", MsgBoxStyle.Information, My.Application.Info.Title)
        Catch ex As Exception
            Procedures.Loading_Fim(False)
            Call Procedures.Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + MethodBase.GetCurrentMethod.Name, Me.Name, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Mostra as linhas do usuário em TMP_NFE_DISTRIBUICAO; somenteMarcadas deixa só as marcadas
    ''' para gerar (X_GERAR).
    ''' </summary>
    Private Sub Carrega_Grid(ByVal somenteMarcadas As Boolean)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Carregando Dados."
            Application.DoEvents()

            ' A new DataSet per load means the bound table holds only this query's rows.
            Ds_Pesquisa = New DataSet
            ' The user code is concatenated as a Long, so only digits reach the SQL text. Ordering
            ' by origin and then number lists 'NFO' rows before 'NFV' rows. IM_XML is not loaded
            ' into the grid.
            Set_Data_Pesquisa("SELECT CD_ID, X_GERAR, CD_LANCAMENTO, CD_FILIAL, NR_DOCUMENTO, DS_ORIGEM, DT_EMISSAO, CD_ENTIDADE, DS_ENTIDADE, " &
                              "CD_STATUS_NFE_RETORNO, DS_STATUS_NFE_RETORNO, NR_CHAVE_NFE, VL_TOTAL, NR_RECIBO_NFE " &
                              "FROM DBO.TMP_NFE_DISTRIBUICAO WHERE CD_USUARIO = " & CLng(Codigo_Usuario) &
                              If(somenteMarcadas, " AND X_GERAR = 1", "") & " ORDER BY DS_ORIGEM, NR_DOCUMENTO",
                              Ds_Pesquisa, "TMP_NFE_DISTRIBUICAO")

            ' Grid and navigator share Bs_Pesquisa, so the navigator's position is the grid's
            ' current row.
            Bs_Pesquisa.DataSource = Ds_Pesquisa.Tables("TMP_NFE_DISTRIBUICAO")
            dgv_Pesquisa.DataSource = Bs_Pesquisa
            nav_Bar.BindingSource = Bs_Pesquisa

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + MethodBase.GetCurrentMethod.Name, Me.Name, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Gera na pasta NFe\Distribuicao o XML de distribuição da linha (e o de cancelamento, quando
    ''' cancelada) e, com gerarPdf, a DANFE em Arquivos\&lt;chave&gt;.pdf. A linha precisa ser a atual
    ''' da grade, que é a que as rotinas de distribuição leem.
    ''' </summary>
    Private Sub GerarXmlPdf(ByVal linha As DataGridViewRow, ByVal gerarPdf As Boolean, ByVal codigoCliente As Integer)
        Try
            ' Origin 'NFV' selects the sales-note path for the caller tag and the DANFE data
            ' builder. Any other origin takes the other-notes path.
            Dim X_Venda As Boolean = CStr(linha.Cells("DS_ORIGEM").Value) = "NFV"
            ' CInt throws for a code outside the Integer range; the Catch then reports it.
            Dim Cd_Lancamento As Integer = CInt(linha.Cells("CD_LANCAMENTO").Value)
            Dim Nr_Chave As String = CStr(linha.Cells("NR_CHAVE_NFE").Value)

            frm_Principal.st_Status.Text = "Aguarde... Gerando Arquivos da NF-e " & CStr(linha.Cells("NR_DOCUMENTO").Value) & "."
            Application.DoEvents()

            ' The tag is the form name plus '_Faturamento' or '_Outras', e.g.
            ' frm_NFe_Gerenciamento_Faturamento for an 'NFV' row. It is set before the
            ' distribution routines run.
            Variaveis.frm_Chamou = Me.Name & If(X_Venda, "_Faturamento", "_Outras")
            Gera_XML_Distribuicao(False)
            ' Only the statuses 101 and 135 also produce the cancellation distribution file.
            If Val(linha.Cells("CD_STATUS_NFE_RETORNO").Value) = 101 OrElse Val(linha.Cells("CD_STATUS_NFE_RETORNO").Value) = 135 Then
                Gera_XML_Cancelamento_Distribuicao(False)
            End If

            If gerarPdf Then
                If X_Venda Then
                    ' Other notes pass the code as a string to their builder.
                    GerarDadosDanfe(Cd_Lancamento)
                Else
                    GerarDadosDanfeOutrasNotas(CStr(Cd_Lancamento))
                End If

                ' The report formula limits TMP_NFE_DANFE to this entry and this user, so other
                ' rows in that table are not printed.
                Variaveis.Ds_Formula_Relatorio = "({TMP_NFE_DANFE.CD_LANCAMENTO} = " & Cd_Lancamento & ") And ({TMP_NFE_DANFE.CD_USUARIO} = " & Codigo_Usuario & ")"
                Centra_Relatorio("rel_DanfeRetrato_Agrupada.lay", "Danfe - Documento Auxiliar de Venda.", "Documento Auxiliar de Venda",
                                 New Opcoes_Relatorio(False, False, False, True, False), "", Cd_Lancamento)

                ' The report's output is the session-named file under RelatoriosPDF. It is copied
                ' to Arquivos\<key>.pdf, overwriting any earlier copy. If no PDF exists, nothing
                ' is copied and no error is raised.
                Dim Pdf As String = My.Application.Info.DirectoryPath & "\RelatoriosPDF\Relatorio_" & Variaveis.Sessao_ID & ".pdf"
                If File.Exists(Pdf) Then
                    Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\Arquivos")
                    File.Copy(Pdf, My.Application.Info.DirectoryPath & "\Arquivos\" & Nr_Chave & ".pdf", True)
                End If
            End If

            ' As notas do cliente vão para a lista que a tela de e-mail usa nas carteiras.
            If codigoCliente > 0 AndAlso Not listaLancamentos.Contains(Cd_Lancamento) Then
                ' The Contains check keeps each entry code once, even when the same row is
                ' generated again.
                listaLancamentos.Add(Cd_Lancamento)
            End If
        Catch ex As Exception
            ' Errors are reported and swallowed, so the method always returns normally to its
            ' caller.
            Call Procedures.Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
