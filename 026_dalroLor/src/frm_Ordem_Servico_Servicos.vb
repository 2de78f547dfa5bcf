' Edits the service rows of one service order. On load it copies the order number, customer, issue
' date and payment method from whichever order screen frm_Chamou names, then fills the grid with
' that order's rows from TBL_ORDEM_SERVICO_SERVICOS. Clicking a row copies it into the edit fields
' and puts its CD_ID in the hidden lbl_ID, and Salvar, Excluir and Dados Adicionais act only while
' that value is numeric. Every write ends by reloading the grid, and the reload also empties the
' edit fields, so a row must be clicked again before the next save or delete.
Imports System.Reflection

''' <summary>
''' The services of a service order (TBL_ORDEM_SERVICO_SERVICOS), opened from frm_Ordem_Servico (or
''' frm_Ordem_Servico_Simplificado, named in frm_Chamou):
''' the order, customer, issue date and payment method come from that screen; services are added
''' through frm_PesqServicos_Gravar_Itens (which writes the rows of this order), the chosen row's
''' service, technician and quantity are edited and saved here, and rows are deleted. lbl_ID holds
''' the chosen row's CD_ID for the additional data and the change log.
''' </summary>
Public Class frm_Ordem_Servico_Servicos
    Inherits System.Windows.Forms.Form

    ''' <summary>The order customer's currency, handed over by frm_Ordem_Servico.</summary>
    Public MoedaCliente As Financeiro.Moedas.Moeda

    ''' <summary>
    ''' The toolbar buttons and fields are built in code with their Name set explicitly, and the
    ''' Handles clauses below bind to these WithEvents fields.
    ''' </summary>
    Friend WithEvents btn_Incluir As New ToolStripButton With {.Name = "btn_Incluir", .Text = "Incluir Serviços"}
    Friend WithEvents btn_Salvar As New ToolStripButton With {.Name = "btn_Salvar", .Text = "Salvar"}
    Friend WithEvents btn_Excluir As New ToolStripButton With {.Name = "btn_Excluir", .Text = "Excluir"}
    Friend WithEvents btn_Dados_Adicionais As New ToolStripButton With {.Name = "btn_Dados_Adicionais", .Text = "Dados Adicionais"}
    Friend WithEvents btn_Sair As New ToolStripButton With {.Name = "btn_Sair", .Text = "Sair"}
    Friend WithEvents ed_Ordem As New TextBox With {.Name = "ed_Ordem", .Width = 90, .ReadOnly = True}
    Friend WithEvents ed_Fornecedor As New TextBox With {.Name = "ed_Fornecedor", .Width = 90, .ReadOnly = True}
    Friend WithEvents lbl_Fornecedor As New Label With {.Name = "lbl_Fornecedor", .AutoSize = True}
    Friend WithEvents lab_DtEmissao As New Label With {.Name = "lab_DtEmissao", .AutoSize = True}
    Friend WithEvents lab_FrPagto As New Label With {.Name = "lab_FrPagto", .AutoSize = True}
    Friend WithEvents ed_Item As New TextBox With {.Name = "ed_Item", .Width = 60, .ReadOnly = True}
    ''' <summary>
    ''' Hidden because it carries state rather than showing it; while it is empty or not numeric,
    ''' save, delete and additional data do nothing.
    ''' </summary>
    Friend WithEvents lbl_ID As New Label With {.Name = "lbl_ID", .AutoSize = True, .Visible = False}
    Friend WithEvents txt_Servico As New TextBox With {.Name = "txt_Servico", .Width = 90}
    Friend WithEvents lbl_Servico As New Label With {.Name = "lbl_Servico", .AutoSize = True}
    Friend WithEvents txt_Tecnico As New TextBox With {.Name = "txt_Tecnico", .Width = 90}
    Friend WithEvents lbl_Tecnico As New Label With {.Name = "lbl_Tecnico", .AutoSize = True}
    Friend WithEvents txt_Quantidade As New TextBox With {.Name = "txt_Quantidade", .Width = 90}
    Friend WithEvents txt_VlUnitario As New TextBox With {.Name = "txt_VlUnitario", .Width = 90}
    ''' <summary>
    ''' Assigned in the constructor from Grade; WithEvents attaches the CellClick handler at that
    ''' assignment, so the grid must not be replaced without going through this field.
    ''' </summary>
    Friend WithEvents dgv_Detalhamento As DataGridView

    Public Sub New()
        Me.Name = "frm_Ordem_Servico_Servicos"
        Me.Text = "Ordem de Serviço - Serviços"
        Me.ClientSize = New Size(900, 560)
        Me.KeyPreview = True
        ' The grid is created before the fields panel and the toolbar; each Linha_Tela call pairs
        ' a caption with the controls that share it, in top-to-bottom order.
        dgv_Detalhamento = Grade(Me, "dgv_Detalhamento")
        Dim Campos = Painel_Campos(Me, 250)
        Linha_Tela(Campos, "Ordem / Item", ed_Ordem, ed_Item, lbl_ID)
        Linha_Tela(Campos, "Cliente", ed_Fornecedor, lbl_Fornecedor)
        Linha_Tela(Campos, "Emissão / Forma Pagto.", lab_DtEmissao, lab_FrPagto)
        Linha_Tela(Campos, "Serviço", txt_Servico, lbl_Servico)
        Linha_Tela(Campos, "Técnico", txt_Tecnico, lbl_Tecnico)
        Linha_Tela(Campos, "Quantidade / Vl. Unitário", txt_Quantidade, txt_VlUnitario)
        Barra_Botoes(Me, btn_Incluir, btn_Salvar, btn_Excluir, New ToolStripSeparator, btn_Dados_Adicionais, New ToolStripSeparator, btn_Sair)
    End Sub

    ''' <summary>
    ''' The order fields are read straight from the controls of the calling screen, so that screen
    ''' must still hold the order when this one opens.
    ''' </summary>
    Private Sub frm_Ordem_Servico_Servicos_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' The simplified order (frm_Ordem_Servico_Simplificado) opens the same services screen.
            If frm_Chamou = frm_Ordem_Servico_Simplificado.Name Then
                ed_Ordem.Text = frm_Ordem_Servico_Simplificado.lbl_Cod.Text
                ed_Fornecedor.Text = frm_Ordem_Servico_Simplificado.txt_Cliente.Text
                lbl_Fornecedor.Text = frm_Ordem_Servico_Simplificado.lbl_Cliente.Text
                lab_DtEmissao.Text = frm_Ordem_Servico_Simplificado.txt_DtEmissao.Text
                lab_FrPagto.Text = frm_Ordem_Servico_Simplificado.txt_FrPagto.Text
            Else
                ed_Ordem.Text = frm_Ordem_Servico.lbl_Cod.Text
                ed_Fornecedor.Text = frm_Ordem_Servico.txt_Cliente.Text
                lbl_Fornecedor.Text = frm_Ordem_Servico.lbl_Cliente.Text
                lab_DtEmissao.Text = frm_Ordem_Servico.txt_DtEmissao.Text
                lab_FrPagto.Text = frm_Ordem_Servico.txt_FrPagto.Text
            End If
            Carrega_Grid_Itens()
        Catch ex As Exception
            ' Errors are reported with the event name appended and are not rethrown, so the form
            ' still finishes loading with whatever was copied.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Clearing lbl_ID together with the visible fields means no row counts as chosen after a
    ''' reload, and the buttons guarded by the ID stay inert until a row is clicked.
    ''' </summary>
    Private Sub Limpar_Item()
        For Each Campo As Control In {ed_Item, lbl_ID, txt_Servico, lbl_Servico, txt_Tecnico, lbl_Tecnico, txt_Quantidade, txt_VlUnitario}
            Campo.Text = ""
        Next
    End Sub

    Private Sub Carrega_Grid_Itens()
        ' Without a numeric order code there is nothing to query, and the grid keeps whatever it
        ' showed before.
        If Not IsNumeric(ed_Ordem.Text) Then Exit Sub
        ' The order code is bound as a parameter and the rows come sorted by CD_ITEM; the grid
        ' columns take the selected field names, which CellClick reads by name, so renaming a
        ' field here breaks the row click.
        dgv_Detalhamento.DataSource = Tabela_Recordset(Executar_Consulta(
            "SELECT CD_ID, CD_ITEM, CD_SERVICO, DS_SERVICO, CD_TECNICO, NR_QUANTIDADE, VL_UNITARIO, VL_TOTAL, DS_OBS" &
            " FROM DBO.TBL_ORDEM_SERVICO_SERVICOS WHERE CD_ORDEM = ? ORDER BY CD_ITEM", CLng(ed_Ordem.Text)))
        ' Clearing the selection and then the fields keeps the grid and the editor consistent:
        ' nothing is highlighted and nothing is loaded.
        dgv_Detalhamento.ClearSelection()
        Limpar_Item()
    End Sub

    Private Sub dgv_Detalhamento_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Detalhamento.CellClick
        ' Header clicks arrive with RowIndex -1 and are ignored.
        If e.RowIndex < 0 Then Exit Sub
        Dim Linha_Item = dgv_Detalhamento.Rows(e.RowIndex)
        ' Convert.ToString turns DBNull into an empty string, so a row with no technician gives an
        ' empty txt_Tecnico and, through the IsNumeric check below, an empty technician name.
        lbl_ID.Text = Convert.ToString(Linha_Item.Cells("CD_ID").Value)
        ed_Item.Text = Convert.ToString(Linha_Item.Cells("CD_ITEM").Value)
        txt_Servico.Text = Convert.ToString(Linha_Item.Cells("CD_SERVICO").Value)
        lbl_Servico.Text = Convert.ToString(Linha_Item.Cells("DS_SERVICO").Value)
        txt_Tecnico.Text = Convert.ToString(Linha_Item.Cells("CD_TECNICO").Value)
        ' The technician's name is not part of the grid query, so it is looked up in TBL_ENTIDADES
        ' by code, while the service description comes from the row's own DS_SERVICO.
        lbl_Tecnico.Text = If(IsNumeric(txt_Tecnico.Text), Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "DS_ENTIDADE", "DBO.TBL_ENTIDADES", "CD_ENTIDADE = " & CLng(txt_Tecnico.Text)), "")
        txt_Quantidade.Text = Convert.ToString(Linha_Item.Cells("NR_QUANTIDADE").Value)
        txt_VlUnitario.Text = Convert.ToString(Linha_Item.Cells("VL_UNITARIO").Value)
    End Sub

    Private Sub txt_Servico_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Servico.Validating
        ' Service codes are looked up as CD_MATERIAL in TBL_MATERIAIS; a non-numeric entry only
        ' blanks the label and never cancels the focus change.
        lbl_Servico.Text = If(IsNumeric(txt_Servico.Text), Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "DS_MATERIAL_NF", "DBO.TBL_MATERIAIS", "CD_MATERIAL = " & CLng(txt_Servico.Text)), "")
    End Sub

    Private Sub txt_Tecnico_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Tecnico.Validating
        ' Same look-up the row click uses for the technician; empty or non-numeric text blanks the
        ' name.
        lbl_Tecnico.Text = If(IsNumeric(txt_Tecnico.Text), Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "DS_ENTIDADE", "DBO.TBL_ENTIDADES", "CD_ENTIDADE = " & CLng(txt_Tecnico.Text)), "")
    End Sub

    ''' <summary>The service search writes the chosen services of this order (frm_Nome names this screen).</summary>
    Private Sub btn_Incluir_Click(sender As Object, e As EventArgs) Handles btn_Incluir.Click
        Try
            If Not IsNumeric(ed_Ordem.Text) Then Exit Sub
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqServicos_Gravar_Itens, "frm_Servicos", False, True)
            ' The grid is reloaded as soon as Centra_Pesquisa returns, showing the rows the search
            ' wrote and clearing the edit fields.
            Carrega_Grid_Itens()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            ' Both the row key and a numeric service code are required; this button only updates
            ' an existing row and never inserts one.
            If Not IsNumeric(lbl_ID.Text) OrElse Not IsNumeric(txt_Servico.Text) Then Exit Sub
            ' A missing or non-numeric quantity or price is saved as 0; for example, quantity 3
            ' with an empty price stores VL_UNITARIO 0 and VL_TOTAL 0.
            Dim Quantidade As Double = If(IsNumeric(txt_Quantidade.Text), CDbl(txt_Quantidade.Text), 0)
            Dim Unitario As Double = If(IsNumeric(txt_VlUnitario.Text), CDbl(txt_VlUnitario.Text), 0)
            Dim Tb As New ADODB.Recordset
            Tb.ActiveConnection = CnBanco
            Tb.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            ' Opens a client-side recordset with pessimistic locking on the single row with this
            ' CD_ID; if the row no longer exists, EOF skips the update without any message and the
            ' reload shows it gone.
            Tb.Open("SELECT * FROM DBO.TBL_ORDEM_SERVICO_SERVICOS WHERE CD_ID = " & CLng(lbl_ID.Text), , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
            If Not Tb.EOF Then
                Tb.Fields("CD_SERVICO").Value = CLng(txt_Servico.Text)
                ' The description is taken from the label, so it holds whatever the last
                ' Validating look-up or row click put there.
                Tb.Fields("DS_SERVICO").Value = lbl_Servico.Text
                ' CObj gives both branches the type Object, so a missing technician is stored as
                ' DBNull and not as 0.
                Tb.Fields("CD_TECNICO").Value = If(IsNumeric(txt_Tecnico.Text), CObj(CLng(txt_Tecnico.Text)), DBNull.Value)
                Tb.Fields("NR_QUANTIDADE").Value = Quantidade
                Tb.Fields("VL_UNITARIO").Value = Unitario
                ' The total is computed here and is never read from a field; for example, 2.5 × 40
                ' stores 100.
                Tb.Fields("VL_TOTAL").Value = Quantidade * Unitario
                Tb.Fields("CD_USUARIOAT").Value = Codigo_Usuario
                ' The audit fields record the current user code and the value returned by
                ' Busca_DataHora_Servidor on every save.
                Tb.Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                Tb.Update()
            End If
            Tb.Close()
            Carrega_Grid_Itens()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            If Not IsNumeric(lbl_ID.Text) Then Exit Sub
            ' DefaultButton2 makes No the default answer, so pressing Enter does not delete.
            If MsgBox("Confirma Exclusão do Serviço?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            ' The row is deleted by CD_ID alone; the CD_ITEM numbers of the remaining rows are
            ' left as they are.
            Executar_Consulta("DELETE FROM DBO.TBL_ORDEM_SERVICO_SERVICOS WHERE CD_ID = ?", CLng(lbl_ID.Text))
            Carrega_Grid_Itens()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Dados_Adicionais_Click(sender As Object, e As EventArgs) Handles btn_Dados_Adicionais.Click
        ' Without a chosen row the button does nothing and shows no message.
        If IsNumeric(lbl_ID.Text) Then Centra_Detalhamento_Sem_Maximizar(frm_Ordem_Servico_Servicos_Dados_Adicionais, 1)
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub

End Class
