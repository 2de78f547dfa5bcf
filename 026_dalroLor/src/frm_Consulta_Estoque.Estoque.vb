' Builds a WHERE clause from whichever filter boxes are filled, loads stock per branch into
' Ds_Estoque_Filiais through Bs_Estoque_Filiais, then derives the totals row and the
' characteristics from the grid's current row. The warehouse and photo searches work from the
' current row or the filter boxes in the same way. Each load rebinds nav_Bar, so the navigator
' follows whichever grid was loaded last.
Imports System.IO
Imports System.Reflection

Partial Public Class frm_Consulta_Estoque

    ''' <summary>
    ''' The stock of the product (or of the products matching the filters) per branch
    ''' (SEL_CONSULTA_ESTOQUE_KARDEX), the same filters as Get_Estoque_Lotes, into the main grid;
    ''' then the totals and characteristics of the first row.
    ''' </summary>
    Private Sub Get_Estoque()
        Try
            ' frm_Chamou is set to this screen's name only when no caller has already set it.
            If frm_Chamou = "" Then frm_Chamou = frm_Nome
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Estoque."
            ' DoEvents lets the status text paint before the query blocks the UI.
            Application.DoEvents()

            ' The always-true seed lets every later condition start with AND.
            Dim VarComando As String = "(CD_MATERIAL > 0)"
            ' Numeric boxes enter the SQL only after CLng, and blank or non-numeric boxes add no
            ' condition.
            If IsNumeric(txt_Empresa.Text) Then VarComando += " AND (CD_EMPRESA =" & CLng(txt_Empresa.Text) & ")"
            If IsNumeric(txt_Filial.Text) Then VarComando += " AND (CD_FILIAL =" & CLng(txt_Filial.Text) & ")"
            If IsNumeric(txt_Produto.Text) Then VarComando += " AND (CD_MATERIAL =" & CLng(txt_Produto.Text) & ")"
            If IsNumeric(txt_Grupo.Text) Then VarComando += " AND (CD_GRUPO =" & CLng(txt_Grupo.Text) & ")"
            If IsNumeric(txt_SubGrupo.Text) Then VarComando += " AND (CD_SUBGRUPO =" & CLng(txt_SubGrupo.Text) & ")"
            If IsNumeric(txt_Marca.Text) Then VarComando += " AND (CD_MARCA =" & CLng(txt_Marca.Text) & ")"
            ' Text filters match anywhere in the value, with single quotes doubled; for example,
            ' d'agua becomes '%d''agua%'.
            If Trim(txt_Nome_Produto.Text) <> "" Then VarComando += " AND (DS_MATERIAL Like '%" & Replace(txt_Nome_Produto.Text, "'", "''") & "%')"
            If Trim(txt_Cor.Text) <> "" Then VarComando += " AND (DS_COR Like '%" & Replace(txt_Cor.Text, "'", "''") & "%')"
            If Trim(txt_Tamanho.Text) <> "" Then VarComando += " AND (DS_TAMANHO Like '%" & Replace(txt_Tamanho.Text, "'", "''") & "%')"

            Call Loading_Inicia(False)
            ' The dataset is cleared first so a new search replaces the rows instead of appending
            ' to them.
            Ds_Estoque_Filiais.Clear()
            Call Set_Data_Pesquisa("SELECT * FROM DBO.SEL_CONSULTA_ESTOQUE_KARDEX WHERE (" & VarComando & ")", Ds_Estoque_Filiais, "SEL_CONSULTA_ESTOQUE_KARDEX", 0)
            Bs_Estoque_Filiais.DataSource = Ds_Estoque_Filiais
            Bs_Estoque_Filiais.DataMember = Ds_Estoque_Filiais.Tables(0).TableName
            ' The navigator follows this grid until another search rebinds it.
            nav_Bar.BindingSource = Bs_Estoque_Filiais
            dgv_Estoque.DataSource = Bs_Estoque_Filiais
            Call Loading_Fim(False)

            ' Both of these read the grid's current row, so they must run after the grid has been
            ' bound.
            Get_Estoque_Total()
            Get_Estoque_Caracteristicas()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' The loading indicator is also ended on error.
            Call Loading_Fim(False)
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' One row with the product of the current stock row summed over all its branches: the
    ''' quantities and values (NR_ and VL_ columns) added, the descriptive columns of the first branch.
    ''' </summary>
    Private Sub Get_Estoque_Total()
        Try
            ' With no current row or no table, the totals grid is emptied.
            If dgv_Estoque.CurrentRow Is Nothing OrElse Ds_Estoque_Filiais.Tables.Count = 0 Then
                dgv_Estoque_Totais.DataSource = Nothing
                Exit Sub
            End If
            Dim Estoque As DataTable = Ds_Estoque_Filiais.Tables(0)
            Dim Material As Object = dgv_Estoque.CurrentRow.Cells("CD_MATERIAL").Value
            ' Every branch row of the current product is selected.
            Dim Linhas As DataRow() = Estoque.Select("CD_MATERIAL = " & CLng(Material))
            ' Clone copies the schema only, so the totals grid gets the same columns.
            Dim Total As DataTable = Estoque.Clone()
            If Linhas.Length > 0 Then
                Dim Soma As DataRow = Total.NewRow()
                ' The first branch's values are copied whole, so columns that are not summed keep
                ' that branch's values.
                Soma.ItemArray = Linhas(0).ItemArray
                For Each Coluna As DataColumn In Total.Columns
                    ' Only columns named NR_QUANTIDADE... or NR_ESTOQUE... whose first value is
                    ' numeric are summed, and non-numeric cells count as 0. For example,
                    ' NR_ESTOQUE of 10 and 5 gives 15.
                    If (Coluna.ColumnName.StartsWith("NR_QUANTIDADE") OrElse Coluna.ColumnName.StartsWith("NR_ESTOQUE")) AndAlso IsNumeric(Linhas(0)(Coluna.ColumnName)) Then
                        Soma(Coluna.ColumnName) = Linhas.Sum(Function(l) If(IsNumeric(l(Coluna.ColumnName)), CDec(l(Coluna.ColumnName)), 0D))
                    End If
                Next
                Total.Rows.Add(Soma)
            End If
            dgv_Estoque_Totais.DataSource = Total
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>The characteristics of the product of the current stock row (SEL_MATERIAIS_CARACTERISTICAS), when the screen shows them.</summary>
    Private Sub Get_Estoque_Caracteristicas()
        Try
            ' When the screen does not show characteristics, or there is no row, the grid is
            ' emptied.
            If Not X_Exibir_Caracteristica OrElse dgv_Estoque.CurrentRow Is Nothing Then
                dgv_Caracteristicas.DataSource = Nothing
                Exit Sub
            End If
            dgv_Caracteristicas.DataSource = Tabela_Recordset(Executar_Consulta("SELECT * FROM DBO.SEL_MATERIAIS_CARACTERISTICAS WHERE CD_MATERIAL = ? ORDER BY CD_ITEM",
                                                                                CLng(dgv_Estoque.CurrentRow.Cells("CD_MATERIAL").Value)))
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>The stock of the current row's product per warehouse (SEL_MATERIAIS_ESTOQUE_ALMOXARIFADO) and its total.</summary>
    Private Sub Get_Estoque_Almoxarifado()
        Try
            If frm_Chamou = "" Then frm_Chamou = frm_Nome
            ' With no current row, the previous warehouse grid is left as it was.
            If dgv_Estoque.CurrentRow Is Nothing Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Estoque Almoxarifado."
            Application.DoEvents()
            Call Loading_Inicia(False)
            Ds_Estoque_Almoxarifado.Clear()
            Call Set_Data_Pesquisa("SELECT * FROM DBO.SEL_MATERIAIS_ESTOQUE_ALMOXARIFADO WHERE (CD_MATERIAL = " & CLng(dgv_Estoque.CurrentRow.Cells("CD_MATERIAL").Value) & ")",
                                   Ds_Estoque_Almoxarifado, "SEL_MATERIAIS_ESTOQUE_ALMOXARIFADO", 0)
            Bs_Estoque_Almoxarifado.DataSource = Ds_Estoque_Almoxarifado
            Bs_Estoque_Almoxarifado.DataMember = Ds_Estoque_Almoxarifado.Tables(0).TableName
            nav_Bar.BindingSource = Bs_Estoque_Almoxarifado
            dgv_Almoxarifado.DataSource = Bs_Estoque_Almoxarifado
            Call Loading_Fim(False)
            ' Compute over an empty table returns DBNull, which CDbl would reject, so the row
            ' count is checked first.
            lbl_VlSaldo_Almoxarifado.Text = If(dgv_Almoxarifado.RowCount > 0, CStr(CDbl(Ds_Estoque_Almoxarifado.Tables(0).Compute("Sum(NR_ESTOQUE)", ""))), "0")
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Loading_Fim(False)
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>The products of the code or name typed, with their photo, for the photo tab (SEL_MATERIAIS).</summary>
    Private Sub Get_Foto()
        Try
            Dim Filtro As String
            ' A numeric code takes precedence over the name; with neither filled, the photo grid
            ' is left unchanged.
            If IsNumeric(txt_Produto.Text) Then
                Filtro = "CD_MATERIAL = " & CLng(txt_Produto.Text)
            ElseIf Trim(txt_Nome_Produto.Text) <> "" Then
                Filtro = "DS_MATERIAL LIKE '%" & Replace(txt_Nome_Produto.Text, "'", "''") & "%'"
            Else
                Exit Sub
            End If
            dgv_Pesquisa_Foto.DataSource = Tabela_Recordset(Executar_Consulta("SELECT CD_MATERIAL, CD_IDENTIFICACAO, CD_CODBARRA, DS_MATERIAL, DS_ABREVIATURA, DS_MARCA, VL_VENDA FROM DBO.SEL_MATERIAIS WHERE " & Filtro & " ORDER BY DS_MATERIAL"))
            Carregar_Foto()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>Shows the photo (SEL_MATERIAIS.IM_FOTO) of the product selected on the photo tab; none when it has no photo.</summary>
    Private Sub Carregar_Foto()
        Try
            pic_Produto.Image = Nothing
            ' The picture is cleared first so a product without a photo shows nothing.
            If dgv_Pesquisa_Foto.CurrentRow Is Nothing OrElse Not IsNumeric(dgv_Pesquisa_Foto.CurrentRow.Cells("CD_MATERIAL").Value) Then Exit Sub
            Dim Foto As Object = Busca_Valor_Parametros("SELECT IM_FOTO FROM DBO.SEL_MATERIAIS WHERE CD_MATERIAL = ?", CLng(dgv_Pesquisa_Foto.CurrentRow.Cells("CD_MATERIAL").Value))
            Dim Bytes As Byte() = TryCast(Foto, Byte())
            If Bytes Is Nothing OrElse Bytes.Length = 0 Then Exit Sub
            Using Fluxo As New MemoryStream(Bytes)
                ' New Bitmap copies the image, so it stays usable after Using disposes the stream
                ' that Image.FromStream read from.
                pic_Produto.Image = New Bitmap(Image.FromStream(Fluxo))
            End Using
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

End Class
