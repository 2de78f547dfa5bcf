' Maintains the quantity-discount rows of one material subgroup, each holding an item number, a
' starting and a final quantity and a discount percentage. The subgroup code and header data are
' read from the open frm_Materiais_SubGrupo form. The rows are listed in a grid from the SEL_
' view, and one row at a time is edited through the shared recordset
' TbMateriais_Desconto_Quantidade. Toolbar buttons send their shortcut keys, so every command runs
' through the KeyDown handler into Novo, Gravar, Alterar, Excluir or Cancelar. Load must fill
' TbPermissoes first, because Controla_Botoes reads it on every mode change. Each save or lookup
' ends in Localizar, which reloads the row and grid and then calls Controla_Botoes(4) to log
' screen changes.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Globalization.CultureInfo
Imports ADODB

Public Class frm_Materiais_SubGrupo_Desconto_Quantidade

   ''' <summary>
   ''' Shared edit recordset. Load gives it its connection and client cursor. Localizar opens it on
   ''' the selected row, or Gravar opens it for an insert, and Gravar writes into whichever of these
   ''' is open.
   ''' </summary>
   Dim TbMateriais_Desconto_Quantidade As ADODB.Recordset = New ADODB.Recordset
   ''' <summary>
   ''' Permission row for this form, filled in Load by Get_Permissao_Usuario. Controla_Botoes and
   ''' FormClosing read its X_INCLUIR, X_ALTERAR and X_EXCLUIR fields.
   ''' </summary>
   Dim TbPermissoes As ADODB.Recordset = New ADODB.Recordset
   ''' <summary>
   ''' Grid index of the last double-clicked row, which Carrega_Grid_Itens reselects. Excluir lowers
   ''' it by one, so deleting the row at index 0 leaves -1, and the &gt; 0 test then skips
   ''' reselection.
   ''' </summary>
   Private Linha_Atual As Integer
   ''' <summary>
   ''' Screen snapshots used for change logging. Mode 1 resets both to one element, so the first
   ''' mode-4 pass after a new entry logs nothing and only stores its snapshot as the baseline for
   ''' the next save.
   ''' </summary>
   Private Vetor_Dados_Atual(0) As String
   Private Vetor_Dados_Anterior(0) As String

#Region "Rotinas Proprias"

   ''' <summary>
   ''' Copies toolbar icons from the main form's shared image list by fixed position. An index that
   ''' is out of range raises, goes to Trata_Erros and leaves the later buttons without icons.
   ''' </summary>
   Private Sub Carrega_Imagens()
      Try
         bar_Menu.ImageList = frm_Principal.img_Menus

         btn_Novo.Image = frm_Principal.img_Menus.Images(0)
         btn_Editar.Image = frm_Principal.img_Menus.Images(1)
         btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
         btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
         btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
         btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
         btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
         btn_Sair.Image = frm_Principal.img_Menus.Images(9)
         btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)

      Catch ex As Exception
         Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   ''' <summary>
   ''' Comando 1 starts a new record, 3 starts an edit, and 4 returns to read mode after a save,
   ''' cancel or lookup; any other value only updates the status text. When the user has none of the
   ''' three permissions, the fields and the edit buttons are disabled whatever the Comando.
   ''' </summary>
   Private Sub Controla_Botoes(ByVal Comando As Byte)
      Try
         st_Status.Text = "Aguarde... Configurando Menu."
         Application.DoEvents()

         ' Habilita_Campo gets 1 where the code allows editing and 2 where it does not.
         If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
            Call Habilita_Campo(2, Me)

            btn_Novo.Enabled = False
            btn_Salvar.Enabled = False
            btn_Editar.Enabled = False
            btn_Excluir.Enabled = False
         Else
            Select Case Comando
               Case 1 ' Novo Registro
                  If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                     Call Habilita_Campo(1, Me)
                     btn_Salvar.Enabled = True
                     ' Delete stays enabled on an unsaved record because Excluir treats it as
                     ' "cancel this entry" and deletes nothing.
                     btn_Excluir.Enabled = True
                  Else
                     Call Habilita_Campo(2, Me)
                     btn_Salvar.Enabled = False
                     btn_Excluir.Enabled = False
                  End If

                  ReDim Vetor_Dados_Atual(0)
                  ReDim Vetor_Dados_Anterior(0)

                  btn_Novo.Enabled = False
                  btn_Editar.Enabled = False
                  btn_Cancelar.Enabled = True

                  Call Formata_Campos()
                  If txt_NrQuantidade.Enabled Then txt_NrQuantidade.Focus()
                  ' Proposes the next item number from CD_ITEM within the parent form's subgroup.
                  ' Str(Val(...)) turns a blank or non-numeric code into 0 instead of breaking the
                  ' filter text.
                  ed_Item.Text = Busca_MaxItem("CD_ITEM", "TBL_MATERIAIS_SUBGRUPO_DESCONTO_QUANTIDADE", "CD_SUBGRUPO = " + Str(Val(frm_Materiais_SubGrupo.txt_Codigo.Text)))

                  frm_Principal.ErrorProvider.Clear()

               ' Without X_ALTERAR this case changes nothing, leaving the form in read mode.
               Case 3 ' Alterar
                  If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                     Call Habilita_Campo(1, Me)
                     btn_Salvar.Enabled = True
                     btn_Editar.Enabled = False

                     If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                        btn_Excluir.Enabled = True
                     Else
                        btn_Excluir.Enabled = False
                     End If

                     btn_Cancelar.Enabled = True
                  End If

               Case 4 ' Retorno de Gravação ou cancelamento
                  Call Habilita_Campo(2, Me)

                  If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                     btn_Novo.Enabled = True
                  Else
                     btn_Novo.Enabled = False
                  End If

                  btn_Salvar.Enabled = False

                  If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                     btn_Editar.Enabled = True
                  Else
                     btn_Editar.Enabled = False
                  End If

                  btn_Excluir.Enabled = False
                  btn_Cancelar.Enabled = False

                  Call Formata_Campos()

                  frm_Principal.ErrorProvider.Clear()

                  ' Takes a snapshot of the screen and logs it against the previous snapshot keyed
                  ' by lbl_ID, but only when an earlier snapshot with more than one element
                  ' exists.
                  Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                  If Vetor_Dados_Anterior.Length > 1 Then
                     Call Grava_Vetor_Dados_Tela(Me, "TBL_MATERIAIS_SUBGRUPO_DESCONTO_QUANTIDADE", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                  End If
                  ' The current snapshot becomes the baseline that the next save is compared with.
                  Vetor_Dados_Anterior = Vetor_Dados_Atual
            End Select
         End If

         st_Status.Text = "Pronto."

      Catch ex As Exception
         Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   ''' <summary>
   ''' This guard is needed because the shortcut key reaches here even when the Edit button is
   ''' disabled.
   ''' </summary>
   Private Sub Alterar()
      Try
         If btn_Editar.Enabled = False Then Exit Sub

         Call Controla_Botoes(3)

         If txt_NrQuantidade.Enabled Then txt_NrQuantidade.Focus()
         st_Status.Text = "Pronto."

      Catch ex As Exception
         Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   ''' <summary>
   ''' A saved record (numeric lbl_ID) is reloaded from the database by its item number, which
   ''' discards unsaved edits. An unsaved entry is cleared and new-record mode starts again.
   ''' </summary>
   Private Sub Cancelar()
      Try
         If IsNumeric(lbl_ID.Text) Then
            ' Codigo_Pesquisado is the shared value that Localizar reads and resets to 0.
            Codigo_Pesquisado = ed_Item.Text
            Call Localizar()
         Else
            Call Type_Cast(Me)
            Call Controla_Botoes(1)
         End If

      Catch ex As Exception
         Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   ''' <summary>
   ''' Guarded by btn_Excluir.Enabled for the same reason as Alterar, since the shortcut reaches
   ''' this method regardless of the button state.
   ''' </summary>
   Private Sub Excluir()
      Try
         If btn_Excluir.Enabled = False Then Exit Sub

         st_Status.Text = "Aguarde... Excluíndo Dados."
         Application.DoEvents()

         ' A record without a numeric ID was never saved, so after confirmation the entry is
         ' simply abandoned. Novo(2) closes the recordset before the next entry starts.
         If Not IsNumeric(lbl_ID.Text) Then
            If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            Call Carrega_Grid_Itens()
            Call Novo(2)

            If txt_NrQuantidade.Enabled Then txt_NrQuantidade.Focus()
            st_Status.Text = "Pronto."
            Exit Sub
         End If

         If MsgBox("Confirma Exclusão do Item : " + ed_Item.Text + "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

         Call Loading_Inicia(False)
         ' The row is deleted by subgroup and item number, not by CD_ID, so the item number on
         ' screen must match the stored one.
         Call Deleta_Dados("TBL_MATERIAIS_SUBGRUPO_DESCONTO_QUANTIDADE", "(CD_SUBGRUPO = " + Str(Val(ed_Subgrupo.Text)) + ") AND " +
                           "(CD_ITEM = " + Str(Val(ed_Item.Text)) + ")")
         ' The remembered grid position moves back one row, for example from index 2 to 1.
         ' Atualiza_Item then closes the numbering gap before the grid is reloaded.
         Linha_Atual -= 1
         Call Atualiza_Item()

         Call Carrega_Grid_Itens()
         Call Novo(2)

         If txt_NrQuantidade.Enabled Then txt_NrQuantidade.Focus()
         st_Status.Text = "Pronto."

      Catch ex As Exception
         Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   ''' <summary>
   ''' Inserts when lbl_ID is not numeric, otherwise updates the row Localizar left current. The
   ''' loading indicator started here is ended by Localizar, through Carrega_Grid_Itens.
   ''' </summary>
   Private Sub Gravar(ByVal Comando As Byte)
      Try
         If btn_Salvar.Enabled = False Then Exit Sub

         ' The queued TAB moves focus out of the current text box so that its Validating handler
         ' (Formata_Campos) can run. DoEvents below pumps the message queue before any value is
         ' read.
         SendKeys.Send("{TAB}")

         Dim SQL As String = ""
         frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
         Application.DoEvents()

         Call Loading_Inicia(False)

         With TbMateriais_Desconto_Quantidade
            ' A closed recordset (state 0) is opened on the base table filtered to subgroup 0,
            ' only to get an updatable recordset for AddNew. A recordset left open by Localizar is
            ' written through directly.
            If .State = 0 Then
               SQL = "SELECT * FROM DBO.TBL_MATERIAIS_SUBGRUPO_DESCONTO_QUANTIDADE WHERE (CD_SUBGRUPO = 0)"
               .Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
               SQL = String.Empty
            End If

            ' The creating user and creation date are set only on insert. The update user and
            ' update date are refreshed on every save.
            If Not IsNumeric(lbl_ID.Text) Then .AddNew()

            If Not IsNumeric(lbl_ID.Text) Then
               .Fields("CD_USUARIO").Value = Codigo_Usuario
               .Fields("DT_CADASTRO").Value = Busca_DataHora_Servidor(4)
            End If

            .Fields("CD_SUBGRUPO").Value = ed_Subgrupo.Text
            .Fields("CD_ITEM").Value = ed_Item.Text
            .Fields("CD_USUARIOAT").Value = Codigo_Usuario
            ' The text boxes hold "Standard"-formatted numbers, and CType converts them back to
            ' Double under the current culture.
            .Fields("NR_QUANTIDADE").Value = CType(txt_NrQuantidade.Text, Double)
            .Fields("NR_QUANTIDADE_FINAL").Value = CType(txt_NrQuantidadeFinal.Text, Double)
            .Fields("PR_DESCONTO").Value = CType(txt_PrDesconto.Text, Double)
            .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
            .Update()

         End With

         frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

         ' After an insert, the new row's CD_ID goes into lbl_ID. Both branches then reload the
         ' row by item number, which also refreshes the grid and returns to mode 4.
         If Not IsNumeric(lbl_ID.Text) Then
            lbl_ID.Text = TbMateriais_Desconto_Quantidade.Fields("CD_ID").Value
            Codigo_Pesquisado = ed_Item.Text
            Call Localizar()
         Else
            Codigo_Pesquisado = ed_Item.Text
            Call Localizar()
         End If

         st_Status.Text = "Pronto."

      Catch ex As Exception
         ' Pending changes are cancelled only when the recordset is open and positioned on a row,
         ' and the error is then reported.
         If TbMateriais_Desconto_Quantidade.State = 1 AndAlso Not TbMateriais_Desconto_Quantidade.BOF AndAlso Not TbMateriais_Desconto_Quantidade.EOF Then TbMateriais_Desconto_Quantidade.CancelUpdate()
         Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   ''' <summary>
   ''' A Codigo_Pesquisado of 0 means there is nothing to look up. Otherwise the form is cleared,
   ''' and the row is read by the parent's subgroup code and that item number.
   ''' </summary>
   Private Sub Localizar()
      Try
         If Codigo_Pesquisado = 0 Then Exit Sub

         Call Type_Cast(Me)

         frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
         Application.DoEvents()

         Call Loading_Inicia(False)

         With TbMateriais_Desconto_Quantidade
            If .State = 1 Then .Close()

            Dim SQL As String = "SELECT * FROM DBO.SEL_MATERIAIS_SUBGRUPO_DESCONTO_QUANTIDADE WHERE (CD_SUBGRUPO = " + Str(Val(frm_Materiais_SubGrupo.txt_Codigo.Text)) + ") AND " +
                                "(CD_ITEM = " + CType(Codigo_Pesquisado, String) + ")"
            .Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
            ' The search value is reset right after the query so that a later call cannot reuse a
            ' stale item number.
            Codigo_Pesquisado = 0
            SQL = String.Empty

            ' With the client cursor RecordCount is exact. When no row is found, the cleared form
            ' returns to mode 4, and the loading indicator is ended here because the grid reload
            ' that normally ends it is skipped.
            If .RecordCount <= 0 Then
               Call Controla_Botoes(4)
               Call Loading_Fim(False)
               Exit Sub
            End If

            ' Each column is copied only when it holds a number or date, so NULL columns leave the
            ' controls as Type_Cast cleared them.
            If IsNumeric(.Fields("CD_ID").Value) Then lbl_ID.Text = .Fields("CD_ID").Value
            If IsNumeric(.Fields("CD_ITEM").Value) Then ed_Item.Text = .Fields("CD_ITEM").Value
            If IsNumeric(.Fields("NR_QUANTIDADE").Value) Then txt_NrQuantidade.Text = .Fields("NR_QUANTIDADE").Value
            If IsNumeric(.Fields("NR_QUANTIDADE_FINAL").Value) Then txt_NrQuantidadeFinal.Text = .Fields("NR_QUANTIDADE_FINAL").Value
            If IsNumeric(.Fields("PR_DESCONTO").Value) Then txt_PrDesconto.Text = .Fields("PR_DESCONTO").Value

            If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
            If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

            st_Status.Text = "Aguarde... Atualizando Relacionamentos."
            Application.DoEvents()

            If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
            If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value

         End With

         ' The header and grid are refreshed before mode 4, whose snapshot must reflect the fully
         ' loaded screen.
         Call Carrega_Dados_Cabecalho()
         Call Carrega_Grid_Itens()

         Call Controla_Botoes(4)

         frm_Principal.st_Status.Text = "Pronto."

      Catch ex As Exception
         Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   ''' <summary>
   ''' Comando 0 comes from the user or from Load, and asks to save first when the form is in new or
   ''' edit mode (Edit disabled). If that save leaves Save still enabled, no new entry starts.
   ''' Comando 2 comes from Excluir.
   ''' </summary>
   Private Sub Novo(ByVal Comando As Byte)
      Try
         st_Status.Text = "Aguarde... Adicionando Novo Registro."
         Application.DoEvents()

         If Comando = 0 Then
            If btn_Novo.Enabled = False Then Exit Sub
            If btn_Editar.Enabled = False Then
               If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton1, My.Application.Info.Title) = MsgBoxResult.Yes Then
                  Call Gravar(0)
                  If btn_Salvar.Enabled Then Exit Sub
               End If
            End If
         End If

         If Comando = 2 Then
            ' Closing the recordset makes the next Gravar reopen it on the base table for AddNew,
            ' instead of adding through the row last looked up.
            If TbMateriais_Desconto_Quantidade.State = 1 Then TbMateriais_Desconto_Quantidade.Close()
         End If

         Call Type_Cast(Me)
         Call Controla_Botoes(1)

         st_Status.Text = "Pronto."

      Catch ex As Exception
         Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   ''' <summary>
   ''' Copies the subgroup code, description and user from the parent form. The issue date is the
   ''' parent's registration date in dd/MM/yyyy, or the server date when the parent shows no valid
   ''' date.
   ''' </summary>
   Private Sub Carrega_Dados_Cabecalho()
      Try
         st_Status.Text = "Aguarde... Carregando dados Padrão."
         Application.DoEvents()

         ed_Subgrupo.Text = frm_Materiais_SubGrupo.txt_Codigo.Text
         lbl_Subgrupo.Text = frm_Materiais_SubGrupo.txt_SubGrupo.Text
         If IsDate(frm_Materiais_SubGrupo.lbl_DtCadastro.Text) Then
            ed_DtEmissao.Text = Format(CDate(frm_Materiais_SubGrupo.lbl_DtCadastro.Text), "dd/MM/yyyy")
         Else
            ed_DtEmissao.Text = Busca_DataHora_Servidor(1)
         End If
         ed_Usuario.Text = frm_Materiais_SubGrupo.lbl_Usuario.Text

         st_Status.Text = "Pronto."

      Catch ex As Exception
         Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   ''' <summary>
   ''' Each call builds a new DataSet and BindingSource from the view for the current subgroup,
   ''' ordered by item. The loading indicator opened by the caller or here is ended at the end.
   ''' </summary>
   Private Sub Carrega_Grid_Itens()
      Try
         Dim _ds As New DataSet
         Dim _dt As New BindingSource
         Dim SQL_Relatorio As String
         SQL_Relatorio = "SELECT * FROM DBO.SEL_MATERIAIS_SUBGRUPO_DESCONTO_QUANTIDADE WHERE (CD_SUBGRUPO = " + Str(Val(ed_Subgrupo.Text)) + ") ORDER BY CD_ITEM"
         st_Status.Text = "Aguarde... Pesquisando Itens."
         Application.DoEvents()

         Call Loading_Inicia(False)
         Call Set_Data_Pesquisa(SQL_Relatorio, _ds, "SEL_MATERIAIS_SUBGRUPO_DESCONTO_QUANTIDADE", 0)
         _dt.DataSource = _ds
         _dt.DataMember = _ds.Tables("SEL_MATERIAIS_SUBGRUPO_DESCONTO_QUANTIDADE").TableName
         dgv_Detalhamento.DataSource = _dt

         If dgv_Detalhamento.RowCount = 0 Then
            st_Status.Text = "Nenhum Registro Localizado."
         Else
            ' Row 0 is deselected so that only the remembered row shows as selected. An index of 0
            ' or less keeps the grid's own selection.
            If Linha_Atual > 0 Then
               dgv_Detalhamento.Rows(0).Selected = False
               dgv_Detalhamento.Rows(Linha_Atual).Selected = True
            End If
         End If

         Call Loading_Fim(False)

         st_Status.Text = "Pronto."
      Catch ex As Exception
         Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   ''' <summary>
   ''' Renumbers CD_ITEM for every row of the subgroup as 1, 2, 3… in item order. Each UPDATE
   ''' matches on the row's old CD_ITEM. For example, items 1, 2, 4 left
   ''' after deleting 3 become 1, 2, 3.
   ''' </summary>
   Private Sub Atualiza_Item()
      Try
         Dim TbItens As New Recordset
         Dim SQL As String
         With TbItens
            .ActiveConnection = CnBanco
            ' The client-side cursor gives a static list of the old item numbers, which stays
            ' fixed while the UPDATEs below change the same rows.
            .CursorLocation = CursorLocationEnum.adUseClient
            SQL = "SELECT * FROM DBO.TBL_MATERIAIS_SUBGRUPO_DESCONTO_QUANTIDADE WHERE (CD_SUBGRUPO = " + Str(Val(ed_Subgrupo.Text)) + ") ORDER BY CD_ITEM"
            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbItens, SQL)
            SQL = String.Empty

            If .RecordCount > 0 Then
               ' New numbers start at 1 and follow the ORDER BY CD_ITEM order of the list.
               Dim Linha As Integer = 1

               .MoveFirst()
               While Not .EOF
                  CnBanco.Execute("UPDATE DBO.TBL_MATERIAIS_SUBGRUPO_DESCONTO_QUANTIDADE SET CD_ITEM = " + CType(Linha, String) + " WHERE (CD_SUBGRUPO = " + Str(Val(ed_Subgrupo.Text)) + ") AND " +
                                  "(CD_ITEM = " & .Fields("CD_ITEM").Value & ")")
                  Linha += 1
                  .MoveNext()
               End While
            End If
            .Close()
            TbItens = Nothing
         End With

      Catch ex As Exception
         Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   ''' <summary>
   ''' A non-numeric text, including an empty box, becomes 0 and is then shown in the "Standard"
   ''' named format. For example, 12.5 in the discount box becomes "12.50". Gravar relies on this so
   ''' that its Double conversions always receive a number.
   ''' </summary>
   Private Sub Formata_Campos()
      Try
         frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
         Application.DoEvents()

         If Not IsNumeric(txt_NrQuantidade.Text) Then txt_NrQuantidade.Text = 0
         If Not IsNumeric(txt_NrQuantidadeFinal.Text) Then txt_NrQuantidadeFinal.Text = 0
         If Not IsNumeric(txt_PrDesconto.Text) Then txt_PrDesconto.Text = 0

         txt_NrQuantidade.Text = Format(txt_NrQuantidade.Text, "Standard")
         txt_NrQuantidadeFinal.Text = Format(txt_NrQuantidadeFinal.Text, "Standard")
         txt_PrDesconto.Text = Format(CType(txt_PrDesconto.Text, Double), "Standard")

         frm_Principal.st_Status.Text = "Pronto."

      Catch ex As Exception
         Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   ''' <summary>
   ''' Aligns grid headers by column name and turns off column generation. Shown calls it before the
   ''' first grid load, and it needs grid columns with these field names.
   ''' </summary>
   Private Sub Alinha_Header()
      Try
         dgv_Detalhamento.Columns("CD_ITEM").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
         dgv_Detalhamento.Columns("NR_QUANTIDADE").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
         dgv_Detalhamento.Columns("NR_QUANTIDADE_FINAL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
         dgv_Detalhamento.Columns("PR_DESCONTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

         dgv_Detalhamento.AutoGenerateColumns = False
      Catch ex As Exception
         Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

#End Region

#Region "Rotinas do Formulário"

   ''' <summary>
   ''' Releases both recordsets and the form.
   ''' </summary>
   Private Sub frm_Materiais_Desconto_Quantidade_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
      Try
         If TbMateriais_Desconto_Quantidade.State = 1 Then TbMateriais_Desconto_Quantidade.Close()
         TbMateriais_Desconto_Quantidade = Nothing

         If TbPermissoes.State = 1 Then TbPermissoes.Close()
         TbPermissoes = Nothing

         Call Libera_Form(Me)

      Catch ex As Exception
         Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   ''' <summary>
   ''' Single dispatcher for all commands, reached directly from the keyboard and indirectly from
   ''' the toolbar through SendKeys. Each shortcut acts only while Shift is not held.
   ''' </summary>
   Private Sub frm_Materiais_Desconto_Quantidade_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
      Try
         ' Novo Comando
         If e.KeyCode = cd_Novo And e.Shift = 0 Then
            e.Handled = False
            If txt_NrQuantidade.Enabled Then txt_NrQuantidade.Focus()
            Call Novo(0)
            Exit Sub
         End If

         ' Gravar Registro
         If e.KeyCode = cd_Salvar And e.Shift = 0 Then
            e.Handled = False
            Call Gravar(0)
            Exit Sub
         End If

         ' Editar Registro
         If e.KeyCode = cd_Editar And e.Shift = 0 Then
            e.Handled = False
            Call Alterar()
            Exit Sub
         End If

         ' Excluir Registro
         If e.KeyCode = cd_Excluir And e.Shift = 0 Then
            e.Handled = False
            Call Excluir()
            Exit Sub
         End If

         ' Cancelar Comando
         If e.KeyCode = cd_Cancelar And e.Shift = 0 Then
            e.Handled = False
            If txt_NrQuantidade.Enabled Then txt_NrQuantidade.Focus()
            Call Cancelar()
            Exit Sub
         End If

         ' Exibe informaçoes das colunas
         If e.KeyCode = cd_InfoTab And e.Shift = 0 Then
            e.Handled = False
            Call Informacao_Tabelas(Me, "TBL_MATERIAIS_SUBGRUPO_DESCONTO_QUANTIDADE", "TBL_MATERIAIS_SUBGRUPO_DESCONTO_QUANTIDADE")
            Exit Sub
         End If

         ' Sair do Sistema
         If e.KeyCode = cd_Sair And e.Shift = 0 Then
            e.Handled = False
            Me.Close()
            Exit Sub
         End If

      Catch ex As Exception
         Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   ''' <summary>
   ''' Passes key presses to Enter_Tab for field-to-field navigation.
   ''' </summary>
   Private Sub frm_Materiais_Desconto_Quantidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
      Try
         Call Enter_Tab(Me, e)
      Catch ex As Exception
         Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   ''' <summary>
   ''' When another cadastro opened this form with an item code, Localizar alone loads the row,
   ''' header and grid, and the window is not maximized. Otherwise the header and full grid load
   ''' with no row selected.
   ''' </summary>
   Private Sub frm_Materiais_Desconto_Quantidade_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
      Try
         Select Case frm_Nome
            Case "CHAMOU_CADASTRO"
               If Codigo_Pesquisado > 0 Then
                  Call Alinha_Header()
                  Call Localizar()
                  Exit Sub
               End If
         End Select

         Call Alinha_Header()

         Call Carrega_Dados_Cabecalho()
         Call Carrega_Grid_Itens()

         Me.WindowState = FormWindowState.Maximized

      Catch ex As Exception
         Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   ''' <summary>
   ''' The order matters here: permissions must exist before Novo(0) reaches Controla_Botoes, and
   ''' the recordset needs its connection before Gravar or Localizar opens it.
   ''' </summary>
   Private Sub frm_Materiais_Desconto_Quantidade_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
      Try
         Call Get_Permissao_Usuario(TbPermissoes, Me)
         Call Dicas_BarraMenu(Me, bar_Menu)
         Call Carrega_Imagens()
         Call Carrega_Configuracoes_Formulario(Me)

         Call Cria_TxtFoco(Me)

         With TbMateriais_Desconto_Quantidade
            .ActiveConnection = CnBanco
            .CursorLocation = CursorLocationEnum.adUseClient
         End With

         Call Novo(0)

      Catch ex As Exception
         Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   ''' <summary>
   ''' Only users with change permission are asked to save. Edit being disabled marks the new or
   ''' edit mode, Cancel keeps the form open, and closing is still blocked afterwards if
   ''' Verifica_ErrorProvider reports errors.
   ''' </summary>
   Private Sub frm_Materiais_Desconto_Quantidade_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
      Try
         If TbPermissoes.Fields("X_Alterar").Value = True Then
            If btn_Editar.Enabled = False Then
               Select Case MsgBox(Me.Text + " não salvo." + Chr(13) +
                                  "Salvar Registro?",
                                  MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                  Case MsgBoxResult.Cancel
                     e.Cancel = True
                     Exit Sub
                  Case MsgBoxResult.Yes
                     Call Gravar(0)
                  Case MsgBoxResult.No
                     frm_Principal.ErrorProvider.Clear()

                     ' When the closing MDI parent triggers the close and the user declines to
                     ' save, the form is disposed at once.
                     If e.CloseReason = CloseReason.MdiFormClosing Then Dispose()
               End Select
            End If

            e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
         End If
      Catch ex As Exception
         Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   ''' <summary>
   ''' Each toolbar button sends its configured shortcut key, so button clicks and keyboard use
   ''' share the KeyDown path.
   ''' </summary>
   Private Sub btn_Novo_Click(ByVal sender As Object, e As EventArgs) Handles btn_Novo.Click
      Try
         SendKeys.Send("{" + Busca_Descricao_Tecla(cd_Novo) + "}")
      Catch ex As Exception
         Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   Private Sub btn_Editar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
      Try
         SendKeys.Send("{" + Busca_Descricao_Tecla(cd_Editar) + "}")
      Catch ex As Exception
         Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   Private Sub btn_Excluir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
      Try
         SendKeys.Send("{" + Busca_Descricao_Tecla(cd_Excluir) + "}")
      Catch ex As Exception
         Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   Private Sub btn_Imprimir_Click(ByVal sender As Object, ByVal e As System.EventArgs)
      Try
         SendKeys.Send("{" + Busca_Descricao_Tecla(cd_Imprimir) + "}")
      Catch ex As Exception
         Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   Private Sub btn_Salvar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
      Try
         SendKeys.Send("{" + Busca_Descricao_Tecla(cd_Salvar) + "}")
      Catch ex As Exception
         Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   Private Sub btn_Cancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
      Try
         SendKeys.Send("{" + Busca_Descricao_Tecla(cd_Cancelar) + "}")
      Catch ex As Exception
         Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   Private Sub btn_Ajuda_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
      Try
         SendKeys.Send("{" + Busca_Descricao_Tecla(cd_Ajuda) + "}")
      Catch ex As Exception
         Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   Private Sub btn_Informacao_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
      Try
         SendKeys.Send("{" + Busca_Descricao_Tecla(cd_InfoTab) + "}")
      Catch ex As Exception
         Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   Private Sub btn_Sair_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
      Try
         SendKeys.Send("{" + Busca_Descricao_Tecla(cd_Sair) + "}")
      Catch ex As Exception
         Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   ''' <summary>
   ''' Remembers the row index for reselection and loads the double-clicked row by its item number.
   ''' </summary>
   Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick
      Try
         If dgv_Detalhamento.RowCount <= 0 Then Exit Sub

         Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value
         Linha_Atual = dgv_Detalhamento.CurrentRow.Index

         Call Localizar()
      Catch ex As Exception
         Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   ''' <summary>
   ''' The change-log search opens only for a saved record, and frm_Nome tells that search which
   ''' form called it.
   ''' </summary>
   Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
      If IsNumeric(lbl_ID.Text) Then
         frm_Nome = Me.Name
         Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
      End If
   End Sub

   ''' <summary>
   ''' ComFocus and SemFocus handle the enter and leave styling of the box and its hint text.
   ''' </summary>
   Private Sub txt_NrQuantidade_GotFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade.GotFocus
      Call ComFocus(Me, txt_NrQuantidade, "Informe a Quantidade.", 0)
   End Sub

   Private Sub txt_NrQuantidade_LostFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade.LostFocus
      Call SemFocus(Me, txt_NrQuantidade, 1)
   End Sub

   Private Sub txt_NrQuantidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrQuantidade.KeyPress
      ' Each typed character is passed through NumerosD together with the box's current text, and
      ' the character it returns is the one accepted.
      e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
   End Sub

   Private Sub txt_NrQuantidade_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrQuantidade.Validating
      ' Leaving any of the three number boxes reformats all three.
      Call Formata_Campos()
   End Sub

   Private Sub txt_NrQuantidadeFinal_GotFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidadeFinal.GotFocus
      Call ComFocus(Me, txt_NrQuantidadeFinal, "Informe a Quantidade.", 0)
   End Sub

   Private Sub txt_NrQuantidadeFinal_LostFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidadeFinal.LostFocus
      Call SemFocus(Me, txt_NrQuantidadeFinal, 1)
   End Sub

   ''' <summary>
   ''' Uses the same NumerosD character filter as the quantity box.
   ''' </summary>
   Private Sub txt_NrQuantidadeFinal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrQuantidadeFinal.KeyPress
      e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
   End Sub

   Private Sub txt_NrQuantidadeFinal_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrQuantidadeFinal.Validating
      Call Formata_Campos()
   End Sub

   Private Sub txt_PrDesconto_GotFocus(sender As Object, e As EventArgs) Handles txt_PrDesconto.GotFocus
      Call ComFocus(Me, txt_PrDesconto, "Informe o % de Desconto.", 0)
   End Sub

   Private Sub txt_PrDesconto_LostFocus(sender As Object, e As EventArgs) Handles txt_PrDesconto.LostFocus
      Call SemFocus(Me, txt_PrDesconto, 1)
   End Sub

   ''' <summary>
   ''' Uses the same NumerosD character filter as the quantity boxes.
   ''' </summary>
   Private Sub txt_PrDesconto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_PrDesconto.KeyPress
      e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
   End Sub

   Private Sub txt_PrDesconto_Validating(sender As Object, e As CancelEventArgs) Handles txt_PrDesconto.Validating
      Call Formata_Campos()
   End Sub

   ''' <summary>
   ''' Enter in the last field formats the values and offers to save, which makes the discount box
   ''' the end of the entry sequence.
   ''' </summary>
   Private Sub txt_PrDesconto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_PrDesconto.KeyDown
      Try
         If e.KeyCode = Windows.Forms.Keys.Enter Then
            Call Formata_Campos()
            If MsgBox("Confirma Gravar o Item?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
               Call Gravar(0)
            End If
         End If

      Catch ex As Exception
         Call Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

#End Region

End Class
