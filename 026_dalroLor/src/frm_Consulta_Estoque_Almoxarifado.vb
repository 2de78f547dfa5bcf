' Stock-by-warehouse inquiry screen. The constructor builds the grid, the field rows and the
' toolbar through the shared layout helpers, Load fills in the session's branch, and Consultar
' queries the warehouse stock view with positional parameters. The branch and warehouse buttons
' set frm_Nome to this form's name before opening their search screens. Consultar runs only from
' the toolbar button, so changing a field shows nothing until the user consults again.
Imports System.Reflection

''' <summary>
''' Stock inquiry by warehouse: the branch and warehouse chosen (through the branch and
''' three-column searches) and the stock of each product in that warehouse
''' (SEL_MATERIAIS_ESTOQUE_ALMOXARIFADO), optionally only the products with stock.
''' </summary>
Public Class frm_Consulta_Estoque_Almoxarifado
    Inherits System.Windows.Forms.Form

    Friend WithEvents btn_Pesquisar As New ToolStripButton With {.Name = "btn_Pesquisar", .Text = "Consultar"}
    Friend WithEvents btn_Sair As New ToolStripButton With {.Name = "btn_Sair", .Text = "Sair"}
    Friend WithEvents txt_Filial As New TextBox With {.Name = "txt_Filial", .Width = 90}
    Friend WithEvents btn_Filial As New Button With {.Name = "btn_Filial", .Text = "...", .Width = 30}
    Friend WithEvents lbl_Filial As New Label With {.Name = "lbl_Filial", .AutoSize = True}
    Friend WithEvents txt_Almoxarifado As New TextBox With {.Name = "txt_Almoxarifado", .Width = 90}
    Friend WithEvents btn_Almoxarifado As New Button With {.Name = "btn_Almoxarifado", .Text = "...", .Width = 30}
    Friend WithEvents lbl_Almoxarifado As New Label With {.Name = "lbl_Almoxarifado", .AutoSize = True}
    ''' <summary>
    ''' Checked from the start, so the first query leaves out every product whose NR_ESTOQUE is
    ''' zero.
    ''' </summary>
    Friend WithEvents chk_Com_Estoque As New CheckBox With {.Name = "chk_Com_Estoque", .Text = "Somente com estoque", .AutoSize = True, .Checked = True}
    Friend WithEvents dgv_Estoque As DataGridView

    Public Sub New()
        Me.Name = "frm_Consulta_Estoque_Almoxarifado"
        Me.Text = "Consulta de Estoque por Almoxarifado"
        Me.ClientSize = New Size(900, 500)
        Me.KeyPreview = True
        dgv_Estoque = Grade(Me, "dgv_Estoque")
        Dim Campos = Painel_Campos(Me, 110)
        Linha_Tela(Campos, "Filial", txt_Filial, btn_Filial, lbl_Filial)
        Linha_Tela(Campos, "Almoxarifado", txt_Almoxarifado, btn_Almoxarifado, lbl_Almoxarifado)
        Linha_Tela(Campos, "", chk_Com_Estoque)
        Barra_Botoes(Me, btn_Pesquisar, New ToolStripSeparator, btn_Sair)
    End Sub

    Private Sub frm_Consulta_Estoque_Almoxarifado_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Starts on the session's branch (Codigo_Filial) and shows its name, looked up within the
        ' session's company.
        txt_Filial.Text = CStr(Codigo_Filial)
        lbl_Filial.Text = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "DS_FILIAL", "DBO.TBL_EMPRESAS_FILIAIS", "CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial)
    End Sub

    Private Sub Consultar()
        Try
            ' Without a numeric branch nothing is queried, and the grid keeps the rows it already
            ' had.
            If Not IsNumeric(txt_Filial.Text) Then Exit Sub
            Dim Sql As String = "SELECT * FROM DBO.SEL_MATERIAIS_ESTOQUE_ALMOXARIFADO WHERE CD_EMPRESA = ? AND CD_FILIAL = ?"
            Dim Valores As New List(Of Object) From {Codigo_Empresa, CLng(txt_Filial.Text)}
            ' The warehouse is optional: blank or non-numeric text lists every warehouse of the
            ' branch. The value is added right after the branch, so it lines up with the third
            ' placeholder.
            If IsNumeric(txt_Almoxarifado.Text) Then Sql &= " AND CD_ALMOXARIFADO = ?" : Valores.Add(CLng(txt_Almoxarifado.Text))
            ' A literal condition that needs no parameter. It keeps negative stock as well as
            ' positive.
            If chk_Com_Estoque.Checked Then Sql &= " AND NR_ESTOQUE <> 0"
            ' Ordering by warehouse and then by material keeps each warehouse's products together.
            dgv_Estoque.DataSource = Tabela_Recordset(Executar_Consulta(Sql & " ORDER BY CD_ALMOXARIFADO, CD_MATERIAL", Valores.ToArray()))
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Filial_Click(sender As Object, e As EventArgs) Handles btn_Filial.Click
        ' frm_Nome is set to this form's name just before the branch search opens, as it is for
        ' the warehouse search below.
        frm_Nome = Me.Name
        Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)
    End Sub

    Private Sub btn_Almoxarifado_Click(sender As Object, e As EventArgs) Handles btn_Almoxarifado.Click
        frm_Nome = Me.Name
        Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "frm_Almoxarifado", False, False)
    End Sub

    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Consultar()
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub

End Class
