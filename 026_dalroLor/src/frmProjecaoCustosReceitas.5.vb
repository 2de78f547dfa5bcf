' Maintains the cost lines of one contract in TBL_CONTRATOS_GESTAO_CUSTOS. Each line gives a cost
' centre, the optional CD_CONTA_GERENCIAL, CD_VEICULO, CD_OBRA and CD_ENTIDADE codes, a percentage
' and a cost value. Toolbar buttons only send configured function keys, and the form's KeyDown
' handler maps those keys to Novo, Gravar, Alterar, Excluir, Cancelar and Close. Gravar validates
' the fields, writes through the ADODB recordset TbDesdobramento, then refreshes the header
' through Localizar, the grid and the totals. Double-clicking a grid row sets CodigoItem and
' Linha_Atual, which Gravar uses to pick the row to edit and CarregaGridItens uses to reselect it.
Imports ADODB
Imports System.Text
Imports System.ComponentModel
Partial Public Class frmProjecaoCustosReceitas
    Inherits Form

    ''' <summary>
    ''' Comando is not read inside this method; callers pass 0.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If btn_Salvar.Enabled = False Then Exit Sub

            ' Sending TAB moves focus off the field being typed in, so its Validating handler runs
            ' and its text is committed before the values are checked and formatted.
            SendKeys.Send("{TAB}")
            FormataCampos()

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            If Not IsNumeric(txtCentroCusto.Text) Then Provider_Erro(frm_Principal.ErrorProvider, Me.txtCentroCusto, "Código do Centro de Custo é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            ' CDbl throws on a non-numeric percentage; the Catch block then reports the error
            ' instead of flagging the field.
            If CDbl(txtNrPercentual.Text) <= 0 Then Provider_Erro(frm_Principal.ErrorProvider, Me.txtNrPercentual, "O Percentual deve ser Maior que Zero.", ErrorIconAlignment.MiddleLeft)
            ' The percentages of the contract's other items, excluding this CD_ITEM, plus the new
            ' value must not exceed 100; e.g. others summing 70 plus a new 40 gives 110 and flags
            ' the field, while 70 plus 30 passes.
            If ToDouble(Sum_Campo_Tabela("VL_PERCENTUAL", "TBL_CONTRATOS_GESTAO_CUSTOS", String.Format("(CD_CONTRATO = {0}) AND (CD_ITEM <> {1} )", ToLong(Me.edLancamento.Text, 0), ToLong(txtItem.Text, 0))), 0) + ToDouble(txtNrPercentual.Text, 0) > 100 Then
                Provider_Erro(frm_Principal.ErrorProvider, Me.txtNrPercentual, "O Percentual de todos os Descontos não pode ultrapassar 100%.", ErrorIconAlignment.MiddleLeft)
            End If

            ' All checks above only mark fields on the shared ErrorProvider, so a single test here
            ' decides whether anything was wrong, and nothing is written while any mark remains.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            Loading_Inicia(False)

            With TbDesdobramento
                Dim SQL As New StringBuilder

                If .State = 1 Then .Close()

                ' When CodigoItem is set by a grid double-click, the query narrows to that CD_ID;
                ' otherwise it returns every line of the contract and the edit below lands on the
                ' first row returned.
                SQL.Append(String.Format("SELECT * FROM DBO.TBL_CONTRATOS_GESTAO_CUSTOS WHERE (CD_CONTRATO = {0} )", ToLong(Me.edLancamento.Text, 0)))
                If CodigoItem <> Nothing Then SQL.Append(String.Format("AND TBL_CONTRATOS_GESTAO_CUSTOS.CD_ID = {0}", CodigoItem))

                ' Cursor type 2 and lock type 2 are adOpenDynamic and adLockPessimistic, which
                ' lets the recordset be edited and updated in place.
                .Open(SQL.ToString, , 2, 2)
                SQL.Clear()

                ' A blank lblID means the line has no identity yet, so a new row is added; it also
                ' gets the next CD_ITEM for this contract, the creating user and the server's date
                ' and time.
                If Not IsNumeric(Me.lblID.Text) Then
                    .AddNew()
                    txtItem.Text = Busca_MaxItem("CD_ITEM", "DBO.TBL_CONTRATOS_GESTAO_CUSTOS", String.Format(" CD_CONTRATO = {0} ", ToLong(Me.edLancamento.Text, 0)))
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    .Fields("DT_CADASTRO").Value = Busca_DataHora_Servidor(4)
                End If
                .Fields("CD_ITEM").Value = txtItem.Text
                .Fields("CD_CENTRO_CUSTO").Value = txtCentroCusto.Text

                ' The optional codes are stored as DBNull whenever their box holds no number, so
                ' blank boxes never write zero or text into these columns.
                If IsNumeric(txtContaGerencial.Text) Then
                    .Fields("CD_CONTA_GERENCIAL").Value = txtContaGerencial.Text
                Else
                    .Fields("CD_CONTA_GERENCIAL").Value = System.DBNull.Value
                End If


                .Fields("CD_CONTRATO").Value = Me.edLancamento.Text
                .Fields("CD_EMPRESA").Value = Codigo_Empresa

                If IsNumeric(txtVeiculo.Text) Then .Fields("CD_VEICULO").Value = txtVeiculo.Text Else .Fields("CD_VEICULO").Value = System.DBNull.Value
                If IsNumeric(txtObra.Text) Then .Fields("CD_OBRA").Value = txtObra.Text Else .Fields("CD_OBRA").Value = System.DBNull.Value
                If IsNumeric(txtColaborador.Text) Then .Fields("CD_ENTIDADE").Value = txtColaborador.Text Else .Fields("CD_ENTIDADE").Value = System.DBNull.Value

                .Fields("VL_PERCENTUAL").Value = CDbl(Me.txtNrPercentual.Text)

                .Fields("CD_USUARIOAT").Value = Codigo_Usuario

                ' A blank or whitespace-only note is stored as DBNull rather than an empty string.
                If Not String.IsNullOrWhiteSpace(Trim(txtOBS.Text)) Then
                    .Fields("DS_COMPLEMENTO").Value = Trim(txtOBS.Text)
                Else
                    .Fields("DS_COMPLEMENTO").Value = System.DBNull.Value
                End If

                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                .Fields("VL_CUSTO").Value = CDbl(txtVlCusto.Text)

                ' Update writes the new or edited row; if it fails, the Catch block cancels the
                ' pending edit.
                .Update()
            End With
            frm_Principal.st_Status.Text = "Aguarde... Buscando Total Desdobrado."
            Application.DoEvents()

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            AtualizaItem()
            CodigoItem = Nothing

            ' For a new line, lblID is filled with the identity just generated; both branches then
            ' reload the contract by its number through Codigo_Pesquisado and Localizar.
            If Not IsNumeric(Me.lblID.Text) Then
                Me.lblID.Text = Busca_Identity("DBO.TBL_CONTRATOS_GESTAO_CUSTOS")
                Codigo_Pesquisado = CLng(Me.edLancamento.Text)

                Localizar()
            Else
                Codigo_Pesquisado = CLng(Me.edLancamento.Text)
                Localizar()
            End If

            ' The grid and totals are reloaded after the save so they include the row just
            ' written.
            CarregaGridItens()
            CarregaTotaisItens()


            ' When X_Novo_Registro_Item is set, the New key is sent so another item starts right
            ' after the save.
            If X_Novo_Registro_Item Then SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")


            st_Status.Text = "Pronto."
        Catch ex As Exception
            ' CancelUpdate is attempted only when the recordset is open and positioned on a row,
            ' since without a current row there is no edit to discard.
            If TbDesdobramento.State = 1 AndAlso Not TbDesdobramento.BOF AndAlso Not TbDesdobramento.EOF Then TbDesdobramento.CancelUpdate()
            Call Trata_Erros(String.Format("{0} {1} Natureza do Evento: {2}", ex.Message, vbCrLf, System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando 0 is the user-driven path that checks the button and offers to save; Comando 2
    ''' closes TbDesdobramento before the form is reset.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()
            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub
                ' A disabled Edit button means a record is already being edited, so the user is
                ' asked whether to save it before the screen is cleared.
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            If Comando = 2 Then If TbDesdobramento.State = 1 Then TbDesdobramento.Close()

            Call Type_Cast(Me)
            Call Controla_Botoes(1)

            ' The new line's percentage is set to whatever is left to reach 100; e.g. existing
            ' lines of 30 and 45 leave 25. When the others already exceed 100, the field keeps the
            ' value Type_Cast left.
            Dim DblAtual = ToDouble(Sum_Campo_Tabela("VL_PERCENTUAL", "TBL_CONTRATOS_GESTAO_CUSTOS", String.Format("(CD_CONTRATO = {0}) AND (CD_ITEM <> {1} )", ToLong(Me.edLancamento.Text, 0), ToLong(txtItem.Text, 0))), 0)

            If DblAtual <= 100 Then txtNrPercentual.Text = 100 - DblAtual

            Call FormataCampos()
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(String.Format("{0} {1} Natureza Do Evento: {2}", ex.Message, vbCrLf, System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Each toolbar button only sends its configured function key, so the mouse and keyboard paths
    ''' both run through the KeyDown handler.
    ''' </summary>
    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Call Trata_Erros(String.Format("{0} {1} Natureza do Evento: {2}", ex.Message, vbCrLf, System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Call Trata_Erros(String.Format("{0} {1} Natureza do Evento: {2}", ex.Message, vbCrLf, System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Call Trata_Erros(String.Format("{0} {1} Natureza do Evento: {2}", ex.Message, vbCrLf, System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Try
            ' The calling form's name is stored in frm_Chamou before the search key is sent.
            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Call Trata_Erros(String.Format("{0} {1} Natureza do Evento: {2}", ex.Message, vbCrLf, System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frmProjecaoCustosReceitas_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            ' Each action fires only when Shift is not held.
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Call Novo(0)
                ' When both boxes are enabled the conta gerencial box is focused last, so it ends
                ' up with the focus.
                If txtCentroCusto.Enabled Then txtCentroCusto.Focus()
                If txtContaGerencial.Enabled Then txtContaGerencial.Focus()
                Exit Sub
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Call Gravar(0)
                Exit Sub
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Exit Sub
            ElseIf e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Call Alterar()
                Exit Sub
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Call Excluir()
                Exit Sub
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                If txtCentroCusto.Enabled Then txtCentroCusto.Focus()
                If txtContaGerencial.Enabled Then txtContaGerencial.Focus()
                Call Cancelar()
                Exit Sub
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_CONTRATOS_GESTAO_CUSTOS", "")
                Exit Sub
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Close()
            End If
        Catch ex As Exception
            Call Trata_Erros(String.Format("{0} {1} Natureza Do Evento: {2}", ex.Message, vbCrLf, System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frmProjecaoCustosReceitas_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Each key press is handed to Enter_Tab.
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(String.Format("{0} {1} Natureza Do Evento: {2}", ex.Message, vbCrLf, System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frmProjecaoCustosReceitas_Closed(sender As Object, e As EventArgs) Handles Me.Closed
        ' Each recordset is closed only while open (State 1) and then its reference is released,
        ' before Libera_Form runs.
        If TbDesdobramento.State = 1 Then TbDesdobramento.Close()
        TbDesdobramento = Nothing
        If TbDesdobramentoTotal.State = 1 Then TbDesdobramentoTotal.Close()
        TbDesdobramentoTotal = Nothing
        If TbPermissoes.State = 1 Then TbPermissoes.Close()
        TbPermissoes = Nothing

        Call Libera_Form(Me)
    End Sub
    Private Sub frmProjecaoCustosReceitas_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        Try
            ' The save prompt and the error check only apply to users whose permission row allows
            ' changes; others close without either.
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    ' Cancel is the default button, so pressing Enter keeps the form open.
                    Select Case MsgBox(Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3,
                                   My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Call Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                    End Select
                End If

                ' Closing is blocked while any field is still marked, which also covers a Yes
                ' answer whose save failed validation.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
                If e.Cancel = True Then Exit Sub
            End If
        Catch ex As Exception
            Call Trata_Erros(String.Format("{0} {1} Natureza Do Evento: {2}", ex.Message, vbCrLf, System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txtContaGerencial_Validating(sender As Object, e As CancelEventArgs) Handles txtContaGerencial.Validating
        Try
            ' When the box holds the value in txt_DescCampo no lookup is done; otherwise focus
            ' stays in the box while ValidaContaGerencial returns False.
            If txtContaGerencial.Text.Equals(txt_DescCampo) Then Exit Sub
            e.Cancel = Not ValidaContaGerencial()

        Catch ex As Exception
            Call Trata_Erros(String.Format("{0} {1} Natureza do Evento: {2}", ex.Message, vbCrLf, System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub
    Private Sub CarregaTotaisItens()
        Try
            Dim SQL As New StringBuilder
            st_Status.Text = "Aguarde... Atualizando Totais dos Itens."
            Application.DoEvents()

            ' The totals recordset is built only once, when it has no source yet; later calls only
            ' requery it, so the contract filter keeps the number present at the first call.
            If Me.TbDesdobramentoTotal.Source = "" Then
                With TbDesdobramentoTotal
                    If .State = 1 Then .Close()
                    ' ISNULL makes the count, cost and percentage read 0 when the contract has no
                    ' lines, so the total boxes never receive DBNull.
                    SQL.Append(String.Format("SELECT ISNULL(COUNT(*),0) AS NR_QUANTIDADE, ISNULL(SUM(VL_CUSTO),0) AS VL_TOTAL, ISNULL(SUM(VL_PERCENTUAL),0) AS VL_PERCENTUAL FROM DBO.TBL_CONTRATOS_GESTAO_CUSTOS WHERE (CD_CONTRATO = {0} ) ", ToLong(Me.edLancamento.Text, 0)))
                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbDesdobramentoTotal, SQL.ToString)
                    SQL.Clear()
                End With
            End If

            With TbDesdobramentoTotal
                ' ATUALIZO O RECORDSET
                .Requery()
                edTotalQuantidade.Text = .Fields("NR_QUANTIDADE").Value
                edTotalVlDesdobrado.Text = .Fields("VL_TOTAL").Value
                edTotalDesdobramento.Text = .Fields("VL_PERCENTUAL").Value
            End With
            FormataCampos()
            ' The total boxes are disabled after formatting so they stay read-only.
            edTotalQuantidade.Enabled = False
            edTotalVlDesdobrado.Enabled = False
            edTotalDesdobramento.Enabled = False
        Catch ex As Exception
            Call Trata_Erros(String.Format("{0} {1} Natureza do Evento: {2}", ex.Message, vbCrLf, System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub
    Private Sub CarregaGridItens()
        Dim SQL As New StringBuilder, TbDadosGrid As New DataSet, Source As New BindingSource
        Try


            SQL.Append("SELECT DISTINCT TBL_CONTRATOS_GESTAO_CUSTOS.CD_ID, TBL_CONTRATOS_GESTAO_CUSTOS.CD_ITEM, TBL_CONTRATOS_GESTAO_CUSTOS.CD_CENTRO_CUSTO, TBL_CUSTOS_CENTRO_CUSTOS.DS_CENTRO_CUSTO, ")
            SQL.Append("TBL_CONTRATOS_GESTAO_CUSTOS.CD_CONTA_GERENCIAL, TBL_CONTABIL_PLANO_CONTAS_GERENCIAL.DS_CONTA_GERENCIAL, TBL_CONTRATOS_GESTAO_CUSTOS.VL_PERCENTUAL, TBL_CONTRATOS_GESTAO_CUSTOS.VL_CUSTO ")
            ' Left outer joins keep lines whose cost centre or account has no match for the same
            ' CD_EMPRESA; those rows show empty descriptions.
            SQL.Append("FROM TBL_CONTRATOS_GESTAO_CUSTOS LEFT OUTER JOIN TBL_CUSTOS_CENTRO_CUSTOS ON (TBL_CUSTOS_CENTRO_CUSTOS.CD_CENTRO_CUSTO = TBL_CONTRATOS_GESTAO_CUSTOS.CD_CENTRO_CUSTO AND TBL_CUSTOS_CENTRO_CUSTOS.CD_EMPRESA = TBL_CONTRATOS_GESTAO_CUSTOS.CD_EMPRESA) ")
            SQL.Append("LEFT OUTER JOIN TBL_CONTABIL_PLANO_CONTAS_GERENCIAL ON (TBL_CONTABIL_PLANO_CONTAS_GERENCIAL.CD_CONTA_GERENCIAL = TBL_CONTRATOS_GESTAO_CUSTOS.CD_CONTA_GERENCIAL AND TBL_CONTABIL_PLANO_CONTAS_GERENCIAL.CD_EMPRESA = TBL_CONTRATOS_GESTAO_CUSTOS.CD_EMPRESA ) ")
            SQL.Append(String.Format("WHERE (CD_CONTRATO = {0} ) ORDER BY CD_ITEM", ToLong(Me.edLancamento.Text, 0)))
            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            Loading_Inicia(False)

            ' The query result fills a DataSet table named TBL_CONTRATOS_GESTAO_CUSTOS, and that
            ' table is bound to the grid through a BindingSource.
            Set_Data_Pesquisa(SQL.ToString, TbDadosGrid, "TBL_CONTRATOS_GESTAO_CUSTOS", 0)
            Source.DataSource = TbDadosGrid
            Source.DataMember = TbDadosGrid.Tables("TBL_CONTRATOS_GESTAO_CUSTOS").TableName
            dgv_Detalhamento.DataSource = Source
            SQL.Clear()

            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            Else
                ' Row 0 is selected by default after binding, so the row the user last
                ' double-clicked is reselected only when it is not the first one.
                If Linha_Atual > 0 Then
                    dgv_Detalhamento.Rows(0).Selected = False
                    dgv_Detalhamento.Rows(Linha_Atual).Selected = True
                End If
            End If

            Loading_Fim(False)
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(String.Format("{0} {1} Natureza do Evento: {2}", ex.Message, vbCrLf, System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub
    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub
            ' CD_ID goes into CodigoItem so that the next save edits this exact line.
            CodigoItem = CInt(dgv_Detalhamento.CurrentRow.Cells("CD_ID").Value)
            ' ONDE ESTOU NO DETALHAMENTO ..
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index
            ' Localizar loads the chosen line into the edit fields.
            Localizar()
        Catch ex As Exception
            Call Trata_Erros(String.Format("{0} {1} Natureza do Evento: {2}", ex.Message, vbCrLf, System.Reflection.MethodInfo.GetCurrentMethod.Name), Me.Name, Nothing)
        End Try
    End Sub
End Class
