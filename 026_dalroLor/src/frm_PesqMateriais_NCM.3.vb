' Event handlers for a search form over the NCM materials table, driven by a text box, a field
' combo, a method combo and a results grid. Keys typed into txt_Texto are filtered according to
' the chosen field. Enter, the configured search key, the search button or a change of method
' (when text is present) lead to Pesquisar, while a double-click or Enter on the grid leads to
' Selecionar. Loading deletes rows flagged X_NBS = 1, showing restores the saved field and method,
' and closing clears the shared frm_Nome and frm_Chamou. A separate button zeroes the tax-rate
' columns of every NCM row and then calls Set_IBPT.
Imports ADODB
Imports System.Windows.Forms

Partial Public Class frm_PesqMateriais_NCM
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The status hint follows the selected field: 0 is the NCM number, 1 the description and 2 the
    ''' rate. Any other index, including -1, leaves the previous hint in place.
    ''' </summary>
    Private Sub txt_Texto_GotFocus(sender As Object, e As EventArgs) Handles txt_Texto.GotFocus
        Try
            ComFocus(Me, txt_Texto, "", 0)
            Select Case cmb_Campos.SelectedIndex
                Case 0
                    st_Pesquisa.Text = "Número NCM."
                Case 1
                    st_Pesquisa.Text = "Descrição do NCM."
                Case 2
                    st_Pesquisa.Text = "Alíquota."
            End Select
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_PesqMateriais_NCM_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            ' Shown copies frm_Nome into frm_Chamou when frm_Chamou is empty, so clearing both
            ' here keeps this form's values from carrying into the next opening.
            frm_Nome = String.Empty
            frm_Chamou = String.Empty
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_PesqMateriais_NCM_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        Try
            ' The search fires only when the key equals Cd_Pesquisar with Shift not held, since
            ' e.Shift is Boolean and 0 compares as False. Any other key or combination does
            ' nothing here.
            If e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False
                Pesquisar()
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_PesqMateriais_NCM_KeyPress(sender As Object, e As KeyPressEventArgs) Handles MyBase.KeyPress
        Try
            ' Asc gives the character code, which is compared with the Keys values: Enter (13)
            ' matches a carriage return and is swallowed, and Escape (27) closes the form.
            Select Case Asc(e.KeyChar)

                Case Keys.Enter
                    e.Handled = True
                Case Keys.Escape
                    Close()
            End Select
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Texto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Texto.KeyDown
        Try
            ' Enter in the text box searches directly, without going through Cd_Pesquisar.
            If e.KeyCode = Keys.Enter Then
                Pesquisar()
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Texto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Texto.KeyPress
        Try
            Select Case cmb_Campos.SelectedIndex
                Case 0
                    ' Keys pass through Numeros only for the code field. Any other field goes
                    ' through Letras.
                    e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
                Case Else
                    e.KeyChar = Letras(e.KeyChar, False)
            End Select
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub cmb_Metodo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Metodo.SelectedIndexChanged
        Try
            ' Trim makes whitespace-only text count as empty, so changing the method then leaves
            ' the grid as it was.
            If Trim(txt_Texto.Text) <> "" Then
                Pesquisar()
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub cmb_Campos_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Campos.SelectedIndexChanged
        Try
            ' Index -1 means no field is chosen, so the method combo stays disabled until one is
            ' picked.
            Select Case cmb_Campos.SelectedIndex
                Case -1
                    cmb_Metodo.Enabled = False
                Case Else
                    cmb_Metodo.Enabled = True
            End Select
            ' Every field change clears the text and refocuses it, which also runs GotFocus and
            ' refreshes the hint. This includes the change made from Shown.
            txt_Texto.Text = ""
            txt_Texto.Focus()
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Texto_LostFocus(sender As Object, e As EventArgs) Handles txt_Texto.LostFocus
        Try
            ' Paired with the ComFocus call in GotFocus.
            SemFocus(Me, txt_Texto, 1)
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_PesqMateriais_NCM_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Alinha_Header()
            ' Runs on every load, before the form is shown, and removes all rows where X_NBS = 1
            ' from the table.
            CnBanco.Execute("DELETE FROM DBO.TBL_MATERIAIS_NCM WHERE X_NBS = 1")
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_PesqMateriais_NCM_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Try
            Carrega_Imagens()
            Dicas_BarraMenu(Me, Nav_Bar)
            Carrega_Configuracoes_Formulario(Me)
            ' With no recorded caller, this form's frm_Nome stands in as the caller.
            If frm_Chamou = "" Then frm_Chamou = frm_Nome
            ' Setting cmb_Campos first fires its handler, which clears the text. When cmb_Metodo
            ' is set next, its handler therefore finds empty text and does not search.
            cmb_Campos.SelectedIndex = Codigo_Campo
            cmb_Metodo.SelectedIndex = Convert.ToInt32(X_Metodo)
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#Region "BARRA DE NAVEGACAO"
    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Try
            ' Instead of calling Pesquisar, this sends the key named by Busca_Descricao_Tecla for
            ' Cd_Pesquisar, wrapped in braces, so the search runs through the form's KeyDown path.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_MultiSelecao_Click(sender As Object, e As EventArgs) Handles btn_MultiSelecao.Click
        Try
            Selecionar()
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            Me.Close()
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "DATA GRID VIEW PESQUISAR"
    Private Sub dgv_Pesquisa_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Pesquisa.DoubleClick
        ' A double-click and Enter in the grid both end in Selecionar, the same action as the
        ' multi-selection button.
        Call Selecionar()
    End Sub

    Private Sub dgv_Pesquisa_KeyDown(sender As Object, e As KeyEventArgs) Handles dgv_Pesquisa.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                Call Selecionar()
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub dgv_Pesquisa_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles dgv_Pesquisa.CellFormatting
        Try
            If dgv_Pesquisa.Columns(e.ColumnIndex).Name = "NR_NCM" Then
                If Not e.Value Is Nothing Then
                    Dim Codigo As String = e.Value.ToString
                    ' A row whose NR_NCM text has fewer than 8 characters gets a sky-blue
                    ' background across the whole row. For example, "8471" (length 4) is
                    ' highlighted and "84713012" (length 8) is not. A Nothing value is skipped.
                    If Len(e.Value.ToString) < 8 Then
                        dgv_Pesquisa.Rows(e.RowIndex).DefaultCellStyle.BackColor = Color.SkyBlue
                    End If
                End If
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "INFORMACAO"

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            ' Passes the table name together with a second name to Informacao_Tabelas.
            Call Informacao_Tabelas(Me, "TBL_MATERIAIS_NCM", "SEL_MATERIAIS_NCM")
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

    Private Sub btn_Regerar_NCM_Click(sender As Object, e As EventArgs) Handles btn_Regerar_NCM.Click
        Try
            ' Answering No stops here, and answering Yes goes on to regenerate the rates.
            If MsgBox("Cofirma Regerar Alíquotas Lei Transparência NCM/IBPT?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            st_Pesquisa.Text = "Aguarde... Limpando Dados Lei Transparência Padrão IBPT."
            ' DoEvents lets the new status text repaint before the blocking database update.
            Application.DoEvents()
            Call Loading_Inicia(False)
            ' There is no WHERE clause, so both rate columns are set to 0 in every row before
            ' Set_IBPT runs.
            CnBanco.Execute("UPDATE DBO.TBL_MATERIAIS_NCM SET NR_ALIQUOTA_TRIBUTOS_NF = 0, NR_ALIQUOTA_TRIBUTOS_NF_IMPORTACAO = 0")
            Call Loading_Fim(False)
            Set_IBPT(True, "")
            ' The success message is shown only if Set_IBPT returns without raising an exception.
            ' Otherwise control goes to Trata_Erros.
            MsgBox("DADOS REGERADOS COM SUCESSO!", MsgBoxStyle.Information, My.Application.Info.Title)
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
