' Lists, adds, edits and deletes the service rows of one contract, whose code is read once at load
' from frm_Contratos_Gestao. Clicking a grid row copies it into the fields, and lbl_Cod then
' decides whether Salvar updates that row or inserts a new one. Listar both refreshes the grid and
' blanks the fields, so after a save or delete the next save inserts. lbl_Servico is filled by the
' lookup when focus leaves txt_Servico, and it also serves as the check that the service code
' exists.
Imports System.Reflection

''' <summary>
''' The services contracted under the contract shown on frm_Contratos_Gestao (its lbl_Cod), in
''' TBL_SERVICO_CONTRATO: service, quantity, value and notes; a new service starts with its balance
''' equal to its value. lbl_Cod holds the chosen row's CD_CODIGO for the change log.
''' </summary>
Public Class frmServicosContratos
    Inherits System.Windows.Forms.Form

    Friend WithEvents btn_Novo As New ToolStripButton With {.Name = "btn_Novo", .Text = "Novo"}
    Friend WithEvents btn_Salvar As New ToolStripButton With {.Name = "btn_Salvar", .Text = "Salvar"}
    Friend WithEvents btn_Excluir As New ToolStripButton With {.Name = "btn_Excluir", .Text = "Excluir"}
    Friend WithEvents btn_Sair As New ToolStripButton With {.Name = "btn_Sair", .Text = "Sair"}
    Friend WithEvents lbl_Contrato As New Label With {.Name = "lbl_Contrato", .AutoSize = True}
    Friend WithEvents lbl_Cod As New Label With {.Name = "lbl_Cod", .AutoSize = True}
    Friend WithEvents txt_Servico As New TextBox With {.Name = "txt_Servico", .Width = 90}
    Friend WithEvents lbl_Servico As New Label With {.Name = "lbl_Servico", .AutoSize = True}
    Friend WithEvents txt_Quantidade As New TextBox With {.Name = "txt_Quantidade", .Width = 90}
    Friend WithEvents txt_VlServico As New TextBox With {.Name = "txt_VlServico", .Width = 90}
    Friend WithEvents txt_Observacoes As New TextBox With {.Name = "txt_Observacoes", .Width = 400}
    Friend WithEvents dgv_Servicos As DataGridView

    ''' <summary>
    ''' Zero when frm_Contratos_Gestao shows no numeric code; Salvar refuses to save in that case.
    ''' </summary>
    Private Cd_Contrato As Long

    Public Sub New()
        Me.Name = "frmServicosContratos"
        Me.Text = "Serviços Contratados"
        Me.ClientSize = New Size(800, 460)
        Me.KeyPreview = True
        dgv_Servicos = Grade(Me, "dgv_Servicos")
        Dim Campos = Painel_Campos(Me, 180)
        Linha_Tela(Campos, "Contrato / Registro", lbl_Contrato, lbl_Cod)
        Linha_Tela(Campos, "Serviço", txt_Servico, lbl_Servico)
        Linha_Tela(Campos, "Quantidade / Valor", txt_Quantidade, txt_VlServico)
        Linha_Tela(Campos, "Observações", txt_Observacoes)
        Barra_Botoes(Me, btn_Novo, btn_Salvar, btn_Excluir, New ToolStripSeparator, btn_Sair)
    End Sub

    Private Sub frmServicosContratos_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Read only at load, so a change of contract on the other form takes effect only when this
        ' form is opened again.
        Cd_Contrato = If(IsNumeric(frm_Contratos_Gestao.lbl_Cod.Text), CLng(frm_Contratos_Gestao.lbl_Cod.Text), 0)
        lbl_Contrato.Text = If(Cd_Contrato = 0, "", CStr(Cd_Contrato))
        Listar()
    End Sub

    Private Sub Limpar()
        ' lbl_Cod is cleared too, which is what makes the next Salvar insert instead of update.
        For Each Campo As Control In {lbl_Cod, txt_Servico, lbl_Servico, txt_Quantidade, txt_VlServico, txt_Observacoes}
            Campo.Text = ""
        Next
    End Sub

    Private Sub Listar()
        Try
            Limpar()
            ' The LEFT JOIN keeps services whose code has no material row; DS_SERVICO is then
            ' empty in the grid.
            dgv_Servicos.DataSource = Tabela_Recordset(Executar_Consulta("SELECT S.CD_CODIGO, S.CD_SERVICO, M.DS_MATERIAL AS DS_SERVICO, S.DT_LANCAMENTO, S.VL_QUANTIDADE, S.VL_SERVICO, S.VL_SALDO, S.DS_OBSERVACOES" &
                                                                        " FROM DBO.TBL_SERVICO_CONTRATO S LEFT JOIN DBO.TBL_MATERIAIS M ON M.CD_MATERIAL = S.CD_SERVICO WHERE S.CD_CONTRATO = ? ORDER BY S.CD_CODIGO", Cd_Contrato))
            ' The fields were just cleared, so no row is left looking selected.
            dgv_Servicos.ClearSelection()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub dgv_Servicos_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Servicos.CellClick
        ' RowIndex is -1 for a header click.
        If e.RowIndex < 0 Then Exit Sub
        Dim Linha_Servico = dgv_Servicos.Rows(e.RowIndex)
        ' Convert.ToString turns DBNull cells into empty text.
        lbl_Cod.Text = Convert.ToString(Linha_Servico.Cells("CD_CODIGO").Value)
        txt_Servico.Text = Convert.ToString(Linha_Servico.Cells("CD_SERVICO").Value)
        lbl_Servico.Text = Convert.ToString(Linha_Servico.Cells("DS_SERVICO").Value)
        txt_Quantidade.Text = Convert.ToString(Linha_Servico.Cells("VL_QUANTIDADE").Value)
        txt_VlServico.Text = Convert.ToString(Linha_Servico.Cells("VL_SERVICO").Value)
        txt_Observacoes.Text = Convert.ToString(Linha_Servico.Cells("DS_OBSERVACOES").Value)
    End Sub

    Private Sub txt_Servico_Validated(sender As Object, e As EventArgs) Handles txt_Servico.Validated
        ' A non-numeric code blanks the description, which Salvar then treats as a missing
        ' service.
        lbl_Servico.Text = If(IsNumeric(txt_Servico.Text), Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "DS_MATERIAL", "DBO.TBL_MATERIAIS", "CD_MATERIAL = " & CLng(txt_Servico.Text)), "")
    End Sub

    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Limpar()
        txt_Servico.Focus()
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            ' An empty description stands for an unknown or not yet looked-up service. A zero
            ' contract shows the same message on txt_Servico.
            If Cd_Contrato = 0 OrElse lbl_Servico.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Servico, "Serviço é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
            ' Clears any earlier error icon once the checks pass.
            Provider_Erro(frm_Principal.ErrorProvider, txt_Servico, "", ErrorIconAlignment.MiddleLeft)
            ' A blank or non-numeric value is saved as 0; the quantity below follows the same
            ' rule.
            Dim Valor As Double = If(IsNumeric(txt_VlServico.Text), CDbl(txt_VlServico.Text), 0)
            Dim Agora As Date = Busca_DataHora_Servidor(4)
            Dim Tb As New ADODB.Recordset
            Tb.ActiveConnection = CnBanco
            Tb.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            ' A new entry opens with code 0, which gives an empty result that AddNew then extends.
            ' An existing entry opens its own row with a pessimistic lock.
            Tb.Open("SELECT * FROM DBO.TBL_SERVICO_CONTRATO WHERE CD_CODIGO = " & If(IsNumeric(lbl_Cod.Text), CLng(lbl_Cod.Text), 0), , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
            If Not IsNumeric(lbl_Cod.Text) Then
                Tb.AddNew()
                Tb.Fields("CD_CONTRATO").Value = Cd_Contrato
                Tb.Fields("DT_LANCAMENTO").Value = Agora.Date
                ' The balance starts at the value only on insert; later edits of the value leave
                ' VL_SALDO as it is.
                Tb.Fields("VL_SALDO").Value = Valor
                Tb.Fields("CD_USUARIO").Value = Codigo_Usuario
                Tb.Fields("DT_CADASTRO").Value = Agora
            ElseIf Tb.EOF Then
                Tb.Close()
                Exit Sub
            End If
            Tb.Fields("CD_SERVICO").Value = CLng(txt_Servico.Text)
            Tb.Fields("VL_QUANTIDADE").Value = If(IsNumeric(txt_Quantidade.Text), CDbl(txt_Quantidade.Text), 0)
            Tb.Fields("VL_SERVICO").Value = Valor
            Tb.Fields("DS_OBSERVACOES").Value = Valor_Campo(txt_Observacoes.Text)
            Tb.Fields("CD_USUARIOAT").Value = Codigo_Usuario
            Tb.Fields("DT_ATUALIZACAO").Value = Agora
            Tb.Update()
            Tb.Close()
            ' Reloads the grid and clears the fields, which ends the edit.
            Listar()
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            ' DefaultButton2 makes No the default, so pressing Enter does not delete.
            If MsgBox("Confirma Exclusão do Serviço Contratado?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            ' Parameterised delete of the chosen row of TBL_SERVICO_CONTRATO only.
            Executar_Consulta("DELETE FROM DBO.TBL_SERVICO_CONTRATO WHERE CD_CODIGO = ?", CLng(lbl_Cod.Text))
            Listar()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub

End Class
