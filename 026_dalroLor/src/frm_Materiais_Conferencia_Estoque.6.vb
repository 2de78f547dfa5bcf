' Event handlers for a stock-count check screen. They look up a brand code, check a start date,
' and load a collector text file. They also save edited counted quantities to the user's rows in
' TMP_INVENTARIO and export the inconsistency tree to the clipboard or a text file.
' Variaveis.txt_DescCampo is shared: the brand check compares against it, and copying
' inconsistencies overwrites it. Executing is allowed only after the period check passes, the grid
' has rows and the inconsistency tree is empty.
Imports System.IO
Imports ADODB

Partial Public Class frm_Materiais_Conferencia_Estoque
    Inherits System.Windows.Forms.Form

#Region "Controles"
    Private Sub txt_Marca_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Marca.KeyPress
        ' Swaps the typed key for the character whose code Numeros returns for it, so every
        ' keystroke in the brand box goes through that one mapping.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Marca_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Marca.Validating
        Try
            ' When the box holds the same text as Variaveis.txt_DescCampo, no lookup is done and
            ' the label and error icon stay as they are.
            If txt_Marca.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If
            ' Non-numeric text, including an empty box, never reaches the query; the branch below
            ' clears the label and the error instead.
            If IsNumeric(txt_Marca.Text) = True Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Marca."
                System.Windows.Forms.Application.DoEvents()
                Dim RegistroLocalizado As Recordset = New Recordset
                Dim Sql As String
                With RegistroLocalizado
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' A client-side cursor makes ADO report a real RecordCount, which the zero
                    ' test below relies on.
                    .CursorLocation = CursorLocationEnum.adUseClient
                    Sql = "SELECT DS_MARCA " & _
                                "FROM DBO.TBL_MATERIAIS_MARCA " & _
                               "WHERE CD_MARCA = " & txt_Marca.Text & " AND (X_ATIVO = 1)"
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RegistroLocalizado, Sql)
                    Sql = String.Empty
                    ' No active brand with this code: the error icon is shown and the validation
                    ' is cancelled so focus stays in the box.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Marca, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Marca.Text = .Fields("DS_MARCA").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Marca, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    RegistroLocalizado = Nothing
                End With
            Else
                lbl_Marca.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Marca, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Marca_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Marca.Click
        Try
            ' Tags frm_Nome with the form name plus "_Marca" before opening the shared search
            ' form.
            frm_Nome = Me.Name & "_Marca"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Materiais_Conferencia_Estoque", False, False)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_DtInicial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtInicial.GotFocus
        ComFocus(Me, txt_DtInicial, "Data Inicial.", 0)
    End Sub
    Private Sub txt_DtInicial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DtInicial.LostFocus
        SemFocus(Me, txt_DtInicial, 1)
    End Sub
    Private Sub txt_DtInicial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DtInicial.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_DtInicial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtInicial.Validating
        Try
            ' A blank start date passes validation untouched; only text that is filled in is
            ' checked.
            If Trim(txt_DtInicial.Text) = "" Then
                Exit Sub
            End If
            ' When Format_Data returns False, the validation is cancelled so the user cannot leave
            ' an unaccepted date.
            If Format_Data(txt_DtInicial, txt_DtInicial.Text) = False Then
                e.Cancel = True
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Botões"
    Private Sub btn_Localizar_Arquivo_Click(ByVal sender As System.Object, _
                                            ByVal e As System.EventArgs) Handles btn_Localizar_Arquivo.Click
        Try
            Dim OpenFileDialog1 As OpenFileDialog
            OpenFileDialog1 = New OpenFileDialog()
            ' mostra a caixa de diálogo de localizar arquivo
            OpenFileDialog1.Title = "Selecione o Arquivo"
            ' define o título da caixa de diálogo que será exibida
            OpenFileDialog1.InitialDirectory = "C:\Coletor"
            ' define o diretório inicial
            OpenFileDialog1.Filter = "Arquivo Coletor (*.txt*) |*.txt*"
            ' filtro de extensão de arquivos
            ' se o botão 'OK' ('Abrir ') foi clicado
            If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' The chosen file path goes straight to Importar_Produtos_Coletor; nothing happens
                ' if the dialog is cancelled.
                Importar_Produtos_Coletor(OpenFileDialog1.FileName)
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            ' Wraps the key name in braces for SendKeys, which simulates pressing the key set up
            ' for Cd_Imprimir.
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Imprimir) & "}")
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Executar_Click(ByVal sender As System.Object, _
                                   ByVal e As System.EventArgs) Handles btn_Executar.Click
        ' Execution is blocked when the period check returns True for this company, branch and
        ' start date.
        If Get_Situacao_Periodo_Contabil_Fiscal(ed_Empresa.Text, ed_Filial.Text, txt_DtInicial.Text) = True Then
            Exit Sub
        End If
        If dgv_Pesquisa.RowCount <= 0 Then
            Exit Sub
        End If
        ' Any node left in the inconsistency tree stops execution.
        If tv_Inconsistencias.Nodes.Count > 0 Then
            Exit Sub
        End If
        Centra_Pesquisa_Sem_Maximizar(frm_Importar_Conferencia_Estoque)
        If Codigo_Pesquisado > 0 Then
            frm_Nome = "CHAMOU_CADASTRO"
            ' frm_Outras_Notas is disposed first, so the default-instance access below opens a new
            ' form with frm_Nome set to "CHAMOU_CADASTRO".
            If frm_Outras_Notas.IsDisposed = False Then frm_Outras_Notas.Dispose()
            CentraMDIFilho(frm_Principal, frm_Outras_Notas, 0)
        End If
    End Sub
    Private Sub dgv_Pesquisa_CellEndEdit(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgv_Pesquisa.CellEndEdit
        Dim QtAjustada As String = ""
        ' A null cell leaves QtAjustada as "", which is not numeric and so becomes 0 on the next
        ' check.
        If Not IsDBNull(dgv_Pesquisa.CurrentRow.Cells("NR_QUANTIDADE_COLETOR").Value) Then
            QtAjustada = dgv_Pesquisa.CurrentRow.Cells("NR_QUANTIDADE_COLETOR").Value
        End If
        If IsNumeric(QtAjustada) = False Then
            QtAjustada = 0
        End If
        If Not IsDBNull(dgv_Pesquisa.CurrentRow.Cells("NR_QUANTIDADE_COLETOR").Value) Then
            QtAjustada = dgv_Pesquisa.CurrentRow.Cells("NR_QUANTIDADE_COLETOR").Value
        End If
        frm_Principal.st_Status.Text = "Aguarde... Atualizando Quantidade Diferença."
        System.Windows.Forms.Application.DoEvents()
        ' Replace turns the culture's decimal comma into a point for the SQL literal, e.g. 2.5
        ' rendered as "2,5" is sent as 2.5. The update touches only this material's row for the
        ' current user.
        CnBanco.Execute("UPDATE DBO.TMP_INVENTARIO SET NR_QUANTIDADE_COLETOR = " &
                           Replace(CDbl(QtAjustada), ",", ".") & ", NR_QUANTIDADE_DIFERENCA = CASE WHEN NR_ESTOQUE_POSICAO > 0 THEN NR_ESTOQUE_POSICAO - " &
                           Replace(CDbl(QtAjustada), ",", ".") & " ELSE " & Replace(CDbl(QtAjustada), ",", ".") & " END WHERE CD_MATERIAL = " & dgv_Pesquisa.CurrentRow.Cells("CD_MATERIAL").Value & _
                           " AND CD_USUARIO = " & Codigo_Usuario)
        ' Repeats the SQL CASE in the grid. With position 10 and count 7 the difference is 3; with
        ' position 0 and count 7 the difference is 7, the count itself.
        If CDbl(dgv_Pesquisa.CurrentRow.Cells("NR_ESTOQUE_POSICAO").Value) > 0 Then
            dgv_Pesquisa.CurrentRow.Cells("NR_QUANTIDADE_DIFERENCA").Value = CDbl(dgv_Pesquisa.CurrentRow.Cells("NR_ESTOQUE_POSICAO").Value) - CDbl(QtAjustada)
        Else
            dgv_Pesquisa.CurrentRow.Cells("NR_QUANTIDADE_DIFERENCA").Value = CDbl(QtAjustada)
        End If
        ' Both cells are rewritten in Standard format, e.g. 7 is shown as 7.00 with the culture's
        ' separators.
        dgv_Pesquisa.CurrentRow.Cells("NR_QUANTIDADE_COLETOR").Value = Format(CDbl(QtAjustada), "Standard")
        dgv_Pesquisa.CurrentRow.Cells("NR_QUANTIDADE_DIFERENCA").Value = Format(CDbl(dgv_Pesquisa.CurrentRow.Cells("NR_QUANTIDADE_DIFERENCA").Value), "Standard")
        System.Windows.Forms.Application.DoEvents()
        QtAjustada = String.Empty
    End Sub
    Private Sub dgv_Pesquisa_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles dgv_Pesquisa.EditingControlShowing
        ' Editing controls are reused between cells, so the handler is removed first; without
        ' that, each edit would attach it again and run it several times per key.
        RemoveHandler e.Control.KeyPress, AddressOf Grid_Numeros_Decimal
        ' Only the column at index 5 gets the decimal key filter; editors in other columns keep no
        ' handler from an earlier edit.
        If DirectCast(sender, DataGridView).CurrentCell.ColumnIndex = 5 Then
            AddHandler e.Control.KeyPress, AddressOf Grid_Numeros_Decimal
        End If
    End Sub
    Private Sub btn_Copiar_Inconsistencia_Click(ByVal sender As System.Object, _
                                                ByVal e As System.EventArgs) Handles btn_Copiar_Inconsistencia.Click
        Try
            ' Variaveis.txt_DescCampo is reused as the buffer for the copied text, so it keeps
            ' this text after the copy.
            Variaveis.txt_DescCampo = ""
            For Each Itens_TreeView As TreeNode In tv_Inconsistencias.Nodes
                ' TreeNode.ToString returns "TreeNode: " followed by the text, so that prefix is
                ' removed, leaving one line per top-level node.
                Variaveis.txt_DescCampo = Variaveis.txt_DescCampo & Replace((CType(Itens_TreeView.ToString, String)), "TreeNode: ", "") & vbNewLine
            Next
            Clipboard.SetText(Variaveis.txt_DescCampo)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Salvar_Inconsistencias_Click(sender As System.Object, _
                                                 e As System.EventArgs) Handles btn_Salvar_Inconsistencias.Click
        Dim Arquivo As StreamWriter = Nothing
        Try
            Loading_Inicia(False)
            ' The file name includes the user code, so each user writes to their own file. The
            ' StreamWriter overwrites any earlier copy.
            Arquivo = New StreamWriter("C:\Exp\Inconsistencias_Conferencia_Inventario_" & Codigo_Usuario & ".txt")
            Dim ItemTreeNode As New TreeNode
            For Each ItemTreeNode In tv_Inconsistencias.Nodes
                ' WriteLine adds its own line break after the extra vbNewLine, so a blank line
                ' separates each entry.
                Arquivo.WriteLine(Replace(ItemTreeNode.Text, "TreeNode: ", "") & vbNewLine)
            Next
            Arquivo.Close()
            Loading_Fim(False)
            ' The file is closed before Process.Start, so it is complete when opened with its
            ' default program.
            Process.Start("C:\Exp\Inconsistencias_Conferencia_Inventario_" & Codigo_Usuario & ".txt")
        Catch Ex As Exception
            ' On failure, the writer is closed if it was created and the loading indicator is
            ' stopped before the error is reported.
            If Arquivo IsNot Nothing Then Arquivo.Close()
            Loading_Fim(False)
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

End Class
