' Maintains the counted items of one entry-invoice conference, whose header lives on
' frm_NotaFiscal_Entrada_Conferencia and is read from that form's labels. On Load a system setting
' is read. On Shown the user's permissions, the shared recordsets, a blank entry, the header, the
' item count and the grid are prepared in that order. Items reach the table in two ways: a
' collector text file is parsed line by line and merged into existing rows by material, and
' quantities edited in the grid are written back by the Executar button. Toolbar buttons only send
' their shortcut key, so every action runs through the form's KeyDown handler. Controla_Botoes
' keeps button states and the before/after screen snapshots in step with what is on screen.
Imports ADODB
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.DateTime
Imports System.IO
Imports Mivorio.Empresarial.Bibliotecas
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Utilitarios
Imports Color = System.Drawing.Color

Public Class frm_NotaFiscal_Entrada_Conferencia_Itens_Manutencao

  ''' <summary>
  ''' Form-level recordset for item rows. Localizar opens one item into it, and the collector import
  ''' reuses it for every line it merges, closing it before each reopen. Novo(2) and FormClosed
  ''' close it.
  ''' </summary>
  Dim TbConferenciaItens As New ADODB.Recordset
  ''' <summary>
  ''' Row-count query for the conference. Carrega_Totais_Itens builds it once on first use and
  ''' afterwards only requeries it.
  ''' </summary>
  Dim TbConferencia_Total As New ADODB.Recordset
  ''' <summary>
  ''' Current user's permission row for this form, filled in the Shown handler. Controla_Botoes,
  ''' Relatorio and FormClosing read its X_INCLUIR, X_EXCLUIR and X_ALTERAR flags, so they must not
  ''' run before it is opened.
  ''' </summary>
  Dim TbPermissoes As New ADODB.Recordset
  Dim Linha_Atual As Integer
  ''' <summary>
  ''' True when the selected product's unit is whole. It is set after every product validation or
  ''' search, and it picks which key filter txt_NrQuantidade_KeyPress applies.
  ''' </summary>
  Dim X_Unidade_Inteira As Boolean
  
  ''' <summary>
  ''' Read from the system defaults on Load. When True, a collector code left unmatched by the first
  ''' lookup gets a second pass with an extra identification condition.
  ''' </summary>
  Dim X_Pesquisa_Cod_Identificacao_Vinculado As Boolean = False
  ''' <summary>
  ''' Screen snapshots handed to Procedures.Grava_Vetor_Dados_Tela. A length of one (the ReDim(0)
  ''' state) means there is no previous snapshot, so the first record loaded after Novo is captured
  ''' but not compared.
  ''' </summary>
  Dim Vetor_Dados_Atual(0) As String
  Dim Vetor_Dados_Anterior(0) As String

  ''' <summary>
  ''' Atualiza permissões do formulário, bem como títulos (nome + permissão de alteração).
  ''' </summary>
  ''' <remarks></remarks>
  Private Function Get_Permissao_User_OLD() As Byte

    ' Opens the permission view for this form's name and the logged-in user into TbPermissoes. It
    ' appends a read-only mark to the title when none of the three flags is set. The function's
    ' own value stays Nothing, which for Byte is 0.
    Try

      st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
      Application.DoEvents()

      Dim Sql$ = ""

      Get_Permissao_User_OLD = Nothing

      With TbPermissoes
        .ActiveConnection = ConexaoBd.CnBanco
        .CursorLocation = CursorLocationEnum.adUseClient
      End With

      Sql = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS " +
            "WHERE (DS_NOMEFORM = '" + Me.Name + "') AND (CD_CODUSUARIO = " + CStr(Codigo_Usuario) + ")"

      Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, Sql)
      Sql = String.Empty

      ' Only the current row is inspected. With no matching row, reading Fields at EOF raises, the
      ' catch reports it and the title is left unchanged.
      If TbPermissoes.Fields("X_INCLUIR").Value = False And
         TbPermissoes.Fields("X_EXCLUIR").Value = False And
         TbPermissoes.Fields("X_ALTERAR").Value = False Then
        Me.Text = Me.Text + " - SOMENTE LEITURA"
      End If

    Catch ex As Exception
      Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
    End Try

  End Function

  ''' <summary>
  ''' Carrega imagens da barra principal do menu.
  ''' </summary>
  ''' <remarks></remarks>
  Private Sub Carrega_Imagens()

    Try
      ' Icons are taken by fixed index from the main form's shared image list, so reordering that
      ' list changes every button here.
      bar_Menu.ImageList = frm_Principal.img_Menus

      btn_Novo.Image = frm_Principal.img_Menus.Images(0)
      btn_Editar.Image = frm_Principal.img_Menus.Images(1)
      btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
      btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
      btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
      btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
      btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
      btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
      btn_Sair.Image = frm_Principal.img_Menus.Images(9)
      btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
      btn_Localizar_Arquivo.Image = frm_Principal.img_Menus.Images(130)
      btn_Executar.Image = frm_Principal.img_Menus.Images(20)

    Catch ex As Exception
      Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
    End Try

  End Sub

  ''' <summary>
  ''' Configura Menu.
  ''' </summary>
  ''' <param name="Comando">Incluir / Alterar / Excluir.</param>
  ''' <remarks></remarks>
  Private Sub Controla_Botoes(Comando As Byte)

    Try

      st_Status.Text = "Aguarde... Configurando Menu."
      Application.DoEvents()

      ' With no insert, delete or alter right, the form is read-only whatever Comando says. Fields
      ' go through Habilita_Campo mode 2 and the editing buttons stay off.
      If TbPermissoes.Fields("X_INCLUIR").Value = False And
         TbPermissoes.Fields("X_EXCLUIR").Value = False And
         TbPermissoes.Fields("X_ALTERAR").Value = False Then

        Procedures.Habilita_Campo(2, Me)
        btn_Novo.Enabled = False
        btn_Salvar.Enabled = False
        btn_Editar.Enabled = False
        btn_Excluir.Enabled = False

      Else

        ' Comando 1 prepares a blank entry. Comando 3 unlocks fields for editing, and only with
        ' the alter right. Comando 4 follows a record load from the grid or Localizar. Any other
        ' value changes nothing but the status text.
        Select Case Comando

          Case 1 'Incluir

            Procedures.Habilita_Campo(2, Me)

            btn_Salvar.Enabled = False
            btn_Excluir.Enabled = False

            ' Resetting both snapshots to length one stops the next case-4 call from comparing
            ' against data from the previous record.
            ReDim Vetor_Dados_Atual(0)
            ReDim Vetor_Dados_Anterior(0)

            btn_Novo.Enabled = False
            btn_Editar.Enabled = False
            btn_Cancelar.Enabled = True
            If txt_Produto.Enabled = True Then
              txt_Produto.Focus()
            End If

            ' Formata_Campos puts the default quantity 1 and total 0 in place before the header
            ' fields are copied from the parent form.
            Formata_Campos()

            Carrega_Dados_Cabecalho()

            frm_Principal.ErrorProvider.Clear()

          Case 3 'Editar

            ' Without the alter right nothing is unlocked, even though the menu is otherwise
            ' active. Delete is enabled alongside edit only when X_EXCLUIR is also set.
            If TbPermissoes.Fields("X_ALTERAR").Value = True Then

              Procedures.Habilita_Campo(1, Me)

              btn_Salvar.Enabled = True
              btn_Editar.Enabled = False

              If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                btn_Excluir.Enabled = True
              Else
                btn_Excluir.Enabled = False
              End If

              btn_Cancelar.Enabled = True

            End If

          Case 4 'Clique Grid

            btn_Salvar.Enabled = False
            btn_Excluir.Enabled = False
            btn_Novo.Enabled = False
            btn_Editar.Enabled = False

            ' After a load the fields are locked again with mode 2 and Cancelar is disabled, since
            ' there is no pending edit to abandon.
            Procedures.Habilita_Campo(2, Me)
            btn_Cancelar.Enabled = False

            frm_Principal.ErrorProvider.Clear()

            'preenche vetor com dados 
            Vetor_Dados_Atual = Procedures.Carrega_Vetor_Dados_Tela(Me)
            ' The snapshot just read is compared with the previous one only when that previous one
            ' holds data (length above one). Afterwards the current snapshot becomes the baseline,
            ' so each load is compared with the load before it.
            If Vetor_Dados_Anterior.Length > 1 Then
              Procedures.Grava_Vetor_Dados_Tela(Me, "TBL_COMPRAS_NOTAFISCAL_ENTRADA_CONFERENCIA_ITENS", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
            End If
            Vetor_Dados_Anterior = Vetor_Dados_Atual

        End Select

      End If

      st_Status.Text = "Pronto."

    Catch ex As Exception
      Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
    End Try

  End Sub

  ''' <summary>
  ''' Imprime relatório de consulta.
  ''' </summary>
  ''' <remarks></remarks>
  Private Sub Relatorio()

    Try

      ' An unsaved record (no numeric ID) goes through Gravar first, and the report is abandoned
      ' if the ID is still not numeric. A saved record in edit state (alter right and Editar
      ' disabled) only gets an optional save prompt.
      If IsNumeric(lbl_ID.Text) <> True Then
        Gravar(0)
        If IsNumeric(lbl_ID.Text) <> True Then
          Exit Sub
        End If
      ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso btn_Editar.Enabled = False Then
        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo,
                  My.Application.Info.Title) = MsgBoxResult.Yes Then
          Gravar(0)
        End If
      End If

      st_Status.Text = "Aguarde... Configurando Relatório."
      Application.DoEvents()

      Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

      ' The selection formula filters by the conference number in ed_Solicitacao, so the report
      ' covers the whole conference, not just the item on screen.
      Ds_Formula_Relatorio = "{SEL_COMPRAS_NOTAFISCAL_ENTRADA_CONFERENCIA.CD_CONFERENCIA} = " + ed_Solicitacao.Text

      Procedures.Centra_Relatorio("rel_Compras_Socilitacao.lay",
                                  "DADOS DA CONFERÊNCIA DE COMPRA.",
                                  "Relatório de Conferência de Compra")

    Catch ex As Exception
      Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
    End Try

  End Sub

  Private Sub Alterar()

  End Sub

  ''' <summary>
  ''' Confirma cancelamento de alterações.
  ''' </summary>
  ''' <remarks></remarks>
  Private Sub Cancelar()

    Try

      MsgBox("Cancelar Alterações?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title)

    Catch ex As Exception
      Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
    End Try

  End Sub

  Private Sub Excluir()

  End Sub

  Private Sub Gravar(Comando As Byte)

  End Sub

  ''' <summary>
  ''' Pesquisa dados do item da conferência.
  ''' </summary>
  ''' <remarks></remarks>
  Private Sub Localizar()

    Try

      ' Codigo_Pesquisado carries the item number to load. Zero means nothing was requested, so
      ' the method returns without touching the screen.
      If Codigo_Pesquisado = 0 Then
        Exit Sub
      End If

      Procedures.Type_Cast(Me)

      frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
      Application.DoEvents()

      Procedures.Loading_Inicia(False)

      Dim Sql$

      With TbConferenciaItens
        If .State = 1 Then .Close()

        ' The conference number comes straight from the parent form's lbl_Cod label, so that form
        ' must still hold a loaded conference. The item is matched by CD_ITEM within it.
        Sql = "SELECT * FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA_CONFERENCIA_ITENS " +
              "WHERE (CD_CONFERENCIA = " + frm_NotaFiscal_Entrada_Conferencia.lbl_Cod.Text + ") AND " +
              "(CD_ITEM = " & Codigo_Pesquisado & ")"
        .Open(Sql,, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic, -1)
        ' Reset at once so a later Shown or grid action does not reload the same item again.
        Codigo_Pesquisado = 0
        Sql = String.Empty

        ' With no match, Controla_Botoes(4) still runs to lock the fields and take a snapshot. The
        ' header reload is skipped and the fields keep their previous text.
        If .RecordCount <= 0 Then
          Controla_Botoes(4)
          Procedures.Loading_Fim(False)
          Exit Sub
        End If

        ' Each value is copied only when it is numeric or a date, so a null column keeps whatever
        ' the control already held instead of raising on conversion.
        If IsNumeric(.Fields("CD_ID").Value) Then lbl_ID.Text = .Fields("CD_ID").Value
        If IsNumeric(.Fields("CD_ITEM").Value) Then ed_Item.Text = .Fields("CD_ITEM").Value
        If IsNumeric(.Fields("CD_MATERIAL").Value) Then txt_Produto.Text = .Fields("CD_MATERIAL").Value
        If IsNumeric(.Fields("NR_QUANTIDADE").Value) Then txt_NrQuantidade.Text = .Fields("NR_QUANTIDADE").Value
        If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
        If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

        st_Status.Text = "Aguarde... Atualizando Relacionamentos."
        Application.DoEvents()

        'Relacionamentos.
        If IsDBNull(.Fields("DS_LOGIN").Value) = False Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
        If IsDBNull(.Fields("DS_LOGINAT").Value) = False Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
        If IsDBNull(.Fields("DS_MATERIAL").Value) = False Then lbl_Produto.Text = .Fields("DS_MATERIAL").Value

      End With

      ' Header and buttons are refreshed after the fields are filled, which lets the case-4
      ' snapshot capture the loaded values.
      Carrega_Dados_Cabecalho()
      Controla_Botoes(4)
      Procedures.Loading_Fim(False)

      frm_Principal.st_Status.Text = "Pronto."

    Catch ex As Exception
      Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
    End Try

  End Sub

  ''' <summary>
  ''' Prepara novos dados para registro.
  ''' </summary>
  ''' <remarks></remarks>
  Private Sub Novo(Comando As Byte)

    Try

      ' While the parent conference's status text equals 2, no new entry is prepared. The text is
      ' converted for the numeric comparison, so a non-numeric status raises and is reported by
      ' the catch.
      If frm_NotaFiscal_Entrada_Conferencia.ed_Status.Text = 2 Then
        Exit Sub
      End If

      st_Status.Text = "Aguarde... Adicionando Novo Registro."
      Application.DoEvents()

      ' Comando 0 is the interactive path, used by the shortcut key and by Shown. It requires the
      ' Novo button to be enabled. When Editar is disabled, it first offers to save the current
      ' entry.
      If Comando = 0 Then
        If btn_Novo.Enabled = False Then
          Exit Sub
        ElseIf btn_Editar.Enabled = False Then
          If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo,
                    My.Application.Info.Title) = MsgBoxResult.Yes Then
            Gravar(0)
          End If
        End If
      End If

      ' Comando 2, used after the bulk delete, closes the item recordset so no row from the
      ' deleted set stays open in it.
      If Comando = 2 Then
        If TbConferenciaItens.State = 1 Then TbConferenciaItens.Close()
      End If

      ' Fields are reset and formatted before Controla_Botoes(1) clears the snapshots and reloads
      ' the header.
      Procedures.Type_Cast(Me)

      Formata_Campos()
      Controla_Botoes(1)

      st_Status.Text = "Pronto."

    Catch ex As Exception
      Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
    End Try

  End Sub

  Private Sub Carrega_Dados_Cabecalho()
    Try
      st_Status.Text = "Aguarde... Carregando dados Padrão."
      Application.DoEvents()

      ' Every header value is copied from the parent conference form. Its registration-date label
      ' must parse as a date; if it does not, the conversion throws, the catch reports it and
      ' ed_Usuario is left unfilled.
      ed_Solicitacao.Text = frm_NotaFiscal_Entrada_Conferencia.lbl_Cod.Text
      lbl_Fornecedor.Text = frm_NotaFiscal_Entrada_Conferencia.lbl_Fornecedor.Text
      ed_DtEmissao.Text = Format(CType(frm_NotaFiscal_Entrada_Conferencia.lbl_DtCadastro.Text, DateTime), "dd/MM/yyyy")
      ed_Usuario.Text = frm_NotaFiscal_Entrada_Conferencia.lbl_Usuario.Text

      st_Status.Text = "Pronto."
    Catch ex As Exception
      Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
    End Try
  End Sub

  Private Sub Carrega_Totais_Itens()

    Try

      st_Status.Text = "Aguarde... Atualizando Totais dos Itens."
      Application.DoEvents()

      Dim Sql$

      ' An empty Source means the count query was never opened, so it is built once with the
      ' conference number current at that moment. Later calls reuse that SQL and only requery, so
      ' the count always follows the conference of the first call.
      If TbConferencia_Total.Source = "" Then
        With TbConferencia_Total
          If .State = 1 Then .Close()

          Sql = "SELECT ISNULL(COUNT(*),0) AS NR_QUANTIDADE " +
                "FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_CONFERENCIA_ITENS " +
                "WHERE (CD_CONFERENCIA = " + ed_Solicitacao.Text + ")"

          Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbConferencia_Total, Sql)
          Sql = String.Empty
        End With
      End If

      With TbConferencia_Total

        .Requery()

        ' The figure shown as total is the number of item rows from COUNT(*), not the sum of their
        ' quantities. Three rows of 2.5 each show 3.00.
        ed_TotalQuantidade.Text = .Fields("NR_QUANTIDADE").Value

      End With

      ' Grid reload and field formatting happen on every call, so this method serves as the
      ' general refresh after any change to the items.
      Carrega_Grid_Itens()
      Formata_Campos()

    Catch ex As Exception
      Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
    End Try

  End Sub

  Private Sub Formata_Campos()

    Try

      st_Status.Text = "Aguarde... Formatando Campos."
      Application.DoEvents()

      ' Non-numeric fields get defaults (quantity 1, total 0) before formatting, so Format always
      ' receives a numeric value. Standard format gives two decimals with thousand separators in
      ' the current culture. For example, 1234.5 becomes 1,234.50 under en-US or 1.234,50 under
      ' pt-BR.
      If Not IsNumeric(txt_NrQuantidade.Text) Then
        txt_NrQuantidade.Text = 1
      End If

      If Not IsNumeric(ed_TotalQuantidade.Text) Then
        ed_TotalQuantidade.Text = 0
      End If

      txt_NrQuantidade.Text = Format(txt_NrQuantidade.Text, "Standard")
      ed_TotalQuantidade.Text = Format(ed_TotalQuantidade.Text, "Standard")

      st_Status.Text = "Pronto."

    Catch ex As Exception
      Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
    End Try

  End Sub

  Private Sub Carrega_Grid_Itens()

    Try

      Dim Ds = New DataSet
      Dim Bd = New BindingSource
      ' Items are listed in CD_ITEM order, so with contiguous numbering grid row index n holds
      ' item n+1. The selection logic below relies on that correspondence.
      Dim Sql$ = "SELECT * " +
                 "FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA_CONFERENCIA_ITENS " +
                 "WHERE (CD_CONFERENCIA = " + ed_Solicitacao.Text + ") " +
                 "ORDER BY CD_ITEM"

      st_Status.Text = "Aguarde... Pesquisando Itens."
      Application.DoEvents()

      Procedures.Loading_Inicia(False)

      ' Set_Data_Pesquisa fills the DataSet under the given table name, which must match the name
      ' used for DataMember below.
      Procedures.Set_Data_Pesquisa(Sql, Ds, "SEL_COMPRAS_NOTAFISCAL_ENTRADA_CONFERENCIA_ITENS", 0)

      Bd.DataSource = Ds
      Bd.DataMember = Ds.Tables("SEL_COMPRAS_NOTAFISCAL_ENTRADA_CONFERENCIA_ITENS").TableName
      dgv_Detalhamento.DataSource = Bd

      If dgv_Detalhamento.RowCount = 0 Then
        st_Status.Text = "Nenhum Registro Localizado."
      Else
        If dgv_Detalhamento.RowCount > 0 Then
          dgv_Detalhamento.ClearSelection()

          ' The item in ed_Item is highlighted by position. With 5 rows, item 3 selects row index
          ' 2, while item 7 (beyond the count) selects the last row, index 4.
          If IsNumeric(ed_Item.Text) = True Then
            If ed_Item.Text > dgv_Detalhamento.RowCount Then
              dgv_Detalhamento.Rows.Item(dgv_Detalhamento.RowCount - 1).Selected = True
            Else
              dgv_Detalhamento.Rows.Item(ed_Item.Text - 1).Selected = True
            End If
          End If
        End If

        ' Rows without a numeric CD_MATERIAL are tinted. The collector import stores codes it
        ' could not match with a null material and the raw code as description, so these rows mark
        ' unrecognised products.
        For I = 0 To dgv_Detalhamento.RowCount - 1
          If Not IsNumeric(dgv_Detalhamento.Rows(I).Cells("CD_MATERIAL").Value) Then
            dgv_Detalhamento.Rows(I).DefaultCellStyle.BackColor = Color.MistyRose
          End If
        Next
      End If

      Procedures.Loading_Fim(False)

      Dim Sql_Aux = String.Empty
      st_Status.Text = "Pronto."

    Catch ex As Exception
      Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
    End Try

  End Sub

  Private Sub Atualiza_Item()
    Try

      ' Renumbers the conference's items to 1, 2, 3 and so on in their current CD_ITEM order. For
      ' example, items 2, 5 and 9 become 1, 2 and 3. Each UPDATE targets a row by its old number,
      ' read from the client-side copy in Tb_Aux, so the updates do not disturb the loop's own
      ' rows.
      Dim Tb_Aux As New ADODB.Recordset
      Dim Sql$

      With Tb_Aux
        .ActiveConnection = ConexaoBd.CnBanco
        .CursorLocation = CursorLocationEnum.adUseClient

        Sql = "SELECT * " +
                "FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_CONFERENCIA_ITENS " +
                "WHERE (CD_CONFERENCIA = " + ed_Solicitacao.Text + ") ORDER BY CD_ITEM"

        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb_Aux, Sql)
        Sql = String.Empty

        ' Rows come in ascending order, and with distinct positive numbers the k-th row's old
        ' number is at least k. So a new number never equals the old number of a row still to be
        ' processed.
        If .RecordCount > 0 Then
          Dim Item = 1
          .MoveFirst()
          Do While Not .EOF
            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_CONFERENCIA_ITENS " +
                                "SET CD_ITEM = " & Item &
                                " WHERE (CD_CONFERENCIA = " & ed_Solicitacao.Text & ") AND " &
                                "(CD_ITEM = " & .Fields("CD_ITEM").Value & ")")
            Item += 1
            .MoveNext()
          Loop
        End If
        .Close()
        Tb_Aux = Nothing

      End With

    Catch ex As Exception
      Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
    End Try
  End Sub

  ''' <summary>
  ''' Alinha colunas da grid.
  ''' </summary>
  ''' <remarks></remarks>
  Private Sub Alinha_Header()

    Try

      ' Columns are addressed by position, so the grid needs at least four columns here. Shown
      ' calls this before Carrega_Totais_Itens binds any data, so those columns must already exist
      ' at that point.
      dgv_Detalhamento.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
      dgv_Detalhamento.Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
      dgv_Detalhamento.Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
      dgv_Detalhamento.Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

      ' Turning off auto-generation keeps later bindings from adding columns beyond the ones
      ' aligned here.
      dgv_Detalhamento.AutoGenerateColumns = False

    Catch ex As Exception
      Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
    End Try

  End Sub

  ''' <summary>
  ''' Limpa variáveis da memória.
  ''' </summary>
  ''' <remarks></remarks>
  Private Sub frm_NotaFiscal_Entrada_Conferencia_Itens_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

    Try

      ' State 1 is ADO's open state. Each recordset is closed only when open, because closing an
      ' already closed ADO recordset raises an error.
      If TbConferenciaItens.State = 1 Then TbConferenciaItens.Close()
      TbConferenciaItens = Nothing

      If TbConferencia_Total.State = 1 Then TbConferencia_Total.Close()
      TbConferencia_Total = Nothing

      If TbPermissoes.State = 1 Then TbPermissoes.Close()
      TbPermissoes = Nothing

      Procedures.Libera_Form(Me)

    Catch ex As Exception
      Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
    End Try

  End Sub

  ''' <summary>
  ''' Evento disparado a partir do pressionamento de teclas como atalhos para botões.
  ''' </summary>
  ''' <param name="e">Parâmetro de capitura das teclas pressionadas.</param>
  ''' <remarks></remarks>
  Private Sub frm_NotaFiscal_Entrada_Conferencia_Itens_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

    Try

      ' Every shortcut fires only without Shift. The toolbar buttons send these same keys, so
      ' keyboard and mouse follow one path. Each branch exits after its action, so one keystroke
      ' triggers at most one command.
      If e.KeyCode = Cd_Novo And e.Shift = 0 Then
        e.Handled = False

        ' The product field takes focus before the reset, so typing resumes there once the blank
        ' entry is ready.
        If txt_Produto.Enabled = True Then
          txt_Produto.Focus()
        End If
        Novo(0)

        Exit Sub
      End If

      If e.KeyCode = Cd_Salvar And e.Shift = 0 Then
        e.Handled = False

        Gravar(0)

        Exit Sub
      End If

      If e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
        e.Handled = False

        Relatorio()

        Exit Sub
      End If

      If e.KeyCode = Cd_Editar And e.Shift = 0 Then
        e.Handled = False

        Alterar()

        Exit Sub
      End If

      If e.KeyCode = Cd_Excluir And e.Shift = 0 Then
        e.Handled = False

        Excluir()

        Exit Sub
      End If

      If e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
        e.Handled = False

        If txt_Produto.Enabled = True Then
          txt_Produto.Focus()
        End If
        Cancelar()

        Exit Sub
      End If

      If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
        e.Handled = False

        ' Passes both the base table and the view name, so the information shown covers the table
        ' that is written and the view that is read.
        Procedures.Informacao_Tabelas(Me, "TBL_COMPRAS_NOTAFISCAL_ENTRADA_CONFERENCIA_ITENS", "SEL_COMPRAS_NOTAFISCAL_ENTRADA_CONFERENCIA_ITENS")

        Exit Sub
      End If

      If e.KeyCode = Cd_Sair And e.Shift = 0 Then
        e.Handled = False

        Me.Close()

        Exit Sub
      End If

    Catch ex As Exception
      Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
    End Try

  End Sub

  ''' <summary>
  ''' Evento disparado a partir do pressionamento de teclas como "Enter", passando a ação para "Tab".
  ''' </summary>
  ''' <param name="e">Parâmetro de capitura das teclas pressionadas.</param>
  ''' <remarks></remarks>
  Private Sub frm_NotaFiscal_Entrada_Conferencia_Itens_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress

    Try

      Procedures.Enter_Tab(Me, e)

    Catch ex As Exception
      Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
    End Try

  End Sub

  ''' <summary>
  ''' Evento disparado ao abrir formulário.
  ''' </summary>
  ''' <remarks></remarks>
  Private Sub frm_NotaFiscal_Entrada_Conferencia_Itens_Shown(sender As Object, e As EventArgs) Handles Me.Shown

    Try

      ' Order matters here. Permissions come first because Novo reaches Controla_Botoes, which
      ' reads TbPermissoes. Both recordsets get their connection and client cursor before any
      ' query opens them.
      Procedures.Get_Permissao_Usuario(TbPermissoes, Me)
      Procedures.Dicas_BarraMenu(Me, bar_Menu)

      Carrega_Imagens()
      Procedures.Carrega_Configuracoes_Formulario(Me)

      Procedures.Cria_TxtFoco(Me)

      With TbConferenciaItens
        .ActiveConnection = ConexaoBd.CnBanco
        .CursorLocation = CursorLocationEnum.adUseClient
      End With

      With TbConferencia_Total
        .ActiveConnection = ConexaoBd.CnBanco
        .CursorLocation = CursorLocationEnum.adUseClient
      End With

      ' Prepares a blank entry. It returns early when Novo is disabled or the parent status is 2.
      Novo(0)

      ' When opened from the material register flow with an item pending, only that item is
      ' loaded. Header alignment, totals, grid loading and maximising are all skipped.
      If frm_Nome = "CHAMOU_CADASTRO" AndAlso Codigo_Pesquisado > 0 Then
        Localizar()
        Exit Sub
      End If

      Alinha_Header()
      Carrega_Dados_Cabecalho()
      Carrega_Totais_Itens()

      ' With parent status 2, the form opens on existing data by loading item 1, the number
      ' Localizar queries.
      If frm_NotaFiscal_Entrada_Conferencia.ed_Status.Text = 2 Then
        Codigo_Pesquisado = 1
        Localizar()
      End If

      WindowState = FormWindowState.Maximized

    Catch ex As Exception
      Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
    End Try

  End Sub

  ''' <summary>
  ''' Evento disparado ao carregar formulário.
  ''' </summary>
  ''' <remarks></remarks>
  Private Sub frm_NotaFiscal_Entrada_Conferencia_Itens_Load(sender As Object, e As EventArgs) Handles Me.Load

    Try

      Dim Ds = New DataSet

      ' Load runs before Shown, so the linked-identification flag is known before any import. The
      ' column is turned into text and then implicitly into Boolean, so it must read as True/False
      ' or a number; otherwise the conversion raises and the flag stays False.
      Ds = Get_Configuracoes_Padrao_Sistema()
      If Ds.Tables.Count > 0 Then
        If Ds.Tables(0).Rows.Count > 0 Then
          X_Pesquisa_Cod_Identificacao_Vinculado = Ds.Tables(0).Rows(0)("X_PESQUISA_CODIGO_IDENTIFICACAO_VINCULADOS").ToString
        End If
      End If

    Catch ex As Exception
      Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
    End Try

  End Sub

  ''' <summary>
  ''' Verifica se formulário pode ser fechado.
  ''' </summary>
  ''' <remarks></remarks>
  Private Sub frm_NotaFiscal_Entrada_Conferencia_Itens_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

    Try

      ' The unsaved-change prompt appears only for users with the alter right and only while
      ' Editar is disabled. Cancel, the default button, keeps the form open. Yes calls Gravar. No
      ' clears validation marks and, when the MDI parent is closing, disposes the form.
      If TbPermissoes.Fields("X_Alterar").Value = True Then
        If btn_Editar.Enabled = False Then
          Select Case MsgBox(Me.Text + " não salvo." + Chr(13) + "Salvar Registro?", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
            Case MsgBoxResult.Cancel
              e.Cancel = True
              Exit Sub
            Case MsgBoxResult.Yes
              Gravar(0)
            Case MsgBoxResult.No
              frm_Principal.ErrorProvider.Clear()

              If e.CloseReason = CloseReason.MdiFormClosing Then
                Dispose()
              End If
          End Select
        End If

        ' After Yes or No, the error-provider check sets the final outcome, so a field still
        ' flagged can keep the form open regardless of the answer.
        e.Cancel = Funcoes.Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
      End If

    Catch ex As Exception
      Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
    End Try

  End Sub

  ''' <summary>
  ''' Evento disparado ao ganhar o foco no campo "Produto".
  ''' </summary>
  ''' <remarks></remarks>
  Private Sub txt_Produto_GotFocus(sender As Object, e As EventArgs) Handles txt_Produto.GotFocus

    Procedures.ComFocus(Me, txt_Produto, "Código do Produto.", 0)

  End Sub

  ''' <summary>
  ''' Evento disparado ao perder o foco no campo "Produto".
  ''' </summary>
  ''' <remarks></remarks>
  Private Sub txt_Produto_LostFocus(sender As Object, e As EventArgs) Handles txt_Produto.LostFocus

    Procedures.SemFocus(Me, txt_Produto, 1)

  End Sub

  ''' <summary>
  ''' Evento disparado ao pressionar as teclas do teclado no campo "Produto".
  ''' </summary>
  ''' <param name="e">Parâmetro de capitura das teclas pressionadas.</param>
  ''' <remarks></remarks>
  Private Sub txt_Produto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Produto.KeyPress

    e.KeyChar = Letras(e.KeyChar, True)

  End Sub

  ''' <summary>
  ''' Evento disparado a partir do pressionamento de teclas, abrindo formulário de pesquisa de produtos.
  ''' </summary>
  ''' <param name="e">Parâmetro de capitura das teclas pressionadas.</param>
  ''' <remarks></remarks>
  Private Sub txt_Produto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Produto.KeyDown

    Try

      ' The search key opens the same material search as the button beside the field.
      If e.KeyCode = Cd_Campo_Pesq Then
        btn_Produto_Click(sender, e)
      End If

    Catch ex As Exception
      Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
    End Try

  End Sub

  ''' <summary>
  ''' Evento disparado de acordo com a validação do campo "Produto".
  ''' </summary>
  ''' <remarks></remarks>
  Private Sub txt_Produto_Validating(sender As Object, e As CancelEventArgs) Handles txt_Produto.Validating

    Try

      ' There are four outcomes. Empty text is flagged. Text equal to txt_DescCampo is left alone.
      ' A numeric code is looked up directly. Any other text opens the material search.
      If txt_Produto.Text = "" Then
        Procedures.Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Material é Obrigatório.")
      ElseIf txt_Produto.Text = txt_DescCampo Then
        'Não faz nada
      ElseIf IsNumeric(txt_Produto.Text) Then
        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produto."
        Application.DoEvents()

        Dim Tabela = New ADODB.Recordset
        Dim Sql$

        With Tabela
          .ActiveConnection = ConexaoBd.CnBanco
          .CursorLocation = CursorLocationEnum.adUseClient

          ' A numeric entry matches either the material code or the barcode, so a scanned barcode
          ' is replaced by the material code. Only active materials of this branch qualify:
          ' CD_FILIAL_MATERIAL is null, equals the branch, or contains it in a semicolon list.
          ' With branch 3, the values 3, 1;3, 3;5 and 1;3;5 match, while 13 does not.
          Sql = "SELECT CD_MATERIAL, DS_MATERIAL, DS_ABREVIATURA " +
                "FROM DBO.SEL_MATERIAIS " +
                "WHERE (CD_MATERIAL = " & txt_Produto.Text & " OR " +
                "CD_CODBARRA = '" & txt_Produto.Text & "') AND " +
                "(X_ATIVO = 1) AND " +
                "(CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '" & Codigo_Filial & "' OR " +
                "CD_FILIAL_MATERIAL LIKE '%;" + CStr(Codigo_Filial) + "' OR CD_FILIAL_MATERIAL LIKE '" + CStr(Codigo_Filial) + ";%' OR CD_FILIAL_MATERIAL LIKE '%;" + CStr(Codigo_Filial) + ";%')"

          Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tabela, Sql)
          Sql = String.Empty

          ' With no match, the error is shown and Cancel keeps focus in the field. A match
          ' rewrites the field with the material code, refreshes the whole-unit flag and clears
          ' the error mark.
          If .RecordCount = 0 Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Nenhum Produto com este Código.")
            e.Cancel = True
          Else
            lbl_Produto.Text = .Fields("DS_MATERIAL").Value
            txt_Produto.Text = .Fields("CD_MATERIAL").Value
            X_Unidade_Inteira = Get_Unidade_Inteira(txt_Produto.Text)
            Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
          End If

          .Close()
        End With

        Tabela = Nothing

      ElseIf txt_Produto.Text <> "" Then
        ' frm_Nome tells the search form which form called it. After the search, a field that is
        ' still non-numeric is cleared and flagged.
        frm_Nome = Me.Name
        Procedures.Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais")

        If Not IsNumeric(txt_Produto.Text) Then
          txt_Produto.Text = ""
          lbl_Produto.Text = ""
          Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.")
        Else
          X_Unidade_Inteira = Get_Unidade_Inteira(txt_Produto.Text)
        End If
      Else
        lbl_Produto.Text = ""
        Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.")
      End If

    Catch ex As Exception
      Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
    End Try

  End Sub

  ''' <summary>
  ''' Abre pesquisa de produtos.
  ''' </summary>
  ''' <remarks></remarks>
  Private Sub btn_Produto_Click(sender As Object, e As EventArgs) Handles btn_Produto.Click

    Try

      ' The unit flag is refreshed from whatever code the search left in txt_Produto.
      frm_Nome = Me.Name
      Procedures.Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais")
      X_Unidade_Inteira = Get_Unidade_Inteira(txt_Produto.Text)

    Catch ex As Exception
      Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
    End Try

  End Sub

  Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
    Try
      SendKeys.Send("{" + Funcoes.Busca_Descricao_Tecla(Cd_Novo) + "}")
    Catch ex As Exception
      Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
    End Try
  End Sub

  Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
    Try
      SendKeys.Send("{" + Funcoes.Busca_Descricao_Tecla(Cd_Editar) + "}")
    Catch ex As Exception
      Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
    End Try
  End Sub

  Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
    Try
      SendKeys.Send("{" + Funcoes.Busca_Descricao_Tecla(Cd_Excluir) + "}")
    Catch ex As Exception
      Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
    End Try
  End Sub

  Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
    Try
      SendKeys.Send("{" + Funcoes.Busca_Descricao_Tecla(Cd_Imprimir) + "}")
    Catch ex As Exception
      Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
    End Try
  End Sub

  Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
    Try
      SendKeys.Send("{" + Funcoes.Busca_Descricao_Tecla(Cd_Salvar) + "}")
    Catch ex As Exception
      Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
    End Try
  End Sub

  Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
    Try
      SendKeys.Send("{" + Funcoes.Busca_Descricao_Tecla(Cd_Cancelar) + "}")
    Catch ex As Exception
      Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
    End Try
  End Sub

  Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
    Try
      SendKeys.Send("{" + Funcoes.Busca_Descricao_Tecla(Cd_Ajuda) + "}")
    Catch ex As Exception
      Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
    End Try
  End Sub

  Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
    Try
      SendKeys.Send("{" + Funcoes.Busca_Descricao_Tecla(Cd_InfoTab) + "}")
    Catch ex As Exception
      Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
    End Try
  End Sub

  Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
    Try
      SendKeys.Send("{" + Funcoes.Busca_Descricao_Tecla(Cd_Sair) + "}")
    Catch ex As Exception
      Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
    End Try
  End Sub

  Private Sub txt_NrQuantidade_GotFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade.GotFocus
    Procedures.ComFocus(Me, txt_NrQuantidade, "Informa a Quantidade.", 0)
  End Sub

  Private Sub txt_NrQuantidade_LostFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade.LostFocus
    Procedures.SemFocus(Me, txt_NrQuantidade, 1)
  End Sub

  Private Sub txt_NrQuantidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrQuantidade.KeyPress
    ' With no numeric product selected, the keystroke is marked handled. The key filter then
    ' follows the unit: NumerosD, given the current text, for fractional units, and Numeros for
    ' whole units.
    If Not IsNumeric(txt_Produto.Text) Then
      e.Handled = True
    End If
    If Not X_Unidade_Inteira Then
      e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    Else
      e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End If
  End Sub

  Private Sub txt_NrQuantidade_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_NrQuantidade.KeyDown
    ' Enter formats the quantity and asks for confirmation before calling Gravar(0).
    If e.KeyCode = Keys.Enter Then
      Formata_Campos()
      If MsgBox("Confirma Gravar o Item?", vbQuestion + vbYesNo,
                My.Application.Info.Title) = MsgBoxResult.Yes Then
        Gravar(0)
      End If
    End If
  End Sub

  Private Sub txt_NrQuantidade_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrQuantidade.Validating
    Try
      ' Text equal to txt_DescCampo is skipped. Otherwise the text is compared with 0 through
      ' implicit conversion, and only a positive quantity clears the field's error mark.
      ' Reformatting happens whether or not the quantity is positive.
      If txt_NrQuantidade.Text = txt_DescCampo Then
        'não faz nada
      Else
        If txt_NrQuantidade.Text > 0 Then
          Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade, "")
        End If
        Formata_Campos()
      End If
    Catch ex As Exception
      Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
    End Try
  End Sub

  Private Sub dgv_Detalhamento_CellEndEdit(sender As Object, e As EventArgs) Handles dgv_Detalhamento.CellEndEdit
    Try
      ' After a cell edit, the save, new and edit buttons are turned off and F2 then Ctrl+A are
      ' sent to the focused control. The row's material and item are then copied to the entry
      ' fields without reloading the record.
      DesabilitarBotoes()
      SendKeys.Send("{F2}")
      SendKeys.Send("^{A}")
      lbl_Produto.Text = dgv_Detalhamento.CurrentRow.Cells("DS_MATERIAL").Value
      txt_Produto.Text = dgv_Detalhamento.CurrentRow.Cells("CD_MATERIAL").Value
      ed_Item.Text = dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value
    Catch ex As Exception
      Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
    End Try
  End Sub

  Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick
    Try
      ' Does the same copy as the cell-edit handler, then loads the full item through Localizar
      ' using the row's CD_ITEM.
      DesabilitarBotoes()
      SendKeys.Send("{F2}")
      SendKeys.Send("^{A}")
      lbl_Produto.Text = dgv_Detalhamento.CurrentRow.Cells("DS_MATERIAL").Value
      txt_Produto.Text = dgv_Detalhamento.CurrentRow.Cells("CD_MATERIAL").Value
      ed_Item.Text = dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value

      Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value
      Localizar()
    Catch ex As Exception
      Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
    End Try
  End Sub

  Private Sub DesabilitarBotoes()
    btn_Salvar.Enabled = False
    btn_Novo.Enabled = False
    btn_Editar.Enabled = False
  End Sub

  Private Sub lkb_Produto_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Produto.LinkClicked
    ' Opens the material register modally, passing the current code through Codigo_Pesquisado and
    ' marking the call with CHAMOU_CADASTRO. After it closes, a numeric code is revalidated with a
    ' fresh CancelEventArgs whose Cancel value is not read afterwards, and focus returns to the
    ' field.
    frm_Nome = "CHAMOU_CADASTRO"
    frm_Chamou = Me.Name
    If IsNumeric(txt_Produto.Text) Then
      Codigo_Pesquisado = txt_Produto.Text
    End If
    CentraMDIFilho_Modal(frm_Materiais)

    If IsNumeric(txt_Produto.Text) Then
      Dim e1 As New CancelEventArgs

      txt_Produto_Validating(Me, e1)

      txt_Produto.Focus()
    End If
  End Sub

  Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
    ' History is offered only once the record has a numeric ID.
    If IsNumeric(lbl_ID.Text) Then
      frm_Nome = Me.Name
      Centra_Pesquisa(frm_PesqLog_Alteracoes, "")
    End If
  End Sub

  Private Sub btn_Localizar_Arquivo_Click(sender As Object, e As EventArgs) Handles btn_Localizar_Arquivo.Click
    Try
      ' The file is imported only when the user confirms the dialog; the filter lists text
      ' collector files.
      Dim onde = New OpenFileDialog

      onde.Title = "Selecione o Arquivo"
      onde.InitialDirectory = "C:\Coletor"
      onde.Filter = "Arquivo Coletor (*.txt*) |*.txt*"

      If onde.ShowDialog = DialogResult.OK Then
        Importar_Produtos_Coletor(onde.FileName)
      End If

    Catch ex As Exception
      Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
    End Try
  End Sub

  Private Sub Importar_Produtos_Coletor(Ds_Arquivo As String)
    Dim importarArquivo As StreamReader = Nothing
    Dim Tb_Aux As Recordset = Nothing
    Try

      ' Nothing is read until the file exists and the user confirms the conference.
      If Not File.Exists(Ds_Arquivo) Then
        MsgBox("Arquivo de Importação da Contagem não Localizado!", vbExclamation, My.Application.Info.Title)
        Exit Sub
      End If

      If MsgBox("Confirma Conferência do Arquivo?", MsgBoxStyle.Question + MsgBoxStyle.YesNo,
                My.Application.Info.Title) = MsgBoxResult.No Then
        Exit Sub
      End If

      Procedures.Loading_Inicia(False)

      Dim Codigo = ""
      Dim Quantidade = ""

      importarArquivo = File.OpenText(Ds_Arquivo)
      Dim line = importarArquivo.ReadLine()
      Dim validado = New CancelEventArgs

      ' Server time is fetched once, so every row touched by this import gets the same
      ' DT_ATUALIZACAO.
      Dim Dt_Atual As String = Funcoes.Busca_DataHora_Servidor(4)

      Dim DsProduto = ""

      Dim Sql_Aux = ""

      ' Item numbers for new rows start from what Busca_MaxItem returns for this conference. They
      ' grow by one only when a row is added, so repeated codes in the file do not consume
      ' numbers.
      Dim CODIGO_ITEM As Long = Funcoes.Busca_MaxItem("CD_ITEM", "TBL_COMPRAS_NOTAFISCAL_ENTRADA_CONFERENCIA_ITENS",
                                                     "CD_CONFERENCIA = " & frm_NotaFiscal_Entrada_Conferencia.lbl_Cod.Text)

      Tb_Aux = New Recordset

      With Tb_Aux
        .ActiveConnection = ConexaoBd.CnBanco
        .CursorLocation = CursorLocationEnum.adUseClient
      End With

      Do While Not line Is Nothing
        If Trim(line) <> "" Then
          ' Two layouts are accepted. Comma-separated: the first field is the code and the second
          ' the quantity, with further fields ignored; 789100,2.5 gives code 789100 and quantity
          ' 2,5, which CDbl reads as 2.5 under a comma-decimal culture. Any other line is
          ' fixed-width: the first 4 characters, spaces removed, are the quantity, and the next 13
          ' are the code.
          If line.Contains(",") Then
            Dim array() As String = Split(line, ",")
            Codigo = array(0)
            Quantidade = array(1)
            Quantidade = Replace(Quantidade, ".", ",")
            If IsNumeric(Quantidade) Then Quantidade = CDbl(Quantidade)
          Else
            Quantidade = Replace(Mid(line, 1, 4), " ", "")
            Codigo = Mid(line, 5, 13)
          End If

          ' Unparseable quantities become 0, so the line still creates or touches a row but adds
          ' no quantity.
          If Not IsNumeric(Quantidade) Then
            Quantidade = "0"
          End If

          ' Codigo_Sql doubles single quotes for the text comparisons. Codigo_Num falls back to
          ' NULL, so a non-numeric code still yields a valid numeric comparison that matches
          ' nothing.
          Dim Codigo_Sql As String = Replace(Codigo, "'", "''")
          Dim Codigo_Num As String = If(IsNumeric(Codigo), Codigo, "NULL")

          With TbConferenciaItens

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produto."
            Application.DoEvents()

            With Tb_Aux
              If .State = 1 Then .Close()

              ' In the first pass, the code may be the material code, the barcode or the
              ' identification code. It is restricted to active materials of this branch with the
              ' same semicolon-list rule as the product field.
              Sql_Aux = "SELECT CD_MATERIAL, DS_MATERIAL " +
                    "FROM DBO.TBL_MATERIAIS " +
                    "WHERE (CD_MATERIAL = " + Codigo_Num + " OR CD_CODBARRA = '" + Codigo_Sql + "' OR CD_IDENTIFICACAO = '" + Codigo_Sql + "') AND " +
                    "(X_ATIVO = 1) AND " +
                    "(CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '" & Codigo_Filial & "' OR " +
                    "CD_FILIAL_MATERIAL LIKE '%;" + CStr(Codigo_Filial) + "' OR CD_FILIAL_MATERIAL LIKE '" + CStr(Codigo_Filial) + ";%' OR CD_FILIAL_MATERIAL LIKE '%;" + CStr(Codigo_Filial) + ";%')"

              Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb_Aux, Sql_Aux)
              Sql_Aux = String.Empty

              ' A second query runs only when the setting is on and the first pass found nothing.
              ' It adds the extra OR condition built by Funcoes.Get_Materiais_Codigo_Identificacao
              ' from the raw code.
              If X_Pesquisa_Cod_Identificacao_Vinculado = True Then
                If .RecordCount = 0 Then
                  If .State = 1 Then .Close()

                  Sql_Aux = "SELECT CD_MATERIAL, DS_MATERIAL " +
                            "FROM DBO.TBL_MATERIAIS " +
                            "WHERE (CD_MATERIAL = " + Codigo_Num + " OR CD_CODBARRA = '" + Codigo_Sql + "' OR CD_IDENTIFICACAO = '" + Codigo_Sql + "'" + Funcoes.Get_Materiais_Codigo_Identificacao(Codigo) + ") AND " +
                            "(X_ATIVO = 1) AND " +
                            "(CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '" & Codigo_Filial & "' OR " +
                            "CD_FILIAL_MATERIAL LIKE '%;" + CStr(Codigo_Filial) + "' OR CD_FILIAL_MATERIAL LIKE '" + CStr(Codigo_Filial) + ";%' OR CD_FILIAL_MATERIAL LIKE '%;" + CStr(Codigo_Filial) + ";%')"

                  Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb_Aux, Sql_Aux)
                  Sql_Aux = String.Empty
                End If
              End If

              ' A match replaces Codigo with the material code and sets the description. No match
              ' leaves the raw code and an empty description, which drives the unknown-product
              ' branch below.
              If .RecordCount > 0 Then
                Codigo = .Fields("CD_MATERIAL").Value
                DsProduto = .Fields("DS_MATERIAL").Value
              Else
                DsProduto = ""
              End If
            End With

            frm_Principal.st_Status.Text = "Aguarde... Gravando Item Conferência."
            Application.DoEvents()

            If .State = 1 Then .Close()

            ' Existing rows are merged. A known product is found by CD_MATERIAL. An unknown one is
            ' found by a null material and DS_MATERIAL equal to the raw code, passed as a
            ' parameter whose size is at least 1, so even an empty code gives a valid length.
            Sql_Aux = "SELECT * " +
                  "FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_CONFERENCIA_ITENS " +
                  "WHERE (CD_CONFERENCIA = " + ed_Solicitacao.Text + ") AND " +
                  "(CD_MATERIAL " + If(Trim(DsProduto) <> "", "= " & Codigo, "IS NULL AND DS_MATERIAL = ?") + ")"
            Dim Cmd_Item As New ADODB.Command With {.ActiveConnection = ConexaoBd.CnBanco, .CommandText = Sql_Aux}
            If Trim(DsProduto) = "" Then Cmd_Item.Parameters.Append(Cmd_Item.CreateParameter("", DataTypeEnum.adVarChar, ParameterDirectionEnum.adParamInput, Math.Max(Len(Codigo), 1), Codigo))
            .Open(Cmd_Item,, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic, -1)
            Sql_Aux = String.Empty

            ' A new row gets the next item number, the user fields, and either the matched
            ' material or a null material with the raw code as description. An existing row only
            ' has the quantity added, so a file listing the same code with 2 and then 3 ends with
            ' one row of 5.
            If .RecordCount <= 0 Then
              .AddNew()
              .Fields("CD_USUARIO").Value = Codigo_Usuario
              .Fields("CD_CONFERENCIA").Value = ed_Solicitacao.Text
              .Fields("CD_ITEM").Value = CODIGO_ITEM
              CODIGO_ITEM += 1
              .Fields("CD_USUARIOAT").Value = Codigo_Usuario
              'verifica se ja existe descrição inserida no arquivo de coletor, se existir insere ela e carrega com valor
              If Trim(DsProduto) <> "" Then
                .Fields("CD_MATERIAL").Value = Codigo
                .Fields("DS_MATERIAL").Value = DsProduto
              Else
                .Fields("CD_MATERIAL").Value = System.DBNull.Value
                .Fields("DS_MATERIAL").Value = Codigo
              End If
              .Fields("NR_QUANTIDADE").Value = CDbl(Quantidade)
            Else
              .Fields("NR_QUANTIDADE").Value = CDbl(.Fields("NR_QUANTIDADE").Value) + CDbl(Quantidade)
            End If

            .Fields("DT_ATUALIZACAO").Value = Dt_Atual
            ' Each row is written by its own Update, so rows processed before a failure stay
            ' saved.
            .Update()

          End With

          txt_DescCampo = ""
        End If

        line = importarArquivo.ReadLine()

      Loop

      Procedures.Loading_Fim(False)

      If Tb_Aux.State = 1 Then Tb_Aux.Close()
      Tb_Aux = Nothing

      importarArquivo.Close()

      ' Count, grid and formatting are refreshed once, after the whole file.
      Carrega_Totais_Itens()
      frm_Principal.st_Status.Text = "Pronto."

    Catch ex As Exception
      ' On failure, the loading indicator, the lookup recordset and the file reader are released.
      ' The item recordset is left as it was.
      Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)

      Procedures.Loading_Fim(False)

      If Tb_Aux IsNot Nothing AndAlso Tb_Aux.State = 1 Then Tb_Aux.Close()
      If importarArquivo IsNot Nothing Then importarArquivo.Close()
    End Try
  End Sub

  Private Sub btn_Excluir_Multiplo_Click(sender As Object, e As EventArgs)

    Try

      st_Status.Text = "Aguarde... Excluíndo Dados."
      Application.DoEvents()

      ' After confirmation (default No), every item of the conference in ed_Solicitacao is
      ' deleted, not only the selected row. Totals and grid are then refreshed, and Novo(2) closes
      ' the item recordset and resets the entry.
      If MsgBox("Confirma Exclusão de Todos os Itens da Conferência?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2,
                My.Application.Info.Title) = MsgBoxResult.No Then
        Exit Sub
      End If

      Procedures.Loading_Inicia(False)

      Procedures.Deleta_Dados("TBL_COMPRAS_NOTAFISCAL_ENTRADA_CONFERENCIA_ITENS",
                              "(CD_CONFERENCIA = " + ed_Solicitacao.Text + ") ")

      Procedures.Loading_Fim(False)


      Carrega_Totais_Itens()
      Novo(2)

      If txt_Produto.Enabled = True Then
        txt_Produto.Focus()
      End If

      st_Status.Text = "Pronto."

    Catch ex As Exception
      Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
    End Try

  End Sub

  Private Sub btn_Executar_Click(sender As Object, e As EventArgs) Handles btn_Executar.Click

    Try

      Dim Cd_Item As Long = 0

      ' Writes each grid row's quantity back to its item. Rows without a numeric CD_ITEM, such as
      ' a blank row, are skipped. Quantities are checked row by row, so rows before the first zero
      ' or negative one are already saved when the loop stops.
      If dgv_Detalhamento.Rows.Count > 0 Then

        st_Status.Text = "Aguarde... Atualizando quantidades."
        Application.DoEvents()

        For i = 0 To dgv_Detalhamento.RowCount - 1
          If IsNumeric(dgv_Detalhamento.Rows(i).Cells("CD_ITEM").Value) Then
            If dgv_Detalhamento.Rows(i).Cells("NR_QUANTIDADE").Value <= 0 Then
              MsgBox("Quantidade precisa ser maior que 0!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
              Exit Sub
            End If

            Cd_Item = dgv_Detalhamento.Rows(i).Cells("CD_ITEM").Value

            ' CDbl then CStr produce the culture's decimal form, and replacing the comma with a
            ' point makes it valid SQL, so 2,5 becomes 2.5. Each row is stamped with the updating
            ' user and the server's GETDATE().
            ConexaoBd.CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_CONFERENCIA_ITENS " +
                                      "SET NR_QUANTIDADE = " + Replace(CStr(CDbl(dgv_Detalhamento.Rows(i).Cells("NR_QUANTIDADE").Value)), ",", ".") + ", " +
                                      "CD_USUARIOAT = " + CStr(Codigo_Usuario) + ", " +
                                      "DT_ATUALIZACAO = GETDATE() " +
                                      "WHERE CD_ITEM = " + CStr(Cd_Item) + " AND CD_CONFERENCIA = " + ed_Solicitacao.Text)
            Cd_Item = 0
          End If

        Next
      End If

      ' The success message appears whenever the loop completes, including when the grid is empty.
      MsgBox("TOTAIS ATUALIZADOS COM SUCESSO!", MsgBoxStyle.Exclamation, My.Application.Info.Title)

      Carrega_Totais_Itens()

    Catch ex As Exception
      Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
    End Try

  End Sub

End Class
