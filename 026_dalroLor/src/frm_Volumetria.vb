''' <summary>
''' The volume panel (Gerenciador Empresa, "Painel de Volumetria"): for the chosen companies and
''' branches, how many quotations, orders and invoices each branch issued in the period.
''' </summary>
Public Class frm_Volumetria

    ''' <summary>
    ''' The defaults are the logged company and a period from the first day of the current month to
    ''' today.
    ''' </summary>
    Private Sub frm_Volumetria_Load(sender As Object, e As EventArgs) Handles Me.Load
        txt_Empresa.Text = CStr(Codigo_Empresa)
        txt_DtInicial.Text = New Date(Today.Year, Today.Month, 1).ToString("dd/MM/yyyy")
        txt_DtFinal.Text = Today.ToString("dd/MM/yyyy")
    End Sub

    ''' <summary>The branch search lists the branches of the companies typed here (frm_PesqFilial reads txt_Empresa).</summary>
    Private Sub btn_Filial_Click(sender As Object, e As EventArgs) Handles btn_Filial.Click
        Try
            frm_Nome = Me.Name
            ' A new search form is created on each click. It is given this form through
            ' frmVolumetria, and txt_DescCampo carries the branch codes already typed.
            Dim frm As New frm_PesqFilial
            frm.frmVolumetria = Me
            txt_DescCampo = txt_Filial.Text
            Centra_Pesquisa(frm, "frm_Filial", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Filial_TextChanged(sender As Object, e As EventArgs) Handles txt_Filial.TextChanged
        ' When the branch text holds no codes, the branch description is cleared.
        If Codigos_Lista(txt_Filial.Text).Count = 0 Then lbl_Filial.Text = ""
    End Sub

    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Try
            Dim Empresas = Codigos_Lista(txt_Empresa.Text)
            ' A company is required and both dates must parse; the branch field may stay blank.
            If Empresas.Count = 0 Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Empresa é Obrigatória.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
            If Not IsDate(txt_DtInicial.Text) OrElse Not IsDate(txt_DtFinal.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Período Inválido.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
            frm_Principal.ErrorProvider.Clear()

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
            Application.DoEvents()

            Dim Filiais = Codigos_Lista(txt_Filial.Text)
            Dim Inicio As Date = CDate(txt_DtInicial.Text).Date
            ' Fim is the day after the final date and is compared with "<", so a document issued
            ' at any time on the final day still counts.
            Dim Fim As Date = CDate(txt_DtFinal.Text).Date.AddDays(1)

            ' One count per document table, each with the same company, branch and period filter.
            Dim Valores As New List(Of Object)
            Dim Partes As New List(Of String)
            For Each Documento In {("ORCAMENTOS", "TBL_ORCAMENTOS"), ("PEDIDOS", "TBL_PEDIDOS"), ("NOTAS_FISCAIS", "TBL_NOTAS_FATURAMENTO")}
                ' Values are appended in the order the ? marks appear: companies, start, end, then
                ' branches, and this repeats for each of the three tables. For example, 2
                ' companies and 1 branch give 5 values per part, 15 in all.
                Dim Filtro As String = "CD_EMPRESA IN (" & Marcadores(Empresas.Count) & ") AND DT_EMISSAO >= ? AND DT_EMISSAO < ?"
                Valores.AddRange(Empresas.Cast(Of Object))
                Valores.Add(Inicio)
                Valores.Add(Fim)
                ' A blank branch field counts every branch of the chosen companies.
                If Filiais.Count > 0 Then
                    Filtro &= " AND CD_FILIAL IN (" & Marcadores(Filiais.Count) & ")"
                    Valores.AddRange(Filiais.Cast(Of Object))
                End If
                ' Each part tags its rows with a literal document name. UNION ALL keeps duplicate
                ' rows, so each document is counted once.
                Partes.Add("SELECT CD_EMPRESA, CD_FILIAL, '" & Documento.Item1 & "' AS DS_DOCUMENTO FROM DBO." & Documento.Item2 & " WHERE " & Filtro)
            Next

            ' The SUM of CASE counts each document type per branch. The LEFT JOIN keeps branches
            ' missing from TBL_EMPRESAS_FILIAIS with a NULL name. Branches with no document in the
            ' period don't appear.
            Dim Sql As String = "SELECT V.CD_EMPRESA, V.CD_FILIAL, F.DS_FILIAL, " &
                                "SUM(CASE WHEN V.DS_DOCUMENTO = 'ORCAMENTOS' THEN 1 ELSE 0 END) AS NR_ORCAMENTOS, " &
                                "SUM(CASE WHEN V.DS_DOCUMENTO = 'PEDIDOS' THEN 1 ELSE 0 END) AS NR_PEDIDOS, " &
                                "SUM(CASE WHEN V.DS_DOCUMENTO = 'NOTAS_FISCAIS' THEN 1 ELSE 0 END) AS NR_NOTAS_FISCAIS " &
                                "FROM (" & String.Join(" UNION ALL ", Partes) & ") V " &
                                "LEFT JOIN DBO.TBL_EMPRESAS_FILIAIS F ON F.CD_EMPRESA = V.CD_EMPRESA AND F.CD_FILIAL = V.CD_FILIAL " &
                                "GROUP BY V.CD_EMPRESA, V.CD_FILIAL, F.DS_FILIAL ORDER BY V.CD_EMPRESA, V.CD_FILIAL"

            ' The recordset is converted to a table and bound to the grid.
            dgv_Pesquisa.DataSource = Tabela_Recordset(Executar_Consulta(Sql, Valores.ToArray()))
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub

End Class
