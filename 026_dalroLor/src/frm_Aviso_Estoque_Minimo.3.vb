' Fills a shared temporary table with the contents of two result grids and then opens the
' minimum-stock report on it. Relatorio first deletes the current user's earlier rows. It then
' inserts one row per line of dgv_Pesquisa, and one row per line of dgv_Pesquisa_Minimo_Filial
' with its start and end dates. Last, it sets the report selection formula to that user's code and
' opens the report. All inserts are built as SQL text and run on CnBanco, so the grids must be
' loaded before this runs.
Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Partial Public Class frm_Aviso_Estoque_Minimo
    Inherits System.Windows.Forms.Form

    '_________________________________________________________________________
    '
    ' Procedimento que gera dados do relatório 
    '_________________________________________________________________________
    '
    Private Sub Relatorio()

        ' An exception raised while clearing, inserting or opening the report jumps to the Catch
        ' block. Rows already inserted by then are not undone here, and the report is not opened.
        Try

            ' The status text tells the user which stage is running, since the loops below can
            ' take a while on large grids.
            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabela Temporária."

            ' DoEvents lets the form repaint the new status text before Execute blocks the
            ' interface thread.
            Application.DoEvents()

            ' Only the current user's rows are deleted, so other users sharing the table keep
            ' their data. A second run by the same user does not add to rows from the first run.
            CnBanco.Execute("DELETE FROM DBO.TMP_MATERIAIS_ESTOQUE_MINIMO WHERE CD_USUARIO = " & Codigo_Usuario)

            Dim Ds_Dt_Inicio_Minimo_Filial As String
            Dim Ds_Dt_Fim_Minimo_Filial As String

            frm_Principal.st_Status.Text = "Aguarde... Gerado Dados Estoque Mínimo."

            Application.DoEvents()

            ' Each grid line becomes one insert. An empty grid gives zero passes and adds nothing
            ' from this grid.
            For Linha As Integer = 0 To dgv_Pesquisa.RowCount - 1

                ' Codes are concatenated without quotes, so the cells must hold numbers. Text
                ' cells get an empty string appended, which turns a Nothing value into empty text,
                ' and single quotes are doubled so a name containing an apostrophe stays inside
                ' its literal. Numbers go through CDbl and then to text in the current culture,
                ' and the comma is swapped for a dot. Under a comma-decimal culture, 12.5 formats
                ' as "12,5" and reaches SQL as 12.5. A cell holding DBNull or non-numeric text
                ' makes CDbl throw, which ends the whole run in Catch.
                CnBanco.Execute("INSERT INTO DBO.TMP_MATERIAIS_ESTOQUE_MINIMO (    CD_USUARIO, " &
                                "            CD_FILIAL, " &
                                "                                                       DS_FILIAL, " &
                                "                                                       CD_MATERIAL, " &
                                "                                                       DS_MATERIAL, " &
                                " " &
                                "                                                       DS_UNIDADE, " &
                                "                                                       NR_ESTOQUE_DISPONIVEL, " &
                                "                                                               " &
                                "                                                               NR_ESTOQUE_MINIMO, " &
                                "                                                               " &
                                "                                                               NR_QUANTIDADE_ORDEM_COMPRA, " &
                                "                                                               " &
                                "                                                               NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO, " &
                                "                                                               " &
                                "                                                               NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO, " &
                                "                                                               " &
                                "                                                               NR_QUANTIDADE_PEDIDOS, " &
                                "                                                               " &
                                "                                                               NR_QUANTIDADE_ORCAMENTO, " &
                                "                                                               " &
                                "                                                               NR_QUANTIDADE_ORDEM_SERVICO)VALUES " &
                                "                                      (" & CStr(Codigo_Usuario) & ", " &
                                dgv_Pesquisa.Rows(Linha).Cells("CD_FILIAL").Value & ", " &
                                "'" & Replace(dgv_Pesquisa.Rows(Linha).Cells("DS_FILIAL").Value & "", "'", "''") & "', " &
                                dgv_Pesquisa.Rows(Linha).Cells("CD_MATERIAL").Value & ", " &
                                "'" & Replace(dgv_Pesquisa.Rows(Linha).Cells("DS_MATERIAL").Value & "", "'", "''") & "', " &
                                "'" & Replace(dgv_Pesquisa.Rows(Linha).Cells("DS_UNIDADE").Value & "", "'", "''") & "', " &
                                Replace(CDbl(dgv_Pesquisa.Rows(Linha).Cells("NR_ESTOQUE_DISPONIVEL").Value), ",", ".") & ", " &
                                Replace(CDbl(dgv_Pesquisa.Rows(Linha).Cells("NR_ESTOQUE_MINIMO").Value), ",", ".") & ", " &
                                Replace(CDbl(dgv_Pesquisa.Rows(Linha).Cells("NR_QUANTIDADE_ORDEM_COMPRA").Value), ",", ".") & ", " &
                                Replace(CDbl(dgv_Pesquisa.Rows(Linha).Cells("NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO").Value), ",", ".") & ", " &
                                Replace(CDbl(dgv_Pesquisa.Rows(Linha).Cells("NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO").Value), ",", ".") & ", " &
                                Replace(CDbl(dgv_Pesquisa.Rows(Linha).Cells("NR_QUANTIDADE_PEDIDOS").Value), ",", ".") & ", " &
                                Replace(CDbl(dgv_Pesquisa.Rows(Linha).Cells("NR_QUANTIDADE_ORCAMENTO").Value), ",", ".") & ", " &
                                Replace(CDbl(dgv_Pesquisa.Rows(Linha).Cells("NR_QUANTIDADE_ORDEM_SERVICO").Value), ",", ".") & ")")

            Next

            Ds_Dt_Inicio_Minimo_Filial = ""
            Ds_Dt_Fim_Minimo_Filial = ""

            frm_Principal.st_Status.Text = "Aguarde... Gerado Dados Estoque Mínimo - Filial."

            Application.DoEvents()

            ' This second pass writes the per-branch grid into the same table. Its cells use the
            ' _POR_FILIAL column names, and it also fills DT_INICIO and DT_FIM, which the first
            ' pass leaves out of its column list.
            For Linha As Integer = 0 To dgv_Pesquisa_Minimo_Filial.RowCount - 1

                ' The dates are cleared for each row and only filled when the cell holds a valid
                ' date. A row with an empty or invalid date is written with NULL.
                Ds_Dt_Inicio_Minimo_Filial = ""
                Ds_Dt_Fim_Minimo_Filial = ""

                If IsDate(dgv_Pesquisa_Minimo_Filial.Rows(Linha).Cells("DT_INICIO").Value) Then

                    ' The value reaches SQL as quoted text in the yyyyMMdd HH:mm:ss form, which
                    ' the server reads the same way whatever its date settings.
                    Ds_Dt_Inicio_Minimo_Filial = CDate(dgv_Pesquisa_Minimo_Filial.Rows(Linha).Cells("DT_INICIO").Value).ToString("yyyyMMdd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture)

                End If

                If IsDate(dgv_Pesquisa_Minimo_Filial.Rows(Linha).Cells("DT_FIM").Value) Then

                    ' The end date follows the same rule as the start date. A valid value becomes
                    ' invariant yyyyMMdd HH:mm:ss text, and anything else leaves the variable
                    ' empty.
                    Ds_Dt_Fim_Minimo_Filial = CDate(dgv_Pesquisa_Minimo_Filial.Rows(Linha).Cells("DT_FIM").Value).ToString("yyyyMMdd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture)

                End If

                ' Each date is quoted only when its variable holds text after Trim; otherwise the
                ' literal NULL is written. IIf evaluates both branches, which is harmless here
                ' because both are plain string expressions. Numbers and text are converted the
                ' same way as in the first insert, with the same CDbl failure on empty numeric
                ' cells.
                CnBanco.Execute("INSERT INTO DBO.TMP_MATERIAIS_ESTOQUE_MINIMO (    CD_USUARIO, " &
                                "            DT_INICIO, " &
                                "                                                        DT_FIM, " &
                                "                                                     CD_FILIAL, " &
                                "                                                                                DS_FILIAL, " &
                                "                                                                                CD_MATERIAL, " &
                                "                                                                                DS_MATERIAL, " &
                                "                                                                                 DS_UNIDADE, " &
                                "                                                                                NR_ESTOQUE_DISPONIVEL, " &
                                "                                                                                                        NR_ESTOQUE_MINIMO, " &
                                "                                                                                                        NR_QUANTIDADE_ORDEM_COMPRA, " &
                                "                                                                                                        NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO, " &
                                "                                                                                                        NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO, " &
                                "                                                                                                        NR_QUANTIDADE_PEDIDOS, " &
                                "                                                                                                        NR_QUANTIDADE_ORCAMENTO, " &
                                "                                                                                                        NR_QUANTIDADE_ORDEM_SERVICO)VALUES " &
                                "                                      (" & CStr(Codigo_Usuario) & ", " &
                                IIf(Trim(Ds_Dt_Inicio_Minimo_Filial) <> "", "'" & Replace(Ds_Dt_Inicio_Minimo_Filial, "'", "''") & "'", "NULL") & ", " &
                                IIf(Trim(Ds_Dt_Fim_Minimo_Filial) <> "", "'" & Replace(Ds_Dt_Fim_Minimo_Filial, "'", "''") & "'", "NULL") & ", " &
                                dgv_Pesquisa_Minimo_Filial.Rows(Linha).Cells("CD_FILIAL_POR_FILIAL").Value & ", " &
                                "'" & Replace(dgv_Pesquisa_Minimo_Filial.Rows(Linha).Cells("DS_FILIAL_POR_FILIAL").Value & "", "'", "''") & "', " &
                                dgv_Pesquisa_Minimo_Filial.Rows(Linha).Cells("CD_MATERIAL_POR_FILIAL").Value & ", " &
                                "'" & Replace(dgv_Pesquisa_Minimo_Filial.Rows(Linha).Cells("DS_MATERIAL_POR_FILIAL").Value & "", "'", "''") & "', " &
                                "'" & Replace(dgv_Pesquisa_Minimo_Filial.Rows(Linha).Cells("DS_UNIDADE_POR_FILIAL").Value & "", "'", "''") & "', " &
                                Replace(CDbl(dgv_Pesquisa_Minimo_Filial.Rows(Linha).Cells("NR_ESTOQUE_DISPONIVEL_POR_FILIAL").Value), ",", ".") & ", " &
                                Replace(CDbl(dgv_Pesquisa_Minimo_Filial.Rows(Linha).Cells("NR_ESTOQUE_MINIMO_POR_FILIAL").Value), ",", ".") & ", " &
                                Replace(CDbl(dgv_Pesquisa_Minimo_Filial.Rows(Linha).Cells("NR_QUANTIDADE_ORDEM_COMPRA_POR_FILIAL").Value), ",", ".") & ", " &
                                Replace(CDbl(dgv_Pesquisa_Minimo_Filial.Rows(Linha).Cells("NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO_POR_FILIAL").Value), ",", ".") & ", " &
                                Replace(CDbl(dgv_Pesquisa_Minimo_Filial.Rows(Linha).Cells("NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO_POR_FILIAL").Value), ",", ".") & ", " &
                                Replace(CDbl(dgv_Pesquisa_Minimo_Filial.Rows(Linha).Cells("NR_QUANTIDADE_PEDIDOS_POR_FILIAL").Value), ",", ".") & ", " &
                                Replace(CDbl(dgv_Pesquisa_Minimo_Filial.Rows(Linha).Cells("NR_QUANTIDADE_ORCAMENTO_POR_FILIAL").Value), ",", ".") & ", " &
                                Replace(CDbl(dgv_Pesquisa_Minimo_Filial.Rows(Linha).Cells("NR_QUANTIDADE_ORDEM_SERVICO_POR_FILIAL").Value), ",", ".") & ")")

            Next

            ' The configuration form is prepared only after both loops have finished without
            ' error.
            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The formula uses Crystal Reports field syntax and keeps only rows whose CD_USUARIO
            ' equals the current user. Rows that other users left in the same table therefore stay
            ' out of this report.
            Ds_Formula_Relatorio = "{TMP_MATERIAIS_ESTOQUE_MINIMO.CD_USUARIO} = " & Codigo_Usuario

            ' The layout file name and titles are passed to Centra_Relatorio. It runs only when
            ' both grids were written completely, so the report never opens on a partly filled
            ' table after an error.
            Centra_Relatorio("rel_Materiais_Estoque_Minimo.lay", "ESTOQUE MINIMO.", "Relatório de Estoque Mínimo", Nothing, "", 0)

        Catch ex As Exception

            ' The exception message is joined to the current method name, found by reflection, so
            ' the log names Relatorio together with this form's name.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

End Class
