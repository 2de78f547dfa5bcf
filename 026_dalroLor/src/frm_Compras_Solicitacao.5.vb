' Handles the user events of the purchase request window, from toolbar buttons and field lookups
' to saving, closing and opening the item details. Load binds the TbSolicitacao and
' TbSolicitacao_Total recordsets to the shared connection with client-side cursors, then starts a
' blank record through Novo(0) before Shown or any lookup runs. Handlers share module state:
' frm_Nome is set before Centra_Pesquisa opens a search form, and Codigo_Pesquisado carries the
' request number that Localizar loads. An unsaved edit is detected by btn_Editar being disabled,
' and that check runs only when TbPermissoes grants X_Alterar.
Partial Public Class frm_Compras_Solicitacao
   Inherits System.Windows.Forms.Form

   ''' <summary>
   ''' The button does not call help directly. It sends the key that Funcoes.Busca_Descricao_Tecla
   ''' names for Cd_Ajuda, wrapped in braces as SendKeys expects, so the form reacts as if that key
   ''' had been pressed.
   ''' </summary>
   Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
      Try
         SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Cd_Ajuda) & "}")
      Catch ex As Exception
         Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
      End Try
   End Sub

   ''' <summary>
   ''' Same SendKeys approach as the help button, using the key configured for Cd_InfoTab.
   ''' </summary>
   Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
      Try
         SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Cd_InfoTab) & "}")
      Catch ex As Exception
         Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   ''' <summary>
   ''' Exit also goes through the key configured for Cd_Sair, so closing follows the keyboard path
   ''' and still reaches the FormClosing checks.
   ''' </summary>
   Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
      Try
         SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Cd_Sair) & "}")
      Catch ex As Exception
         Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   ''' <summary>
   ''' Runs after Load has already built a blank record. Only the two callers listed here preload a
   ''' request, and only when they left a positive Codigo_Pesquisado. A zero code keeps the blank
   ''' record.
   ''' </summary>
   Private Sub frm_Compras_Solicitacao_Shown(sender As Object, e As EventArgs) Handles Me.Shown
      Try
         Select Case frm_Nome
            Case "CHAMOU_CADASTRO", "frm_PesqOrdem_Producao_Consumo_Itens_Sem_Estoque"
               If Codigo_Pesquisado > 0 Then
                  Localizar()
               End If
         End Select
      Catch ex As Exception
         Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   ''' <summary>
   ''' The order matters: permissions, menu hints, images and form settings are applied first, then
   ''' the recordsets get their connection, and only then is a blank record started.
   ''' </summary>
   Private Sub frm_Compras_Solicitacao_Load(sender As Object, e As EventArgs) Handles MyBase.Load
      Try
         Get_Permissao_Usuario(TbPermissoes, Me)
         Dicas_BarraMenu(Me, bar_Menu)
         Carrega_Imagens()
         Carrega_Configuracoes_Formulario(Me)
         Cria_TxtFoco(Me)
         ' A client-side cursor makes RecordCount available on the recordsets that other methods
         ' of this form read through TbSolicitacao.
         With TbSolicitacao
            .ActiveConnection = ConexaoBd.CnBanco
            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
         End With
         With TbSolicitacao_Total
            .ActiveConnection = ConexaoBd.CnBanco
            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
         End With
         ' The change flag is cleared before Novo(0), so the new record starts unmodified.
         X_Alterou_Valores = False

         ' If Novo throws, the Catch below skips the repository creation, and
         ' _notaCompraRepositorio stays unset.
         Novo(0)
         _notaCompraRepositorio = New Mivorio.Empresarial.Repositorio.Faturamentos.NotaCompra.NotaCompraRepositorio(Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia)

      Catch ex As Exception
         Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   Private Sub txt_Filial_GotFocus(sender As Object, e As EventArgs) Handles txt_Filial.GotFocus
      Call ComFocus(Me, txt_Filial, "Código da Filial.", 1)
   End Sub

   Private Sub txt_Filial_LostFocus(sender As Object, e As EventArgs) Handles txt_Filial.LostFocus
      Call SemFocus(Me, txt_Filial, 1)
   End Sub

   Private Sub txt_Filial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Filial.KeyPress
      ' The typed character's code goes through Numeros, and its result replaces the key. The same
      ' filter is used on ed_Status, txt_Codigo and txt_Obra.
      e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
   End Sub

   ''' <summary>
   ''' An empty or non-numeric value only shows an error icon and lets focus leave. A numeric code
   ''' that matches no branch also sets e.Cancel, which keeps focus in the field. Text equal to
   ''' txt_DescCampo skips validation.
   ''' </summary>
   Private Sub txt_Filial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Filial.Validating
      Try
         If txt_Filial.Text = "" Then
            Provider_Erro(frm_Principal.ErrorProvider, sender, "Código da Filial é Obrigatório.")
         ElseIf txt_Filial.Text = txt_DescCampo Then
            Exit Sub
         Else
            If IsNumeric(txt_Filial.Text) Then
               frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
               ' DoEvents lets the status bar repaint before the service call below blocks the UI
               ' thread.
               System.Windows.Forms.Application.DoEvents()

               ' The branch is looked up under the current Codigo_Empresa. For example, typing
               ' "12" queries branch 12 of that company, and its dsFilial fills lbl_Filial.
               Dim Filial = New Mivorio.Empresarial.Servico.Empresa(GetConnectionString()).BuscarEmpresaFilial(Of Mivorio.Empresarial.Dominio.Entidades.EmpresaFilial)(Codigo_Empresa, CInt(txt_Filial.Text))
               If Filial IsNot Nothing Then
                  lbl_Filial.Text = Filial.dsFilial
                  Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "")
               Else
                  Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Nenhum Registro com este Código")
                  e.Cancel = True
               End If
            Else
               ' The description is cleared so a stale branch name is not shown next to invalid
               ' input.
               lbl_Filial.Text = ""
               Provider_Erro(frm_Principal.ErrorProvider, sender, "Código da Filial é Obrigatório.")
            End If
         End If
      Catch ex As Exception
         Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
      End Try
   End Sub

   Private Sub btn_Filial_Click(sender As Object, e As EventArgs) Handles btn_Filial.Click
      Try
         ' frm_Nome is set to this form's name just before the search opens, so the search form
         ' can tell which caller it serves.
         frm_Nome = Me.Name
         Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)
      Catch ex As Exception
         Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   Private Sub frm_Compras_Solicitacao_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
      Try
         ' The unsaved-record prompt appears only for users with the X_Alterar permission. Others
         ' close without any check.
         If TbPermissoes.Fields("X_Alterar").Value = True Then
            If btn_Editar.Enabled = False Then
               ' Cancel is the default button, so pressing Enter by accident keeps the form open.
               Select Case MsgBox(Me.Text & " não salvo." + Chr(13) + "Salvar Registro?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                  ' Exit Sub here also skips the ErrorProvider check below.
                  Case MsgBoxResult.Cancel : e.Cancel = True : Exit Sub
                  Case MsgBoxResult.Yes : Call Gravar(0)
                  Case MsgBoxResult.No
                     frm_Principal.ErrorProvider.Clear()
                     ' Disposal is forced only when the MDI parent is closing. Otherwise the
                     ' normal close proceeds.
                     If (e.CloseReason = CloseReason.MdiFormClosing) Then MyBase.Dispose()
               End Select
            End If
            ' This overwrites e.Cancel after a Yes or No answer, so any error icon still left on
            ' the form blocks the close.
            e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
         End If
      Catch ex As Exception
         Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   Private Sub txt_Filial_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Filial.KeyDown
      Try
         ' The lookup key Cd_Campo_Pesq opens the same branch search as the button.
         If e.KeyCode = Cd_Campo_Pesq Then Call btn_Filial_Click(sender, e)
      Catch ex As Exception
         Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   Private Sub btn_Detalhamento_Itens_Click(sender As Object, e As EventArgs) Handles btn_Detalhamento_Itens.Click

      Try
         ' A locked record stops the action before anything is saved.
         If Set_Registro_Bloqueado(True, 1, TbSolicitacao, Me) Then Exit Sub

         ' A record without a numeric code has never been stored, so it is saved first. If lbl_Cod
         ' is still not numeric afterwards, the save did not produce a code and the item window
         ' must not open.
         If Not IsNumeric(lbl_Cod.Text) Then
            Gravar(0)
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
         Else
            ' For a stored record in edit mode (btn_Editar disabled), saving is offered, not
            ' forced, and only to users with X_ALTERAR.
            If TbPermissoes.Fields("X_ALTERAR").Value = True Then
               If btn_Editar.Enabled = False Then
                  If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                     Call Gravar(0)
                  End If
               End If
            End If
         End If

         Centra_Detalhamento(frm_Compras_Solicitacao_Itens, 0)
         ' By this point lbl_Cod is numeric because of the checks above. The request is reloaded
         ' by that code after the item details are shown, so the header reflects the stored data.
         Codigo_Pesquisado = CLng(lbl_Cod.Text)
         Call Localizar()

      Catch ex As Exception
         Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   Private Sub txt_Requisitante_GotFocus(sender As Object, e As EventArgs) Handles txt_Requisitante.GotFocus
      Call ComFocus(Me, txt_Requisitante, "Nome do Requisitante.", 0)
   End Sub

   Private Sub txt_Requisitante_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Requisitante.KeyPress
      ' Letras filters the key, and False is passed as its second argument.
      e.KeyChar = Letras(e.KeyChar, False)
   End Sub

   Private Sub txt_Requisitante_LostFocus(sender As Object, e As EventArgs) Handles txt_Requisitante.LostFocus
      Call SemFocus(Me, txt_Requisitante, 1)
   End Sub

   ''' <summary>
   ''' A blank name shows an error icon but does not cancel, so the user can move on. FormClosing
   ''' later refuses to close while the icon remains.
   ''' </summary>
   Private Sub txt_Requisitante_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Requisitante.Validating
      Try
         If txt_Requisitante.Text = txt_DescCampo Then
            Exit Sub
         Else
            If Trim(txt_Requisitante.Text) = "" Then
               Provider_Erro(frm_Principal.ErrorProvider, txt_Requisitante, "Nome do Requisitante é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
               Provider_Erro(frm_Principal.ErrorProvider, txt_Requisitante, "", ErrorIconAlignment.MiddleLeft)
            End If
         End If
      Catch ex As Exception
         Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   Private Sub txt_OBS_GotFocus(sender As Object, e As EventArgs) Handles txt_OBS.GotFocus
      Call ComFocus(Me, txt_OBS, "Observações Gerais.", 0)
   End Sub

   Private Sub txt_OBS_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_OBS.KeyDown
      Try
         ' SuppressKeyPress stops the KeyPress that would follow, so Enter does not insert a line
         ' break into the observations.
         If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True

            ' Same save-before-continue rules as the item detail button, except that the
            ' confirmation here defaults to No.
            If Not IsNumeric(lbl_Cod.Text) Then
               Gravar(0)
               If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            Else
               If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                  If btn_Editar.Enabled = False Then
                     If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                     End If
                  End If
               End If
            End If

            ' A Tab is sent so focus moves past the observations field once Enter is handled.
            If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Space Then SendKeys.Send("{TAB }")
            ' A disabled btn_Salvar is taken to mean the record is not in editing state, so the
            ' user is offered the item details directly.
            If btn_Salvar.Enabled = False Then
               If MsgBox("Deseja Informar os Itens?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                  Call btn_Detalhamento_Itens_Click(Me, e)
               End If
            End If
         End If
      Catch ex As Exception
         Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   Private Sub txt_OBS_LostFocus(sender As Object, e As EventArgs) Handles txt_OBS.LostFocus
      Call SemFocus(Me, txt_OBS, 1)
   End Sub

   Private Sub ed_Status_GotFocus(sender As Object, e As EventArgs) Handles ed_Status.GotFocus
      Call ComFocus(Me, ed_Status, "Código do Status.", 1)
   End Sub

   Private Sub ed_Status_LostFocus(sender As Object, e As EventArgs) Handles ed_Status.LostFocus
      Call SemFocus(Me, ed_Status, 1)
   End Sub

   Private Sub ed_Status_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ed_Status.KeyPress
      e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
   End Sub

   Private Sub ed_Status_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ed_Status.Validating
      Try
         ' Non-numeric input, including empty input, clears the description and any error. A
         ' status code is therefore optional here.
         If IsNumeric(ed_Status.Text) Then
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Status."
            System.Windows.Forms.Application.DoEvents()
            Dim T As New ADODB.Recordset
            With T
               .ActiveConnection = ConexaoBd.CnBanco
               .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With
            ' The status code is compared as a number, and the KeyPress filter limits which
            ' characters reach this text.
            Dim Str As String = "SELECT CD_STATUS, " & _
                                       "DS_STATUS " & _
                                "FROM DBO.TBL_STATUS " & _
                                "WHERE CD_STATUS = " & ed_Status.Text
            ' Str is emptied right after the recordset opens, because the command text is no
            ' longer needed.
            Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, T, Str) : Str = ""
            With T
               ' An unknown status only shows an error icon. Unlike the branch and work site
               ' fields, it does not set e.Cancel, so focus can leave.
               If .RecordCount = 0 Then
                  Provider_Erro(frm_Principal.ErrorProvider, ed_Status, "Nenhum Status com este Código", ErrorIconAlignment.MiddleLeft)
               Else
                  lbl_Status.Text = .Fields("DS_STATUS").Value
                  Provider_Erro(frm_Principal.ErrorProvider, ed_Status, "", ErrorIconAlignment.MiddleLeft)
               End If
               .Close()
            End With
            T = Nothing
         Else
            lbl_Status.Text = ""
            Provider_Erro(frm_Principal.ErrorProvider, ed_Status, "", ErrorIconAlignment.MiddleLeft)
         End If
      Catch ex As Exception
         Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   Private Sub txt_Codigo_GotFocus(sender As Object, e As EventArgs) Handles txt_Codigo.GotFocus
      Call ComFocus(Me, txt_Codigo, "Código para Pesquisar.", 0)
   End Sub

   Private Sub txt_Codigo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Codigo.KeyPress
      e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
   End Sub

   Private Sub txt_Codigo_LostFocus(sender As Object, e As EventArgs) Handles txt_Codigo.LostFocus
      Call SemFocus(Me, txt_Codigo, 1)
   End Sub
   ''' <summary>
   ''' The code field is search-only. A match loads that request, and a miss resets the form to a
   ''' new blank record.
   ''' </summary>
   Private Sub txt_Codigo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating
      Try

         If txt_Codigo.Text = txt_DescCampo Then
            Exit Sub
         ElseIf IsNumeric(txt_Codigo.Text) Then
            Dim T As New ADODB.Recordset
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
            System.Windows.Forms.Application.DoEvents()
            With T
               .ActiveConnection = ConexaoBd.CnBanco
               .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With
            ' The query is limited to the current company and branch. Any extra condition returned
            ' by Funcoes.ValidarConfiguracaoUsuarioComprasVisualizacaoLancamentosOutrosUsuarios is
            ' appended as {3}. For example, code 45 under company 1, branch 2 matches only that
            ' request, further narrowed by that condition.
            Dim Str As String = String.Format("SELECT CD_SOLICITACAO FROM DBO.TBL_COMPRAS_SOLICITACAO WHERE (CD_SOLICITACAO = {0}) AND (CD_EMPRESA = {1}) AND (CD_FILIAL = {2}) {3}", txt_Codigo.Text, Codigo_Empresa, Codigo_Filial, Funcoes.ValidarConfiguracaoUsuarioComprasVisualizacaoLancamentosOutrosUsuarios())

            Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, T, Str) : Str = ""
            With T
               If .RecordCount > 0 Then
                  ' The code is taken from the found row, not from the text box, before Localizar
                  ' loads it.
                  Codigo_Pesquisado = CLng(.Fields("CD_SOLICITACAO").Value)
                  Call Localizar()
               Else
                  MsgBox("Nenhum Registro Localizado!" + vbCrLf + "O Código Digitado é Utilizado Apenas para Pesquisa.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                  If txt_Codigo.Enabled = True Then txt_Codigo.Focus()
                  ' The text is cleared before Novo(0), so the field does not keep a code that
                  ' matched nothing.
                  txt_Codigo.Text = "" : Call Novo(0)
               End If
               .Close()
            End With
            T = Nothing
         End If
         ' The status text is reset even when the input was not numeric and no query ran.
         frm_Principal.st_Status.Text = "Pronto."
      Catch ex As Exception
         Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
      ' History is only available once the record has a stored numeric code.
      If IsNumeric(lbl_Cod.Text) Then
         frm_Nome = Me.Name
         Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
      End If
   End Sub

   Private Sub txt_Obra_GotFocus(sender As Object, e As EventArgs) Handles txt_Obra.GotFocus
      Call ComFocus(Me, txt_Obra, "Código do Obra.", 1)
   End Sub

   Private Sub txt_Obra_LostFocus(sender As Object, e As EventArgs) Handles txt_Obra.LostFocus
      Call SemFocus(Me, txt_Obra, 1)
   End Sub

   Private Sub txt_Obra_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Obra.KeyPress
      e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
   End Sub

   Private Sub txt_Obra_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Obra.KeyDown
      Try
         If e.KeyCode = Cd_Campo_Pesq Then Call btn_Obra_Click(sender, e)
      Catch ex As Exception
         Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   Private Sub txt_Obra_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Obra.Validating
      Try
         If txt_Obra.Text = txt_DescCampo Then
            Exit Sub
         ElseIf IsNumeric(txt_Obra.Text) Then
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Obra."
            System.Windows.Forms.Application.DoEvents()
            Dim Str As String
            Dim T As New ADODB.Recordset
            With T
               .ActiveConnection = ConexaoBd.CnBanco
               .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With
            ' The work site code is compared as a number, and its text is limited by the same
            ' KeyPress filter.
            Str = "SELECT DS_OBRA " & _
                  "FROM DBO.TBL_OBRAS " & _
                  "WHERE CD_OBRA = " & txt_Obra.Text
            ' Unlike the other lookups, this one opens the recordset itself. When Get_DeadLock
            ' returns True the open is retried; otherwise the loop stops.
            Do
               Try
                  T.Open(Str, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                  Exit Do
               Catch ex As Exception
                  If Not Get_DeadLock(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, ex.Message & vbCrLf & "Comando: " & Str) Then
                     Exit Do
                  End If
               End Try
            Loop
            Str = ""
            With T
               ' An unknown work site sets e.Cancel and keeps focus in the field until a valid or
               ' non-numeric code is entered.
               If .RecordCount = 0 Then
                  Provider_Erro(frm_Principal.ErrorProvider, txt_Obra, "Nenhum Regisro com este Código", ErrorIconAlignment.MiddleLeft)
                  e.Cancel = True
               Else
                  lbl_Obra.Text = .Fields("DS_OBRA").Value
                  Provider_Erro(frm_Principal.ErrorProvider, txt_Obra, "", ErrorIconAlignment.MiddleLeft)
               End If
               .Close()
            End With
            T = Nothing
         Else
            ' A non-numeric entry clears the description and the error, so the work site is
            ' optional.
            lbl_Obra.Text = ""
            Provider_Erro(frm_Principal.ErrorProvider, txt_Obra, "", ErrorIconAlignment.MiddleLeft)
         End If
      Catch ex As Exception
         Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   Private Sub btn_Obra_Click(sender As Object, e As EventArgs) Handles btn_Obra.Click
      Try
         ' The "_Obras" suffix tells the shared frm_PesqPadrao which lookup it is serving, since
         ' the same form also handles departments.
         frm_Nome = Me.Name & "_Obras"
         Centra_Pesquisa(frm_PesqPadrao, "frm_Obras", False, False)
      Catch ex As Exception
         Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   ''' <summary>
   ''' The finalize, cancel and quotation buttons only delegate to their routines, which hold their
   ''' own checks.
   ''' </summary>
   Private Sub btn_Finalizar_Click(sender As Object, e As EventArgs) Handles btn_Finalizar.Click
      Call Finaliza_Solicitacao()
   End Sub

   Private Sub btn_CancelaOP_Click(sender As Object, e As EventArgs) Handles btn_CancelaOP.Click
      Call Cancela_Solicitacao()
   End Sub

   Private Sub btn_Gerar_Cotacao_Click(sender As Object, e As EventArgs) Handles btn_Gerar_Cotacao.Click
      Call Gerar_Cotacao()
   End Sub

   Private Sub btn_Departamento_Click(sender As Object, e As EventArgs) Handles btn_Departamento.Click
      Try
         ' The "_Departamentos" suffix gives frm_PesqPadrao the department lookup context, the
         ' same way the work site button does.
         frm_Nome = Me.Name & "_Departamentos"
         Centra_Pesquisa(frm_PesqPadrao, "frm_Departamentos", False, False)
      Catch ex As Exception
         Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

End Class
