' Lists materials whose minimum sale value is zero or below and lets the user type a new value for
' each one before saving. Load sets up images, menu hints and saved settings, and then Shown fills
' the grid through BuscarMateriais. CellEndEdit reformats each value typed in the novoValor column
' to two decimals. btn_Salvar writes each positive value back to TBL_MATERIAIS, records a hash for
' that row and then closes. The exit key, Esc and the exit button all end in Close, and FormClosed
' then clears the shared frm_Nome and frm_Chamou values.
Imports System.Text

Public Class frm_Materiais_Valor_Minimo_Venda_Zerado
#Region "Inicialização do Formulário"
  Private Sub Carrega_Imagens()
    Try
      bar_Menu.ImageList = frm_Principal.img_Menus
      btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
      btn_Sair.Image = frm_Principal.img_Menus.Images(9)
      btn_Salvar.Image = frm_Principal.img_Menus.Images(5)

    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine &
                  "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub
  Private Sub Formata_Campos()
    Try
      st_Pesquisa.Text = "Aguarde... Formatando Campos."
      ' DoEvents lets the status text repaint before the next step runs; nothing else happens
      ' between the two messages.
      Application.DoEvents()

      st_Pesquisa.Text = "Pronto."
    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine &
                  "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub
  Private Sub frm_Materiais_Valor_Minimo_Venda_Zerado_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
    Try
      ' Resets the shared form-name values that Load and Shown fill in.
      frm_Nome = String.Empty
      frm_Chamou = String.Empty
    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine &
                  "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub
  Private Sub frm_Materiais_Valor_Minimo_Venda_Zerado_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
    Try
      ' Only the configured exit key closes the form; the same key with Shift held falls through.
      If e.KeyCode = Cd_Sair And e.Shift = False Then
        e.Handled = False
        Me.Close()
      End If
    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine &
                  "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub
  Private Sub frm_Materiais_Valor_Minimo_Venda_Zerado_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
    Try
      Select Case Asc(e.KeyChar)
        Case 13
          ' Enter (13) moves focus to the next control through Enter_Tab.
          Enter_Tab(Me, e)

        Case 27 ' Botão Esc 
          Me.Close()
      End Select
    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine &
                  "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub
  Private Sub frm_Materiais_Valor_Minimo_Venda_Zerado_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    Try
      ' Clearing frm_Chamou here means Shown copies frm_Nome into it, unless a Load helper sets it
      ' first.
      frm_Chamou = ""
      Carrega_Imagens()
      Dicas_BarraMenu(Me, bar_Menu)
      Carrega_Configuracoes_Formulario(Me)
      Formata_Campos()

    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine &
                  "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub

  Private Sub frm_Materiais_Valor_Minimo_Venda_Zerado_Shown(sender As Object, e As EventArgs) Handles Me.Shown
    Try
      If frm_Chamou = "" Then
        frm_Chamou = frm_Nome
      End If
      BuscarMateriais()
    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine &
                  "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub
#End Region

#Region "Campos"
  Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
    Try
      ' Simulates the configured exit key, so the button closes the form through the same KeyDown
      ' path as the keyboard.
      SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine &
                  "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub
  Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
    Try
      For I As Integer = 0 To dgv_Materiais.RowCount - 1
        Dim codMaterial = dgv_Materiais.Rows(I).Cells.Item("CD_MATERIAL").Value
        ' Empty cells count as 0; a cell holding the two-decimal text from CellEndEdit is
        ' converted back to Decimal here.
        Dim valor = If(IsDBNull(dgv_Materiais.Rows(I).Cells.Item("novoValor").Value), 0D, CType(dgv_Materiais.Rows(I).Cells.Item("novoValor").Value, Decimal))
        ' Only positive values are written, so rows left blank or set to 0 keep their stored
        ' value.
        If valor > 0 Then
          ' Replace turns a comma decimal separator into a dot for the SQL literal, so 12,5
          ' becomes 12.5.
          Dim atualiza As String = $"UPDATE TBL_MATERIAIS SET VL_MINIMO_VENDA = {valor.ToString().Replace(",", ".")} WHERE CD_MATERIAL = {codMaterial}"
          CnBanco.Execute(atualiza)
          ' The hash is rewritten with the same key filter right after each update.
          GravarMD5($"CD_MATERIAL = {codMaterial}", "TBL_MATERIAIS", "")
        End If
      Next
      ' Reached only when every row goes through without an exception; otherwise the loop stops at
      ' the failing row and the form stays open.
      Me.Close()
    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine &
                  "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub
#End Region

#Region "Rotinas"
  Private Sub BuscarMateriais()
    Try
      st_Pesquisa.Text = "Aguarde... Pesquisando Dados."
      Application.DoEvents()
      Dim Sql As New StringBuilder,
          Ds_Dados As New DataSet,
          Bs_Dados As New BindingSource

      Sql.AppendLine(" SELECT CD_MATERIAL, VL_MINIMO_VENDA ")
      Sql.AppendLine(" FROM TBL_MATERIAIS ")
      ' Picks materials whose minimum sale value is zero or below; novoValor is not among the
      ' returned columns.
      Sql.AppendLine(" WHERE VL_MINIMO_VENDA <= 0 ")
      Sql.AppendLine(" ORDER BY CD_MATERIAL ")

      Set_Data_Pesquisa(Sql.ToString(), Ds_Dados, "TBL_MATERIAIS", 0)

      Bs_Dados.DataSource = Ds_Dados
      Bs_Dados.DataMember = Ds_Dados.Tables(0).TableName

      ' Binding through a BindingSource on the first table puts the query rows in the grid.
      dgv_Materiais.DataSource = Bs_Dados

    Catch ex As Exception
      Trata_Erros(ex.Message & vbNewLine &
                  "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub
  Private Sub dgv_Materiais_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Materiais.CellEndEdit
    If IsNumeric(dgv_Materiais.Rows(e.RowIndex).Cells.Item("novoValor").Value) Then
      ' Runs only for numeric input and rewrites it as text with two decimals, so 7 becomes 7.00
      ' in a dot-decimal culture; non-numeric input is left as typed.
      Dim valor As Decimal = dgv_Materiais.Rows(e.RowIndex).Cells.Item("novoValor").Value
      dgv_Materiais.Rows(e.RowIndex).Cells.Item("novoValor").Value = valor.ToString("N2")
    End If
  End Sub
#End Region

End Class
