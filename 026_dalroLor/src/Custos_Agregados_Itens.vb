' Each subclass fixes the side that is shown (Coluna_Fixa) and the side that is picked
' (Coluna_Escolhida), and gets the shown code from another open form through Codigo_Fixo. Load
' reads that code once into Cd_Fixo, and Listar fills the grid with its item rows, joined to the
' cost and product descriptions. Clicking a row copies it into the edit fields. Salvar inserts
' when lbl_ID is empty and otherwise updates the row with that id, and Excluir deletes by the id.
' Both call Listar afterwards, which also clears the fields.
Imports System.Reflection

''' <summary>
''' The rows of TBL_ORDEM_PRODUCAO_CUSTO_AGREGADO_ITEM that tie an added cost to a product, with
''' the percentage and value: seen from one side (a product's added costs, or an added cost's
''' products), the other side is picked by code; rows are added, changed and deleted. lbl_ID holds
''' the chosen row's CD_CUSTO_ITEM for the change log.
''' </summary>
Public MustInherit Class Custos_Agregados_Itens
    Inherits System.Windows.Forms.Form

    Friend WithEvents btn_Novo As New ToolStripButton With {.Name = "btn_Novo", .Text = "Novo"}
    Friend WithEvents btn_Salvar As New ToolStripButton With {.Name = "btn_Salvar", .Text = "Salvar"}
    Friend WithEvents btn_Excluir As New ToolStripButton With {.Name = "btn_Excluir", .Text = "Excluir"}
    Friend WithEvents btn_Sair As New ToolStripButton With {.Name = "btn_Sair", .Text = "Sair"}
    Friend WithEvents lbl_Origem As New Label With {.Name = "lbl_Origem", .AutoSize = True}
    Friend WithEvents lbl_ID As New Label With {.Name = "lbl_ID", .AutoSize = True}
    Friend WithEvents txt_Codigo As New TextBox With {.Name = "txt_Codigo", .Width = 90}
    Friend WithEvents lbl_Descricao As New Label With {.Name = "lbl_Descricao", .AutoSize = True}
    Friend WithEvents txt_PrCusto As New TextBox With {.Name = "txt_PrCusto", .Width = 90}
    Friend WithEvents txt_VlCusto As New TextBox With {.Name = "txt_VlCusto", .Width = 90}
    Friend WithEvents dgv_Itens As DataGridView

    ''' <summary>The column of the side shown (CD_MATERIAL or CD_CUSTO) and the one picked.</summary>
    Private ReadOnly Coluna_Fixa As String
    Private ReadOnly Coluna_Escolhida As String
    ''' <summary>
    ''' Read once at Load. A value of 0 means the other form gave no numeric code; that blocks
    ''' saving, and the grid then lists only rows whose fixed column is 0.
    ''' </summary>
    Private Cd_Fixo As Long

    Protected Sub New(ByVal Titulo As String, ByVal Rotulo_Escolhido As String, ByVal Coluna_Fixa As String, ByVal Coluna_Escolhida As String)
        Me.Coluna_Fixa = Coluna_Fixa
        Me.Coluna_Escolhida = Coluna_Escolhida
        Me.Name = Me.GetType().Name
        Me.Text = Titulo
        Me.ClientSize = New Size(760, 440)
        Me.KeyPreview = True
        dgv_Itens = Grade(Me, "dgv_Itens")
        Dim Campos = Painel_Campos(Me, 150)
        Linha_Tela(Campos, "Registro / Item", lbl_Origem, lbl_ID)
        Linha_Tela(Campos, Rotulo_Escolhido, txt_Codigo, lbl_Descricao)
        Linha_Tela(Campos, "% Custo / Vl. Custo", txt_PrCusto, txt_VlCusto)
        Barra_Botoes(Me, btn_Novo, btn_Salvar, btn_Excluir, New ToolStripSeparator, btn_Sair)
    End Sub

    ''' <summary>The code of the side shown, from the screen that opened this one.</summary>
    Protected MustOverride Function Codigo_Fixo() As String

    Private Function Descricao_Material(ByVal Codigo As Long) As String
        ' The code is a Long, so the filter text it is concatenated into holds only a number.
        Return Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "DS_MATERIAL", "DBO.TBL_MATERIAIS", "CD_MATERIAL = " & Codigo)
    End Function

    Private Function Descricao_Custo(ByVal Codigo As Long) As String
        Return Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "DS_CUSTO", "DBO.TBL_ORDEM_PRODUCAO_CUSTO_AGREGADO", "CD_CUSTO = " & Codigo)
    End Function

    Private Function Descricao(ByVal Coluna As String, ByVal Codigo As Long) As String
        ' Any column other than CD_MATERIAL is looked up as an added cost, which covers the
        ' columns of both subclasses.
        Return If(Coluna = "CD_MATERIAL", Descricao_Material(Codigo), Descricao_Custo(Codigo))
    End Function

    Private Sub Custos_Agregados_Itens_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' An empty or non-numeric text from the other form gives 0.
        Cd_Fixo = If(IsNumeric(Codigo_Fixo()), CLng(Codigo_Fixo()), 0)
        lbl_Origem.Text = If(Cd_Fixo = 0, "", Cd_Fixo & " - " & Descricao(Coluna_Fixa, Cd_Fixo))
        Listar()
    End Sub

    Private Sub Limpar()
        ' lbl_ID is cleared as well, and its being empty is what makes the next Salvar insert
        ' instead of update.
        For Each Campo As Control In {lbl_ID, txt_Codigo, lbl_Descricao, txt_PrCusto, txt_VlCusto}
            Campo.Text = ""
        Next
    End Sub

    Private Sub Listar()
        Try
            Limpar()
            ' The LEFT JOIN keeps an item whose product has no registration, with DS_MATERIAL
            ' null, while the INNER JOIN leaves out items whose added cost is missing. Coluna_Fixa
            ' goes into the SQL text as a column name, and Cd_Fixo goes as a parameter.
            dgv_Itens.DataSource = Tabela_Recordset(Executar_Consulta("SELECT I.CD_CUSTO_ITEM, I.CD_CUSTO, C.DS_CUSTO, I.CD_MATERIAL, M.DS_MATERIAL, I.PR_CUSTO, I.VL_CUSTO" &
                                                                     " FROM DBO.TBL_ORDEM_PRODUCAO_CUSTO_AGREGADO_ITEM I INNER JOIN DBO.TBL_ORDEM_PRODUCAO_CUSTO_AGREGADO C ON C.CD_CUSTO = I.CD_CUSTO" &
                                                                     " LEFT JOIN DBO.TBL_MATERIAIS M ON M.CD_MATERIAL = I.CD_MATERIAL WHERE I." & Coluna_Fixa & " = ? ORDER BY I.CD_CUSTO_ITEM", Cd_Fixo))
            ' No row appears chosen while the fields are empty after Limpar.
            dgv_Itens.ClearSelection()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub dgv_Itens_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Itens.CellClick
        ' RowIndex -1 is the header row, so a click there changes nothing.
        If e.RowIndex < 0 Then Exit Sub
        Dim Linha_Item = dgv_Itens.Rows(e.RowIndex)
        lbl_ID.Text = Convert.ToString(Linha_Item.Cells("CD_CUSTO_ITEM").Value)
        txt_Codigo.Text = Convert.ToString(Linha_Item.Cells(Coluna_Escolhida).Value)
        ' The description shown belongs to the picked side, e.g. DS_CUSTO when the picked column
        ' is CD_CUSTO.
        lbl_Descricao.Text = Convert.ToString(Linha_Item.Cells(If(Coluna_Escolhida = "CD_MATERIAL", "DS_MATERIAL", "DS_CUSTO")).Value)
        txt_PrCusto.Text = Convert.ToString(Linha_Item.Cells("PR_CUSTO").Value)
        txt_VlCusto.Text = Convert.ToString(Linha_Item.Cells("VL_CUSTO").Value)
    End Sub

    Private Sub txt_Codigo_Validated(sender As Object, e As EventArgs) Handles txt_Codigo.Validated
        ' A non-numeric code empties the description, which Salvar then treats as a missing code.
        lbl_Descricao.Text = If(IsNumeric(txt_Codigo.Text), Descricao(Coluna_Escolhida, CLng(txt_Codigo.Text)), "")
    End Sub

    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Limpar()
        txt_Codigo.Focus()
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            ' An empty description stands for a code that was never resolved. Either that or a
            ' zero Cd_Fixo puts the error on txt_Codigo and stops before any database work.
            If Cd_Fixo = 0 OrElse lbl_Descricao.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Codigo, "Código Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
            ' Clearing the message removes an error icon left by an earlier failed attempt.
            Provider_Erro(frm_Principal.ErrorProvider, txt_Codigo, "", ErrorIconAlignment.MiddleLeft)
            Dim Tb As New ADODB.Recordset
            Tb.ActiveConnection = CnBanco
            Tb.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            ' Without a numeric id the query asks for item 0 and gets an empty recordset to add
            ' to. Pessimistic locking holds a fetched row until Update.
            Tb.Open("SELECT * FROM DBO.TBL_ORDEM_PRODUCAO_CUSTO_AGREGADO_ITEM WHERE CD_CUSTO_ITEM = " & If(IsNumeric(lbl_ID.Text), CLng(lbl_ID.Text), 0), , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
            ' Only a new row gets the fixed side written; an existing row keeps its fixed column.
            ' A numeric id whose row no longer exists saves nothing and shows no message.
            If Not IsNumeric(lbl_ID.Text) Then
                Tb.AddNew()
                Tb.Fields(Coluna_Fixa).Value = Cd_Fixo
            ElseIf Tb.EOF Then
                Tb.Close()
                Exit Sub
            End If
            Tb.Fields(Coluna_Escolhida).Value = CLng(txt_Codigo.Text)
            ' A blank or non-numeric percentage or value is stored as 0, e.g. "" gives 0.
            Tb.Fields("PR_CUSTO").Value = If(IsNumeric(txt_PrCusto.Text), CDbl(txt_PrCusto.Text), 0)
            Tb.Fields("VL_CUSTO").Value = If(IsNumeric(txt_VlCusto.Text), CDbl(txt_VlCusto.Text), 0)
            Tb.Update()
            Tb.Close()
            ' Listar reloads the grid and clears the fields, so pressing Salvar again without
            ' clicking a row inserts a new item.
            Listar()
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            ' With no row chosen there is nothing to delete. DefaultButton2 makes No the default
            ' answer of the confirmation.
            If Not IsNumeric(lbl_ID.Text) Then Exit Sub
            If MsgBox("Confirma Exclusão do Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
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

''' <summary>The added costs of the product shown on the materials screen (its txt_Codigo).</summary>
Public Class frm_Ordem_Producao_Custos_Agregados_Ficha_Tecnica
    Inherits Custos_Agregados_Itens
    Public Sub New()
        MyBase.New("Custos Agregados do Produto", "Custo Agregado", "CD_MATERIAL", "CD_CUSTO")
    End Sub
    Protected Overrides Function Codigo_Fixo() As String
        ' An empty or non-numeric box on the materials screen gives Cd_Fixo 0.
        Return frm_Materiais.txt_Codigo.Text
    End Function
End Class

''' <summary>The products of the added cost shown on its registration (frm_Ordem_Producao_Custos_Agregados, its lbl_Cod).</summary>
Public Class frm_Ordem_Producao_Custos_Agregados_Itens
    Inherits Custos_Agregados_Itens
    Public Sub New()
        MyBase.New("Produtos do Custo Agregado", "Produto", "CD_CUSTO", "CD_MATERIAL")
    End Sub
    Protected Overrides Function Codigo_Fixo() As String
        Return frm_Ordem_Producao_Custos_Agregados.lbl_Cod.Text
    End Function
End Class
