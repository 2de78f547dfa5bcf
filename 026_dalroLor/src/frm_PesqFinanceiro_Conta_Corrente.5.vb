' Drives the account search form from its events. When shown, it runs Carrega_Imagens,
' Dicas_BarraMenu and Carrega_Configuracoes_Formulario, applies the default field and method, and
' then checks which form opened it. If that form's account box holds typed text rather than a
' number, the text is copied into txt_Texto and Pesquisar runs at once. A search click is sent as
' a keystroke. The multi-selection button, a grid double-click and Enter in the grid all lead to
' Selecionar. Every handler except the grid double-click reports exceptions through Trata_Erros
' with the message and the running method's name.
Imports dalroLor.Funcoes
Imports dalroLor.Procedures
Imports dalroLor.Variaveis
Imports Mivorio.Empresarial.Negocios.Controladores
Imports Mivorio.Empresarial.Repositorio.Bibliotecas
Imports dalroLor.FrmDashboard


Partial Public Class frm_PesqFinanceiro_Conta_Corrente
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Starts False and is set to True only inside a Select Case branch of the Shown handler, once
    ''' the caller's box holds non-numeric, non-blank text; it alone decides whether Pesquisar runs
    ''' when the form appears.
    ''' </summary>
    Dim X_Pesquisa_Nome_Digitado As Boolean

    ''' <summary>
    ''' The default combo selections are set before the Select Case so that a matching caller branch
    ''' can override them afterwards.
    ''' </summary>
    Private Sub frm_PesqFinanceiro_Conta_Corrente_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Try

            Carrega_Imagens()

            Call Dicas_BarraMenu(Me, Nav_Bar)
            Call Carrega_Configuracoes_Formulario(Me)
            ' When no caller was recorded, frm_Chamou takes frm_Nome; the Select Case below then
            ' acts only if that value equals one of the listed names, otherwise the defaults stay
            ' and no search runs.
            If frm_Chamou = "" Then frm_Chamou = frm_Nome

            ' Assigning a SelectedIndex outside a combo's item range throws, and that exception is
            ' reported by the Catch at the end of this handler.
            cmb_Campos.SelectedIndex = Codigo_Campo
            cmb_Metodo.SelectedIndex = X_Metodo

            ' Each Case names a caller and reads that form's account text box. Some forms appear
            ' under two caller strings, and a suffix such as _Entrada or _Saida chooses which of
            ' their boxes is read. Every branch follows one pattern: skip if the text is numeric
            ' or blank, otherwise set the flag, switch both combos to index 1 and copy the text
            ' into txt_Texto.
            Select Case frm_Chamou

                Case "frm_Financeiro_Conta_Corrente_Transferencias_Entrada"
                    ' A numeric entry such as "1024", or a blank or whitespace entry such as "
                    ' ", leaves the Select with the defaults and no automatic search; text such as
                    ' "Conta Movimento" passes, so the typed name becomes the search text.
                    If IsNumeric(frm_Financeiro_Conta_Corrente_Transferencias.txt_Conta_Corrente_Entrada.Text) OrElse Trim(frm_Financeiro_Conta_Corrente_Transferencias.txt_Conta_Corrente_Entrada.Text) = "" Then Exit Select
                    X_Pesquisa_Nome_Digitado = True

                    ' Index 1 is forced on both combos before the text is copied, replacing the
                    ' Codigo_Campo and X_Metodo values set above.
                    cmb_Campos.SelectedIndex = 1
                    cmb_Metodo.SelectedIndex = 1
                    txt_Texto.Text = frm_Financeiro_Conta_Corrente_Transferencias.txt_Conta_Corrente_Entrada.Text

                ' Reads the same transfers form as the previous Case but its
                ' txt_Conta_Corrente_Saida box, so the caller string, not the form, decides which
                ' field supplies the search text.
                Case "frm_Financeiro_Conta_Corrente_Transferencias_Saida"
                    If IsNumeric(frm_Financeiro_Conta_Corrente_Transferencias.txt_Conta_Corrente_Saida.Text) OrElse Trim(frm_Financeiro_Conta_Corrente_Transferencias.txt_Conta_Corrente_Saida.Text) = "" Then Exit Select
                    X_Pesquisa_Nome_Digitado = True

                    cmb_Campos.SelectedIndex = 1
                    cmb_Metodo.SelectedIndex = 1
                    txt_Texto.Text = frm_Financeiro_Conta_Corrente_Transferencias.txt_Conta_Corrente_Saida.Text

                ' Same form as the next Case; the _Entrada suffix selects
                ' txt_Conta_Corrente_Entrada instead of txt_Conta_Corrente.
                Case "frm_Financeiro_Cheques_Recebidos_Baixas_Entrada"
                    If IsNumeric(frm_Financeiro_Cheques_Recebidos_Baixas.txt_Conta_Corrente_Entrada.Text) OrElse Trim(frm_Financeiro_Cheques_Recebidos_Baixas.txt_Conta_Corrente_Entrada.Text) = "" Then Exit Select
                    X_Pesquisa_Nome_Digitado = True

                    cmb_Campos.SelectedIndex = 1
                    cmb_Metodo.SelectedIndex = 1
                    txt_Texto.Text = frm_Financeiro_Cheques_Recebidos_Baixas.txt_Conta_Corrente_Entrada.Text

                Case "frm_Financeiro_Cheques_Recebidos_Baixas"
                    If IsNumeric(frm_Financeiro_Cheques_Recebidos_Baixas.txt_Conta_Corrente.Text) OrElse Trim(frm_Financeiro_Cheques_Recebidos_Baixas.txt_Conta_Corrente.Text) = "" Then Exit Select
                    X_Pesquisa_Nome_Digitado = True

                    cmb_Campos.SelectedIndex = 1
                    cmb_Metodo.SelectedIndex = 1
                    txt_Texto.Text = frm_Financeiro_Cheques_Recebidos_Baixas.txt_Conta_Corrente.Text

                Case "frm_Financeiro_Cheques_Emitidos_Baixas"
                    If IsNumeric(frm_Financeiro_Cheques_Emitidos_Baixas.txt_Conta_Corrente.Text) OrElse Trim(frm_Financeiro_Cheques_Emitidos_Baixas.txt_Conta_Corrente.Text) = "" Then Exit Select
                    X_Pesquisa_Nome_Digitado = True

                    cmb_Campos.SelectedIndex = 1
                    cmb_Metodo.SelectedIndex = 1
                    txt_Texto.Text = frm_Financeiro_Cheques_Emitidos_Baixas.txt_Conta_Corrente.Text

                Case "frm_Financeiro_DDA_Arquivo_Retorno"
                    If IsNumeric(frm_Financeiro_DDA_Arquivo_Retorno.txt_Conta_Corrente.Text) OrElse Trim(frm_Financeiro_DDA_Arquivo_Retorno.txt_Conta_Corrente.Text) = "" Then Exit Select
                    X_Pesquisa_Nome_Digitado = True

                    cmb_Campos.SelectedIndex = 1
                    cmb_Metodo.SelectedIndex = 1
                    txt_Texto.Text = frm_Financeiro_DDA_Arquivo_Retorno.txt_Conta_Corrente.Text

                Case "frm_Financeiro_Boletos_Arquivo_Retorno"
                    If IsNumeric(frm_Financeiro_Boletos_Arquivo_Retorno.txt_Conta_Corrente.Text) OrElse Trim(frm_Financeiro_Boletos_Arquivo_Retorno.txt_Conta_Corrente.Text) = "" Then Exit Select
                    X_Pesquisa_Nome_Digitado = True

                    cmb_Campos.SelectedIndex = 1
                    cmb_Metodo.SelectedIndex = 1
                    txt_Texto.Text = frm_Financeiro_Boletos_Arquivo_Retorno.txt_Conta_Corrente.Text

                Case "frm_Financeiro_Cheques_Impressao_Coletiva"
                    If IsNumeric(frm_Financeiro_Cheques_Impressao_Coletiva.txt_Conta_Corrente.Text) OrElse Trim(frm_Financeiro_Cheques_Impressao_Coletiva.txt_Conta_Corrente.Text) = "" Then Exit Select
                    X_Pesquisa_Nome_Digitado = True

                    cmb_Campos.SelectedIndex = 1
                    cmb_Metodo.SelectedIndex = 1
                    txt_Texto.Text = frm_Financeiro_Cheques_Impressao_Coletiva.txt_Conta_Corrente.Text

                Case "frm_Financeiro_Extrato_Bancario"
                    If IsNumeric(frm_Financeiro_Extrato_Bancario.txt_Conta_Corrente.Text) OrElse Trim(frm_Financeiro_Extrato_Bancario.txt_Conta_Corrente.Text) = "" Then Exit Select
                    X_Pesquisa_Nome_Digitado = True

                    cmb_Campos.SelectedIndex = 1
                    cmb_Metodo.SelectedIndex = 1
                    txt_Texto.Text = frm_Financeiro_Extrato_Bancario.txt_Conta_Corrente.Text

                Case "frm_Financeiro_Conciliacao"
                    If IsNumeric(frm_Financeiro_Conciliacao.txt_Conta_Corrente.Text) OrElse Trim(frm_Financeiro_Conciliacao.txt_Conta_Corrente.Text) = "" Then Exit Select
                    X_Pesquisa_Nome_Digitado = True

                    cmb_Campos.SelectedIndex = 1
                    cmb_Metodo.SelectedIndex = 1
                    txt_Texto.Text = frm_Financeiro_Conciliacao.txt_Conta_Corrente.Text


                Case "frm_Financeiro_Conciliacao_Extrato_Manual"
                    If IsNumeric(frm_Financeiro_Conciliacao_Extrato_Manual.txt_Conta_Corrente.Text) OrElse Trim(frm_Financeiro_Conciliacao_Extrato_Manual.txt_Conta_Corrente.Text) = "" Then Exit Select
                    X_Pesquisa_Nome_Digitado = True

                    cmb_Campos.SelectedIndex = 1
                    cmb_Metodo.SelectedIndex = 1
                    txt_Texto.Text = frm_Financeiro_Conciliacao_Extrato_Manual.txt_Conta_Corrente.Text


                Case "frm_Importar_Folha_Pagamento"
                    If IsNumeric(frm_Importar_Folha_Pagamento.txt_Conta_Corrente.Text) OrElse Trim(frm_Importar_Folha_Pagamento.txt_Conta_Corrente.Text) = "" Then Exit Select
                    X_Pesquisa_Nome_Digitado = True

                    cmb_Campos.SelectedIndex = 1
                    cmb_Metodo.SelectedIndex = 1
                    txt_Texto.Text = frm_Importar_Folha_Pagamento.txt_Conta_Corrente.Text


                Case "frm_Financeiro_Lancamentos_Diarios"
                    If IsNumeric(frm_Financeiro_Lancamentos_Diarios.txt_Conta_Corrente.Text) OrElse Trim(frm_Financeiro_Lancamentos_Diarios.txt_Conta_Corrente.Text) = "" Then Exit Select
                    X_Pesquisa_Nome_Digitado = True

                    cmb_Campos.SelectedIndex = 1
                    cmb_Metodo.SelectedIndex = 1
                    txt_Texto.Text = frm_Financeiro_Lancamentos_Diarios.txt_Conta_Corrente.Text

                Case "frm_Financeiro_Cheques_Emitidos"
                    If IsNumeric(frm_Financeiro_Cheques_Emitidos.txt_Conta_Corrente.Text) OrElse Trim(frm_Financeiro_Cheques_Emitidos.txt_Conta_Corrente.Text) = "" Then Exit Select
                    X_Pesquisa_Nome_Digitado = True

                    cmb_Campos.SelectedIndex = 1
                    cmb_Metodo.SelectedIndex = 1
                    txt_Texto.Text = frm_Financeiro_Cheques_Emitidos.txt_Conta_Corrente.Text

                ' This caller keeps its account in txt_Conta_Corrente_Baixa rather than
                ' txt_Conta_Corrente.
                Case "frm_Financeiro_Baixa_Titulos_Baixa_Multipla"
                    If IsNumeric(frm_Financeiro_Baixa_Titulos_Baixa_Multipla.txt_Conta_Corrente_Baixa.Text) OrElse Trim(frm_Financeiro_Baixa_Titulos_Baixa_Multipla.txt_Conta_Corrente_Baixa.Text) = "" Then Exit Select
                    X_Pesquisa_Nome_Digitado = True

                    cmb_Campos.SelectedIndex = 1
                    cmb_Metodo.SelectedIndex = 1
                    txt_Texto.Text = frm_Financeiro_Baixa_Titulos_Baixa_Multipla.txt_Conta_Corrente_Baixa.Text

                Case "frm_Financeiro_Baixa_Titulos_Baixa"
                    If IsNumeric(frm_Financeiro_Baixa_Titulos_Baixa.txt_Conta_Corrente.Text) OrElse Trim(frm_Financeiro_Baixa_Titulos_Baixa.txt_Conta_Corrente.Text) = "" Then Exit Select
                    X_Pesquisa_Nome_Digitado = True

                    cmb_Campos.SelectedIndex = 1
                    cmb_Metodo.SelectedIndex = 1
                    txt_Texto.Text = frm_Financeiro_Baixa_Titulos_Baixa.txt_Conta_Corrente.Text

                Case "frm_Financeiro_Saldos_Conta_Corrente"
                    If IsNumeric(frm_Financeiro_Saldos_Conta_Corrente.txt_Conta_Corrente.Text) OrElse Trim(frm_Financeiro_Saldos_Conta_Corrente.txt_Conta_Corrente.Text) = "" Then Exit Select
                    X_Pesquisa_Nome_Digitado = True

                    cmb_Campos.SelectedIndex = 1
                    cmb_Metodo.SelectedIndex = 1
                    txt_Texto.Text = frm_Financeiro_Saldos_Conta_Corrente.txt_Conta_Corrente.Text

                Case "frm_Financeiro_Baixa_Titulos"
                    If IsNumeric(frm_Financeiro_Baixa_Titulos.txt_Conta_Corrente.Text) OrElse Trim(frm_Financeiro_Baixa_Titulos.txt_Conta_Corrente.Text) = "" Then Exit Select
                    X_Pesquisa_Nome_Digitado = True

                    cmb_Campos.SelectedIndex = 1
                    cmb_Metodo.SelectedIndex = 1
                    txt_Texto.Text = frm_Financeiro_Baixa_Titulos.txt_Conta_Corrente.Text

                ' The caller string differs from the form it reads:
                ' frm_Importacao_Financeira_Conta_Corrente maps to
                ' frm_Importacao_Financeira.txt_Conta_Corrente, and the explicit = True test
                ' behaves like the bare IsNumeric used elsewhere.
                Case "frm_Importacao_Financeira_Conta_Corrente"
                    If IsNumeric(frm_Importacao_Financeira.txt_Conta_Corrente.Text) = True OrElse Trim(frm_Importacao_Financeira.txt_Conta_Corrente.Text) = "" Then Exit Select
                    X_Pesquisa_Nome_Digitado = True

                    cmb_Campos.SelectedIndex = 1
                    cmb_Metodo.SelectedIndex = 1
                    txt_Texto.Text = frm_Importacao_Financeira.txt_Conta_Corrente.Text

            End Select

            ' Runs only after the combos and txt_Texto are all set, so Pesquisar sees index 1 on
            ' both and the copied text; when no branch matched or the guard exited, the form waits
            ' for the user.
            If X_Pesquisa_Nome_Digitado = True Then
                Pesquisar
            End If


        Catch ex As Exception
            ' Catches errors from the setup calls and from reading the caller's text boxes,
            ' appending the handler's name after a line break so the report shows which event
            ' failed.
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            ' Does not call Pesquisar directly; it sends the key named by Busca_Descricao_Tecla
            ' for Cd_Pesquisar, wrapped in braces as SendKeys expects for named keys, so the
            ' search goes through whatever handles that key on the focused form.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Routes to the same Selecionar used by the grid double-click and Enter, so changes to how a
    ''' row is picked affect all three.
    ''' </summary>
    Private Sub btn_MultiSelecao_Click(sender As System.Object, e As System.EventArgs) Handles btn_MultiSelecao.Click
        Try

            'TELA SUPLEMENTAR//SELECIONAR O CODIGO E DESCRICAO 
            Selecionar()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As System.Object, e As System.EventArgs) Handles btn_Sair.Click
        Try
            ' Close raises the form's closing events, and any exception from them is reported
            ' below.
            Close()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the other handlers it has no Try block, so an exception from Selecionar leaves this
    ''' handler instead of going to Trata_Erros.
    ''' </summary>
    Private Sub dgv_Pesquisa_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Pesquisa.DoubleClick
        Call Selecionar()
    End Sub
    Private Sub dgv_Pesquisa_KeyDown(sender As Object, e As KeyEventArgs) Handles dgv_Pesquisa.KeyDown
        Try
            ' Only Enter triggers selection, and e.Handled is left unchanged.
            If e.KeyCode = Keys.Enter Then
                Call Selecionar()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(sender As System.Object, e As System.EventArgs) Handles btn_Informacao.Click
        Try
            ' Both names are fixed strings, so if the table or its selection name changes, they
            ' must be edited here as well.
            Call Informacao_Tabelas(Me, "TBL_FINANCEIRO_CONTA_CORRENTE", "SEL_FINANCEIRO_CONTA_CORRENTE")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
