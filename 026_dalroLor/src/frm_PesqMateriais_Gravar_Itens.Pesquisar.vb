' Lists the branch's active materials from SEL_MATERIAIS_PESQUISA_GRAVAR_ITEM using a filter of
' fixed conditions plus "?" parameters collected in Valores. The result goes into a new
' Ds_Pesquisa, which is bound through Bs_Pesquisa to both the grid and Nav_Bar, and the user's
' saved ordering is applied to it. On a non-empty result the quantity cell of the first row
' becomes current so the amount can be typed straight away. The loading indicator is closed on
' success and on failure alike.
Imports System.Data.OleDb
Imports System.Reflection

Partial Public Class frm_PesqMateriais_Gravar_Itens

    ''' <summary>
    ''' Lists the branch's active materials to be entered (SEL_MATERIAIS_PESQUISA_GRAVAR_ITEM) by the
    ''' field of cmb_Campos: code, material, barcode, identification code, smart code or observation,
    ''' "starts with" or "contains". X_Promocao lists only the materials with a promotion price.
    ''' </summary>
    Private Sub Pesquisar(ByVal X_Promocao As Boolean)
        Try
            ' When no opener was recorded, the screen named in frm_Nome is taken as the opener.
            If frm_Chamou = "" Then frm_Chamou = frm_Nome
            ' A False from Get_Texto_Pesquisa ends the search before any query is run.
            If Not Get_Texto_Pesquisa(txt_Texto, True) Then Exit Sub

            ' The branch code is the first "?" and each later "?" is appended together with its
            ' value, so Valores must keep the same order as the marks in Filtro.
            Dim Filtro As String = "(CD_MATERIAL > 0) AND (X_ATIVO = 1) AND (CD_FILIAL = ?)"
            Dim Valores As New List(Of Object) From {CLng(Val(Codigo_Filial))}

            If Trim(txt_Texto.Text) <> "" Then
                Dim Texto As String = Trim(txt_Texto.Text)
                ' The index is clamped to 0..5: with no selection (-1), Max(0, -1) gives 0, so the
                ' search is by code.
                Dim Campo As String = {"CD_MATERIAL", "DS_MATERIAL", "CD_CODBARRA", "CD_IDENTIFICACAO", "CD_INTELIGENTE", "DS_OBS"}(Math.Max(0, Math.Min(5, cmb_Campos.SelectedIndex)))
                If Campo = "CD_MATERIAL" Then
                    Filtro &= " AND (CD_MATERIAL = ?)"
                    ' Val reads the leading digits only: "123abc" gives 123 and "abc" gives 0.
                    Valores.Add(CLng(Val(Texto)))
                Else
                    Filtro &= " AND (" & Campo & " LIKE ?)"
                    ' Method index 1 ("contains") puts a wildcard at both ends, and any other
                    ' index puts one only at the end: "PAR" becomes "%PAR%" or "PAR%".
                    Valores.Add(If(cmb_Metodo.SelectedIndex = 1, "%", "") & Texto & "%")
                End If
            End If
            ' This adds no parameter; ISNULL counts a missing promotion price as 0, so rows
            ' without one are left out.
            If X_Promocao Then Filtro &= " AND (ISNULL(VL_PROMOCAO, 0) > 0)"

            st_Pesquisa.Text = "Aguarde... Pesquisando Dados."
            Application.DoEvents()
            Loading_Inicia(False)

            Ds_Pesquisa = New DataSet
            Preencher_DataSet(Ds_Pesquisa, Executar_Consulta("SELECT * FROM DBO.SEL_MATERIAIS_PESQUISA_GRAVAR_ITEM WHERE (" & Filtro & ") ORDER BY DS_MATERIAL", Valores.ToArray()), "SEL_MATERIAIS_PESQUISA_GRAVAR_ITEM")

            Bs_Pesquisa.DataSource = Ds_Pesquisa
            Bs_Pesquisa.DataMember = "SEL_MATERIAIS_PESQUISA_GRAVAR_ITEM"
            ' This runs after DataMember is set, so the saved ordering applies to this result's
            ' table.
            Ordenar_Dados_Configuracao_Usuario(Bs_Pesquisa)
            Nav_Bar.BindingSource = Bs_Pesquisa
            dgv_Pesquisa.DataSource = Bs_Pesquisa

            Loading_Fim(False)
            If dgv_Pesquisa.RowCount = 0 Then
                MsgBox("Nenhum Registro Localizado." & Chr(13) & "Verifique seus Critérios de Pesquisa.", vbInformation, My.Application.Info.Title)
            Else
                dgv_Pesquisa.Focus()
                ' The cell is made current only when the column exists and is visible, because a
                ' DataGridView throws on setting a hidden cell as CurrentCell.
                If dgv_Pesquisa.Columns.Contains("NR_QUANTIDADE_VENDA") AndAlso dgv_Pesquisa.Columns("NR_QUANTIDADE_VENDA").Visible Then
                    dgv_Pesquisa.CurrentCell = dgv_Pesquisa.Item("NR_QUANTIDADE_VENDA", 0)
                End If
            End If
            st_Pesquisa.Text = "Pronto."
        Catch ex As Exception
            ' The loading indicator started before the query is also closed when the query or the
            ' binding fails.
            Loading_Fim(False)
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
