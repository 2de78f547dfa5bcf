' Manages a pesticide-material record form: the close prompt for unsaved edits, the toolbar
' buttons, input filtering and hints for each field, and the searches that attach a crop and an
' application modality to the record. The toolbar buttons do not do their own work. Each one
' queues the shortcut key for its action, so the action runs wherever that key is handled. Shared
' variables such as frm_Nome, frm_Chamou, Codigo_Pesquisado and SelecionouRegistroPesquisa carry
' context into search forms and results back out. For that reason each one is set or reset before
' a search form opens and is read only after it returns. Gravar is reached when the user agrees to
' save, from the close prompt or the crop detail button, and Localizar reloads the record after
' the crop details.
Imports System.Data.SqlClient
Imports nMivorio.Bibliotecas.Procedures
Imports Mivorio.Repositorios
Imports Mivorio.Empresarial.BD.V2
Imports Mivorio.Empresarial.BD.Entidades
Imports Mivorio.Extensoes
Imports Mivorio.Bibliotecas
Imports nMivorio.Bibliotecas.Variaveis
Imports nMivorio.Bibliotecas.Funcoes
Imports System.Text
Imports Mivorio.Empresarial.UI
Imports Mivorio.Praticagem.Bibliotecas
Imports Mivorio.Empresarial.BD.Repositorios
Imports Mivorio.Praticagem.UI
Imports Mivorio.Praticagem.Entidades

