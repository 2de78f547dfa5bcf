' Handles the entry events of the counter and value text boxes on frm_PDV_ReducaoZ, plus three
' buttons. The text boxes share one cycle. GotFocus hands ComFocus a description of the field.
' KeyPress sends each key through NumerosD. LostFocus calls SemFocus. Validating reruns
' Formata_Campos unless the box text equals txt_DescCampo. The two detail buttons first make sure
' lbl_Cod holds a numeric code, saving through Gravar(0) when it does not. They then open the ICMS
' or ISSQN detail form and call Localizar with Codigo_Pesquisado set to that code. Failures in the
' Validating and detail-button handlers go to Trata_Erros, tagged with the handler's own name.
Imports ADODB
Imports System.ComponentModel
Imports nMivorio.Utilitarios.View
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.UI

Partial Public Class frm_PDV_ReducaoZ
    Inherits System.Windows.Forms.Form


#Region "Eventos do Controle txt_Contador_Operacao_Nao_Fiscal_Cancelamento"
    ''' <summary>
    ''' Leaving the box hands the form and the box itself to SemFocus with the argument 1. Every
    ''' LostFocus handler in this file passes the same 1, so the boxes differ only in the control
    ''' reference given.
    ''' </summary>
    Private Sub txt_Contador_Operacao_Nao_Fiscal_Cancelamento_LostFocus(sender As Object, e As EventArgs) Handles txt_Contador_Operacao_Nao_Fiscal_Cancelamento.LostFocus
        Call SemFocus(Me, txt_Contador_Operacao_Nao_Fiscal_Cancelamento, 1)
    End Sub
    ''' <summary>
    ''' e.Cancel is never set, so this validation never holds focus in the box. That stays true even
    ''' when Formata_Campos throws and the Catch reports the error.
    ''' </summary>
    Private Sub txt_Contador_Operacao_Nao_Fiscal_Cancelamento_Validating(sender As Object, e As CancelEventArgs) Handles txt_Contador_Operacao_Nao_Fiscal_Cancelamento.Validating
        Try
            ' Text that exactly matches txt_DescCampo is left as it is: Exit Sub leaves the Try
            ' block without reaching Formata_Campos and without entering the Catch.
            If txt_Contador_Operacao_Nao_Fiscal_Cancelamento.Text = txt_DescCampo Then Exit Sub
            ' Formata_Campos takes no argument, so it is not told which box raised the event.
            ' Every Validating handler below makes this same parameterless call.
            Call Formata_Campos()

        Catch ex As Exception
            ' GetCurrentMethod().Name yields this handler's name, here
            ' "txt_Contador_Operacao_Nao_Fiscal_Cancelamento_Validating", so the message names the
            ' box whose validation failed. Me.Name identifies the form, and Nothing fills the
            ' third argument.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#Region "Eventos do Controle txt_Contador_Cupom_Fiscal_Cancelado"
    Private Sub txt_Contador_Cupom_Fiscal_Cancelado_GotFocus(sender As Object, e As EventArgs) Handles txt_Contador_Cupom_Fiscal_Cancelado.GotFocus
        ' On entry the box passes ComFocus the form, itself, a user-facing description of its
        ' content and 0. Across the GotFocus handlers only the box and the description text
        ' change.
        Call ComFocus(Me, txt_Contador_Cupom_Fiscal_Cancelado, "Número de Cupons Cancelados.", 0)
    End Sub
    Private Sub txt_Contador_Cupom_Fiscal_Cancelado_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Contador_Cupom_Fiscal_Cancelado.KeyPress
        ' The typed character becomes its code, for example '5' becomes 53. That code goes to
        ' NumerosD together with the text of the form's active control, which is this box while it
        ' receives the key. The integer NumerosD returns is turned back into a character and
        ' replaces e.KeyChar, so its return value alone decides what reaches the box.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    ''' <summary>
    ''' Same leave-time call as the other boxes; keep the 1 consistent if SemFocus is changed.
    ''' </summary>
    Private Sub txt_Contador_Cupom_Fiscal_Cancelado_LostFocus(sender As Object, e As EventArgs) Handles txt_Contador_Cupom_Fiscal_Cancelado.LostFocus
        Call SemFocus(Me, txt_Contador_Cupom_Fiscal_Cancelado, 1)
    End Sub
    Private Sub txt_Contador_Cupom_Fiscal_Cancelado_Validating(sender As Object, e As CancelEventArgs) Handles txt_Contador_Cupom_Fiscal_Cancelado.Validating
        Try
            ' Any text other than txt_DescCampo reaches Formata_Campos, for example a freshly
            ' typed "3". An unchanged box whose text matches txt_DescCampo does not.
            If txt_Contador_Cupom_Fiscal_Cancelado.Text = txt_DescCampo Then Exit Sub
            Call Formata_Campos()

        Catch ex As Exception
            ' The exception is reported rather than rethrown, so the form keeps running and focus
            ' still leaves the box after a formatting error.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#Region "Eventos do Controle txt_VlDesconto_ICMS"
    Private Sub txt_VlDesconto_ICMS_GotFocus(sender As Object, e As EventArgs) Handles txt_VlDesconto_ICMS.GotFocus
        ' The description string here is the only thing that tells this value box apart from its
        ' neighbours when ComFocus runs.
        Call ComFocus(Me, txt_VlDesconto_ICMS, "Valor de Descontos de ICMS.", 0)
    End Sub
    Private Sub txt_VlDesconto_ICMS_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlDesconto_ICMS.KeyPress
        ' Convert.ToChar accepts only 0 through 65535. A NumerosD result outside that range raises
        ' OverflowException on this line.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_VlDesconto_ICMS_LostFocus(sender As Object, e As EventArgs) Handles txt_VlDesconto_ICMS.LostFocus
        Call SemFocus(Me, txt_VlDesconto_ICMS, 1)
    End Sub
    ''' <summary>
    ''' Handles binds this body to the one box, so only validation of txt_VlDesconto_ICMS runs it.
    ''' The bodies are identical apart from the box they read.
    ''' </summary>
    Private Sub txt_VlDesconto_ICMS_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlDesconto_ICMS.Validating
        Try
            If txt_VlDesconto_ICMS.Text = txt_DescCampo Then Exit Sub
            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#Region "Eventos do Controle txt_VlTotal_ISSQN"
    Private Sub txt_VlTotal_ISSQN_GotFocus(sender As Object, e As EventArgs) Handles txt_VlTotal_ISSQN.GotFocus
        ' Passing 0 as the last argument matches every other GotFocus handler in this file.
        Call ComFocus(Me, txt_VlTotal_ISSQN, "Valor Total de ISSQN.", 0)
    End Sub
    Private Sub txt_VlTotal_ISSQN_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlTotal_ISSQN.KeyPress
        ' Reading Me.ActiveControl rather than txt_VlTotal_ISSQN gives the same text only while
        ' this box is the form's active control. NumerosD depends on that.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_VlTotal_ISSQN_LostFocus(sender As Object, e As EventArgs) Handles txt_VlTotal_ISSQN.LostFocus
        Call SemFocus(Me, txt_VlTotal_ISSQN, 1)
    End Sub
    Private Sub txt_VlTotal_ISSQN_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlTotal_ISSQN.Validating
        Try
            ' The comparison uses the whole text of the box, so a value with extra spaces around
            ' it does not match txt_DescCampo and is formatted.
            If txt_VlTotal_ISSQN.Text = txt_DescCampo Then Exit Sub
            Call Formata_Campos()

        Catch ex As Exception
            ' The reported handler name here is "txt_VlTotal_ISSQN_Validating", which lets a
            ' logged error be traced back to the ISSQN total box.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#Region "Eventos do Controle txt_VlCancelamento_ISSQN"
    Private Sub txt_VlCancelamento_ISSQN_GotFocus(sender As Object, e As EventArgs) Handles txt_VlCancelamento_ISSQN.GotFocus
        Call ComFocus(Me, txt_VlCancelamento_ISSQN, "Valor Cancelamento de ISSQN.", 0)
    End Sub
    Private Sub txt_VlCancelamento_ISSQN_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlCancelamento_ISSQN.KeyPress
        ' The key is replaced before the TextBox processes it, so the box only ever receives the
        ' character built from NumerosD's result.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_VlCancelamento_ISSQN_LostFocus(sender As Object, e As EventArgs) Handles txt_VlCancelamento_ISSQN.LostFocus
        Call SemFocus(Me, txt_VlCancelamento_ISSQN, 1)
    End Sub
    Private Sub txt_VlCancelamento_ISSQN_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlCancelamento_ISSQN.Validating
        Try
            ' Validating reads this box's own Text, while KeyPress reads Me.ActiveControl.Text.
            ' Both refer to the same box while it has focus.
            If txt_VlCancelamento_ISSQN.Text = txt_DescCampo Then Exit Sub
            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#Region "Eventos do Controle txt_VlDesconto_ISSQN"
    Private Sub txt_VlDesconto_ISSQN_GotFocus(sender As Object, e As EventArgs) Handles txt_VlDesconto_ISSQN.GotFocus
        Call ComFocus(Me, txt_VlDesconto_ISSQN, "Valor do Desconto de ISSQN.", 0)
    End Sub
    Private Sub txt_VlDesconto_ISSQN_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlDesconto_ISSQN.KeyPress
        ' Every KeyPress handler in this file has this exact body; a change to key handling has to
        ' be repeated in each of them.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_VlDesconto_ISSQN_LostFocus(sender As Object, e As EventArgs) Handles txt_VlDesconto_ISSQN.LostFocus
        Call SemFocus(Me, txt_VlDesconto_ISSQN, 1)
    End Sub
    Private Sub txt_VlDesconto_ISSQN_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlDesconto_ISSQN.Validating
        Try
            If txt_VlDesconto_ISSQN.Text = txt_DescCampo Then Exit Sub
            ' Re-running Formata_Campos on each validation means a box can be left several times
            ' and is reformatted each time its text differs from txt_DescCampo.
            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#Region "Eventos do Controle txt_VlVenda_Liquida"
    Private Sub txt_VlVenda_Liquida_GotFocus(sender As Object, e As EventArgs) Handles txt_VlVenda_Liquida.GotFocus
        Call ComFocus(Me, txt_VlVenda_Liquida, "Valor da Venda Líquida.", 0)
    End Sub
    Private Sub txt_VlVenda_Liquida_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlVenda_Liquida.KeyPress
        ' A key pressed in the net sales box goes through the same NumerosD path as the tax boxes;
        ' nothing here treats it differently.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_VlVenda_Liquida_LostFocus(sender As Object, e As EventArgs) Handles txt_VlVenda_Liquida.LostFocus
        Call SemFocus(Me, txt_VlVenda_Liquida, 1)
    End Sub
    Private Sub txt_VlVenda_Liquida_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlVenda_Liquida.Validating
        Try
            If txt_VlVenda_Liquida.Text = txt_DescCampo Then Exit Sub
            ' Formatting happens on validation rather than on each key, so the text stays as
            ' NumerosD let it through until focus moves away.
            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#Region "Eventos do Controle txt_VlAcrescimo_ICMS"
    Private Sub txt_VlAcrescimo_ICMS_GotFocus(sender As Object, e As EventArgs) Handles txt_VlAcrescimo_ICMS.GotFocus
        Call ComFocus(Me, txt_VlAcrescimo_ICMS, "Valor Acréscimo ICMS.", 0)
    End Sub
    Private Sub txt_VlAcrescimo_ICMS_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlAcrescimo_ICMS.KeyPress
        ' KeyPress fires only for character keys, so navigation keys such as arrows never reach
        ' NumerosD.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_VlAcrescimo_ICMS_LostFocus(sender As Object, e As EventArgs) Handles txt_VlAcrescimo_ICMS.LostFocus
        Call SemFocus(Me, txt_VlAcrescimo_ICMS, 1)
    End Sub
    Private Sub txt_VlAcrescimo_ICMS_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlAcrescimo_ICMS.Validating
        Try
            If txt_VlAcrescimo_ICMS.Text = txt_DescCampo Then Exit Sub
            ' Errors inside Formata_Campos are caught by the Catch below instead of escaping to
            ' the WinForms validation machinery.
            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#Region "Eventos do Controle txt_VlAcrescimo_ISSQN"
    Private Sub txt_VlAcrescimo_ISSQN_GotFocus(sender As Object, e As EventArgs) Handles txt_VlAcrescimo_ISSQN.GotFocus
        Call ComFocus(Me, txt_VlAcrescimo_ISSQN, "Valor Acréscimo ISSQN.", 0)
    End Sub
    Private Sub txt_VlAcrescimo_ISSQN_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlAcrescimo_ISSQN.KeyPress
        ' The Int32 round trip changes nothing by itself: a NumerosD that returns its first
        ' argument unchanged lets the key through as typed.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_VlAcrescimo_ISSQN_LostFocus(sender As Object, e As EventArgs) Handles txt_VlAcrescimo_ISSQN.LostFocus
        Call SemFocus(Me, txt_VlAcrescimo_ISSQN, 1)
    End Sub
    Private Sub txt_VlAcrescimo_ISSQN_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlAcrescimo_ISSQN.Validating
        Try
            If txt_VlAcrescimo_ISSQN.Text = txt_DescCampo Then Exit Sub
            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#Region "Eventos do Controle txt_VlICMS_Substitucao_Tributaria"
    Private Sub txt_VlICMS_Substitucao_Tributaria_GotFocus(sender As Object, e As EventArgs) Handles txt_VlICMS_Substitucao_Tributaria.GotFocus
        ' The description text differs between the ICMS and ISSQN substitution boxes only by the
        ' tax name at its end.
        Call ComFocus(Me, txt_VlICMS_Substitucao_Tributaria, "Valor Substituição Tributária ICMS.", 0)
    End Sub
    Private Sub txt_VlICMS_Substitucao_Tributaria_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlICMS_Substitucao_Tributaria.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_VlICMS_Substitucao_Tributaria_LostFocus(sender As Object, e As EventArgs) Handles txt_VlICMS_Substitucao_Tributaria.LostFocus
        Call SemFocus(Me, txt_VlICMS_Substitucao_Tributaria, 1)
    End Sub
    Private Sub txt_VlICMS_Substitucao_Tributaria_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlICMS_Substitucao_Tributaria.Validating
        Try
            ' txt_DescCampo is read fresh on each validation, so a change to it elsewhere on the
            ' form affects which text this check skips.
            If txt_VlICMS_Substitucao_Tributaria.Text = txt_DescCampo Then Exit Sub
            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#Region "Eventos do Controle txt_VlICMS_Isento"
    Private Sub txt_VlICMS_Isento_GotFocus(sender As Object, e As EventArgs) Handles txt_VlICMS_Isento.GotFocus
        ' Entry into the ICMS exemption box follows the same ComFocus call with its own
        ' description.
        Call ComFocus(Me, txt_VlICMS_Isento, "Valor Isenção ICMS.", 0)
    End Sub
    Private Sub txt_VlICMS_Isento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlICMS_Isento.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_VlICMS_Isento_LostFocus(sender As Object, e As EventArgs) Handles txt_VlICMS_Isento.LostFocus
        Call SemFocus(Me, txt_VlICMS_Isento, 1)
    End Sub
    Private Sub txt_VlICMS_Isento_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlICMS_Isento.Validating
        Try
            ' Matching txt_DescCampo skips formatting here exactly as in the other Validating
            ' handlers.
            If txt_VlICMS_Isento.Text = txt_DescCampo Then Exit Sub
            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#Region "Eventos do Controle txt_VlICMS_Nao_Incidencia"
    Private Sub txt_VlICMS_Nao_Incidencia_GotFocus(sender As Object, e As EventArgs) Handles txt_VlICMS_Nao_Incidencia.GotFocus
        ' ComFocus receives the box reference directly, while KeyPress reaches the box through
        ' Me.ActiveControl.
        Call ComFocus(Me, txt_VlICMS_Nao_Incidencia, "Valor Não Incidência ICMS.", 0)
    End Sub
    Private Sub txt_VlICMS_Nao_Incidencia_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlICMS_Nao_Incidencia.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_VlICMS_Nao_Incidencia_LostFocus(sender As Object, e As EventArgs) Handles txt_VlICMS_Nao_Incidencia.LostFocus
        Call SemFocus(Me, txt_VlICMS_Nao_Incidencia, 1)
    End Sub
    Private Sub txt_VlICMS_Nao_Incidencia_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlICMS_Nao_Incidencia.Validating
        Try
            ' Formatting is not wrapped per box: one exception ends this handler and is reported
            ' below, and the other boxes are validated only on their own leave events.
            If txt_VlICMS_Nao_Incidencia.Text = txt_DescCampo Then Exit Sub
            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#Region "Eventos do Controle txt_VlISSQN_Substituicao_Tributaria"
    Private Sub txt_VlISSQN_Substituicao_Tributaria_GotFocus(sender As Object, e As EventArgs) Handles txt_VlISSQN_Substituicao_Tributaria.GotFocus
        ' The ISSQN tax substitution field follows the same focus cycle as the ICMS one.
        Call ComFocus(Me, txt_VlISSQN_Substituicao_Tributaria, "Valor Substituição Tributária ISSQN.", 0)
    End Sub
    Private Sub txt_VlISSQN_Substituicao_Tributaria_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlISSQN_Substituicao_Tributaria.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_VlISSQN_Substituicao_Tributaria_LostFocus(sender As Object, e As EventArgs) Handles txt_VlISSQN_Substituicao_Tributaria.LostFocus
        Call SemFocus(Me, txt_VlISSQN_Substituicao_Tributaria, 1)
    End Sub
    Private Sub txt_VlISSQN_Substituicao_Tributaria_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlISSQN_Substituicao_Tributaria.Validating
        Try
            ' The name is spelled txt_VlISSQN_Substituicao_Tributaria here, while the ICMS box
            ' uses Substitucao. The Handles clauses and bodies have to keep each spelling as it
            ' stands.
            If txt_VlISSQN_Substituicao_Tributaria.Text = txt_DescCampo Then Exit Sub
            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#Region "Eventos do Controle txt_VlISSQN_Isento"
    Private Sub txt_VlISSQN_Isento_GotFocus(sender As Object, e As EventArgs) Handles txt_VlISSQN_Isento.GotFocus
        ' Entry into the ISSQN exemption box follows the same ComFocus call with its own
        ' description.
        Call ComFocus(Me, txt_VlISSQN_Isento, "Valor Isenção ISSQN.", 0)
    End Sub
    Private Sub txt_VlISSQN_Isento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlISSQN_Isento.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_VlISSQN_Isento_LostFocus(sender As Object, e As EventArgs) Handles txt_VlISSQN_Isento.LostFocus
        Call SemFocus(Me, txt_VlISSQN_Isento, 1)
    End Sub
    Private Sub txt_VlISSQN_Isento_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlISSQN_Isento.Validating
        Try
            ' This check mirrors the ICMS exemption box; only the control read differs.
            If txt_VlISSQN_Isento.Text = txt_DescCampo Then Exit Sub
            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#Region "Eventos do Controle txt_VlISSQN_Nao_Incidencia"
    Private Sub txt_VlISSQN_Nao_Incidencia_GotFocus(sender As Object, e As EventArgs) Handles txt_VlISSQN_Nao_Incidencia.GotFocus
        ' Last of the ISSQN value boxes; its description names the non-incidence value.
        Call ComFocus(Me, txt_VlISSQN_Nao_Incidencia, "Valor Não Incidência ISSQN.", 0)
    End Sub
    Private Sub txt_VlISSQN_Nao_Incidencia_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlISSQN_Nao_Incidencia.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_VlISSQN_Nao_Incidencia_LostFocus(sender As Object, e As EventArgs) Handles txt_VlISSQN_Nao_Incidencia.LostFocus
        Call SemFocus(Me, txt_VlISSQN_Nao_Incidencia, 1)
    End Sub
    Private Sub txt_VlISSQN_Nao_Incidencia_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlISSQN_Nao_Incidencia.Validating
        Try
            ' Validation here follows the same skip-or-format rule as every other box in the file.
            If txt_VlISSQN_Nao_Incidencia.Text = txt_DescCampo Then Exit Sub
            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#Region "Eventos do Controle txt_OPNF_VlTotal"
    Private Sub txt_OPNF_VlTotal_GotFocus(sender As Object, e As EventArgs) Handles txt_OPNF_VlTotal.GotFocus
        ' The OPNF boxes hold totals for non-fiscal operations and use the same focus cycle as the
        ' tax boxes.
        Call ComFocus(Me, txt_OPNF_VlTotal, "Total Operação Não Fiscal.", 0)
    End Sub
    Private Sub txt_OPNF_VlTotal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_OPNF_VlTotal.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_OPNF_VlTotal_LostFocus(sender As Object, e As EventArgs) Handles txt_OPNF_VlTotal.LostFocus
        Call SemFocus(Me, txt_OPNF_VlTotal, 1)
    End Sub
    Private Sub txt_OPNF_VlTotal_Validating(sender As Object, e As CancelEventArgs) Handles txt_OPNF_VlTotal.Validating
        Try
            ' The non-fiscal total is formatted by the same Formata_Campos call as the tax boxes.
            If txt_OPNF_VlTotal.Text = txt_DescCampo Then Exit Sub
            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#Region "Eventos do Controle txt_OPNF_VlAcrescimos"
    Private Sub txt_OPNF_VlAcrescimos_GotFocus(sender As Object, e As EventArgs) Handles txt_OPNF_VlAcrescimos.GotFocus
        ' The description passed to ComFocus names the non-fiscal surcharge total.
        Call ComFocus(Me, txt_OPNF_VlAcrescimos, "Total Acréscimo Não Fiscal.", 0)
    End Sub
    Private Sub txt_OPNF_VlAcrescimos_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_OPNF_VlAcrescimos.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_OPNF_VlAcrescimos_LostFocus(sender As Object, e As EventArgs) Handles txt_OPNF_VlAcrescimos.LostFocus
        Call SemFocus(Me, txt_OPNF_VlAcrescimos, 1)
    End Sub
    Private Sub txt_OPNF_VlAcrescimos_Validating(sender As Object, e As CancelEventArgs) Handles txt_OPNF_VlAcrescimos.Validating
        Try
            ' The non-fiscal surcharge total follows the same skip-or-format rule.
            If txt_OPNF_VlAcrescimos.Text = txt_DescCampo Then Exit Sub
            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#Region "Eventos do Controle txt_OPNF_VlDescontos"
    Private Sub txt_OPNF_VlDescontos_GotFocus(sender As Object, e As EventArgs) Handles txt_OPNF_VlDescontos.GotFocus
        ' The description passed to ComFocus names the non-fiscal discount total.
        Call ComFocus(Me, txt_OPNF_VlDescontos, "Total Descontos Não Fiscal.", 0)
    End Sub
    Private Sub txt_OPNF_VlDescontos_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_OPNF_VlDescontos.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_OPNF_VlDescontos_LostFocus(sender As Object, e As EventArgs) Handles txt_OPNF_VlDescontos.LostFocus
        Call SemFocus(Me, txt_OPNF_VlDescontos, 1)
    End Sub
    Private Sub txt_OPNF_VlDescontos_Validating(sender As Object, e As CancelEventArgs) Handles txt_OPNF_VlDescontos.Validating
        Try
            ' The non-fiscal discount total follows the same skip-or-format rule.
            If txt_OPNF_VlDescontos.Text = txt_DescCampo Then Exit Sub
            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#Region "Eventos do Controle txt_OPNF_VlCancelamentos"
    Private Sub txt_OPNF_VlCancelamentos_GotFocus(sender As Object, e As EventArgs) Handles txt_OPNF_VlCancelamentos.GotFocus
        ' Last text box in the file; its description names the non-fiscal cancellation total.
        Call ComFocus(Me, txt_OPNF_VlCancelamentos, "Total Cancelamento Não Fiscal.", 0)
    End Sub
    Private Sub txt_OPNF_VlCancelamentos_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_OPNF_VlCancelamentos.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_OPNF_VlCancelamentos_LostFocus(sender As Object, e As EventArgs) Handles txt_OPNF_VlCancelamentos.LostFocus
        Call SemFocus(Me, txt_OPNF_VlCancelamentos, 1)
    End Sub
    Private Sub txt_OPNF_VlCancelamentos_Validating(sender As Object, e As CancelEventArgs) Handles txt_OPNF_VlCancelamentos.Validating
        Try
            ' The non-fiscal cancellation total follows the same skip-or-format rule.
            If txt_OPNF_VlCancelamentos.Text = txt_DescCampo Then Exit Sub
            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#Region "Eventos dos Botões btn_Detalhamento_ICMS"
    ''' <summary>
    ''' The handler works in three steps. It ensures lbl_Cod holds a numeric code, opens the ICMS
    ''' detail form, then reloads through Localizar with that code.
    ''' </summary>
    Private Sub btn_Detalhamento_ICMS_Click(sender As Object, e As EventArgs) Handles btn_Detalhamento_ICMS.Click
        Try

            ' A non-numeric lbl_Cod, for example a blank label, triggers Gravar(0) before anything
            ' else happens.
            If IsNumeric(lbl_Cod.Text) = False Then

                Call Gravar(0)

                ' The second IsNumeric check is the real gate. If lbl_Cod is "" before Gravar and
                ' still "" after it, the handler exits without opening the detail form. If Gravar
                ' left "15" there, it goes on.
                If IsNumeric(lbl_Cod.Text) = False Then Exit Sub

            Else

                ' With a numeric code already present, saving is offered only when the permission
                ' row's X_ALTERAR field is True and btn_Editar is disabled. Otherwise the detail
                ' form opens with no prompt.
                If TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso btn_Editar.Enabled = False Then

                    ' Answering No skips Gravar but does not end the handler, so the detail form
                    ' still opens.
                    If MsgBox("Salvar Registro?", vbYesNo + vbQuestion, My.Application.Info.Title) = vbYes Then

                        Gravar(0)

                    End If

                End If

            End If

            ' Centra_Detalhamento receives the default My.Forms instance of the ICMS detail form,
            ' which VB creates on first access and reuses afterwards.
            Call Centra_Detalhamento(My.Forms.frm_PDV_ReducaoZ_ICMS, 0)

            ' Codigo_Pesquisado takes the code lbl_Cod holds after the detail form call returns,
            ' and is set immediately before Localizar so any read of it there sees this record's
            ' code.
            Codigo_Pesquisado = lbl_Cod.Text

            Call Localizar()

        Catch ex As Exception
            ' Exceptions from Gravar, Centra_Detalhamento or Localizar all end up here. A failure
            ' in Gravar stops the handler before the detail form is opened.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#Region "Eventos dos Botões  btn_DetalhamentoDeISSQN"
    ''' <summary>
    ''' Same save-then-open sequence as the ICMS button, but it targets the ISSQN detail form.
    ''' </summary>
    Private Sub btn_DetalhamentoDeISSQN_Click(sender As Object, e As EventArgs) Handles btn_DetalhamentoDeISSQN.Click
        Try

            If IsNumeric(lbl_Cod.Text) = False Then

                Call Gravar(0)

                ' Without a numeric code after saving, the ISSQN detail is not opened.
                If IsNumeric(lbl_Cod.Text) = False Then Exit Sub

            Else

                ' The same permission and edit-button condition decides whether the save prompt
                ' appears.
                If TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso btn_Editar.Enabled = False Then

                    If MsgBox("Salvar Registro?", vbYesNo + vbQuestion, My.Application.Info.Title) = vbYes Then

                        Gravar(0)

                    End If

                End If

            End If

            ' The default My.Forms instance of the ISSQN detail form is handed to
            ' Centra_Detalhamento with 0, matching the ICMS button.
            Call Centra_Detalhamento(My.Forms.frm_PDV_ReducaoZ_ISSQN, 0)

            Codigo_Pesquisado = lbl_Cod.Text

            ' Localizar runs after the detail call, with Codigo_Pesquisado already set to this
            ' record's code.
            Call Localizar()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region
#Region "Eventos dos Botões btn_AtualizarCodigoDaReducaoDosCupons"
    Private Sub btn_AtualizarCodigoDaReducaoDosCupons_Click(sender As Object, e As EventArgs) Handles btn_AtualizarCodigoDaReducaoDosCupons.Click
        ' The handler passes True to Atualiza_Reducao_Z_Cupons and has no Try of its own, so
        ' exceptions from that call are not sent to Trata_Erros here.
        Call Atualiza_Reducao_Z_Cupons(True)
    End Sub
#End Region


End Class
