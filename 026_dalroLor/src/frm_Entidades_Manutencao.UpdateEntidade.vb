' Bulk-edits one column of TBL_ENTIDADES for the entities the current user has marked.
' Update_Entidade needs Campo_Banco and Tipo_Dados to be set from the chosen field first. It
' converts txt_Para according to that SQL type, runs one UPDATE, and reloads the grid through
' Carrega_Grid.
Imports System.Reflection

Partial Public Class frm_Entidades_Manutencao

    ' The TBL_ENTIDADES column of the field chosen in cmb_Campos.
    Private Campo_Banco As String = ""

    ''' <summary>
    ''' Writes the value of txt_Para into the chosen column of every entity this user marked in
    ''' TMP_ENTIDADES_MANUTENCAO (X_ATUALIZAR = 1). A bit column takes S/N, an empty value writes NULL.
    ''' </summary>
    Private Sub Update_Entidade()
        Try
            ' The SQL type must be known as well as the column, because it decides the conversion
            ' below.
            If Trim(Campo_Banco) = "" OrElse Trim(Tipo_Dados) = "" Then
                MsgBox("Selecione o Campo a Atualizar!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If
            If MsgBox("Confirma a Atualização do Campo [" & cmb_Campos.Text & "] das Entidades Selecionadas?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

            ' Stays DBNull when the box is blank, which selects the NULL branch of the UPDATE.
            Dim Valor As Object = DBNull.Value
            If Trim(txt_Para.Text) <> "" Then
                Select Case Tipo_Dados
                    Case "bit"
                        ' The text is trimmed and upper-cased, and anything other than S writes 0:
                        ' "s" gives 1, while "N" or "sim" give 0.
                        Valor = CLng(If(UCase(Trim(txt_Para.Text)) = "S", 1, 0))
                    Case "int", "bigint", "smallint", "tinyint"
                        ' CLng and CDbl throw on non-numeric text, so the catch below reports it
                        ' and no row is updated.
                        Valor = CLng(txt_Para.Text)
                    Case "decimal", "numeric", "float", "money"
                        Valor = CDbl(txt_Para.Text)
                    Case Else
                        Valor = Trim(txt_Para.Text)
                End Select
            End If

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Entidades."
            Application.DoEvents()

            ' The subquery limits the update to rows marked by this user, so other users' marks in
            ' the same temporary table are not touched.
            Dim Filtro As String = " WHERE CD_ENTIDADE IN (SELECT CD_ENTIDADE FROM DBO.TMP_ENTIDADES_MANUTENCAO WHERE CD_USUARIO = ? AND X_ATUALIZAR = 1)"
            If IsDBNull(Valor) Then
                ' Placeholders are positional: the first ? is CD_USUARIOAT and the second is the
                ' CD_USUARIO of the filter, and both receive the user code.
                Executar_Consulta("UPDATE DBO.TBL_ENTIDADES SET " & Campo_Banco & " = NULL, CD_USUARIOAT = ?, DT_ATUALIZACAO = GETDATE()" & Filtro,
                                  CLng(Codigo_Usuario), CLng(Codigo_Usuario))
            Else
                Executar_Consulta("UPDATE DBO.TBL_ENTIDADES SET " & Campo_Banco & " = ?, CD_USUARIOAT = ?, DT_ATUALIZACAO = GETDATE()" & Filtro,
                                  Valor, CLng(Codigo_Usuario), CLng(Codigo_Usuario))
            End If

            frm_Principal.st_Status.Text = "Pronto."
            MsgBox("Entidades Atualizadas com Sucesso!", MsgBoxStyle.Information, My.Application.Info.Title)
            ' Reloads so the grid shows the values just written.
            Call Carrega_Grid()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
