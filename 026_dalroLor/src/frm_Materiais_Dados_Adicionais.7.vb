' Backs a form of extra material data with three jobs: normalising its numeric text boxes,
' releasing its two ADODB recordsets on close, and turning keyboard shortcuts into actions.
' KeyDown is the single place that dispatches actions. Each toolbar button only synthesises its
' configured key with SendKeys, so a click and a key press take the same path through KeyDown to
' Gravar, Alterar, Excluir, Cancelar, Relatorio, Informacao_Tabelas or Close. Every handler
' catches its own exceptions and passes the message plus the running method's name to Trata_Erros.
Imports ADODB
Partial Public Class frm_Materiais_Dados_Adicionais
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs in two passes. The first pass puts a numeric value in every box, and the second pass
    ''' reformats those boxes. The order matters because the second pass calls CDbl on many of the
    ''' boxes, and CDbl throws on text that is not numeric.
    ''' </summary>
    Private Sub Formata_Campos()
        Try

            ' Shows progress on the main form's status bar. DoEvents lets that text paint before
            ' the work starts, but it also processes pending input, so other events can run at
            ' this point.
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()


            ' Each test replaces text that is not numeric, including an empty box, with 0; the
            ' Integer is converted to the text "0". IsNumeric follows the current culture, so text
            ' already grouped by an earlier run, such as "1,234.50", still passes and is kept.
            ' That lets this method run repeatedly over formatted boxes.
            If IsNumeric(txt_LimitePF.Text) = False Then
                txt_LimitePF.Text = 0
            End If

            If IsNumeric(txt_LimitePJ.Text) = False Then
                txt_LimitePJ.Text = 0
            End If

            If IsNumeric(txt_VlMargem_Minima.Text) = False Then
                txt_VlMargem_Minima.Text = 0
            End If

            If IsNumeric(txt_NrMassa_Especifica_ANP.Text) = False Then
                txt_NrMassa_Especifica_ANP.Text = 0
            End If

            If IsNumeric(txt_LimitePF_Sem_Licenca.Text) = False Then
                txt_LimitePF_Sem_Licenca.Text = 0
            End If

            If IsNumeric(txt_LimitePJ_Sem_Licenca.Text) = False Then
                txt_LimitePJ_Sem_Licenca.Text = 0
            End If

            If IsNumeric(txt_Conversao_Unidade_ISIMP.Text) = False Then
                txt_Conversao_Unidade_ISIMP.Text = 0
            End If

            If IsNumeric(txtLimitePJExercito.Text) = False Then
                txtLimitePJExercito.Text = 0
            End If

            If IsNumeric(txtLimitePFExercito.Text) = False Then
                txtLimitePFExercito.Text = 0
            End If

            If IsNumeric(txtLimitePJSemLicencaExercito.Text) = False Then
                txtLimitePJSemLicencaExercito.Text = 0
            End If

            If IsNumeric(txtLimitePFSemLicencaExercito.Text) = False Then
                txtLimitePFSemLicencaExercito.Text = 0
            End If

            ' The fourteen weight boxes and, from txt_NrQuantidade_Um on, the fourteen quantity
            ' boxes get the same zero default. They are formatted as parallel groups later.
            If IsNumeric(txt_NrPeso_um.Text) = False Then
                txt_NrPeso_um.Text = 0
            End If

            If IsNumeric(txt_NrPeso_Dois.Text) = False Then
                txt_NrPeso_Dois.Text = 0
            End If

            If IsNumeric(txt_NrPeso_Tres.Text) = False Then
                txt_NrPeso_Tres.Text = 0
            End If

            If IsNumeric(txt_NrPeso_Quatro.Text) = False Then
                txt_NrPeso_Quatro.Text = 0
            End If

            If IsNumeric(txt_NrPeso_Cinco.Text) = False Then
                txt_NrPeso_Cinco.Text = 0
            End If

            If IsNumeric(txt_NrPeso_Seis.Text) = False Then
                txt_NrPeso_Seis.Text = 0
            End If

            If IsNumeric(txt_NrPeso_Sete.Text) = False Then
                txt_NrPeso_Sete.Text = 0
            End If

            If IsNumeric(txt_NrPeso_Oito.Text) = False Then
                txt_NrPeso_Oito.Text = 0
            End If

            If IsNumeric(txt_NrPeso_Nove.Text) = False Then
                txt_NrPeso_Nove.Text = 0
            End If

            If IsNumeric(txt_NrPeso_Dez.Text) = False Then
                txt_NrPeso_Dez.Text = 0
            End If

            If IsNumeric(txt_NrPeso_Onze.Text) = False Then
                txt_NrPeso_Onze.Text = 0
            End If

            If IsNumeric(txt_NrPeso_Doze.Text) = False Then
                txt_NrPeso_Doze.Text = 0
            End If

            If IsNumeric(txt_NrPeso_Treze.Text) = False Then
                txt_NrPeso_Treze.Text = 0
            End If

            If IsNumeric(txt_NrPeso_Quatorze.Text) = False Then
                txt_NrPeso_Quatorze.Text = 0
            End If

            If IsNumeric(txt_NrQuantidade_Um.Text) = False Then
                txt_NrQuantidade_Um.Text = 0
            End If

            If IsNumeric(txt_NrQuantidade_Dois.Text) = False Then
                txt_NrQuantidade_Dois.Text = 0
            End If

            If IsNumeric(txt_NrQuantidade_Tres.Text) = False Then
                txt_NrQuantidade_Tres.Text = 0
            End If

            If IsNumeric(txt_NrQuantidade_Quatro.Text) = False Then
                txt_NrQuantidade_Quatro.Text = 0
            End If

            If IsNumeric(txt_NrQuantidade_Cinco.Text) = False Then
                txt_NrQuantidade_Cinco.Text = 0
            End If

            If IsNumeric(txt_NrQuantidade_Seis.Text) = False Then
                txt_NrQuantidade_Seis.Text = 0
            End If

            If IsNumeric(txt_NrQuantidade_Sete.Text) = False Then
                txt_NrQuantidade_Sete.Text = 0
            End If

            If IsNumeric(txt_NrQuantidade_Oito.Text) = False Then
                txt_NrQuantidade_Oito.Text = 0
            End If

            If IsNumeric(txt_NrQuantidade_Nove.Text) = False Then
                txt_NrQuantidade_Nove.Text = 0
            End If

            If IsNumeric(txt_NrQuantidade_Dez.Text) = False Then
                txt_NrQuantidade_Dez.Text = 0
            End If

            If IsNumeric(txt_NrQuantidade_Onze.Text) = False Then
                txt_NrQuantidade_Onze.Text = 0
            End If

            If IsNumeric(txt_NrQuantidade_Doze.Text) = False Then
                txt_NrQuantidade_Doze.Text = 0
            End If

            If IsNumeric(txt_NrQuantidade_Treze.Text) = False Then
                txt_NrQuantidade_Treze.Text = 0
            End If

            If IsNumeric(txt_NrQuantidade_Quatorze.Text) = False Then
                txt_NrQuantidade_Quatorze.Text = 0
            End If

            ' Days of validity also defaults to 0 here. Below, it is rounded to a whole number
            ' rather than given decimals.
            If IsNumeric(txt_diasValidade.Text) = False Then
                txt_diasValidade.Text = 0
            End If

            If IsNumeric(txtPercentualGLPDerivadoPetroleo.Text) = False Then
                txtPercentualGLPDerivadoPetroleo.Text = 0
            End If

            If IsNumeric(txtPercentualGasNaturalNacional.Text) = False Then
                txtPercentualGasNaturalNacional.Text = 0
            End If

            If IsNumeric(txtPercentualGasNaturalImportado.Text) = False Then
                txtPercentualGasNaturalImportado.Text = 0
            End If

            If IsNumeric(txt_PercentualBiodiesel.Text) = False Then
                txt_PercentualBiodiesel.Text = 0
            End If

            If IsNumeric(txt_PercentualDieselA.Text) = False Then
                txt_PercentualDieselA.Text = 0
            End If

            If IsNumeric(txtValorPartida.Text) = False Then
                txtValorPartida.Text = 0
            End If

            ' The last three boxes defaulted here are the ones formatted first below, each with
            ' two decimals.
            If IsNumeric(txtRemIbs.Text) = False Then
                txtRemIbs.Text = 0
            End If

            If IsNumeric(txtRemCbs.Text) = False Then
                txtRemCbs.Text = 0
            End If

            If IsNumeric(txtIbsSujeitoRetencao.Text) = False Then
                txtIbsSujeitoRetencao.Text = 0
            End If

            ' CDbl turns the text into a Double so the custom pattern applies. The pattern gives
            ' group separators and exactly two decimals, so 1234.5 becomes "1,234.50" and 0
            ' becomes "0.00". The separators shown come from the current culture.
            txtRemIbs.Text = Format(CDbl(txtRemIbs.Text), "#,###0.00")
            txtRemCbs.Text = Format(CDbl(txtRemCbs.Text), "#,###0.00")
            txtIbsSujeitoRetencao.Text = Format(CDbl(txtIbsSujeitoRetencao.Text), "#,###0.00")

            ' "Standard" is the named format with group separators and two decimal places. The
            ' limit and margin boxes keep the same precision as the two-decimal custom pattern
            ' above.
            txt_LimitePF.Text = Format(txt_LimitePF.Text, "Standard")
            txt_LimitePJ.Text = Format(txt_LimitePJ.Text, "Standard")
            txt_VlMargem_Minima.Text = Format(txt_VlMargem_Minima.Text, "Standard")
            ' Three decimals for this box and the unit conversion box below; for example, 0.75
            ' becomes "0.750".
            txt_NrMassa_Especifica_ANP.Text = Format(CDbl(txt_NrMassa_Especifica_ANP.Text), "#,###0.000")

            txt_LimitePF_Sem_Licenca.Text = Format(txt_LimitePF_Sem_Licenca.Text, "Standard")
            txt_LimitePJ_Sem_Licenca.Text = Format(txt_LimitePJ_Sem_Licenca.Text, "Standard")
            txt_Conversao_Unidade_ISIMP.Text = Format(CDbl(txt_Conversao_Unidade_ISIMP.Text), "#,###0.000")

            txtLimitePJExercito.Text = Format(txtLimitePJExercito.Text, "Standard")
            txtLimitePFExercito.Text = Format(txtLimitePFExercito.Text, "Standard")
            txtLimitePJSemLicencaExercito.Text = Format(txtLimitePJSemLicencaExercito.Text, "Standard")
            txtLimitePFSemLicencaExercito.Text = Format(txtLimitePFSemLicencaExercito.Text, "Standard")
            ' The percentage boxes keep four decimals, so 12.5 shows as "12.5000". Less precision
            ' would round the stored share when the text is read back.
            txtPercentualGLPDerivadoPetroleo.Text = Format(CDbl(txtPercentualGLPDerivadoPetroleo.Text), "#,###0.0000")
            txtPercentualGasNaturalNacional.Text = Format(CDbl(txtPercentualGasNaturalNacional.Text), "#,###0.0000")
            txtPercentualGasNaturalImportado.Text = Format(CDbl(txtPercentualGasNaturalImportado.Text), "#,###0.0000")
            txt_PercentualBiodiesel.Text = Format(CDbl(txt_PercentualBiodiesel.Text), "#,###0.0000")
            txt_PercentualDieselA.Text = Format(CDbl(txt_PercentualDieselA.Text), "#,###0.0000")
            txtValorPartida.Text = Format(CDbl(txtValorPartida.Text), "#,###0.00")


            ' The weight boxes use the same "Standard" two-decimal format as the limits. The
            ' quantity boxes after them follow the same pattern.
            txt_NrPeso_um.Text = Format(txt_NrPeso_um.Text, "Standard")
            txt_NrPeso_Dois.Text = Format(txt_NrPeso_Dois.Text, "Standard")
            txt_NrPeso_Tres.Text = Format(txt_NrPeso_Tres.Text, "Standard")
            txt_NrPeso_Quatro.Text = Format(txt_NrPeso_Quatro.Text, "Standard")
            txt_NrPeso_Cinco.Text = Format(txt_NrPeso_Cinco.Text, "Standard")
            txt_NrPeso_Seis.Text = Format(txt_NrPeso_Seis.Text, "Standard")
            txt_NrPeso_Sete.Text = Format(txt_NrPeso_Sete.Text, "Standard")
            txt_NrPeso_Oito.Text = Format(txt_NrPeso_Oito.Text, "Standard")
            txt_NrPeso_Nove.Text = Format(txt_NrPeso_Nove.Text, "Standard")
            txt_NrPeso_Dez.Text = Format(txt_NrPeso_Dez.Text, "Standard")
            txt_NrPeso_Onze.Text = Format(txt_NrPeso_Onze.Text, "Standard")
            txt_NrPeso_Doze.Text = Format(txt_NrPeso_Doze.Text, "Standard")
            txt_NrPeso_Treze.Text = Format(txt_NrPeso_Treze.Text, "Standard")
            txt_NrPeso_Quatorze.Text = Format(txt_NrPeso_Quatorze.Text, "Standard")


            txt_NrQuantidade_Um.Text = Format(txt_NrQuantidade_Um.Text, "Standard")
            txt_NrQuantidade_Dois.Text = Format(txt_NrQuantidade_Dois.Text, "Standard")
            txt_NrQuantidade_Tres.Text = Format(txt_NrQuantidade_Tres.Text, "Standard")
            txt_NrQuantidade_Quatro.Text = Format(txt_NrQuantidade_Quatro.Text, "Standard")
            txt_NrQuantidade_Cinco.Text = Format(txt_NrQuantidade_Cinco.Text, "Standard")
            txt_NrQuantidade_Seis.Text = Format(txt_NrQuantidade_Seis.Text, "Standard")
            txt_NrQuantidade_Sete.Text = Format(txt_NrQuantidade_Sete.Text, "Standard")
            txt_NrQuantidade_Oito.Text = Format(txt_NrQuantidade_Oito.Text, "Standard")
            txt_NrQuantidade_Nove.Text = Format(txt_NrQuantidade_Nove.Text, "Standard")
            txt_NrQuantidade_Dez.Text = Format(txt_NrQuantidade_Dez.Text, "Standard")
            txt_NrQuantidade_Onze.Text = Format(txt_NrQuantidade_Onze.Text, "Standard")
            txt_NrQuantidade_Doze.Text = Format(txt_NrQuantidade_Doze.Text, "Standard")
            txt_NrQuantidade_Treze.Text = Format(txt_NrQuantidade_Treze.Text, "Standard")
            txt_NrQuantidade_Quatorze.Text = Format(txt_NrQuantidade_Quatorze.Text, "Standard")

            ' "#0" keeps no decimals, so a fractional entry is rounded; for example, 12.6 becomes
            ' "13".
            txt_diasValidade.Text = Format(CDbl(txt_diasValidade.Text), "#0")

            ' Reached only after every box has been formatted. An exception jumps to the handler
            ' and leaves the status text unchanged.
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' GetCurrentMethod inside the Catch block still reports this method's name, so the
            ' logged message says which routine failed.
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " &
                             System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Tears down the form's data access once the window has closed.
    ''' </summary>
    Private Sub frm_Materiais_Dados_Adicionais_FormClosed(sender As Object,
                                       e As FormClosedEventArgs) _
                                       Handles Me.FormClosed
        Try

            ' A State of 1 is ADODB's open state. The test skips Close on a recordset that is
            ' already closed, where ADODB raises an error. The reference is then dropped whether
            ' or not the recordset was open.
            If Tb_DadosAdicionais.State = 1 Then
                Tb_DadosAdicionais.Close()
            End If
            Tb_DadosAdicionais = Nothing

            ' If closing the first recordset throws, this one and Libera_Form are skipped and
            ' control goes straight to Trata_Erros.
            If TbPermissoes.State = 1 Then
                TbPermissoes.Close()
            End If
            TbPermissoes = Nothing

            ' Called last, after both recordsets have been released.
            Call Libera_Form(Me)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " &
                             System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Maps key codes held in the Cd_ values to the form's actions. Each branch requires that Shift
    ''' is not held, so Shift combined with the same key triggers nothing here. Each matched branch
    ''' exits right away, so one key press runs at most one action.
    ''' </summary>
    Private Sub frm_Materiais_Dados_Adicionais_KeyDown(sender As Object,
                                    e As KeyEventArgs) _
                                    Handles Me.KeyDown
        Try

            If e.KeyCode = Cd_Salvar And e.Shift = False Then
                ' Handled stays False, so the key is not marked as consumed and WinForms keeps
                ' routing it.
                e.Handled = False
                ' Passes 0 to Gravar. The meaning of that argument belongs to Gravar.
                Call Gravar(0)
                Exit Sub
            End If

            If e.KeyCode = Cd_Editar And e.Shift = False Then
                e.Handled = False
                Call Alterar()
                Exit Sub
            End If

            If e.KeyCode = Cd_Excluir And e.Shift = False Then
                e.Handled = False
                Call Excluir()
                Exit Sub
            End If

            If e.KeyCode = Cd_Cancelar And e.Shift = False Then
                e.Handled = False
                ' Moves focus to txt_LimitePJ before Cancelar runs. The Enabled test is needed
                ' because Focus does nothing on a disabled control.
                If txt_LimitePJ.Enabled Then
                    txt_LimitePJ.Focus()
                End If
                Call Cancelar()
                Exit Sub
            End If

            If e.KeyCode = Cd_Imprimir And e.Shift = False Then
                e.Handled = False
                Call Relatorio()
                Exit Sub
            End If

            If e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                ' Passes the table name and the select name used for this form's data.
                Call Informacao_Tabelas(Me, "TBL_MATERIAIS_DADOS_ADICIONAIS", "SEL_MATERIAIS_DADOS_ADICIONAIS")
                Exit Sub
            End If

            If e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                ' Closing raises FormClosed, which closes the recordsets and calls Libera_Form.
                Close()

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " &
                             System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Hands every character typed on the form to Enter_Tab together with its event args.
    ''' </summary>
    Private Sub frm_Materiais_Dados_Adicionais_KeyPress(sender As Object,
                                     e As KeyPressEventArgs) _
                                     Handles Me.KeyPress
        Try

            Call Enter_Tab(Me, e)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " &
                             System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Sends the edit key instead of calling Alterar directly. Busca_Descricao_Tecla must return a
    ''' name that SendKeys accepts inside braces. The keystroke goes to the focused control and only
    ''' reaches KeyDown after this handler returns.
    ''' </summary>
    Private Sub btn_Editar_Click(sender As Object,
                                 e As EventArgs) _
                                 Handles btn_Editar.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " &
                             System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Works like the edit button, but sends the delete key, which KeyDown routes to Excluir.
    ''' </summary>
    Private Sub btn_Excluir_Click(sender As Object,
                                  e As EventArgs) _
                                  Handles btn_Excluir.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " &
                             System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Sends the print key, which KeyDown maps to Relatorio.
    ''' </summary>
    Private Sub btn_Imprimir_Click(sender As Object,
                                   e As EventArgs) _
                                   Handles btn_Imprimir.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " &
                             System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Sends the save key. KeyDown then calls Gravar(0), because SendKeys does not hold Shift.
    ''' </summary>
    Private Sub btn_Salvar_Click(sender As Object,
                                 e As EventArgs) _
                                 Handles btn_Salvar.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " &
                             System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Sends the cancel key. KeyDown then moves focus to txt_LimitePJ, if it is enabled, before
    ''' calling Cancelar.
    ''' </summary>
    Private Sub btn_Cancelar_Click(sender As Object,
                                   e As EventArgs) _
                                   Handles btn_Cancelar.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " &
                             System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Sends the key configured in Cd_Ajuda. KeyDown in this class has no branch comparing against
    ''' Cd_Ajuda.
    ''' </summary>
    Private Sub btn_Ajuda_Click(sender As Object,
                                e As EventArgs) _
                                Handles btn_Ajuda.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " &
                             System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Sends the table-information key, which leads to Informacao_Tabelas.
    ''' </summary>
    Private Sub btn_Informacao_Click(sender As Object,
                                     e As EventArgs) _
                                     Handles btn_Informacao.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " &
                             System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Sends the exit key rather than calling Close. Closing therefore follows the same path as the
    ''' keyboard and ends in the FormClosed cleanup.
    ''' </summary>
    Private Sub btn_Sair_Click(sender As Object,
                               e As EventArgs) _
                               Handles btn_Sair.Click
        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine &
                             "Natureza do Evento: " &
                             System.Reflection.MethodBase.GetCurrentMethod().Name,
                             Me.Name, Nothing)
        End Try
    End Sub
End Class
