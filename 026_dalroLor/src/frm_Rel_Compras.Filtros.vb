Partial Public Class frm_Rel_Compras
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the department search; the chosen code comes back in txt_Departamento, whose
    ''' Validating loads the department.
    ''' </summary>
    Private Sub btn_Departamento_Click(sender As Object, e As EventArgs) Handles btn_Departamento.Click
        Try
            frm_Nome = Me.Name & "_Departamentos"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Departamentos", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs when the report or its layout changes: every filter of the screen is enabled again, so
    ''' the fields left disabled by the previous report can be filled for the new one.
    ''' </summary>
    Private Sub Configura_Filtros()
        Try
            Habilita_Campo(1, Me)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
