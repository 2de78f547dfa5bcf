' Maintains a tax-rate screen backed by the ADODB recordset TbImpostos, with user rights read into
' TbPermissoes when the form loads. Every toolbar button sends its action key with SendKeys, so
' all commands meet in one KeyDown dispatcher that calls Novo, Gravar, Localizar, Alterar,
' Excluir, Cancelar or Relatorio. Rate fields filter keystrokes through NumerosD and, on
' Validating, trigger Formata_Campos, which normalises every rate box at once. Load must bind the
' recordset to CnBanco and fetch permissions before Novo(0) and any key handling run. Closing the
' form shuts both recordsets and hands the form to Libera_Form.
Imports ADODB
Imports System.Reflection
Partial Public Class frm_Impostos
    Inherits System.Windows.Forms.Form

#Region "VARIAVEIS"

#End Region

    ''' <summary>
    ''' Normalises all rate and minimum-value boxes together, whichever box triggered it: any text
    ''' IsNumeric rejects becomes 0, then each box is rewritten with the "Standard" named format
    ''' (group separators, two decimals). For example, "abc" becomes 0 and then "0.00", and 1234.5
    ''' becomes "1,234.50" under a culture using those separators.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            ' The status bar shows a wait message during formatting, and DoEvents lets it repaint
            ' before the work starts; if an exception is raised, "Pronto." is never set and the
            ' wait message stays.
            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()
            ' This pass must run before the Format pass below, so that each box it covers holds a
            ' numeric value when it is formatted.
            If Not IsNumeric(txt_Funrural.Text) Then txt_Funrural.Text = 0
            If Not IsNumeric(txt_Funrural_PJ.Text) Then txt_Funrural_PJ.Text = 0
            If Not IsNumeric(txt_Pis_Lucro_Real.Text) Then txt_Pis_Lucro_Real.Text = 0
            If Not IsNumeric(txt_Pis_Lucro_Presumido.Text) Then txt_Pis_Lucro_Presumido.Text = 0
            If Not IsNumeric(txt_Pis_Recuperar.Text) Then txt_Pis_Recuperar.Text = 0
            If Not IsNumeric(txt_Pis_Servico.Text) Then txt_Pis_Servico.Text = 0
            If Not IsNumeric(txt_Cofins_Lucro_Presumido.Text) Then txt_Cofins_Lucro_Presumido.Text = 0
            If Not IsNumeric(txt_Cofins_Lucro_Real.Text) Then txt_Cofins_Lucro_Real.Text = 0
            If Not IsNumeric(txt_Cofins_Recuperar.Text) Then txt_Cofins_Recuperar.Text = 0
            If Not IsNumeric(txt_Cofins_Servico.Text) Then txt_Cofins_Servico.Text = 0
            If Not IsNumeric(txt_INSS_Servico.Text) Then txt_INSS_Servico.Text = 0
            If Not IsNumeric(txt_IRRF_Servico.Text) Then txt_IRRF_Servico.Text = 0
            If Not IsNumeric(txt_CSSL_Servico.Text) Then txt_CSSL_Servico.Text = 0
            If Not IsNumeric(txt_Vl_Minimo_Ret_Servicos.Text) Then txt_Vl_Minimo_Ret_Servicos.Text = 0
            If Not IsNumeric(txt_II.Text) Then txt_II.Text = 0
            If Not IsNumeric(txt_PreEmprego.Text) Then txt_PreEmprego.Text = 0
            If Not IsNumeric(txt_PrRoyaltie.Text) Then txt_PrRoyaltie.Text = 0
            If Not IsNumeric(txt_PrCredito_Simples_Nacional.Text) Then txt_PrCredito_Simples_Nacional.Text = 0
            If Not IsNumeric(txt_VlMinimo_Retencao_INSS.Text) Then txt_VlMinimo_Retencao_INSS.Text = 0
            If Not IsNumeric(txt_VlMinimo_Retencao_IRRF.Text) Then txt_VlMinimo_Retencao_IRRF.Text = 0
            If Not IsNumeric(txt_VlMinimo_Retencao_ISS.Text) Then txt_VlMinimo_Retencao_ISS.Text = 0
            If Not IsNumeric(txt_Pis_Retencoes.Text) Then txt_Pis_Retencoes.Text = 0
            If Not IsNumeric(txt_Cofins_Retencoes.Text) Then txt_Cofins_Retencoes.Text = 0
            If Not IsNumeric(txtSenar.Text) Then txtSenar.Text = 0
            If Not IsNumeric(txt_VlrMinimoRetencoesPISCOFINSCSLL.Text) Then txt_VlrMinimoRetencoesPISCOFINSCSLL.Text = 0
            ' Second pass: the boxes now hold numbers, either the user's own or the 0 set above.
            txt_Pis_Retencoes.Text = Format(txt_Pis_Retencoes.Text, "Standard")
            txt_Cofins_Retencoes.Text = Format(txt_Cofins_Retencoes.Text, "Standard")
            txt_Funrural_PJ.Text = Format(txt_Funrural_PJ.Text, "Standard")
            txt_Funrural.Text = Format(txt_Funrural.Text, "Standard")
            txt_Pis_Lucro_Presumido.Text = Format(txt_Pis_Lucro_Presumido.Text, "Standard")
            txt_Pis_Lucro_Real.Text = Format(txt_Pis_Lucro_Real.Text, "Standard")
            txt_Pis_Recuperar.Text = Format(txt_Pis_Recuperar.Text, "Standard")
            txt_Pis_Servico.Text = Format(txt_Pis_Servico.Text, "Standard")
            txt_Cofins_Lucro_Presumido.Text = Format(txt_Cofins_Lucro_Presumido.Text, "Standard")
            txt_Cofins_Lucro_Real.Text = Format(txt_Cofins_Lucro_Real.Text, "Standard")
            txt_Cofins_Recuperar.Text = Format(txt_Cofins_Recuperar.Text, "Standard")
            txt_Cofins_Servico.Text = Format(txt_Cofins_Servico.Text, "Standard")
            txt_INSS_Servico.Text = Format(txt_INSS_Servico.Text, "Standard")
            txt_IRRF_Servico.Text = Format(txt_IRRF_Servico.Text, "Standard")
            txt_CSSL_Servico.Text = Format(txt_CSSL_Servico.Text, "Standard")
            txt_Vl_Minimo_Ret_Servicos.Text = Format(txt_Vl_Minimo_Ret_Servicos.Text, "Standard")
            txt_VlMinimo_Retencao_INSS.Text = Format(txt_VlMinimo_Retencao_INSS.Text, "Standard")
            txt_VlMinimo_Retencao_IRRF.Text = Format(txt_VlMinimo_Retencao_IRRF.Text, "Standard")
            txt_VlMinimo_Retencao_ISS.Text = Format(txt_VlMinimo_Retencao_ISS.Text, "Standard")
            txt_II.Text = Format(txt_II.Text, "Standard")
            txt_PreEmprego.Text = Format(txt_PreEmprego.Text, "Standard")
            txt_PrRoyaltie.Text = Format(txt_PrRoyaltie.Text, "Standard")
            txt_PrCredito_Simples_Nacional.Text = Format(txt_PrCredito_Simples_Nacional.Text, "Standard")
            ' The two Simples Nacional industry and transport boxes are formatted here without an
            ' IsNumeric step before them in this method.
            txt_PrCredito_Simples_Nacional_Industria.Text = Format(txt_PrCredito_Simples_Nacional_Industria.Text, "Standard")
            txt_PrCredito_Simples_Nacional_Transporte.Text = Format(txt_PrCredito_Simples_Nacional_Transporte.Text, "Standard")
            txtSenar.Text = Format(txtSenar.Text, "Standard")
            txt_VlrMinimoRetencoesPISCOFINSCSLL.Text = Format(txt_VlrMinimoRetencoesPISCOFINSCSLL.Text, "Standard")
            ' Reached only when every assignment above succeeded.
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

#Region "FORM"

    ''' <summary>
    ''' Releases the recordsets this form uses, then hands the form to Libera_Form.
    ''' </summary>
    Private Sub frm_Impostos_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try

            ' State 1 is ADODB's open state; Close is called only on an open recordset, because
            ' closing one that is already closed raises an error.
            If TbImpostos.State = 1 Then
                TbImpostos.Close()
            End If
            ' Dropping the reference happens whether or not the recordset was open.
            TbImpostos = Nothing
            If TbPermissoes.State = 1 Then
                TbPermissoes.Close()
            End If
            TbPermissoes = Nothing
            Libera_Form(Me)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Central command dispatcher: each Cd_* key code maps to one action, and a key counts only
    ''' when Shift is not held, so Shift plus the same key does nothing here. Buttons reach these
    ''' branches through SendKeys, so keyboard and mouse run the same code.
    ''' </summary>
    Private Sub frm_Impostos_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = False Then
                ' Handled stays False so the key press keeps travelling through normal event
                ' processing after the action runs.
                e.Handled = False
                ' A new record is prepared first; focus moves to the first rate box only when Novo
                ' left it enabled.
                Novo(0)
                If txt_Funrural.Enabled = True Then txt_Funrural.Focus()
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = False Then
                e.Handled = False
                Gravar(0)
            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = False Then
                e.Handled = False
                ' Before searching, if the user may alter records, editing is in progress (the
                ' Edit button is disabled) and lbl_Cod matches a company in TBL_IMPOSTOS, the user
                ' is asked whether to save pending changes. Answering No clears the shared
                ' ErrorProvider so the check below does not block the search.
                If TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso btn_Editar.Enabled = False AndAlso Verifica_Localizar(lbl_Cod.Text, "TBL_IMPOSTOS", "CD_EMPRESA", 0) = True Then
                    ' DefaultButton2 makes No the default, so pressing Enter discards the edit
                    ' rather than saving it.
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Gravar(0)
                    Else
                        Call frm_Principal.ErrorProvider.Clear()
                    End If
                End If
                ' The search window opens only when Verifica_ErrorProvider returns False for this
                ' form; frm_Nome is set first so the search form can tell which screen called it.
                If Not Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                    frm_Nome = Me.Name
                    Call Centra_Pesquisa(frm_PesqImpostos, "frm_Impostos", False, False)
                    ' Localizar runs after Centra_Pesquisa returns, to load whichever record the
                    ' search chose.
                    Call Localizar()
                End If
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = False Then
                e.Handled = False
                Relatorio()
            ElseIf e.KeyCode = Cd_Editar And e.Shift = False Then
                e.Handled = False
                Alterar()
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = False Then
                e.Handled = False
                Excluir()
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = False Then
                e.Handled = False
                ' Focus is requested before Cancelar runs, using the enabled state from before the
                ' cancel.
                If txt_Funrural.Enabled = True Then txt_Funrural.Focus()
                Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                ' Shows table information for TBL_IMPOSTOS together with SEL_IMPOSTOS.
                Call Informacao_Tabelas(Me, "TBL_IMPOSTOS", "SEL_IMPOSTOS")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()
            End If
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Passes every key press to Enter_Tab with this form, so Enter handling is the same for all
    ''' fields.
    ''' </summary>
    Private Sub frm_Impostos_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            Call Enter_Tab(Me, e)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

#End Region

#Region "TXT"

    Private Sub txt_Funrural_GotFocus(sender As Object, e As EventArgs) Handles txt_Funrural.GotFocus
        Try
            ' Shows the field's hint text through ComFocus when the box receives focus.
            Call ComFocus(Me, txt_Funrural, "Alíquota de Funrural.", 0)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Funrural_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Funrural.KeyPress
        ' NumerosD receives the typed character's code and the current text and returns the code
        ' to keep; the returned code replaces the key. It reads the active control rather than
        ' sender, and has no Try, so a failure in NumerosD propagates instead of going to
        ' Trata_Erros.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_Funrural_LostFocus(sender As Object, e As EventArgs) Handles txt_Funrural.LostFocus
        Try
            ' Restores the box's unfocused appearance through SemFocus when focus leaves.
            Call SemFocus(Me, txt_Funrural, 1)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Funrural_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Funrural.Validating
        Try
            ' When the box holds txt_DescCampo, formatting is skipped so that text is not replaced
            ' by 0.
            If txt_Funrural.Text = txt_DescCampo Then
                Exit Sub
            End If
            ' Formats all rate boxes, not only this one.
            Call Formata_Campos()
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txtSenar_GotFocus(sender As Object, e As EventArgs) Handles txtSenar.GotFocus
        Try
            ' Same focus hint handling as the Funrural box, with the Senar text.
            Call ComFocus(Me, txtSenar, "Alíquota de Senar.", 0)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txtSenar_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtSenar.KeyPress
        ' Same key filtering as txt_Funrural_KeyPress, also without error handling.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txtSenar_LostFocus(sender As Object, e As EventArgs) Handles txtSenar.LostFocus
        Try
            ' Same unfocused handling as the Funrural box.
            Call SemFocus(Me, txtSenar, 1)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txtSenar_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtSenar.Validating
        Try
            ' Same txt_DescCampo check as the Funrural box, so that text is left untouched.
            If txtSenar.Text = txt_DescCampo Then
                Exit Sub
            End If
            ' Reformats every rate box as well, not just txtSenar.
            Call Formata_Campos()
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

#End Region

#Region "BOTOES"

    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try
            ' Busca_Descricao_Tecla turns the key code into its SendKeys name; wrapping it in
            ' braces sends the named key, which the KeyDown dispatcher then handles like a real
            ' key press.
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Try
            ' frm_Chamou is set before the key is sent, so it already names this form when the
            ' search branch of KeyDown runs.
            frm_Chamou = Me.Name
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            ' Cd_Ajuda has no branch in this form's KeyDown, so this key is not handled by this
            ' dispatcher.
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

#End Region

#Region "SHOWN"

    ''' <summary>
    ''' When opened with frm_Nome set to "CHAMOU_CADASTRO", the form loads the record for
    ''' Codigo_Pesquisado right away; codes of zero or below leave the blank record prepared by
    ''' Load.
    ''' </summary>
    Private Sub frm_Impostos_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then Localizar()
            End Select
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

