' Resets red label text to black in a control container, but only along fixed nesting paths:
' labels held directly, labels inside panels or group boxes, and labels inside group boxes that
' sit inside panels.
Imports ADODB
Imports nMivorio.TabOrder
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.UI
Imports Mivorio.Empresarial.DesignComposer
Imports Mivorio.Empresarial.DesignComposer.Services.StateServices
Imports Mivorio.Empresarial

Partial Module Procedures

    ''' <summary>
    ''' Late-bound, so sender only needs a Controls collection; types are matched by TypeName, so a
    ''' class derived from Label has its own name and is skipped.
    ''' </summary>
    Private Sub Limpa_Key_Down_Extra(ByVal sender As Object)

        Try

            For Each X In sender.Controls

                Select Case TypeName(X)

                    Case "Label"
                        ' Only labels whose ForeColor equals Color.Red change; any other color is
                        ' left as it is.
                        If X.ForeColor = Color.Red Then X.ForeColor = Color.Black

                    Case "Panel"

                        For Each y In X.Controls

                            Select Case TypeName(y)

                                Case "Label"
                                    If y.ForeColor = Color.Red Then y.ForeColor = Color.Black

                                Case "GroupBox"

                                    For Each z In y.Controls

                                        Select Case TypeName(z)

                                            Case "Label"
                                                If z.ForeColor = Color.Red Then z.ForeColor = Color.Black

                                            ' Group boxes at this depth are matched but not
                                            ' entered, so their labels keep their color.
                                            Case "GroupBox"

                                        End Select

                                    Next

                                ' Panels inside panels are not entered either.
                                Case "Panel"

                            End Select

                        Next

                    Case "GroupBox"

                        For Each y In X.Controls

                            Select Case TypeName(y)

                                Case "Label"
                                    If y.ForeColor = Color.Red Then y.ForeColor = Color.Black

                                ' Panels inside top-level group boxes are not entered.
                                Case "Panel"

                            End Select

                        Next

                End Select

            Next

        Catch ex As Exception
            ' Any failure, such as sender having no Controls member, goes to Trata_Erros with this
            ' method's name added.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, "", Nothing)

        End Try

    End Sub

End Module
