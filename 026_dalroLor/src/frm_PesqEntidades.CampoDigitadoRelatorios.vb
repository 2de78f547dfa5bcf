Partial Public Class frm_PesqEntidades
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' For report screens (frm_Chamou starting with "frm_Rel_"): when the field named in
    ''' txt_Relatorio on the active MDI child holds a name rather than a code, the search starts on
    ''' that name (field 1, method 1), as frm_PesqMateriais_Gravar_Itens does.
    ''' </summary>
    Private Sub Get_Campo_Digitado_Relatorios()
        Try
            If Not Mid(frm_Chamou, 1, 8).Equals("frm_Rel_") Then Exit Sub
            If frm_Principal.ActiveMdiChild Is Nothing Then Exit Sub

            Dim encontrados As Control() = frm_Principal.ActiveMdiChild.Controls.Find(txt_Relatorio, True)
            For Each campo As Control In encontrados
                If Not IsNumeric(campo.Text) AndAlso Trim(campo.Text) <> "" Then
                    X_Pesquisa_Nome_Digitado = True
                    cmb_Campos.SelectedIndex = 1
                    cmb_Metodo.SelectedIndex = 1
                    txt_Texto.Text = campo.Text
                End If
            Next
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>Each header takes the alignment of its column's cells (codes centred, values right), as the other search screens do.</summary>
    Private Sub Alinha_Header()
        Try
            For Each coluna As DataGridViewColumn In dgv_Pesquisa.Columns
                Dim alinhamento As DataGridViewContentAlignment = coluna.DefaultCellStyle.Alignment
                coluna.HeaderCell.Style.Alignment = If(alinhamento = DataGridViewContentAlignment.NotSet, DataGridViewContentAlignment.MiddleLeft, alinhamento)
            Next
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
