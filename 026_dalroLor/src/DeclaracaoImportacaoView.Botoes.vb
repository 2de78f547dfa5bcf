' Sets which fields and toolbar buttons of the declaration screen are usable in a given state,
' based on the user's insert, update and delete flags read from recordSetPermissoes. Whenever the
' user holds at least one right, it ends by re-running the transport and import-form combo
' handlers. This closes the fields that depend on those combos again after Habilita_Campo has
' opened the whole form.
Partial Public Class DeclaracaoImportacaoView

    ''' <summary>
    ''' Sets the fields and the menu for the state: 1 a new record, 3 editing, 4 a record loaded. With no
    ''' right to insert, delete or update the screen is read-only.
    ''' </summary>
    Private Sub ControlaBotoes(ByVal comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            Dim incluir As Boolean = recordSetPermissoes.Fields("X_INCLUIR").Value = True
            Dim alterar As Boolean = recordSetPermissoes.Fields("X_ALTERAR").Value = True
            Dim excluir As Boolean = recordSetPermissoes.Fields("X_EXCLUIR").Value = True

            If Not incluir AndAlso Not alterar AndAlso Not excluir Then
                Habilita_Campo(2, Me)
                btnNovo.Enabled = False : btnSalvar.Enabled = False : btnEditar.Enabled = False : btnExcluir.Enabled = False
                Exit Sub
            End If

            Select Case comando
                Case 1
                    Habilita_Campo(If(incluir, 1, 2), Me)
                    ' In a new record Excluir stays on with the insert right because
                    ' btnExcluir_Click, finding no numeric code, uses it to discard the unsaved
                    ' entry.
                    btnSalvar.Enabled = incluir : btnExcluir.Enabled = incluir
                    btnNovo.Enabled = False : btnEditar.Enabled = False : btnCancelar.Enabled = True
                    frm_Principal.ErrorProvider.Clear()
                Case 3
                    ' Without the update right state 3 changes nothing, and any value other than
                    ' 1, 3 or 4 likewise only reaches the combo refresh below.
                    If alterar Then
                        Habilita_Campo(1, Me)
                        btnSalvar.Enabled = True : btnEditar.Enabled = False : btnExcluir.Enabled = excluir : btnCancelar.Enabled = True
                    End If
                Case 4
                    Habilita_Campo(2, Me)
                    btnNovo.Enabled = incluir : btnSalvar.Enabled = False : btnEditar.Enabled = alterar
                    btnExcluir.Enabled = False : btnCancelar.Enabled = False
                    frm_Principal.ErrorProvider.Clear()
            End Select

            ' Habilita_Campo opened every field: AFRMM and the acquirer follow their combos again.
            cmbViaTransporte_SelectedIndexChanged(Me, EventArgs.Empty)
            cmbFormaImportacao_SelectedIndexChanged(Me, EventArgs.Empty)

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

End Class
