' Fills a report form's fields with NCM rows picked in this search grid and sets the grid's header
' layout. Both selection routines act only when the calling form's name starts with "frm_Rel_".
' They walk the active MDI child's panels and the group boxes or panels inside them, matching
' controls whose Name equals the values held in txt_Relatorio and lbl_Relatorio. Single selection
' copies the current row's code and description, while multi-selection joins the codes of the
' selected rows. Any exception is passed to Trata_Erros together with the method name.
Partial Public Class frm_PesqMateriais_NCM
    Inherits System.Windows.Forms.Form


    Private Sub Selecionar_Relatorios()

        Try

            ' Only report callers are filled; for any other caller the routine does nothing.
            If Mid$(Frm_Chamou, 1, 8) = "frm_Rel_" Then
                ' Only controls exactly two levels below a top-level Panel are searched, so a
                ' target field nested deeper or placed elsewhere is never reached.
                For Each Parametros In frm_Principal.ActiveMdiChild.Controls
                    If TypeName(Parametros) = "Panel" Then
                        For Each Controles In Parametros.Controls
                            If TypeName(Controles) = "GroupBox" Or
                                TypeName(Controles) = "Panel" Then
                                For Each ObjParametros In Controles.Controls
                                    ' txt_Relatorio and lbl_Relatorio hold control names, so each
                                    ' Case fires on the control whose Name matches.
                                    Select Case ObjParametros.Name
                                        Case txt_Relatorio
                                            ' The code comes from the focused row, not from the
                                            ' set of selected rows.
                                            ObjParametros.Text = dgv_Pesquisa.CurrentRow.Cells("NR_NCM").Value
                                            Call Provider_Erro(frm_Principal.ErrorProvider, ObjParametros, "", ErrorIconAlignment.MiddleLeft)

                                        Case lbl_Relatorio
                                            ObjParametros.Text = dgv_Pesquisa.CurrentRow.Cells("DS_NCM").Value

                                    End Select
                                Next
                            End If

                        Next
                    End If
                Next

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Multi_Selecao_Relatorios()

        Try

            If Mid$(Frm_Chamou, 1, 8) = "frm_Rel_" Then
                For Each Parametros In frm_Principal.ActiveMdiChild.Controls
                    If TypeName(Parametros) = "Panel" Then
                        For Each Controles In Parametros.Controls
                            If TypeName(Controles) = "GroupBox" Or
                               TypeName(Controles) = "Panel" Then
                                For Each ObjParametros In Controles.Controls
                                    Select Case ObjParametros.Name
                                        Case txt_Relatorio
                                            ' Clearing first keeps codes from an earlier selection
                                            ' from being kept in front of the new ones.
                                            ObjParametros.Text = ""
                                            ' Rows are read in grid order, so the codes follow
                                            ' display order rather than click order.
                                            For y As Integer = 0 To dgv_Pesquisa.RowCount - 1
                                                If dgv_Pesquisa.Rows(y).Selected = True Then
                                                    ' Each code is followed by a separator; for selected
                                                    ' rows with codes A and B this builds "A;B;".
                                                    ObjParametros.Text = ObjParametros.Text & dgv_Pesquisa.Rows(y).Cells("NR_NCM").Value & ";"
                                                End If
                                            Next
                                            ' Dropping the last character removes the trailing
                                            ' separator, turning "A;B;" into "A;B".
                                            ObjParametros.Text = Mid(ObjParametros.Text, 1, Len(ObjParametros.Text) - 1)

                                            Call Provider_Erro(frm_Principal.ErrorProvider, ObjParametros, "", ErrorIconAlignment.MiddleLeft)

                                        Case lbl_Relatorio
                                            ' The description field cannot show several
                                            ' descriptions, so it gets this fixed marker instead.
                                            ObjParametros.Text = "SELEÇÃO MULTIPLA"
                                    End Select

                                Next
                            End If

                        Next
                    End If
                Next

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub Alinha_Header()

        Try

            ' This sets only the header cell's alignment; the data cells below keep their own
            ' style.
            dgv_Pesquisa.Columns("DS_ALIQUOTA").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Pesquisa.Columns("NR_ALIQUOTA_TRIBUTOS_NF").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Pesquisa.Columns("NR_ALIQUOTA_TRIBUTOS_NF_IMPORTACAO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            ' The grid then keeps only its defined columns and does not add one for each data
            ' source field.
            dgv_Pesquisa.AutoGenerateColumns = False

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
