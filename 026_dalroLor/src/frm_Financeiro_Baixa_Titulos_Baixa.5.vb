' Handles part of settling a financial title, payable (CP) or receivable (CR), on this form. The
' helpers check the row selected on frm_Financeiro_Baixa_Titulos, find withheld-tax configuration
' rows, look up an entity's ledger account, load user permission flags, print a receipt, switch to
' edit mode, cancel edits and remove a linked received cheque. SQL is built from the form's text
' boxes and runs on the shared CnBanco connection through ADODB recordsets opened by
' Procedures.Abrir_RecordSet. Results go into form-level fields such as
' Cd_Conta_Fornecedor_Despesa and the permission flags, which other methods of the form read.
' Caught exceptions are passed to Procedures.Trata_Erros instead of being rethrown.
Imports Mivorio.Empresarial.Entities
Imports CrystalDecisions.Shared
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Utilitarios.BD
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Utilitarios.Negocios
Imports Microsoft.Win32
Partial Public Class frm_Financeiro_Baixa_Titulos_Baixa
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only when the current row of dgv_Contas_APagar has a numeric _CD_ENTRADA_COMPRA
    ''' and a numeric _CD_ORIGEM_DADOS equal to 36. AndAlso keeps the comparison with 36 from
    ''' running on a non-numeric cell. The grid must have a current row, or reading CurrentRow.Cells
    ''' throws.
    ''' </summary>
    Private Function xOrigemGeradaViaImpostoRetidoNfCompra() As Boolean

        If IsNumeric(frm_Financeiro_Baixa_Titulos.dgv_Contas_APagar.CurrentRow.Cells("_CD_ENTRADA_COMPRA").Value) AndAlso IsNumeric(frm_Financeiro_Baixa_Titulos.dgv_Contas_APagar.CurrentRow.Cells("_CD_ORIGEM_DADOS").Value) AndAlso frm_Financeiro_Baixa_Titulos.dgv_Contas_APagar.CurrentRow.Cells("_CD_ORIGEM_DADOS").Value = 36 Then

            Return True
        Else

            Return False
        End If

    End Function
    ''' <summary>
    ''' Returns, as a string, the row index in Ds_Configuracao_Imposto_Retido of the first row whose
    ''' NR_TIPO_IMPOSTO_RETIDO text equals Ds_Imposto and whose CD_CONTA_CONTABIL_BAIXA is numeric.
    ''' If there is no table, no rows or no match, it returns an empty string. Example: Ds_Imposto
    ''' "3", row 0 has type "1", row 1 has type "3" and account "1234": the result is "1", the
    ''' index, not the type code.
    ''' </summary>
    Private Function NrPosicaoLinha(ByRef Ds_Imposto As Object) As String

        Dim i As Integer
        Dim Nr_Retorno As String

        ' ATENÇÃO !!
        ' TABELA DE CONFIGURAÇÕES = TBL_CONFIGURACOES
        ' COLUNA Nr_Tipo_Imposto_Retido - VALORES CORRESPONDENTES:
        ' 1 = IRRF - PARAMETRO1
        ' 2 = COFINS - PARAMETRO2
        ' 3 = PIS - PARAMETRO3
        ' 4 = CSSL - PARAMETRO4
        ' 5 = INSS - PARAMETRO55
        ' 6 = ISS - PARAMETRO6

        Nr_Retorno = String.Empty

        ' Checks the table count before Tables(0) is read, so an empty DataSet gives an empty
        ' result instead of an exception.
        If Not Ds_Configuracao_Imposto_Retido.Tables.Count > 0 Then Return Nr_Retorno
        If Not Ds_Configuracao_Imposto_Retido.Tables(0).Rows.Count > 0 Then Return Nr_Retorno

        For i = 0 To Ds_Configuracao_Imposto_Retido.Tables(0).Rows.Count - 1
            If Ds_Configuracao_Imposto_Retido.Tables(0).Rows(i)("NR_TIPO_IMPOSTO_RETIDO").ToString = Ds_Imposto Then
                If IsNumeric(Ds_Configuracao_Imposto_Retido.Tables(0).Rows(i)("CD_CONTA_CONTABIL_BAIXA").ToString) = True Then
                    ' The Integer index is converted implicitly to a String, so callers receive
                    ' text such as "0", not a number.
                    Nr_Retorno = i
                    Exit For
                End If
            End If
        Next

        Return Nr_Retorno

    End Function
    ''' <summary>
    ''' Returns True and sets Cd_Conta_Fornecedor_Despesa when the entity in ed_Entidade has
    ''' X_FORNECEDOR_DESPESA set and a positive CD_CONTA_CONTABIL_FORNECEDOR_DESPESA. If ed_Entidade
    ''' is not numeric, CLng throws; the error is reported and the function returns False.
    ''' </summary>
    Private Function xTemConfiguracaoImpostoEntidadeFornecedorDespesa() As Boolean

        Dim bRetorno As Boolean = False
        Try
            Dim rTabela As New ADODB.Recordset, Sql As String = String.Empty

            With rTabela

                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()

                Sql = "SELECT X_FORNECEDOR_DESPESA, CD_CONTA_CONTABIL_FORNECEDOR_DESPESA FROM dbo.TBL_ENTIDADES WHERE CD_ENTIDADE = " & CLng(ed_Entidade.Text)

                Call Procedures.Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rTabela, Sql)

                If .RecordCount > 0 Then

                    Do While Not .EOF

                        ' Because of AndAlso, a null account makes the left side False and the ">
                        ' 0" comparison on DBNull is skipped.
                        If CBool(.Fields("X_FORNECEDOR_DESPESA").Value And Not IsDBNull(.Fields("CD_CONTA_CONTABIL_FORNECEDOR_DESPESA").Value)) AndAlso .Fields("CD_CONTA_CONTABIL_FORNECEDOR_DESPESA").Value > 0 Then

                            Cd_Conta_Fornecedor_Despesa = CType(.Fields("CD_CONTA_CONTABIL_FORNECEDOR_DESPESA").Value, String)

                            bRetorno = True

                            Exit Do
                        End If

                        .MoveNext()

                    Loop
                End If

                .Close()
                rTabela = Nothing

            End With
            Return bRetorno

        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function
    ''' <summary>
    ''' Searches the chart of accounts for rows with X_ATRIBUTO = 2 in the current company whose
    ''' entity matches ed_Entidade or whose NR_CPFCNPJ contains the first 10 characters of the
    ''' entity's document. The rows are ordered by CD_CONTA, so the lowest positive account wins,
    ''' and its code and description go to the shared fields.
    ''' </summary>
    Private Function xTemConfiguracaoImpostoEntidadeContaContabeis() As Boolean

        Dim bRetorno As Boolean = False
        Try
            Dim rTabela As New ADODB.Recordset, Sql As String = String.Empty

            Dim documento As String = Funcoes.Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "NR_CPFCNPJ", "TBL_ENTIDADES", "CD_ENTIDADE = " & CLng(ed_Entidade.Text), "", "")

            With rTabela

                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()

                ' The entity test and the LIKE test share one pair of parentheses, so the OR
                ' cannot bypass the company and attribute filters. Example: document
                ' "12345678000199" becomes the pattern '%1234567800%', with any quote doubled. A
                ' blank document drops the OR entirely.
                Sql = "SELECT CD_CONTA, DS_CONTA FROM DBO.SEL_CONTABIL_PLANO_CONTAS WHERE " &
                      "(CD_CONTA > 0) AND " &
                      " (X_ATRIBUTO = 2) AND " &
                      "(CD_ENTIDADE = " & CLng(ed_Entidade.Text) & If(Trim(documento) = "", "", " OR NR_CPFCNPJ Like '%" & Replace(Mid(documento, 1, 10), "'", "''") & "%'") & ") AND " &
                      "(CD_EMPRESA = " & Codigo_Empresa & ") " &
                      "ORDER BY CD_CONTA"

                Call Procedures.Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rTabela, Sql)

                If .RecordCount > 0 Then

                    Do While Not .EOF

                        If Not IsDBNull(.Fields("CD_CONTA").Value) AndAlso .Fields("CD_CONTA").Value > 0 Then

                            Cd_Conta_Fornecedor_Despesa = CType(.Fields("CD_CONTA").Value, String)
                            Ds_Conta_Fornecedor_Despesa = CType(.Fields("DS_CONTA").Value, String)

                            bRetorno = True

                            Exit Do
                        End If

                        .MoveNext()

                    Loop
                End If

                .Close()
                rTabela = Nothing

            End With
            Return bRetorno

        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function
    Private Sub Relatorio()

        Try

        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Loads three permission flags for Codigo_Usuario into form fields. The first record is read
    ''' with no RecordCount check; if no user row exists, reading the fields raises an error that
    ''' goes to Trata_Erros, and the flags keep their previous values.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Usuario()

        Try
            Dim Tb_Usuario As New ADODB.Recordset
            Dim Sql As String

            With Tb_Usuario
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Sql = "SELECT " &
                      "X_AUTORIZA_DESCONTO_FINANCEIRO, " &
                      "X_PERMITE_ALTERAR_DATA_BAIXA, " &
                      "X_PERMITE_ALTERAR_JUROS_MULTA " &
                      "FROM DBO.TBL_USUARIOS " &
                      "WHERE " &
                      "CD_CODUSUARIO = " & Codigo_Usuario

                Call Procedures.Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Tb_Usuario, Sql)

                Sql = String.Empty
                X_Autoriza_Desconto_Financeiro = CBool(.Fields("X_AUTORIZA_DESCONTO_FINANCEIRO").Value)
                xPermiteAlterarJurosMulta = CBool(.Fields("X_PERMITE_ALTERAR_JUROS_MULTA").Value)
                xPermiteAlterarDataBaixa = CBool(.Fields("X_PERMITE_ALTERAR_DATA_BAIXA").Value)
                .Close()

                Tb_Usuario = Nothing
            End With

        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Ensures a record is saved before printing. If none is saved yet, Gravar(0) runs, and the
    ''' method stops if lbl_ID is still not numeric. If one is saved, a save is offered only when
    ''' the user has X_ALTERAR and the form is editing (btn_Editar disabled).
    ''' </summary>
    Private Sub Relatorio_Recibo()

        Try

            If Not IsNumeric(lbl_ID.Text) Then
                Call Gravar(0)
                If Not IsNumeric(lbl_ID.Text) Then
                    Exit Sub
                End If
            Else
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Call Gravar(0)
                        End If
                    End If
                End If
            End If

            st_Status.Text = "Aguarde... Configurando Relatório."
            ' DoEvents lets the status label repaint before the slower report setup runs.
            Application.DoEvents()

            Call Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The first two characters of lab_Origem choose the column that filters the launch.
            ' Example: "CP…", item 5, launch 120, installment 2 gives
            ' "{SRE_FINANCEIRO_RECIBO.CD_ITEM} = 5 AND {SRE_FINANCEIRO_RECIBO.CD_LANCAMENTO_CP} =
            ' 120 AND {SRE_FINANCEIRO_RECIBO.NR_PARCELA} = 2". Any other prefix leaves
            ' Ds_Formula_Relatorio as it was.
            Select Case Mid(lab_Origem.Text, 1, 2)

                Case "CR"

                    Ds_Formula_Relatorio = "{SRE_FINANCEIRO_RECIBO.CD_ITEM} = " & CLng(ed_Item.Text) & " AND " &
                                           "{SRE_FINANCEIRO_RECIBO.CD_LANCAMENTO_CR} = " & CLng(ed_Lancamento.Text) & " AND " &
                                           "{SRE_FINANCEIRO_RECIBO.NR_PARCELA} = " & CLng(ed_NrParcela.Text)

                Case "CP"

                    Ds_Formula_Relatorio = "{SRE_FINANCEIRO_RECIBO.CD_ITEM} = " & CLng(ed_Item.Text) & " AND " &
                                           "{SRE_FINANCEIRO_RECIBO.CD_LANCAMENTO_CP} = " & CLng(ed_Lancamento.Text) & " AND " &
                                           "{SRE_FINANCEIRO_RECIBO.NR_PARCELA} = " & CLng(ed_NrParcela.Text)

            End Select

            Call Procedures.Centra_Relatorio("rel_Financeiro_Recibo_Normal.lay",
                                             "RECIBO.",
                                             "Emissão de Recibo",
                                             New Opcoes_Relatorio(True, True),
                                             "",
                                             0)

        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Runs a chain of guards before switching to edit mode; any failed check exits silently or
    ''' after a message.
    ''' </summary>
    Private Sub Alterar()

        Try

            If Not btn_Editar.Enabled Then Exit Sub

            If Not Verificar_Alterar(lbl_DtCadastro.Text) Then Exit Sub

            ' The method exits when this period check returns True for the company, branch and
            ' receipt date.
            If Funcoes.Get_Situacao_Periodo_Contabil_Fiscal(Codigo_Empresa, ed_Filial.Text, txt_DtRecebimento.Text) Then Exit Sub

            ' The CASE expression uses X_CONTA_ADIANTAMENTO when it is positive, otherwise the
            ' client advance flag. The result only raises a warning; it does not stop the edit.
            If CBool(Funcoes.Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "X", "TBL_FINANCEIRO_CONTA_CORRENTE", "CD_CONTA_CORRENTE = " & CLng(Trim(txt_Conta_Corrente.Text)), "CASE WHEN X_CONTA_ADIANTAMENTO > 0 THEN X_CONTA_ADIANTAMENTO ELSE X_CONTA_ADIANTAMENTO_CLIENTE END ", "")) Then

                MsgBox("Atenção! Título Baixado Utilizando Adiantamento!", MsgBoxStyle.Information, My.Application.Info.Title)

            End If

            ' Codigo_Usuario 0 is exempt from this block, so that user can still edit reconciled
            ' entries.
            If X_Conciliado = True AndAlso Codigo_Usuario <> 0 Then
                MsgBox("Lançamento já está Conciliado! Impossível Fazer Alterações.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Exit Sub
            End If

            If Not Verifica_Dias_Alterar_Dados(Me, lbl_DtCadastro.Text) Then Exit Sub

            Call Controla_Botoes(3)

            ' Set after Controla_Botoes(3) so that this rule overrides the button state that mode
            ' 3 applies.
            If X_Conciliado = True OrElse TbPermissoes.Fields("X_EXCLUIR").Value = False Then
                btn_Excluir.Enabled = False
            Else
                btn_Excluir.Enabled = True
            End If

            If txt_Moeda.Enabled Then
                txt_Moeda.Focus()
            End If

            st_Status.Text = "Pronto."
            X_Nao_Valida_Cotacao = True

        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' A numeric item code means an existing record, so it is reloaded through Codigo_Pesquisado
    ''' and Localizar, discarding the edits. Otherwise the controls are reset and the buttons return
    ''' to mode 1.
    ''' </summary>
    Private Sub Cancelar()

        Try

            If IsNumeric(ed_Item.Text) Then
                Codigo_Pesquisado = ed_Item.Text
                Call Localizar()
            Else
                Call Procedures.Type_Cast(Me)
                Call Controla_Botoes(1)
            End If

        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Counts unsettled received cheques that match the cheque number, client, branch, company and
    ''' received amount, asks for confirmation with No as the default, and then deletes that same
    ''' set. The two WHERE clauses must stay identical so that the delete removes exactly what was
    ''' counted.
    ''' </summary>
    Private Sub Get_Cheque_Vinculado()

        Try

            If Trim(txt_NrCheque.Text) = "" Then Exit Sub

            st_Status.Text = "Aguarde... Verificando se Existe Cheque Vinculado."
            Application.DoEvents()

            ' The amount is parsed to Double, then its comma is replaced by a dot to form an SQL
            ' decimal literal. Example: "1.234,50" becomes 1234.5, which formats as "1234,5" under
            ' a comma culture and ends up as "1234.5".
            If Busca_Count("TBL_FINANCEIRO_CHEQUES_RECEBIDOS", "X_BAIXADO = 0 AND " &
                                                               "NR_DOCUMENTO = " & CLng(txt_NrCheque.Text) & " AND " &
                                                               "CD_CLIENTE = " & CLng(ed_Entidade.Text) & " AND " &
                                                               "CD_FILIAL = " & Codigo_Filial & "AND " &
                                                               "CD_EMPRESA = " & Codigo_Empresa & " AND " &
                                                               "VL_CHEQUE = " & Replace(CType(txt_VlRecebido.Text, Double), ",", ".")) > 0 Then

                If MsgBox("EXISTE CHEQUE VINCULADO AO RECEBIMENTO ATUAL!" & vbNewLine & vbNewLine &
                          "CONFIRMA EXCLUSÃO DESSE CHEQUE?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then

                    Exit Sub

                End If

                st_Status.Text = "Aguarde... Excluindo Cheque Recebido."
                Application.DoEvents()

                CnBanco.Execute("DELETE FROM DBO.TBL_FINANCEIRO_CHEQUES_RECEBIDOS WHERE " &
                                "X_BAIXADO = 0 AND " &
                                "NR_DOCUMENTO = " & CLng(txt_NrCheque.Text) & " AND " &
                                "CD_CLIENTE = " & CLng(ed_Entidade.Text) & " AND " &
                                "CD_FILIAL = " & Codigo_Filial & "AND " &
                                "CD_EMPRESA = " & Codigo_Empresa & " AND " &
                                "VL_CHEQUE = " & Replace(CType(txt_VlRecebido.Text, Double), ",", "."))
            End If

        Catch Ex As Exception
            Call Procedures.Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
