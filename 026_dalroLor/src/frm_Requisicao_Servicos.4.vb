' Maintains the service items of one requisition inside the requisition form. It loads item totals
' and the item grid for the number in ed_Requisicao, can derive a quantity from start and end
' times, formats the value fields, renumbers items, and maps keys and close events to actions. On
' Shown the recordsets are bound to CnBanco, then Novo, Carrega_Dados_Cabecalho and
' Carrega_Totais_Itens run. Carrega_Totais_Itens calls Carrega_Grid_Itens and then Formata_Campos,
' which calls Calcula_Horas first. Shared state is held in the recordsets TbRequisicao_Total,
' TbRequisicaoServicos and TbPermissoes, plus flags such as X_Calculou_Horas and the grid position
' in Linha_Atual and iTopRow.
Imports ADODB
Imports System.Windows.Forms
Imports System.Linq

Partial Public Class frm_Requisicao_Servicos
    Inherits System.Windows.Forms.Form

    '
    Private Sub Carrega_Totais_Itens()
        Try

            st_Status.Text = "Aguarde... Atualizando Totais dos Itens."
            Application.DoEvents()

            Dim Sql As String
            Dim Tb As Recordset

            'PEGA OS TOTAIS
            If TbRequisicao_Total.Source = "" Then
                ' The totals recordset is opened only while it has no Source. Later calls only
                ' Requery it, so its WHERE clause keeps the requisition number that was read when
                ' it was first opened.
                Tb = TbRequisicao_Total
                If Tb.State = 1 Then Tb.Close()
                ' COUNT(*) is never null, but SUM over no rows is NULL, so ISNULL makes an empty
                ' requisition read 0 and 0. Val of non-numeric text gives 0, so the filter becomes
                ' CD_REQUISICAO = 0.
                Sql = "SELECT ISNULL(COUNT(*),0) AS NR_QUANTIDADE, ISNULL(SUM(VL_TOTAL),0) AS VL_SERVICOS FROM DBO.TBL_REQUISICAO_SERVICOS WHERE (CD_REQUISICAO = " & CLng(Val(ed_Requisicao.Text)) & ")"
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, TbRequisicao_Total, Sql)
                Sql = String.Empty
                ' Tb was only a local alias for TbRequisicao_Total. Dropping it leaves the shared
                ' recordset open for the Requery below.
                Tb = Nothing
            End If
            '
            With TbRequisicao_Total
                ' Requery runs the stored query again, so the totals include items written since
                ' the recordset was opened.
                .Requery()
                ' The field values are stored as plain text here. Formata_Campos, called below,
                ' turns them into two-decimal display text.
                ed_TotalQuantidade.Text = .Fields("NR_QUANTIDADE").Value
                ed_TotalVl_Servicos.Text = .Fields("VL_SERVICOS").Value
            End With
            '
            Call Carrega_Grid_Itens()
            '
            Call Formata_Campos()
            '
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    '
    Private Sub Calcula_Horas()
        Try
            '
            If btn_Editar.Enabled Then Exit Sub
            ' X_Calculou_Horas is set only after the user accepts the prompt, and this method
            ' never clears it. After one accepted calculation, later calls return here.
            If X_Calculou_Horas = True Then Exit Sub
            If Trim(txt_Hora_Inicio.Text) = "" Then Exit Sub
            If Trim(txt_HrFim.Text) = "" Then Exit Sub
            ' A midnight value in either box counts as "no time entered", so no calculation is
            ' offered.
            If txt_Hora_Inicio.Text = "00:00:00" Or txt_HrFim.Text = "00:00:00" Then Exit Sub
            '
            Dim Hora_Inicio_DB As String
            Dim Hora_Fim_DB As String

            ' For a record that already exists, the times are compared as text with the stored
            ' HR_INICIO and HR_FIM values. Unchanged times skip the prompt, so reformatting a
            ' loaded record does not ask again.
            If IsNumeric(lbl_ID.Text) Then
                Hora_Inicio_DB = TbRequisicaoServicos.Fields("HR_INICIO").Value
                Hora_Fim_DB = TbRequisicaoServicos.Fields("HR_FIM").Value
                If txt_Hora_Inicio.Text = Hora_Inicio_DB And txt_HrFim.Text = Hora_Fim_DB Then Exit Sub
            End If

            ' DefaultButton2 makes No the default, so pressing Enter declines the recalculation.
            If MsgBox("Calcular Valor Total de Acordo com as Horas?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            '
            X_Calculou_Horas = True
            '
            st_Status.Text = "Aguarde... Calculando Horas."
            Application.DoEvents()
            '
            Dim Hora_Inicio As String = txt_Hora_Inicio.Text
            Dim Hora_Fim As String = txt_HrFim.Text
            Dim Diferenca_Horas As String

            '
            Diferenca_Horas = DateDiff(DateInterval.Minute, CDate(Hora_Inicio), CDate(Hora_Fim))
            If Diferenca_Horas > 0 Then
                ' Diferenca_Horas is a String, so the minutes are converted for the division and
                ' the result is stored back as text. For example, 150 / 60 = 2.5 hours, which
                ' becomes the quantity.
                Diferenca_Horas = Diferenca_Horas / 60
                '
                txt_NrQuantidade.Text = Diferenca_Horas
                '
            End If
            '
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    '
    Private Sub Formata_Campos()
        Try

            ' Calcula_Horas runs first, so an hour-based quantity is already in place before it is
            ' formatted and multiplied into the line total.
            Call Calcula_Horas()

            st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            ' Non-numeric fields are reset to defaults (0 for values, 1 for quantity) so that the
            ' CDbl calls below do not throw on empty or invalid text.
            If Not IsNumeric(txt_VlUnitario.Text) Then txt_VlUnitario.Text = 0
            If Not IsNumeric(ed_VlTotal.Text) Then ed_VlTotal.Text = 0
            If Not IsNumeric(txt_NrQuantidade.Text) Then txt_NrQuantidade.Text = 1

            If Not IsNumeric(ed_TotalQuantidade.Text) Then ed_TotalQuantidade.Text = 0
            '
            If Not IsNumeric(ed_TotalVl_ISS.Text) Then ed_TotalVl_ISS.Text = 0
            If Not IsNumeric(ed_TotalVl_INSS.Text) Then ed_TotalVl_INSS.Text = 0
            If Not IsNumeric(ed_TotalVl_IRRF.Text) Then ed_TotalVl_IRRF.Text = 0
            If Not IsNumeric(ed_TotalVl_Servicos.Text) Then ed_TotalVl_Servicos.Text = 0
            If Not IsNumeric(ed_TotalVlBase_ISS.Text) Then ed_TotalVlBase_ISS.Text = 0
            If Not IsNumeric(ed_TotalVl_ISSRetido.Text) Then ed_TotalVl_ISSRetido.Text = 0

            ' The configured number of decimal places selects the format. For example, with 2
            ' places the quantity 1234.5 becomes 1,234.50, using the current culture's separators.
            ' A setting outside 0 to 7 leaves the text as typed.
            Select Case Numero_Casas_Decimais_Quantidade
                Case 0
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#0")
                Case 1
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,#0.0")
                Case 2
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,##0.00")
                Case 3
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,###0.000")
                Case 4
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,####0.0000")
                Case 5
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,#####0.00000")
                Case 6
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,######0.000000")
                Case 7
                    txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,#######0.0000000")
            End Select

            ' Uses the same 0 to 7 scheme as the quantity, driven by its own setting for the unit
            ' price.
            Select Case Numero_Casas_Decimais_Vl_Unitario
                Case 0
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#0")
                Case 1
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,#0.0")
                Case 2
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,##0.00")
                Case 3
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,###0.000")
                Case 4
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,####0.0000")
                Case 5
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,#####0.00000")
                Case 6
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,######0.000000")
                Case 7
                    txt_VlUnitario.Text = Format(CDbl(txt_VlUnitario.Text), "#,#######0.0000000")
            End Select

            ed_TotalQuantidade.Text = Format(ed_TotalQuantidade.Text, "Standard")
            '
            ed_TotalVl_ISS.Text = Format(ed_TotalVl_ISS.Text, "Standard")
            ed_TotalVl_INSS.Text = Format(ed_TotalVl_INSS.Text, "Standard")
            ed_TotalVl_IRRF.Text = Format(ed_TotalVl_IRRF.Text, "Standard")
            ed_TotalVl_Servicos.Text = Format(ed_TotalVl_Servicos.Text, "Standard")
            ed_TotalVlBase_ISS.Text = Format(ed_TotalVlBase_ISS.Text, "Standard")
            ed_TotalVl_ISSRetido.Text = Format(ed_TotalVl_ISSRetido.Text, "Standard")
            '
            ed_VlTotal.Text = CDbl(txt_NrQuantidade.Text) * CDbl(txt_VlUnitario.Text)
            ed_VlTotal.Text = Format(ed_VlTotal.Text, "Standard")
            '
            st_Status.Text = "Pronto."
            '
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    '
    Private Sub Carrega_Grid_Itens()
        Try
            ' A new DataSet and BindingSource are built on every call, so the grid is rebound to
            ' freshly read data each time.
            Dim Conjunto As New DataSet
            Dim Origem_Dados As New BindingSource
            '
            'CARREGA ITENS
            Dim SQL As String = "SELECT * FROM DBO.SEL_REQUISICAO_SERVICOS WHERE (CD_REQUISICAO = " & CLng(Val(ed_Requisicao.Text)) & ") ORDER BY CD_ITEM"
            '
            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()
            '
            Call Loading_Inicia(False)
            '
            Call Set_Data_Pesquisa(SQL, Conjunto, "SEL_REQUISICAO_SERVICOS", 0)
            Origem_Dados.DataSource = Conjunto
            Origem_Dados.DataMember = Conjunto.Tables("SEL_REQUISICAO_SERVICOS").TableName
            '
            dgv_Detalhamento.DataSource = Origem_Dados
            '
            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            Else
                If dgv_Detalhamento.RowCount > 0 Then
                    dgv_Detalhamento.ClearSelection()
                    ' Restores the previous selection and scroll position. Linha_Atual must be
                    ' below RowCount and iTopRow must be a valid row, otherwise the exception goes
                    ' to Trata_Erros.
                    If Linha_Atual >= 0 Then
                        dgv_Detalhamento.Rows(0).Selected = False
                        dgv_Detalhamento.Rows(Linha_Atual).Selected = True
                        dgv_Detalhamento.Rows(Linha_Atual).Cells(0).Selected = True
                        dgv_Detalhamento.FirstDisplayedScrollingRowIndex = iTopRow
                    End If
                End If
            End If
            '
            Call Loading_Fim(False)
            '
            SQL = String.Empty
            st_Status.Text = "Pronto."
            '
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    '
    Private Sub Atualiza_Item()
        Try
            '
            Dim Tb As Recordset = New Recordset
            Dim SqlString As String
            Dim ControlAux As Integer

            '
            With Tb
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            '
            SqlString = "SELECT * FROM DBO.TBL_REQUISICAO_SERVICOS WHERE (CD_REQUISICAO = " & CLng(Val(ed_Requisicao.Text)) & ") ORDER BY CD_ITEM"
            '
            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, Tb, SqlString)
            SqlString = String.Empty
            '
            If Tb.RecordCount > 0 Then
                ' Renumbers the items 1, 2, 3… in their current CD_ITEM order, closing any gaps.
                ' For example, items 1, 3, 4 become 1, 2, 3. Each row's new number is never larger
                ' than its old one, so with distinct item numbers each UPDATE matches only the row
                ' being read. The client-side recordset keeps returning the values it first read
                ' while the updates run.
                ControlAux = 1
                Tb.MoveFirst()
                Do While Not Tb.EOF
                    '
                    CnBanco.Execute("UPDATE DBO.TBL_REQUISICAO_SERVICOS SET CD_ITEM = " & ControlAux & " WHERE (CD_REQUISICAO = " & CLng(Val(ed_Requisicao.Text)) & ") AND (CD_ITEM = " & Tb.Fields("CD_ITEM").Value & ")")
                    ControlAux += 1
                    '
                    Tb.MoveNext()
                Loop
            End If
            '
            Tb.Close()
            Tb = Nothing

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    '
    Private Sub Alinha_Header()
        Try
            ' Sets header alignment by column position (0 to 1 centered, 2 left, 3 to 5 right).
            ' The grid must already have at least six columns.
            dgv_Detalhamento.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            dgv_Detalhamento.Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            dgv_Detalhamento.Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns(4).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns(5).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            ' With AutoGenerateColumns off, binding in Carrega_Grid_Itens fills the designed
            ' columns instead of adding new ones. Shown calls this method before the first grid
            ' load.
            dgv_Detalhamento.AutoGenerateColumns = False
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    '
    Private Sub frm_Requisicao_Servicos_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            '
            If TbRequisicaoServicos.State = 1 Then TbRequisicaoServicos.Close()
            TbRequisicaoServicos = Nothing
            '
            If TbRequisicao_Total.State = 1 Then TbRequisicao_Total.Close()
            TbRequisicao_Total = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing
            '
            Call Libera_Form(Me)
            '
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    '
    Private Sub frm_Requisicao_Servicos_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' e.Shift is compared with 0, so each shortcut fires only when Shift is not held.
            ' Setting Handled to False lets the key continue to other handlers.
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                '
                e.Handled = False
                Call Novo(0)
                '
                If txt_Servico.Enabled = True Then txt_Servico.Focus()
                '
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                '
                e.Handled = False
                Call Gravar(0)
                '
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                '
                e.Handled = False
                Call Relatorio()
                '
            ElseIf e.KeyCode = Cd_Editar And e.Shift = 0 Then
                '
                e.Handled = False
                Call Alterar()
                '
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                '
                e.Handled = False
                Call Excluir()
                '
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                '
                e.Handled = False
                ' Focus moves to the service code box before Cancelar runs.
                If txt_Servico.Enabled = True Then txt_Servico.Focus()
                Call Cancelar()
                '
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                '
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_REQUISICAO_SERVICOS", "SEL_REQUISICAO_SERVICOS")
                '
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                '
                e.Handled = False
                Me.Close()
                '
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    '
    Private Sub frm_Requisicao_Servicos_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    '
    Private Sub frm_Requisicao_Servicos_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            ' Permissions are loaded first because FormClosing reads TbPermissoes. Both recordsets
            ' must be bound to CnBanco before Novo and the totals load open them.
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            '
            Call Alinha_Header()
            '
            Call Carrega_Imagens()
            '
            Call Carrega_Configuracoes_Formulario(Me)
            Call Carrega_Configuracoes_Filial()
            '
            Call Cria_TxtFoco(Me)
            '
            TbRequisicaoServicos.ActiveConnection = CnBanco
            TbRequisicaoServicos.CursorLocation = CursorLocationEnum.adUseClient
            '
            TbRequisicao_Total.ActiveConnection = CnBanco
            TbRequisicao_Total.CursorLocation = CursorLocationEnum.adUseClient

            'DADOS PADRAO
            Dim Dt As New DataSet

            ' Only the first row of the user settings is read. An empty result keeps
            ' X_Altera_Requisicao_Parcial at its current value.
            Dt = Get_Configuracoes_Usuario()

            If Dt.Tables.Count > 0 Then
                If Dt.Tables(0).Rows.Count > 0 Then
                    X_Altera_Requisicao_Parcial = Dt.Tables(0).Rows(0).Item("X_ALTERA_REQUISICAO_PARCIAL").ToString
                End If
            End If
            '
            Call Novo(0)
            '
            Call Carrega_Dados_Cabecalho()
            '
            Call Carrega_Totais_Itens()
            '
            Me.WindowState = FormWindowState.Maximized

            ' When a caller has set Frm_Nome to CHAMOU_CADASTRO with a positive Codigo_Pesquisado,
            ' Localizar runs and the status rules below are skipped.
            Select Case Frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Call Localizar()
                        Exit Sub
                    End If
            End Select

            ' The status is read from frm_Requisicao. Status 2 always runs Localizar with
            ' Codigo_Pesquisado = 1. Status 3 does so only when X_Altera_Requisicao_Parcial is
            ' False. A non-numeric status makes CDbl throw, and Trata_Erros handles it.
            If CDbl(frm_Requisicao.ed_Status.Text) = 2 Then
                Codigo_Pesquisado = 1
                Call Localizar()
            ElseIf X_Altera_Requisicao_Parcial = False Then
                If CDbl(frm_Requisicao.ed_Status.Text) = 3 Then
                    Codigo_Pesquisado = 1
                    Call Localizar()
                End If
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    '
    Private Sub frm_Requisicao_Servicos_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub
    '
    Private Sub frm_Requisicao_Servicos_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Only users whose permission row has X_Alterar set get the save prompt and the
            ' ErrorProvider check. For other users the form closes without either.
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                '
                If btn_Editar.Enabled = False Then
                    '
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.ApplicationModal + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            ' Cancel keeps the form open and skips the ErrorProvider check below.
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Call Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                ' Choosing No while the MDI parent is closing disposes the form
                                ' directly.
                                MyBase.Dispose()
                            End If
                    End Select
                End If
                ' After Yes or No, and also when no edit is in progress, the close is cancelled
                ' according to Verifica_ErrorProvider.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    '
    Private Sub btn_Produto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            '
            Frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqServicos, "frm_Servicos", False, False)
            '
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    '
    Private Sub txt_Servico_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Servico.GotFocus
        ' ComFocus and SemFocus are called as a pair on entry and exit of the service code box.
        Call ComFocus(Me, txt_Servico, "Código do Serviço.", 0)
    End Sub
    '
    Private Sub txt_Servico_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Servico.LostFocus
        Call SemFocus(Me, txt_Servico, 1)
    End Sub
    '
    Private Sub txt_Servico_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Servico.KeyPress
        ' Each typed character is replaced by the character whose code Numeros returns for the
        ' typed character's code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
End Class
