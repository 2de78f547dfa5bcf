' Part of a form that settles financial titles: it works out how much advance balance an entity
' has left, and it resets the form for a new record. Valor_Adto_Inferior reads the entity code
' from ed_Entidade and the origin from the first two letters of lab_Origem. It sums outgoing and
' then incoming advance amounts in two queries on one reused recordset, and hands the net balance
' back as formatted text through its ByRef argument. Novo can first save the current record and
' can close the title recordset. It then reformats the fields, sets the buttons for a new record
' and loads the user's default checking account. Both methods report exceptions through
' Trata_Erros instead of throwing.
Partial Public Class frm_Financeiro_Baixa_Titulos_Baixa
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Vl_Ref is written only at the end of the Try, so if any step throws, the caller's value is
    ''' left as it was.
    ''' </summary>
    Private Sub Valor_Adto_Inferior(ByRef Vl_Ref As String)

        ' These String locals carry numbers between steps. Assigning 0 stores "0", so a query that
        ' returns no row leaves its amount at "0".
        Dim S_Vl_Adto_Entrada As String = 0
        Dim S_Vl_Adto_Saida As String = 0
        Dim S_Vl_Adto_Restante As String = 0

        Try

            frm_Principal.st_Status.Text = "Aguarde... Verificando Saldo Adiantamentos."
            Application.DoEvents()

            Dim Rst As ADODB.Recordset = New ADODB.Recordset
            Rst.ActiveConnection = CnBanco
            Rst.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            Dim Sql As String = ""

            Dim Cd_Entidade As Long = CLng(Val(ed_Entidade.Text))

            With Rst

                S_Vl_Adto_Restante = 0
                S_Vl_Adto_Saida = 0
                S_Vl_Adto_Entrada = 0

                frm_Principal.st_Status.Text = "Aguarde... Buscando Dados Adiantamentos - Saída."
                Application.DoEvents()

                ' The recordset is closed before each query so the same object can be reopened
                ' with new SQL.
                If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()

                If Mid(lab_Origem.Text, 1, 2) = "CR" Then

                    ' When the all-branches flag is False, the sum is limited to the current
                    ' branch through CD_FILIAL. Otherwise every branch of the company counts.
                    If X_Exibir_Adiantamentos_Todas_Filiais = False Then

                        ' The query groups by entity and the customer-advance flag and filters
                        ' both in HAVING, so it returns at most one row: this entity's
                        ' customer-advance total. ISNULL turns an empty sum into 0.
                        Sql = "SELECT ISNULL(SUM(VL_SAIDA),0) AS VL_SAIDA" &
                            " FROM dbo.TBL_ENTIDADES_ADIANTAMENTOS" &
                            " WHERE (CD_EMPRESA = " & Codigo_Empresa & ")" &
                            " AND (CD_FILIAL = " & Codigo_Filial & ")" &
                            " GROUP BY CD_ENTIDADE, X_ADTO_CLIENTE" &
                            " HAVING CD_ENTIDADE = " & Cd_Entidade &
                            " AND X_ADTO_CLIENTE = 1 "

                    Else

                        Sql = "SELECT ISNULL(SUM(VL_SAIDA),0) AS VL_SAIDA" &
                            " FROM dbo.TBL_ENTIDADES_ADIANTAMENTOS" &
                            " WHERE (CD_EMPRESA = " & Codigo_Empresa & ")" &
                            " GROUP BY  CD_ENTIDADE, X_ADTO_CLIENTE" &
                            " HAVING CD_ENTIDADE = " & Cd_Entidade &
                            " AND X_ADTO_CLIENTE = 1 "

                    End If

                ElseIf Mid(lab_Origem.Text, 1, 2) = "CP" Then

                    ' For payables, the same sums are taken over rows flagged as supplier advances
                    ' instead of customer advances.
                    If X_Exibir_Adiantamentos_Todas_Filiais = False Then

                        Sql = "SELECT ISNULL(SUM(VL_SAIDA),0) AS VL_SAIDA " &
                                    " FROM dbo.TBL_ENTIDADES_ADIANTAMENTOS" &
                                    " WHERE (CD_EMPRESA = " & Codigo_Empresa & ")" &
                                    " AND (CD_FILIAL = " & Codigo_Filial & ")" &
                                    " GROUP BY CD_ENTIDADE, X_ADTO_FORNECEDOR" &
                                    " HAVING CD_ENTIDADE = " & Cd_Entidade &
                                    " AND X_ADTO_FORNECEDOR = 1 "

                    Else

                        Sql = "SELECT ISNULL(SUM(VL_SAIDA),0) AS VL_SAIDA " &
                                    " FROM dbo.TBL_ENTIDADES_ADIANTAMENTOS" &
                                    " WHERE (CD_EMPRESA = " & Codigo_Empresa & ")" &
                                    " GROUP BY  CD_ENTIDADE, X_ADTO_FORNECEDOR" &
                                    " HAVING CD_ENTIDADE = " & Cd_Entidade &
                                    " AND X_ADTO_FORNECEDOR = 1 "

                    End If

                End If

                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)

                Sql = String.Empty

                ' No row means the entity has no matching advances, so the outgoing total stays
                ' "0".
                If .RecordCount > 0 Then

                    S_Vl_Adto_Saida = .Fields("VL_SAIDA").Value

                End If

                frm_Principal.st_Status.Text = "Aguarde... Buscando Dados Adiantamentos - Entrada."
                Application.DoEvents()

                ' Closed again before the incoming-amount query reuses the recordset.
                If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()

                If Mid(lab_Origem.Text, 1, 2) = "CR" Then


                    If X_Exibir_Adiantamentos_Todas_Filiais = False Then

                        Sql = "SELECT ISNULL(SUM(VL_ENTRADA),0) AS VL_ENTRADA" &
                            " FROM dbo.TBL_ENTIDADES_ADIANTAMENTOS" &
                            " WHERE (CD_EMPRESA = " & Codigo_Empresa & ")" &
                            " AND (CD_FILIAL = " & Codigo_Filial & ")" &
                            " GROUP BY CD_ENTIDADE, X_ADTO_CLIENTE" &
                            " HAVING CD_ENTIDADE = " & Cd_Entidade &
                            " AND X_ADTO_CLIENTE = 1"

                    Else

                        Sql = "SELECT ISNULL(SUM(VL_ENTRADA),0) AS VL_ENTRADA" &
                            " FROM dbo.TBL_ENTIDADES_ADIANTAMENTOS" &
                            " WHERE (CD_EMPRESA = " & Codigo_Empresa & ")" &
                            " GROUP BY  CD_ENTIDADE, X_ADTO_CLIENTE" &
                            " HAVING CD_ENTIDADE = " & Cd_Entidade &
                            " AND X_ADTO_CLIENTE = 1"

                    End If

                ElseIf Mid(lab_Origem.Text, 1, 2) = "CP" Then

                    If X_Exibir_Adiantamentos_Todas_Filiais = False Then

                        Sql = "SELECT ISNULL(SUM(VL_ENTRADA),0) AS VL_ENTRADA" &
                                        " FROM dbo.TBL_ENTIDADES_ADIANTAMENTOS" &
                                        " WHERE (CD_EMPRESA = " & Codigo_Empresa & ")" &
                                        " AND (CD_FILIAL = " & Codigo_Filial & ")" &
                                        " GROUP BY CD_ENTIDADE, X_ADTO_FORNECEDOR" &
                                        " HAVING CD_ENTIDADE = " & Cd_Entidade &
                                        " AND X_ADTO_FORNECEDOR = 1"

                    Else

                        Sql = "SELECT ISNULL(SUM(VL_ENTRADA),0) AS VL_ENTRADA" &
                                        " FROM dbo.TBL_ENTIDADES_ADIANTAMENTOS" &
                                        " WHERE (CD_EMPRESA = " & Codigo_Empresa & ")" &
                                        " GROUP BY  CD_ENTIDADE, X_ADTO_FORNECEDOR" &
                                        " HAVING CD_ENTIDADE = " & Cd_Entidade &
                                        " AND X_ADTO_FORNECEDOR = 1"

                    End If

                End If

                Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)

                Sql = String.Empty

                If .RecordCount > 0 Then

                    S_Vl_Adto_Entrada = .Fields("VL_ENTRADA").Value

                End If

                ' Receivables take incoming minus outgoing, and payables take outgoing minus
                ' incoming. For example, on CR with 1500 in and 400 out, the remainder is 1100.
                If Mid(lab_Origem.Text, 1, 2) = "CR" Then

                    S_Vl_Adto_Restante = CDbl(S_Vl_Adto_Entrada) - CDbl(S_Vl_Adto_Saida)

                ElseIf Mid(lab_Origem.Text, 1, 2) = "CP" Then

                    S_Vl_Adto_Restante = CDbl(S_Vl_Adto_Saida) - CDbl(S_Vl_Adto_Entrada)

                End If

                ' The "Standard" format gives two decimals with group separators from the current
                ' culture, so 1100 becomes "1,100.00" under en-US.
                S_Vl_Adto_Restante = Format(S_Vl_Adto_Restante, "Standard")

                ' If the formatted text no longer reads as a number, the result falls back to "0".
                If Not IsNumeric(S_Vl_Adto_Restante) Then S_Vl_Adto_Restante = "0"

            End With

            ' The recordset is closed and released before the result is handed back.
            If Rst.State = ADODB.ObjectStateEnum.adStateOpen Then Rst.Close()

            Rst = Nothing

            Vl_Ref = S_Vl_Adto_Restante

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#Region "Incluir_Novo_Reg"

    ''' <summary>
    ''' Comando 0 is the path guarded by btn_Novo and may offer to save. Comando 2 also closes the
    ''' open title recordset. Any other value skips both and only resets the form.
    ''' </summary>
    Private Sub Novo(Comando As Byte)

        Try

            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then

                If btn_Novo.Enabled = False Then Exit Sub

                ' When btn_Editar is disabled, the user is asked whether to save, and answering
                ' Yes runs Gravar(0) before the form is cleared.
                If Not btn_Editar.Enabled Then

                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then Gravar(0)

                End If
            End If
            If Comando = 2 Then
                ' State 1 is ADO's open state, so the title recordset is closed only if it is
                ' currently open.
                If TbFinanceiroBaixaTitulos.State = 1 Then TbFinanceiroBaixaTitulos.Close()
            End If

            ' The fields are reset and formatted first, then Controla_Botoes(1) sets the button
            ' state for a new record, and only after that is the default account filled in.
            Type_Cast(Me)
            Formata_Campos()
            Controla_Botoes(1)

            Dim CodigoContaCorrentePadrao = ObterContaCorrenteUsuario()

            ' The user's default account code is looked up in TBL_FINANCEIRO_CONTA_CORRENTE, and
            ' its description goes to lbl_Conta_Corrente and its code to txt_Conta_Corrente.
            BuscaNomePesquisaSecundaria(CodigoContaCorrentePadrao, "TBL_FINANCEIRO_CONTA_CORRENTE", lbl_Conta_Corrente, txt_Conta_Corrente, "DS_CONTA_CORRENTE", "CD_CONTA_CORRENTE", "", True, False)

            ' Clears any error marker on the account field left over from a previous record.
            Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Corrente, "", ErrorIconAlignment.MiddleLeft)

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

End Class