#End Region

#Region "LOAD"

    ''' <summary>
    ''' Prepares the form in a fixed order: tab order, permissions, menu hints, images, saved
    ''' configuration and focus helpers, then the recordset binding, and finally an empty record.
    ''' </summary>
    Private Sub frm_Impostos_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' The TabOrderManager is created outside the Try, so a failure in its constructor is not
        ' routed to Trata_Erros.
        Dim TabOrderManager = New nMivorio.TabOrder.TabOrderManager(Me)

        Try

            ' AcrossFirst orders the tab stops across each row before moving down.
            TabOrderManager.SetTabOrder(nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst)

            ' TbPermissoes is filled here; the search branch of KeyDown later reads its X_ALTERAR
            ' field, so this has to run before any command keys are handled.
            Call Get_Permissao_Usuario(TbPermissoes, Me)

            Call Dicas_BarraMenu(Me, bar_Menu)

            Call Carrega_Imagens()

            Call Carrega_Configuracoes_Formulario(Me)

            Call Cria_TxtFoco(Me)

            'tabela principal
            TbImpostos.ActiveConnection = CnBanco
            ' A client-side cursor keeps fetched rows on the client; both the connection and the
            ' cursor location are set before Novo(0), the first step that can use the recordset.
            TbImpostos.CursorLocation = CursorLocationEnum.adUseClient

            ' Novo(0) leaves the form on a blank record when it first opens.
            Call Novo(0)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

#End Region

End Class
