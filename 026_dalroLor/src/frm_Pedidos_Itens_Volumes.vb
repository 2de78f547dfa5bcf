''' <summary>
''' Lets the user group the items of one order into packages (volumes). The order's items are copied
''' into a per-user work table and shown in one grid with a tick column. The ticked items are then
''' bound to a new package row, whose weights and quantity are summed from them. Shown calls
''' Localizar, which refreshes the work table and then calls Carrega_Grid, which in turn loads the
''' package grid through Carrega_Grid_Volumes. Every write path ends by calling Localizar or
''' reloading a grid, and Cod_Pedido is the shared key for all these queries, turned into 0 when it
''' is not numeric.
''' </summary>
Public Class frm_Pedidos_Itens_Volumes

  ''' <summary>
  ''' Recordset that receives this form's permission row for the current user; Load passes it to the
  ''' shared permission routine.
  ''' </summary>
  Dim TbPermissoes As New ADODB.Recordset
  ''' <summary>
  ''' Items grid data, filled from the per-user work table by Carrega_Grid and checked by
  ''' Gerar_Volumes through HasChanges.
  ''' </summary>
  Dim Ds_Pesquisa As New DataSet
  Dim Bs_Pesquisa As New BindingSource
  ''' <summary>
  ''' Package grid data, filled from the package table by Carrega_Grid_Volumes; its table is cleared
  ''' and refilled on each load, never merged.
  ''' </summary>
  Dim Ds_Pesquisa_Volumes As New DataSet
  Dim Bs_Pesquisa_Volumes As New BindingSource
  ''' <summary>
  ''' Recreated on every Carrega_Grid call from the current query text, so it always holds the last
  ''' select used for the items grid.
  ''' </summary>
  Dim Dt_Adapter As System.Data.OleDb.OleDbDataAdapter
  Dim Dt_Adapter_Volumes As System.Data.OleDb.OleDbDataAdapter
  ''' <summary>
  ''' Order number as text; set in Shown only when the quick order form opened this one. Every
  ''' method that builds SQL from it first turns a non-numeric value into 0.
  ''' </summary>
  Dim Cod_Pedido As String

  ''' <summary>
  ''' Reads this form's permission row for the logged user and, when insert, delete and change are
  ''' all false, appends " - SOMENTE LEITURA" to the caption; nothing else on the form is changed.
  ''' If no row comes back, reading the fields raises and the message goes to Trata_Erros.
  ''' </summary>
  Private Function Get_Permissao_User_OLD() As Byte

    Try

      frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
      Application.DoEvents()

      With TbPermissoes
        .ActiveConnection = CnBanco
        .CursorLocation = ADODB.CursorLocationEnum.adUseClient
        Dim strSQL As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND " & "(CD_CODUSUARIO = " & Codigo_Usuario & ")"
        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, strSQL)

        strSQL = String.Empty

        ' VERIFICA SE USUARIO TEM ACESSO A ALTERAR, INCLUIR OU EXCLUIR

        If TbPermissoes.Fields.Item("X_INCLUIR").Value = False And TbPermissoes.Fields.Item("X_EXCLUIR").Value = False And TbPermissoes.Fields.Item("X_ALTERAR").Value = False Then
          Me.Text = Me.Text & " - SOMENTE LEITURA"
        End If

      End With

    Catch ex As Exception
      Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
    End Try

  End Function

  ''' <summary>
  ''' Normalises the four numeric boxes: any non-numeric text becomes 0, then the three decimal
  ''' boxes get the Standard format (two decimals, group separators), e.g. 1234.5 shows as 1,234.50
  ''' or 1.234,50 depending on culture. The volume number box is only zeroed, never reformatted.
  ''' Callers run it before reading the boxes so that the CDbl calls in Gerar_Volumes always receive
  ''' numbers.
  ''' </summary>
  Private Sub Formata_Campos()

    Try

      frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
      Application.DoEvents()

      If Not IsNumeric(txt_NrVolume.Text) Then txt_NrVolume.Text = 0

      If Not IsNumeric(txt_NrPeso_Liquido.Text) Then txt_NrPeso_Liquido.Text = 0

      If Not IsNumeric(txt_NrPeso_Bruto.Text) Then txt_NrPeso_Bruto.Text = 0

      If Not IsNumeric(txt_NrQuantidade.Text) Then txt_NrQuantidade.Text = 0

      ' Formatting comes after the zero fallback, so Format always receives numeric text and a
      ' blank box ends up as 0.00.
      txt_NrPeso_Liquido.Text = Format(txt_NrPeso_Liquido.Text, "Standard")
      txt_NrPeso_Bruto.Text = Format(txt_NrPeso_Bruto.Text, "Standard")
      txt_NrQuantidade.Text = Format(txt_NrQuantidade.Text, "Standard")

      frm_Principal.st_Status.Text = "Pronto."

    Catch ex As Exception
      Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
    End Try

  End Sub

  ''' <summary>
  ''' Icons are taken from the main form's shared image list by fixed index; those indices must
  ''' match that list's order or the buttons show the wrong pictures.
  ''' </summary>
  Private Sub Carrega_Imagens()

    Try

      bar_Menu.ImageList = frm_Principal.img_Menus

      btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
      btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
      btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
      btn_Sair.Image = frm_Principal.img_Menus.Images(9)
      btn_Executar.Image = frm_Principal.img_Menus.Images(20)
      btn_Atualizar_Qtde_Volumes.Image = frm_Principal.img_Menus.Images(25)

    Catch ex As Exception
      Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
    End Try

  End Sub

  ''' <summary>
  ''' Rebuilds this user's rows in the work table for the current order and reloads both grids. The
  ''' delete runs first so rows left by an earlier order or run of the same user never mix with the
  ''' new copy; other users' rows are untouched because both statements filter on the user code.
  ''' </summary>
  Private Sub Localizar()

    Try

      frm_Principal.st_Status.Text = "Aguarde... Limpando Tabela Temporária."
      Application.DoEvents()

      CnBanco.Execute("DELETE FROM DBO.TMP_PEDIDOS_ITENS_VOLUMES WHERE CD_USUARIO = " & Codigo_Usuario)

      frm_Principal.st_Status.Text = "Aguarde... Gravando Itens."
      Application.DoEvents()

      ' An empty or non-numeric order code becomes 0 here so the INSERT below still forms valid
      ' SQL.
      If Not IsNumeric(Cod_Pedido) Then Cod_Pedido = 0

      ' Columns are copied by position: the order table's DS_ESPECIE_VOLUME, DS_MARCA_VOLUME and
      ' NR_PESO land in the work table's DS_ESPECIE, DS_MARCA and NR_PESO_BRUTO, and the user code
      ' is inserted as a literal on every row.
      CnBanco.Execute("INSERT INTO DBO.TMP_PEDIDOS_ITENS_VOLUMES (CD_PEDIDO, CD_ITEM, CD_MATERIAL," & _
                      "     CD_USUARIO," & _
                      "         DS_MATERIAL, DS_UNIDADE, DS_ESPECIE," & _
                      "        DS_MARCA,        NR_VOLUME, NR_QUANTIDADE, NR_PESO_LIQUIDO, NR_PESO_BRUTO)" & _
                      "SELECT                                     CD_PEDIDO, CD_ITEM, CD_MATERIAL, " & Codigo_Usuario & "," & _
                      " DS_MATERIAL, DS_UNIDADE, DS_ESPECIE_VOLUME, DS_MARCA_VOLUME, NR_VOLUME, NR_QUANTIDADE, NR_PESO_LIQUIDO, NR_PESO" & _
                      " FROM DBO.TBL_PEDIDOS_ITENS WHERE (CD_PEDIDO = " & Cod_Pedido & ")")

      Carrega_Grid()

      ' The boxes are reset so the next package starts its sums from zero; Gerar_Volumes adds item
      ' values only when a box starts at 0.
      txt_NrPeso_Liquido.Text = 0
      txt_NrPeso_Bruto.Text = 0
      txt_NrQuantidade.Text = 0

      Formata_Campos()

      frm_Principal.st_Status.Text = "Pronto."

    Catch ex As Exception
      Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
    End Try

  End Sub

  ''' <summary>
  ''' Binds the items grid to this user's work rows for the order, sorted by item, then loads the
  ''' package grid for the same order. An empty result only shows a message; the package grid is
  ''' still loaded afterwards.
  ''' </summary>
  Private Sub Carrega_Grid()

    Try

      If Not IsNumeric(Cod_Pedido) Then Cod_Pedido = 0

      Dim Filtro As String = "(CD_PEDIDO = " & Cod_Pedido & ") AND (CD_USUARIO = " & Codigo_Usuario & ")"
      Dim Qr_Sql As String = "SELECT CD_PEDIDO, CD_ITEM, CD_MATERIAL, DS_MATERIAL, NR_QUANTIDADE, DS_UNIDADE, NR_PESO_LIQUIDO, NR_PESO_BRUTO, DS_ESPECIE, DS_MARCA, NR_VOLUME, X_EMBALAR FROM DBO.TMP_PEDIDOS_ITENS_VOLUMES WHERE (" & Filtro & ") ORDER BY CD_ITEM"

      frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
      Application.DoEvents()

      Loading_Inicia()

      ' Clearing before Fill stops the new rows from being appended to the old ones; the table
      ' name is reused, so the DataMember below stays valid.
      Ds_Pesquisa.Clear()

      Dt_Adapter = New System.Data.OleDb.OleDbDataAdapter(Qr_Sql, CnBanco.ConnectionString)
      Dt_Adapter.Fill(Ds_Pesquisa, "TMP_PEDIDOS_ITENS_VOLUMES")

      Bs_Pesquisa.DataSource = Ds_Pesquisa
      Bs_Pesquisa.DataMember = Ds_Pesquisa.Tables("TMP_PEDIDOS_ITENS_VOLUMES").TableName
      dgv_Pesquisa_Itens.DataSource = Bs_Pesquisa

      ' RowCount is read after binding, so it counts the rows just loaded.
      If dgv_Pesquisa_Itens.RowCount = 0 Then
        MsgBox("Nenhum Registro Localizado." & Chr(13) & "Verifique seus Critérios de Pesquisa.", vbInformation, My.Application.Info.Title)
      Else
        dgv_Pesquisa_Itens.Focus()
      End If

      Loading_Fim()
      Bs_Pesquisa.MoveFirst()

      Filtro = String.Empty
      Qr_Sql = String.Empty

      ' The filter picks packages whose CD_ID is referenced by some item of this order, so a
      ' package no longer linked to any item is not listed.
      Carrega_Grid_Volumes("(CD_ID IN (SELECT CD_ID_VOLUME FROM DBO.TBL_PEDIDOS_ITENS WHERE (CD_PEDIDO = " & Cod_Pedido & ")))")

      If txt_Especie.Enabled Then txt_Especie.Focus()

      frm_Principal.st_Status.Text = "Pronto."

    Catch ex As Exception
      Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
    End Try

  End Sub

  ''' <summary>
  ''' Loads the package grid using Filtro as a ready-made SQL condition placed inside WHERE; every
  ''' caller here passes the same "referenced by this order's items" subquery. Each row also gets a
  ''' constant text column X_EXCLUIR holding 'Excluir'.
  ''' </summary>
  Private Sub Carrega_Grid_Volumes(ByVal Filtro As String)

    Try

      If Not IsNumeric(Cod_Pedido) Then Cod_Pedido = 0

      Dim Qr_Sql As String = "SELECT CD_ID, CD_PEDIDO, NR_QUANTIDADE_VOLUME, NR_PESO_LIQUIDO_VOLUME, DS_UNIDADE_VOLUME, NR_PESO_BRUTO_VOLUME, DS_ESPECIE_VOLUME, DS_MARCA_VOLUME, NR_VOLUME, 'Excluir' AS X_EXCLUIR FROM DBO.TBL_PEDIDOS_ITENS_VOLUMES WHERE (" & Filtro & ") ORDER BY CD_ID"

      frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
      Application.DoEvents()

      Loading_Inicia()

      ' Same clear-then-fill pattern as the items grid; without the Clear each reload would repeat
      ' the rows.
      Ds_Pesquisa_Volumes.Clear()

      Dt_Adapter_Volumes = New System.Data.OleDb.OleDbDataAdapter(Qr_Sql, CnBanco.ConnectionString)
      Dt_Adapter_Volumes.Fill(Ds_Pesquisa_Volumes, "TBL_PEDIDOS_ITENS_VOLUMES")

      Bs_Pesquisa_Volumes.DataSource = Ds_Pesquisa_Volumes
      Bs_Pesquisa_Volumes.DataMember = Ds_Pesquisa_Volumes.Tables("TBL_PEDIDOS_ITENS_VOLUMES").TableName
      dgv_Pesquisa_Volumes.DataSource = Bs_Pesquisa_Volumes

      Loading_Fim()
      Bs_Pesquisa_Volumes.MoveFirst()

      Filtro = String.Empty
      Qr_Sql = String.Empty

      frm_Principal.st_Status.Text = "Pronto."

    Catch ex As Exception
      Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
    End Try

  End Sub

  ''' <summary>
  ''' Creates one package from the ticked items and links them to it. Steps in order: commit the
  ''' grid edit, sum net and gross weight over ticked rows, ask for confirmation, sum the converted
  ''' quantity, insert the package, read its identity, update each ticked item with that key and the
  ''' package values, then reload. Nothing happens when the grid is empty or holds no pending edit
  ''' or change.
  ''' </summary>
  Private Sub Gerar_Volumes()

    Try

      If dgv_Pesquisa_Itens.RowCount <= 0 Then Exit Sub

      frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
      Application.DoEvents()

      ' Runs first so the weight and quantity boxes hold numbers before they are compared with 0
      ' and passed to CDbl.
      Formata_Campos()

      ' The whole package step runs only when the item grid has a pending edit or unsaved changes,
      ' such as a ticked box. Otherwise nothing is done.
      If dgv_Pesquisa_Itens.IsCurrentCellDirty Or Ds_Pesquisa.HasChanges Then

        ' Commits the pending checkbox edit; without it the last tick the user made would still
        ' read as its old value in the X_EMBALAR loops.
        dgv_Pesquisa_Itens.EndEdit()

        Dim Cb_SqlComando As New System.Data.OleDb.OleDbCommandBuilder(Dt_Adapter)
        Dim Dt_SelAlteracao As DataTable = Ds_Pesquisa.Tables(0).GetChanges

        Dim Linha As Integer = 0
        Dim ContemItens_Selecionados As Boolean = False
        Dim SomaLiquido As Boolean = False
        Dim SomaBruto As Boolean = False
        Dim SomaQtde As Boolean = False
        Dim Fator_Conversao As String = ""
        Dim Cd_Identity As String = ""

        ' Weight rule: a box that reads 0 at the first ticked row takes that row's value and turns
        ' on summing, so later ticked rows are added to it; a box the user filled in beforehand is
        ' kept as typed. Example: boxes at 0 and ticked rows with net 2.5 and 1.5 give 4; a net
        ' box typed as 10 stays 10.
        For Linha = 0 To dgv_Pesquisa_Itens.RowCount - 1

          If dgv_Pesquisa_Itens.Rows(Linha).Cells("X_EMBALAR").Value = True Then

            ' The comparison is numeric, so formatted text such as 0.00 counts as 0.
            If txt_NrPeso_Liquido.Text = 0 Then
              txt_NrPeso_Liquido.Text = CDbl(txt_NrPeso_Liquido.Text) + CDbl(dgv_Pesquisa_Itens.Rows(Linha).Cells("NR_PESO_LIQUIDO").Value)
              SomaLiquido = True
            Else
              If SomaLiquido Then txt_NrPeso_Liquido.Text = CDbl(txt_NrPeso_Liquido.Text) + CDbl(dgv_Pesquisa_Itens.Rows(Linha).Cells("NR_PESO_LIQUIDO").Value)
            End If

            If txt_NrPeso_Bruto.Text = 0 Then
              txt_NrPeso_Bruto.Text = CDbl(txt_NrPeso_Bruto.Text) + CDbl(dgv_Pesquisa_Itens.Rows(Linha).Cells("NR_PESO_BRUTO").Value)
              SomaBruto = True
            Else
              If SomaBruto Then txt_NrPeso_Bruto.Text = CDbl(txt_NrPeso_Bruto.Text) + CDbl(dgv_Pesquisa_Itens.Rows(Linha).Cells("NR_PESO_BRUTO").Value)
            End If

            ContemItens_Selecionados = True

          End If

        Next

        ' Reformats the summed boxes before the confirmation is asked.
        Formata_Campos()

        ' With no ticked item nothing is written and the user is told; answering No also stops
        ' here, leaving the sums in the boxes.
        If ContemItens_Selecionados Then
          If MsgBox("Confirmar Atualizar Volume do Itens Selecionados?", vbYesNo + vbQuestion, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
        Else
          MsgBox("Nenhum Volume a Gerar!", vbExclamation, My.Application.Info.Title)
          Exit Sub
        End If

        ' Quantity follows the same rule as the weights, but each ticked row's NR_QUANTIDADE is
        ' divided by the material's NR_INDICE from TBL_MATERIAIS. Example: 120 units with index 12
        ' add 10 and 30 units with index 6 add 5, so the box shows 15.00. A row whose index is not
        ' above 0 adds nothing; while the box is still 0 the next ticked row can start the sum.
        For Linha = 0 To dgv_Pesquisa_Itens.RowCount - 1

          If dgv_Pesquisa_Itens.Rows(Linha).Cells("X_EMBALAR").Value = True Then

            If txt_NrQuantidade.Text = 0 Then
              Fator_Conversao = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_INDICE", "TBL_MATERIAIS", "CD_MATERIAL  = " & dgv_Pesquisa_Itens.Rows(Linha).Cells("CD_MATERIAL").Value)

              ' Fator_Conversao is text; the comparison with 0 converts it to a number.
              If Fator_Conversao > 0 Then
                txt_NrQuantidade.Text = CDbl(txt_NrQuantidade.Text) + (CDbl(dgv_Pesquisa_Itens.Rows(Linha).Cells("NR_QUANTIDADE").Value) / CDbl(Fator_Conversao))
                txt_NrQuantidade.Text = Format(txt_NrQuantidade.Text, "Standard")
                SomaQtde = True
              End If
            Else
              If SomaQtde Then
                Fator_Conversao = Funcoes.Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "NR_INDICE", "TBL_MATERIAIS", "CD_MATERIAL  = " & dgv_Pesquisa_Itens.Rows(Linha).Cells("CD_MATERIAL").Value)

                If Fator_Conversao > 0 Then
                  txt_NrQuantidade.Text = CDbl(txt_NrQuantidade.Text) + (CDbl(dgv_Pesquisa_Itens.Rows(Linha).Cells("NR_QUANTIDADE").Value) / CDbl(Fator_Conversao))
                  txt_NrQuantidade.Text = Format(txt_NrQuantidade.Text, "Standard")
                  SomaQtde = True
                End If
              End If
            End If

          End If

        Next

        frm_Principal.st_Status.Text = "Aguarde... Gravando Volumes."
        Application.DoEvents()

        ' Inserts the package with the order code, the typed kind, brand and unit (single quotes
        ' doubled so they stay inside the SQL literals) and the four numbers.
        CnBanco.Execute("INSERT INTO DBO.TBL_PEDIDOS_ITENS_VOLUMES " & _
                        "(    CD_PEDIDO,           DS_ESPECIE_VOLUME,             DS_MARCA_VOLUME, " & _
                        "            DS_UNIDADE_VOLUME,            NR_QUANTIDADE_VOLUME, " & _
                        "                                      NR_PESO_LIQUIDO_VOLUME, " & _
                        "                                      NR_PESO_BRUTO_VOLUME, " & _
                        "                                      NR_VOLUME)" & _
                        "VALUES                                    (" & Cod_Pedido & ", '" & Replace(txt_Especie.Text, "'", "''") & "', '" & Replace(txt_Marca.Text, "'", "''") & "', '" & Replace(txt_Unidade.Text, "'", "''") & "', " & _
                        Replace(CStr(CDbl(txt_NrQuantidade.Text)), ",", ".") & _
                        ", " & Replace(CStr(CDbl(txt_NrPeso_Liquido.Text)), ",", ".") & _
                        ", " & Replace(CStr(CDbl(txt_NrPeso_Bruto.Text)), ",", ".") & _
                        ", " & Replace(CStr(CDbl(txt_NrVolume.Text)), ",", ".") & ")")

        ' Must follow the insert directly: the returned identity is the key written into
        ' CD_ID_VOLUME of each ticked item below.
        Cd_Identity = Funcoes.Busca_Identity("TBL_PEDIDOS_ITENS_VOLUMES")

        ' Each ticked item gets the new package key plus the same kind, brand, unit, number,
        ' quantity and weights, located by its order and item codes.
        For Linha = 0 To dgv_Pesquisa_Itens.RowCount - 1

          If dgv_Pesquisa_Itens.Rows(Linha).Cells("X_EMBALAR").Value = True Then

            frm_Principal.st_Status.Text = "Aguarde... Atualizando Itens do Pedido."
            Application.DoEvents()

            CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS_ITENS SET CD_ID_VOLUME = " & Cd_Identity & ", " & _
                            "DS_UNIDADE_VOLUME = '" & Replace(txt_Unidade.Text, "'", "''") & "', " & _
                            "DS_ESPECIE_VOLUME = '" & Replace(txt_Especie.Text, "'", "''") & "', " & _
                            "DS_MARCA_VOLUME = '" & Replace(txt_Marca.Text, "'", "''") & "', " & _
                            "NR_VOLUME = " & Replace(CStr(CDbl(txt_NrVolume.Text)), ",", ".") & ", " & _
                            "NR_QUANTIDADE_VOLUME = " & Replace(CStr(CDbl(txt_NrQuantidade.Text)), ",", ".") & ", " & _
                            "NR_PESO_LIQUIDO_VOLUME = " & Replace(CStr(CDbl(txt_NrPeso_Liquido.Text)), ",", ".") & ", " & _
                            "NR_PESO_BRUTO_VOLUME = " & Replace(CStr(CDbl(txt_NrPeso_Bruto.Text)), ",", ".") & _
                            " WHERE CD_PEDIDO = " & dgv_Pesquisa_Itens.Rows(Linha).Cells("CD_PEDIDO").Value & " AND CD_ITEM = " & dgv_Pesquisa_Itens.Rows(Linha).Cells("CD_ITEM").Value)

          End If

        Next

        ' Rebuilds the work table from the updated order items and reloads both grids, so the new
        ' package and its linked items show at once.
        Localizar()

        Carrega_Grid_Volumes("(CD_ID IN (SELECT CD_ID_VOLUME FROM DBO.TBL_PEDIDOS_ITENS WHERE (CD_PEDIDO = " & Cod_Pedido & ")))")

        txt_NrPeso_Liquido.Text = 0
        txt_NrPeso_Bruto.Text = 0

        Cd_Identity = String.Empty

        Formata_Campos()

        MsgBox("Arquivos Gerados com Sucesso.", vbInformation, My.Application.Info.Title)

      End If

      frm_Principal.st_Status.Text = "Pronto."

    Catch ex As Exception
      Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
    End Try

  End Sub

  ''' <summary>
  ''' Writes each row of the package grid back to the package table by CD_ID: quantity, gross and
  ''' net weight as shown in the cells, so edits made in the grid are saved. Every row is written,
  ''' changed or not.
  ''' </summary>
  Private Sub Atualiza_Quantidades_Volumes()

    Try

      If dgv_Pesquisa_Volumes.RowCount <= 0 Then Exit Sub

      If dgv_Pesquisa_Volumes.IsCurrentCellDirty Or Ds_Pesquisa_Volumes.HasChanges Then
        ' Commits the cell being edited so its new value is the one read in the loop.
        dgv_Pesquisa_Volumes.EndEdit()
        Dim Cb_SqlComando As New System.Data.OleDb.OleDbCommandBuilder(Dt_Adapter_Volumes)
        Dim Dt_SelAlteracao As DataTable = Ds_Pesquisa_Volumes.Tables(0).GetChanges
      End If

      frm_Principal.st_Status.Text = "Aguarde... Atualizando Tabela Temporária."
      Application.DoEvents()

      Dim Linha As Integer

      For Linha = 0 To dgv_Pesquisa_Volumes.RowCount - 1

        ' Selecting and then deselecting each row, with DoEvents, shows which row is being written
        ' while the loop runs.
        dgv_Pesquisa_Volumes.Rows(Linha).Selected = True
        Application.DoEvents()

        ' Same decimal-comma swap as in Gerar_Volumes. An empty cell makes CDbl raise; the error
        ' goes to Trata_Erros and rows written before it stay updated.
        CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS_ITENS_VOLUMES SET NR_QUANTIDADE_VOLUME = " & Replace(CStr(CDbl(dgv_Pesquisa_Volumes.Rows(Linha).Cells("NR_QUANTIDADE_VOLUME").Value)), ",", ".") & _
                        ", NR_PESO_BRUTO_VOLUME = " & Replace(CStr(CDbl(dgv_Pesquisa_Volumes.Rows(Linha).Cells("NR_PESO_BRUTO_VOLUME").Value)), ",", ".") & ", " & _
                        "NR_PESO_LIQUIDO_VOLUME = " & Replace(CStr(CDbl(dgv_Pesquisa_Volumes.Rows(Linha).Cells("NR_PESO_LIQUIDO_VOLUME").Value)), ",", ".") & _
                        " WHERE CD_ID = " & dgv_Pesquisa_Volumes.Rows(Linha).Cells("CD_ID").Value)

        dgv_Pesquisa_Volumes.Rows(Linha).Selected = False
        Application.DoEvents()

      Next Linha

      dgv_Pesquisa_Volumes.Focus()

      MsgBox("QUANTIDADES ATUALIZADAS COM SUCESSO!", vbInformation, My.Application.Info.Title)

    Catch ex As Exception
      Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
    End Try

  End Sub

  ''' <summary>
  ''' Right-aligns numeric headers by fixed column position, so reordering designer columns changes
  ''' which headers get aligned.
  ''' </summary>
  Private Sub Alinha_Header()

    Try

      dgv_Pesquisa_Itens.Columns(4).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
      dgv_Pesquisa_Itens.Columns(5).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
      dgv_Pesquisa_Itens.Columns(6).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

      dgv_Pesquisa_Volumes.Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
      dgv_Pesquisa_Volumes.Columns(4).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
      dgv_Pesquisa_Volumes.Columns(5).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

      ' Set in Load, before Shown first binds the grids, so the grids keep only their designer
      ' columns instead of adding one per selected field.
      dgv_Pesquisa_Itens.AutoGenerateColumns = False
      dgv_Pesquisa_Volumes.AutoGenerateColumns = False

    Catch ex As Exception
      Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
    End Try

  End Sub

  ''' <summary>
  ''' Hands the form to the shared Libera_Form when it closes.
  ''' </summary>
  Private Sub frm_Pedidos_Itens_Volumes_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

    Try
      Libera_Form(Me)
    Catch ex As Exception
      Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
    End Try

  End Sub

  ''' <summary>
  ''' Shortcut keys: the search key reruns Localizar, the info key shows details of the work table,
  ''' and the exit key closes the form; each acts only when Shift is not held (e.Shift = 0 means
  ''' False).
  ''' </summary>
  Private Sub frm_Pedidos_Itens_Volumes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

    Try

      If e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
        e.Handled = False
        Localizar()
      End If

      ' Returns at once so the exit test below is not reached for this key press.
      If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
        e.Handled = False
        Informacao_Tabelas(Me, "TMP_PEDIDOS_ITENS_VOLUMES")
        Exit Sub
      End If

      If e.KeyCode = Cd_Sair And e.Shift = 0 Then
        e.Handled = False
        Me.Close()
      End If

    Catch ex As Exception
      Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
    End Try

  End Sub

  ''' <summary>
  ''' Passes every key press to Enter_Tab with the form.
  ''' </summary>
  Private Sub frm_Pedidos_Itens_Volumes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

    Try
      Enter_Tab(Me, e)
    Catch ex As Exception
      Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
    End Try

  End Sub

  ''' <summary>
  ''' Toolbar buttons send the matching shortcut key instead of calling methods, so KeyDown is the
  ''' single place each action runs.
  ''' </summary>
  Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click

    Try
      SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
    Catch ex As Exception
      Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
    End Try

  End Sub

  Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click

    ' Simulando o pressionamento de uma tecla através do menu

    Try
      SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Cd_Ajuda) & "}")
    Catch ex As Exception
      Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
    End Try

  End Sub

  Private Sub btn_Informacao_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click

    ' Simulando o pressionamento de uma tecla através do menu

    Try
      SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Cd_InfoTab) & "}")
    Catch ex As Exception
      Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
    End Try

  End Sub

  Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click

    Try
      SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Cd_Sair) & "}")
    Catch ex As Exception
      Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
    End Try

  End Sub

  Private Sub frm_Pedidos_Itens_Volumes_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    Try

      Call Get_Permissao_Usuario(TbPermissoes, Me)

      Dicas_BarraMenu(Me, bar_Menu)
      Carrega_Imagens()
      Carrega_Configuracoes_Formulario(Me)

      Cria_TxtFoco(Me)

      Formata_Campos()
      Alinha_Header()

    Catch ex As Exception
      Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
    End Try

  End Sub

  ''' <summary>
  ''' Gerar_Volumes catches and reports its own errors, so no Try is placed here.
  ''' </summary>
  Private Sub btn_Executar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Executar.Click

    Gerar_Volumes()

  End Sub

  ''' <summary>
  ''' Runs after Load has set permissions, images and grid options. The order code is read from the
  ''' quick order form's label only when that form opened this one, and the caption then shows the
  ''' order number.
  ''' </summary>
  Private Sub frm_Pedidos_Itens_Volumes_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

    If frm_Chamou = "frm_Pedidos_Rapido" Then
      Cod_Pedido = frm_Pedidos_Rapido.lbl_Cod.Text
      Me.Text = Me.Text & " PEDIDO NR.: " & Cod_Pedido
    End If

    ' First fill of both grids, whichever form opened this one.
    Localizar()

  End Sub

  Private Sub txt_NrVolume_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrVolume.GotFocus
    ComFocus(Me, txt_NrVolume, "Número do Volume.")
  End Sub

  ''' <summary>
  ''' The typed key is replaced by the character NumerosP returns for its code; the decimal boxes
  ''' use NumerosD, which also receives the active control's current text.
  ''' </summary>
  Private Sub txt_NrVolume_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrVolume.KeyPress
    e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
  End Sub

  Private Sub txt_NrVolume_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrVolume.LostFocus
    SemFocus(Me, txt_NrVolume)
  End Sub

  Private Sub txt_NrPeso_Liquido_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrPeso_Liquido.GotFocus
    ComFocus(Me, txt_NrPeso_Liquido, "Peso Líquido.")
  End Sub

  Private Sub txt_NrPeso_Liquido_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrPeso_Liquido.LostFocus
    SemFocus(Me, txt_NrPeso_Liquido)
  End Sub

  Private Sub txt_NrPeso_Liquido_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrPeso_Liquido.KeyPress
    e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
  End Sub

  ''' <summary>
  ''' Reformats all four boxes when leaving the net weight box, except when its text equals the
  ''' shared txt_DescCampo value, which is then left as it is.
  ''' </summary>
  Private Sub txt_NrPeso_Liquido_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrPeso_Liquido.Validating

    Try

      If txt_NrPeso_Liquido.Text = txt_DescCampo Then Exit Sub

      Formata_Campos()

    Catch ex As Exception
      Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
    End Try

  End Sub

  Private Sub txt_NrPeso_Bruto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrPeso_Bruto.GotFocus
    ComFocus(Me, txt_NrPeso_Bruto, "Peso Bruto.")
  End Sub

  Private Sub txt_NrPeso_Bruto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrPeso_Bruto.LostFocus
    SemFocus(Me, txt_NrPeso_Bruto)
  End Sub

  Private Sub txt_NrPeso_Bruto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrPeso_Bruto.KeyPress
    e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
  End Sub

  ''' <summary>
  ''' Same as the net weight check: reformat on leave unless the text equals txt_DescCampo.
  ''' </summary>
  Private Sub txt_NrPeso_Bruto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrPeso_Bruto.Validating

    Try

      If txt_NrPeso_Bruto.Text = txt_DescCampo Then Exit Sub

      Formata_Campos()

    Catch ex As Exception
      Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
    End Try

  End Sub

  Private Sub txt_NrQuantidade_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrQuantidade.GotFocus
    ComFocus(Me, txt_NrQuantidade, "Quantidade.")
  End Sub

  Private Sub txt_NrQuantidade_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrQuantidade.LostFocus
    SemFocus(Me, txt_NrQuantidade)
  End Sub

  Private Sub txt_NrQuantidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrQuantidade.KeyPress
    e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
  End Sub

  ''' <summary>
  ''' Same leave check for the quantity box.
  ''' </summary>
  Private Sub txt_NrQuantidade_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrQuantidade.Validating

    Try

      If txt_NrQuantidade.Text = txt_DescCampo Then Exit Sub

      Formata_Campos()

    Catch ex As Exception
      Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
    End Try

  End Sub

  Private Sub txt_Especie_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Especie.GotFocus
    ComFocus(Me, txt_Especie, "Nome da Espécie.")
  End Sub

  Private Sub txt_Especie_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Especie.LostFocus
    SemFocus(Me, txt_Especie)
  End Sub

  ''' <summary>
  ''' Kind, brand and unit boxes pass each typed character through Funcoes.Letras with False and
  ''' keep what it returns.
  ''' </summary>
  Private Sub txt_Especie_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Especie.KeyPress
    e.KeyChar = Funcoes.Letras(e.KeyChar, False)
  End Sub

  Private Sub txt_Marca_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Marca.GotFocus
    ComFocus(Me, txt_Marca, "Nome da Marca.")
  End Sub

  Private Sub txt_Marca_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Marca.LostFocus
    SemFocus(Me, txt_Marca)
  End Sub

  Private Sub txt_Marca_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Marca.KeyPress
    e.KeyChar = Funcoes.Letras(e.KeyChar, False)
  End Sub

  Private Sub txt_Unidade_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Unidade.GotFocus
    ComFocus(Me, txt_Unidade, "Digite a Unidade.")
  End Sub

  Private Sub txt_Unidade_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Unidade.LostFocus
    SemFocus(Me, txt_Unidade)
  End Sub

  Private Sub txt_Unidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Unidade.KeyPress
    e.KeyChar = Funcoes.Letras(e.KeyChar, False)
  End Sub

  ''' <summary>
  ''' Any content click in the items grid, such as ticking a box, reloads the package grid for the
  ''' order; the items grid itself is not reloaded.
  ''' </summary>
  Private Sub dgv_Pesquisa_Itens_CellContentClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgv_Pesquisa_Itens.CellContentClick

    If dgv_Pesquisa_Itens.RowCount > 0 Then
      Carrega_Grid_Volumes("(CD_ID IN (SELECT CD_ID_VOLUME FROM DBO.TBL_PEDIDOS_ITENS WHERE (CD_PEDIDO = " & Cod_Pedido & ")))")
    End If

  End Sub

  ''' <summary>
  ''' Removes a package: only clicks in the BTN_EXCLUIR_VOLUME column act, and only after the user
  ''' confirms.
  ''' </summary>
  Private Sub dgv_Pesquisa_Volumes_CellContentClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgv_Pesquisa_Volumes.CellContentClick

    Try

      If dgv_Pesquisa_Volumes.Columns(e.ColumnIndex).Name = "BTN_EXCLUIR_VOLUME" Then

        If MsgBox("Confirma Remover Volume " & dgv_Pesquisa_Volumes.CurrentRow.Cells("DS_ESPECIE_VOLUME").Value & " ?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbNo Then Exit Sub

        Dim Rst As New ADODB.Recordset
        Dim StrSql As String

        With Rst
          .ActiveConnection = CnBanco
          .CursorLocation = ADODB.CursorLocationEnum.adUseClient
          ' Finds the items of this order linked to the package in the current row, by its CD_ID.
          StrSql = "SELECT CD_ITEM FROM DBO.TBL_PEDIDOS_ITENS WHERE (CD_PEDIDO = " & Cod_Pedido & ") AND (CD_ID_VOLUME = " & dgv_Pesquisa_Volumes.CurrentRow.Cells("CD_ID").Value & ")"
          Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, StrSql)
          StrSql = String.Empty

          ' Each linked item has its package fields emptied: key and texts set to NULL, numbers
          ' set to 0. The WHERE also checks CD_ID_VOLUME, so only items still linked to this
          ' package are touched.
          If .RecordCount > 0 Then
            While Not .EOF
              CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS_ITENS SET CD_ID_VOLUME = NULL, DS_UNIDADE_VOLUME = NULL, DS_ESPECIE_VOLUME = NULL, DS_MARCA_VOLUME = NULL, NR_VOLUME = 0, NR_QUANTIDADE_VOLUME = 0, NR_PESO_LIQUIDO_VOLUME = 0, NR_PESO_BRUTO_VOLUME = 0 WHERE CD_PEDIDO = " & Cod_Pedido & " AND CD_ITEM = " & Rst.Fields.Item("CD_ITEM").Value & " AND CD_ID_VOLUME = " & dgv_Pesquisa_Volumes.CurrentRow.Cells("CD_ID").Value)
              .MoveNext()
            End While
          End If

          ' The recordset is closed before the package row is deleted.
          .Close()
        End With

        Rst = Nothing

        frm_Principal.st_Status.Text = "Aguarde... Excluindo Volume."
        Application.DoEvents()

        ' The package row is deleted only after its items are unlinked, so no item is left
        ' pointing at a removed CD_ID.
        CnBanco.Execute("DELETE FROM DBO.TBL_PEDIDOS_ITENS_VOLUMES WHERE CD_ID = " & dgv_Pesquisa_Volumes.CurrentRow.Cells("CD_ID").Value)
        ' After the delete, any package row of this order no longer referenced by its items is
        ' also removed.
        Executar_Consulta("DELETE FROM DBO.TBL_PEDIDOS_ITENS_VOLUMES WHERE (CD_PEDIDO = ?) AND (CD_ID NOT IN (SELECT CD_ID_VOLUME FROM DBO.TBL_PEDIDOS_ITENS WHERE (CD_PEDIDO = " & Cod_Pedido & ")))", CLng(Cod_Pedido))
        ' Reloads the work table and both grids so the removed package and the unlinked items
        ' show.
        Localizar()

      End If

    Catch ex As Exception
      Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
    End Try

  End Sub

  ''' <summary>
  ''' Button runs the write-back of package totals from the package grid.
  ''' </summary>
  Private Sub btn_Atualizar_Qtde_Volumes_Click(sender As System.Object, e As System.EventArgs) Handles btn_Atualizar_Qtde_Volumes.Click
    Atualiza_Quantidades_Volumes()
  End Sub

End Class
