Imports ADODB
Imports System.Data.OleDb
Public Class frm_Reprocessar_Custo_Final

    '
    Dim Ds_Titulos As New DataSet
    ''' <summary>
    ''' Feeds both nav_Bar and dgv_Principal, so the navigator and the grid share one current
    ''' position over Ds_Titulos.
    ''' </summary>
    Dim Bs_Titulos As New BindingSource
    ''' <summary>
    ''' Name of the calling form, copied in the Shown handler. Only "frm_NotaFiscal_Entrada" and
    ''' "frm_Outras_Notas" insert rows. Any other value leaves this user's temporary rows deleted,
    ''' so the grid comes back empty.
    ''' </summary>
    Dim frm_Chamou_Detalhamento As String = ""
    Dim Dt_Adapter As OleDbDataAdapter
    '
    Private Sub Carrega_Imagens()
        ' Images are taken by index from the main form's shared list. An index outside that list
        ' throws, and every assignment after it is skipped.
        Try
            '
            nav_Bar.ImageList = frm_Principal.img_Menus
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            '
            btn_Reprocessar.Image = frm_Principal.img_Menus.Images(20)
            btn_Todos.Image = frm_Principal.img_Menus.Images(58)
            btn_Nenhum.Image = frm_Principal.img_Menus.Images(17)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    '
    Private Sub Carregar_Grid()
        '
        Try
            ' Order matters here: clear this user's temporary rows, copy the note items, compute
            ' each row's cost from its rule, then reload the rows into the DataSet for the grid.
            Call Loading_Inicia(False)
            '
            Ds_Titulos.Clear()
            '
            frm_Principal.st_Status.Text = "Aguarde... Excluindo Dados Temporários."
            Application.DoEvents()
            '
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_MATERIAIS_REPROCESSAR_CUSTO_FINAL WHERE CD_USUARIO = " & Codigo_Usuario)
            '
            Dim Rst_Grid As ADODB.Recordset
            Dim Query As String
            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados a Reprocessar."
            Application.DoEvents()
            '
            Select Case frm_Chamou_Detalhamento
                ' The note code is read from lbl_Cod on the calling form's default instance. Only
                ' items whose DS_REGRA_CUSTO_FINAL is not null are copied, because the rule text
                ' is what produces the calculated cost.
                Case "frm_NotaFiscal_Entrada"
                    '
                    ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_MATERIAIS_REPROCESSAR_CUSTO_FINAL " &
                                               "(CD_USUARIO, " &
                                               "        CD_ID_LANCAMENTO, " &
                                               "        CD_LANCAMENTO, " &
                                               "        CD_MATERIAL, " &
                                               "        DS_MATERIAL, " &
                                               "        VL_UNITARIO, " &
                                               "        VL_UNITARIO_CONVERTIDO, " &
                                               "        VL_CUSTO_FINAL, " &
                                               "        DS_REGRA_CUSTO_FINAL)" &
                                               "SELECT                                             " & Codigo_Usuario & ", " &
                                               "        CD_ID, " &
                                               "        CD_ENTRADA, " &
                                               "        CD_MATERIAL, " &
                                               "        DS_MATERIAL, " &
                                               "        VL_UNITARIO, " &
                                               "        VL_UNITARIO_CONVERTIDO, " &
                                               "        VL_CUSTO_FINAL, " &
                                               "        DS_REGRA_CUSTO_FINAL " &
                                   "FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS " &
                                   "WHERE CD_ENTRADA = " & frm_NotaFiscal_Entrada.lbl_Cod.Text &
                                   " AND DS_REGRA_CUSTO_FINAL IS NOT NULL")
                    '
                Case "frm_Outras_Notas"
                    '
                    ConexaoBd.CnBanco.Execute("INSERT INTO DBO.TMP_MATERIAIS_REPROCESSAR_CUSTO_FINAL " &
                                               "(CD_USUARIO, " &
                                               "        CD_ID_LANCAMENTO, " &
                                               "        CD_LANCAMENTO, " &
                                               "        CD_MATERIAL, " &
                                               "        DS_MATERIAL, " &
                                               "        VL_UNITARIO, " &
                                               "        VL_UNITARIO_CONVERTIDO, " &
                                               "        VL_CUSTO_FINAL, " &
                                               "        DS_REGRA_CUSTO_FINAL)" &
                                               "SELECT                                             " & Codigo_Usuario & ", " &
                                               "        CD_ID, " &
                                               "        CD_NOTA, " &
                                               "        CD_MATERIAL, " &
                                               "        DS_MATERIAL, " &
                                               "        VL_UNITARIO, " &
                                               "        VL_UNITARIO_CONVERTIDO, " &
                                               "        VL_CUSTO_FINAL, " &
                                               "        DS_REGRA_CUSTO_FINAL " &
                                               "FROM DBO.SEL_NOTAS_EMITIDAS_ITENS " &
                                               "WHERE CD_NOTA = " & frm_Outras_Notas.lbl_Cod.Text &
                                               " AND DS_REGRA_CUSTO_FINAL IS NOT NULL")
                    '
            End Select
            '
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Itens NF - Custo Final."
            Application.DoEvents()
            '
            Rst_Grid = New ADODB.Recordset
            Query = ""
            '
            With Rst_Grid
                ' A client-side cursor is used so RecordCount holds the real row count that the If
                ' below tests.
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                Query = "SELECT * FROM DBO.SRE_TMP_MATERIAIS_REPROCESSAR_CUSTO_FINAL WHERE CD_USUARIO = " & Codigo_Usuario
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst_Grid, Query)
                '
                Query = String.Empty
                If .RecordCount > 0 Then
                    '
                    Dim StrSoma As String = ""
                    '
                    While Not .EOF
                        '
                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Custo Final"
                        Application.DoEvents()
                        '
                        StrSoma = Replace(.Fields("DS_REGRA_CUSTO_FINAL").Value, "@", "")
                        '
                        If CDbl(.Fields("VL_UNITARIO_CONVERTIDO").Value) > 0 Then
                            StrSoma = Replace(StrSoma, "VL_UNITARIO", "VL_UNITARIO_CONVERTIDO")
                            StrSoma = Replace(StrSoma, "NR_QUANTIDADE", "NR_QUANTIDADE_CONVERTIDA")
                        End If
                        '
                        frm_Principal.st_Status.Text = "Aguarde... Calculando Custo Final."
                        Application.DoEvents()
                        '
                        Select Case frm_Chamou_Detalhamento
                            Case "frm_NotaFiscal_Entrada"
                                ' The subquery evaluates the rule against the one source item
                                ' matched by the note code and item id stored in the temporary
                                ' row. Only the temporary row with this CD_ID is updated. If the
                                ' subquery finds no item, the calculated column is set to NULL.
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TMP_MATERIAIS_REPROCESSAR_CUSTO_FINAL " &
                                                      "SET VL_CUSTO_FINAL_CALCULADO = (" &
                                                      "SELECT " & StrSoma &
                                                      " FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS " &
                                                      "WHERE CD_ENTRADA = " & .Fields("CD_LANCAMENTO").Value &
                                                            " AND CD_ID = " & .Fields("CD_ID_LANCAMENTO").Value & ") " &
                                                    "WHERE CD_ID = " & .Fields("CD_ID").Value)
                            ' Same calculation, but against the items of SEL_NOTAS_EMITIDAS_ITENS,
                            ' matched by CD_NOTA.
                            Case "frm_Outras_Notas"
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TMP_MATERIAIS_REPROCESSAR_CUSTO_FINAL " &
                                                      "SET VL_CUSTO_FINAL_CALCULADO = (" &
                                                      "SELECT " & StrSoma &
                                                      " FROM DBO.SEL_NOTAS_EMITIDAS_ITENS " &
                                                      "WHERE CD_NOTA = " & .Fields("CD_LANCAMENTO").Value &
                                                            " AND CD_ID = " & .Fields("CD_ID_LANCAMENTO").Value & ") " &
                                                    "WHERE CD_ID = " & .Fields("CD_ID").Value)
                                '
                        End Select
                        '
                        .MoveNext()
                        '
                    End While
                    '
                End If
                '
                .Close()
                ' The recordset is closed and released before the rows are read again, now with
                ' the calculated values in them.
                Rst_Grid = Nothing
            End With
            '
            Query = "SELECT * FROM DBO.SRE_TMP_MATERIAIS_REPROCESSAR_CUSTO_FINAL WHERE CD_USUARIO = " & Codigo_Usuario
            ' The table is read again after the updates, so the grid shows
            ' VL_CUSTO_FINAL_CALCULADO as computed above.
            Call Set_Data_Pesquisa(Query, Ds_Titulos, "SRE_TMP_MATERIAIS_REPROCESSAR_CUSTO_FINAL", 0)
            '
            Bs_Titulos.DataSource = Ds_Titulos
            ' DataMember names the loaded table, so the binding shows that table's rows and not
            ' the DataSet's table list.
            Bs_Titulos.DataMember = Ds_Titulos.Tables("SRE_TMP_MATERIAIS_REPROCESSAR_CUSTO_FINAL").TableName
            '
            nav_Bar.BindingSource = Bs_Titulos
            ' Because AutoGenerateColumns was turned off at Load, the grid shows its designer
            ' columns and no column is added for each field.
            dgv_Principal.DataSource = Bs_Titulos
            '
            Call Loading_Fim(False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    '
    Private Sub Alinha_Header()
        Try
            '
            dgv_Principal.Columns.Item("CD_MATERIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            ' Columns are looked up by name, so they must already exist in the designer when Load
            ' runs. A missing name throws, and the lines after it are skipped.
            dgv_Principal.Columns.Item("VL_CUSTO_FINAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Principal.Columns.Item("VL_CUSTO_FINAL_CALCULADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Principal.AutoGenerateColumns = False
            '
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    '
    ' INICIO DAS ROTINAS PADRÕES DO SISTEMA
    '
    Private Sub frm_Reprocessar_Custo_Final_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' Libera_Form is called with this form when it closes.
            Call Libera_Form(Me)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    '
    Private Sub frm_Reprocessar_Custo_Final_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            ' Both shortcuts are ignored while Shift is held. btn_Sair also closes the form
            ' through this handler, by sending the Cd_Sair key.
            If e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "", "")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    '
    Private Sub frm_Reprocessar_Custo_Final_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Each key press is passed to Enter_Tab together with this form.
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    '
    Private Sub frm_Reprocessar_Custo_Final_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            '
            frm_Chamou_Detalhamento = Variaveis.frm_Nome
            '
            Carregar_Grid()
            '
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    '
    Private Sub frm_Reprocessar_Custo_Final_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            '
            Call Dicas_BarraMenu(Me, nav_Bar)
            Call Alinha_Header()
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Habilita_Campo(1, Me)
            '
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    '
    ' INICIO DAS ROTINAS ESPECÍFICAS DO SISTEMA
    '
    Private Sub Reprocessar_Custo_Final()
        Try
            ' Becomes True once at least one ticked row has been written. Only then is the success
            ' message shown and the form disposed.
            Dim lReproc As Boolean = False
            dgv_Principal.EndEdit()
            Dim Dt_DataTable As New OleDb.OleDbCommandBuilder(Dt_Adapter)
            Dim Ds_DataSet As DataTable
            Ds_DataSet = Ds_Titulos.Tables(0).GetChanges
            '
            ConexaoBd.CnBanco.BeginTrans()
            For i = 0 To dgv_Principal.RowCount - 1
                '
                If Not IsDBNull(dgv_Principal.Rows(i).Cells("X_REPROCESSAR").Value) Then
                    If dgv_Principal.Rows(i).Cells("X_REPROCESSAR").Value = True Then
                        '
                        Select Case frm_Chamou_Detalhamento
                            Case "frm_NotaFiscal_Entrada"
                                '
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_MATERIAIS " &
                                                       "        SET VL_CUSTO_FINAL = " & Replace(CDbl(dgv_Principal.Rows(i).Cells("VL_CUSTO_FINAL_CALCULADO").Value), ",", ".") &
                                                       " WHERE CD_MATERIAL = " & dgv_Principal.Rows(i).Cells("CD_MATERIAL").Value)
                                ' The source entry-note item is found by CD_ENTRADA and CD_ID, the
                                ' two keys copied into the temporary row when the grid was built.
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS " &
                                                        "SET VL_CUSTO_FINAL = " & Replace(CDbl(dgv_Principal.Rows(i).Cells("VL_CUSTO_FINAL_CALCULADO").Value), ",", ".") &
                                                        " WHERE CD_ENTRADA  = " & dgv_Principal.Rows(i).Cells("CD_LANCAMENTO").Value &
                                                        " AND CD_ID = " & dgv_Principal.Rows(i).Cells("CD_ID_LANCAMENTO").Value)
                            Case "frm_Outras_Notas"
                                '
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_MATERIAIS " &
                                           "SET VL_CUSTO_FINAL = " & Replace(CDbl(dgv_Principal.Rows(i).Cells("VL_CUSTO_FINAL_CALCULADO").Value), ",", ".") &
                                           " WHERE CD_MATERIAL = " & dgv_Principal.Rows(i).Cells("CD_MATERIAL").Value)
                                ' Here the source item is found by CD_NOTA and CD_ID.
                                ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS_ITENS " &
                                           "SET VL_CUSTO_FINAL = " & Replace(CDbl(dgv_Principal.Rows(i).Cells("VL_CUSTO_FINAL_CALCULADO").Value), ",", ".") &
                                           " WHERE CD_NOTA     = " & dgv_Principal.Rows(i).Cells("CD_LANCAMENTO").Value &
                                           " AND CD_ID = " & dgv_Principal.Rows(i).Cells("CD_ID_LANCAMENTO").Value)
                                ' Only this branch calls GravarMD5 for the note item row. The
                                ' entry-note branch calls it only for the material, below.
                                Call GravarMD5(String.Format("CD_NOTA = {0} AND CD_ID = {1}", dgv_Principal.Rows(i).Cells("CD_LANCAMENTO").Value, dgv_Principal.Rows(i).Cells("CD_ID_LANCAMENTO").Value), "TBL_NOTAS_EMITIDAS_ITENS", "")
                                '
                            Case Else
                                '
                        End Select
                        '
                        Call GravarMD5(String.Format("CD_MATERIAL = {0}", dgv_Principal.Rows(i).Cells("CD_MATERIAL").Value), "TBL_MATERIAIS", "")
                        '
                        lReproc = True
                        '
                    End If
                End If
            Next
            ' The commit runs even when nothing was ticked. In that case no message is shown and
            ' the form stays open.
            ConexaoBd.CnBanco.CommitTrans()
            '
            If lReproc Then
                MsgBox("CUSTO FINAL REPROCESSADO COM SUCESSO!", vbExclamation, My.Application.Info.Title)
                ' The form is disposed right after a successful reprocess, so the grid is not
                ' reloaded.
                MyBase.Dispose()
            End If
        Catch ex As Exception
            Call Transacao_Cancelar(Me)
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    '
    ' INICIO DAS ROTINAS PARA OS BOTÕES DA BARRA DE FERRAMENTAS
    '
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            ' Exit goes through the KeyDown handler's Cd_Sair branch, so the button and the key
            ' behave the same way.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    '
    Private Sub btn_Baixar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Reprocessar.Click
        ' There is no Try here because Reprocessar_Custo_Final handles its own errors and its
        ' transaction.
        Call Reprocessar_Custo_Final()
    End Sub
    '
    ' INICIO DAS ROTINAS PARA OS BOTÕES PROPRIOS DO FORMULARIO
    '
    Private Sub btn_Todos_Click(sender As Object, e As EventArgs) Handles btn_Todos.Click
        Try
            frm_Principal.st_Status.Text = "Aguarde... Marcando Todos."
            Application.DoEvents()
            '
            Call Loading_Inicia(False)
            '
            For i = 0 To dgv_Principal.RowCount - 1
                ' Every grid row is ticked by storing 1. The loop in Reprocessar_Custo_Final then
                ' reads the value through the X_REPROCESSAR cell.
                dgv_Principal.Rows(i).Cells("X_REPROCESSAR").Value = 1
            Next
            '
            frm_Principal.st_Status.Text = "Pronto."
            Application.DoEvents()
            Call Loading_Fim(False)
            '
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    '
    Private Sub btn_Nenhum_Click(sender As Object, e As EventArgs) Handles btn_Nenhum.Click
        Try
            frm_Principal.st_Status.Text = "Aguarde... Desmarcando Todos."
            Application.DoEvents()
            '
            Call Loading_Inicia(False)
            '
            For i = 0 To dgv_Principal.RowCount - 1
                ' Every grid row is unticked by storing 0.
                dgv_Principal.Rows(i).Cells("X_REPROCESSAR").Value = 0
            Next
            '
            frm_Principal.st_Status.Text = "Pronto."
            Application.DoEvents()
            Call Loading_Fim(False)
            '
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    '
    Private Sub dgv_Principal_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgv_Principal.CellContentClick
        Try
            ' Header clicks (RowIndex -1) and clicks on other columns are ignored. The toggle acts
            ' on CurrentRow, which a content click normally moves to the clicked row.
            If dgv_Principal.RowCount > 0 AndAlso e.RowIndex >= 0 AndAlso e.ColumnIndex = dgv_Principal.Columns("X_REPROCESSAR").Index Then
                ' The value flips only between 1 and 0. Any other value, such as DBNull, is left
                ' unchanged by this handler.
                If dgv_Principal.CurrentRow.Cells("X_REPROCESSAR").Value = 1 Then
                    dgv_Principal.CurrentRow.Cells("X_REPROCESSAR").Value = 0
                ElseIf dgv_Principal.CurrentRow.Cells("X_REPROCESSAR").Value = 0 Then
                    dgv_Principal.CurrentRow.Cells("X_REPROCESSAR").Value = 1
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    '
End Class
