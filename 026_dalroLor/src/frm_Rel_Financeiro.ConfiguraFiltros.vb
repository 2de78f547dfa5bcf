Partial Public Class frm_Rel_Financeiro
    Inherits System.Windows.Forms.Form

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
