' Event handlers for a form that records PEFIN occurrences. Focus handlers pass each field's
' prompt text to ComFocus and hand the control to SemFocus on leave. KeyPress handlers replace
' typed characters through Funcoes helpers, and Validating handlers check required fields, dates
' and codes before focus moves on. Branch and record codes are looked up through ADODB recordsets
' opened by Abrir_RecordSet on the shared CnBanco connection, filtered by Codigo_Empresa (and by
' Codigo_Filial for records); a found record sets Codigo_Pesquisado and calls Localizar, while an
' unknown one resets through Novo(0). Saving goes through Gravar(0), reached from the Enter key in
' txt_ocorrencias and txt_ScoreCalculado and from the close prompt.
Partial Public Class frm_Financeiro_PEFIN_Ocorrencias
   Inherits System.Windows.Forms.Form

   Private Sub txt_Filial_GotFocus(sender As Object, e As EventArgs) Handles txt_Filial.GotFocus
      ' The branch field is the only one in this form that passes 1 as the last ComFocus argument;
      ' the other fields pass 0.
      Call ComFocus(Me, Me.txt_Filial, "Código da Filial.", 1)
   End Sub
   Private Sub txt_Filial_LostFocus(sender As Object, e As EventArgs) Handles txt_Filial.LostFocus
      Call SemFocus(Me, Me.txt_Filial, 1) ' Formata o Text do Objeto 
   End Sub
   Private Sub txt_Filial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Filial.KeyPress
      ' The character code goes through Funcoes.Numeros, and the code it returns replaces the
      ' typed key before the character reaches the box.
      e.KeyChar = Convert.ToChar(Funcoes.Numeros(AscW(e.KeyChar))) ' Aceita Apenas Números
   End Sub
   Private Sub txt_Filial_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Filial.KeyDown
      Try
         ' The key held in Variaveis.Cd_Campo_Pesq opens the branch search exactly as a click on
         ' btn_Filial does.
         If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
            Call btn_Filial_Click(sender, e)
         End If
      Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub
   Private Sub txt_Filial_Validating(sender As Object, e As ComponentModel.CancelEventArgs) Handles txt_Filial.Validating
      Try
         ' An empty code only shows the error icon and leaves e.Cancel unset, so focus can still
         ' move; the icon stays on the ErrorProvider that the close handler checks.
         If Me.txt_Filial.Text = "" Then
            Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Exit Sub
         ElseIf Me.txt_Filial.Text = txt_DescCampo Then ' Executa Pesquisa
            Exit Sub
         ElseIf IsNumeric(Me.txt_Filial.Text) = True Then
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
            ' Atualiza Formulário
            Application.DoEvents()
            Dim TbFiliais As New ADODB.Recordset
            With TbFiliais
            .ActiveConnection = CnBanco
            ' 3 is ADO's client-side cursor, which gives a real RecordCount for the zero test
            ' below.
            .CursorLocation = 3
            End With
            ' The filter also uses the current company, so a branch code is matched only within
            ' Codigo_Empresa. For example, text "2" with company 1 gives "... WHERE CD_FILIAL = 2
            ' AND CD_EMPRESA = 1".
            Dim sSQL As String = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & Me.txt_Filial.Text & " AND CD_EMPRESA = " & Codigo_Empresa
         Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbFiliais, sSQL)
         sSQL = String.Empty
         ' With no row found, the error icon is set and e.Cancel keeps focus in the field;
         ' lbl_Filial keeps whatever text it had before.
         If TbFiliais.RecordCount = 0 Then
            Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)
            e.Cancel = True
         Else
            ' The first row's description fills the label, and passing an empty message clears the
            ' error icon.
            Me.lbl_Filial.Text = TbFiliais("DS_FILIAL").Value
            Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Filial, "", ErrorIconAlignment.MiddleLeft)
         End If
         TbFiliais.Close()
         TbFiliais = Nothing
         Else
         Me.lbl_Filial.Text = ""
            Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
         End If
      Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub
   Private Sub txt_Documento_GotFocus(sender As Object, e As EventArgs) Handles txt_NroContrato.GotFocus
      ' This handler is bound through its Handles clause to txt_NroContrato even though its name
      ' says Documento.
      Call ComFocus(Me, Me.txt_NroContrato, "Número do Contrato.", 0)
   End Sub
   Private Sub txt_NroContrato_LostFocus(sender As Object, e As EventArgs) Handles txt_NroContrato.LostFocus
      Call SemFocus(Me, Me.txt_NroContrato, 1) ' Formata o Text do Objeto 
   End Sub

   Private Sub txt_DtOcorrencia_GotFocus(sender As Object, e As EventArgs) Handles txt_DtOcorrencia.GotFocus
      Call ComFocus(Me, Me.txt_DtOcorrencia, "Data de Ocorrência.", 0)
   End Sub
   Private Sub txt_DtOcorrencia_LostFocus(sender As Object, e As EventArgs) Handles txt_DtOcorrencia.LostFocus
      Call SemFocus(Me, Me.txt_DtOcorrencia, 1) ' Formata o Text do Objeto 
   End Sub
   Private Sub txt_DtOcorrencia_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtOcorrencia.KeyPress
      e.KeyChar = Convert.ToChar(Funcoes.Numeros(AscW(e.KeyChar))) ' Aceita Apenas Números
   End Sub
   ''' <summary>
   ''' Despite its name, this handler validates txt_DtOcorrencia, which its Handles clause binds it
   ''' to.
   ''' </summary>
   Private Sub txt_DtLancamento_Validating(sender As Object, e As ComponentModel.CancelEventArgs) Handles txt_DtOcorrencia.Validating
      Try
         ' A blank occurrence date is allowed; only non-blank text goes through Format_Data, and a
         ' False result cancels so the user stays in the field.
         If Trim(Me.txt_DtOcorrencia.Text) <> "" Then
            If Funcoes.Format_Data(Me.txt_DtOcorrencia, Me.txt_DtOcorrencia.Text) = False Then
               e.Cancel = True
            End If
         End If
      Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   ''' <summary>
   ''' These handlers are named for an issue date but are bound to txt_DtCompromisso; the prompt
   ''' text also refers to the issue date.
   ''' </summary>
   Private Sub txt_DtEmissao_GotFocus(sender As Object, e As EventArgs) Handles txt_DtCompromisso.GotFocus
      Call ComFocus(Me, Me.txt_DtCompromisso, "Data de Emissão.", 0)
   End Sub
   Private Sub txt_DtEmissao_LostFocus(sender As Object, e As EventArgs) Handles txt_DtCompromisso.LostFocus
      Call SemFocus(Me, Me.txt_DtCompromisso, 1) ' Formata o Text do Objeto 
   End Sub
   Private Sub txt_DtEmissao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtCompromisso.KeyPress
      e.KeyChar = Convert.ToChar(Funcoes.Numeros(AscW(e.KeyChar))) ' Aceita Apenas Números
   End Sub
   Private Sub txt_DtEmissao_Validating(sender As Object, e As ComponentModel.CancelEventArgs) Handles txt_DtCompromisso.Validating
      Try
         ' An empty date sets the error icon without cancelling. Whitespace-only text is not "",
         ' yet trims to "", so it passes both tests and gets neither an error nor a format check.
         If Me.txt_DtCompromisso.Text = "" Then
            Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_DtCompromisso, "A Data de Emissão é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Exit Sub
         ElseIf Trim(Me.txt_DtCompromisso.Text) <> "" Then
            If Funcoes.Format_Data(Me.txt_DtCompromisso, Me.txt_DtCompromisso.Text) = False Then
               e.Cancel = True
            End If
         End If
      Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub
   Private Sub btn_Filial_Click(sender As Object, e As EventArgs) Handles btn_Filial.Click
      Try
         ' PESQUISA NO BD
         frm_Nome = Me.Name
         Call Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)
      Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub
   Private Sub txt_NroContrato_Validating(sender As Object, e As ComponentModel.CancelEventArgs) Handles txt_NroContrato.Validating
      Try
         ' Unlike the branch field, a blank contract number gets no error; only non-blank text
         ' clears the icon and runs Verif_Duplicidade.
         If Me.txt_NroContrato.Text = txt_DescCampo Then ' Executa Pesquisa
            Exit Sub
         ElseIf Trim(Me.txt_NroContrato.Text) <> "" Then
            Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_NroContrato, "", ErrorIconAlignment.MiddleLeft)
            Call Verif_Duplicidade()
         End If
      Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub
   Private Sub frm_Financeiro_PEFIN_Ocorrencias_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
      Try
         ' The unsaved-record prompt appears only with the X_Alterar permission and while
         ' btn_Editar is disabled.
         If Me.TbPermissoes("X_Alterar").Value = True Then
            If Me.btn_Editar.Enabled = False Then
               ' Cancel, Yes and No are handled below; any other button result skips straight to
               ' the ErrorProvider check.
               Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                  Case Is = MsgBoxResult.Cancel
                     e.Cancel = True
                     ' Exiting here keeps e.Cancel True; the assignment further down would
                     ' otherwise overwrite it.
                     Exit Sub
                  Case Is = MsgBoxResult.Yes
                     Call Gravar(0)
                  Case Is = MsgBoxResult.No
                     frm_Principal.ErrorProvider.Clear()
                     ' The form is disposed here only when its MDI parent is closing.
                     If e.CloseReason = CloseReason.MdiFormClosing Then
                        Me.Dispose()
                     End If
               End Select
            End If
            ' This runs after Yes or No and also when no prompt was shown, so remaining error
            ' icons can still block the close.
            e.Cancel = Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
         End If
      Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub
   Private Sub txt_VlTotalAssumido_GotFocus(sender As Object, e As EventArgs) Handles txt_VlTotalAssumido.GotFocus
      Call ComFocus(Me, Me.txt_VlTotalAssumido, "Valor do Título Assumido.", 0)
   End Sub
   Private Sub txt_VlTotalAssumido_LostFocus(sender As Object, e As EventArgs) Handles txt_VlTotalAssumido.LostFocus
      Call SemFocus(Me, Me.txt_VlTotalAssumido, 1) ' Formata o Text do Objeto 
   End Sub
   Private Sub txt_VlTotalAssumido_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_VlTotalAssumido.Validating
      Try
         ' Formata_Campos runs before the test, so the comparison sees formatted text. Text > 0
         ' relies on VB converting the string to a number: a non-numeric value throws into
         ' Trata_Erros, and a zero or negative value leaves any existing error icon in place.
         Call Me.Formata_Campos()
         If Me.txt_VlTotalAssumido.Text > 0 Then
            Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_VlTotalAssumido, "", ErrorIconAlignment.MiddleLeft)
         End If
      Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub
   Private Sub txt_Vl_Ocorrencia_GotFocus(sender As Object, e As EventArgs) Handles txt_Vl_Ocorrencia.GotFocus
      Call ComFocus(Me, Me.txt_Vl_Ocorrencia, "Valor da Ocorrência.", 0)
   End Sub
   Private Sub txt_Vl_Ocorrencia_LostFocus(sender As Object, e As EventArgs) Handles txt_Vl_Ocorrencia.LostFocus
      Call SemFocus(Me, Me.txt_Vl_Ocorrencia, 1) ' Formata o Text do Objeto 
   End Sub
   Private Sub txt_Vl_Ocorrencia_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Vl_Ocorrencia.Validating
      Try
         ' Text equal to txt_DescCampo skips formatting; any other text, even empty, goes through
         ' Formata_Campos.
         If Me.txt_Vl_Ocorrencia.Text = txt_DescCampo Then ' Executa Pesquisa
            Exit Sub
         Else
            Call Me.Formata_Campos()
         End If
      Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   Private Sub txt_ocorrencias_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_ocorrencias.KeyDown
      Try
         If e.KeyCode = Keys.Enter Then
            ' Suppressing the key keeps the Enter out of the text box, so only the save logic
            ' below reacts to it.
            e.SuppressKeyPress = True
            ' A non-numeric lbl_Cod marks a record not yet saved, so Gravar(0) is called. If
            ' lbl_Cod is still not numeric afterwards (for example it stays ""), the method
            ' returns and focus does not move.
            If Not IsNumeric(Me.lbl_Cod.Text) Then
               Call Gravar(0)
               If Not IsNumeric(Me.lbl_Cod.Text) Then
                  Exit Sub
               End If
            ElseIf Me.TbPermissoes("X_ALTERAR").Value = True Then
               If Me.btn_Editar.Enabled = False Then
                  If (MsgBox("Salvar Registro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title)) = vbYes Then
                     Call Gravar(0)
                  End If
               End If
            End If
            ' Within the Enter branch this test is always true, so a Tab is sent to move focus to
            ' the next control.
            If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Space Then
               System.Windows.Forms.SendKeys.Send("{TAB }")
            End If
         End If
      Catch ex As Exception
         Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   Private Sub txt_ocorrencias_GotFocus(sender As Object, e As EventArgs) Handles txt_ocorrencias.GotFocus
      Call ComFocus(Me, Me.txt_ocorrencias, "Ocorrências de Retorno Serasa-PEFIN.", 0)
   End Sub

   Private Sub txt_ocorrencias_LostFocus(sender As Object, e As EventArgs) Handles txt_ocorrencias.LostFocus
      Call SemFocus(Me, Me.txt_ocorrencias, 1) ' Formata o Text do Objeto 
   End Sub
   Private Sub txt_ScoreCalculado_GotFocus(sender As Object, e As EventArgs) Handles txt_ScoreCalculado.GotFocus
      Call ComFocus(Me, Me.txt_ScoreCalculado, "Informações do SCORE Calculado.", 0)
   End Sub
   Private Sub txt_ScoreCalculado_LostFocus(sender As Object, e As EventArgs) Handles txt_ScoreCalculado.LostFocus
      Call SemFocus(Me, Me.txt_ScoreCalculado, 1) ' Formata o Text do Objeto 
   End Sub
   Private Sub txt_ScoreCalculado_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_ScoreCalculado.KeyPress
      ' Funcoes.Letras receives the character itself with False as its second argument, unlike the
      ' numeric fields, which pass a character code.
      e.KeyChar = Funcoes.Letras(e.KeyChar, False) ' Aceita Apenas Letras
   End Sub
   Private Sub txt_Codigo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Codigo.KeyPress
      e.KeyChar = Convert.ToChar(Funcoes.Numeros(AscW(e.KeyChar))) ' Aceita Apenas Números
   End Sub
   Private Sub txt_Codigo_LostFocus(sender As Object, e As EventArgs) Handles txt_Codigo.LostFocus
      Call SemFocus(Me, Me.txt_Codigo, 1) ' Formata o Text do Objeto 
   End Sub

   Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
      ' Change history opens only when txt_Codigo holds a number, which is the code the history
      ' search works from.
      If IsNumeric(Me.txt_Codigo.Text) Then
         frm_Nome = Me.Name
         Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
      End If
   End Sub
   Private Sub btn_Copiar_Click(sender As Object, e As EventArgs) Handles btn_Copiar.Click
      Call Copiar_Registro()
   End Sub
   Private Sub txt_DtTerminoContrato_GotFocus(sender As Object, e As EventArgs) Handles txt_DtTerminoContrato.GotFocus
      Call ComFocus(Me, Me.txt_DtTerminoContrato, "Data de Término do Contrato.", 0)
   End Sub
   Private Sub txt_DtTerminoContrato_LostFocus(sender As Object, e As EventArgs) Handles txt_DtTerminoContrato.LostFocus
      Call SemFocus(Me, Me.txt_DtTerminoContrato, 1) ' Formata o Text do Objeto 
   End Sub
   Private Sub txt_DtTerminoContrato_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtTerminoContrato.KeyPress
      e.KeyChar = Convert.ToChar(Funcoes.Numeros(AscW(e.KeyChar))) ' Aceita Apenas Números
   End Sub
   Private Sub txt_DtTerminoContrato_Validating(sender As Object, e As ComponentModel.CancelEventArgs) Handles txt_DtTerminoContrato.Validating
      Try
         If Trim(Me.txt_DtTerminoContrato.Text) <> "" Then
            If Funcoes.Format_Data(Me.txt_DtTerminoContrato, Me.txt_DtTerminoContrato.Text) = False Then
               e.Cancel = True
            End If
         End If
      Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub


   Private Sub txt_Codigo_Validating(sender As Object, e As ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating
      Try
         ' Numeric text is searched within both the current company and the current branch. Empty
         ' or other non-numeric text skips the search and only resets the status text below.
         If Me.txt_Codigo.Text = txt_DescCampo Then
            Exit Sub
         ElseIf IsNumeric(Me.txt_Codigo.Text) = True Then ' Somente será executado se o Conteúdo do campo for Numérico
            Dim tbPesquisa As New ADODB.Recordset
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
            ' Atualiza Formulário
            Application.DoEvents()
            With tbPesquisa
            .ActiveConnection = CnBanco
         .CursorLocation = 3
         End With
            Dim sSQL As String
         sSQL = "SELECT CD_PEFIN FROM DBO.TBL_FINANCEIRO_PEFIN_OCORRENCIAS " &
                "WHERE (CD_PEFIN = " & Me.txt_Codigo.Text & ") " &
                "AND (CD_EMPRESA = " & Codigo_Empresa & ") " &
                "AND (CD_FILIAL = " & Codigo_Filial & ")"
         Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, tbPesquisa, sSQL)
         sSQL = String.Empty
         ' A match stores the found code in Codigo_Pesquisado before Localizar runs. With no
         ' match, the user is warned, focus returns to the box if it is enabled, the box is
         ' cleared and Novo(0) starts a blank record.
         If tbPesquisa.RecordCount > 0 Then
            ' Atribui Valor do Campo a Variável Pesquisa para Conferência Posterior
            Codigo_Pesquisado = tbPesquisa("CD_PEFIN").Value
                  ' Chama Rotina para Localizar Registro
                  Call Localizar()
         Else
            ' Destrava Cadastro
            MsgBox("Nenhum Registro Localizado!" & vbNewLine & "O Código Digitado é Utilizado Apenas para Pesquisa.", vbExclamation, My.Application.Info.Title)
            If Me.txt_Codigo.Enabled = True Then
               Me.txt_Codigo.Focus()
            End If
            Me.txt_Codigo.Text = ""
            Call Novo(0)
         End If
         tbPesquisa.Close()
         tbPesquisa = Nothing
         End If
         ' This is reached after the search and also for non-numeric text, but not for text equal
         ' to txt_DescCampo, which exits earlier.
         frm_Principal.st_Status.Text = "Pronto."
      Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub
   Private Sub txt_ScoreCalculado_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_ScoreCalculado.KeyDown
      If e.KeyCode = Keys.Enter Then
      ' The confirmation defaults to No. Unlike txt_ocorrencias, this path checks neither
      ' permissions nor btn_Editar before calling Gravar(0).
      If (MsgBox("Confirma Salvar Ocorrência?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title)) = vbYes Then
         Call Gravar(0)
            End If
      End If
   End Sub

   Private Sub cmb_Operacao_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Operacao.SelectedIndexChanged
      ' Only index 2 enables the motivo-baixa box and its button; every other index, including -1
      ' when nothing is selected, disables both.
      If Me.cmb_Operacao.SelectedIndex = 2 Then
         Me.txt_MotivoBaixa.Enabled = True
         Me.btn_MotivoBaixa.Enabled = True
      Else
         Me.txt_MotivoBaixa.Enabled = False
         Me.btn_MotivoBaixa.Enabled = False
      End If
   End Sub
End Class
