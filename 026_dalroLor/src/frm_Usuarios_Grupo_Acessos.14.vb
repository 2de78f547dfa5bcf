' Holds the event handlers of the group-access form that remove a current-account link from the
' selected group, drive four numeric limit fields through shared focus, keystroke and formatting
' helpers, and filter the per-module access grids by form description. Removal writes straight to
' the database through the shared CnBanco connection and then reloads the account grid. Searching
' works only in memory: it builds a new DataView over the first table of the DataSet for the
' selected tab and binds it to a grid. Errors in both routines are sent to Trata_Erros with the
' current method name rather than raised to the caller.
Imports ADODB
Imports System.Windows.Forms

Partial Public Class frm_Usuarios_Grupo_Acessos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reacts only to clicks on the delete-button column, acting on the grid's current row.
    ''' Cells(0) of that row is read as the account code for both the prompt and the DELETE key.
    ''' </summary>
    Private Sub dgv_Conta_Corrente_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgv_Conta_Corrente.CellContentClick
        Try

            Dim Msg As Integer

            ' Clicks on any other column fall through and do nothing.
            If dgv_Conta_Corrente.Columns(e.ColumnIndex).Name = "BTN_EXCLUIR_CONTA_CORRENTE" Then
                Msg = MsgBox("Confirma Remover Conta Corrente " & dgv_Conta_Corrente.CurrentRow.Cells(0).Value & " ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title)
                ' MsgBox returns 7 for No, so only that answer cancels. Closing the dialog any
                ' other way continues with the delete.
                If Msg = 7 Then
                    Exit Sub
                Else
                    frm_Principal.st_Status.Text = "Aguarde... Excluindo Conta Corrente."
                    ' Lets the status-bar text paint before the synchronous Execute blocks the UI
                    ' thread.
                    System.Windows.Forms.Application.DoEvents()

                    Dim Cmd As New ADODB.Command
                    Cmd.ActiveConnection = CnBanco
                    Cmd.CommandType = ADODB.CommandTypeEnum.adCmdText
                    ' ADO binds "?" placeholders by position, so the two parameters must be
                    ' appended in the order of the WHERE clause: the account first, then the
                    ' group.
                    Cmd.CommandText = "DELETE FROM DBO.TBL_USUARIOS_GRUPO_ACESSOS_CONTA_CORRENTE WHERE CD_CONTA_CORRENTE = ?" + _
                                            " AND CD_GRUPO = ?"
                    Cmd.Parameters.Append(Cmd.CreateParameter("CD_CONTA_CORRENTE", ADODB.DataTypeEnum.adVarChar, ADODB.ParameterDirectionEnum.adParamInput, 255, Convert.ToString(dgv_Conta_Corrente.CurrentRow.Cells(0).Value)))
                    ' The group key is read from the label on frm_Usuarios_Grupo, so that form
                    ' must be loaded with the group being edited. A delete that matches no row
                    ' raises no error.
                    Cmd.Parameters.Append(Cmd.CreateParameter("CD_GRUPO", ADODB.DataTypeEnum.adVarChar, ADODB.ParameterDirectionEnum.adParamInput, 255, frm_Usuarios_Grupo.lbl_Cod.Text))
                    Cmd.Execute()

                    ' Reloads the grid from the database so the removed row disappears; nothing is
                    ' removed from the grid locally.
                    Carrega_Grid_Conta_Corrente()

                End If
            End If

        Catch EX As Exception
            ' The message sent to Trata_Erros joins the exception text with the name of the
            ' failing handler.
            Call Trata_Erros(EX.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The four limit fields share one pattern. GotFocus passes a hint text to ComFocus, KeyPress
    ''' filters each key through NumerosD, LostFocus calls SemFocus, and Validating reformats
    ''' through Formata_Campos.
    ''' </summary>
    Private Sub txt_VlMaximo_BaixaCP_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlMaximo_BaixaCP.GotFocus
        Call ComFocus(Me, txt_VlMaximo_BaixaCP, "Valor Máximo Baixa Contas a Pagar.", 0)
    End Sub
    Private Sub txt_VlMaximo_BaixaCP_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlMaximo_BaixaCP.KeyPress
        ' The typed character is replaced by whatever NumerosD returns for its code and the
        ' current text of the active control. Because of this, the value NumerosD returns decides
        ' which keystroke, if any, reaches the box.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_VlMaximo_BaixaCP_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlMaximo_BaixaCP.LostFocus
        Call SemFocus(Me, txt_VlMaximo_BaixaCP, 1)
    End Sub
    ''' <summary>
    ''' Formata_Campos runs on every validation, so leaving any one of these fields reformats the
    ''' form's fields, not just this one.
    ''' </summary>
    Private Sub txt_VlMaximo_BaixaCP_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlMaximo_BaixaCP.Validating
        Call Formata_Campos()
    End Sub

    ''' <summary>
    ''' Same handler set as the payables limit, with the receivables hint text.
    ''' </summary>
    Private Sub txt_VlMaximo_BaixaCR_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlMaximo_BaixaCR.GotFocus
        Call ComFocus(Me, txt_VlMaximo_BaixaCR, "Valor Máximo Baixa Contas a Receber.", 0)
    End Sub
    Private Sub txt_VlMaximo_BaixaCR_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlMaximo_BaixaCR.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_VlMaximo_BaixaCR_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlMaximo_BaixaCR.LostFocus
        Call SemFocus(Me, txt_VlMaximo_BaixaCR, 1)
    End Sub
    Private Sub txt_VlMaximo_BaixaCR_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlMaximo_BaixaCR.Validating
        Call Formata_Campos()
    End Sub

    ''' <summary>
    ''' Same handler set, with the hint text for the maximum discount percentage.
    ''' </summary>
    Private Sub txt_PrMaximo_Desconto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrMaximo_Desconto.GotFocus
        Call ComFocus(Me, txt_PrMaximo_Desconto, "Percentual Máximo de Descontos nas Baixas.", 0)
    End Sub
    Private Sub txt_PrMaximo_Desconto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrMaximo_Desconto.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_PrMaximo_Desconto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrMaximo_Desconto.LostFocus
        Call SemFocus(Me, txt_PrMaximo_Desconto, 1)
    End Sub
    Private Sub txt_PrMaximo_Desconto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_PrMaximo_Desconto.Validating
        Call Formata_Campos()
    End Sub

    Private Sub txt_VlMaximo_Desconto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlMaximo_Desconto.GotFocus
        Call ComFocus(Me, txt_VlMaximo_Desconto, "Percentual Máximo de Descontos nas Baixas.", 0)
    End Sub
    Private Sub txt_VlMaximo_Desconto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlMaximo_Desconto.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_VlMaximo_Desconto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlMaximo_Desconto.LostFocus
        Call SemFocus(Me, txt_VlMaximo_Desconto, 1)
    End Sub
    Private Sub txt_VlMaximo_Desconto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlMaximo_Desconto.Validating
        Call Formata_Campos()
    End Sub

    ''' <summary>
    ''' Filters the grid of the current tab by the search text. It chooses the DataSet and grid from
    ''' the tab's caption, wraps table 0 in a fresh DataView and binds that view as the grid's
    ''' DataSource. The underlying tables are never changed, and each call replaces the previous
    ''' filter.
    ''' </summary>
    Private Sub Localizar_Grid()
        Try

            Dim dv As Data.DataView

            ' The match is on the exact visible tab caption, so renaming a tab silently turns its
            ' search into a no-op.
            Select Case tab_Acessos.SelectedTab.Text
                Case Is = "Ajuda"
                    ' A new view is built on each call, so no filter state carries over between
                    ' searches or tabs.
                    dv = New Data.DataView(Ds_Ajuda.Tables(0))

                    ' Trim makes a box that holds only spaces count as empty, which shows every
                    ' row rather than searching for spaces.
                    If Trim(txt_Localizar_Texto.Text) <> "" Then
                        ' The text goes through Escapa_Filtro before it is embedded in the quoted
                        ' LIKE pattern. For example, typing Cli gives the filter DS_FORMULARIO
                        ' LIKE '%Cli%', which matches any description that contains Cli.
                        dv.RowFilter = "DS_FORMULARIO LIKE '%" + Escapa_Filtro(txt_Localizar_Texto.Text) + "%'"
                    Else
                        ' With no search text, the view shows rows whose DS_FORMULARIO is not
                        ' empty instead of applying no filter at all.
                        dv.RowFilter = "DS_FORMULARIO <> ''"
                    End If

                    dgv_Acessos_Faturamento.DataSource = dv

                Case Is = "Faturamento"
                    dv = New Data.DataView(Ds_Faturamento.Tables(0))

                    If Trim(txt_Localizar_Texto.Text) <> "" Then
                        dv.RowFilter = "DS_FORMULARIO LIKE '%" + Escapa_Filtro(txt_Localizar_Texto.Text) + "%'"
                    Else
                        dv.RowFilter = "DS_FORMULARIO <> ''"
                    End If

                    dgv_Acessos_Faturamento.DataSource = dv

                Case Is = "Financeiro"
                    dv = New Data.DataView(Ds_Financeiro.Tables(0))

                    If Trim(txt_Localizar_Texto.Text) <> "" Then
                        dv.RowFilter = "DS_FORMULARIO LIKE '%" + Escapa_Filtro(txt_Localizar_Texto.Text) + "%'"
                    Else
                        dv.RowFilter = "DS_FORMULARIO <> ''"
                    End If

                    dgv_Acessos_Financeiro.DataSource = dv

                Case Is = "Estoque"
                    dv = New Data.DataView(Ds_Estoque.Tables(0))

                    If Trim(txt_Localizar_Texto.Text) <> "" Then
                        dv.RowFilter = "DS_FORMULARIO LIKE '%" + Escapa_Filtro(txt_Localizar_Texto.Text) + "%'"
                    Else
                        dv.RowFilter = "DS_FORMULARIO <> ''"
                    End If

                    dgv_Acessos_Estoque.DataSource = dv

                Case Is = "Compras"
                    dv = New Data.DataView(Ds_Compras.Tables(0))

                    If Trim(txt_Localizar_Texto.Text) <> "" Then
                        dv.RowFilter = "DS_FORMULARIO LIKE '%" + Escapa_Filtro(txt_Localizar_Texto.Text) + "%'"
                    Else
                        dv.RowFilter = "DS_FORMULARIO <> ''"
                    End If

                    dgv_Acessos_Compras.DataSource = dv

                Case Is = "Gerenciador Empresa"
                    dv = New Data.DataView(Ds_Gerenciador.Tables(0))

                    If Trim(txt_Localizar_Texto.Text) <> "" Then
                        dv.RowFilter = "DS_FORMULARIO LIKE '%" + Escapa_Filtro(txt_Localizar_Texto.Text) + "%'"
                    Else
                        dv.RowFilter = "DS_FORMULARIO <> ''"
                    End If

                    dgv_Acessos_Gerenciador.DataSource = dv

                Case Is = "Contabilidade"
                    dv = New Data.DataView(Ds_Contabilidade.Tables(0))

                    If Trim(txt_Localizar_Texto.Text) <> "" Then
                        dv.RowFilter = "DS_FORMULARIO LIKE '%" + Escapa_Filtro(txt_Localizar_Texto.Text) + "%'"
                    Else
                        dv.RowFilter = "DS_FORMULARIO <> ''"
                    End If

                    dgv_Acessos_Contabilidade.DataSource = dv

                Case Is = "NF-e"
                    dv = New Data.DataView(Ds_NFE.Tables(0))

                    If Trim(txt_Localizar_Texto.Text) <> "" Then
                        dv.RowFilter = "DS_FORMULARIO LIKE '%" + Escapa_Filtro(txt_Localizar_Texto.Text) + "%'"
                    Else
                        dv.RowFilter = "DS_FORMULARIO <> ''"
                    End If

                    dgv_Acessos_NFE.DataSource = dv

                Case Is = "Administração"
                    dv = New Data.DataView(Ds_Administracao.Tables(0))

                    If Trim(txt_Localizar_Texto.Text) <> "" Then
                        dv.RowFilter = "DS_FORMULARIO LIKE '%" + Escapa_Filtro(txt_Localizar_Texto.Text) + "%'"
                    Else
                        dv.RowFilter = "DS_FORMULARIO <> ''"
                    End If

                    dgv_Acessos_Administracao.DataSource = dv

                Case Is = "CT-e"
                    dv = New Data.DataView(Ds_CTE.Tables(0))

                    If Trim(txt_Localizar_Texto.Text) <> "" Then
                        dv.RowFilter = "DS_FORMULARIO LIKE '%" + Escapa_Filtro(txt_Localizar_Texto.Text) + "%'"
                    Else
                        dv.RowFilter = "DS_FORMULARIO <> ''"
                    End If

                    dgv_Acessos_CTE.DataSource = dv

                Case Is = "Cereais"
                    dv = New Data.DataView(Ds_Agricola.Tables(0))

                    If Trim(txt_Localizar_Texto.Text) <> "" Then
                        dv.RowFilter = "DS_FORMULARIO LIKE '%" + Escapa_Filtro(txt_Localizar_Texto.Text) + "%'"
                    Else
                        dv.RowFilter = "DS_FORMULARIO <> ''"
                    End If

                    dgv_Acessos_Agricola.DataSource = dv

                Case Is = "Arquivos"
                    dv = New Data.DataView(Ds_Exportacao.Tables(0))

                    If Trim(txt_Localizar_Texto.Text) <> "" Then
                        dv.RowFilter = "DS_FORMULARIO LIKE '%" + Escapa_Filtro(txt_Localizar_Texto.Text) + "%'"
                    Else
                        dv.RowFilter = "DS_FORMULARIO <> ''"
                    End If

                    dgv_Acessos_Exportacao.DataSource = dv

                ' These four tabs, and any caption not listed, are matched but left untouched, so
                ' searching there has no effect.
                Case Is = "Natureza Estoque"

                Case Is = "Empresas"

                Case Is = "Filiais"

                Case Is = "Contas Correntes"

            End Select

        Catch ex As Exception
            ' Failures, such as a DataSet with no table 0 or a malformed filter expression, are
            ' reported through Trata_Erros instead of propagating.
            Call Trata_Erros(ex.Message + vbCrLf + "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' An explicit search button runs the same filter that typing triggers.
    ''' </summary>
    Private Sub btn_Localizar_Texto_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Localizar_Texto.Click
        Call Localizar_Grid()
    End Sub
    Private Sub txt_Localizar_Texto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Localizar_Texto.GotFocus
        ' The search box sits in a ToolStrip, so it uses the ToolStrip variants of the focus
        ' helpers.
        Call ComFocus_ToolStrip(Me, txt_Localizar_Texto, "Digite o Texto a Localizar.", 1)
    End Sub
    Private Sub txt_Localizar_Texto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Localizar_Texto.LostFocus
        Call SemFocus_ToolStrip(Me, txt_Localizar_Texto, 1)
    End Sub
    Private Sub txt_Localizar_Texto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Localizar_Texto.KeyPress
        ' KeyPress fires before the character is added to the box, so the filter is posted with
        ' BeginInvoke to run after the keystroke is applied. A call made directly here would
        ' search the text from before the key.
        Me.BeginInvoke(New MethodInvoker(AddressOf Localizar_Grid))
    End Sub

End Class
