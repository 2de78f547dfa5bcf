' Loads details for the material selected in the search grid dgv_Pesquisa: its photo goes into a
' picture box, and its identification codes and supplier codes come from database views into their
' own grids. Both code loaders follow the same sequence: check the grid and the CD_MATERIAL value,
' build a filter, show a status message, clear the dataset, fill it, then rebind it through a
' BindingSource. The shared navigator Nav_Bar follows whichever loader ran last. The form events
' track the clicked grid for column configuration, mirror the stock grid's layout onto its totals
' grid, and save the search grid's layout on close. Every failure is passed to
' Procedures.Trata_Erros along with the method name.
Imports System.IO
Imports CrystalDecisions.Shared
Imports Mivorio.Empresarial.Utilitarios
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.UI
Imports System.Reflection
Imports Mivorio.Empresarial.Repositorio
Imports Entities = Mivorio.Empresarial.Entities

Partial Public Class frm_PesqMateriais
    Inherits System.Windows.Forms.Form

    'Defini qual Grid do Produto está selecionada

#Region " Menu de Opções - Botões Extendidos "

    ''' <summary>
    ''' Decodes the _IM_FOTO bytes of the current row into pb_Produto, or clears the picture when
    ''' the cell holds DBNull.
    ''' </summary>
    Private Sub Get_Imagem_Foto()
        Try

            If Me.dgv_Pesquisa.RowCount <= 0 Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Imagem/Foto do Material."
            Application.DoEvents()

            Dim Obj_Imagem() As Byte
            Dim Stream_Imagem As MemoryStream
            ' The old image is kept in a variable so it can be disposed after the picture box has
            ' been given its replacement. Disposing it before the swap would leave the box
            ' displaying a disposed image.
            Dim Imagem_Anterior As Image = Me.pb_Produto.Image

            If Not IsDBNull(Me.dgv_Pesquisa.CurrentRow.Cells.Item("_IM_FOTO").Value) Then

                Obj_Imagem = CType(Me.dgv_Pesquisa.CurrentRow.Cells.Item("_IM_FOTO").Value, Byte())
                Stream_Imagem = New MemoryStream(Obj_Imagem)

                ' An image from Image.FromStream depends on its stream staying open. Copying it
                ' into a new Bitmap lets both the temporary image and the stream be released while
                ' the copy stays valid.
                Using Imagem_Temp As Image = Image.FromStream(Stream_Imagem)
                    Me.pb_Produto.Image = New Bitmap(Imagem_Temp)
                End Using

                Obj_Imagem = Nothing
                Stream_Imagem.Close()
                Stream_Imagem = Nothing

            Else
                Me.pb_Produto.Image = Nothing
            End If

            ' This runs on both branches, so the previous image is also released when the new
            ' value is DBNull.
            If Imagem_Anterior IsNot Nothing Then
                Imagem_Anterior.Dispose()
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Get_Estoque_Codigo_Identificacao()
        Dim numero_item As String = ""
        Dim cWhere As String = ""

        Try
            numero_item = ""

            If Me.dgv_Pesquisa.RowCount <= 0 Then
                Exit Sub
            End If

            ' A null or text CD_MATERIAL exits without touching the grid, so the grid keeps
            ' whatever it last showed.
            If Not IsNumeric(Me.dgv_Pesquisa.CurrentRow.Cells.Item("CD_MATERIAL").Value) Then
                Exit Sub
            End If

            ' For material 123 the filter becomes "(CD_MATERIAL > 0) AND (CD_MATERIAL = 123)", and
            ' the SELECT wraps it in one more pair of parentheses.
            cWhere = "(CD_MATERIAL > 0)"

            numero_item = CStr(Me.dgv_Pesquisa.CurrentRow.Cells.Item("CD_MATERIAL").Value)

            cWhere = cWhere & " AND (CD_MATERIAL = " & numero_item & ")"

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Códigos de Identificação."
            Application.DoEvents()

            Call Procedures.Loading_Inicia(False)

            ' Removes the previous material's rows before the new fill.
            Me.Ds_Codigo_Identificacao.Clear()
            Procedures.Set_Data_Pesquisa("SELECT * FROM DBO.SEL_MATERIAIS_CODIGOS_IDENTIFICACAO WHERE (" & cWhere & ")", Me.Ds_Codigo_Identificacao, "SEL_MATERIAIS_CODIGOS_IDENTIFICACAO", 0L)

            Me.Bs_Codigo_Identificacao.DataSource = Me.Ds_Codigo_Identificacao
            ' The DataMember is taken from Tables(0), so the fill must have produced at least one
            ' table; otherwise the exception is sent to the catch.
            Me.Bs_Codigo_Identificacao.DataMember = Me.Ds_Codigo_Identificacao.Tables(0).TableName

            ' Nav_Bar is shared by both code grids, and this assignment makes it navigate the
            ' identification codes.
            Me.Nav_Bar.BindingSource = Me.Bs_Codigo_Identificacao

            Me.dgv_Codigos_Identificacao.DataSource = Me.Bs_Codigo_Identificacao

            Call Procedures.Loading_Fim(False)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Get_Codigo_Fornecedor()
        Dim numero_item As String = ""
        Dim cWhere As String = ""

        Try

            numero_item = ""

            If Me.dgv_Pesquisa.RowCount <= 0 Then
                Exit Sub
            End If

            If Not IsNumeric(Me.dgv_Pesquisa.CurrentRow.Cells.Item("CD_MATERIAL").Value) Then
                Exit Sub
            End If

            cWhere = "(CD_MATERIAL > 0)"

            numero_item = CStr(Me.dgv_Pesquisa.CurrentRow.Cells.Item("CD_MATERIAL").Value)

            cWhere = cWhere & " AND (CD_MATERIAL = " & numero_item & ")"

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Código Fornecedor."
            Application.DoEvents()

            Call Procedures.Loading_Inicia(False)

            Me.Ds_Codigo_Fornecedor.Clear()
            ' Only these five columns are requested, so the supplier grid binds to a narrower
            ' table than the identification grid's SELECT *.
            Procedures.Set_Data_Pesquisa("SELECT CD_ID, CD_FORNECEDOR, CD_MATERIAL_FORNECEDOR, DS_FORNECEDOR, CD_MATERIAL FROM DBO.SEL_MATERIAIS_FORNECEDOR WHERE (" & cWhere & ")", Me.Ds_Codigo_Fornecedor, "SEL_MATERIAIS_FORNECEDOR", 0L)

            Me.Bs_Codigo_Fornecedor.DataSource = Me.Ds_Codigo_Fornecedor
            Me.Bs_Codigo_Fornecedor.DataMember = Me.Ds_Codigo_Fornecedor.Tables(0).TableName

            ' The navigator switches to the supplier codes, replacing any binding set by
            ' Get_Estoque_Codigo_Identificacao.
            Me.Nav_Bar.BindingSource = Me.Bs_Codigo_Fornecedor

            Me.dgv_Codigo_Fornecedor.DataSource = Me.Bs_Codigo_Fornecedor

            Call Procedures.Loading_Fim(False)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region " Eventos do Formulário "

    Private Sub btnConfigurarColunasGrid_Click(sender As Object, e As EventArgs) Handles btnConfigurarColunasGrid.Click

        ' The search grid is the default target until some grid has been clicked.
        If GridSelecionada Is Nothing Then
            GridSelecionada = Me.dgv_Pesquisa
        End If

        Call Procedures.ConfigurarColunasGrid(Me.Name, GridSelecionada, True)

        ' Columns are matched by index, so dgv_Estoque_Totais needs at least as many columns as
        ' dgv_Estoque, in the same order.
        If GridSelecionada Is dgv_Estoque Then

            For A As Integer = 0 To Me.dgv_Estoque.ColumnCount - 1
                Me.dgv_Estoque_Totais.Columns(A).Visible = Me.dgv_Estoque.Columns(A).Visible
                Me.dgv_Estoque_Totais.Columns(A).Width = Me.dgv_Estoque.Columns(A).Width
            Next
        End If

    End Sub

    Private Sub frm_PesqMateriais_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Only dgv_Pesquisa has its column layout saved here, whichever grid was configured.
        Call Procedures.SalvarConfiguracaoColunasGrid(Me.Name, dgv_Pesquisa, True)
    End Sub

    Private Sub dgv_Pesquisa_Click(sender As Object, e As EventArgs) Handles dgv_Pesquisa.Click
        ' Clicking the search grid makes it the target of the column configuration button.
        GridSelecionada = dgv_Pesquisa
    End Sub

#End Region

End Class
