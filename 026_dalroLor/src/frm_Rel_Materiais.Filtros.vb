Partial Public Class frm_Rel_Materiais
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

    ''' <summary>
    ''' The report formula condition on the branches typed in ed_Filial (codes separated by ";"),
    ''' over the given view; empty when no branch is typed.
    ''' </summary>
    Private Function ObterFiltroMaterialFilialRelatorio(ByVal nomeView As String) As String
        Dim codigos = ed_Filial.Text.Split(";"c).Where(Function(c) IsNumeric(c)).Select(Function(c) CLng(c).ToString()).ToList()
        If codigos.Count = 0 Then Return ""
        Return " AND ({" & nomeView & ".CD_FILIAL} = " & String.Join(" OR {" & nomeView & ".CD_FILIAL} = ", codigos) & ")"
    End Function

End Class
