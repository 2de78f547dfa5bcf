' Turns a sales invoice into cash-book entries and writes redelivery-carrier details into the
' invoice observations, all through the shared ADO connection CnBanco. Gera_Caixa first checks
' whether any cash row is already linked to the invoice. If none is, it inserts a goods entry from
' SEL_GERA_CAIXA_NOTAS_FATURAMENTO and then a services entry from
' SEL_GERA_CAIXA_NOTAS_FATURAMENTO_SERVICO_AVISTA, posting each through SP_CONTABIL_CONTABILIZAR
' when X_Contabilizar is set. Atualiza_Observacoes_Transportador_Redespacho builds a text line
' from one SEL_ENTIDADES row and stores it in DS_OBS of the table and key column named by
' Ds_Tabela_Gerar_NF and Ds_Campo_Gerar_NF. Verifica_Forma_Pagamento reports whether a payment
' method has type 0. Each method shows its progress in frm_Principal's status bar and reports
' exceptions through Trata_Erros.
Imports ADODB

Partial Public Class frm_Pedidos_Faturamento_Agrupado
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True when there is nothing to do (X_Gerar_Outras set, or a cash row already linked
    ''' to the invoice) and after the inserts run. Returns False when the branch setup lacks the
    ''' history or cash-account code, or when anything throws, for example a non-numeric string
    ''' reaching CLng or CDbl.
    ''' </summary>
    Private Function Gera_Caixa(ByVal Vl_Total_NF As String, ByVal Vl_Total_Servicos As String, ByVal Cod_Filial As String, ByVal Cod_Lancamento_NF As String, ByVal Num_Documento As String) As Boolean

        Dim Rst As New ADODB.Recordset

        Try

            ' With X_Gerar_Outras set, no cash entry is written and the caller still sees success.
            If X_Gerar_Outras = True Then

                Gera_Caixa = True
                Return Gera_Caixa

            End If

            ' Passing the value through CLng normalises it, so "00123" becomes "123". Non-numeric
            ' text throws here, before any SQL is built, and the Catch turns that into False.
            Cod_Lancamento_NF = CStr(CLng(Cod_Lancamento_NF))

            Dim Sql As String

            With Rst
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' Any existing row whose CD_NOTA_FATURAMENTO matches means cash was already generated
            ' for this invoice, so a repeated call does not duplicate entries.
            Sql = "SELECT CD_LANCAMENTO " + _
                  "FROM DBO.TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS WHERE " + _
                  "CD_NOTA_FATURAMENTO  = " + Cod_Lancamento_NF

            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst, Sql)
            Sql = String.Empty

            ' The client-side cursor set above makes RecordCount hold the real row count rather
            ' than -1. The Finally block closes Rst on this early exit.
            If Rst.RecordCount > 0 Then

                Gera_Caixa = True
                Exit Function

            ElseIf Rst.RecordCount = 0 Then

                ' DoEvents lets the status label repaint before the blocking database calls that
                ' follow.
                frm_Principal.st_Status.Text = "Aguarde... Gerando Lançamento no Caixa."
                Application.DoEvents()

                ' The recordset must be closed before Abrir_RecordSet reuses it for the next
                ' query.
                If Rst.State = ADODB.ObjectStateEnum.adStateOpen Then
                    Rst.Close()
                End If

                'VERIFICA SE FOI GERADO COMO PARCELA NO PEDIDO.
                'SE TIVER SIDO PARCELADO NAO GERARA LANCAMENTO DO VALOR TOTAL E SIM NO CAIXA UNICO.

                Sql = "SELECT * " + _
                      "FROM DBO.SEL_GERA_CAIXA_NOTAS_FATURAMENTO " + _
                      "WHERE CD_LANCAMENTO = " + Cod_Lancamento_NF

                ' If the view returns no row for this invoice, no goods entry is written, and the
                ' code goes straight to the services check.
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst, Sql)
                Sql = String.Empty

                If Rst.RecordCount > 0 Then

                    ' Both configuration checks run before the goods insert, so a missing code
                    ' stops the function with nothing written.
                    If IsDBNull(Rst.Fields("CD_HISTORICO").Value) Then

                        MsgBox("Código do Histórico Contábil de Recebimentos não Configurado." + vbCrLf + "Verifique o Cadastro da Filial.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                        Rst.Close()

                        Rst = Nothing

                        Gera_Caixa = False
                        Exit Function
                    End If

                    If IsDBNull(Rst.Fields("CD_CONTA_CORRENTE").Value) Then

                        MsgBox("Código da Conta Caixa de Recebimentos não Configurado." + vbCrLf + "Verifique o Cadastro da Filial.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                        Rst.Close()

                        Rst = Nothing

                        Gera_Caixa = False
                        Exit Function
                    End If

                    ' The branch chooses the entry account and amount. When the item credit
                    ' account is numeric, it becomes CD_CONTA_ENTRADA and the view's VL_TOTAL is
                    ' the amount. Otherwise the view's CD_CONTA_ENTRADA is used, and the amount is
                    ' computed from the parameters.
                    If (IsNumeric(Rst.Fields("CD_CONTA_CTB_CREDITO_ITEN").Value) = True) Then

                        Sql = "INSERT INTO DBO.TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS(CD_ENTIDADE, CD_CONTA_ENTRADA, " + _
                              "         CD_EMPRESA, CD_FILIAL, CD_CONTA_CORRENTE, CD_USUARIO, CD_USUARIOAT, CD_HISTORICO, " + _
                              "DT_LANCAMENTO, DT_CONTABIL, DT_CADASTRO, DT_ATUALIZACAO, DS_REFERENTE," + _
                              "                                  DS_OBS, NR_DOCUMENTO, VL_ENTRADA, CD_NOTA_FATURAMENTO) " + _
                              "SELECT " + vbTab + "    " + vbTab + vbTab + "                                           " + _
                              "CD_CLIENTE,  CD_CONTA_CTB_CREDITO_ITEN, CD_EMPRESA, CD_FILIAL, CD_CONTA_CORRENTE, " + _
                              "CD_USUARIO, CD_USUARIOAT, CD_HISTORICO, DT_EMISSAO,    DT_EMISSAO,  DT_CADASTRO, " + _
                              "DT_ATUALIZACAO, 'Lancamento Automático Nota de Venda a Vista', DS_OBS, " + CStr(CLng(Num_Documento)) + ", VL_TOTAL,   " + _
                              "CD_LANCAMENTO " + _
                              "FROM DBO.SEL_GERA_CAIXA_NOTAS_FATURAMENTO WHERE " + _
                              "CD_LANCAMENTO = " + Cod_Lancamento_NF

                    Else

                        ' Example: under a comma-decimal culture, Vl_Total_NF "1500,50" minus
                        ' Vl_Total_Servicos "200" gives 1300.5. CStr renders that as "1300,5", and
                        ' Replace turns it into "1300.5", so SQL reads a single decimal rather
                        ' than two select-list items.
                        Sql = "INSERT INTO DBO.TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS(CD_ENTIDADE, CD_CONTA_ENTRADA, " + _
                              "CD_EMPRESA, CD_FILIAL, CD_CONTA_CORRENTE, CD_USUARIO, CD_USUARIOAT, CD_HISTORICO, " + _
                              "DT_LANCAMENTO, DT_CONTABIL, DT_CADASTRO, DT_ATUALIZACAO, DS_REFERENTE," + _
                              "                                  DS_OBS, NR_DOCUMENTO,     VL_ENTRADA,                                                                      CD_NOTA_FATURAMENTO) " + _
                              "SELECT " + vbTab + "    " + vbTab + vbTab + "                                           " + _
                              "CD_CLIENTE,  CD_CONTA_ENTRADA, CD_EMPRESA, CD_FILIAL, CD_CONTA_CORRENTE, " + _
                              "CD_USUARIO, CD_USUARIOAT, CD_HISTORICO, DT_EMISSAO,    DT_EMISSAO,  DT_CADASTRO, " + _
                              "DT_ATUALIZACAO, 'Lancamento Automático Nota de Venda a Vista', DS_OBS, " + CStr(CLng(Num_Documento)) + ", " + Replace(CStr(CDbl(Vl_Total_NF) - CDbl(Vl_Total_Servicos)), ",", ".", 1, -1, CompareMethod.Binary) + ", " + _
                              "CD_LANCAMENTO " + _
                              "FROM DBO.SEL_GERA_CAIXA_NOTAS_FATURAMENTO WHERE " + _
                              "CD_LANCAMENTO = " + Cod_Lancamento_NF

                    End If

                    ' Reflection.Missing.Value fills the unused RecordsAffected argument.
                    CnBanco.Execute(Sql, Reflection.Missing.Value)

                    'CONTABILIZA O LANCAMENTO DO CAIXA.
                    If X_Contabilizar = True Then

                        ' Re-reads every cash row now linked to the invoice. Because the earlier
                        ' check found none, these are the rows the insert above produced, and each
                        ' one is posted separately.
                        Dim Rst_Cx As New ADODB.Recordset

                        With Rst_Cx
                            .ActiveConnection = CnBanco
                            .CursorLocation = CursorLocationEnum.adUseClient
                        End With

                        Sql = "SELECT CD_LANCAMENTO " + _
                              "FROM DBO.TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS WHERE " + _
                              "CD_NOTA_FATURAMENTO = " + Cod_Lancamento_NF

                        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst_Cx, Sql)
                        Sql = String.Empty

                        If Rst_Cx.RecordCount > 0 Then

                            While Rst_Cx.EOF = False

                                frm_Principal.st_Status.Text = "Aguarde... Gerando Contabilizacao."
                                Application.DoEvents()

                                Dim Cod_Cx As Long

                                'CONTABILZAR LANCAMENTO DO CAIXA.
                                Cod_Cx = Rst_Cx.Fields("CD_LANCAMENTO").Value

                                'Chamada com 5 parametros.
                                Sql = "SP_CONTABIL_CONTABILIZAR " + CStr(Cod_Cx) + ", 3, " + CStr(CLng(Cod_Filial)) + ", 1, 1"

                                CnBanco.Execute(Sql, Reflection.Missing.Value)

                                Cod_Cx = Nothing

                                ' Without MoveNext the loop would post the same entry forever.
                                Rst_Cx.MoveNext()

                            End While

                        End If

                        Rst_Cx.Close()

                        Rst_Cx = Nothing

                    End If

                End If

                ' Closing here makes Rst reusable for the services query whether or not the goods
                ' branch opened it.
                If Rst.State = ADODB.ObjectStateEnum.adStateOpen Then
                    Rst.Close()
                End If

                'VERIFICA SE EXISTE O VALOR DO SERVICO PREENCHIDO.
                Sql = "SELECT * " + _
                      "FROM DBO.SEL_GERA_CAIXA_NOTAS_FATURAMENTO_SERVICO_AVISTA " + _
                      "WHERE CD_LANCAMENTO = " + Cod_Lancamento_NF

                ' The services entry is independent of the goods entry. It is written only when
                ' this view returns a row, even if the goods view returned none.
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst, Sql)
                Sql = String.Empty

                If Rst.RecordCount > 0 Then

                    ' Unlike the earlier checks, these run after the goods entry and its posting
                    ' may already have been written, and returning False does not remove them.
                    If IsDBNull(Rst.Fields("CD_HISTORICO").Value) Then

                        MsgBox("Código do Histórico Contábil de Recebimentos não Configurado." + vbCrLf + "Verifique o Cadastro da Filial.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                        Rst.Close()

                        Rst = Nothing

                        Gera_Caixa = False
                        Exit Function
                    End If

                    If IsDBNull(Rst.Fields("CD_CONTA_CORRENTE").Value) Then

                        MsgBox("Código da Conta Caixa de Recebimentos não Configurado." + vbCrLf + "Verifique o Cadastro da Filial.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                        Rst.Close()

                        Rst = Nothing

                        Gera_Caixa = False
                        Exit Function
                    End If

                    ' Unlike the goods insert, NR_DOCUMENTO and VL_TOTAL come from the view, so
                    ' Num_Documento and the two value parameters play no part here.
                    Sql = "INSERT INTO DBO.TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS(CD_ENTIDADE, CD_CONTA_ENTRADA, " + _
                          "CD_EMPRESA, CD_FILIAL, CD_CONTA_CORRENTE, CD_USUARIO, CD_USUARIOAT, CD_HISTORICO, " + _
                          "DT_LANCAMENTO, DT_CONTABIL, DT_CADASTRO, DT_ATUALIZACAO, DS_REFERENTE," + _
                          "                                 DS_OBS, NR_DOCUMENTO, VL_ENTRADA, CD_NOTA_FATURAMENTO) " + _
                          "SELECT " + vbTab + "    " + vbTab + vbTab + "                                           " + _
                          "CD_CLIENTE,  CD_CONTA_ENTRADA, CD_EMPRESA, CD_FILIAL, CD_CONTA_CORRENTE, " + _
                          "CD_USUARIO, CD_USUARIOAT, CD_HISTORICO, DT_EMISSAO,    DT_EMISSAO,  DT_CADASTRO, " + _
                          "DT_ATUALIZACAO, 'Lanc Automático NF Venda a Vista Servicos.', DS_OBS, NR_DOCUMENTO, VL_TOTAL,   " + _
                          "CD_LANCAMENTO " + _
                          "FROM DBO.SEL_GERA_CAIXA_NOTAS_FATURAMENTO_SERVICO_AVISTA WHERE " + _
                          "CD_LANCAMENTO = " + Cod_Lancamento_NF

                    CnBanco.Execute(Sql, Reflection.Missing.Value)

                    If X_Contabilizar = True Then

                        Dim Cod_Caixa As Long
                        Cod_Caixa = 0

                        ' The id for posting comes from Busca_Identity on the cash table right
                        ' after the insert, rather than from a requery by invoice as in the goods
                        ' branch.
                        Cod_Caixa = Busca_Identity("TBL_FINANCEIRO_CONTA_CORRENTE_LANCAMENTOS_DIARIOS")

                        Sql = "SP_CONTABIL_CONTABILIZAR " + CStr(Cod_Caixa) + ", 3, " + CStr(CLng(Cod_Filial)) + ", 1, 1"

                        CnBanco.Execute(Sql, Reflection.Missing.Value)

                        Cod_Caixa = Nothing

                    End If

                End If

            End If

            ' This path closes Rst itself, and the Finally block then calls Fechar_Recordset as
            ' well.
            Rst.Close()

            Rst = Nothing

            ' The status resets to "Pronto." only here. An early exit or an error leaves the last
            ' progress message showing.
            frm_Principal.st_Status.Text = "Pronto."

            Gera_Caixa = True

        Catch Exc As Exception

            ' The error is reported with the method name and not rethrown, so callers learn of it
            ' only through the False result.
            Trata_Erros(Exc.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
            Gera_Caixa = False

        Finally

            Fechar_Recordset(Rst)

        End Try

    End Function

    ''' <summary>
    ''' Builds one descriptive line for the redelivery carrier and writes it into DS_OBS.
    ''' Ds_Tabela_Gerar_NF and Ds_Campo_Gerar_NF must already name the table and key column, because
    ''' both are concatenated into the UPDATE.
    ''' </summary>
    Private Sub Atualiza_Observacoes_Transportador_Redespacho(ByVal Cod_Transportador_Redespacho As String, ByVal Ds_Observacao As String, Cod_Lancamento_NF As String)

        'PARAMETROS DE INFORMACOES DO TRANSPORTADOR/REDESPACHO PARA OBSERVACOES DA NF-E.
        'CD_REDESPACHO_INTERMEDIARIO.

        Try

            ' A non-numeric, zero or negative code means there is no carrier, and the method
            ' returns without touching the database.
            If IsNumeric(Cod_Transportador_Redespacho) = False Then Exit Sub

            If CDbl(Cod_Transportador_Redespacho) <= 0 Then Exit Sub

            Dim Rst As New ADODB.Recordset
            Dim Sql As String
            Dim Ds_Obs_Redespacho As String

            Sql = ""
            Ds_Obs_Redespacho = ""

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Transportador Redespacho."
            Application.DoEvents()

            With Rst
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Sql = "SELECT * FROM DBO.SEL_ENTIDADES " + _
                  "WHERE (CD_ENTIDADE = " + Cod_Transportador_Redespacho + ")"

            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst, Sql)
            Sql = String.Empty

            If Rst.RecordCount > 0 Then

                If IsDBNull(Rst.Fields("DS_ENTIDADE").Value) = False Then
                    ' Each non-null field is appended with its own separator, and null fields are
                    ' skipped entirely. Example: name "A", city "B" and UF "C" with the rest null
                    ' give "Transportador Redespacho - A,B/C, ".
                    Ds_Obs_Redespacho = Ds_Obs_Redespacho & "Transportador Redespacho - " & Rst.Fields("DS_ENTIDADE").Value & ","
                End If

                If IsDBNull(Rst.Fields("DS_ENDERECO").Value) = False Then
                    Ds_Obs_Redespacho = Ds_Obs_Redespacho & Rst.Fields("DS_ENDERECO").Value & ", "
                End If

                If IsDBNull(Rst.Fields("NR_NUMERO").Value) = False Then
                    Ds_Obs_Redespacho = Ds_Obs_Redespacho & Rst.Fields("NR_NUMERO").Value & ", "
                End If

                If IsDBNull(Rst.Fields("DS_CIDADE").Value) = False Then
                    Ds_Obs_Redespacho = Ds_Obs_Redespacho & Rst.Fields("DS_CIDADE").Value & "/"
                End If

                If IsDBNull(Rst.Fields("DS_UF").Value) = False Then
                    Ds_Obs_Redespacho = Ds_Obs_Redespacho & Rst.Fields("DS_UF").Value & ", "
                End If

                If IsDBNull(Rst.Fields("NR_IE").Value) = False Then
                    Ds_Obs_Redespacho = Ds_Obs_Redespacho & Rst.Fields("NR_IE").Value & ", "
                End If

                If IsDBNull(Rst.Fields("NR_CPFCNPJ").Value) = False Then
                    Ds_Obs_Redespacho = Ds_Obs_Redespacho & Rst.Fields("NR_CPFCNPJ").Value
                End If

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Observações do Lançamento."
                Application.DoEvents()

                ' When the given observation is blank, DS_OBS is overwritten. Otherwise the text
                ' is appended after a space, and ISNULL stops a null column from making the whole
                ' concatenation null. Doubling the quotes keeps any apostrophe in the entity data
                ' from ending the SQL literal.
                If Trim(Ds_Observacao) = "" Then

                    Sql = "UPDATE DBO." + Ds_Tabela_Gerar_NF + " SET DS_OBS = '" + Replace(Ds_Obs_Redespacho, "'", "''") + "' " + _
                          "WHERE (" + Ds_Campo_Gerar_NF + " = " + CStr(CLng(Cod_Lancamento_NF)) + ")"

                    CnBanco.Execute(Sql, Reflection.Missing.Value)

                Else

                    Sql = "UPDATE DBO." + Ds_Tabela_Gerar_NF + " SET DS_OBS = ISNULL(DS_OBS, '') + ' " + Replace(Ds_Obs_Redespacho, "'", "''") + "' " + _
                          "WHERE (" + Ds_Campo_Gerar_NF + " = " + CStr(CLng(Cod_Lancamento_NF)) + ")"

                    CnBanco.Execute(Sql, Reflection.Missing.Value)

                End If

            End If

            ' When no entity row matches, nothing is updated and the method just closes the
            ' recordset.
            Rst.Close()

            Rst = Nothing

        Catch Exc As Exception

            Trata_Erros(Exc.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Returns True only when the payment method's CD_TIPO_PAGAMENTO is 0. If the method code has
    ''' no row, reading the field at EOF throws, the Catch reports it, and the Boolean result stays
    ''' at its default, False.
    ''' </summary>
    Public Function Verifica_Forma_Pagamento(ByVal Cod_Forma_Pagamento As Long) As Boolean

        Dim Rst As New ADODB.Recordset

        Try

            frm_Principal.st_Status.Text = "Aguarde... Verificando Parcelas."
            Application.DoEvents()

            Dim Sql As String

            With Rst
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Sql = "SELECT CD_TIPO_PAGAMENTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO " + _
                  "WHERE CD_FORMA_PAGAMENTO = " + CStr(Cod_Forma_Pagamento)

            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Rst, Sql)
            Sql = String.Empty

            ' Only the first row is read, so the lookup is expected to match a single payment
            ' method.
            If Rst.Fields("CD_TIPO_PAGAMENTO").Value = 0 Then 'A VISTA.

                Verifica_Forma_Pagamento = True

            Else

                Verifica_Forma_Pagamento = False

            End If

        Catch Exc As Exception

            Trata_Erros(Exc.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        Finally

            ' Fechar_Recordset runs on both the success and the error path, because this method
            ' never closes Rst itself.
            Fechar_Recordset(Rst)

        End Try

    End Function

End Class
