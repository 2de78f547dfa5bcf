' Builds the minimum/maximum stock report per branch from the filters typed on this form. It
' validates the date fields, then turns each filled filter box into an SQL clause, and numeric
' boxes go through Lista_Numerica first. It then clears the current user's rows in a temporary
' table and refills them with the matching rows, filtered by that clause. The report is opened
' only if the refill produced rows for this user. Any exception is passed to Trata_Erros along
' with the method name.
Imports ADODB

Partial Public Class frm_Rel_Materiais
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Turns each ";"-separated entry that is not a whole number into NULL, so a typed list cannot
    ''' break the numeric SQL comparison. Example: "1;abc;;3" gives "1;NULL;NULL;3". An "= NULL"
    ''' test is never true, so those entries match no row.
    ''' </summary>
    Private Function Lista_Numerica(ByVal v_Texto As String) As String
        ' Entries are split exactly on ";", so "1; 2" yields " 2". The parse below accepts that
        ' entry.
        Dim v_Partes() As String = Split(v_Texto, ";")
        For v_I As Integer = 0 To UBound(v_Partes)
            Dim v_Valor As Long
            ' NumberStyles.Integer accepts surrounding spaces and a leading sign, so " 7" and "-2"
            ' parse. "1.5" and "1,000" fail and become NULL.
            If Long.TryParse(v_Partes(v_I), Globalization.NumberStyles.Integer, Globalization.CultureInfo.InvariantCulture, v_Valor) Then
                ' Writing the value back with invariant formatting puts only digits and an
                ' optional minus sign into the SQL.
                v_Partes(v_I) = v_Valor.ToString(Globalization.CultureInfo.InvariantCulture)
            Else
                v_Partes(v_I) = "NULL"
            End If
        Next
        ' Keeping ";" as the separator lets callers swap it for their own " OR column = " text.
        Return Join(v_Partes, ";")
    End Function

    Private Sub Estoque_Geral_Minimo_Maximo_Filial()
        Try

            frm_Principal.st_Status.Text = "Aguarde... Definindo Filtros."
            Application.DoEvents()

            ' Each date problem is flagged separately, so the user sees every bad field at once
            ' rather than one per attempt.
            If Not IsDate(txt_DtInicial.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Informe a Data Inicial.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsDate(txt_DtFinal.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtFinal, "Informe a Data Final.", ErrorIconAlignment.MiddleLeft)
            End If

            If IsDate(txt_DtInicial.Text) And IsDate(txt_DtFinal.Text) Then
                If CDate(txt_DtFinal.Text) < CDate(txt_DtInicial.Text) Then
                    ' The range error is attached to the initial-date box, even though either date
                    ' may be the wrong one.
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Data Final inferior a Data Inicial.", ErrorIconAlignment.MiddleLeft)
                End If
            End If

            ' The query is built only when Verifica_ErrorProvider finds no flagged control on this
            ' form.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            Dim Dt_Inicial As Date = CDate(txt_DtInicial.Text)
            Dim Dt_Final As Date = CDate(txt_DtFinal.Text)

            ' Loading_Inicia here pairs with Loading_Fim after the insert, bracketing the slow
            ' database work.
            Call Loading_Inicia(False)

            Dim v_Filtro As String = ""

            ' Starting with an always-present condition lets every optional clause below begin
            ' with " AND".
            v_Filtro = "(CD_MATERIAL > 0)"

            If Trim(ed_Filial.Text) <> "" Then
                ' Each numeric filter becomes a parenthesised OR chain. Example: "2;5" gives " AND
                ' (CD_FILIAL = 2 OR CD_FILIAL = 5)".
                v_Filtro = v_Filtro & " AND (CD_FILIAL = " & Replace(Lista_Numerica(ed_Filial.Text), ";", " OR CD_FILIAL = ") & ")"
            End If

            If Trim(txt_Produto.Text) <> "" Then
                v_Filtro = v_Filtro & " AND (CD_MATERIAL = " & Replace(Lista_Numerica(txt_Produto.Text), ";", " OR CD_MATERIAL = ") & ")"
            End If

            If Trim(txt_SubGrupo.Text) <> "" Then
                v_Filtro = v_Filtro & " AND (CD_SUBGRUPO = " & Replace(Lista_Numerica(txt_SubGrupo.Text), ";", " OR CD_SUBGRUPO = ") & ")"
            End If

            If Trim(txt_Grupo.Text) <> "" Then
                v_Filtro = v_Filtro & " AND (CD_GRUPO = " & Replace(Lista_Numerica(txt_Grupo.Text), ";", " OR CD_GRUPO = ") & ")"
            End If

            If Trim(txt_Marca.Text) <> "" Then
                v_Filtro = v_Filtro & " AND (CD_MARCA = " & Replace(Lista_Numerica(txt_Marca.Text), ";", " OR CD_MARCA = ") & ")"
            End If

            If Trim(txt_Classificacao.Text) <> "" Then
                v_Filtro = v_Filtro & " AND (CD_CLASSIFICACAO = " & Replace(Lista_Numerica(txt_Classificacao.Text), ";", " OR CD_CLASSIFICACAO = ") & ")"
            End If

            If Trim(txt_Localizacao_Estoque_Cadastro.Text) <> "" Then
                v_Filtro = v_Filtro & " AND (CD_LOCALIZACAO_ESTOQUE_CADASTRO = " & Replace(Lista_Numerica(txt_Localizacao_Estoque_Cadastro.Text), ";", " OR CD_LOCALIZACAO_ESTOQUE_CADASTRO = ") & ")"
            End If

            If Trim(txt_Localizacao_Estoque.Text) <> "" Then
                ' Text filters are quoted instead of parsed. Single quotes are doubled before ";"
                ' is replaced, so "A1;B'2" gives "(DS_LOCALIZACAO_ESTOQUE = 'A1' OR
                ' DS_LOCALIZACAO_ESTOQUE = 'B''2')". Entries are compared as typed, spaces
                ' included.
                v_Filtro = v_Filtro & " AND (DS_LOCALIZACAO_ESTOQUE = '" & Replace(Replace(txt_Localizacao_Estoque.Text, "'", "''"), ";", "' OR DS_LOCALIZACAO_ESTOQUE = '") & "')"
            End If

            If Trim(txt_Fornecedor_Principal.Text) <> "" Then
                v_Filtro = v_Filtro & " AND (CD_FORNECEDOR = " & Replace(Lista_Numerica(txt_Fornecedor_Principal.Text), ";", " OR CD_FORNECEDOR = ") & ")"
            End If

            ' Index 0 keeps active items and index 1 keeps inactive ones. Any other index,
            ' including -1 for no selection, adds no status condition.
            Select Case cmb_Status_Produto.SelectedIndex
                Case 0 : v_Filtro = v_Filtro & " AND (X_ATIVO = 1)"
                Case 1 : v_Filtro = v_Filtro & " AND (X_ATIVO = 0)"
            End Select

            If Trim(txt_Tipo_Item.Text) <> "" Then
                v_Filtro = v_Filtro & " AND (CD_TIPO_ITEM = '" & Replace(Replace(txt_Tipo_Item.Text, "'", "''"), ";", "' OR CD_TIPO_ITEM = '") & "')"
            End If

            If Trim(txt_Tipo.Text) <> "" Then
                v_Filtro = v_Filtro & " AND (CD_TIPO = " & Replace(Lista_Numerica(txt_Tipo.Text), ";", " OR CD_TIPO = ") & ")"
            End If

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()

            ' Removing only this user's earlier rows stops a previous run from mixing into the new
            ' report, while other users' rows stay untouched.
            ConexaoBd.CnBanco.Execute("DELETE FROM DBO.TMP_MATERIAIS_ESTOQUE_MINIMO_MAXIMO_FILIAL " & _
                                      " WHERE (CD_USUARIO = " & Codigo_Usuario & ")")

            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados Estoque."
            Application.DoEvents()

            ' Columns pair by position. Codigo_Usuario stamps every copied row for this user, and
            ' the source's NR_ESTOQUE_DISPONIVEL fills NR_ESTOQUE_ATUAL. Adding a column needs a
            ' matching entry in both lists, in the same place.
            ConexaoBd.CnBanco.Execute("INSERT INTO dbo.TMP_MATERIAIS_ESTOQUE_MINIMO_MAXIMO_FILIAL " & _
                                      "(CD_USUARIO, " & _
                                      "        CD_MATERIAL, " & _
                                      "CD_EMPRESA, " & _
                                      "CD_FILIAL, " & _
                                      "CD_USUARIOAT, " & _
                                      "DT_CADASTRO, " & _
                                      "DT_ATUALIZACAO, " & _
                                      "NR_ESTOQUE_MINIMO, " & _
                                      "NR_ESTOQUE_MAXIMO, " & _
                                      "DT_INICIO, " & _
                                      "DT_FIM, " & _
                                      "NR_ESTOQUE_ATUAL, " & _
                                      "     DT_ULTIMA_COMPRA, " & _
                                      "VL_CUSTO_MEDIO, " & _
                                      "VL_ULTIMA_COMPRA) " & _
                                      "SELECT " & vbTab & vbTab & vbTab & _
                                      "                                     " & Codigo_Usuario & " ,CD_MATERIAL, " & _
                                      "CD_EMPRESA, " & _
                                      "CD_FILIAL, " & _
                                      "CD_USUARIOAT, " & _
                                      "DT_CADASTRO, " & _
                                      "DT_ATUALIZACAO, " & _
                                      "NR_ESTOQUE_MINIMO, " & _
                                      "NR_ESTOQUE_MAXIMO, " & _
                                      "DT_INICIO, " & _
                                      "DT_FIM, " & _
                                      "NR_ESTOQUE_DISPONIVEL, " & _
                                      "DT_ULTIMA_COMPRA, " & _
                                      "VL_CUSTO_MEDIO, " & _
                                      "VL_ULTIMA_COMPRA " & _
                                      "FROM DBO.SRE_TMP_MATERIAIS_ESTOQUE_MINIMO_MAXIMO_FILIAL " & _
                                      "WHERE (" & v_Filtro & ")")

            v_Filtro = String.Empty

            Call Loading_Fim(False)

            ' When no row was inserted for this user, the method returns before Relatorio, and the
            ' status text keeps its last message.
            If Not Busca_RecordCount("TMP_MATERIAIS_ESTOQUE_MINIMO_MAXIMO_FILIAL", "CD_USUARIO = " & Codigo_Usuario) Then
                Exit Sub
            End If

            Call Relatorio("")

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' The message and the current method's name are combined so that Trata_Erros can
            ' report where the failure happened.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