Partial Public Class frm_Materiais_Agrotoxicos
    Inherits Form

    ''' <summary>
    ''' Prompts only when the user has the X_Alterar permission and btn_Editar is disabled, the
    ''' state the prompt text calls "não salvo". With the permission but an enabled edit button, no
    ''' prompt appears, but the error-provider check below still runs.
    ''' </summary>
    Private Sub frm_Materiais_Agrotoxicos_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    ' The style adds AbortRetryIgnore (2) and OkCancel (1). Their sum is 3, the
                    ' value of YesNoCancel, so the box shows Yes, No and Cancel and the Case
                    ' branches below match it. DefaultButton3 makes Cancel the default, so
                    ' pressing Enter keeps the form open.
                    Select Case MsgBox(Me.Text + " não salvo." + Chr(13) + "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            ' Cancel stops the close and leaves through Exit Sub, so the
                            ' error-provider check below is skipped on this path.
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes : Gravar(0)
                        ' Discarding clears the main form's ErrorProvider, so marks left by this
                        ' form's validation do not carry over. If the close was caused by the MDI
                        ' parent closing, the form is disposed at once.
                        Case MsgBoxResult.No : frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()
                    End Select
                End If
                ' Runs after both Yes and No. Its Boolean result becomes e.Cancel, so a True here
                ' blocks the close even after the user has answered the prompt.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            ' Exceptions are not rethrown. They go to Trata_Erros with the handler's own name
            ' taken by reflection, here frm_Materiais_Agrotoxicos_FormClosing, so the report names
            ' the event; every handler below that has a Try uses the same pattern.
            Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Like every toolbar button on this form, builds a SendKeys string by wrapping the key name
    ''' returned by Busca_Descricao_Tecla in braces, the SendKeys syntax for named keys. A click
    ''' therefore produces the same key press as the shortcut for that action, and the key goes to
    ''' the active window rather than being handled in this method.
    ''' </summary>
    Private Sub btn_Novo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Novo) + "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Editar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Editar) + "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Excluir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Excluir) + "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Pesquisar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            ' frm_Chamou is set before the key is queued, so the name of the requesting form is
            ' already in place when the search key is processed.
            frm_Chamou = Me.Name
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Pesquisar) + "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Imprimir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Imprimir) + "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Salvar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Salvar) + "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Cancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Cancelar) + "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Ajuda_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Ajuda) + "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            ' The information button sends the key for Cd_InfoTab; the other buttons each send the
            ' code that matches their own action.
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_InfoTab) + "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Sair_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Sair) + "}")
        Catch ex As Exception
            Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' ComFocus and SemFocus are paired for each text box with the same final argument 1. The
    ''' string passed on focus is that field's hint, and the focus pairs that follow differ only in
    ''' the box and the hint.
    ''' </summary>
    Private Sub txt_Area_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Area.GotFocus
        Call ComFocus(Me, txt_Area, "Número da Área a Tratar.", 1)
    End Sub
    Private Sub txt_Area_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Area.LostFocus
        Call SemFocus(Me, txt_Area, 1)
    End Sub
    Private Sub txt_Area_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Area.KeyPress
        ' NumerosD receives the box's current text as well as the key code, unlike Numeros, so its
        ' answer can depend on what is already typed. The text is read from Me.ActiveControl,
        ' which is this box because KeyPress fires on the focused control. The returned code
        ' replaces KeyChar, so the box receives whatever character the helper gives back.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_Carencia_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Carencia.GotFocus
        Call ComFocus(Me, txt_Carencia, "Informe a Carência.", 1)
    End Sub
    Private Sub txt_Carencia_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Carencia.LostFocus
        Call SemFocus(Me, txt_Carencia, 1)
    End Sub
    Private Sub txt_Carencia_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Carencia.KeyPress
        ' Every free-text box on this form filters keys through Letras with False as the second
        ' argument; only the numeric boxes use another filter.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Certificado_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Certificado.GotFocus
        Call ComFocus(Me, txt_Certificado, "Número do Certificado.", 1)
    End Sub
    Private Sub txt_Certificado_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Certificado.LostFocus
        Call SemFocus(Me, txt_Certificado, 1)
    End Sub
    Private Sub txt_Certificado_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Certificado.KeyPress
        ' Certificado, NrONU, NrRisco, Calda_Agua and the four code boxes go through Numeros,
        ' which gets only the key code and not the text already typed.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_ClasseLivros_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_ClasseLivros.GotFocus
        Call ComFocus(Me, txt_ClasseLivros, "Classe Livros.", 1)
    End Sub
    Private Sub txt_ClasseLivros_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_ClasseLivros.LostFocus
        Call SemFocus(Me, txt_ClasseLivros, 1)
    End Sub
    Private Sub txt_ClasseLivros_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_ClasseLivros.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_ClasseToxicologica_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_ClasseToxicologica.GotFocus
        Call ComFocus(Me, txt_ClasseToxicologica, "Classe Toxicológica.", 1)
    End Sub
    Private Sub txt_ClasseToxicologica_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_ClasseToxicologica.LostFocus
        Call SemFocus(Me, txt_ClasseToxicologica, 1)
    End Sub
    Private Sub txt_ClasseToxicologica_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_ClasseToxicologica.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Concentracao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Concentracao.GotFocus
        Call ComFocus(Me, txt_Concentracao, "Concentração de Acordo com Livros.", 1)
    End Sub
    Private Sub txt_Concentracao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Concentracao.LostFocus
        Call SemFocus(Me, txt_Concentracao, 1)
    End Sub
    Private Sub txt_Concentracao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Concentracao.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Cultura_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Cultura.GotFocus
        Call ComFocus(Me, txt_Cultura, "Cultura do Agrotóxico.", 1)
    End Sub
    Private Sub txt_Cultura_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Cultura.LostFocus
        Call SemFocus(Me, txt_Cultura, 1)
    End Sub
    Private Sub txt_Cultura_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Cultura.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_DescDosagem_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DescDosagem.GotFocus
        Call ComFocus(Me, txt_DescDosagem, "Descrição da Dosagem.", 1)
    End Sub
    Private Sub txt_DescDosagem_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_DescDosagem.LostFocus
        Call SemFocus(Me, txt_DescDosagem, 1)
    End Sub
    Private Sub txt_DescDosagem_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_DescDosagem.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Diagnostico_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Diagnostico.GotFocus
        Call ComFocus(Me, txt_Diagnostico, "Diagnóstico do Agrotóxico.", 1)
    End Sub
    Private Sub txt_Diagnostico_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Diagnostico.LostFocus
        Call SemFocus(Me, txt_Diagnostico, 1)
    End Sub
    Private Sub txt_Diagnostico_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Diagnostico.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Epoca_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Epoca.GotFocus
        Call ComFocus(Me, txt_Epoca, "Época para Tratar.", 1)
    End Sub
    Private Sub txt_Epoca_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Epoca.LostFocus
        Call SemFocus(Me, txt_Epoca, 1)
    End Sub
    Private Sub txt_Epoca_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Epoca.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Equipamento_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Equipamento.GotFocus
        Call ComFocus(Me, txt_Equipamento, "Equipamento a ser Utilizado.", 1)
    End Sub
    Private Sub txt_Equipamento_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Equipamento.LostFocus
        Call SemFocus(Me, txt_Equipamento, 1)
    End Sub
    Private Sub txt_Equipamento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Equipamento.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Fitoxidade_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Fitoxidade.GotFocus
        Call ComFocus(Me, txt_Fitoxidade, "Descrição da Fitoxidade.", 1)
    End Sub
    Private Sub txt_Fitoxidade_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Fitoxidade.LostFocus
        Call SemFocus(Me, txt_Fitoxidade, 1)
    End Sub
    Private Sub txt_Fitoxidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Fitoxidade.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Formulacao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Formulacao.GotFocus
        Call ComFocus(Me, txt_Formulacao, "Descrição da Formulação.", 1)
    End Sub
    Private Sub txt_Formulacao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Formulacao.LostFocus
        Call SemFocus(Me, txt_Formulacao, 1)
    End Sub
    Private Sub txt_Formulacao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Formulacao.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Ingredientes_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Ingredientes.GotFocus
        Call ComFocus(Me, txt_Ingredientes, "Composicação / Ingredientes.", 1)
    End Sub
    Private Sub txt_Ingredientes_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Ingredientes.LostFocus
        Call SemFocus(Me, txt_Ingredientes, 1)
    End Sub
    Private Sub txt_Ingredientes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Ingredientes.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_NrDosagem_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDosagem.GotFocus
        Call ComFocus(Me, txt_NrDosagem, "Quantidade da Dosagem.", 1)
    End Sub
    Private Sub txt_NrDosagem_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDosagem.LostFocus
        Call SemFocus(Me, txt_NrDosagem, 1)
    End Sub
    Private Sub txt_NrDosagem_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrDosagem.KeyPress
        ' Same NumerosD filter as txt_Area; these two boxes are also the only ones that run
        ' Formata_Campos on Validating.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    ''' <summary>
    ''' Validating fires when focus leaves, before LostFocus, so Formata_Campos runs before
    ''' SemFocus. e.Cancel is never set, so the formatting never holds focus in the box.
    ''' </summary>
    Private Sub txt_NrDosagem_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrDosagem.Validating
        Try
            Call Formata_Campos()
        Catch ex As Exception
            Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub txt_NrONU_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrONU.GotFocus
        Call ComFocus(Me, txt_NrONU, "Código da ONU.", 1)
    End Sub
    Private Sub txt_NrONU_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrONU.LostFocus
        Call SemFocus(Me, txt_NrONU, 1)
    End Sub
    Private Sub txt_NrONU_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrONU.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_NrRisco_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrRisco.GotFocus
        Call ComFocus(Me, txt_NrRisco, "Código de Risco.", 1)
    End Sub
    Private Sub txt_NrRisco_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrRisco.LostFocus
        Call SemFocus(Me, txt_NrRisco, 1)
    End Sub
    Private Sub txt_NrRisco_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrRisco.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_PrincipioAtivo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrincipioAtivo.GotFocus
        Call ComFocus(Me, txt_PrincipioAtivo, "Descrição do Principio Ativo.", 1)
    End Sub
    Private Sub txt_PrincipioAtivo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrincipioAtivo.LostFocus
        Call SemFocus(Me, txt_PrincipioAtivo, 1)
    End Sub
    Private Sub txt_PrincipioAtivo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrincipioAtivo.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_RegMinisterio_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_RegMinisterio.GotFocus
        Call ComFocus(Me, txt_RegMinisterio, "Registro do Ministério da Agricultura.", 1)
    End Sub
    Private Sub txt_RegMinisterio_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_RegMinisterio.LostFocus
        Call SemFocus(Me, txt_RegMinisterio, 1)
    End Sub
    Private Sub txt_RegMinisterio_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_RegMinisterio.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_SubClassificacao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_SubClassificacao.GotFocus
        Call ComFocus(Me, txt_SubClassificacao, "Descrição da SubClassificação.", 1)
    End Sub
    Private Sub txt_SubClassificacao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_SubClassificacao.LostFocus
        Call SemFocus(Me, txt_SubClassificacao, 1)
    End Sub
    Private Sub txt_SubClassificacao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_SubClassificacao.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Orientacoes_Manejo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Orientacoes_Manejo.GotFocus
        Call ComFocus(Me, txt_Orientacoes_Manejo, "Orientações quanto ao Manejo Integrado de pragas e de resistência.", 1)
    End Sub
    Private Sub txt_Orientacoes_Manejo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Orientacoes_Manejo.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Orientacoes_Manejo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Orientacoes_Manejo.LostFocus
        Call SemFocus(Me, txt_Orientacoes_Manejo, 1)
    End Sub
    ''' <summary>
    ''' A product code that is not numeric is treated as an unsaved record, so Gravar runs first
    ''' without asking. For a record with a numeric code that is being edited under X_ALTERAR
    ''' permission, a Yes/No prompt decides instead. Answering No still opens the details.
    ''' </summary>
    Private Sub btn_Detalhamento_Culturas_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Detalhamento_Culturas.Click
        Try
            If IsNumeric(ed_Produto.Text) = False Then
                Call Gravar(0)
                ' Checked again after Gravar: if the save did not leave a numeric code in
                ' ed_Produto, the detail form does not open and Localizar is not called.
                If IsNumeric(ed_Produto.Text) = False Then Exit Sub
            Else
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then Call Gravar(0)
                    End If
                End If
            End If
            ' Opens the crop detail form through Centra_Detalhamento. Then this product's code
            ' goes into Codigo_Pesquisado just before Localizar is called, so the reload targets
            ' this product even if a search changed the shared code meanwhile.
            Call Centra_Detalhamento(frm_Materiais_Agrotoxicos_Cultura, 0)
            Codigo_Pesquisado = ed_Produto.Text
            Call Localizar()
        Catch ex As Exception
            Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        ' History opens only for a record with a numeric ed_CodMaterial, and frm_Nome is set to
        ' this form's name before the log search is shown.
        If IsNumeric(ed_CodMaterial.Text) = True Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub
    Private Sub txt_CodCultura_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CodCultura.GotFocus
        Call ComFocus(Me, txt_CodCultura, "Código da Cultura.", 1)
    End Sub
    Private Sub txt_CodCultura_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CodCultura.LostFocus
        Call SemFocus(Me, txt_CodCultura, 1)
    End Sub
    Private Sub txt_CodCultura_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CodCultura.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Calda_Agua_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Calda_Agua.GotFocus
        Call ComFocus(Me, txt_Calda_Agua, "Calda/Água Diluir.", 1)
    End Sub
    Private Sub txt_Calda_Agua_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Calda_Agua.LostFocus
        Call SemFocus(Me, txt_Calda_Agua, 1)
    End Sub
    Private Sub txt_Calda_Agua_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Calda_Agua.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub btn_Cd_Cultura_Click(sender As System.Object, e As System.EventArgs) Handles btn_Cd_Cultura.Click
        ' The "_Cultura" suffix makes frm_Nome differ from the plain form name set by the history
        ' and modality searches, so code that reads frm_Nome can tell a crop search apart. The
        ' search opens on frm_PesqPadrao with "frm_Faturamento_Cultura" as its second argument.
        frm_Nome = Me.Name + "_Cultura"
        Call Centra_Pesquisa(frm_PesqPadrao, "frm_Faturamento_Cultura", False, False)
    End Sub
    ''' <summary>
    ''' One handler serves the four code boxes through its Handles list, so the box is sender, not a
    ''' named field; these boxes accept keys through Numeros.
    ''' </summary>
    Private Sub OnTxtCodigosKeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCodigoDosagem.KeyPress, txtCodigoCultura.KeyPress, txtCodigoDiagnostico.KeyPress, txtCodigoAreaTratar.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub OnTxtCodigosGotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCodigoDosagem.GotFocus, txtCodigoCultura.GotFocus, txtCodigoDiagnostico.GotFocus, txtCodigoAreaTratar.GotFocus
        ' The code boxes pass an empty hint, unlike the named fields, but keep the same
        ' ComFocus/SemFocus pairing with 1.
        Call ComFocus(Me, sender, "", 1)
    End Sub
    Private Sub OnTxtCodigosLostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCodigoDosagem.LostFocus, txtCodigoCultura.LostFocus, txtCodigoDiagnostico.LostFocus, txtCodigoAreaTratar.LostFocus
        Call SemFocus(Me, sender, 1)
    End Sub
    Private Sub txt_Area_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Area.Validating
        Try
            Call Formata_Campos()
        Catch ex As Exception
            Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub
    Private Sub btnModalidadeAplicacao_Click(sender As Object, e As EventArgs) Handles btnModalidadeAplicacao.Click
        ' The flag is cleared first, so a True left by an earlier search cannot trigger the
        ' lookup. The dialog is modal, so the flag and Codigo_Pesquisado are read only after it
        ' closes. The lookup passes the chosen code, lbDescricaoModalidadeAplicacao,
        ' txtModalidade, and the DS_MODALIDADE and CD_ID columns of TBL_MODALIDADE_APLICACAO. Its
        ' eighth argument is True here, while the Validating handler passes False.
        SelecionouRegistroPesquisa = False
        ChamarFormularioPesquisa(False)
        If SelecionouRegistroPesquisa Then BuscaNomePesquisaSecundaria(CStr(Codigo_Pesquisado), "TBL_MODALIDADE_APLICACAO", lbDescricaoModalidadeAplicacao, txtModalidade, "DS_MODALIDADE", "CD_ID", "", True, False)
    End Sub

    ''' <summary>
    ''' Builds a search over TBL_MODALIDADE_APLICACAO and shows it modally through
    ''' frmPesquisaPadraoPraticagem. The button caller discards the return value and reads
    ''' Codigo_Pesquisado and SelecionouRegistroPesquisa after this method returns.
    ''' </summary>
    Public Function ChamarFormularioPesquisa(Optional filtrarInativos As Boolean = False)
        frm_Nome = Me.Name
        ' Reset to 0 so a code left by an earlier search is not taken as this search's choice.
        Codigo_Pesquisado = 0

        Dim resultado As Object

        Dim sql As New StringBuilder
        sql.AppendLine("SELECT CD_ID")
        sql.AppendLine("	 , DS_MODALIDADE")
        sql.AppendLine("	 , DS_INSTRUCAO")
        sql.AppendLine("	 , DS_OBSERVACOES")
        ' X_ATIVO is shown as SIM for 1 and NÃO for 0. Any other value, NULL included, matches no
        ' WHEN, and with no ELSE it comes out NULL.
        sql.AppendLine("	 , CASE X_ATIVO")
        sql.AppendLine("		WHEN 1 THEN 'SIM'")
        sql.AppendLine("		WHEN 0 THEN 'NÃO'")
        sql.AppendLine("	   END AS X_ATIVO")
        sql.AppendLine("FROM TBL_MODALIDADE_APLICACAO")


        Dim parametros = New ParametrosPesquisa
        parametros.tituloFormulario = "Pesquisa de Modalidade de Aplicação"
        ' Grid columns in order: code 80 wide, modality 200, instruction and observations 300
        ' each, active flag 50.
        parametros.AdicionarColunaGrid("Código", "CD_ID", False, 80, True, False, DataGridViewContentAlignment.NotSet)
        parametros.AdicionarColunaGrid("Modalidade", "DS_MODALIDADE", True, 200, True, True, DataGridViewContentAlignment.NotSet)
        parametros.AdicionarColunaGrid("Instrução", "DS_INSTRUCAO", False, 300, True, False, DataGridViewContentAlignment.NotSet)
        parametros.AdicionarColunaGrid("Observações", "DS_OBSERVACOES", False, 300, False, False, DataGridViewContentAlignment.NotSet)
        parametros.AdicionarColunaGrid("Ativo", "X_ATIVO", True, 50, False, False, DataGridViewContentAlignment.NotSet)
        parametros.tabelaPesquisa = "TBL_MODALIDADE_APLICACAO"
        parametros.sqlPesquisa = sql.ToString

        ' True gives an empty filter, so inactive rows are listed too. The default False keeps
        ' only rows where X_ATIVO = 1: ChamarFormularioPesquisa(False), as the button calls it,
        ' yields "X_ATIVO = 1", and ChamarFormularioPesquisa(True) yields "".
        parametros.filtroSqlPesquisa = If(filtrarInativos, "", "X_ATIVO = 1")

        Dim form As New frmPesquisaPadraoPraticagem(parametros, 0)

        sql = Nothing

        ' ShowDialog blocks until the search closes, which lets btnModalidadeAplicacao_Click check
        ' the selection right after this call.
        form.ShowDialog()

        Return resultado
    End Function

    ''' <summary>
    ''' A typed code is checked on leaving the box, through the same lookup as the button, with the
    ''' typed text as the code and False as the eighth argument. An empty box clears the description
    ''' and passes an empty message to Provider_Erro for txtModalidade. e.Cancel is never set, so
    ''' focus always leaves.
    ''' </summary>
    Private Sub txt_Mod_Aplicacao_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtModalidade.Validating
        If txtModalidade.Text <> "" Then
            BuscaNomePesquisaSecundaria(txtModalidade.Text, "TBL_MODALIDADE_APLICACAO", lbDescricaoModalidadeAplicacao, txtModalidade, "DS_MODALIDADE", "CD_ID", "", False, False)
        Else
            lbDescricaoModalidadeAplicacao.Text = ""
            Provider_Erro(frm_Principal.ErrorProvider, txtModalidade, "", ErrorIconAlignment.MiddleLeft)
        End If
    End Sub
    ''' <summary>
    ''' Pressing the key held in Cd_Campo_Pesq inside txtModalidade calls the button handler
    ''' directly, passing the KeyEventArgs as its EventArgs, so the key and the click run the same
    ''' search and lookup.
    ''' </summary>
    Private Sub txtModalidade_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtModalidade.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btnModalidadeAplicacao_Click(sender, e)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message + ControlChars.NewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
