' Collects the codes of pre-sales that match the form's filters into a per-user temporary table,
' then produces the report from it. Pre_Venda checks the date fields and builds a WHERE clause.
' Each optional code filter goes through Filtro_Codigos, which appends to a parameter list shared
' across all calls so placeholder names stay distinct. The method then deletes and refills the
' TMP_PDV_PRE_VENDA rows for Codigo_Usuario and calls Relatorio only when Busca_RecordCount
' confirms rows exist. Status-bar text followed by Application.DoEvents shows progress while the
' work runs on the UI thread.
Partial Public Class frm_Rel_Faturamento
    Inherits System.Windows.Forms.Form

    Private Sub Pre_Venda()
        Try

            frm_Principal.st_Status.Text = "Aguarde... Definindo Filtros."
            Application.DoEvents()

            ' Each date check flags its own control through Provider_Erro and does not return, so
            ' every invalid field is marked before the single check through
            ' Verifica_ErrorProvider.
            If IsDate(txt_DtInicial.Text) = False Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Informe a Data Inicial.", ErrorIconAlignment.MiddleLeft)
            End If

            If IsDate(txt_DtFinal.Text) = False Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "Informe a Data Final.", ErrorIconAlignment.MiddleLeft)
            End If

            ' The order check runs only when both texts parse, because CDate would throw on an
            ' invalid date; for example, initial 10/05 and final 01/05 flags the initial field.
            If IsDate(txt_DtInicial.Text) = True And IsDate(txt_DtFinal.Text) = True Then
                If CDate(txt_DtFinal.Text) < CDate(txt_DtInicial.Text) Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Data Final inferior a Data Inicial.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' If any error is set on the form, the user is told, focus moves to the flagged
            ' control and nothing is queried.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            Call Loading_Inicia(False)

            Dim Ds_Cmd As String = ""
            Dim Parametros As New System.Collections.Generic.List(Of SqlClient.SqlParameter)

            ' The always-true pre-sale condition lets every later filter be appended with a
            ' leading " AND "; dates are written as yyyy-MM-dd and converted with style 102.
            Ds_Cmd = "(CD_PRE_VENDA > 0)"
            Ds_Cmd = Ds_Cmd & " AND (DT_EMISSAO BETWEEN CONVERT(DATETIME, '" & Format(CDate(txt_DtInicial.Text), "yyyy-MM-dd") & "', 102) AND CONVERT(DATETIME, '" & Format(CDate(txt_DtFinal.Text), "yyyy-MM-dd") & "', 102))"

            ' A filter that is blank after Trim is skipped; otherwise its ";"-separated codes
            ' become one OR group, ANDed with the rest.
            If Trim(ed_Empresa.Text) <> "" Then
                Ds_Cmd = Ds_Cmd & " AND " & Filtro_Codigos("CD_EMPRESA", ed_Empresa.Text, Parametros)
            End If

            If Trim(ed_Filial.Text) <> "" Then
                Ds_Cmd = Ds_Cmd & " AND " & Filtro_Codigos("CD_FILIAL", ed_Filial.Text, Parametros)
            End If

            If Trim(txt_Entidade.Text) <> "" Then
                Ds_Cmd = Ds_Cmd & " AND " & Filtro_Codigos("CD_CLIENTE", txt_Entidade.Text, Parametros)
            End If

            If Trim(txt_Vendedor.Text) <> "" Then
                Ds_Cmd = Ds_Cmd & " AND " & Filtro_Codigos("CD_VENDEDOR", txt_Vendedor.Text, Parametros)
            End If

            If Trim(txt_Grupo_Entidade.Text) <> "" Then
                Ds_Cmd = Ds_Cmd & " AND " & Filtro_Codigos("CD_GRUPO_ENTIDADE", txt_Grupo_Entidade.Text, Parametros)
            End If

            If Trim(txt_Produto.Text) <> "" Then
                Ds_Cmd = Ds_Cmd & " AND " & Filtro_Codigos("CD_PRODUTO", txt_Produto.Text, Parametros)
            End If

            If Trim(txt_Status.Text) <> "" Then
                Ds_Cmd = Ds_Cmd & " AND " & Filtro_Codigos("CD_STATUS", txt_Status.Text, Parametros)
            End If

            If Trim(txt_Marca.Text) <> "" Then
                Ds_Cmd = Ds_Cmd & " AND " & Filtro_Codigos("CD_MARCA", txt_Marca.Text, Parametros)
            End If

            If Trim(txt_SubGrupo.Text) <> "" Then
                Ds_Cmd = Ds_Cmd & " AND " & Filtro_Codigos("CD_SUBGRUPO", txt_SubGrupo.Text, Parametros)
                ' Of all the filters, only SubGrupo adds its code and label to
                ' Ds_Filtro_Relatorio.
                Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'SubGrupo: " & txt_SubGrupo.Text & " - " & lbl_SubGrupo.Text
            End If

            If Trim(txt_Grupo.Text) <> "" Then
                Ds_Cmd = Ds_Cmd & " AND " & Filtro_Codigos("CD_GRUPO", txt_Grupo.Text, Parametros)
            End If

            If Trim(txt_Carteira.Text) <> "" Then
                Ds_Cmd = Ds_Cmd & " AND " & Filtro_Codigos("CD_CARTEIRA", txt_Carteira.Text, Parametros)
            End If

            If Trim(txt_FrPagto.Text) <> "" Then
                Ds_Cmd = Ds_Cmd & " AND " & Filtro_Codigos("CD_FORMA_PAGAMENTO", txt_FrPagto.Text, Parametros)
            End If

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()

            Dim Cmd_sql As String = String.Empty
            Dim cmd_Sql_Server As SqlClient.SqlCommand

            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Produtos."
            Application.DoEvents()

            Using Cn_Sql_Server As New SqlClient.SqlConnection(connectionAdoNet)

            Cn_Sql_Server.Open()

            ' Only the current user's rows are removed, so rerunning replaces that user's previous
            ' selection and leaves other users' rows in place.
            Cmd_sql = "DELETE FROM DBO.TMP_PDV_PRE_VENDA WHERE (CD_USUARIO = " & Codigo_Usuario & ")"
            cmd_Sql_Server = New SqlClient.SqlCommand(Cmd_sql, Cn_Sql_Server)
            cmd_Sql_Server.ExecuteNonQuery()

            ' GROUP BY yields one row per CD_PRE_VENDA even when the source table holds several
            ' rows for the same pre-sale.
            Cmd_sql = "INSERT INTO dbo.TMP_PDV_PRE_VENDA(CD_USUARIO,         CD_PRE_VENDA) " & _
                      "SELECT" & vbTab & "  " & vbTab & "                   " & Codigo_Usuario & ", CD_PRE_VENDA " & _
                      "FROM DBO.SRE_PDV_PRE_VENDA WHERE (" & Ds_Cmd & ") " & _
                      "GROUP BY CD_PRE_VENDA "
            cmd_Sql_Server = New SqlClient.SqlCommand(Cmd_sql, Cn_Sql_Server)
            ' These parameters carry the @pN names that Filtro_Codigos placed in Ds_Cmd, so they
            ' must be added to this same command.
            cmd_Sql_Server.Parameters.AddRange(Parametros.ToArray())
            cmd_Sql_Server.ExecuteNonQuery()

            Cn_Sql_Server.Close()
            End Using

            Ds_Cmd = String.Empty

            Call Loading_Fim(False)

            ' With no rows for this user the method exits without calling Relatorio or setting the
            ' status to "Pronto.".
            If Not Busca_RecordCount("TMP_PDV_PRE_VENDA", "CD_USUARIO = " & Codigo_Usuario) Then
                Exit Sub
            End If

            Call Relatorio()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name,
                             Me.Name, Nothing)
        End Try
    End Sub

    Private Function Filtro_Codigos(ByVal Campo As String, ByVal Valores As String, ByVal Parametros As System.Collections.Generic.List(Of SqlClient.SqlParameter)) As String
        Dim Condicoes As New System.Collections.Generic.List(Of String)
        For Each Valor As String In Valores.Split(";"c)
            ' The name comes from the list's current count, so parameters from earlier calls
            ' sharing the list are never reused.
            Dim Nome As String = "@p" & Parametros.Count.ToString()
            Parametros.Add(New SqlClient.SqlParameter(Nome, CObj(Trim(Valor))))
            Condicoes.Add(Campo & " = " & Nome)
        Next
        Return "(" & String.Join(" OR ", Condicoes) & ")"
    End Function

End Class
