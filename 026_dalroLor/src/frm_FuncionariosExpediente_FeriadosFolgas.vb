' Loads, adds and removes the dated rows that belong to one owner, an employee or a schedule. The
' caller sets DetalhamentoFuncionario and CodigoTabelaFuncionariosExpedientes before showing the
' form, because Shown is when the first load runs. Campo_Dono turns the flag into the owner column
' that every query uses. After each insert or delete the grid is reloaded through Carregar, so it
' always shows what the table holds.
Imports System.Reflection

''' <summary>
''' The holidays and days off of a work schedule (TBL_FUNCIONARIOS_EXPEDIENTE_FERIADOS_FOLGAS): the
''' dates of the employee (DetalhamentoFuncionario, opened from frm_Funcionario) or of the schedule
''' (TBL_FUNCIONARIOS_EXPEDIENTE.ID) in CodigoTabelaFuncionariosExpedientes. A date with its
''' description is added, and the selected row removed.
''' </summary>
Public Class frm_FuncionariosExpediente_FeriadosFolgas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Read by Campo_Dono on each query. True filters by CD_FUNCIONARIO, False by
    ''' ID_FUNCIONARIOS_EXPEDIENTE.
    ''' </summary>
    Public DetalhamentoFuncionario As Boolean
    ''' <summary>
    ''' Holds an employee code or a schedule ID, depending on DetalhamentoFuncionario. It is widened
    ''' to Long when passed as a parameter.
    ''' </summary>
    Public CodigoTabelaFuncionariosExpedientes As Integer

    Friend WithEvents btn_Adicionar As New ToolStripButton With {.Name = "btn_Adicionar", .Text = "Adicionar"}
    Friend WithEvents btn_Remover As New ToolStripButton With {.Name = "btn_Remover", .Text = "Remover"}
    Friend WithEvents btn_Sair As New ToolStripButton With {.Name = "btn_Sair", .Text = "Sair"}
    Friend WithEvents txt_Data As New TextBox With {.Name = "txt_Data", .Width = 90}
    Friend WithEvents txt_Descricao As New TextBox With {.Name = "txt_Descricao", .Width = 400, .CharacterCasing = CharacterCasing.Upper}
    Friend WithEvents dgv_Datas As DataGridView

    Public Sub New()
        Me.Name = "frm_FuncionariosExpediente_FeriadosFolgas"
        Me.Text = "Feriados e Folgas do Expediente"
        Me.ClientSize = New Size(700, 420)
        Me.KeyPreview = True
        dgv_Datas = Grade(Me, "dgv_Datas")
        Dim Campos = Painel_Campos(Me, 70)
        Linha_Tela(Campos, "Data", txt_Data)
        Linha_Tela(Campos, "Descrição", txt_Descricao)
        Barra_Botoes(Me, btn_Adicionar, btn_Remover, New ToolStripSeparator, btn_Sair)
    End Sub

    ''' <summary>The column of the owner of the dates: the employee, or the schedule.</summary>
    Private ReadOnly Property Campo_Dono As String
        Get
            ' Only these two literals are placed into the SQL text. The owner value itself always
            ' goes as a parameter.
            Return If(DetalhamentoFuncionario, "CD_FUNCIONARIO", "ID_FUNCIONARIOS_EXPEDIENTE")
        End Get
    End Property

    Private Sub Carregar()
        ' ID is selected even though it is not needed for display, because btn_Remover_Click reads
        ' Cells("ID") from the current row.
        dgv_Datas.DataSource = Tabela_Recordset(Executar_Consulta("SELECT ID, DT_DATA, DS_DESCRICAO FROM DBO.TBL_FUNCIONARIOS_EXPEDIENTE_FERIADOS_FOLGAS WHERE " & Campo_Dono & " = ? ORDER BY DT_DATA",
                                                                  CLng(CodigoTabelaFuncionariosExpedientes)))
    End Sub

    Private Sub frm_FuncionariosExpediente_FeriadosFolgas_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            Carregar()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Adicionar_Click(sender As Object, e As EventArgs) Handles btn_Adicionar.Click
        Try
            ' IsDate guards the CDate below. The description is not checked, so it may be blank
            ' and is stored trimmed.
            If Not IsDate(txt_Data.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Data, "Data Inválida.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
            Provider_Erro(frm_Principal.ErrorProvider, txt_Data, "", ErrorIconAlignment.MiddleLeft)
            ' DT_CADASTRO takes the server clock through GETDATE(), while CD_USUARIO records the
            ' logged-in user.
            Executar_Consulta("INSERT INTO DBO.TBL_FUNCIONARIOS_EXPEDIENTE_FERIADOS_FOLGAS (" & Campo_Dono & ", DT_DATA, DS_DESCRICAO, CD_USUARIO, DT_CADASTRO) VALUES (?, ?, ?, ?, GETDATE())",
                              CLng(CodigoTabelaFuncionariosExpedientes), CDate(txt_Data.Text), Trim(txt_Descricao.Text), CLng(Codigo_Usuario))
            ' The inputs are cleared only after the insert succeeds, because an exception jumps
            ' straight to the Catch and leaves them filled for another try.
            txt_Data.Text = ""
            txt_Descricao.Text = ""
            Carregar()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Remover_Click(sender As Object, e As EventArgs) Handles btn_Remover.Click
        Try
            ' With no current row, as on an empty grid, nothing is asked or deleted.
            If dgv_Datas.CurrentRow Is Nothing Then Exit Sub
            If MsgBox("Confirma a Exclusão da Data?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            ' Only the single row with that ID is deleted, whatever other dates the owner has.
            Executar_Consulta("DELETE FROM DBO.TBL_FUNCIONARIOS_EXPEDIENTE_FERIADOS_FOLGAS WHERE ID = ?", CLng(dgv_Datas.CurrentRow.Cells("ID").Value))
            Carregar()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Close()
    End Sub

End Class
