Imports System.Reflection

''' <summary>
''' The added costs of the product shown on the materials screen (its txt_Codigo), in
''' TBL_ORDEM_PRODUCAO_CUSTO_AGREGADO_ITEM: each names an added cost (TBL_ORDEM_PRODUCAO_CUSTO_AGREGADO)
''' with its percentage and value; rows are added, changed and deleted. lbl_ID holds the chosen
''' row's CD_CUSTO_ITEM.
''' </summary>
Public Class frm_Ordem_Producao_Custos_Agregados_Ficha_Tecnica
    Inherits System.Windows.Forms.Form

    Friend WithEvents btn_Novo As New ToolStripButton With {.Name = "btn_Novo", .Text = "Novo"}
    Friend WithEvents btn_Salvar As New ToolStripButton With {.Name = "btn_Salvar", .Text = "Salvar"}
    Friend WithEvents btn_Excluir As New ToolStripButton With {.Name = "btn_Excluir", .Text = "Excluir"}
    Friend WithEvents btn_Sair As New ToolStripButton With {.Name = "btn_Sair", .Text = "Sair"}
    Friend WithEvents lbl_Produto As New Label With {.Name = "lbl_Produto", .AutoSize = True}
    Friend WithEvents lbl_ID As New Label With {.Name = "lbl_ID", .AutoSize = True}
    Friend WithEvents txt_Custo As New TextBox With {.Name = "txt_Custo", .Width = 90}
    Friend WithEvents lbl_Custo As New Label With {.Name = "lbl_Custo", .AutoSize = True}
    Friend WithEvents txt_PrCusto As New TextBox With {.Name = "txt_PrCusto", .Width = 90}
    Friend WithEvents txt_VlCusto As New TextBox With {.Name = "txt_VlCusto", .Width = 90}
    Friend WithEvents dgv_Custos As DataGridView

    Private Cd_Material As Long

    Public Sub New()
        Me.Name = "frm_Ordem_Producao_Custos_Agregados_Ficha_Tecnica"
        Me.Text = "Custos Agregados do Produto"
        Me.ClientSize = New Size(760, 440)
        Me.KeyPreview = True
        dgv_Custos = Grade(Me, "dgv_Custos")
        Dim Campos = Painel_Campos(Me, 150)
        Linha(Campos, "Produto / Item", lbl_Produto, lbl_ID)
        Linha(Campos, "Custo Agregado", txt_Custo, lbl_Custo)
        Linha(Campos, "% Custo / Vl. Custo", txt_PrCusto, txt_VlCusto)
        Barra_Botoes(Me, btn_Novo, btn_Salvar, btn_Excluir, New ToolStripSeparator, btn_Sair)
    End Sub

    Private Sub frm_Ordem_Producao_Custos_Agregados_Ficha_Tecnica_Load(sender As Object, e As EventArgs) Handles Me.Load
        Cd_Material = If(IsNumeric(frm_Materiais.txt_Codigo.Text), CLng(frm_Materiais.txt_Codigo.Text), 0)
        lbl_Produto.Text = If(Cd_Material = 0, "", Cd_Material & " - " & Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "DS_MATERIAL", "DBO.TBL_MATERIAIS", "CD_MATERIAL = " & Cd_Material))
        Listar()
    End Sub

    Private Sub Limpar()
        For Each Campo As Control In {lbl_ID, txt_Custo, lbl_Custo, txt_PrCusto, txt_VlCusto}
            Campo.Text = ""
        Next
    End Sub

    Private Sub Listar()
        Try
            Limpar()
            dgv_Custos.DataSource = Tabela_Recordset(Executar_Consulta("SELECT I.CD_CUSTO_ITEM, I.CD_CUSTO, C.DS_CUSTO, I.PR_CUSTO, I.VL_CUSTO FROM DBO.TBL_ORDEM_PRODUCAO_CUSTO_AGREGADO_ITEM I" &
                                                                      " INNER JOIN DBO.TBL_ORDEM_PRODUCAO_CUSTO_AGREGADO C ON C.CD_CUSTO = I.CD_CUSTO WHERE I.CD_MATERIAL = ? ORDER BY I.CD_CUSTO_ITEM", Cd_Material))
            dgv_Custos.ClearSelection()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub dgv_Custos_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Custos.CellClick
        If e.RowIndex < 0 Then Exit Sub
        Dim Linha_Custo = dgv_Custos.Rows(e.RowIndex)
        lbl_ID.Text = Convert.ToString(Linha_Custo.Cells("CD_CUSTO_ITEM").Value)
        txt_Custo.Text = Convert.ToString(Linha_Custo.Cells("CD_CUSTO").Value)
        lbl_Custo.Text = Convert.ToString(Linha_Custo.Cells("DS_CUSTO").Value)
        txt_PrCusto.Text = Convert.ToString(Linha_Custo.Cells("PR_CUSTO").Value)
        txt_VlCusto.Text = Convert.ToString(Linha_Custo.Cells("VL_CUSTO").Value)
    End Sub

    Private Sub txt_Custo_Validated(sender As Object, e As EventArgs) Handles txt_Custo.Validated
        lbl_Custo.Text = If(IsNumeric(txt_Custo.Text), Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "DS_CUSTO", "DBO.TBL_ORDEM_PRODUCAO_CUSTO_AGREGADO", "CD_CUSTO = " & CLng(txt_Custo.Text)), "")
    End Sub

    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Limpar()
        txt_Custo.Focus()
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            If Cd_Material = 0 OrElse lbl_Custo.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Custo, "Custo Agregado é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
            Provider_Erro(frm_Principal.ErrorProvider, txt_Custo, "", ErrorIconAlignment.MiddleLeft)
            Dim Tb As New ADODB.Recordset
            Tb.ActiveConnection = CnBanco
            Tb.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            Tb.Open("SELECT * FROM DBO.TBL_ORDEM_PRODUCAO_CUSTO_AGREGADO_ITEM WHERE CD_CUSTO_ITEM = " & If(IsNumeric(lbl_ID.Text), CLng(lbl_ID.Text), 0), , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
            If Not IsNumeric(lbl_ID.Text) Then
                Tb.AddNew()
                Tb.Fields("CD_MATERIAL").Value = Cd_Material
            ElseIf Tb.EOF Then
                Tb.Close()
                Exit Sub
            End If
            Tb.Fields("CD_CUSTO").Value = CLng(txt_Custo.Text)
            Tb.Fields("PR_CUSTO").Value = If(IsNumeric(txt_PrCusto.Text), CDbl(txt_PrCusto.Text), 0)
            Tb.Fields("VL_CUSTO").Value = If(IsNumeric(txt_VlCusto.Text), CDbl(txt_VlCusto.Text), 0)
            Tb.Update()
            Tb.Close()
            Listar()
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            If Not IsNumeric(lbl_ID.Text) Then Exit Sub
            If MsgBox("Confirma Exclusão do Custo Agregado?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            Executar_Consulta("DELETE FROM DBO.TBL_ORDEM_PRODUCAO_CUSTO_AGREGADO_ITEM WHERE CD_CUSTO_ITEM = ?", CLng(lbl_ID.Text))
            Listar()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub

End Class
