' Links this material search to the report form that opened it. It fills that form's code text box
' and description label from the chosen row or rows, or copies a name typed there into this form's
' search fields. Target controls are found by walking the active MDI child's Panels, then their
' GroupBox or Panel children, and matching each control's Name against txt_Relatorio and
' lbl_Relatorio. The code also sets the header alignment of the result grids and builds the stock
' query for every material listed in dgv_Pesquisa. Each method except the query builder catches
' its own exceptions and passes them to Trata_Erros.
Imports System.Text

Partial Public Class frm_PesqMateriais_Gravar_Itens
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies the current row of dgv_Pesquisa into the calling report form: CD_MATERIAL goes to the
    ''' control named txt_Relatorio and DS_MATERIAL to the one named lbl_Relatorio. Only controls
    ''' exactly two levels below a top-level Panel are searched, so deeper nesting is never reached.
    ''' </summary>
    Private Sub Selecionar_Relatorios()

        Try

            ' Mid takes the first 8 characters, which is the full length of "frm_Rel_", so only
            ' callers whose stored name starts with that prefix are handled; any other caller
            ' leaves this a no-op.
            If Mid(frm_Chamou_Pesquisa, 1, 8).Equals("frm_Rel_") Then
                ' Relies on the report form being the active MDI child; if no child is active, the
                ' resulting exception goes to the Catch below.
                For Each Controle As Object In dalroLor.frm_Principal.ActiveMdiChild.Controls

                    ' TypeName returns the exact runtime class name, so a class derived from Panel
                    ' does not match this test.
                    If TypeName(Controle) = "Panel" Then

                        For Each Grupo In Controle.Controls

                            If TypeName(Grupo) = "GroupBox" Or
                                TypeName(Grupo) = "Panel" Then

                                For Each objetos In Grupo.Controls

                                    ' objetos is late-bound Object, and txt_Relatorio and
                                    ' lbl_Relatorio are compared as names, so the match depends on
                                    ' those values equaling the report form's control names.
                                    Select Case objetos.Name

                                        Case txt_Relatorio
                                            ' CurrentRow must exist; with no current row this
                                            ' throws and is handled by the Catch.
                                            objetos.Text = dgv_Pesquisa.CurrentRow.Cells("CD_MATERIAL").Value
                                            ' Passes an empty message for the text box just
                                            ' filled, using the main form's ErrorProvider.
                                            Call Provider_Erro(dalroLor.frm_Principal.ErrorProvider,
                                                               objetos, "", ErrorIconAlignment.MiddleLeft)

                                        Case lbl_Relatorio

                                            objetos.Text = dgv_Pesquisa.CurrentRow.Cells("DS_MATERIAL").Value

                                    End Select

                                Next

                            End If


                        Next

                    End If

                Next

            End If

        Catch ex As Exception
            ' The message sent to Trata_Erros adds the running method's name, read by reflection,
            ' so the same line can be reused unchanged in every method.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Multi-select counterpart of Selecionar_Relatorios. The text box receives the codes of every
    ''' selected row joined with ";", and the label gets a fixed caption instead of a description.
    ''' </summary>
    Private Sub Multi_Selecao_Relatorios()

        Try

            If Mid(frm_Chamou_Pesquisa, 1, 8).Equals("frm_Rel_") Then
                For Each Controle As Object In dalroLor.frm_Principal.ActiveMdiChild.Controls

                    If TypeName(Controle) = "Panel" Then

                        For Each Grupo In Controle.Controls

                            If TypeName(Grupo) = "GroupBox" Or
                                TypeName(Grupo) = "Panel" Then

                                For Each objetos In Grupo.Controls

                                    Select Case objetos.Name

                                        Case txt_Relatorio
                                            objetos.Text = ""
                                            ' Rows are visited in grid index order, not in the
                                            ' order the user selected them.
                                            For X As Integer = 0 To dgv_Pesquisa.RowCount - 1

                                                If dgv_Pesquisa.Rows(X).Selected = True Then
                                                    objetos.Text = objetos.Text & dgv_Pesquisa.Rows(X).Cells("CD_MATERIAL").Value & ";"
                                                End If

                                            Next
                                            ' Drops the trailing ";". Example: rows 1 and 4
                                            ' selected with codes 15 and 42 produce "15;42;" (6
                                            ' characters), and Mid(text, 1, 5) gives "15;42". With
                                            ' no row selected the text is empty, the length
                                            ' becomes -1, Mid raises an exception, and the Catch
                                            ' handles it.
                                            objetos.Text = Mid(objetos.Text, 1, Len(objetos.Text) - 1)
                                            Call Provider_Erro(dalroLor.frm_Principal.ErrorProvider,
                                                               objetos, "", ErrorIconAlignment.MiddleLeft)
                                        ' This label text replaces any single description, since
                                        ' several materials can be chosen.
                                        Case lbl_Relatorio

                                            objetos.Text = "SELEÇÃO MULTIPLA"

                                    End Select

                                Next

                            End If

                        Next

                    End If

                Next

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Reads what the user typed in the report form's code box. A non-blank, non-numeric value is
    ''' treated as a name to search for: it sets X_Pesquisa_Nome_Digitado, puts index 1 in both
    ''' combos and copies the text into txt_Texto. A numeric or blank value changes nothing.
    ''' </summary>
    Private Sub Get_Campo_Digitado_Relatorios()

        Try

            ' This guard tests frm_Chamou, whereas the two selection methods above test
            ' frm_Chamou_Pesquisa.
            If Mid(frm_Chamou, 1, 8).Equals("frm_Rel_") Then

                For Each Controle As Object In dalroLor.frm_Principal.ActiveMdiChild.Controls

                    If TypeName(Controle) = "Panel" Then

                        For Each Grupo In Controle.Controls

                            If TypeName(Grupo) = "GroupBox" Or
                                TypeName(Grupo) = "Panel" Then

                                For Each objetos In Grupo.Controls

                                    If (objetos.Name = txt_Relatorio) Then

                                        ' IsNumeric("") is False, so blank text passes this test
                                        ' and is filtered by the Trim check below. Example:
                                        ' "PARAFUSO" fills the search fields; "123" or "   " does
                                        ' not.
                                        If (IsNumeric(objetos.Text) = False) Then

                                            If (Trim(objetos.Text) <> "") Then
                                                X_Pesquisa_Nome_Digitado = True
                                                ' Both combos need at least two items; otherwise
                                                ' setting index 1 throws and the Catch handles it.
                                                cmb_Campos.SelectedIndex = 1
                                                cmb_Metodo.SelectedIndex = 1
                                                txt_Texto.Text = objetos.Text

                                            End If

                                        End If

                                    End If

                                Next

                            End If

                        Next

                    End If

                Next

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name,
                        Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Centers header cells for codes, dates and status and right-aligns those for values, rates
    ''' and quantities on every result grid. It also shows the save and multi-select buttons and the
    ''' NR_QUANTIDADE_VENDA column. Columns are looked up by name, so a missing name throws at that
    ''' line and the grids after it are left unaligned.
    ''' </summary>
    Private Sub Alinha_Header()

        Try


            With dgv_Pesquisa

                .Columns("CD_MATERIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns("DS_ABREVIATURA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns("DT_PROMOCAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns("VL_PROMOCAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("VL_MINIMO_VENDA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("VL_VENDA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("NR_MARGEM_SITUACAO_TRIBUTARIA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("NR_MARGEM_SITUACAO_TRIBUTARIA_SIMPLES").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("AL_ICMS_DENTRO_UF").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("AL_IPI").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("NR_PERCENTUAL_RED_ICMS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("NR_QUANTIDADE_VENDA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("X_ATIVO_EXTENSO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

                btn_Salvar.Visible = True

                btn_MultiSelecao.Visible = True

                .Columns("NR_QUANTIDADE_VENDA").Visible = True

                ' With AutoGenerateColumns off, a later DataSource binding does not add columns
                ' beyond the designed ones.
                .AutoGenerateColumns = False

            End With

            ' Several of these column names match fields selected by RetornarSqlPesquisaEstoque.
            With dgv_Estoque
                .Columns("CD_FILIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns("DS_FILIAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Columns("NR_ESTOQUE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("NR_QUANTIDADE_ORCAMENTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("NR_QUANTIDADE_TRANSFERENCIA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("NR_QUANTIDADE_REQUISICAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("NR_TOTAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("NR_QUANTIDADE_ALMOXARIFADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .AutoGenerateColumns = False
            End With

            With dgv_Almoxarifado
                .Columns("NR_ESTOQUE_ALMOXARIFADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .AutoGenerateColumns = False
            End With

            With dgv_VlVenda_Indice_Pagamento
                .Columns("VL_VENDA_CALCULADO_INDICE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("PR_INDICE_VENDA_INDICE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("VL_VENDA_INDICE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .AutoGenerateColumns = False
            End With

            With dgv_Agregados
                .Columns("CD_FILIAL_AGREGADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns("DS_FILIAL_AGREGADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Columns("CD_MATERIAL_AGREGADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns("DS_MATERIAL_AGREGADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Columns("DS_UNIDADE_AGREGADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.TopLeft
                .Columns("VL_CUSTO_MEDIO_AGREGADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("VL_MINIMO_VENDA_AGREGADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("VL_VENDA_AGREGADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("NR_ESTOQUE_AGREGADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("NR_ESTOQUE_RESERVADO_AGREGADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("NR_QUANTIDADE_ORDEM_COMPRA_AGREGADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO_AGREGADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO_AGREGADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("NR_QUANTIDADE_PEDIDOS_AGREGADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("NR_QUANTIDADE_PRE_VENDA_AGREGADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("NR_ESTOQUE_DISPONIVEL_AGREGADO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .AutoGenerateColumns = False
            End With

            ' These columns are addressed by position 0 to 14, so reordering the grid's columns
            ' shifts which header gets which alignment; only the last column is addressed by name.
            With dgv_Genericos
                .Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Columns(4).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(5).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(6).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(7).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(8).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(9).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(10).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(11).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(12).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(13).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(14).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns("NR_QUANTIDADE_PRE_VENDA_SIMILAR").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

                .AutoGenerateColumns = False
            End With

        Catch ex As Exception

            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Builds, but does not run, a query for per-branch stock figures of every material in
    ''' dgv_Pesquisa, using all rows rather than only the selected ones. It keeps only rows with
    ''' X_ATIVA = 1 and sorts by branch. The 661 passed to StringBuilder is only its initial
    ''' capacity; the builder grows as needed.
    ''' </summary>
    Private Function RetornarSqlPesquisaEstoque() As String

        Dim SB As New StringBuilder(661)
        SB.AppendLine("SELECT CD_FILIAL,")
        SB.AppendLine("       DS_FILIAL,")
        SB.AppendLine("	   NR_QUANTIDADE_ORCAMENTO,")
        SB.AppendLine("	   NR_QUANTIDADE_TRANSFERENCIA,")
        SB.AppendLine("	   NR_QUANTIDADE_REQUISICAO,")
        SB.AppendLine("	   NR_QUANTIDADE_ALMOXARIFADO,")
        SB.AppendLine("       NR_QUANTIDADE_ORDEM_PRODUCAO_CONSUMO,")
        SB.AppendLine("       NR_QUANTIDADE_ORDEM_PRODUCAO_PRODUZIDO,")
        SB.AppendLine("       NR_QUANTIDADE_PEDIDOS,")
        SB.AppendLine("       NR_QUANTIDADE_PRE_VENDA,")
        SB.AppendLine("       NR_QUANTIDADE_PEDIDOS,")
        SB.AppendLine("       NR_QUANTIDADE_ORDEM_SERVICO,")
        SB.AppendLine("	   NR_ESTOQUE,")
        SB.AppendLine("       NR_ESTOQUE_DISPONIVEL,")
        SB.AppendLine("	   NR_INDICE_FILIAL,")
        SB.AppendLine("	   NR_CPFCNPJ_FILIAL,")
        SB.AppendLine("	   NR_ESTOQUE_MINIMO,")
        SB.AppendLine("	   CD_MATERIAL ")
        SB.AppendLine("FROM DBO.SEL_CONSULTA_ESTOQUE_KARDEX ")
        ' Joins one equality test per row with OR. Example: codes 10 and 20 give "WHERE (
        ' CD_MATERIAL = 10 OR  CD_MATERIAL = 20) And (X_ATIVA = 1)". Values are inserted as text
        ' without quotes, so codes must be numeric for the SQL to parse. With no rows the
        ' parentheses are empty. A Nothing cell value throws at ToString, and since this function
        ' has no Try the exception reaches the caller.
        SB.AppendLine(String.Format("WHERE ({0}) And (X_ATIVA = 1)", String.Join(" OR ", dgv_Pesquisa.Rows.Cast(Of Object).[Select](Function(linha) CType(linha, DataGridViewRow)).[Select](Of String)(Function(linha) " CD_MATERIAL = " & linha.Cells("CD_MATERIAL").Value.ToString))))
        ' Sorting by CD_FILIAL lists the rows of each branch together, in ascending branch order.
        SB.AppendLine("    ORDER BY CD_FILIAL ASC")

        Return SB.ToString

    End Function

End Class
