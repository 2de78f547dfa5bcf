' Event handlers for a form that lists rows from TMP_FINANCEIRO_DDA_RETORNO and has lookup boxes
' for a management account, a cost center and an accounting table. On first display it reads the
' financial and branch configuration into form-level fields for the rest of the class. It turns
' grouped interest posting off when the interest receivable account is not numeric. Each code box
' checks its code against stored data, then either fills its description label or flags the box
' and cancels the focus change. Most handlers send exceptions to Trata_Erros with the method name
' appended.
Imports nMivorio.Objetos.Estruturas
Imports dalroLor.Ent
Imports dalroLor.Inter
Imports dalroLor.Estrutura
Imports Mivorio.Empresarial.Repositorio.Contabilidade
Imports Mivorio.Empresarial.Entities.Contabilidade

Partial Public Class frm_Financeiro_DDA_Arquivo_Retorno
    Inherits System.Windows.Forms.Form

    ' Custos

    ' Juros REC

    Private Sub btn_Imprimir_Click(sender As System.Object, e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            ' Printing is not done here. The key that Busca_Descricao_Tecla names for the
            ' Cd_Imprimir code is wrapped in braces and sent to the active application, so
            ' printing runs through that key's handling.
            SendKeys.Send("{" + Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Imprimir) + "}")
        Catch erro As Exception
            Trata_Erros(erro.Message + vbCrLf + "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub mnu_Estornar_Baixa_Titulo_Selecionado_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Estornar_Baixa_Titulo_Selecionado.Click
        ' The context-menu reversal has no logic of its own and hands the work to
        ' Excluir_Registro.
        Excluir_Registro()
    End Sub

    Private Sub btn_Selecionar_Titulos_Estornar_Click(sender As Object, e As EventArgs) Handles btn_Selecionar_Titulos_Estornar.Click
        ' The toggle's checked state decides whether several title rows can be selected at once in
        ' dgv_Titulos. Unchecking it returns the grid to single-row selection.
        If btn_Selecionar_Titulos_Estornar.Checked Then
            dgv_Titulos.MultiSelect = True
        Else
            dgv_Titulos.MultiSelect = False
        End If
    End Sub

    Private Sub frm_Financeiro_Boletos_Arquivo_Retorno_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        ' Shown is raised only the first time the form is displayed, so these settings are read
        ' once per form instance.
        Try
            ' Busca Configurações Financeiras
            Dim rsConfig = New DataSet
            rsConfig = Funcoes.Get_Configuracoes_Financeiras()
            ' Both checks leave the fields at their prior values when the query returns no table
            ' or no row.
            If rsConfig.Tables.Count > 0 Then
                If rsConfig.Tables(0).Rows.Count > 0 Then
                    With rsConfig.Tables(0).Rows(0)
                        ' CBool on the text accepts "True"/"False" and numeric strings such as
                        ' "1". A null column becomes an empty string, which throws, and the Catch
                        ' then skips every step below.
                        X_Custos_Parcelas = CBool(.Item("X_DESDOBRAR_CUSTOS_PARCELAS").ToString)
                        X_Lancar_Juros_Diferenca_Titulos_Agrupado = CBool(.Item("X_LANCAR_JUROS_DIFERENCA_TITULO_AGRUPADO_ORIGEM").ToString)
                    End With
                End If
            End If

            ' Busca Configurações da Filial
            Dim rsFilial = New DataSet
            rsFilial = Funcoes.Get_Configuracoes_Filial()
            If rsFilial.Tables.Count > 0 Then
                If rsFilial.Tables(0).Rows.Count > 0 Then
                    With rsFilial.Tables(0).Rows(0)
                        ' CInt on the text follows the same rule: non-numeric or empty text throws
                        ' and ends the handler. The two juros codes below are kept as strings and
                        ' checked afterwards.
                        Nr_Regime_Apuracao_Custo = CInt(.Item("NR_REGIME_APURACAO_CUSTOS").ToString)
                        Cod_Conta_CTB_Juros_REC = .Item("CD_CONTA_CTB_JURO_REC").ToString
                        Cod_Historico_CTB_Juros_REC = .Item("CD_HISTORICO_JURO_REC").ToString
                    End With
                End If
            End If

            ' Verifica se o Cód da Conta Contábil de Juros Rec está configurado
            If X_Lancar_Juros_Diferenca_Titulos_Agrupado AndAlso Not IsNumeric(Cod_Conta_CTB_Juros_REC) Then
                ' This only happens when grouped interest posting is enabled and the account code
                ' is not numeric, for example empty. The warning is shown once, and the flag is
                ' cleared so the form carries on with that posting disabled.
                MsgBox("Conta Contábil de Juros a Receber não Configurada!" & vbCrLf & "Verifique as Configurações da Filial.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                X_Lancar_Juros_Diferenca_Titulos_Agrupado = False
            End If
        Catch erro As Exception
            Trata_Erros(erro.Message + vbCrLf + "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Limpar_Click(sender As Object, e As EventArgs) Handles btn_Limpar.Click
        Try
            Loading_Inicia(False)

            ' Only rows whose CD_USUARIO equals Codigo_Usuario are deleted, so other users' rows
            ' in the shared temporary table remain. The grid is then reloaded.
            CnBanco.Execute("DELETE FROM TMP_FINANCEIRO_DDA_RETORNO WHERE (CD_USUARIO =" & Codigo_Usuario & ")")

            Carrega_Grid()

            Loading_Fim(False)
        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Cmb_BuscarConfigContaFornecedor_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles Cmb_BuscarConfigContaFornecedor.SelectedIndexChanged
        ' Index 1 hides the account panel. Any other index shows it, including -1 when nothing is
        ' selected.
        If Cmb_BuscarConfigContaFornecedor.SelectedIndex = 1 Then
            Pn_Conta_Contabil.Visible = False
        Else
            Pn_Conta_Contabil.Visible = True
        End If
    End Sub

    Private Sub txt_Conta_Gerencial_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Conta_Gerencial.KeyDown
        Try

            ' The configured search key opens the same search as the button beside the box.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Conta_Gerencial_Click(sender, e)
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Conta_Gerencial_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_Gerencial.KeyPress
        ' Each typed character is replaced by the character whose code Numeros returns for the
        ' typed character's code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Conta_Gerencial_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Gerencial.Validating
        Try

            ' A non-numeric or empty entry skips the lookup and only clears the description. The
            ' focus change is not cancelled in that case.
            If IsNumeric(txt_Conta_Gerencial.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Conta Gerencial."
                ' DoEvents lets the status text repaint before the blocking query runs.
                Application.DoEvents()

                Dim rsPesquisa As New ADODB.Recordset
                With rsPesquisa
                    .ActiveConnection = CnBanco
                    ' Cursor location 3 is the ADO client-side cursor, so RecordCount below gives
                    ' the real row count instead of -1.
                    .CursorLocation = 3
                End With

                Dim cm_SQL As String

                ' The typed code passed IsNumeric above and goes into the statement as text. Only
                ' active accounts of the current company match.
                cm_SQL = "SELECT DS_CONTA_GERENCIAL FROM DBO.SEL_CONTABIL_PLANO_CONTAS_GERENCIAL WHERE CD_CONTA_GERENCIAL = " & txt_Conta_Gerencial.Text & " AND CD_EMPRESA = " & Codigo_Empresa & " AND X_ATIVO = 1"
                Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rsPesquisa, cm_SQL)


                cm_SQL = String.Empty

                With rsPesquisa
                    ' With no match the box is flagged and e.Cancel is set. Focus stays in the box
                    ' until a matching or non-numeric value is entered.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' Only the first matching row's description is shown.
                        lbl_Conta_Gerencial.Text = .Fields("DS_CONTA_GERENCIAL").Value

                        ' The empty-message call on success is the counterpart of the error call
                        ' above.
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Conta_Gerencial, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With

                ' The recordset is closed before the reference is dropped.
                rsPesquisa = Nothing
            Else
                lbl_Conta_Gerencial.Text = ""
            End If

        Catch Ex As Exception
                Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Conta_Gerencial_Click(sender As System.Object, e As System.EventArgs) Handles btn_Conta_Gerencial.Click
        Try
            ' frm_Nome is set to this form's name before the search form opens, so it is already
            ' in place when Centra_Pesquisa runs.
            frm_Nome = Name
            Centra_Pesquisa(frm_PesqContabil_Plano_Contas_Gerencial, "", False, False)
        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Centro_Custo_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txt_Centro_Custo.KeyDown
        Try

            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                ' This uses the same search key as the management account box and opens the cost
                ' center search.
                btn_Centro_Custo_Click(sender, e)
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Centro_Custo_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Centro_Custo.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub btn_Centro_Custo_Click(sender As System.Object, e As System.EventArgs) Handles btn_Centro_Custo.Click
        Try
            frm_Nome = Name
            ' Same pattern as the management account search, with "frm_Centro_Custos" passed as
            ' the second argument.
            Centra_Pesquisa(frm_PesqCentro_Custos, "frm_Centro_Custos", False, False)
        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Centro_Custo_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Centro_Custo.Validating
        Try
            ' Same flow as the management account check, against the cost center view: active
            ' centers of the current company only, and e.Cancel on no match.
            If IsNumeric(txt_Centro_Custo.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Centro de Custo."
                Application.DoEvents()

                Dim rsPesquisa As New ADODB.Recordset
                With rsPesquisa
                    .ActiveConnection = CnBanco
                    .CursorLocation = 3
                End With

                Dim cm_SQL As String

                ' The code is checked with IsNumeric before it is concatenated into the statement.
                cm_SQL = "SELECT DS_CENTRO_CUSTO FROM DBO.SEL_CUSTOS_CENTRO_CUSTOS WHERE CD_CENTRO_CUSTO = " & txt_Centro_Custo.Text & " AND CD_EMPRESA = " & Codigo_Empresa & " AND X_ATIVO = 1"
                Abrir_RecordSet(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rsPesquisa, cm_SQL)


                cm_SQL = String.Empty

                With rsPesquisa
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Centro_Custo.Text = .Fields("DS_CENTRO_CUSTO").Value

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Centro_Custo, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With

                rsPesquisa = Nothing
            Else
                lbl_Centro_Custo.Text = ""
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message + vbCrLf + "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btnTabelaContabil_Click(sender As Object, e As EventArgs) Handles btnTabelaContabil.Click
        Try
            frm_Nome = Name
            Centra_Pesquisa(frm_PesqTabela_Contabil, "frm_Tabela_Contabil", False, False)
        Catch erro As Exception
            Trata_Erros(erro.Message + vbCrLf + "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtTabelaContabil_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtTabelaContabil.Validating
        Try
            If IsNumeric(txtTabelaContabil.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela Contabíl."
                Application.DoEvents()

                ' This lookup goes through the contabilidade repository instead of a recordset,
                ' and Nothing means no match. IsNumeric accepts "12.6", which CInt rounds to 13,
                ' so code 13 is the one looked up. A value too large for Integer throws and
                ' reaches the Catch.
                Dim _tabelaContabil = _contabilidadeRepositorio.ObterTabelaContabil(CInt(txtTabelaContabil.Text))

                If Not IsNothing(_tabelaContabil) Then
                    lblTabelaContabil.Text = _tabelaContabil.Descricao

                    Provider_Erro(frm_Principal.ErrorProvider, txtTabelaContabil, "", ErrorIconAlignment.MiddleLeft)
                Else
                    ' On a miss the old description is cleared before the box is flagged, so a
                    ' stale label does not stay next to an invalid code.
                    lblTabelaContabil.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txtTabelaContabil, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                End If


            Else
                ' Unlike the other two validators, non-numeric input here also clears any error
                ' mark left from an earlier failed lookup.
                lblTabelaContabil.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txtTabelaContabil, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch erro As Exception
            Trata_Erros(erro.Message + vbCrLf + "Natureza do Evento: " + Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
