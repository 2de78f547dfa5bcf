' Event handlers for a form built around the dgv_Titulos grid and the txt_DtRecebimento date box.
' On Shown, settings are read into class fields shared with the rest of the class. The flag
' X_Lancar_Juros_Diferenca_Titulos_Agrupado is switched off there if its accounting account is not
' numeric. Double-clicking a row sets Codigo_Pesquisado and frm_Nome before opening
' frm_Financeiro_Titulos_AReceber. The print button and the reversal menu item hand their work to
' other routines: a simulated key press and Excluir_Registro.
Imports System.ComponentModel
Imports System.Security.Cryptography

Imports VB = Microsoft.VisualBasic
Imports Microsoft.Win32
Imports CrystalDecisions
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.CrystalReports.Engine
Partial Public Class frm_Financeiro_Boletos_Arquivo_Retorno
    Inherits System.Windows.Forms.Form

    Private Sub dgv_Titulos_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgv_Titulos.DoubleClick
        If Me.dgv_Titulos.RowCount > 0 Then
            ' A row opens the record only when its X_LOCALIZADO cell equals "Sim". Any other row
            ' shows a message and clears frm_Nome.
            If Me.dgv_Titulos.CurrentRow.Cells("X_LOCALIZADO").Value = "Sim" Then
                Codigo_Pesquisado = Me.dgv_Titulos.CurrentRow.Cells("CD_LANCAMENTO").Value
                ' If CD_LANCAMENTO is 0, the code is looked up by NR_NOSSO_NUMERO, but only when
                ' that cell is numeric and positive. For example, a value of 12345 builds the
                ' filter "NR_NOSSO_NUMERO = 12345". If the check fails, Codigo_Pesquisado stays 0.
                If Codigo_Pesquisado = 0 Then
                    If IsNumeric(Me.dgv_Titulos.CurrentRow.Cells("NR_NOSSO_NUMERO").Value) Then
                        If Me.dgv_Titulos.CurrentRow.Cells("NR_NOSSO_NUMERO").Value > 0 Then
                            Codigo_Pesquisado = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "CD_LANCAMENTO", "TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS", "NR_NOSSO_NUMERO = " & Me.dgv_Titulos.CurrentRow.Cells("NR_NOSSO_NUMERO").Value, "", "")
                        End If
                    End If
                End If
                ' Codigo_Pesquisado and frm_Nome are assigned before CentraMDIFilho is called, so
                ' code reached through that call sees this row's values.
                frm_Nome = "CHAMOU_CADASTRO"
                CentraMDIFilho(frm_Principal, frm_Financeiro_Titulos_AReceber, 0)
                ' Bs_Titulos advances one position only after the form has been opened.
                Me.Bs_Titulos.MoveNext()
            Else
                MsgBox("O Título não foi Localizado.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                frm_Nome = ""
            End If
        End If
    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            ' Printing is not done here. The key name returned for Cd_Imprimir is wrapped in
            ' braces, as SendKeys syntax requires, and sent to the application. The key's own
            ' handling does the work.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub mnu_Estornar_Baixa_Titulo_Selecionado_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Estornar_Baixa_Titulo_Selecionado.Click
        Excluir_Registro()
    End Sub

    Private Sub btn_Selecionar_Titulos_Estornar_Click(sender As Object, e As EventArgs) Handles btn_Selecionar_Titulos_Estornar.Click
        ' Multi-selection in the grid follows the toggle, so several rows can be chosen only while
        ' the button is checked.
        If Me.btn_Selecionar_Titulos_Estornar.Checked Then
            Me.dgv_Titulos.MultiSelect = True
        Else
            Me.dgv_Titulos.MultiSelect = False
        End If
    End Sub

    Private Sub frm_Financeiro_Boletos_Arquivo_Retorno_Shown(sender As Object, e As System.EventArgs) Handles MyBase.Shown

        Try

            ' Only row 0 of the first table is read. If there is no table or no row, the fields
            ' keep whatever values they already had.
            Dim Tabela_Cadastros_Financeiro As New DataSet
            Tabela_Cadastros_Financeiro = Get_Configuracoes_Financeiras()
            If Tabela_Cadastros_Financeiro.Tables.Count > 0 Then
                If Tabela_Cadastros_Financeiro.Tables(0).Rows.Count > 0 Then
                    X_Custos_Parcelas = Tabela_Cadastros_Financeiro.Tables(0).Rows(0).Item("X_DESDOBRAR_CUSTOS_PARCELAS").ToString
                    X_Lancar_Juros_Diferenca_Titulos_Agrupado = Tabela_Cadastros_Financeiro.Tables(0).Rows(0).Item("X_LANCAR_JUROS_DIFERENCA_TITULO_AGRUPADO_ORIGEM").ToString
                End If
            End If

            Dim Tabela_Configuracoes_Filial As New DataSet
            Tabela_Configuracoes_Filial = Get_Configuracoes_Filial()
            If Tabela_Configuracoes_Filial.Tables.Count > 0 Then
                If Tabela_Configuracoes_Filial.Tables(0).Rows.Count > 0 Then
                    Nr_Regime_Apuracao_Custo = Tabela_Configuracoes_Filial.Tables(0).Rows(0).Item("NR_REGIME_APURACAO_CUSTOS").ToString
                    Cod_Conta_CTB_Juros_REC = Tabela_Configuracoes_Filial.Tables(0).Rows(0).Item("CD_CONTA_CTB_JURO_REC").ToString
                    Cod_Historico_CTB_Juros_REC = Tabela_Configuracoes_Filial.Tables(0).Rows(0).Item("CD_HISTORICO_JURO_REC").ToString
                End If
            End If

            ' When interest posting is enabled but the configured account is not numeric, the user
            ' is warned. The flag is then set to False, so later code in this form does not post
            ' interest.
            If X_Lancar_Juros_Diferenca_Titulos_Agrupado Then
                If Not IsNumeric(Cod_Conta_CTB_Juros_REC) Then
                    MsgBox("Conta Contábil de Juros a Receber não Configurada!" & vbCrLf & "Verifique as Configurações da Filial.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    X_Lancar_Juros_Diferenca_Titulos_Agrupado = False
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_DtRecebimento_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtRecebimento.GotFocus
        ComFocus(Me, txt_DtRecebimento, "Data de Recebimento.", 0)
    End Sub

    Private Sub txt_DtRecebimento_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtRecebimento.LostFocus
        SemFocus(Me, txt_DtRecebimento, 1)
    End Sub

    Private Sub txt_DtRecebimento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtRecebimento.KeyPress
        ' Each typed character is replaced by the character code Numeros returns for it.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtRecebimento_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_DtRecebimento.Validating
        Try
            ' Non-blank text must pass Format_Data, or e.Cancel keeps the focus in the box. Blank
            ' text is accepted, and its error-provider message is cleared with an empty string.
            If Trim(Me.txt_DtRecebimento.Text) <> "" Then
                If Not Format_Data(Me.txt_DtRecebimento, Me.txt_DtRecebimento.Text) Then
                    e.Cancel = True
                End If
            Else
                Provider_Erro(frm_Principal.ErrorProvider, Me.txt_DtRecebimento, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_SituacaoTitulos_Click(sender As Object, e As EventArgs) Handles btn_SituacaoTitulos.Click
        Try
            ' The status group is shown or hidden only when the grid has rows. With an empty grid,
            ' the toggle is reset to unchecked.
            If Me.dgv_Titulos.RowCount > 0 Then
                Call ControlarExibicaoGrupoAtualizarSituacaoTitulos(btn_SituacaoTitulos.Checked)
            Else
                btn_SituacaoTitulos.Checked = False
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
