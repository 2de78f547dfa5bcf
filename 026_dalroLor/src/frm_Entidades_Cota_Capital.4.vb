' Manages the capital-share entries of the client or supplier chosen on the calling form. Load
' takes the entity code from that form, and Shown then loads the grid of entries and totals their
' settled payments into a balance. Each toolbar button sends its configured shortcut key, so
' buttons and keyboard go through the same KeyDown dispatcher. That dispatcher calls the new,
' save, search, print, edit, delete, cancel, info and exit routines. FormClosing offers to save
' pending edits, and FormClosed closes the ADO recordsets and releases the form.
Imports ADODB

Partial Public Class frm_Entidades_Cota_Capital
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills dgv_Detalhamento with the entity's share entries and then works out the balance. The
    ''' balance is the settled receivable payments of the entry rows minus the settled payable
    ''' payments of the exit rows. It writes it to lbl_VlSaldo_Total, and also writes each row's
    ''' count of settled shares into its NR_QUANTIDADE cell.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()
        Try
            Dim Ds As DataSet = New DataSet
            Dim ViewSeqControl = New BindingSource

            ' CLng makes a non-numeric Cod_Entidade throw before any query runs, and the catch
            ' then reports it. Only rows flagged as client or as supplier come back, in CD_ID
            ' order, which is also the order the totals loop walks.
            Dim SQL = "SELECT CD_LANCAMENTO_CR, CD_LANCAMENTO_CP, CD_ID, CD_ENTIDADE, NR_QUANTIDADE_COTA, VL_COTA, VL_TOTAL_COTA, NR_OPERACAO, DS_OPERACAO, CD_FORMA_PAGAMENTO, DS_FORMA_PAGAMENTO, DS_OBS " &
                                "FROM DBO.SEL_ENTIDADES_COTA_CAPITAL WHERE (CD_ENTIDADE = " & CLng(Cod_Entidade) & ") AND (X_CLIENTE = 1 OR X_FORNECEDOR = 1) ORDER BY CD_ID"

            st_Status.Text = "Aguarde... Pesquisando Cotas."
            ' DoEvents lets the status text repaint before the query blocks the UI thread.
            Application.DoEvents()

            Loading_Inicia(False)

            ' The result table is named SEL_ENTIDADES_COTA_CAPITAL, and the DataMember below looks
            ' it up by that same name, so the two strings must match.
            Set_Data_Pesquisa(SQL, Ds, "SEL_ENTIDADES_COTA_CAPITAL", 0)

            ViewSeqControl.DataSource = Ds
            ViewSeqControl.DataMember = Ds.Tables("SEL_ENTIDADES_COTA_CAPITAL").TableName

            dgv_Detalhamento.DataSource = ViewSeqControl

            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            Else
                ' Linha_Atual is read here but set elsewhere in the class; when it is positive the
                ' automatic selection of the first row is removed.
                If Linha_Atual > 0 Then
                    dgv_Detalhamento.Rows(0).Selected = False
                End If
            End If

            '--------------------------------------------------------------
            'Monta Saldo Atual Disponivel
            Vl_Baixa_CR = 0
            Vl_Baixa_CP = 0
            Qtde_Baixas_CR = 0
            Qtde_Baixas_CP = 0

            ' Only rows whose DS_OPERACAO is exactly "0-Entrada" or "1-Saída" count. Any other
            ' text leaves both totals and the row's NR_QUANTIDADE unchanged.
            For I As Integer = 0 To dgv_Detalhamento.RowCount - 1
                If dgv_Detalhamento.Rows(I).Cells("DS_OPERACAO").Value = "0-Entrada" Then

                    ' The first and later branches give the same result, because assigning to a
                    ' zero total equals adding to it. Example: entry rows whose receivable
                    ' payments sum to 100 and 50 give Vl_Baixa_CR = 150. A first row that sums to
                    ' 0 keeps the next row in this assigning branch.
                    If Vl_Baixa_CR = 0 Then 'Qdo Primeiro Lançamento CR
                        ' Rows without a receivable entry code (DBNull or Nothing) add nothing to
                        ' the total. Only payments with VL_PAGAMENTO > 0 are summed.
                        If Not IsDBNull(dgv_Detalhamento.Rows(I).Cells("CD_LANCAMENTO_CR").Value) Then
                            If Not dgv_Detalhamento.Rows(I).Cells("CD_LANCAMENTO_CR").Value Is Nothing Then
                                Vl_Baixa_CR = Busca_SUM("VL_PAGAMENTO",
                                                        "TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS",
                                                        "(CD_LANCAMENTO = " & dgv_Detalhamento.Rows(I).Cells("CD_LANCAMENTO_CR").Value & ") AND (VL_PAGAMENTO > 0)")
                            End If
                        End If
                    Else 'Qdo outros lançamentos dps do primeiro
                        If Not IsDBNull(dgv_Detalhamento.Rows(I).Cells("CD_LANCAMENTO_CR").Value) Then
                            If Not dgv_Detalhamento.Rows(I).Cells("CD_LANCAMENTO_CR").Value Is Nothing Then
                                Vl_Baixa_CR_Aux = Busca_SUM("VL_PAGAMENTO",
                                                             "TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS",
                                                             "(CD_LANCAMENTO = " & dgv_Detalhamento.Rows(I).Cells("CD_LANCAMENTO_CR").Value & ") AND (VL_PAGAMENTO > 0)")
                                Vl_Baixa_CR += Vl_Baixa_CR_Aux
                            End If
                        End If
                    End If

                    ' Qtde_Baixas_CR is zeroed before the loop and after every row, so this block
                    ' runs for each entry row. Every entry row therefore gets its own count.
                    If Qtde_Baixas_CR = 0 Then 'Qde de Lançamentos Baixados
                        If Not IsDBNull(dgv_Detalhamento.Rows(I).Cells("CD_LANCAMENTO_CR").Value) Then
                            If Not dgv_Detalhamento.Rows(I).Cells("CD_LANCAMENTO_CR").Value Is Nothing Then
                                Qtde_Baixas_CR = Busca_Campo_Tabela(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name,
                                                        "NR_QUANTIDADE_COTAS_BAIXADAS_CR",
                                                        "SEL_ENTIDADES_COTA_CAPITAL_ARECEBER_BAIXADOS",
                                                        "(CD_LANCAMENTO_CR = " & dgv_Detalhamento.Rows(I).Cells("CD_LANCAMENTO_CR").Value & ") AND (CD_ENTIDADE = " & dgv_Detalhamento.Rows(I).Cells("CD_ENTIDADE").Value & ")",
                                                        "", "")
                            End If
                        End If

                        ' A blank lookup result is turned into 0 so that CDbl below does not fail.
                        ' A row with no receivable code also keeps 0 and shows 0 settled shares.
                        If Trim(Qtde_Baixas_CR) = "" Then
                            Qtde_Baixas_CR = 0
                        End If
                        dgv_Detalhamento.Rows(I).Cells("NR_QUANTIDADE").Value = CDbl(Qtde_Baixas_CR)
                        ' The count is cleared so the next entry row looks up its own value and
                        ' does not reuse this row's.
                        Qtde_Baixas_CR = 0
                    End If
                ElseIf dgv_Detalhamento.Rows(I).Cells("DS_OPERACAO").Value = "1-Saída" Then
                    ' Mirrors the entry branch, but sums payments from the payable settlements
                    ' table using CD_LANCAMENTO_CP.
                    If Vl_Baixa_CP = 0 Then 'Qdo Primeiro Lançamento CP
                        If Not IsDBNull(dgv_Detalhamento.Rows(I).Cells("CD_LANCAMENTO_CP").Value) Then
                            If Not dgv_Detalhamento.Rows(I).Cells("CD_LANCAMENTO_CP").Value Is Nothing Then
                                Vl_Baixa_CP = Busca_SUM("VL_PAGAMENTO",
                                                        "TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS",
                                                        "(CD_LANCAMENTO = " & dgv_Detalhamento.Rows(I).Cells("CD_LANCAMENTO_CP").Value & ") AND (VL_PAGAMENTO > 0)")
                            End If
                        End If
                    Else 'Qdo outros lançamentos dps do primeiro
                        If Not IsDBNull(dgv_Detalhamento.Rows(I).Cells("CD_LANCAMENTO_CP").Value) Then
                            If Not dgv_Detalhamento.Rows(I).Cells("CD_LANCAMENTO_CP").Value Is Nothing Then
                                Vl_Baixa_CP_Aux = Busca_SUM("VL_PAGAMENTO",
                                                             "TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS",
                                                             "(CD_LANCAMENTO = " & dgv_Detalhamento.Rows(I).Cells("CD_LANCAMENTO_CP").Value & ") AND (VL_PAGAMENTO > 0)")
                                Vl_Baixa_CP += Vl_Baixa_CP_Aux
                            End If
                        End If
                    End If

                    ' Like the receivable count, this is reset after every exit row, so each exit
                    ' row does its own lookup.
                    If Qtde_Baixas_CP = 0 Then 'Qde de Lançamentos Baixados
                        If Not IsDBNull(dgv_Detalhamento.Rows(I).Cells("CD_LANCAMENTO_CP").Value) Then
                            If Not dgv_Detalhamento.Rows(I).Cells("CD_LANCAMENTO_CP").Value Is Nothing Then
                                Qtde_Baixas_CP = Busca_Campo_Tabela(Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name,
                                                        "NR_QUANTIDADE_COTAS_BAIXADAS_CP",
                                                        "SEL_ENTIDADES_COTA_CAPITAL_APAGAR_BAIXADOS",
                                                        "(CD_LANCAMENTO_CP = " & dgv_Detalhamento.Rows(I).Cells("CD_LANCAMENTO_CP").Value & ") AND (CD_ENTIDADE = " & dgv_Detalhamento.Rows(I).Cells("CD_ENTIDADE").Value & ")",
                                                        "", "")
                            End If
                        End If

                        If Trim(Qtde_Baixas_CP) = "" Then
                            Qtde_Baixas_CP = 0
                        End If
                        dgv_Detalhamento.Rows(I).Cells("NR_QUANTIDADE").Value = CDbl(Qtde_Baixas_CP)
                        Qtde_Baixas_CP = 0
                    End If
                End If
            Next
            ' Example: settled receivables of 150 and settled payables of 30 show a balance of
            ' 120. CStr applies no number formatting here.
            lbl_VlSaldo_Total.Text = CStr(Vl_Baixa_CR - Vl_Baixa_CP)
            '-------------------------------------------------------------------
            Loading_Fim(False)
            Formata_Campos()

            ' The totals are cleared once they are shown, so a later reload starts from zero
            ' whatever happens in between.
            Vl_Baixa_CR = 0
            Vl_Baixa_CP = 0
            Dim Lancamentos = String.Empty

            st_Status.Text = "Pronto."
        Catch Ex As System.Exception
            ' Every failure in the load or the totals loop goes to Trata_Erros with the message
            ' and the method name. The grid may then be left partly filled.
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the header alignment of the grid's columns by name, so each name used here must already
    ''' exist as a column in dgv_Detalhamento.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Detalhamento.Columns("CD_LANCAMENTO").HeaderCell.Style.Alignment = Windows.Forms.DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("CD_ID").HeaderCell.Style.Alignment = Windows.Forms.DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("NR_QUANTIDADE_COTA").HeaderCell.Style.Alignment = Windows.Forms.DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("VL_COTA").HeaderCell.Style.Alignment = Windows.Forms.DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_TOTAL_COTA").HeaderCell.Style.Alignment = Windows.Forms.DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("DS_OPERACAO").HeaderCell.Style.Alignment = Windows.Forms.DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("CD_FORMA_PAGAMENTO").HeaderCell.Style.Alignment = Windows.Forms.DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("DS_FORMA_PAGAMENTO").HeaderCell.Style.Alignment = Windows.Forms.DataGridViewContentAlignment.MiddleLeft
            dgv_Detalhamento.Columns("DS_OBS").HeaderCell.Style.Alignment = Windows.Forms.DataGridViewContentAlignment.MiddleLeft

            ' Shown runs this before Carrega_Grid_Itens binds the grid. With AutoGenerateColumns
            ' off, binding the data does not add a column for each field of the query.
            dgv_Detalhamento.AutoGenerateColumns = False
        Catch Ex As System.Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Entidades_Cota_Capital_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' State 1 is ADO's open state, so only open recordsets are closed before the
            ' references are released.
            If TbCota_Capital.State = 1 Then TbCota_Capital.Close()
            TbCota_Capital = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Call Libera_Form(Me)
        Catch Ex As System.Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Every command, including the toolbar buttons that send their key, is dispatched here. Select
    ''' Case True runs the first Case whose key code matches with Shift not held, and keys that
    ''' match no Case are ignored.
    ''' </summary>
    Private Sub frm_Entidades_Cota_Capital_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            Dim Key As Integer = e.KeyCode
            Select Case True
                Case (Key = Cd_Novo And e.Shift = 0)
                    e.Handled = False
                    If txt_Quantidade_Cota.Enabled = True Then
                        txt_Quantidade_Cota.Focus()
                    End If
                    Novo(0)
                Case (Key = Cd_Salvar And e.Shift = 0)
                    e.Handled = False
                    ' When lbl_ID holds no numeric id, Gravar gets 1, otherwise 0.
                    If Not IsNumeric(lbl_ID.Text) Then
                        Gravar(1)
                    Else
                        Gravar(0)
                    End If
                Case (Key = Cd_Pesquisar And e.Shift = 0)
                    e.Handled = False
                    ' A user with change permission whose edit button is disabled is asked whether
                    ' to save first. The question only comes when Verifica_Localizar returns true
                    ' for this entity, and its default answer is No.
                    If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                        If btn_Editar.Enabled = False Then
                            If Verifica_Localizar(Cod_Entidade, "TBL_ENTIDADES_COTA_CAPITAL", "CD_ENTIDADE", 0) Then
                                Select Case MsgBox("Salvar Registro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title)
                                    Case vbYes
                                        If Not IsNumeric(lbl_ID.Text) Then
                                            Gravar(1)
                                        Else
                                            Gravar(0)
                                        End If
                                    Case vbNo
                                        frm_Principal.ErrorProvider.Clear()
                                End Select
                            End If
                        End If
                    End If
                    ' Localizar runs only when Verifica_ErrorProvider returns false, so validation
                    ' errors still pending on the form stop the search.
                    If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                    Else
                        Localizar()
                    End If
                Case (Key = Cd_Imprimir And e.Shift = 0)
                    e.Handled = False
                    Relatorio()
                Case (Key = Cd_Editar And e.Shift = 0)
                    e.Handled = False
                    Alterar()
                Case (Key = Cd_Excluir And e.Shift = 0)
                    e.Handled = False
                    Excluir()
                Case (Key = Cd_Cancelar And e.Shift = 0)
                    e.Handled = False
                    ' Focus moves to the quantity field before Cancelar runs, and only while that
                    ' field is enabled.
                    If txt_Quantidade_Cota.Enabled = True Then
                        txt_Quantidade_Cota.Focus()
                    End If
                    Cancelar()
                Case (Key = Cd_InfoTab And e.Shift = 0)
                    e.Handled = False
                    Informacao_Tabelas(Me, "TBL_ENTIDADES_COTA_CAPITAL", "SEL_ENTIDADES_COTA_CAPITAL")
                Case (Key = Cd_Sair And e.Shift = 0)
                    e.Handled = False
                    Me.Close()
            End Select
        Catch Ex As System.Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Entidades_Cota_Capital_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            Enter_Tab(Me, e)
        Catch Ex As System.Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' When the form was opened from a cadastro with a searched code, it goes straight to
    ''' Localizar. Otherwise it aligns the headers, loads the grid and the totals, and fills the
    ''' operation date from the server when the field holds no valid date.
    ''' </summary>
    Private Sub frm_Entidades_Cota_Capital_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            If Frm_Nome = "CHAMOU_CADASTRO" AndAlso Codigo_Pesquisado > 0 Then
                Localizar()
            Else
                Alinha_Header()
                Carrega_Grid_Itens()
                Formata_Campos()

                If Not IsDate(txt_DataOperacao.Text) Then
                    txt_DataOperacao.Text = Busca_DataHora_Servidor(1)
                End If

                Me.WindowState = FormWindowState.Maximized
            End If

        Catch Ex As System.Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Prepares the form and the recordset, then reads the entity code from the calling form. Load
    ''' runs before Shown, so Cod_Entidade is set before Carrega_Grid_Itens uses it.
    ''' </summary>
    Private Sub frm_Entidades_Cota_Capital_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Call New nMivorio.TabOrder.TabOrderManager(Me).SetTabOrder(nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst)
            ' TbPermissoes is filled here and read later by KeyDown and FormClosing for X_ALTERAR,
            ' so those handlers depend on this call having succeeded.
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            frm_Detalhamento = Frm_Nome
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)
            Me.WindowState = FormWindowState.Maximized

            TbCota_Capital.ActiveConnection = CnBanco
            ' The recordset uses the shared connection CnBanco with a client-side cursor.
            TbCota_Capital.CursorLocation = CursorLocationEnum.adUseClient

            Dim ds As New DataSet
            ds = Get_Configuracoes_Financeiras()

            ' The automatic-installments flag is read from the first row of the first table, and
            ' only when such a row exists. Otherwise it keeps its earlier value.
            If ds.Tables.Count > 0 Then
                If ds.Tables(0).Rows.Count > 0 Then
                    X_Gera_Parcelas_Automaticamente_Lancamento_Contas_Pagar_Receber = CBool(ds.Tables(0).Rows(0)("X_GERA_PARCELAS_AUTOMATICAMENTE_LANCAMENTO_CONTAS_PAGAR_RECEBER").ToString)
                End If
            End If

            ' Only these two caller names set Cod_Entidade; any other caller leaves the value it
            ' already held.
            If Frm_Chamou = "frm_Clientes_Cota_Capital" Then
                Cod_Entidade = frm_Clientes.txt_Codigo.Text
            ElseIf Frm_Chamou = "frm_Fornecedor_Cota_Capital" Then
                Cod_Entidade = frm_Fornecedor.txt_Codigo.Text
            End If

            Call Novo(0)

        Catch Ex As System.Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Entidades_Cota_Capital_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Users without change permission close with no prompt and no error check.
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    ' The default button is Cancel. Cancel keeps the form open, Yes saves through
                    ' Gravar(0), and No drops the pending errors and disposes the form when the
                    ' MDI parent is closing.
                    Select Case MsgBox(Text & " não salvo." & vbCr & "Salvar Registro?", vbQuestion + vbYesNoCancel + vbDefaultButton3, My.Application.Info.Title)
                        Case vbCancel : e.Cancel = True : Exit Sub
                        Case vbYes : Call Gravar(0)
                        Case vbNo : frm_Principal.ErrorProvider.Clear()
                                    If e.CloseReason = CloseReason.MdiFormClosing Then
                                        Me.Dispose()
                                    End If
                    End Select
                End If
                ' After the prompt, any error still shown on the form's ErrorProvider cancels the
                ' close. A save that leaves errors therefore keeps the form open.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As System.Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#Region "Botões"
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            ' The button sends the key description wrapped in braces as a keystroke, so the click
            ' runs the same KeyDown path as the key itself. Every button below works the same way.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch Ex As System.Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch Ex As System.Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch Ex As System.Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch Ex As System.Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch Ex As System.Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch Ex As System.Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch Ex As System.Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch Ex As System.Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch Ex As System.Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

End Class
