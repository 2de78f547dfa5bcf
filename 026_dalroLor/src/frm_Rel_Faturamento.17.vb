' Loads each month's sales goals for the current user into temporary tables, then opens the report
' built on them. Codigos_Seguros reduces a semicolon-separated code list to integer-only entries.
' Meta_Faturamento turns those entries into OR clauses for the chosen layout. It then walks month
' by month from the start date to the end date, inserting company/branch totals and
' layout-specific totals from that month's goal column. Some layouts also call Faturamento(False),
' and Relatorio runs only when company/branch rows exist for the user. The code shares state
' through CnBanco, Codigo_Usuario and the cumulative Ds_Filtro_Relatorio text.
Imports ADODB
Imports System
Imports Microsoft
Imports System.Drawing.SystemColors

Partial Public Class frm_Rel_Faturamento
    Inherits System.Windows.Forms.Form

#Region " Grafico Meta "

    ''' <summary>
    ''' Splits the text on ";" and trims and parses each piece as a Long. A parsed piece is
    ''' rewritten in plain form and anything else becomes the word NULL, then the pieces are
    ''' rejoined with ";". For example " 12; 007;abc" becomes "12;7;NULL", so only digits, signs and
    ''' NULL ever reach the SQL built from the result.
    ''' </summary>
    Private Function Codigos_Seguros(ByVal vTexto As String) As String

        ' A Nothing input yields an empty list instead of a Split over a null string.
        If vTexto Is Nothing Then Return ""

        Dim vCodigos() As String = Split(vTexto, ";")

        For i As Integer = 0 To UBound(vCodigos)
            Dim vCodigo As Long
            ' Under standard SQL comparison a "CD_X = NULL" term matches no row, so an unparseable
            ' entry drops out of the OR chain without breaking the statement.
            If Long.TryParse(Trim(vCodigos(i)), vCodigo) Then vCodigos(i) = vCodigo.ToString() Else vCodigos(i) = "NULL"
        Next

        Return Join(vCodigos, ";")

    End Function

    ''' <summary>
    ''' Deletes this user's temp goal rows, builds the layout filter, fills the temp tables one
    ''' calendar month at a time, and then hands off to Faturamento and/or Relatorio.
    ''' </summary>
    Private Sub Meta_Faturamento()

        Try

            ' DoEvents lets the status bar repaint before the long run of database calls.
            frm_Principal.st_Status.Text = "Aguarde... Gerando Dados - Meta de Venda." : Application.DoEvents()

            ' Starts from the first day of the start month as text, for example a start of 15/03
            ' gives "01/03/<year>". Month, Year and CDate later reparse this text, so it depends
            ' on the current culture reading day first.
            Dim vAnoMes As String = "01" & "/" & Format(DateAndTime.Month(txt_DtInicial.Text), "00") & "/" & DateAndTime.Year(txt_DtInicial.Text)

            ' Counts calendar months inclusively, so a March start and a May end give DateDiff 2 +
            ' 1 = 3 iterations. An end month earlier than the start gives a count of 0 or less,
            ' and no month is inserted.
            Dim vMeses As Integer = DateDiff(DateInterval.Month, CDate(txt_DtInicial.Text), CDate(txt_DtFinal.Text)) + 1

            Dim _Filtro As String = "" : Dim vVl_Meta As String = "" : Dim _FiltroGeral As String = ""

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias." : Application.DoEvents()

            ' Only rows for Codigo_Usuario are removed, so a previous run does not double the sums
            ' and other users' rows are left alone.
            CnBanco.Execute("DELETE FROM DBO.TMP_METAS_ESTADOS WHERE CD_USUARIO = " & Codigo_Usuario)
            CnBanco.Execute("DELETE FROM DBO.TMP_METAS_GRUPO WHERE CD_USUARIO = " & Codigo_Usuario)
            CnBanco.Execute("DELETE FROM DBO.TMP_METAS_SUBGRUPO WHERE CD_USUARIO = " & Codigo_Usuario)
            CnBanco.Execute("DELETE FROM DBO.TMP_METAS_MATERIAIS WHERE CD_USUARIO = " & Codigo_Usuario)
            CnBanco.Execute("DELETE FROM DBO.TMP_METAS_ENTIDADES WHERE CD_USUARIO = " & Codigo_Usuario)
            CnBanco.Execute("DELETE FROM DBO.TMP_METAS_EMPRESAS_FILIAIS WHERE CD_USUARIO = " & Codigo_Usuario)

            ' The always-true seed lets every later condition start with " AND ".
            _Filtro = "(NR_ANO > 0)"

            ' Only the five base layouts add filters here. "Comissão" and the "Análise - ..."
            ' layouts match no case, so they keep the bare seed and load goals for all codes.
            Select Case cmb_Layout.Text

                Case "SubGrupo"

                    If Trim(ed_Empresa.Text) <> "" Then

                        ' For example, an ed_Empresa value of "1;3" appends " AND (CD_EMPRESA = 1
                        ' OR CD_EMPRESA = 3)".
                        _Filtro = _Filtro & " AND (CD_EMPRESA = " & Replace(Codigos_Seguros(ed_Empresa.Text), ";", " OR CD_EMPRESA = ") & ")"

                        ' Appends a text fragment that closes and reopens quoted pieces around
                        ' Chr(13), so the accumulated value reads as a report expression. This
                        ' method only appends to Ds_Filtro_Relatorio and never resets it.
                        Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Empresa: " & ed_Empresa.Text & " - " & lbl_Empresa.Text

                    End If

                    If Trim(ed_Filial.Text) <> "" Then

                        _Filtro = _Filtro & " AND (CD_FILIAL = " & Replace(Codigos_Seguros(ed_Filial.Text), ";", " OR CD_FILIAL = ") & ")"

                        Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Filial: " & ed_Filial.Text & " - " & lbl_Filial.Text

                    End If

                    If Trim(txt_SubGrupo.Text) <> "" Then

                        _Filtro = _Filtro & " AND (CD_SUBGRUPO = " & Replace(Codigos_Seguros(txt_SubGrupo.Text), ";", " OR CD_SUBGRUPO = ") & ")"

                        Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'SubGrupo: " & txt_SubGrupo.Text & " - " & lbl_SubGrupo.Text

                    End If

                Case "Vendedor"

                    If Trim(ed_Empresa.Text) <> "" Then

                        _Filtro = _Filtro & " AND (CD_EMPRESA = " & Replace(Codigos_Seguros(ed_Empresa.Text), ";", " OR CD_EMPRESA = ") & ")"

                        Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Empresa: " & ed_Empresa.Text & " - " & lbl_Empresa.Text

                    End If

                    If Trim(ed_Filial.Text) <> "" Then

                        _Filtro = _Filtro & " AND (CD_FILIAL = " & Replace(Codigos_Seguros(ed_Filial.Text), ";", " OR CD_FILIAL = ") & ")"

                        Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Filial: " & ed_Filial.Text & " - " & lbl_Filial.Text

                    End If

                    If Trim(txt_Vendedor.Text) <> "" Then

                        ' Vendors are matched on CD_ENTIDADE, the same key the TMP_METAS_ENTIDADES
                        ' insert groups by.
                        _Filtro = _Filtro & " AND (CD_ENTIDADE = " & Replace(Codigos_Seguros(txt_Vendedor.Text), ";", " OR CD_ENTIDADE = ") & ")"

                        Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Vendedor: " & txt_Vendedor.Text & " - " & lbl_Vendedor.Text

                    End If

                Case "Grupo"

                    If Trim(ed_Empresa.Text) <> "" Then

                        _Filtro = _Filtro & " AND (CD_EMPRESA = " & Replace(Codigos_Seguros(ed_Empresa.Text), ";", " OR CD_EMPRESA = ") & ")"

                        Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Empresa: " & ed_Empresa.Text & " - " & lbl_Empresa.Text

                    End If

                    If Trim(ed_Filial.Text) <> "" Then

                        _Filtro = _Filtro & " AND (CD_FILIAL = " & Replace(Codigos_Seguros(ed_Filial.Text), ";", " OR CD_FILIAL = ") & ")"

                        Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Filial: " & ed_Filial.Text & " - " & lbl_Filial.Text

                    End If

                    If Trim(txt_Grupo.Text) <> "" Then

                        _Filtro = _Filtro & " AND (CD_GRUPO = " & Replace(Codigos_Seguros(txt_Grupo.Text), ";", " OR CD_GRUPO = ") & ")"

                        Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Grupo: " & txt_Grupo.Text & " - " & lbl_Grupo.Text

                    End If

                Case "Estado"

                    If Trim(ed_Empresa.Text) <> "" Then

                        _Filtro = _Filtro & " AND (CD_EMPRESA = " & Replace(Codigos_Seguros(ed_Empresa.Text), ";", " OR CD_EMPRESA = ") & ")"

                        Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Empresa: " & ed_Empresa.Text & " - " & lbl_Empresa.Text

                    End If

                    If Trim(ed_Filial.Text) <> "" Then

                        _Filtro = _Filtro & " AND (CD_FILIAL = " & Replace(Codigos_Seguros(ed_Filial.Text), ";", " OR CD_FILIAL = ") & ")"

                        Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Filial: " & ed_Filial.Text & " - " & lbl_Filial.Text

                    End If

                    If Trim(txt_Estado.Text) <> "" Then

                        _Filtro = _Filtro & " AND (CD_ESTADO = " & Replace(Codigos_Seguros(txt_Estado.Text), ";", " OR CD_ESTADO = ") & ")"

                        Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Estado: " & txt_Estado.Text & " - " & txt_Estado.Text

                    End If

                Case "Produto"

                    If Trim(ed_Empresa.Text) <> "" Then

                        _Filtro = _Filtro & " AND (CD_EMPRESA = " & Replace(Codigos_Seguros(ed_Empresa.Text), ";", " OR CD_EMPRESA = ") & ")"

                        Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Empresa: " & ed_Empresa.Text & " - " & lbl_Empresa.Text

                    End If

                    If Trim(ed_Filial.Text) <> "" Then

                        _Filtro = _Filtro & " AND (CD_FILIAL = " & Replace(Codigos_Seguros(ed_Filial.Text), ";", " OR CD_FILIAL = ") & ")"

                        Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Filial: " & ed_Filial.Text & " - " & lbl_Filial.Text

                    End If

                    If Trim(txt_Produto.Text) <> "" Then

                        ' For Produto the product, group and subgroup conditions are ANDed, so a
                        ' row must satisfy every filled field.
                        _Filtro = _Filtro & " AND (CD_MATERIAL = " & Replace(Codigos_Seguros(txt_Produto.Text), ";", " OR CD_MATERIAL = ") & ")"

                        Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Produto: " & txt_Produto.Text & " - " & lbl_Produto.Text

                    End If

                    If Trim(txt_Grupo.Text) <> "" Then

                        _Filtro = _Filtro & " AND (CD_GRUPO = " & Replace(Codigos_Seguros(txt_Grupo.Text), ";", " OR CD_GRUPO = ") & ")"

                        Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'Grupo: " & txt_Grupo.Text & " - " & lbl_Grupo.Text

                    End If

                    If Trim(txt_SubGrupo.Text) <> "" Then

                        _Filtro = _Filtro & " AND (CD_SUBGRUPO = " & Replace(Codigos_Seguros(txt_SubGrupo.Text), ";", " OR CD_SUBGRUPO = ") & ")"

                        Ds_Filtro_Relatorio = Ds_Filtro_Relatorio & "' & Chr(13) & 'SubGrupo: " & txt_SubGrupo.Text & " - " & lbl_SubGrupo.Text

                    End If

            End Select

            ' Keeps the layout-only filter so each month can add its own year without conditions
            ' piling up across iterations.
            _FiltroGeral = _Filtro

            For _meses As Integer = 1 To vMeses

                ' Each year row stores one column per month, so the current month picks the column
                ' that gets summed.
                Select Case DateAndTime.Month(vAnoMes)

                    Case 1 : vVl_Meta = "VL_JANEIRO"

                    Case 2 : vVl_Meta = "VL_FEVEREIRO"

                    Case 3 : vVl_Meta = "VL_MARCO"

                    Case 4 : vVl_Meta = "VL_ABRIL"

                    Case 5 : vVl_Meta = "VL_MAIO"

                    Case 6 : vVl_Meta = "VL_JUNHO"

                    Case 7 : vVl_Meta = "VL_JULHO"

                    Case 8 : vVl_Meta = "VL_AGOSTO"

                    Case 9 : vVl_Meta = "VL_SETEMBRO"

                    Case 10 : vVl_Meta = "VL_OUTUBRO"

                    Case 11 : vVl_Meta = "VL_NOVEMBRO"

                    Case 12 : vVl_Meta = "VL_DEZEMBRO"

                End Select

                ' Company/branch totals use only the year and ignore the layout filter, so they
                ' hold the overall goal for each month whatever codes were chosen.
                _Filtro = "NR_ANO = " & DateAndTime.Year(vAnoMes)

                ' Grouping by NR_ANO alone gives one row per month. The month is written as an
                ' unquoted literal such as 03.
                CnBanco.Execute("INSERT INTO DBO.TMP_METAS_EMPRESAS_FILIAIS " & _
                "(CD_USUARIO,         NR_ANO,     NR_MES,                                           VL_META) " & _
                "SELECT                                  " & codigo_usuario & ", NR_ANO, " & Format(DateAndTime.Month(vAnoMes), "00") & ", SUM(" & vVl_Meta & ") FROM DBO.SRE_EMPRESAS_FILIAIS_METAS WHERE " & _Filtro & " GROUP BY NR_ANO")

                ' The year is recomputed on every pass, so a range from November to February
                ' switches to the next year's goal rows when vAnoMes rolls over.
                _Filtro = _FiltroGeral & " AND (NR_ANO = " & DateAndTime.Year(vAnoMes) & ")"

                ' Each analysis layout shares the insert of its base layout, and "Comissão" shares
                ' the vendor/entity insert.
                Select Case cmb_layout.Text

                    Case "SubGrupo", "Análise - SubG."

                        CnBanco.Execute("INSERT INTO DBO.TMP_METAS_SUBGRUPO " & _
                        "(CD_USUARIO,         NR_ANO,     NR_MES,                                           CD_SUBGRUPO, DS_SUBGRUPO, VL_META) " & _
                        "SELECT                          " & Codigo_Usuario & ", NR_ANO, " & Format(DateAndTime.Month(vAnoMes), "00") & ", CD_SUBGRUPO, DS_SUBGRUPO, SUM(" & vVl_Meta & ") FROM DBO.SRE_MATERIAIS_SUBGRUPO_METAS WHERE " & _Filtro & " GROUP BY NR_ANO, CD_SUBGRUPO, DS_SUBGRUPO")

                    Case "Vendedor", "Comissão"

                        CnBanco.Execute("INSERT INTO DBO.TMP_METAS_ENTIDADES" & _
                        "(CD_USUARIO,         NR_ANO,     NR_MES,                                           CD_ENTIDADE, DS_ENTIDADE, VL_META) " & _
                        "SELECT                          " & Codigo_Usuario & ", NR_ANO, " & Format(DateAndTime.Month(vAnoMes), "00") & ", CD_ENTIDADE, DS_ENTIDADE, SUM(" & vVl_Meta & ") FROM DBO.SRE_ENTIDADES_METAS WHERE " & _Filtro & " GROUP BY NR_ANO, CD_ENTIDADE, DS_ENTIDADE")

                    Case "Grupo", "Análise - Grupo"

                        CnBanco.Execute("INSERT INTO DBO.TMP_METAS_GRUPO " & _
                        "(CD_USUARIO,         NR_ANO,     NR_MES,                                           CD_GRUPO, DS_GRUPO, VL_META) " & _
                        "SELECT                       " & Codigo_Usuario & ", NR_ANO, " & Format(DateAndTime.Month(vAnoMes), "00") & ", CD_GRUPO, DS_GRUPO, SUM(" & vVl_Meta & ") FROM DBO.SRE_MATERIAIS_GRUPO_METAS WHERE " & _Filtro & " GROUP BY NR_ANO, CD_GRUPO, DS_GRUPO")

                    Case "Estado", "Análise - Estado"

                        CnBanco.Execute("INSERT INTO DBO.TMP_METAS_ESTADOS " & _
                        "(CD_USUARIO,         NR_ANO,     NR_MES,                                         CD_ESTADO, DS_ESTADO, DS_UF,           VL_META) " & _
                        "SELECT                       " & Codigo_Usuario & ", NR_ANO, " & Format(DateAndTime.Month(vAnoMes), "00") & ", CD_ESTADO, DS_ESTADO, DS_UF, SUM(" & vVl_Meta & ") FROM DBO.SRE_METAS_ESTADOS WHERE " & _Filtro & " GROUP BY NR_ANO, CD_ESTADO, DS_ESTADO, DS_UF")

                    Case "Produto", "Análise - Produto"

                        CnBanco.Execute("INSERT INTO DBO.TMP_METAS_MATERIAIS " & _
                        "(CD_USUARIO,         NR_ANO,     NR_MES,                                           CD_MATERIAL, DS_MATERIAL, VL_META) " & _
                        "SELECT                           " & Codigo_Usuario & ", NR_ANO, " & Format(DateAndTime.Month(vAnoMes), "00") & ", CD_MATERIAL, DS_MATERIAL, SUM(" & vVl_Meta & ") FROM DBO.SRE_MATERIAIS_METAS WHERE " & _Filtro & " GROUP BY NR_ANO, CD_MATERIAL, DS_MATERIAL")

                End Select

                ' AddMonths returns a Date, which is stored back into the String and reparsed on
                ' the next pass. The day stays 1, so no month is skipped.
                vAnoMes = CDate(vAnoMes).AddMonths(1)

            Next

            ' These layouts also run Faturamento(False) after the goal tables are filled.
            Select Case cmb_Layout.Text

                Case "Comissão", "Análise - Estado", "Análise - Grupo", "Análise - SubG.", "Análise - Produto"

                    Faturamento(False)

            End Select

            ' If Busca_RecordCount reports no company/branch goal row for this user, the method
            ' returns before the report and before the status is set to "Pronto.".
            If Not Busca_RecordCount("TMP_METAS_EMPRESAS_FILIAIS", "CD_USUARIO = " & Codigo_Usuario) Then
                Exit Sub
            End If

            ' Relatorio runs only after every month's rows are in place.
            Call Relatorio()

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception

            ' Any failure, including a bad date in the text boxes, goes to Trata_Erros with the
            ' method name. Rows inserted before the failure stay in the temp tables until the next
            ' run deletes them.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

End Class
