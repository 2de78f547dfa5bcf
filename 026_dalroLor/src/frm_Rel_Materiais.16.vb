' Builds the fracionamento report for a date range and optional filters, and sends the print key
' to the report routine picked in the form's combo boxes. Fracionamento passes invalid dates to
' Provider_Erro with the main form's ErrorProvider and assembles one WHERE clause from the filter
' fields. It then clears the current user's rows in TMP_FRACIONAMENTO, refills them from the entry
' and exit views with that same clause, and calls Relatorio only when rows were written. The
' KeyDown handler closes the form on the exit key, and on the print key it picks a routine by
' cmb_Relatorio and, for some choices, by cmb_Layout. Codigo_Usuario ties the delete, both inserts
' and the row count to the same user's rows.
Partial Public Class frm_Rel_Materiais
    Inherits System.Windows.Forms.Form

#Region "Relatorio Fracionamento"
    ''' <summary>
    ''' Reached from the print key when cmb_Relatorio reads "Fracionamento". All three date checks
    ''' run before Verifica_ErrorProvider, so every bad field is marked in one pass instead of
    ''' stopping at the first.
    ''' </summary>
    Private Sub Fracionamento()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Definindo Filtros."
            Application.DoEvents()
            If Not IsDate(txt_DtInicial.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Informe a Data Inicial.", ErrorIconAlignment.MiddleLeft)
            End If
            If Not IsDate(txt_DtFinal.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "Informe a Data Final.", ErrorIconAlignment.MiddleLeft)
            End If
            ' The order check sits inside the IsDate test because CDate would throw on unparseable
            ' text. Example: an initial date of 10/05 and a final date of 01/05 marks the initial
            ' field.
            If IsDate(txt_DtInicial.Text) And IsDate(txt_DtFinal.Text) Then
                If CDate(txt_DtFinal.Text) < CDate(txt_DtInicial.Text) Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Data Final inferior a Data Inicial.", ErrorIconAlignment.MiddleLeft)
                End If
            End If
            ' When this returns True the method warns, calls Seta_Foco_Erro and leaves before any
            ' table is touched, so the user's previous temp rows stay as they were.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation + vbOKOnly, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' Paired with Loading_Fim after both inserts.
            Call Loading_Inicia(False)
            ' CD_FRACIONAMENTO > 0 seeds the clause so that every later filter can start with AND.
            Dim SQl As String = "(CD_FRACIONAMENTO > 0)"
            ' Dates are formatted yyyy-MM-dd and converted with style 102, so the text sent to SQL
            ' Server does not depend on the client locale. BETWEEN includes both ends; if
            ' DT_LANCAMENTO carries a time of day, rows after midnight on the final date fall
            ' outside.
            SQl = SQl & " AND (DT_LANCAMENTO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"
            ' Blank text splits into a single empty part, which IsNumeric rejects, so an empty
            ' company field adds no filter. Example: "1;3" gives (CD_EMPRESA = 1 OR CD_EMPRESA =
            ' 3).
            If Array.TrueForAll(ed_Empresa.Text.Split(";"c), Function(s As String) IsNumeric(s)) Then
                ' The company filter is added only when every ';'-separated part passes IsNumeric. A ';' in the
                ' text is turned into OR alternatives.
                SQl = SQl & " AND (CD_EMPRESA = " & Replace(ed_Empresa.Text, ";", " OR CD_EMPRESA = ") & ")"
            End If
            ' Same rule as for company: "2;5" becomes (CD_FILIAL = 2 OR CD_FILIAL = 5), and one
            ' non-numeric part drops the whole branch filter.
            If Array.TrueForAll(ed_Filial.Text.Split(";"c), Function(s As String) IsNumeric(s)) Then
                SQl = SQl & " AND (CD_FILIAL = " & Replace(ed_Filial.Text, ";", " OR CD_FILIAL = ") & ")"
            End If
            ' Text filters are quoted, so single quotes are doubled first, and then each ';'
            ' closes one literal and opens an OR. Example: "A1;B2" gives (CD_FUNCIONARIO = 'A1' OR
            ' CD_FUNCIONARIO = 'B2'). Trim only decides whether to filter; the untrimmed text goes
            ' into the clause.
            If Trim(txt_Entidade.Text) <> "" Then
                SQl = SQl & " AND (CD_FUNCIONARIO = '" & Replace(Replace(txt_Entidade.Text, "'", "''"), ";", "' OR CD_FUNCIONARIO = '") & "')"
            End If
            If Trim(txt_SubGrupo.Text) <> "" Then
                SQl = SQl & " AND (CD_SUBGRUPO = '" & Replace(Replace(txt_SubGrupo.Text, "'", "''"), ";", "' OR CD_SUBGRUPO = '") & "')"
            End If
            If Trim(txt_Grupo.Text) <> "" Then
                SQl = SQl & " AND (CD_GRUPO = '" & Replace(Replace(txt_Grupo.Text, "'", "''"), ";", "' OR CD_GRUPO = '") & "')"
            End If
            If Trim(txt_Marca.Text) <> "" Then
                SQl = SQl & " AND (CD_MARCA = '" & Replace(Replace(txt_Marca.Text, "'", "''"), ";", "' OR CD_MARCA = '") & "')"
            End If
            ' The KeyDown handler has already cleared txt_Produto when it was neither numeric nor
            ' ';'-separated, so free text never reaches this filter.
            If Trim(txt_Produto.Text) <> "" Then
                SQl = SQl & " AND (CD_MATERIAL = '" & Replace(Replace(txt_Produto.Text, "'", "''"), ";", "' OR CD_MATERIAL = '") & "')"
            End If
            If Trim(txt_Status.Text) <> "" Then
                SQl = SQl & " AND (CD_STATUS = '" & Replace(Replace(txt_Status.Text, "'", "''"), ";", "' OR CD_STATUS = '") & "')"
            End If
            If Trim(txt_CodIdentificacao.Text) <> "" Then
                SQl = SQl & " AND (CD_IDENTIFICACAO = '" & Replace(Replace(txt_CodIdentificacao.Text, "'", "''"), ";", "' OR CD_IDENTIFICACAO = '") & "')"
            End If
            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()
            ' Deleting only this user's rows leaves other users' report data in the shared table.
            ' It must come before the inserts, or rows from earlier runs would be reported again.
            CnBanco.Execute("DELETE FROM DBO.TMP_FRACIONAMENTO WHERE (CD_USUARIO = " & Codigo_Usuario & ")")
            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Produtos - Entrada."
            Application.DoEvents()
            ' Each copied row is tagged with Codigo_Usuario as the first selected value. Entry
            ' rows put NR_QUANTIDADE into NR_QUANTIDADE_ENTRADA, and the next insert puts it into
            ' NR_QUANTIDADE_SAIDA, so each temp row fills only one of the two quantity columns.
            CnBanco.Execute("INSERT INTO dbo.TMP_FRACIONAMENTO(CD_USUARIO,         CD_FRACIONAMENTO, CD_FUNCIONARIO, CD_FILIAL, CD_EMPRESA, DT_LANCAMENTO, CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE_ENTRADA, VL_CUSTO_UNITARIO, VL_CUSTO_TOTAL, CD_LOTE) " & _
                                                          "SELECT					       " & Codigo_Usuario & ", CD_FRACIONAMENTO, CD_FUNCIONARIO, CD_FILIAL, CD_EMPRESA, DT_LANCAMENTO, CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE,         VL_CUSTO_UNITARIO, VL_CUSTO_TOTAL, CD_LOTE FROM DBO.SRE_REL_FRACIONAMENTO_ENTRADA WHERE (" & SQl & ")")
            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Produtos - Saída."
            Application.DoEvents()
            CnBanco.Execute("INSERT INTO dbo.TMP_FRACIONAMENTO(CD_USUARIO,         CD_FRACIONAMENTO, CD_FUNCIONARIO, CD_FILIAL, CD_EMPRESA, DT_LANCAMENTO, CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE_SAIDA, VL_CUSTO_UNITARIO, VL_CUSTO_TOTAL, CD_LOTE) " & _
                                                          "SELECT					       " & Codigo_Usuario & ", CD_FRACIONAMENTO, CD_FUNCIONARIO, CD_FILIAL, CD_EMPRESA, DT_LANCAMENTO, CD_MATERIAL, DS_MATERIAL, DS_UNIDADE, NR_QUANTIDADE,       VL_CUSTO_UNITARIO, VL_CUSTO_TOTAL, CD_LOTE FROM DBO.SRE_REL_FRACIONAMENTO_SAIDA WHERE (" & SQl & ")")
            SQl = String.Empty
            Call Loading_Fim(False)
            ' When no rows exist for this user, the method exits without calling Relatorio, and
            ' the status bar keeps the text set before the exit insert.
            If Busca_RecordCount("TMP_FRACIONAMENTO", "CD_USUARIO = " & Codigo_Usuario) Then
                Relatorio("")
            Else
                Exit Sub
            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' GetCurrentMethod adds this method's name to the message. The exception is handled
            ' here and does not reach the KeyDown handler.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Both keys act only when Shift is not held. e.Handled is left False, so the key event is not
    ''' marked as consumed.
    ''' </summary>
    Private Sub frm_Rel_Materiais_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()
            ElseIf e.KeyCode = Variaveis.Cd_Imprimir And e.Shift = False Then
                e.Handled = False
                Try
                    ' Runs before any report, so the routines below see a numeric code, a ';' list
                    ' or an empty product field.
                    If Not IsNumeric(txt_Produto.Text) And Not txt_Produto.Text.Contains(";") Then
                        txt_Produto.Text = ""
                    End If
                    Cursor.Current = Cursors.WaitCursor
                    Application.DoEvents()
                    ' Cases match the exact combo text; text with no matching case runs nothing,
                    ' and the cursor is still reset. Several labels share a routine: both
                    ' armamento map choices call ChamarRelatorioMapa, and "Estoque Armamento" goes
                    ' to Estoque_Geral_Minimo_Maximo_Filial.
                    Select Case cmb_Relatorio.Text
                        Case Is = "Estoque Serie Armamento"
                            Call ChamarRelatorioArmamentoSerie()
                        Case Is = "Estoque Armamento Mapa Entrada"
                            Call ChamarRelatorioMapa()
                        Case Is = "Estoque Armamento Mapa Saidas"
                            Call ChamarRelatorioMapa()
                        Case Is = "Promoção"
                            Call Promocao()
                        Case Is = "Estoque Geral"
                            Call Estoque_Geral()
                        Case Is = "Estoque Geral Minimo Maximo"
                            Call Estoque_Geral_Minimo_Maximo_Filial()
                        Case Is = "Estoque Armamento"
                            Call Estoque_Geral_Minimo_Maximo_Filial()
                        Case Is = "Tabela Preço"
                            Call Tabela_Preco()
                        Case Is = "Estoque Movimentação"
                            ' Both almoxarifado layouts use the same kardex routine; any other
                            ' layout falls through to Estoque_Movimentacao_Kardex.
                            Select Case cmb_Layout.Text
                                Case Is = "Almoxarifado"
                                    Call Estoque_Movimentacao_Kardex_Almoxarifado()
                                Case Is = "Almoxarifado - Mod2"
                                    Call Estoque_Movimentacao_Kardex_Almoxarifado()
                                Case Else
                                    Call Estoque_Movimentacao_Kardex()
                            End Select
                        Case Is = "Estoque Sem Movimentação"
                            Call Estoque_Movimentacao_Kardex_Sem_Movimento()
                        Case Is = "Inventário"
                            Call Inventario_Estoque()
                        Case Is = "Cadastros"
                            ' Cadastros has no Case Else, so a layout not listed here prints
                            ' nothing.
                            Select Case cmb_Layout.Text
                                Case Is = "Material"
                                    Call Cadastro()
                                Case Is = "Preços de Venda"
                                    Call Cadastro()
                                Case Is = "Material - Fornecedor"
                                    Call Cadastro()
                                Case Is = "Ficha Técnica"
                                    Call Ficha_Tecnica()
                                Case Is = "Agrotóxico"
                                    Call Agrotoxico()
                                Case Is = "Material - Fornecedor Detalhado"
                                    Call Materiais_Fornecedor_Detalhado()
                                Case Is = "Material - Histórico Preço"
                                    Call Historico_Alteracoes_Markupt()
                                Case Is = "Material - Histórico Vl. Venda"
                                    Call Historico_Alteracoes_Markupt()
                                Case Is = "Material Agregado"
                                    Call Material_Agregado()
                            End Select
                        Case Is = "Controle de Entrega"
                            Call Controle_Entrega()
                        Case Is = "Estoque Livro de Movimentação"
                            Call Estoque_Movimentacao_Kardex()
                        Case Is = "Livro de Movimentação de Produtos - LMP"
                            Call Estoque_Movimentacao_Kardex_TRR()
                        Case Is = "Ordem de Produção"
                            Call Ordem_Producao()
                        Case Is = "Requisições"
                            Call Requisicoes()
                        Case Is = "Fracionamento"
                            Call Fracionamento()
                        Case Is = "Lotes"
                            Call Lotes()
                        Case Is = "Transferências"
                            ' Transferências runs only for the Almoxarifado layout.
                            Select Case cmb_Layout.Text
                                Case Is = "Almoxarifado"
                                    Call Transferencia_Almoxarifado()
                            End Select
                    End Select
                    ' Reached only when the chosen routine returns normally; an exception jumps to
                    ' the inner Catch and skips this reset.
                    Cursor.Current = Cursors.Default
                    Application.DoEvents()
                Catch ex As Exception
                    ' The inner handler keeps a report failure inside the print branch, while the
                    ' outer Catch covers the key tests and the close on exit.
                    Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
                End Try
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Gives the dispatcher a routine for the serial-number report in the same shape as the others
    ''' by calling Get_Estoque_Series directly.
    ''' </summary>
    Private Sub ChamarRelatorioArmamentoSerie()
        Get_Estoque_Series()
    End Sub

End Class
