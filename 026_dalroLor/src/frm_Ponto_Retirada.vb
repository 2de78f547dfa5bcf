' Maintains the current company's pickup points. The constructor builds the grid, the field panel
' and the tool bar. Load fills the grid, and clicking a row copies that row into the fields.
' lbl_Cod holds the shared state that chooses the action: numeric text means an existing row is
' updated or deleted, and empty text means Salvar inserts a new one. Salvar and Excluir both end
' with Novo followed by Carregar_Pontos, so the fields are cleared and the grid is reread. Any
' exception from the database calls goes to Trata_Erros, tagged with the method's name.
Imports System.Reflection

''' <summary>
''' Register of the company's pickup points (TBL_PONTO_RETIRADA), the ones the delivery control and
''' the delivery report search: description, automatic stock transfer and the branch it comes from.
''' The grid lists the company's points; a row clicked is loaded for editing.
''' </summary>
Public Class frm_Ponto_Retirada
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents is what lets the Handles clauses below attach each button's Click handler.
    ''' </summary>
    Friend WithEvents btn_Novo As New ToolStripButton With {.Name = "btn_Novo", .Text = "Novo"}
    Friend WithEvents btn_Salvar As New ToolStripButton With {.Name = "btn_Salvar", .Text = "Salvar"}
    Friend WithEvents btn_Excluir As New ToolStripButton With {.Name = "btn_Excluir", .Text = "Excluir"}
    Friend WithEvents btn_Sair As New ToolStripButton With {.Name = "btn_Sair", .Text = "Sair"}
    ''' <summary>
    ''' Holds the CD_LANCAMENTO of the row being edited and is empty for a new point. Save and
    ''' delete test it with IsNumeric, so it alone decides between update and insert.
    ''' </summary>
    Friend lbl_Cod As New Label With {.Name = "lbl_Cod", .AutoSize = True}
    ''' <summary>
    ''' Typing is forced to upper case and limited to 100 characters.
    ''' </summary>
    Friend txt_Descricao As New TextBox With {.Name = "txt_Descricao", .Width = 400, .MaxLength = 100, .CharacterCasing = CharacterCasing.Upper}
    ''' <summary>
    ''' Index 0 is NÃO and index 1 is SIM. The index itself is written as X_TRANSFERENCIA_AUTOMATICA
    ''' and read back from it, so the item order must stay as it is.
    ''' </summary>
    Friend cmb_Transferencia As New ComboBox With {.Name = "cmb_Transferencia", .Width = 90, .DropDownStyle = ComboBoxStyle.DropDownList}
    ''' <summary>
    ''' Free text. Only numeric content is saved as a branch code; other text becomes NULL, or
    ''' blocks the save when transfer is SIM.
    ''' </summary>
    Friend txt_Filial As New TextBox With {.Name = "txt_Filial", .Width = 90}
    ''' <summary>
    ''' Has no value until the constructor assigns it from Grade.
    ''' </summary>
    Friend WithEvents dgv_Pontos As DataGridView

    Public Sub New()
        Me.Name = "frm_Ponto_Retirada"
        Me.Text = "Pontos de Retirada"
        Me.ClientSize = New Size(720, 420)
        ' Starting at index 0 makes a new point default to no automatic transfer.
        cmb_Transferencia.Items.AddRange(New Object() {"NÃO", "SIM"})
        cmb_Transferencia.SelectedIndex = 0
        dgv_Pontos = Grade(Me, "dgv_Pontos")
        Dim Campos = Painel_Campos(Me, 120)
        Linha_Tela(Campos, "Código", lbl_Cod)
        Linha_Tela(Campos, "Descrição", txt_Descricao)
        ' The transfer switch, a caption and the branch box share one row, which puts the branch
        ' beside the option that makes it required.
        Linha_Tela(Campos, "Transferência Automática", cmb_Transferencia, New Label With {.Text = "Filial de Origem", .AutoSize = True, .Margin = New Padding(12, 6, 3, 3)}, txt_Filial)
        Barra_Botoes(Me, btn_Novo, btn_Salvar, btn_Excluir, New ToolStripSeparator, btn_Sair)
    End Sub

    Private Sub frm_Ponto_Retirada_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Fills the grid when the form opens. Later refreshes happen only after a save or a
        ' delete.
        Carregar_Pontos()
    End Sub

    Private Sub Carregar_Pontos()
        Try
            ' Lists every row of the current company, ordered by description. The CellClick
            ' handler reads these four columns by name, so renaming one in this SELECT breaks
            ' loading a row into the fields.
            dgv_Pontos.DataSource = Tabela_Recordset(Executar_Consulta("SELECT CD_LANCAMENTO, DS_DESCRICAO, X_TRANSFERENCIA_AUTOMATICA, CD_FILIAL_ORIGEM_TRANSFERENCIA " &
                                                                       "FROM DBO.TBL_PONTO_RETIRADA WHERE CD_EMPRESA = ? ORDER BY DS_DESCRICAO", Codigo_Empresa))
        Catch ex As Exception
            ' Appending the failing method's name lets the error text show which step failed.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Novo()
        ' Clearing the code turns the next save into an insert.
        lbl_Cod.Text = ""
        txt_Descricao.Text = ""
        cmb_Transferencia.SelectedIndex = 0
        txt_Filial.Text = ""
        txt_Descricao.Focus()
    End Sub

    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Novo()
    End Sub

    Private Sub dgv_Pontos_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Pontos.CellClick
        ' Row index -1 is the header row, which carries no data.
        If e.RowIndex < 0 Then Exit Sub
        Dim Linha_Ponto As DataGridViewRow = dgv_Pontos.Rows(e.RowIndex)
        ' Convert.ToString turns DBNull into an empty string, so null columns leave their fields
        ' empty instead of throwing.
        lbl_Cod.Text = Convert.ToString(Linha_Ponto.Cells("CD_LANCAMENTO").Value)
        txt_Descricao.Text = Convert.ToString(Linha_Ponto.Cells("DS_DESCRICAO").Value)
        Dim Transferencia As String = Convert.ToString(Linha_Ponto.Cells("X_TRANSFERENCIA_AUTOMATICA").Value)
        ' The flag may arrive as a number or as a Boolean. The value 1 or "True" in any case
        ' selects SIM, and anything else, including null, selects NÃO. For example, a bit column
        ' holding true reads as "True" and selects index 1.
        cmb_Transferencia.SelectedIndex = If(Transferencia = "1" OrElse String.Equals(Transferencia, "True", StringComparison.OrdinalIgnoreCase), 1, 0)
        txt_Filial.Text = Convert.ToString(Linha_Ponto.Cells("CD_FILIAL_ORIGEM_TRANSFERENCIA").Value)
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            ' The description is checked first, so a click that fails on it does not reach the
            ' branch check.
            If Trim(txt_Descricao.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Descricao, "Descrição do Ponto de Retirada é Obrigatória.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
            ' Clears the icon a previous failed save may have left on the description.
            Provider_Erro(frm_Principal.ErrorProvider, txt_Descricao, "", ErrorIconAlignment.MiddleLeft)
            ' The branch is required only when transfer is SIM. IsNumeric rejects empty text. With
            ' NÃO, a non-numeric branch passes and is saved as NULL.
            If cmb_Transferencia.SelectedIndex = 1 AndAlso Not IsNumeric(txt_Filial.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Filial de Origem da Transferência é Obrigatória.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
            Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)

            ' Numeric text becomes a Long parameter. Empty or non-numeric text becomes DBNull,
            ' which selects the statements below that set the column to NULL or leave it out. For
            ' example, "12" with NÃO still saves branch 12.
            Dim Filial As Object = If(IsNumeric(txt_Filial.Text), CObj(CLng(txt_Filial.Text)), DBNull.Value)
            ' A numeric code means the row came from the grid, so it is updated by its key.
            ' Otherwise a new row is inserted for the company.
            If IsNumeric(lbl_Cod.Text) Then
                ' A separate statement writes NULL as a literal, so no DBNull value is ever bound
                ' as a parameter.
                If Filial Is DBNull.Value Then
                    ' The combo index, 0 or 1, is sent as the transfer flag.
                    Executar_Consulta("UPDATE DBO.TBL_PONTO_RETIRADA SET DS_DESCRICAO = ?, X_TRANSFERENCIA_AUTOMATICA = ?, CD_FILIAL_ORIGEM_TRANSFERENCIA = NULL WHERE CD_LANCAMENTO = ?",
                                      Trim(txt_Descricao.Text), CLng(cmb_Transferencia.SelectedIndex), CLng(lbl_Cod.Text))
                Else
                    Executar_Consulta("UPDATE DBO.TBL_PONTO_RETIRADA SET DS_DESCRICAO = ?, X_TRANSFERENCIA_AUTOMATICA = ?, CD_FILIAL_ORIGEM_TRANSFERENCIA = ? WHERE CD_LANCAMENTO = ?",
                                      Trim(txt_Descricao.Text), CLng(cmb_Transferencia.SelectedIndex), Filial, CLng(lbl_Cod.Text))
                End If
            ElseIf Filial Is DBNull.Value Then
                ' CD_LANCAMENTO is not sent. The new row's code appears only after Carregar_Pontos
                ' rereads the table.
                Executar_Consulta("INSERT INTO DBO.TBL_PONTO_RETIRADA (CD_EMPRESA, DS_DESCRICAO, X_TRANSFERENCIA_AUTOMATICA) VALUES (?, ?, ?)",
                                  Codigo_Empresa, Trim(txt_Descricao.Text), CLng(cmb_Transferencia.SelectedIndex))
            Else
                Executar_Consulta("INSERT INTO DBO.TBL_PONTO_RETIRADA (CD_EMPRESA, DS_DESCRICAO, X_TRANSFERENCIA_AUTOMATICA, CD_FILIAL_ORIGEM_TRANSFERENCIA) VALUES (?, ?, ?, ?)",
                                  Codigo_Empresa, Trim(txt_Descricao.Text), CLng(cmb_Transferencia.SelectedIndex), Filial)
            End If
            ' Reached only when the statement did not throw. The status line belongs to the main
            ' form.
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            ' Novo runs before the reload so lbl_Cod is cleared. The next save is then an insert
            ' rather than another update of the row just saved.
            Novo()
            Carregar_Pontos()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            ' There is nothing to delete until a grid row has been clicked.
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            ' The second button, No, is the default, so pressing Enter cancels the deletion.
            If MsgBox("Confirma Exclusão do Ponto de Retirada?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            ' Filtering by the company code as well limits the delete to the current company's
            ' rows.
            Executar_Consulta("DELETE FROM DBO.TBL_PONTO_RETIRADA WHERE CD_LANCAMENTO = ? AND CD_EMPRESA = ?", CLng(lbl_Cod.Text), Codigo_Empresa)
            ' Clearing the deleted row's code stops a later save from targeting a row that no
            ' longer exists.
            Novo()
            Carregar_Pontos()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub

End Class
