' Builds export files from this form. The Executar button walks the checked options in list order
' and calls one generation routine per checked position. Inventory generation restages the user's
' rows in LANCTOS_TMP through the shared CnBanco connection, then calls
' Mivorio_Tributario.Inventario once per row, updating the caption, status text and progress bar.
' The series field handlers check a typed series against FILIAIS_SERIES_NF and can open the series
' lookup form.
Imports System.ComponentModel

Partial Public Class frm_Integracao_WS_Mivorio_Tributario
    Inherits System.Windows.Forms.Form

#Region "Inventario"

    ''' <summary>
    ''' Runs in a fixed order: confirm with the user, validate the four fields, clear and refill
    ''' this user's LANCTOS_TMP rows, then process each row. Any exception is passed to Trata_Erros
    ''' with this method's name appended.
    ''' </summary>
    Private Sub Gerar_Arquivo_Inventario()

        Try

            ' Answering No leaves the staging table and the progress controls untouched.
            If MsgBox("Deseja gerar os inventarios ? ", MsgBoxStyle.Question + _
                                             MsgBoxStyle.YesNo, My.Application.Info.Title) = vbNo Then
                Exit Sub
            End If


            ' All four checks run before Verifica_ErrorProvider is called, so every bad field is
            ' flagged in one pass rather than only the first one.
            If Not IsDate(txt_DtInicial.Text) Then Call Provider_Erro(ErrorProvider, txt_DtInicial, "Valor invalido")
            If Not IsDate(txt_DtFinal.Text) Then Call Provider_Erro(ErrorProvider, txt_DtFinal, "Valor invalido")
            If Not IsNumeric(txt_Empresa.Text) Then Call Provider_Erro(ErrorProvider, txt_Empresa, "Valor invalido")
            If Not IsNumeric(txt_Filial.Text) Then Call Provider_Erro(ErrorProvider, txt_Filial, "Valor invalido")
            If Verifica_ErrorProvider(Me, ErrorProvider) = True Then
                MsgBox("Campos obrigatórios devem ser informados", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(ErrorProvider, Me)
                Exit Sub
            End If

            st_Status.Text = "Carregando dados (relação de filiais)..."
            Application.DoEvents()

            Dim cnExecuta As ADODB.Recordset
            ' Deleting first keeps the SELECT below from counting rows left by an earlier run. The
            ' filter on CODIGO_USUARIO leaves other users' staged rows alone.
            cnExecuta = CnBanco.Execute("DELETE FROM LANCTOS_TMP WHERE CODIGO_USUARIO = " & Codigo_Usuario & "")

            Dim cnExecutaInsert As ADODB.Recordset
            ' Both date columns receive the final date; the initial date is only validated. The
            ' inner filter on EMPRESAS.CODIGO means a branch that does not belong to the typed
            ' company stages no rows, which leads to the "não encontrados" message.
            cnExecutaInsert = CnBanco.Execute("INSERT INTO LANCTOS_TMP (CODIGO_USUARIO, DT_LANCAMENTO_CONTABIL, DATA, COD_EMPRESA, CODIGO) " & _
                                                "SELECT " & Codigo_Usuario & "," & vbNewLine & _
                                                "       '" & Format(CDate(txt_DtFinal.Text), sBD_DATE_FORMAT) & "'," & vbNewLine & _
                                                "       '" & Format(CDate(txt_DtFinal.Text), sBD_DATE_FORMAT) & "'," & vbNewLine & _
                                                "       FILIAIS.COD_EMPRESA," & vbNewLine & _
                                                "       FILIAIS.CODIGO" & vbNewLine & _
                                                "  FROM FILIAIS" & vbNewLine & _
                                                "  LEFT JOIN EMPRESAS ON EMPRESAS.CODIGO = FILIAIS.COD_EMPRESA" & vbNewLine & _
                                                " WHERE FILIAIS.CODIGO  = " & txt_Filial.Text & " AND" & vbNewLine & _
                                                "       EMPRESAS.CODIGO = " & txt_Empresa.Text & " ")

            Dim Cn As String
            Dim rst_cn As New ADODB.Recordset

            With rst_cn
                .ActiveConnection = CnBanco
                ' With a client-side cursor, ADO reports a real RecordCount, and the row test and
                ' progress maximum below depend on it.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                Cn = "SELECT * FROM LANCTOS_TMP WHERE CODIGO_USUARIO = " & Codigo_Usuario & ""

                .Open(Cn, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)

            End With
            Cn = String.Empty


            ' When no rows are staged, the loop and the loading routines are skipped, but the
            ' recordset is still closed after the message.
            If rst_cn.RecordCount > 0 Then

                ' These form-level counters drive the caption percentage. Starting at 1 means that
                ' with 4 rows the caption reads 25, 50, 75 and 100 percent.
                Nr_Registro = rst_cn.RecordCount
                Nr_Registro_Atual = 1

                ProgressBar.Visible = True
                ProgressBar.Value = 0
                ProgressBar.Maximum = rst_cn.RecordCount

                Application.DoEvents()

                st_Status.Text = "Gerando arquivo..."
                Application.DoEvents()

                Dim Regra_Contabil As String
                ' The inventory rule is read once for the company and branch pair and passed
                ' unchanged to every Inventario call.
                Regra_Contabil = Busca_Campo_Tabela(Me.Name, "EMPRESAS_ARQUIVOS", "REGRA_INVENTARIO_CONTABIL", "COD_EMPRESA = " & txt_Empresa.Text & " AND COD_FILIAL = " & txt_Filial.Text, "")

                Dim obj_Mivorio_Tributario As New Mivorio_Tributario

                rst_cn.MoveFirst()
                ' Paired with Loading_Fim, which runs only when the loop finishes without an
                ' exception.
                Call Loading_Inicia()

                Try
                Do While Not rst_cn.EOF

                    Me.Text = "Registros Processando ... " & Format((Nr_Registro_Atual / Nr_Registro) * 100, "##0") & "% concluído..."
                    txt_Processados.Text = "Processando Registro " & Nr_Registro_Atual & " de " & Nr_Registro & " do Cod. Contábil: " & rst_cn.Fields("CODIGO").Value
                    Application.DoEvents()

                    ' CODIGO holds FILIAIS.CODIGO as staged above, converted with CInt, even
                    ' though the status text labels it as an accounting code.
                    obj_Mivorio_Tributario.Inventario(CInt(rst_cn.Fields("CODIGO").Value), txt_Empresa.Text, txt_Filial.Text, Regra_Contabil, False, True)
                    ProgressBar.Value = ProgressBar.Value + 1
                    Nr_Registro_Atual = Nr_Registro_Atual + 1
                    Application.DoEvents()

                    rst_cn.MoveNext()
                Loop
                Catch
                    rst_cn.Close()
                    Throw
                End Try

                Call Loading_Fim()

                MsgBox("Arquivo gerado com sucesso !", MsgBoxStyle.Information, My.Application.Info.Title)
            Else
                MsgBox("Dados não encontrados para geração do inventario !", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            End If

            rst_cn.Close()
            rst_cn = Nothing

        Catch MyEx As Exception
            Call Trata_Erros(MyEx.Message & " - " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

#End Region

#Region "Geral"

    ''' <summary>
    ''' Each checked position maps to fixed routines. Positions 0 and 5 run two routines each.
    ''' Positions above 8 do nothing.
    ''' </summary>
    Private Sub btn_Executar_Click_1(sender As Object, e As EventArgs) Handles btn_Executar.Click

        ' Clearing the tree first means the coloring pass at the end only sees nodes present after
        ' this run.
        TreeView.Nodes.Clear()

        'Exportar lançamentos Diaris e Transferencias 
        For idx As Integer = 0 To ckd_Opcoes.Items.Count - 1 'aqui pego todas as opçoes do checkbox(tem um parecido com foreach)
            ' Items run in index order, so when several are checked, the daily entries always run
            ' before sales, and so on down to the inventory.
            If ckd_Opcoes.GetItemChecked(idx) Then 'aqui verifica se determinado item do checkbox foi marcado se sim escuta abaixo
                If idx = 0 Then 'verifica se a posição que param marcado é a 0, se for chama a rotina abaixo
                    Call Gerar_Arquivo_Lancamentos_Contabeis_Lancamentos_Diarios()
                    Call Gerar_Arquivo_Lancamentos_Contabeis_Lancamentos_Transferencias()
                End If
                If idx = 1 Then
                    Call Gerar_Arquivo_Saidas_Vendas()
                End If
                If idx = 2 Then
                    Call Gerar_Arquivo_Saidas_Outras()
                End If
                If idx = 3 Then
                    Call Gerar_Arquivo_Entradas_Compras()
                End If
                If idx = 4 Then
                    Call Gerar_Arquivo_Entrada_Outras()
                End If
                If idx = 5 Then
                    Call Gerar_Arquivo_Saidas_Cupom_Fiscal_REDUCAO_Z()
                    Call Gerar_Arquivo_Saidas_Cupom_Fiscal()
                End If
                If idx = 6 Then
                    Call Gerar_Arquivo_Pessoa_Conta_Ctb_Cliente()
                End If
                If idx = 7 Then
                    Call Gerar_Arquivo_Pessoa_Conta_Ctb_Fornecedor()
                End If

                If idx = 8 Then
                    Call Gerar_Arquivo_Inventario()

                End If
            End If

        Next

        For itens As Integer = 0 To TreeView.Nodes.Count - 1
            ' Mid with length 17 takes exactly the prefix "Lançamentos - LD,". Only top-level
            ' nodes are checked, and matching nodes get a lavender background.
            If Mid(TreeView.Nodes(itens).Text, 1, 17) = "Lançamentos - LD," Then
                TreeView.Nodes(itens).BackColor = Color.Lavender
            End If
        Next

    End Sub

#End Region


#Region "Campo 'Serie Nota Fiscal'"

    ''' <summary>
    ''' The focus handlers pass index 1, and the pair at GotFocus and LostFocus should use the same
    ''' index.
    ''' </summary>
    Private Sub txt_SerieNF_GotFocus(sender As Object, e As EventArgs) Handles txt_SerieNF.GotFocus
        Call ComFocus(txt_SerieNF, Pesq_Filial_Serie_NF, 1)
    End Sub

    Private Sub txt_SerieNF_LostFocus(sender As Object, e As EventArgs) Handles txt_SerieNF.LostFocus
        Call SemFocus(txt_SerieNF, 1)
    End Sub

    Private Sub txt_SerieNF_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_SerieNF.KeyPress
        ' Each typed character is replaced by the character code that Numeros returns, so any key
        ' filtering is decided by that function.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_SerieNF_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_SerieNF.KeyDown
        Try

            ' Pressing the key stored in Cd_Campo_Pesq opens the same lookup as the button.
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_SerieNF_Click(sender, e)

        Catch MyEx As Exception
            Call Trata_Erros(MyEx.Message & " - " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_SerieNF_Validating(sender As Object, e As CancelEventArgs) Handles txt_SerieNF.Validating

        Try
            Dim DbComando As String
            Dim Rst_Oper_Enquadr As ADODB.Recordset

            ' Text equal to txt_DescCampo skips validation entirely.
            If txt_SerieNF.Text = txt_DescCampo Then Exit Sub

            ' Only numeric text is looked up. Empty or non-numeric text clears the label and the
            ' error without cancelling, so focus can leave the field.
            If IsNumeric(txt_SerieNF.Text) Then

                Rst_Oper_Enquadr = New ADODB.Recordset

                With Rst_Oper_Enquadr
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With

                DbComando = "SELECT * FROM FILIAIS_SERIES_NF WHERE NRO_SERIE_NF = " & txt_SerieNF.Text & ""

                Rst_Oper_Enquadr.Open(DbComando, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                DbComando = String.Empty

                If Rst_Oper_Enquadr.RecordCount = 0 Then
                    Call Provider_Erro(ErrorProvider, txt_SerieNF, "*Valor não encontrado!")
                    ' Cancelling keeps focus in the field until a series that exists is typed, or
                    ' the text is made non-numeric.
                    e.Cancel = True
                Else
                    ' The label shows the series number from the found row, not a separate
                    ' description.
                    lbl_SerieNF.Text = Rst_Oper_Enquadr.Fields("NRO_SERIE_NF").Value 'pego a descrição aqui 
                    Call Provider_Erro(ErrorProvider, txt_SerieNF, "") 'ignora o erro digitado
                End If
                Rst_Oper_Enquadr.Close()
                Rst_Oper_Enquadr = Nothing
            Else
                lbl_SerieNF.Text = ""
                Call Provider_Erro(ErrorProvider, txt_SerieNF, "") 'ignora o erro digitado
            End If

        Catch MyEx As Exception
            Call Trata_Erros(MyEx.Message & " - " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub btn_SerieNF_Click(sender As Object, e As EventArgs) Handles btn_SerieNF.Click

        Try

            ' Stores this form's name in frm_Nome before the lookup form is centered and shown.
            frm_Nome = Me.Name
            Call Centra_Pesquisa(My.Forms.frm_PesqFilial_Serie_NF, "PESQUISA FILIAIS (SERIES NOTA FISCAL)")

        Catch MyEx As Exception
            Call Trata_Erros(MyEx.Message & " - " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

#End Region

End Class
