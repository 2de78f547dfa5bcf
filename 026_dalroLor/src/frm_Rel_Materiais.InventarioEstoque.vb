' Builds the stock inventory data for the current user and prints it, and trims the kardex rows by
' stock location. Filtro_Inventario turns each code field into an OR list, and Inventario_Estoque
' joins these lists behind a base condition. The inventory then replaces the user's TMP_INVENTARIO
' rows in one INSERT ... SELECT and calls Relatorio only when rows exist.
' Verifica_Localizacao_Estoque_Filial only deletes from the user's TMP_KARDEX rows, so it must run
' after they are filled.
Imports System.Text.RegularExpressions

Partial Public Class frm_Rel_Materiais
    Inherits System.Windows.Forms.Form

    ''' <summary>" AND (Campo = 1 OR Campo = 2)" from a ";" list of codes; only digits and ";" reach the SQL.</summary>
    Private Function Filtro_Inventario(ByVal Campo As String, ByVal Codigos As String) As String
        ' Every character other than a digit or ";" is removed before splitting, and empty pieces
        ' are dropped. For example, "12; 7;;x" becomes "12;7;;", then the list 12, 7, giving " AND
        ' (Campo = 12 OR Campo = 7)". Text without digits returns an empty string and adds no
        ' condition.
        Dim Lista = Regex.Replace(Codigos, "[^0-9;]", "").Split(";"c).Where(Function(c) c <> "").ToArray()
        If Lista.Length = 0 Then Return ""
        Return " AND (" & Campo & " = " & String.Join(" OR " & Campo & " = ", Lista) & ")"
    End Function

    ''' <summary>
    ''' Rebuilds the current user's TMP_INVENTARIO rows from the stock of the materials
    ''' (SEL_MATERIAIS_ESTOQUE): the current stock and average cost, and the stock and average cost
    ''' of the last kardex entries on or before the final date, as the stock count screen fills the
    ''' table. Then prints the inventory layout through Relatorio.
    ''' </summary>
    Private Sub Inventario_Estoque()
        Try
            If Not IsDate(txt_DtFinal.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "Informe a Data Final.", ErrorIconAlignment.MiddleLeft)
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' CD_MATERIAL > 0 gives the filter a first condition, so each added piece can begin
            ' with AND.
            Dim Filtro As String = "(CD_MATERIAL > 0)" &
                                   Filtro_Inventario("CD_EMPRESA", ed_Empresa.Text) &
                                   Filtro_Inventario("CD_FILIAL", ed_Filial.Text) &
                                   Filtro_Inventario("CD_MATERIAL", txt_Produto.Text) &
                                   Filtro_Inventario("CD_GRUPO", txt_Grupo.Text) &
                                   Filtro_Inventario("CD_SUBGRUPO", txt_SubGrupo.Text) &
                                   Filtro_Inventario("CD_MARCA", txt_Marca.Text)
            ' Only the final date sets the stock position; the initial date plays no part in the
            ' inventory.
            Dim Dt_Posicao As String = "CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102)"

            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados do Inventário."
            Application.DoEvents()

            ' This user's previous rows are removed first so the insert does not add to them; rows
            ' of other users are kept.
            CnBanco.Execute("DELETE FROM DBO.TMP_INVENTARIO WHERE (CD_USUARIO = " & Codigo_Usuario & ")")
            ' Each material row of the view yields one row here. Its available stock and average
            ' cost become the current values. For the position, each value comes from the kardex
            ' entry with the highest CD_CONTADOR dated on or before the final date, or 0 when
            ' there is none. Stock and cost are searched in separate tables, so the two position
            ' values can come from different entries.
            CnBanco.Execute("INSERT INTO DBO.TMP_INVENTARIO (CD_USUARIO, CD_EMPRESA, CD_MATERIAL, CD_FILIAL, CD_MARCA, DS_MARCA, DS_MATERIAL, DS_UNIDADE, DS_EMPRESA, " &
                            "CD_GRUPO, DS_GRUPO, CD_SUBGRUPO, DS_SUBGRUPO, NR_CNPJ_EMPRESA, NR_IE_EMPRESA, DS_FILIAL, NR_CNPJ_FILIAL, NR_IE_FILIAL, " &
                            "NR_ESTOQUE_ATUAL, VL_CUSTO_MEDIO, NR_ESTOQUE_POSICAO, VL_CUSTO_MEDIO_POSICAO) " &
                            "SELECT " & Codigo_Usuario & ", CD_EMPRESA, CD_MATERIAL, CD_FILIAL, CD_MARCA, DS_MARCA, DS_MATERIAL, DS_UNIDADE, DS_EMPRESA, " &
                            "CD_GRUPO, DS_GRUPO, CD_SUBGRUPO, DS_SUBGRUPO, NR_CNPJ_EMPRESA, NR_IE_EMPRESA, DS_FILIAL, NR_CNPJ_FILIAL, NR_IE_FILIAL, " &
                            "NR_ESTOQUE_DISPONIVEL, VL_CUSTO_MEDIO, " &
                            "ISNULL((SELECT TOP 1 NR_SALDO FROM DBO.TBL_MATERIAIS_KARDEX_ESTOQUE WHERE (CD_EMPRESA = SEL_MATERIAIS_ESTOQUE.CD_EMPRESA) AND (CD_FILIAL = SEL_MATERIAIS_ESTOQUE.CD_FILIAL) " &
                            "AND (CD_MATERIAL = SEL_MATERIAIS_ESTOQUE.CD_MATERIAL) AND (DT_LANCAMENTO <= " & Dt_Posicao & ") AND (CD_CONTADOR > 0) ORDER BY CD_CONTADOR DESC), 0), " &
                            "ISNULL((SELECT TOP 1 VL_CUSTO_MEDIO FROM DBO.TBL_MATERIAIS_KARDEX_CUSTO WHERE (CD_EMPRESA = SEL_MATERIAIS_ESTOQUE.CD_EMPRESA) AND (CD_FILIAL = SEL_MATERIAIS_ESTOQUE.CD_FILIAL) " &
                            "AND (CD_MATERIAL = SEL_MATERIAIS_ESTOQUE.CD_MATERIAL) AND (DT_LANCAMENTO <= " & Dt_Posicao & ") AND (CD_CONTADOR > 0) ORDER BY CD_CONTADOR DESC), 0) " &
                            "FROM DBO.SEL_MATERIAIS_ESTOQUE WHERE (" & Filtro & ")")

            ' When the user has no rows, nothing is printed.
            If Not Busca_RecordCount("TMP_INVENTARIO", "CD_USUARIO = " & Codigo_Usuario) Then Exit Sub

            Call Relatorio("")

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps in the current user's TMP_KARDEX only the materials whose stock location in the row's
    ''' branch (TBL_MATERIAIS_LOCALIZACAO_ESTOQUE_FILIAL) has the corridor, shelf, box and side typed;
    ''' a blank box does not filter.
    ''' </summary>
    Private Sub Verifica_Localizacao_Estoque_Filial()
        frm_Principal.st_Status.Text = "Aguarde... Verificando Localização de Estoque."
        Application.DoEvents()

        ' Only filled fields add a condition, each with a "?" placeholder. Their trimmed values
        ' are appended to Valores in the same order, after the user code that fills the first "?".
        ' With only corridor "A" typed, the values are the user code and "A".
        Dim Condicoes As New List(Of String)
        Dim Valores As New List(Of Object) From {CLng(Codigo_Usuario)}
        For Each Campo In {New Object() {"DS_CORREDOR", txt_Corredor}, New Object() {"DS_ESTANTE", txt_Estante},
                           New Object() {"DS_BOX", txt_Box}, New Object() {"DS_LADO", txt_Lado}}
            If Trim(CType(Campo(1), TextBox).Text) <> "" Then
                Condicoes.Add("AND (L." & CStr(Campo(0)) & " = ?)")
                Valores.Add(Trim(CType(Campo(1), TextBox).Text))
            End If
        Next

        ' A kardex row is kept when some location row for its material and branch meets every
        ' typed condition. With no field filled, any location row for that pair keeps it; rows
        ' with no location row at all are deleted.
        Executar_Consulta("DELETE FROM DBO.TMP_KARDEX WHERE (CD_USUARIO = ?) AND NOT EXISTS (SELECT 1 FROM DBO.TBL_MATERIAIS_LOCALIZACAO_ESTOQUE_FILIAL L " &
                          "WHERE (L.CD_MATERIAL = TMP_KARDEX.CD_MATERIAL) AND (L.CD_FILIAL = TMP_KARDEX.CD_FILIAL) " & String.Join(" ", Condicoes) & ")",
                          Valores.ToArray())
    End Sub

End Class
