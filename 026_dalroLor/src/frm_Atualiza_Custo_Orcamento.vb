' Lets the user type a cost value for a counter-quote item and writes it to TBL_ORCAMENTOS_ITENS.
' Load wires the images, menu hints and saved form settings. Shown then records the caller and
' seeds the field. Formata_Campos keeps the text numeric and formatted on Shown, Enter and
' Validating. The confirm button writes the value for the item whose ID shows on
' frm_Orcamentos_Balcao, then closes. The form shares the global Variaveis.frm_Nome and frm_Chamou
' with other forms and clears both when it closes.
Imports ADODB
Imports System.Windows.Forms
Imports System.ComponentModel

Public Class frm_Atualiza_Custo_Orcamento

  Private Sub Carrega_Imagens()
    Try
      bar_Menu.ImageList = frm_Principal.img_Menus

      btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)

      btn_Sair.Image = frm_Principal.img_Menus.Images(9)
    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine _
				  & "Natureza do Evento: " _
				  & System.Reflection.MethodBase.GetCurrentMethod.Name,
				  Me.Name,
				  vbNullString)
    End Try
  End Sub

  Private Sub Formata_Campos()
    Try

      ' Any non-numeric text, including an empty box, is reset to 0 first, so the CDbl below
      ' cannot fail on it.
      If Not IsNumeric(txt_VlCusto.Text) Then
        txt_VlCusto.Text = 0
      End If

      ' The current culture's separators apply, with grouping and five decimals. For example,
      ' 1234.5 is shown as 1,234.50000 under a period-decimal culture.
      txt_VlCusto.Text = Format(CDbl(txt_VlCusto.Text), "#,#####0.00000")

    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine _
				  & "Natureza do Evento: " _
				  & System.Reflection.MethodBase.GetCurrentMethod.Name,
				  Me.Name,
				  vbNullString)
    End Try
  End Sub

  ''' <summary>
  ''' Clearing the shared caller names keeps the next form that reads them from seeing this form's
  ''' values.
  ''' </summary>
  Private Sub frm_Conferencias_Produtos_Quantidades_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
    Try
      Variaveis.frm_Nome = String.Empty
      Variaveis.frm_Chamou = String.Empty
    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine _
				  & "Natureza do Evento: " _
				  & System.Reflection.MethodBase.GetCurrentMethod.Name,
				  Me.Name,
				  vbNullString)
    End Try
  End Sub

  Private Sub frm_Conferencias_Produtos_Quantidades_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
    Try
      ' Shift is a Boolean here, so comparing it with 0 is true only when Shift is not held.
      If e.KeyCode = Variaveis.Cd_Sair And e.Shift = 0 Then
        e.Handled = False
        Me.Close()
      End If
    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine _
				  & "Natureza do Evento: " _
				  & System.Reflection.MethodBase.GetCurrentMethod.Name,
				  Me.Name,
				  vbNullString)
    End Try
  End Sub

  Private Sub frm_Conferencias_Produtos_Quantidades_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
    Try
      ' Character 13 is Enter, passed to Enter_Tab with the form; 27 is Esc, which closes the
      ' form.
      Select Case Asc(e.KeyChar)
        Case 13
          Enter_Tab(Me, e)
        Case 27 ' ESC
          Me.Close()
      End Select
    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine _
				  & "Natureza do Evento: " _
				  & System.Reflection.MethodBase.GetCurrentMethod.Name,
				  Me.Name,
				  vbNullString)
    End Try
  End Sub

  Private Sub frm_Conferencias_Produtos_Quantidades_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Try
      ' Clearing frm_Chamou here makes Shown copy frm_Nome into it.
      Variaveis.frm_Chamou = ""

      Carrega_Imagens()

      Dicas_BarraMenu(Me, Me.bar_Menu)

      Carrega_Configuracoes_Formulario(Me)

    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine _
				  & "Natureza do Evento: " _
				  & System.Reflection.MethodBase.GetCurrentMethod.Name,
				  Me.Name,
				  vbNullString)
    End Try
  End Sub

  Private Sub frm_Conferencias_Produtos_Quantidades_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
    Try
      If Variaveis.frm_Chamou = "" Then
        Variaveis.frm_Chamou = Variaveis.frm_Nome
      End If

      ' Only the counter-quote item caller gets a value; the field starts at zero and is then
      ' formatted.
      Select Case Variaveis.frm_Nome
        Case "frm_Orcamentos_Balcao_Item"
          txt_VlCusto.Text = "0,00"
      End Select

      Formata_Campos()

    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine _
				  & "Natureza do Evento: " _
				  & System.Reflection.MethodBase.GetCurrentMethod.Name,
				  Me.Name,
				  vbNullString)
    End Try
  End Sub

  Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
    Try
      ' Sends the configured exit key as a keystroke, so the button closes the form through the
      ' same KeyDown handling as the keyboard.
      SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Sair) & "}")
    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine _
				  & "Natureza do Evento: " _
				  & System.Reflection.MethodBase.GetCurrentMethod.Name,
				  Me.Name,
				  vbNullString)
    End Try
  End Sub

  Private Sub txt_OBS_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlCusto.GotFocus
    ' Focus styling and the hint text are handled by the shared ComFocus and SemFocus helpers.
    ComFocus(Me, txt_VlCusto, "Valor do Custo.", 0)
  End Sub

  Private Sub txt_OBS_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_VlCusto.LostFocus
    SemFocus(Me, txt_VlCusto, 1)
  End Sub

  Private Sub txt_VlCusto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlCusto.KeyPress
    ' The typed key is replaced by the code NumerosD returns for it, given the text already in the
    ' box. The filtering rule for this field lives there.
    e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
  End Sub

  Private Sub txt_VlCusto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_VlCusto.KeyDown
    If e.KeyCode = System.Windows.Forms.Keys.Enter Then
      Formata_Campos()
    End If
  End Sub

  Private Sub cmd_Calcular_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmd_Calcular.Click
    Try
      ' Answering No leaves the database untouched and the form open.
      If MsgBox("Confirma Atualizar Custo do Item do Orçamento?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.No Then
        Exit Sub
      End If

      frm_Principal.st_Status.Text = "Aguarde... Atualizando Observações."
      ' DoEvents lets the status bar repaint before the database call blocks the interface thread.
      Application.DoEvents()

      Select Case Variaveis.frm_Nome
        Case "frm_Orcamentos_Balcao_Item"
          ' CDbl reads the text in the current culture, and InvariantCulture writes it back with a
          ' period. Under a comma-decimal culture, 1.234,50000 therefore reaches the SQL as
          ' 1234.5.
          ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_ORCAMENTOS_ITENS " &
            "SET VL_CUSTO_DIGITADO = " & CDbl(txt_VlCusto.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) &
            " WHERE CD_ID = " & frm_Orcamentos_Balcao.lbl_ID.Text)

          ' Runs only after the UPDATE succeeds, so an exception from Execute skips this step, the
          ' hash and the success message.
          Atualiza_Registro_D4(frm_Orcamentos_Balcao.lbl_Cod.Text, frm_Orcamentos_Balcao.lbl_ID.Text, "ORCAMENTO_ITEM", True, 1)

          ' The hash is recomputed for the same row filter after the change.
          GravarMD5(String.Format("CD_ID = {0}", frm_Orcamentos_Balcao.lbl_ID.Text), "TBL_ORCAMENTOS_ITENS", "")

      End Select

      MsgBox("VALOR DO CUSTO ATUALIZADO COM SUCESSO!", vbInformation + MsgBoxStyle.OkOnly, My.Application.Info.Title)

      frm_Principal.st_Status.Text = "Pronto."

      Me.Close()

    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine _
          & "Natureza do Evento: " _
          & System.Reflection.MethodBase.GetCurrentMethod.Name,
          Me.Name,
          vbNullString)
    End Try
  End Sub

  ''' <summary>
  ''' Reformats whenever focus leaves with validation, so the confirm button reads normalized
  ''' numeric text.
  ''' </summary>
  Private Sub txt_VlCusto_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlCusto.Validating
    Formata_Campos()
  End Sub

End Class
