' Dialog for applying a manual adjustment to one tax or weight field of the note whose code is
' shown on frm_Outras_Notas. Load fills the field list, Shown selects the entry given by
' Codigo_Campo, and pressing Enter in the value box or clicking Executar runs Formata_Campos and
' then Atualiza_Valores. Atualiza_Valores checks the value, then either writes a single UPDATE and
' closes, or spreads the value over the note's item rows, records the MD5, reruns the note totals
' procedure and closes. TbPermissoes is opened at Load and released on close, when the globals
' frm_Nome and frm_Chamou are also cleared.
Imports ADODB
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports Mivorio.Empresarial.DBO

Public Class frm_Outras_Notas_Ajuste
   ''' <summary>
   ''' Permission recordset for this form and user. Get_Permissao_Usuario fills it at Load, and
   ''' FormClosed closes it only if it is still open.
   ''' </summary>
   Dim TbPermissoes As New ADODB.Recordset

   ''' <summary>
   ''' Reads the permission row for this form name and Codigo_Usuario and marks the caption
   ''' read-only when include, delete and alter are all false. It never assigns a result, so it
   ''' returns the Byte default 0. If no row comes back, reading Fields at EOF raises an error,
   ''' which the Catch reports.
   ''' </summary>
   Private Function Get_Permissao_User_OLD() As Byte
      Try
         frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
         Application.DoEvents()

         With TbPermissoes
            .ActiveConnection = ConexaoBd.CnBanco
            .CursorLocation = CursorLocationEnum.adUseClient
         End With

         Dim S_S As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
         Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, S_S)
         S_S = String.Empty

         If TbPermissoes.Fields.Item("X_INCLUIR").Value = False And TbPermissoes.Fields.Item("X_EXCLUIR").Value = False And TbPermissoes.Fields.Item("X_ALTERAR").Value = False Then
            Me.Text = Me.Text & " - SOMENTE LEITURA"
         End If

      Catch Ex As Exception
         Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Function
   ''' <summary>
   ''' Images are taken by index from the main form's shared ImageList, so these indices depend on
   ''' the order of that list.
   ''' </summary>
   Private Sub Carrega_Imagens()
      Try
         bar_Menu.ImageList = frm_Principal.img_Menus
         btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
         btn_Executar.Image = frm_Principal.img_Menus.Images.Item(20)
         btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)

      Catch Ex As Exception
         Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub
   ''' <summary>
   ''' Non-numeric text becomes 0 before formatting, so later CDbl calls on txt_Valor do not fail.
   ''' "Standard" gives two decimals and group separators in the current culture, so under the
   ''' comma-decimal culture that the "0,00" default assumes, "1234,5" becomes "1.234,50".
   ''' </summary>
   Private Sub Formata_Campos()
      Dim S_Valor As String

      Try
         frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
         Application.DoEvents()
         If IsNumeric(txt_Valor.Text) = False Then
            txt_Valor.Text = 0
         End If
         S_Valor = Format(txt_Valor.Text, "Standard")
         txt_Valor.Text = S_Valor

         frm_Principal.st_Status.Text = "Pronto."

      Catch Ex As Exception
         Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub
   Private Sub frm_Outras_Notas_Ajuste_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
      Try
         frm_Nome = String.Empty
         frm_Chamou = String.Empty

         ' State 1 is adStateOpen, so Close runs only on an open recordset.
         If TbPermissoes.State = 1 Then
            TbPermissoes.Close()
         End If
         TbPermissoes = Nothing

      Catch Ex As Exception
         Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub
   ''' <summary>
   ''' At form level, Enter (13) is swallowed so it does not trigger other handling, and Esc (27)
   ''' closes the dialog.
   ''' </summary>
   Private Sub frm_Outras_Notas_Ajuste_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles Me.KeyPress
      Try
         Select Case Asc(e.KeyChar)
            Case 13
               e.Handled = True
               Exit Sub
            Case 27
               Me.Close()
               Exit Sub
         End Select

      Catch Ex As Exception
         Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub
   Private Sub txt_Valor_GotFocus(sender As Object, e As EventArgs) Handles txt_Valor.GotFocus
      ComFocus(Me, txt_Valor, "Informe o Valor.", 0)
   End Sub
   ''' <summary>
   ''' Enter does the same as the Executar button: it formats first so Atualiza_Valores reads a
   ''' numeric value.
   ''' </summary>
   Private Sub txt_Valor_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Valor.KeyDown
      If e.KeyCode = Keys.Enter Then
         Formata_Campos()
         Atualiza_Valores()
      End If
   End Sub
   Private Sub txt_Valor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Valor.KeyPress
      ' Every key except the minus sign passes through NumerosD with the current text, and the
      ' character it returns replaces the typed one. Minus is let through so negative adjustments
      ' can be entered.
      If e.KeyChar <> "-" Then
         e.KeyChar = ChrW(NumerosD(AscW(e.KeyChar), Me.ActiveControl.Text))
      End If
   End Sub
   Private Sub txt_Valor_LostFocus(sender As Object, e As EventArgs) Handles txt_Valor.LostFocus
      SemFocus(Me, txt_Valor, 1)
   End Sub
   ''' <summary>
   ''' Reformats whenever the box is left, so the text stays numeric even if the update is never
   ''' run.
   ''' </summary>
   Private Sub txt_Valor_Validating(sender As Object, e As CancelEventArgs) Handles txt_Valor.Validating
      Formata_Campos()
   End Sub
   Private Sub frm_Outras_Notas_Ajuste_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
      Get_Permissao_Usuario(TbPermissoes, Me)

      ' List order matters because Shown sets SelectedIndex from Codigo_Campo: 0 is BASE ICMS and
      ' 10 is VALOR FCP ST. The texts must also match the Case labels in Atualiza_Valores exactly,
      ' or no branch is taken.
      cmb_Impotos.Items.Clear()
      cmb_Impotos.Items.Add("BASE ICMS")
      cmb_Impotos.Items.Add("BASE ICMS SUBSTITUIÇÃO")
      cmb_Impotos.Items.Add("ICMS")
      cmb_Impotos.Items.Add("ICMS SUBSTITUIÇÃO")
      cmb_Impotos.Items.Add("BASE IPI")
      cmb_Impotos.Items.Add("IPI")
      cmb_Impotos.Items.Add("PESO DE DESTINO")
      cmb_Impotos.Items.Add("BASE FCP")
      cmb_Impotos.Items.Add("VALOR FCP")
      cmb_Impotos.Items.Add("BASE FCP ST")
      cmb_Impotos.Items.Add("VALOR FCP ST")
      cmb_Impotos.SelectedIndex = 0

      txt_Valor.Text = "0,00"
   End Sub
   Private Sub frm_Outras_Notas_Ajuste_Shown(ByVal sender As Object, e As EventArgs) Handles Me.Shown
      Try
         Carrega_Imagens()

         Dicas_BarraMenu(Me, bar_Menu)
         Carrega_Configuracoes_Formulario(Me)

         ' When no caller has been recorded, the current form name is used as the caller.
         If frm_Chamou = "" Then
            frm_Chamou = frm_Nome
         End If

         ' A Codigo_Campo outside 0 to 10 throws here, and the Catch reports it.
         cmb_Impotos.SelectedIndex = Codigo_Campo

      Catch Ex As Exception
         Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub
   Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
      Try
         Me.Close()

      Catch Ex As Exception
         Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub
   ''' <summary>
   ''' Steps, in order: reject zero, require a numeric note code, confirm, choose the adjustment
   ''' column, then either finish directly or distribute the value per item. All SQL is built by
   ''' concatenating lbl_Cod and the value into the statement.
   ''' </summary>
   Private Sub Atualiza_Valores()
      Dim S_S As String
      Dim Tb_Itens As Recordset = Nothing

      Try
         If CDbl(txt_Valor.Text) = 0 Then
            MsgBox("O Valor Informado deve ser maior que zero. Favor Corrigir!",
                   MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Title)
            txt_Valor.Focus()
            Exit Sub
         End If
         ' lbl_Cod on the parent form is the note code used in every statement below, so a
         ' non-numeric value stops before anything is written.
         If Not IsNumeric(frm_Outras_Notas.lbl_Cod.Text) Then
            MsgBox("Nenhum Registro Ativo.",
                   MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Title)
            Exit Sub
         End If

         frm_Principal.st_Status.Text = "Aguarde... Processando."
         Application.DoEvents()

         ' DefaultButton2 makes No the default, so pressing Enter on the prompt cancels.
         If MsgBox("Confirma Atualização ?",
                  MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
            Exit Sub
         End If
         S_S = ""

         Dim repositorio As New Mivorio.Empresarial.DBO.RepositorioBase
         Dim Nr_QtPercentual_Imposto As String, Nr_VlAjuste_Imposto As String = ""
         Dim Nr_VlTotal_Imposto As String
         Dim Nr_VlCampo_Imposto As String

         ' BASE FCP, BASE FCP ST and PESO DE DESTINO write their own UPDATE and close, skipping
         ' the item distribution and SP_TOTAL_NOTAS_EMITIDAS. All other choices set
         ' Nr_VlAjuste_Imposto to an adjustment column and fall through to the distribution below.
         Select Case cmb_Impotos.Text
            Case "BASE ICMS"
               ' A negative entry may not exceed the current amount. An entry equal to the base is
               ' accepted (base 100.00, entry -100.00), as in the cases below.
               If CDbl(txt_Valor.Text) < 0 Then
                  If CDbl(frm_Outras_Notas.ed_VlBase_ICMS.Text) < CDbl(txt_Valor.Text) * -1 Then
                     MsgBox("Valor da BASE DO ICMS abaixo do Permitido. Favor Corrigir!",
                            MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                     txt_Valor.Focus()
                     Exit Sub
                  End If
               End If
               Nr_VlAjuste_Imposto = "VL_AJUSTE_BASE_ICMS"

            Case "BASE ICMS SUBSTITUIÇÃO"
               If CDbl(txt_Valor.Text) < 0 Then
                  If CDbl(frm_Outras_Notas.ed_VlBase_ICMS_Subst.Text) < CDbl(txt_Valor.Text) * -1 Then
                     MsgBox("Valor da BASE DO ICMS SUBSTITUIÇÃO abaixo do Permitido. Favor Corrigir!",
                            MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                     txt_Valor.Focus()
                     Exit Sub
                  End If
               End If
               Nr_VlAjuste_Imposto = "VL_AJUSTE_BASE_ICMS_SUBST"

            Case "ICMS"
               If CDbl(txt_Valor.Text) < 0 Then
                  If CDbl(frm_Outras_Notas.ed_VlICMS.Text) < CDbl(txt_Valor.Text) * -1 Then
                     MsgBox("Valor do ICMS abaixo do Permitido. Favor Corrigir!",
                            MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                     txt_Valor.Focus()
                     Exit Sub
                  End If
               End If
               Nr_VlAjuste_Imposto = "VL_AJUSTE_ICMS"

            Case "ICMS SUBSTITUIÇÃO"
               If CDbl(txt_Valor.Text) < 0 Then
                  If CDbl(frm_Outras_Notas.ed_VlICMS_Subst.Text) < CDbl(txt_Valor.Text) * -1 Then
                     MsgBox("Valor do ICMS SUBSTITUIÇÃO abaixo do Permitido. Favor Corrigir!",
                            MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                     txt_Valor.Focus()
                     Exit Sub
                  End If
               End If
               Nr_VlAjuste_Imposto = "VL_AJUSTE_ICMS_SUBST"

            Case "BASE IPI"
               If CDbl(txt_Valor.Text) < 0 Then
                  If CDbl(frm_Outras_Notas.ed_VlIPI.Text) < CDbl(txt_Valor.Text) * -1 Then
                     MsgBox("Valor da BASE DE IPI abaixo do Permitido. Favor Corrigir!",
                            MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                     txt_Valor.Focus()
                     Exit Sub
                  End If
               End If
               Nr_VlAjuste_Imposto = "VL_AJUSTE_BASE_IPI"

            Case "IPI"
               If CDbl(txt_Valor.Text) < 0 Then
                  If CDbl(frm_Outras_Notas.ed_VlIPI.Text) < CDbl(txt_Valor.Text) * -1 Then
                     MsgBox("Valor do IPI abaixo do Permitido. Favor Corrigir!",
                            MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                     txt_Valor.Focus()
                     Exit Sub
                  End If
               End If
               Nr_VlAjuste_Imposto = "VL_AJUSTE_IPI"

            Case "BASE FCP"
               ' The full value is added to every item row of the note, not split between them.
               ' The comma-to-period Replace is needed because CDbl converted back to text uses
               ' the culture's decimal comma, which SQL would not read as a decimal point (-12,5
               ' becomes -12.5).
               repositorio.Query("UPDATE DBO.TBL_NOTAS_EMITIDAS_ITENS SET VL_AJUSTE_BASE_FCP = VL_AJUSTE_BASE_FCP + " & Replace(CDbl(txt_Valor.Text), ",", ".") & " WHERE (CD_NOTA = " & frm_Outras_Notas.lbl_Cod.Text & ")")
               Nr_VlAjuste_Imposto = String.Empty
               frm_Principal.st_Status.Text = "Comando Executado Com Sucesso."
               Application.DoEvents()
               Me.Close()
               Exit Sub

            Case "VALOR FCP"
               If CDbl(txt_Valor.Text) < 0 Then
                  If CDbl(frm_Outras_Notas.ed_VlICMS.Text) < CDbl(txt_Valor.Text) * -1 Then
                     MsgBox("Valor do FCP abaixo do Permitido. Favor Corrigir!",
                            MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                     txt_Valor.Focus()
                     Exit Sub
                  End If
               End If
               Nr_VlAjuste_Imposto = "VL_AJUSTE_FCP_ICMS"

            Case "BASE FCP ST"
               repositorio.Query("UPDATE DBO.TBL_NOTAS_EMITIDAS_ITENS SET VL_AJUSTE_BASE_FCP_ST = VL_AJUSTE_BASE_FCP_ST + " & Replace(CDbl(txt_Valor.Text), ",", ".") & " WHERE (CD_NOTA = " & frm_Outras_Notas.lbl_Cod.Text & ")")
               Nr_VlAjuste_Imposto = String.Empty
               frm_Principal.st_Status.Text = "Comando Executado Com Sucesso."
               Application.DoEvents()
               Me.Close()
               Exit Sub

            Case "VALOR FCP ST"
               If CDbl(txt_Valor.Text) < 0 Then
                  ' FCP ST is checked against the parent's txtVlFcpSt box.
                  If CDbl(frm_Outras_Notas.txtVlFcpSt.Text) < CDbl(txt_Valor.Text) * -1 Then
                     MsgBox("Valor do FCP ST abaixo do Permitido. Favor Corrigir!",
                            MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                     txt_Valor.Focus()
                     Exit Sub
                  End If
               End If
               Nr_VlAjuste_Imposto = "VL_AJUSTE_FCP_ST"

               ' Besides the later per-item split into VL_AJUSTE_FCP_ST, the whole value is also
               ' added to VL_FCP_ST on every item, with ISNULL treating missing values as 0.
               repositorio.Query("UPDATE DBO.TBL_NOTAS_EMITIDAS_ITENS SET VL_FCP_ST = ISNULL(VL_FCP_ST, 0) + " & Replace(CDbl(txt_Valor.Text), ",", ".") & " WHERE (CD_NOTA = " & frm_Outras_Notas.lbl_Cod.Text & ")")

            Case "PESO DE DESTINO"
               ' Unlike the other choices, this one replaces the header weight instead of adding
               ' to it, and then refreshes the header MD5.
               ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS SET NR_PESO_DESTINO = " & Replace(CDbl(txt_Valor.Text), ",", ".") & " WHERE (CD_NOTA = " & frm_Outras_Notas.lbl_Cod.Text & ")")
               GravarMD5($"CD_NOTA = {frm_Outras_Notas.lbl_Cod.Text}", "TBL_NOTAS_EMITIDAS", "")
               Nr_VlAjuste_Imposto = String.Empty
               frm_Principal.st_Status.Text = "Comando Executado Com Sucesso."
               Application.DoEvents()
               Me.Close()
               Exit Sub
         End Select

         Nr_VlCampo_Imposto = CStr(0)
         ' Swapping VL_AJUSTE_ for VL_ gives the base tax column (VL_AJUSTE_BASE_ICMS becomes
         ' VL_BASE_ICMS), and this sums it over the note's items. That sum is the denominator for
         ' the per-item shares.
         Nr_VlTotal_Imposto = Sum_Campo_Tabela(Replace(Nr_VlAjuste_Imposto, "VL_AJUSTE_", "VL_"), "TBL_NOTAS_EMITIDAS_ITENS", "CD_NOTA = " & frm_Outras_Notas.lbl_Cod.Text)
         Nr_QtPercentual_Imposto = CStr(0)
         frm_Principal.st_Status.Text = "Aguarde... Pesquisando Itens do Lançamento."
         Application.DoEvents()
         Tb_Itens = New Recordset

         With Tb_Itens
            .ActiveConnection = ConexaoBd.CnBanco
            ' The client-side cursor makes RecordCount reliable, which the checks at 320 and 330
            ' depend on.
            .CursorLocation = CursorLocationEnum.adUseClient
         End With

         S_S = "SELECT CD_ITEM, " & Replace(Nr_VlAjuste_Imposto, "VL_AJUSTE_", "VL_") & ", VL_TOTAL FROM DBO.TBL_NOTAS_EMITIDAS_ITENS WHERE (CD_NOTA = " & frm_Outras_Notas.lbl_Cod.Text & ")"
         Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb_Itens, S_S)
         S_S = String.Empty

         If Tb_Itens.RecordCount > 0 Then
            frm_Principal.st_Status.Text = "Aguarde... Ajustando Valores."
            Application.DoEvents()

            While Not Tb_Itens.EOF
               ' Items with a positive tax value get a share proportional to that value. For
               ' example, with a total of 200 and an item value of 50, the percentage is 25,00, so
               ' an entry of 10 adds 2,5. The percentage is rounded to two decimals first, so the
               ' shares may not add up exactly to the entered value.
               If CDbl(Tb_Itens.Fields.Item(Replace(Nr_VlAjuste_Imposto, "VL_AJUSTE_", "VL_")).Value) > 0 Then
                  Nr_QtPercentual_Imposto = CDbl(Tb_Itens.Fields.Item(Replace(Nr_VlAjuste_Imposto, "VL_AJUSTE_", "VL_")).Value) / CDbl(Nr_VlTotal_Imposto) * 100
                  Nr_QtPercentual_Imposto = Format(CDbl(Nr_QtPercentual_Imposto), "Standard")
                  Nr_VlCampo_Imposto = CDbl(txt_Valor.Text) * CDbl(Nr_QtPercentual_Imposto) / 100
               Else
                  ' Items with no tax value: a lone item takes the whole value. With several items
                  ' and a note total of zero or less, the split follows each item's VL_TOTAL over
                  ' ed_VlProdutos, or is equal when that is zero (9 over 3 items is 3 each). When
                  ' the note total is positive, such items get 0 because the taxed items absorb
                  ' the value.
                  If Tb_Itens.RecordCount > 1 Then
                     If CDbl(Nr_VlTotal_Imposto) <= 0 Then
                        If CDbl(frm_Outras_Notas.ed_VlProdutos.Text) > 0 Then
                           Nr_QtPercentual_Imposto = CDbl(Tb_Itens.Fields.Item("VL_TOTAL").Value) / CDbl(frm_Outras_Notas.ed_VlProdutos.Text) * 100
                           Nr_VlCampo_Imposto = CDbl(txt_Valor.Text) * CDbl(Nr_QtPercentual_Imposto) / 100
                        Else
                           Nr_VlCampo_Imposto = CDbl(txt_Valor.Text) / CDbl(Tb_Itens.RecordCount)
                        End If
                     Else
                        Nr_VlCampo_Imposto = CStr(0)
                     End If
                  Else
                     Nr_VlCampo_Imposto = CDbl(txt_Valor.Text)
                  End If
               End If

               ' Adds this item's share to its adjustment column, with the same comma-to-period
               ' conversion so the number reads as a decimal in SQL.
               ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_NOTAS_EMITIDAS_ITENS SET " & Nr_VlAjuste_Imposto & " = " & Nr_VlAjuste_Imposto & " + " & Replace(CDbl(Nr_VlCampo_Imposto), ",", ".") & " WHERE (CD_NOTA = " & frm_Outras_Notas.lbl_Cod.Text & " AND CD_ITEM = " & Tb_Itens.Fields.Item("CD_ITEM").Value & ")")
               Tb_Itens.MoveNext()
            End While
            ' The items' MD5 is recorded once after all items are updated, and only when the note
            ' has items.
            GravarMD5($"CD_NOTA = {frm_Outras_Notas.lbl_Cod.Text}", "TBL_NOTAS_EMITIDAS_ITENS", "")
         End If

         Tb_Itens.Close()
         Tb_Itens = Nothing

         frm_Principal.st_Status.Text = "Aguarde... Atualizando Totais."
         Application.DoEvents()

         ' Recalculates the note totals from the adjusted items. It runs even when the note had no
         ' items.
         ConexaoBd.CnBanco.Execute("SP_TOTAL_NOTAS_EMITIDAS " & frm_Outras_Notas.lbl_Cod.Text)
         S_S = String.Empty

         frm_Principal.st_Status.Text = "Comando Executado Com Sucesso."
         Application.DoEvents()
         Me.Close()

      Catch ex As Exception
         ' Releases the item recordset before the error is reported, since the normal close at 352
         ' is skipped on failure.
         Fechar_Recordset(Tb_Itens)
         Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub
   Private Sub btn_Executar_Click(sender As Object, e As EventArgs) Handles btn_Executar.Click
      ' Formatting first turns non-numeric text into 0, so Atualiza_Valores stops at the zero
      ' check instead of failing in CDbl.
      Formata_Campos()
      Atualiza_Valores()
   End Sub
End Class
