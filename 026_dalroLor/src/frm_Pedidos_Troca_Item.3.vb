' Runs a form for swapping an item on an order. Loading it applies control casts, loads the user's
' permissions, menu tips, images and saved form settings, then reads company and branch settings
' that are kept in shared variables. Controla_Botoes reads TbPermissoes, so Load must fill it
' first. Formata_Campos formats quantity and unit price with the decimal counts that
' Carrega_Configuracoes_Filial sets. Load calls Controla_Botoes(1), which runs Formata_Campos,
' before the branch settings are read, so the Shown handler formats the fields again once those
' counts are known. Carrega_Grid_Itens binds the order's items to both the grid and the navigator.
Imports System.Data.SqlClient
Imports System.Windows.Forms.DataVisualization.Charting.Utilities
Imports System.Xml.XPath
Imports Mivorio.Empresarial.Bibliotecas
Imports nMivorio.TabOrder
Imports ADODB
Imports dalroLor.BD.Conexao


Partial Public Class frm_Pedidos_Troca_Item
  Inherits System.Windows.Forms.Form

  ' Dim vetor 

  Private Sub frm_Pedidos_Troca_Item_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    ' Every handler and routine here catches its own exceptions and passes the message, the
    ' running method's name and the form name to Trata_Erros, so a failing step stops only that
    ' routine.
    Try

      Type_Cast(Me)

      ' Copies the state shown on the main form's status bar into the form-level variable before
      ' any setting or permission is read.
      Ds_UF_Filial = frm_Principal.st_UF.Text

      ' Tabela temporária de permissões 
      Get_Permissao_Usuario(TbPermissoes, Me)

      Dicas_BarraMenu(Me, Me.nav_Bar)
      Alinha_Header()
      ' Command 1 puts the form in its cleared state, which needs the permissions already loaded
      ' into TbPermissoes.
      Controla_Botoes(1)
      Carrega_Imagens()
      Carrega_Configuracoes_Formulario(Me)
      Cria_TxtFoco(Me)

      ' The company setting is read before the branch settings, and both run after
      ' Controla_Botoes(1), so that first pass formats fields with whatever decimal counts are
      ' already set.
      Carrega_Configuracoes_Empresa()
      Carrega_Configuracoes_Filial()

      ' A client-side cursor on this recordset keeps its RecordCount accurate, just as in the
      ' settings queries below.
      With TbProdutos_Troca
        .ActiveConnection = ConexaoBd.CnBanco
        .CursorLocation = CursorLocationEnum.adUseClient
      End With

      Dim DsResultados As DataSet = New DataSet
      DsResultados = Get_Configuracoes_Padrao_Sistema()

      ' The flag changes only when the default-settings query returns a table with at least one
      ' row. Otherwise it keeps its earlier value.
      If DsResultados.Tables.Count > 0 Then
        If DsResultados.Tables(0).Rows.Count > 0 Then
          X_Pesquisa_Cod_Identificacao_Vinculado = DsResultados.Tables(0).Rows(0).Item("X_PESQUISA_CODIGO_IDENTIFICACAO_VINCULADOS").ToString
        End If
      End If

    Catch ex As Exception
      Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub

  Private Sub frm_Pedidos_Troca_Item_Shown(sender As Object, e As EventArgs) Handles Me.Shown
    Try

      ' Runs after Load, so the quantity and unit-price boxes get the branch's decimal counts
      ' instead of those in effect during Controla_Botoes(1).
      Formata_Campos()

    Catch ex As Exception
      Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub

  Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
    Try

      ' Sends the key bound to the search command as a keystroke, so the button and the keyboard
      ' shortcut take the same path.
      SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Pesquisar) + "}")

    Catch ex As Exception
      Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub

  Private Sub btn_Limpar_Click(sender As Object, e As EventArgs) Handles btn_Limpar.Click
    Try

      ' Clearing re-applies the control casts and then re-normalizes the numeric boxes.
      ' Controla_Botoes is not called, so the snapshot arrays keep their contents.
      Type_Cast(Me)

      Formata_Campos()

    Catch ex As Exception
      Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub

  ''' <summary>
  ''' Reads the decimal counts for quantity and unit price, and whether to use the sale name, for
  ''' the current company and branch. The grid columns then use these counts.
  ''' </summary>
  Private Sub Carrega_Configuracoes_Filial()
    Try

      With frm_Principal
        .st_Status.Text = "Aguarde... Carregando Configurações Filial."
      End With

      ' Lets the status bar repaint before the query blocks the UI thread. The other settings
      ' routines do the same.
      Application.DoEvents()

      Dim TbConfig As ADODB.Recordset = New ADODB.Recordset
      Dim Sql As String = ""

      With TbConfig
        .ActiveConnection = ConexaoBd.CnBanco
        .CursorLocation = CursorLocationEnum.adUseClient

        Sql =
          "SELECT " +
           "NR_CASAS_DECIMAIS_QUANTIDADES, " +
           "X_NOME_VENDA_MATERIAIS, " +
           "NR_CASAS_DECIMAIS_VALOR_UNITARIO, " +
           "CD_ALMOXARIFADO_PADRAO, " +
           "DS_ALMOXARIFADO_PADRAO " +
            "FROM DBO.SEL_EMPRESAS_FILIAIS_PESQUISA " +
           "WHERE " +
             "CD_FILIAL = " & Variaveis.Codigo_Filial & " AND " +
             "CD_EMPRESA = " & Variaveis.Codigo_Empresa

        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbConfig, Sql)

        Sql = String.Empty

        ' With a row, each decimal count changes only if its field is numeric, so a null field
        ' keeps the earlier count. With no row, both counts fall back to 2 and the sale-name flag
        ' to False.
        If .RecordCount > 0 Then

          If IsNumeric(.Fields("NR_CASAS_DECIMAIS_QUANTIDADES").Value) Then
            Numero_Casas_Decimais_Quantidade = .Fields("NR_CASAS_DECIMAIS_QUANTIDADES").Value
          End If

          If IsNumeric(.Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value) Then
            Numero_Casas_Decimais_Vl_Unitario = .Fields("NR_CASAS_DECIMAIS_VALOR_UNITARIO").Value
          End If

          If .Fields("X_NOME_VENDA_MATERIAIS").Value = True Then
            X_Nome_Venda_Produto = True
          Else
            X_Nome_Venda_Produto = False
          End If

        Else

          X_Nome_Venda_Produto = False
          Numero_Casas_Decimais_Quantidade = 2
          Numero_Casas_Decimais_Vl_Unitario = 2

        End If

        ' A count of 3 gives the .NET format "n3", so 1234.5 shows as 1,234.500. A count of 0
        ' leaves the column's existing format unchanged.
        If Numero_Casas_Decimais_Quantidade > 0 Then
          dgv_Detalhamento.Columns("NR_QUANTIDADE").DefaultCellStyle.Format = "n" & Numero_Casas_Decimais_Quantidade
        End If
        If Numero_Casas_Decimais_Vl_Unitario > 0 Then
          dgv_Detalhamento.Columns("VL_UNITARIO").DefaultCellStyle.Format = "n" & Numero_Casas_Decimais_Vl_Unitario
        End If

        .Close()

        TbConfig = Nothing

      End With

    Catch ex As Exception
      Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub

  ''' <summary>
  ''' Sets Usa_Controle_Natureza_Estoque to 1 or 0 from the company's boolean column. The field is
  ''' read without checking RecordCount first.
  ''' </summary>
  Private Sub Carrega_Configuracoes_Empresa()
    Try

      With frm_Principal
        .st_Status.Text = "Aguarde... Carregando Configurações Empresa."
      End With

      Application.DoEvents()

      Dim TbConfig As ADODB.Recordset = New ADODB.Recordset
      Dim Sql As String = ""

      With TbConfig
        .ActiveConnection = ConexaoBd.CnBanco
        .CursorLocation = CursorLocationEnum.adUseClient

        Sql =
          "SELECT X_NATUREZA_ESTOQUE_USUARIO " +
          "FROM DBO.TBL_EMPRESAS WHERE CD_EMPRESA = " & Variaveis.Codigo_Empresa

        Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbConfig, Sql)

        Sql = String.Empty

        If .Fields("X_NATUREZA_ESTOQUE_USUARIO").Value = True Then
          Usa_Controle_Natureza_Estoque = 1
        Else
          Usa_Controle_Natureza_Estoque = 0
        End If

        .Close()

        TbConfig = Nothing

      End With

    Catch ex As Exception
      Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub

  ''' <summary>
  ''' Command 1 clears the form, 3 saves a snapshot of the screen for later change logging, and 4
  ''' prepares a new item while keeping the order code. Other values only reset Tag and the status
  ''' text.
  ''' </summary>
  Private Sub Controla_Botoes(ByVal Comando As Byte)
    Try

      With frm_Principal
        .st_Status.Text = "Aguarde... Configurando Menu."
      End With

      Application.DoEvents()

      ' Tag is reset to an empty string on every call, whatever the command or permission.
      Me.Tag = ""

      ' Se não tem permissão para incluir, alterar e excluir... só desabilita os campos...
      If TbPermissoes.Fields("X_INCLUIR").Value = False And
         TbPermissoes.Fields("X_EXCLUIR").Value = False And
         TbPermissoes.Fields("X_ALTERAR").Value = False Then
        ' When the user has none of include, delete or alter, fields get mode 2 and the command is
        ' ignored.
        Habilita_Campo(2, Me)
      Else

        Select Case Comando

          Case 1 ' Limpa os campos...

            Habilita_Campo(1, Me)

            ' Each array is reset to a single element. Command 3 treats a length above 1 as a real
            ' earlier snapshot, so after a clear no change gets logged.
            ReDim Vetor_Dados_Atual(0)
            ReDim Vetor_Dados_Anterior(0)

            ed_AliquotaICMS_ST.Text = 0
            ed_PrMargem_ST.Text = 0
            ed_VlUnitario.Text = 0
            txt_NrQuantidade.Text = 0
            ed_VlTotal.Text = 0

            ed_Produto_Trocar.Text = ""
            lab_Produto_Trocar.Text = ""

            If txt_Codigo.Enabled = True Then
              txt_Codigo.Focus()
            End If

            Formata_Campos()

            ' Only for a logged-in user (code other than 0): the CME label, text box and button
            ' follow X_Altera_CME, and the ICMS rate box and its label follow X_Altera_ICMS.
            If Codigo_Usuario <> 0 Then

              '  Aqui Será analisado se tem habilitado para alterar campos...
              If X_Altera_CME = True Then
                lab_CME.Enabled = True
              Else
                lab_CME.Enabled = False
              End If

              If X_Altera_CME = True Then
                txt_CME.Enabled = True
              Else
                txt_CME.Enabled = False
              End If

              If X_Altera_CME = True Then
                btn_CME.Enabled = True
              Else
                btn_CME.Enabled = False
              End If

              If X_Altera_ICMS = True Then
                txt_Aliquota_ICMS.Enabled = True
              Else
                txt_Aliquota_ICMS.Enabled = False
              End If

              If X_Altera_ICMS = True Then
                lab_Aliquota_ICMS.Enabled = True
              Else
                lab_Aliquota_ICMS.Enabled = False
              End If

            End If

            ' Empties the stored field description and any error marks on the main form's error
            ' provider, so the cleared form shows no leftover validation.
            txt_DescCampo = ""
            frm_Principal.ErrorProvider.Clear()

          Case 3 ' Alterar...

            Habilita_Campo(1, Me)

            If txt_Produto.Enabled = True Then
              txt_Produto.Focus()
            End If

            frm_Principal.ErrorProvider.Clear()
            Formata_Campos()

            If Codigo_Usuario <> 0 Then

              '  Aqui Será analisado se tem habilitado para alterar campos...
              If X_Altera_CME = True Then
                lab_CME.Enabled = True
              Else
                lab_CME.Enabled = False
              End If

              If X_Altera_CME = True Then
                txt_CME.Enabled = True
              Else
                txt_CME.Enabled = False
              End If

              If X_Altera_CME = True Then
                btn_CME.Enabled = True
              Else
                btn_CME.Enabled = False
              End If

              If X_Altera_ICMS = True Then
                txt_Aliquota_ICMS.Enabled = True
              Else
                txt_Aliquota_ICMS.Enabled = False
              End If

              If X_Altera_ICMS = True Then
                lab_Aliquota_ICMS.Enabled = True
              Else
                lab_Aliquota_ICMS.Enabled = False
              End If

            End If

            ' Captures the current screen values. If an earlier snapshot exists, the differences
            ' are written against TBL_PEDIDOS_ITENS for the record in lbl_ID. The current snapshot
            ' then becomes the baseline for the next save.
            ReDim Vetor_Dados_Atual(0)
            Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

            ' Detalhes do Pedido
            If Vetor_Dados_Anterior.Length > 1 Then
              Grava_Vetor_Dados_Tela(Me, "TBL_PEDIDOS_ITENS", lbl_ID.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
            End If
            Vetor_Dados_Anterior = Vetor_Dados_Atual

          Case 4 ' Incluir...

            ' Aqui vamos salvar o que foi passado anteriromente...
            ReDim Vetor_Dados_Atual(0)
            ReDim Vetor_Dados_Anterior(0)

            ' Type_Cast would reset the order code, so the code is saved first and written back
            ' after the other fields are zeroed.
            Dim CD_Material As String = txt_Codigo.Text
            Type_Cast(Me)

            ed_Produto_Trocar.Text = ""
            lab_Produto_Trocar.Text = ""

            ed_AliquotaICMS_ST.Text = 0
            ed_PrMargem_ST.Text = 0
            ed_VlUnitario.Text = 0
            txt_NrQuantidade.Text = 0
            ed_VlTotal.Text = 0

            txt_Codigo.Text = CD_Material
            Formata_Campos()

        End Select

      End If

      With frm_Principal
        .st_Status.Text = "Pronto."
      End With

    Catch ex As Exception
      Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub

  ''' <summary>
  ''' Replaces non-numeric text with defaults: quantity becomes 1 and every other box 0. It then
  ''' formats each box and recomputes the total from quantity and unit price.
  ''' </summary>
  Private Sub Formata_Campos()
    Try

      With frm_Principal
        .st_Status.Text = "Aguarde... Formatando Campos."
      End With

      Application.DoEvents()

      If Not IsNumeric(ed_VlTotal.Text) Then
        ed_VlTotal.Text = 0
      End If

      If Not IsNumeric(ed_VlUnitario.Text) Then
        ed_VlUnitario.Text = 0
      End If

      If Not IsNumeric(txt_NrQuantidade.Text) Then
        txt_NrQuantidade.Text = 1
      End If

      If Not IsNumeric(txt_Aliquota_ICMS.Text) Then
        txt_Aliquota_ICMS.Text = 0
      End If

      If Not IsNumeric(txt_PrReducao.Text) Then
        txt_PrReducao.Text = 0
      End If

      If Not IsNumeric(txt_PrReducaoST.Text) Then
        txt_PrReducaoST.Text = 0
      End If

      If Not IsNumeric(txt_AliquotaIPI.Text) Then
        txt_AliquotaIPI.Text = 0
      End If

      If Not IsNumeric(ed_PrMargem_ST.Text) Then
        ed_PrMargem_ST.Text = 0
      End If

      If Not IsNumeric(ed_AliquotaICMS_ST.Text) Then
        ed_AliquotaICMS_ST.Text = 0
      End If


      ' Only counts 0 through 7 have a pattern. Any other count leaves the quantity text as typed.
      ' With 2, the value 1234.5 becomes 1,234.50, with separators from the current culture.
      Select Case Numero_Casas_Decimais_Quantidade
        Case 0
          txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#0")
        Case 1
          txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,#0.0")
        Case 2
          txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,##0.00")
        Case 3
          txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,###0.000")
        Case 4
          txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,####0.0000")
        Case 5
          txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,#####0.00000")
        Case 6
          txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,######0.000000")
        Case 7
          txt_NrQuantidade.Text = Format(CDbl(txt_NrQuantidade.Text), "#,#######0.0000000")
      End Select

      Select Case Numero_Casas_Decimais_Vl_Unitario
        Case 0
          ed_VlUnitario.Text = Format(CDbl(ed_VlUnitario.Text), "#0")
        Case 1
          ed_VlUnitario.Text = Format(CDbl(ed_VlUnitario.Text), "#,#0.0")
        Case 2
          ed_VlUnitario.Text = Format(CDbl(ed_VlUnitario.Text), "#,##0.00")
        Case 3
          ed_VlUnitario.Text = Format(CDbl(ed_VlUnitario.Text), "#,###0.000")
        Case 4
          ed_VlUnitario.Text = Format(CDbl(ed_VlUnitario.Text), "#,####0.0000")
        Case 5
          ed_VlUnitario.Text = Format(CDbl(ed_VlUnitario.Text), "#,#####0.00000")
        Case 6
          ed_VlUnitario.Text = Format(CDbl(ed_VlUnitario.Text), "#,######0.000000")
        Case 7
          ed_VlUnitario.Text = Format(CDbl(ed_VlUnitario.Text), "#,#######0.0000000")
      End Select

      ed_PrMargem_ST.Text = Format(ed_PrMargem_ST.Text, "Standard")
      ed_AliquotaICMS_ST.Text = Format(ed_AliquotaICMS_ST.Text, "Standard")

      txt_Aliquota_ICMS.Text = Format(txt_Aliquota_ICMS.Text, "Standard")
      txt_AliquotaIPI.Text = Format(txt_AliquotaIPI.Text, "Standard")
      ' Both reduction percentages always use three decimals, whatever the branch settings.
      txt_PrReducao.Text = Format(CDbl(txt_PrReducao.Text), "#,###0.000")
      txt_PrReducaoST.Text = Format(CDbl(txt_PrReducaoST.Text), "#,###0.000")

      ' The total is computed from the already rounded, displayed texts. For example, 3 × 12.50
      ' gives 37.5, shown as 37.50.
      ed_VlTotal.Text = CDbl(txt_NrQuantidade.Text) * CDbl(ed_VlUnitario.Text)
      ed_VlTotal.Text = Format(ed_VlTotal.Text, "Standard")

      With frm_Principal
        .st_Status.Text = "Pronto."
      End With

    Catch ex As Exception
      Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub

  ''' <summary>
  ''' Loads every item of the order whose number is in txt_Codigo into one BindingSource shared by
  ''' the grid and the navigator. It then selects the row for the current item number.
  ''' </summary>
  Private Sub Carrega_Grid_Itens()
    Try

      Dim DsQuery As DataSet = New DataSet
      Dim BdsQuery As BindingSource = New BindingSource
      Dim SQL As String

      ' A non-numeric order code exits silently, before the status text or the grid change, so the
      ' grid keeps its earlier rows.
      If Not IsNumeric(txt_Codigo.Text) Then
        Exit Sub
      End If

      ' VL_LIQUIDO is computed in the query as total minus discount. A total of 100 with a 15
      ' discount gives 85.
      SQL =
          "SELECT " +
                  "CD_PEDIDO, " +
                  "CD_ITEM, " +
                  "CD_MATERIAL, " +
                  "CD_USUARIO, " +
                  "CD_USUARIOAT, " +
                  "DT_CADASTRO, " +
                  "DT_ATUALIZACAO, " +
                  "DS_MATERIAL, " +
                  "DS_UNIDADE, " +
                  "NR_ALTURA_ITEM, " +
                  "NR_LARGURA_ITEM, " +
                  "NR_QUANTIDADE, " +
                  "VL_UNITARIO, " +
                  "VL_TOTAL, " +
                  "NR_PESO, " +
                  "CD_ID, " +
                  "DS_LOGIN, " +
                  "DS_LOGINAT, " +
                  "DS_MOTIVO_VL_UNITARIO, " +
                  "CD_LOTE, " +
                  "DS_LOTE, " +
                  "PR_COMISSAO, " +
                  "PR_DESCONTO, " +
                  "VL_DESCONTO, " +
                  "CD_VENDEDOR, " +
                  "DS_VENDEDOR, " +
                  "DT_ENTREGA, " +
                  "CD_TIPO_EMBALAGEM, " +
                  "DS_TIPO_EMBALAGEM, " +
                  "AL_ICMS, " +
                  "PR_REDUCAO, " +
                  "AL_IPI, " +
                  "CD_CME, " +
                  "CD_IDENTIFICACAO, " +
                  "DS_OBS, " +
                  "DS_CME, " +
                  "CD_TIPO_DOCUMENTO, " +
                  "NR_PESO_BRUTO_MATERIAL, " +
                  "NR_PESO_LIQUIDO_MATERIAL, " +
                  "NR_INDICE_CAD_PRODUTO, " +
                  "VL_UNITARIO_MOEDA, " +
                  "VL_TOTAL_MOEDA, " +
                  "NR_ALTURA, " +
                  "NR_LARGURA, " +
                  "NR_COMPRIMENTO, " +
                  "NR_ESPESSURA, " +
                  "CD_INTELIGENTE, " +
                  "Vl_IPI, " +
                  "VL_BASE_ICMS, " +
                  "VL_BASE_ICMS_SUBST, " +
                  "VL_ICMS, " +
                  "VL_ICMS_SUBST, " +
                  "VL_BASE_IPI, " +
                  "Al_ICMS_SUBST, " +
                  "AL_MARGEM_SUBST, " +
                  "CD_NCM, " +
                  "VL_COTACAO, " +
                  "CD_FINAME, " +
                  "NR_PESO_LIQUIDO, " +
                  "CD_ENTIDADE_VENDA_ORDEM, " +
                  "DS_ENTIDADE_VENDA_ORDEM, " +
                  "VL_VENDA_DOIS, " +
                  "VL_CUSTO_GERENCIAL, " +
                  "VL_CUSTO_REPOSICAO, " +
                  "DS_MATERIAL_NF, " +
                  "VL_VENDA, " +
                  "DS_OBSNF, " +
                  "X_PROMOCAO, " +
                  "CD_VENDEDOR_CABECALHO, " +
                  "CD_USUARIO_AUTORIZOU_RESTRICAO, " +
                  "CD_FORMA_PAGAMENTO, " +
                  "PR_MAXIMO_DESCONTO, " +
                  "CD_TABELA_PRECO, " +
                  "DS_TABELA_PRECO, " +
                  "(VL_TOTAL - VL_DESCONTO) AS VL_LIQUIDO " +
        "FROM DBO.SEL_PEDIDOS_ITENS " +
       "WHERE (CD_PEDIDO = " & txt_Codigo.Text & ") " +
                "ORDER BY CD_ITEM"

      With frm_Principal
        .st_Status.Text = "Aguarde... Pesquisando Itens."
      End With

      Application.DoEvents()
      ' Loading_Inicia and Loading_Fim wrap the query and binding. Set_Data_Pesquisa fills DsQuery
      ' under the table name that DataMember uses next.
      Loading_Inicia(False)
      Set_Data_Pesquisa(SQL, DsQuery, "SEL_PEDIDOS_ITENS", 0)
      BdsQuery.DataSource = DsQuery
      BdsQuery.DataMember = DsQuery.Tables("SEL_PEDIDOS_ITENS").TableName
      ' Binding the navigator and the grid to the same BindingSource keeps the navigator's
      ' position in step with the grid's current row.
      nav_Bar.BindingSource = BdsQuery

      ' aqui o grid....
      dgv_Detalhamento.DataSource = BdsQuery

      If dgv_Detalhamento.RowCount = 0 Then
        With frm_Principal
          .st_Status.Text = "Nenhum Registro Localizado."
        End With

      ElseIf dgv_Detalhamento.RowCount > 0 Then

        ' Clears the default selection so that only the item chosen below is highlighted.
        dgv_Detalhamento.ClearSelection()

        ' Item numbers start at 1 and grid rows at 0. Item 3 selects Rows(2), and an item number
        ' above the row count, such as 9 with 5 rows, selects the last row, Rows(4).
        If IsNumeric(ed_Item.Text) Then
          If ed_Item.Text > dgv_Detalhamento.RowCount Then
            dgv_Detalhamento.Rows(dgv_Detalhamento.RowCount - 1).Selected = True
          Else
            dgv_Detalhamento.Rows(ed_Item.Text - 1).Selected = True
          End If
        End If

      End If
      ' The status returns to "Pronto." even after the "Nenhum Registro Localizado." message,
      ' which is replaced at once.
      Loading_Fim(False)

      SQL = String.Empty
      With frm_Principal
        .st_Status.Text = "Pronto."
      End With

    Catch ex As Exception
      Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
    End Try
  End Sub

End Class
