' Shows the crop records linked to one agrochemical material chosen on frm_Materiais_Agrotoxicos:
' the detail fields of one item, a grid of all items for that material, and an item count. It can
' also renumber the stored item codes. When the form is shown, it either runs Localizar for the
' item in Codigo_Pesquisado (only when frm_Nome is "CHAMOU_CADASTRO") or loads the header, count
' and grid directly. Localizar and the direct path both go through Carrega_Totais_Itens, which
' refreshes the grid and the number formats each time. The recordsets TbSolicitacaoItens and
' TbSolicitacao_Total are shared across these methods and released in FormClosed, and the keyboard
' shortcuts dispatch to the action methods.
Imports ADODB

Partial Public Class frm_Materiais_Agrotoxicos_Cultura
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the detail fields from the view row that matches the parent form's material and the
    ''' item in Codigo_Pesquisado. It then reloads the header, count and grid.
    ''' </summary>
    Private Sub Localizar()

        Try
            ' Zero means no item was chosen, so the method leaves without touching any control or
            ' the status bar.
            If Codigo_Pesquisado = 0 Then Exit Sub



            Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Loading_Inicia(False)


            Dim strSQL As String

#Region "Abertura_Tabela_Item"

            ' State 1 is ADO's open state, and closing first lets the same recordset object be
            ' reopened with the new query.
            If TbSolicitacaoItens.State = 1 Then TbSolicitacaoItens.Close()

            ' The material code comes from the parent form's ed_Produto, not from this form's
            ' ed_Material. Product 15 and item 3 select the row with CD_MATERIAL = 15 and CD_ITEM
            ' = 3, and non-numeric product text makes CLng throw into the Catch.
            strSQL = "SELECT * FROM DBO.SEL_MATERIAIS_AGROTOXICOS_CULTURAS WHERE (CD_MATERIAL = " & CLng(frm_Materiais_Agrotoxicos.ed_Produto.Text) & ") AND (CD_ITEM = " & Codigo_Pesquisado & ")"
            TbSolicitacaoItens.Open(strSQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

            ' Cleared right after the query so that a later Shown or Localizar call does not load
            ' the same item again.
            Codigo_Pesquisado = 0
            strSQL = String.Empty

            ' When nothing matches, the buttons go to mode 4 and loading ends before any field is
            ' written, so the controls keep whatever they showed before.
            If TbSolicitacaoItens.RecordCount <= 0 Then
                Controla_Botoes(4)
                Loading_Fim(False)
                Exit Sub
            End If

            ' Numeric and date columns are copied only when IsNumeric or IsDate accepts them, and
            ' text columns only when they are not DBNull. A NULL column therefore leaves the
            ' control's previous text in place instead of clearing it.
            If IsNumeric(TbSolicitacaoItens.Fields("CD_ID").Value) Then lbl_ID.Text = TbSolicitacaoItens.Fields("CD_ID").Value

            If IsNumeric(TbSolicitacaoItens.Fields("CD_ITEM").Value) Then ed_Item.Text = TbSolicitacaoItens.Fields("CD_ITEM").Value

            If IsNumeric(TbSolicitacaoItens.Fields("CD_MATERIAL").Value) Then ed_Material.Text = TbSolicitacaoItens.Fields("CD_MATERIAL").Value

            If IsDate(TbSolicitacaoItens.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = TbSolicitacaoItens.Fields("DT_CADASTRO").Value

            If IsDate(TbSolicitacaoItens.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = TbSolicitacaoItens.Fields("DT_ATUALIZACAO").Value

            If Not IsDBNull(TbSolicitacaoItens.Fields("DS_CULTURA").Value) Then txt_Cultura.Text = TbSolicitacaoItens.Fields("DS_CULTURA").Value
            If Not IsDBNull(TbSolicitacaoItens.Fields("DS_DIAGNOSTICO").Value) Then txt_Diagnostico.Text = TbSolicitacaoItens.Fields("DS_DIAGNOSTICO").Value
            If Not IsDBNull(TbSolicitacaoItens.Fields("DS_DOSAGEM").Value) Then txt_DescDosagem.Text = TbSolicitacaoItens.Fields("DS_DOSAGEM").Value
            If Not IsDBNull(TbSolicitacaoItens.Fields("DS_EPOCA_APLICAR").Value) Then txt_Epoca.Text = TbSolicitacaoItens.Fields("DS_EPOCA_APLICAR").Value
            If Not IsDBNull(TbSolicitacaoItens.Fields("DS_EQUIPAMENTO").Value) Then txt_Equipamento.Text = TbSolicitacaoItens.Fields("DS_EQUIPAMENTO").Value
            If Not IsDBNull(TbSolicitacaoItens.Fields("DS_FITOXIDADE").Value) Then txt_Fitoxidade.Text = TbSolicitacaoItens.Fields("DS_FITOXIDADE").Value
            If Not IsDBNull(TbSolicitacaoItens.Fields("DS_CARRENCIA").Value) Then txt_Carencia.Text = TbSolicitacaoItens.Fields("DS_CARRENCIA").Value
            If Not IsDBNull(TbSolicitacaoItens.Fields("DS_MIP_MEP").Value) Then txt_mip_mep.Text = TbSolicitacaoItens.Fields("DS_MIP_MEP").Value

            If IsNumeric(TbSolicitacaoItens.Fields("NR_AREA_TRATAR").Value) Then txt_Area.Text = TbSolicitacaoItens.Fields("NR_AREA_TRATAR").Value
            If IsNumeric(TbSolicitacaoItens.Fields("NR_DOSAGEM_PRODUTO").Value) Then txt_NrDosagem.Text = TbSolicitacaoItens.Fields("NR_DOSAGEM_PRODUTO").Value

            If Not IsDBNull(TbSolicitacaoItens.Fields("DS_ORIENTACOES_MAJEO").Value) Then txt_Orientacoes_Manejo.Text = TbSolicitacaoItens.Fields("DS_ORIENTACOES_MAJEO").Value
            If Not IsDBNull(TbSolicitacaoItens.Fields("DS_CALDA_AGUA").Value) Then txt_Calda_Agua.Text = TbSolicitacaoItens.Fields("DS_CALDA_AGUA").Value

            If Not IsDBNull(TbSolicitacaoItens.Fields("CD_CULTURA").Value) Then txt_CodCultura.Text = TbSolicitacaoItens.Fields("CD_CULTURA").Value
            ' The stored flag is used directly as the combo index, so 0 selects the first entry
            ' and 1 the second.
            cmb_Gera_Area_Tratar.SelectedIndex = Convert.ToInt32(TbSolicitacaoItens.Fields("X_GERA_AREA_TRATAR").Value)

            If IsNumeric(TbSolicitacaoItens.Fields("CD_AREA_TRATAR_SIGA").Value) Then txtCodigoAreaTratar.Text = TbSolicitacaoItens.Fields("CD_AREA_TRATAR_SIGA").Value
            If IsNumeric(TbSolicitacaoItens.Fields("CD_CULTURA_SIGA").Value) Then txtCodigoCultura.Text = TbSolicitacaoItens.Fields("CD_CULTURA_SIGA").Value
            If IsNumeric(TbSolicitacaoItens.Fields("CD_DIAGNOSTICO_SIGA").Value) Then txtCodigoDiagnostico.Text = TbSolicitacaoItens.Fields("CD_DIAGNOSTICO_SIGA").Value
            If IsNumeric(TbSolicitacaoItens.Fields("CD_DOSAGEM").Value) Then txtCodigoDosagem.Text = TbSolicitacaoItens.Fields("CD_DOSAGEM").Value

            ' The modality code and its description are read only when the code column holds a
            ' value; otherwise both controls keep their prior text.
            If Not IsDBNull(TbSolicitacaoItens.Fields("CD_MODALIDADE_APLICACAO").Value) Then
                If IsNumeric(TbSolicitacaoItens.Fields("CD_MODALIDADE_APLICACAO").Value) Then txtModalidade.Text = TbSolicitacaoItens.Fields("CD_MODALIDADE_APLICACAO").Value

                If Not IsDBNull(TbSolicitacaoItens.Fields("DS_MODALIDADE").Value) Then lbDescricaoModalidadeAplicacao.Text = TbSolicitacaoItens.Fields("DS_MODALIDADE").Value
            End If

            ' This message goes to the form's own st_Status, while the start and end messages go
            ' to frm_Principal's status bar.
            st_Status.Text = "Aguarde... Atualizando Relacionamentos."
            Application.DoEvents()

            If Not IsDBNull(TbSolicitacaoItens.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = TbSolicitacaoItens.Fields("DS_LOGIN").Value
            If Not IsDBNull(TbSolicitacaoItens.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = TbSolicitacaoItens.Fields("DS_LOGINAT").Value

            If Not IsDBNull(TbSolicitacaoItens.Fields("DS_MATERIAL").Value) Then lbl_Material.Text = TbSolicitacaoItens.Fields("DS_MATERIAL").Value

#End Region

            ' Carrega_Dados_Cabecalho sets ed_Material from the parent form, and
            ' Carrega_Totais_Itens then uses ed_Material for the count and the grid, so these two
            ' calls must stay in this order.
            Carrega_Dados_Cabecalho()

            Carrega_Totais_Itens()

            ' Mode 4 is the same button state used when no row is found.
            Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Comando 0 is the shortcut path: it does nothing while btn_Novo is disabled, and while
    ''' btn_Editar is disabled it first offers to save through Gravar(0). Comando 2 closes the item
    ''' recordset, and every value then runs Type_Cast, reformats the numbers and sets button mode
    ''' 1.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)

        Try

            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                If Not btn_Novo.Enabled Then Exit Sub
                If btn_Editar.Enabled = False Then
                    ' Answering No skips the save and continues to clear the form, so unsaved
                    ' input is dropped.
                    If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then Call Gravar(0)
                End If
            End If

            If Comando = 2 Then
                If TbSolicitacaoItens.State = 1 Then TbSolicitacaoItens.Close()
            End If

            Type_Cast(Me)

            Call Formata_Campos()

            Call Controla_Botoes(1)

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Copies the material code, the material description and the user from the open parent form.
    ''' The parent form must therefore still exist whenever this runs.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()

        Try

            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()

            ed_Material.Text = frm_Materiais_Agrotoxicos.ed_Produto.Text

            lbl_Material.Text = frm_Materiais_Agrotoxicos.ed_Material.Text

            ed_Usuario.Text = frm_Materiais_Agrotoxicos.lbl_Usuario.Text

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Shows the number of stored crop rows for the material in ed_Material, then rebinds the grid
    ''' and reformats the numeric fields.
    ''' </summary>
    Private Sub Carrega_Totais_Itens()

        Try
            Dim rTabela As ADODB.Recordset
            Dim strSQL As String
            Dim rTotais As ADODB.Recordset

            st_Status.Text = "Aguarde... Atualizando Totais dos Itens."
            Application.DoEvents()

            ' An empty Source means the count query has never been opened. After the first call
            ' the same SQL is only requeried, so the material in ed_Material at that first call
            ' decides which material is counted from then on.
            If TbSolicitacao_Total.Source = "" Then

                rTabela = TbSolicitacao_Total

                If rTabela.State = 1 Then rTabela.Close()

                ' COUNT(*) returns 0 when no rows match, so a material with no crops shows 0
                ' rather than a blank.
                strSQL = "SELECT ISNULL(COUNT(*),0) AS NR_QUANTIDADE FROM DBO.TBL_MATERIAIS_AGROTOXICOS_CULTURAS WHERE (CD_MATERIAL = " & CLng(ed_Material.Text) & ")"
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbSolicitacao_Total, strSQL)

                strSQL = String.Empty

                rTabela = Nothing

            End If

            rTotais = TbSolicitacao_Total

            ' Requery runs the stored SQL again, so the count includes rows added or deleted since
            ' the previous call.
            rTotais.Requery()

            ed_TotalQuantidade.Text = rTotais.Fields("NR_QUANTIDADE").Value

            rTotais = Nothing

            ' The grid is reloaded on every count refresh, which keeps the row total and the grid
            ' in step.
            Carrega_Grid_Itens()

            Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Forces the dosage and area texts into fixed decimal formats, using the current culture's
    ''' separators.
    ''' </summary>
    Private Sub Formata_Campos()

        Try
            st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            ' Any non-numeric dosage, including empty text, becomes 0. For example, 2.5 is then
            ' shown as 2.500000 and 1234.5 as 1,234.500000.
            If Not IsNumeric(txt_NrDosagem.Text) Then txt_NrDosagem.Text = 0
            txt_NrDosagem.Text = Format(CDbl(txt_NrDosagem.Text), "#,######0.000000")

            ' Only empty area text is replaced by 0 before formatting. An area of 12 is shown as
            ' 12.0000.
            If String.IsNullOrEmpty(txt_Area.Text) Then txt_Area.Text = "0"
            txt_Area.Text = Format(CDbl(txt_Area.Text), "#,######0.0000")

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Loads every view row for the material in ed_Material, ordered by item. It binds them to the
    ''' grid through a new DataSet and BindingSource on each call.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()

        Try
            Dim rTabela As DataSet
            Dim dt_Retorno As New BindingSource
            Dim strSQL As String
            Dim strSQLAux As String

            rTabela = New DataSet

            strSQL = "SELECT * FROM DBO.SEL_MATERIAIS_AGROTOXICOS_CULTURAS WHERE (CD_MATERIAL = " & CLng(ed_Material.Text) & ") ORDER BY CD_ITEM"

            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            Loading_Inicia(False)

            Set_Data_Pesquisa(strSQL, rTabela, "SEL_MATERIAIS_AGROTOXICOS_CULTURAS", 0)

            dt_Retorno.DataSource = rTabela
            ' The DataMember must match the table name passed to Set_Data_Pesquisa, or the binding
            ' finds no table.
            dt_Retorno.DataMember = rTabela.Tables("SEL_MATERIAIS_AGROTOXICOS_CULTURAS").TableName

            dgv_Detalhamento.DataSource = dt_Retorno

            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            Else
                ' Linha_Atual restores a previously selected row. Row 0 is deselected so that only
                ' the restored row stays selected; for example, 3 selects the fourth row. A value
                ' of 0 leaves the grid's default selection.
                If Linha_Atual > 0 Then
                    dgv_Detalhamento.Rows(0).Selected = False
                    dgv_Detalhamento.Rows(Linha_Atual).Selected = True
                End If
            End If

            Loading_Fim(False)

            strSQLAux = String.Empty

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Rewrites CD_ITEM for every stored row of the current material, using a server-side cursor on
    ''' CnBanco.
    ''' </summary>
    Private Sub Atualiza_Item()

        Try
            Dim rTemp As New ADODB.Recordset
            Dim strSQL As String

            With rTemp
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseServer

                strSQL = "SELECT * FROM DBO.TBL_MATERIAIS_AGROTOXICOS_CULTURAS WHERE (CD_MATERIAL = " & CLng(ed_Material.Text) & ") ORDER BY CD_ITEM"
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, rTemp, strSQL)

                strSQL = String.Empty

                ' This renumbers items 1, 2, 3... in ascending item order, as the SELECT sorts by
                ' CD_ITEM. Stored items 2, 5 and 9 become 1, 2 and 3.
                If .RecordCount > 0 Then

                    Dim i As Integer = 1

                    .MoveFirst()

                    While Not .EOF
                        ' Each UPDATE finds its row by material and by the old CD_ITEM read from
                        ' the cursor, while i is the row's position in the sorted list.
                        CnBanco.Execute("UPDATE DBO.TBL_MATERIAIS_AGROTOXICOS_CULTURAS SET CD_ITEM = " & i & " WHERE (CD_MATERIAL = " & CLng(ed_Material.Text) & ") AND (CD_ITEM = " & .Fields("CD_ITEM").Value & ")")
                        i = i + 1
                        .MoveNext()
                    End While

                End If

                ' The cursor is closed before the reference is dropped, which releases it on the
                ' server.
                .Close()

                'Libera objeto da memória
                rTemp = Nothing
            End With

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Sets the header alignment of the first two grid columns, so the grid needs at least two
    ''' columns. It then stops automatic column creation.
    ''' </summary>
    Private Sub Alinha_Header()

        Try

            dgv_Detalhamento.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            ' Shown calls this before the first grid binding, so later DataSource assignments keep
            ' the designed columns and add none from the view.
            Me.dgv_Detalhamento.AutoGenerateColumns = False

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Closes each shared recordset that is still open and releases it, then hands the form to
    ''' Libera_Form.
    ''' </summary>
    Private Sub frm_Materiais_Agrotoxicos_Cultura_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try
            If TbSolicitacaoItens.State = 1 Then TbSolicitacaoItens.Close()
            TbSolicitacaoItens = Nothing

            If TbSolicitacao_Total.State = 1 Then TbSolicitacao_Total.Close()
            TbSolicitacao_Total = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Libera_Form(Me)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Maps shortcut key codes to the form's actions, each only while Shift is not held. Only the
    ''' first matching code acts, because every branch except Sair leaves the method at once.
    ''' </summary>
    Private Sub frm_Materiais_Agrotoxicos_Cultura_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try

            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                ' Handled stays False, so the key still reaches the focused control after the
                ' action runs.
                e.Handled = False
                ' Focus moves to the crop field before Novo clears the form, so typing starts
                ' there.
                If txt_Cultura.Enabled Then txt_Cultura.Focus()
                Call Novo(0)
                Exit Sub

            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Call Gravar(0)
                Exit Sub

            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Call Relatorio()
                Exit Sub

            ElseIf e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Call Me.Alterar()
                Exit Sub

            ElseIf e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Call Excluir()
                Exit Sub

            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                If txt_Cultura.Enabled Then txt_Cultura.Focus()
                Call Cancelar()
                Exit Sub

            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_MATERIAIS_AGROTOXICOS_CULTURAS", "SEL_MATERIAIS_AGROTOXICOS_CULTURAS")
                Exit Sub

            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub frm_Materiais_Agrotoxicos_Cultura_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        Try
            ' Every key press on the form goes to Enter_Tab, with no filtering here.
            Call Enter_Tab(Me, e)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' On display, decides between loading one searched item and the plain setup of header, count
    ''' and grid.
    ''' </summary>
    Private Sub frm_Materiais_Agrotoxicos_Cultura_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        Try

            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    ' Localizar already loads the header, count and grid. Leaving here skips
                    ' Alinha_Header and maximizing on this path.
                    If Codigo_Pesquisado > 0 Then
                        Localizar()
                        Exit Sub
                    End If
            End Select

            Alinha_Header()

            Carrega_Dados_Cabecalho()

            Carrega_Totais_Itens()

            ' The form is maximized only after the header, count and grid have loaded.
            Me.WindowState = FormWindowState.Maximized

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

End Class
