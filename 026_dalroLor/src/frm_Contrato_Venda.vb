' Edits the sale contract tied to one sales order: a row of TBL_CONTRATOS keyed by CD_PEDIDO, read
' through the SEL_CONTRATOS view into clause text boxes and written back from them. When the order
' has no contract and the form was opened from frm_Pedidos, default clauses are built from that
' form's values, the order's items and installments, the seller's city and state, and a
' per-company configuration row. Load reads permissions and calls Novo(0), then Shown fills the
' order code and calls Localizar. Toolbar clicks become keystrokes that KeyDown routes to the
' actions. Controla_Botoes sets the buttons, and later methods read their enabled state as the
' current editing mode.
Imports ADODB
Imports Mivorio.Empresarial.Bibliotecas

Public Class frm_Contrato_Venda

  ''' <summary>
  ''' Localizar opens this on SEL_CONTRATOS with a pessimistic lock, and Gravar reuses it for the
  ''' insert or update. Novo(2) and FormClosed close it. When it is closed, Gravar opens it itself
  ''' on TBL_CONTRATOS.
  ''' </summary>
  Private TbContrato As New Recordset 'Apresenta dados. 
  Private TbContrato_Total As New Recordset 'Totaliza parcelas.
  ''' <summary>
  ''' Filled by Get_Permissao_Usuario in Load before anything reads it. Controla_Botoes, Relatorio
  ''' and FormClosing read X_INCLUIR, X_ALTERAR and X_EXCLUIR from its current row, so it must be
  ''' open and positioned before any of them runs.
  ''' </summary>
  Private TbPermissoes As New Recordset 'Cadastro de Usuário - Adm. do Sistema. [Definições dos serviços de acesso ao sistema.]

  ''' <summary>
  ''' Seller city and state, looked up in Shown only when the form was opened from frm_Pedidos. They
  ''' are embedded in the default texts of clauses three and nine, so they stay empty if those
  ''' defaults are built without that lookup.
  ''' </summary>
  Dim Ds_Cidade As String
  Dim Ds_UF As String

  ''' <summary>
  ''' Gives each toolbar button an icon from frm_Principal.img_Menus by fixed position. Index 3 is
  ''' not assigned to any button here. An index outside the list throws, and the catch reports it,
  ''' leaving the remaining buttons without images.
  ''' </summary>
  Private Sub Carrega_Imagens()
    Try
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
    Catch ex As Exception
      Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try
  End Sub
    
  ''' <summary>
  ''' Only 1, 3 and 4 have a Case branch, so any other value changes nothing but the status text.
  ''' Each branch decides button states from the user's permission flags, not only from the
  ''' requested mode.
  ''' </summary>
  Private Sub Controla_Botoes(Comando As Byte)
    'Comando: 1 - Incluir/Cancelar. 2-Editar/Excluir/Salvar/Cancelar, 3-Salvar/Cancelar e 4 - Cancela todas as opções}

    Try
      st_Status.Text = "Aguarde... Configurando Menu."
      Application.DoEvents()

      ' With all three permissions off, the mode is ignored. The edit buttons stay disabled and
      ' Habilita_Campo gets 2, the same value the read-only Case 4 passes. btn_Cancelar is left as
      ' it was.
      If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then 'Usuário sem acesso.
        Call Habilita_Campo(2, Me)

        btn_Novo.Enabled = False
        btn_Salvar.Enabled = False
        btn_Editar.Enabled = False
        btn_Excluir.Enabled = False
      Else
        Select Case Comando
          Case 1 '1 - Incluir/Cancelar.
            ' Insert mode. Excluir is enabled together with Salvar, and on an unsaved record
            ' Excluir takes its "Cancelar Cadastro?" branch, so here it works as a way to abandon
            ' the new entry and close the form.
            If TbPermissoes.Fields("X_INCLUIR").Value = True Then
              Call Habilita_Campo(1, Me)

              btn_Salvar.Enabled = True
              btn_Excluir.Enabled = True
            Else
              Call Habilita_Campo(2, Me)

              btn_Salvar.Enabled = False
              btn_Excluir.Enabled = False
            End If

            ' A disabled btn_Editar is the marker that Relatorio, Novo and FormClosing read as "a
            ' record is being entered or edited". Changing this also changes when those methods
            ' prompt to save.
            btn_Novo.Enabled = False
            btn_Editar.Enabled = False
            btn_Cancelar.Enabled = True
      
            If txt_Clausula_Primeira.Enabled = True Then
              txt_Clausula_Primeira.Focus()
            End If

            Call Formata_Campos()

            frm_Principal.ErrorProvider.Clear()
          Case 3 '3 - Salvar/Cancelar.
            ' Edit mode applies only with X_ALTERAR. Without it this Case leaves every button and
            ' field as the previous call set them.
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
          ' Read-only view of a saved record. Editar is enabled when the user may alter, which
          ' makes FormClosing and Novo treat the record as having nothing pending.
          Case 4 '4 - Cancela todas as opções.
            Call Habilita_Campo(2, Me)

            If TbPermissoes.Fields("X_INCLUIR").Value = True Then 'VERIFICA SE O USUÁRIO PODE INCLUIR REGISTROS.
              btn_Novo.Enabled = True
            Else
              btn_Novo.Enabled = False
            End If

            btn_Salvar.Enabled = False

            If TbPermissoes.Fields("X_ALTERAR").Value = True Then 'VERIFICA SE O USUÁRIO PODE EDITAR REGISTROS.
              btn_Editar.Enabled = True
            Else
              btn_Editar.Enabled = False
            End If

            btn_Excluir.Enabled = False

            btn_Cancelar.Enabled = False

            frm_Principal.ErrorProvider.Clear()
        End Select
      End If

      st_Status.Text = "Pronto."
    Catch ex As Exception
      Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try
  End Sub

  ''' <summary>
  ''' Prints the contract for the current order. An unsaved form is saved first, and the report is
  ''' filtered by the contract number that only Localizar fills into ed_Contrato.
  ''' </summary>
  Private Sub Relatorio()
    Try
      If Not IsNumeric(ed_Lancamento.Text) Then
        ' With no numeric order code, Gravar only flags the field and returns, so the second check
        ' stops the report.
        Call Gravar(0)

        If Not IsNumeric(ed_Lancamento.Text) Then
          Exit Sub
        End If
      Else
        ' btn_Editar disabled means edit or insert mode (see Controla_Botoes). The user may save
        ' pending changes before printing, and answering No prints the stored version.
        If TbPermissoes.Fields("X_ALTERAR").Value = True And btn_Editar.Enabled = False Then
          If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
            Call Gravar(0)
          End If
        End If
      End If

      st_Status.Text = "Aguarde... Configurando Relatório."
      Application.DoEvents()

      Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

      ' Example: ed_Contrato "15" gives "{SEL_CONTRATOS.CD_CONTRATO} = 15". If ed_Contrato is
      ' empty, CLng throws, the catch reports it, and no report is opened.
      Ds_Formula_Relatorio = "{SEL_CONTRATOS.CD_CONTRATO} = " & CLng(ed_Contrato.Text)

      Call Centra_Relatorio("rel_Contratos.lay", "CONTRATO DE VENDA.", "Relatório de Contrato de Venda", New Opcoes_Relatorio(True, True), "", 0)
    Catch ex As Exception
      Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try
  End Sub

  ''' <summary>
  ''' Enters edit mode only when btn_Editar is enabled, which Controla_Botoes(4) grants from
  ''' X_ALTERAR. In any other state the call returns without changes.
  ''' </summary>
  Private Sub Alterar()
    Try
      If btn_Editar.Enabled = False Then 'Usuário sem acesso.
        Exit Sub
      End If

      Call Controla_Botoes(3)

      If txt_Clausula_Primeira.Enabled = True Then
        txt_Clausula_Primeira.Focus()
      End If

      st_Status.Text = "Pronto."
    Catch ex As Exception
      Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try
  End Sub

  ''' <summary>
  ''' Discards edits. A numeric order code reloads the stored row through Localizar, which also
  ''' resets the buttons. Without a code, the form is reset and goes back to insert mode.
  ''' </summary>
  Private Sub Cancelar()
    Try
      If IsNumeric(ed_Lancamento.Text) Then
        Codigo_Pesquisado = CLng(ed_Lancamento.Text)

        Call Localizar()
      Else
        Call Type_Cast(Me)
        Call Controla_Botoes(1)
      End If
    Catch ex As Exception
      Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try
  End Sub

  ''' <summary>
  ''' Deletes the contract shown, or abandons an unsaved entry. Either path closes the form once the
  ''' user confirms.
  ''' </summary>
  Private Sub Excluir()
    Try
      If btn_Excluir.Enabled = False Then
        Exit Sub
      End If

      st_Status.Text = "Aguarde... Excluíndo Dados."
      Application.DoEvents()

      ' ed_Contrato is numeric only after Localizar loaded an existing row, so this is the test
      ' for "record exists in the database".
      If IsNumeric(ed_Contrato.Text) Then
        If MsgBox("Confirma Exclusão do Contrato : " & ed_Contrato.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
          Exit Sub
        End If

        Call Loading_Inicia(False)

        ' The delete uses the contract number, not the order code. Example: ed_Contrato "15" gives
        ' the criterion "(CD_CONTRATO = 15)".
        Call Deleta_Dados("TBL_CONTRATOS", "(CD_CONTRATO = " & CLng(ed_Contrato.Text) & ")")

        Call Controla_Botoes(4)
      Else
        If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
          Exit Sub
        End If
      End If

      st_Status.Text = "Pronto."

      ' Clearing ed_Contrato keeps the deleted number from being treated as existing by anything
      ' that runs while the form closes. Close then runs FormClosing, which still prompts to save
      ' whenever btn_Editar is disabled.
      ed_Contrato.Text = ""
     
      Me.Close()
    Catch ex As Exception
      Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try
  End Sub

  ''' <summary>
  ''' Writes the clause boxes into TBL_CONTRATOS for the order in ed_Lancamento, then reloads the
  ''' record. Whether this is an insert or an update is decided by a database count, not by the
  ''' button mode.
  ''' </summary>
  Private Sub Gravar(Comando As Byte)
    'Comando: 0 - Salvar registro cadastrado e mantém: Controla_Botoes(4)
    '         1 - Salvar e continua com o cadastro de novo registro.

    Dim Sql As String

    Try
      If btn_Salvar.Enabled = False Then
        Exit Sub 'Usuário sem acesso.
      End If

      SendKeys.Send("{TAB}")

      st_Status.Text = "Aguarde... Validando Campos Obrigatórios."

      ' The order code is the only field checked here. The ErrorProvider check that follows stops
      ' the save, before TbContrato is touched, whenever any error is set on this form.
      If Not IsNumeric(ed_Lancamento.Text) Then
        Call Provider_Erro(frm_Principal.ErrorProvider, ed_Lancamento, "Código do Material é Obrigatório.", ErrorIconAlignment.MiddleLeft)
      End If

      If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
        MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)

        Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)

        Exit Sub
      End If

      Call Formata_Campos()

      st_Status.Text = "Aguarde... Iniciando Gravação."

      With TbContrato 'Inclusão.
        ' Used when no record is loaded, for example after Novo(2) closed it. The recordset is
        ' opened on TBL_CONTRATOS for order 0, so AddNew has an updatable set to append to. When
        ' it is already open, it is Localizar's SEL_CONTRATOS result.
        If .State = ADODB.ObjectStateEnum.adStateClosed Then 'Fechado: 1 - Aberto.
          Sql = "SELECT * FROM DBO.TBL_CONTRATOS WHERE (CD_PEDIDO = 0)"
          .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

          Sql = String.Empty
        End If

        ' Example: order 120 with no contract row gives a count of 0, so a new row is appended and
        ' the creator CD_USUARIO is stamped once. With a row present, the values overwrite the
        ' current row of TbContrato, which must be the one Localizar positioned on that order.
        If Busca_Count("TBL_CONTRATOS", "CD_PEDIDO = " & CLng(ed_Lancamento.Text)) <= 0 Then
          .AddNew()

          .Fields("CD_USUARIO").Value = Codigo_Usuario
        End If

        .Fields("CD_PEDIDO").Value = ed_Lancamento.Text
        .Fields("CD_USUARIOAT").Value = Codigo_Usuario
        .Fields("CD_VENDEDOR").Value = lab_CodVendedor.Text
        .Fields("CD_CLIENTE").Value = lab_CodCliente.Text

        ' Blank or whitespace-only clauses are stored as NULL, not as empty strings. Localizar's
        ' IsDBNull checks then leave those boxes as Type_Cast left them. Example: "   " is stored
        ' as NULL. The same rule repeats for every clause and paragraph below.
        If Trim(txt_Clausula_Primeira.Text) <> "" Then
          .Fields("DS_CLAUSULA_PRIMEIRA").Value = txt_Clausula_Primeira.Text
        Else
          .Fields("DS_CLAUSULA_PRIMEIRA").Value = DBNull.Value
        End If

        If Trim(txt_Clausula_Segunda.Text) <> "" Then
          .Fields("DS_CLAUSULA_SEGUNDA").Value = txt_Clausula_Segunda.Text
        Else
          .Fields("DS_CLAUSULA_SEGUNDA").Value = DBNull.Value
        End If

        If Trim(txt_Clausula_Terceira.Text) <> "" Then
          .Fields("DS_CLAUSULA_TERCEIRA").Value = txt_Clausula_Terceira.Text
        Else
          .Fields("DS_CLAUSULA_TERCEIRA").Value = DBNull.Value
        End If

        If Trim(txt_Clausula_Quarta.Text) <> "" Then
          .Fields("DS_CLAUSULA_QUARTA").Value = txt_Clausula_Quarta.Text
        Else
          .Fields("DS_CLAUSULA_QUARTA").Value = DBNull.Value
        End If

        If Trim(txt_Clausula_Quinta.Text) <> "" Then
          .Fields("DS_CLAUSULA_QUINTA").Value = txt_Clausula_Quinta.Text
        Else
          .Fields("DS_CLAUSULA_QUINTA").Value = DBNull.Value
        End If

        If Trim(txt_Clausula_Sexta.Text) <> "" Then
          .Fields("DS_CLAUSULA_SEXTA").Value = txt_Clausula_Sexta.Text
        Else
          .Fields("DS_CLAUSULA_SEXTA").Value = DBNull.Value
        End If

        If Trim(txt_Clausula_Setima.Text) <> "" Then
          .Fields("DS_CLAUSULA_SETIMA").Value = txt_Clausula_Setima.Text
        Else
          .Fields("DS_CLAUSULA_SETIMA").Value = DBNull.Value
        End If

        If Trim(txt_Clausula_Oitava.Text) <> "" Then
          .Fields("DS_CLAUSULA_OITAVA").Value = txt_Clausula_Oitava.Text
        Else
          .Fields("DS_CLAUSULA_OITAVA").Value = DBNull.Value
        End If

        If Trim(txt_Clausula_Nona.Text) <> "" Then
          .Fields("DS_CLAUSULA_NONA").Value = txt_Clausula_Nona.Text
        Else
          .Fields("DS_CLAUSULA_NONA").Value = DBNull.Value
        End If

        If Trim(txt_Paragrafo_Unico.Text) <> "" Then
          .Fields("DS_PARAGRAFO_UNICO").Value = txt_Paragrafo_Unico.Text
        Else
          .Fields("DS_PARAGRAFO_UNICO").Value = DBNull.Value
        End If

        If Trim(txt_Paragrafo_Segundo.Text) <> "" Then
          .Fields("DS_PARAGRAFO_SEGUNDO").Value = txt_Paragrafo_Segundo.Text
        Else
          .Fields("DS_PARAGRAFO_SEGUNDO").Value = DBNull.Value
        End If

        If Trim(txt_Paragrafo_Primeiro.Text) <> "" Then
          .Fields("DS_PARAGRAFO_PRIMEIRO").Value = txt_Paragrafo_Primeiro.Text
        Else
          .Fields("DS_PARAGRAFO_PRIMEIRO").Value = DBNull.Value
        End If

        ' The update time comes from Busca_DataHora_Servidor, not from the local clock, so all
        ' clients stamp with the same source.
        .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

        ' Nothing reaches the database until Update. If an error happens before this, the catch
        ' cancels the pending edit.
        .Update()
      End With

      st_Status.Text = "Gravação Concluída com Sucesso."

      ' After a save, the stored row is reloaded. This refreshes ed_Contrato, the dates and the
      ' login labels, and returns the buttons to read-only mode.
      If IsNumeric(ed_Lancamento.Text) Then
        Codigo_Pesquisado = CLng(ed_Lancamento.Text)

        Call Localizar()
      ElseIf Comando = 0 Then 'Comando: 0 - Salvar registro cadastrado e mantém: Controla_Botoes(4)
        Call Controla_Botoes(4)
      End If

      st_Status.Text = "Pronto."
    Catch ex As Exception
      ' State 1 is adStateOpen. The pending AddNew or field changes are cancelled only when there
      ' is a current record, so a later save does not carry over half-written values.
      If TbContrato.State = 1 AndAlso Not TbContrato.BOF AndAlso Not TbContrato.EOF Then TbContrato.CancelUpdate()

      Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try
  End Sub

  ''' <summary>
  ''' Loads the contract for the order in Codigo_Pesquisado. If none exists, it builds a new draft
  ''' from the order open in frm_Pedidos. A value of 0 means nothing to look up, and the method
  ''' returns immediately.
  ''' </summary>
  Private Sub Localizar()
    Dim Sql As String

    Try
      If Codigo_Pesquisado = 0 Then
        Exit Sub
      End If

      ' Type_Cast runs before any field is filled, as it does in Novo and Cancelar, so values from
      ' a previous record are not mixed with the new one.
      Call Type_Cast(Me)

      st_Status.Text = "Aguarde... Buscando Registro."
      Application.DoEvents()

      Sql = ""

      With TbContrato
        ' An ADO recordset cannot be opened while it is already open, so the earlier result is
        ' closed before the new query.
        If .State = ADODB.ObjectStateEnum.adStateOpen Then
          .Close()
        End If

        ' Example: Codigo_Pesquisado 120 gives "...SEL_CONTRATOS WHERE (CD_PEDIDO = 120)". The
        ' view also supplies DS_LOGIN, DS_LOGINAT, DS_CLIENTE and DS_VENDEDOR, which are read
        ' below.
        Sql = "SELECT * FROM DBO.SEL_CONTRATOS WHERE (CD_PEDIDO = " & Codigo_Pesquisado & ")"

        .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

        ' Reset right after the query, so a later call made without setting a new code stops at
        ' the zero check.
        Codigo_Pesquisado = 0

        Sql = String.Empty

        ' No contract yet. A default draft is generated only for orders coming from frm_Pedidos.
        ' Any other caller gets a message and the form closes.
        If .RecordCount <= 0 Then
          If frm_Nome = "frm_Pedidos" Then
            ' Order number, seller, client and their display names are copied from the open order
            ' form, not read from the database.
            ed_Lancamento.Text = frm_Pedidos.lbl_Cod.Text
            lab_CodVendedor.Text = frm_Pedidos.txt_Vendedor.Text
            lab_CodCliente.Text = frm_Pedidos.txt_Cliente.Text
            lab_Vendedor.Text = frm_Pedidos.lbl_Vendedor.Text
            lab_Cliente.Text = frm_Pedidos.lbl_Cliente.Text

            st_Status.Text = "Aguarde... Buscando Produtos do Pedido."
            Application.DoEvents()

            'Buscando Produtos do Pedido.
            Dim TbPedidos_Itens As New Recordset

            With TbPedidos_Itens
              .ActiveConnection = ConexaoBD.CnBanco
              .CursorLocation = CursorLocationEnum.adUseClient

              Sql = "SELECT CD_MATERIAL, DS_MATERIAL FROM DBO.TBL_PEDIDOS_ITENS WHERE (CD_PEDIDO = " & CLng(ed_Lancamento.Text) & ")"
              Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbPedidos_Itens, Sql)

              Sql = String.Empty

              ' One item produces wording in the singular, with that material's warranty inline.
              ' Several items produce plural wording followed by one line per item. With no items,
              ' clauses one and six are not set here.
              If .RecordCount > 0 Then
                If .RecordCount = 1 Then
                  ' Example: a single item "PRENSA X" on order 120 gives "...seguinte equipamento:
                  ' PRENSA X conforme orçamento nº. 120".
                  txt_Clausula_Primeira.Text = "O objeto do presente contrato é a venda do seguinte equipamento: " & .Fields("DS_MATERIAL").Value & " conforme orçamento nº. " & frm_Pedidos.lbl_Cod.Text
                  txt_Clausula_Sexta.Text = "A VENDEDORA garante a qualidade do equipamento contra eventuais defeitos de fabricação, pelo prazo de " & Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "DS_GARANTIA", "TBL_MATERIAIS_INFORMACOES_TECNICAS", "CD_MATERIAL = " & .Fields("CD_MATERIAL").Value, "", "") & "."
                Else
                  txt_Clausula_Primeira.Text = "O objeto do presente contrato é a venda dos seguintes equipamentos abaixo e conforme orçamento nº. " & frm_Pedidos.lbl_Cod.Text
                  txt_Clausula_Sexta.Text = "A VENDEDORA garante a qualidade dos equipamentos contra eventuais defeitos de fabricação e, pelo prazo abaixo especificado."

                  Do While .EOF = False
                    st_Status.Text = "Aguarde... Verificando se Produto Possui Informação Técnica."
                    Application.DoEvents()

                    ' The count is checked first, so the fixed " - 30 DIAS" text is used only for
                    ' materials without a row in TBL_MATERIAIS_INFORMACOES_TECNICAS. Materials
                    ' with a row get their own DS_GARANTIA value.
                    If Busca_Count("TBL_MATERIAIS_INFORMACOES_TECNICAS", "CD_MATERIAL = " & .Fields("CD_MATERIAL").Value) > 0 Then
                      txt_Clausula_Primeira.Text &= vbNewLine & .Fields("DS_MATERIAL").Value
                      txt_Clausula_Sexta.Text &= vbNewLine & .Fields("DS_MATERIAL").Value & " - " & Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "DS_GARANTIA", "TBL_MATERIAIS_INFORMACOES_TECNICAS", "CD_MATERIAL = " & .Fields("CD_MATERIAL").Value, "", "")
                    Else
                      txt_Clausula_Primeira.Text &= vbNewLine & .Fields("DS_MATERIAL").Value
                      txt_Clausula_Sexta.Text &= vbNewLine & .Fields("DS_MATERIAL").Value & " - 30 DIAS"
                    End If

                    .MoveNext()
                  Loop
                End If
              End If

              .Close()
            End With
            ' Each helper recordset is closed before the next query and released, so only
            ' TbContrato stays open after Localizar.
            TbPedidos_Itens = Nothing

            ' The total comes from frm_Pedidos.ed_VlTotalNF. CDbl throws on non-numeric text, and
            ' the catch then ends the whole draft. Format "Standard" adds group separators and two
            ' decimals by the current culture, for example 12500 as "12.500,00" under a Brazilian
            ' culture.
            txt_Clausula_Segunda.Text = "O preço total do equipamento, objeto de presente contrato, é de R$ " & Format(CDbl(frm_Pedidos.ed_VlTotalNF.Text), "Standard") & " (" & NumeroToExtenso(CDec(CDbl(frm_Pedidos.ed_VlTotalNF.Text))) & "), valor que será pago pela COMPRADORA nos seguintes prazos e condições:"

            st_Status.Text = "Aguarde... Buscando Financeiro do Pedido."
            Application.DoEvents()

            'Buscando Financeiro do Pedido.
            Dim TbPedidos_Itens_Financeiro As New Recordset

            With TbPedidos_Itens_Financeiro
              .ActiveConnection = ConexaoBD.CnBanco
              ' Client-side cursor so RecordCount is the real number of installments.
              .CursorLocation = CursorLocationEnum.adUseClient

              Sql = "SELECT DT_VENCIMENTO, NR_PARCELA, VL_PARCELA FROM DBO.TBL_PEDIDOS_PARCELAS WHERE (CD_PEDIDO = " & CLng(ed_Lancamento.Text) & ")"
              Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbPedidos_Itens_Financeiro, Sql)

              Sql = String.Empty

              ' One line is appended per installment, in the order the query returns them.
              ' Example: total 10000 and installment 1 of 2500 give "1: 2.500,00 (...) com
              ' vencimento para o dia ... correspondente à 25,00%".
              If .RecordCount > 0 Then
                Do While .EOF = False
                  st_Status.Text = "Aguarde... Gerando Claúsula Segunda."
                  Application.DoEvents()

                  ' The percentage is the installment's share of the total price stated above,
                  ' VL_PARCELA / ed_VlTotalNF × 100.
                  txt_Clausula_Segunda.Text &= vbNewLine & .Fields("NR_PARCELA").Value & ": " & Format(.Fields("VL_PARCELA").Value, "Standard") & " (" & NumeroToExtenso(CDec(CDbl(.Fields("VL_PARCELA").Value))) & ")" & " com vencimento para o dia " & .Fields("DT_VENCIMENTO").Value & " correspondente à " & Format(CDbl(.Fields("VL_PARCELA").Value) / CDbl(frm_Pedidos.ed_VlTotalNF.Text) * 100, "Standard") & "% do valor do objeto do presente instrumento de Compra e Venda."

                  .MoveNext()
                Loop
              End If

              .Close()
            End With
            TbPedidos_Itens_Financeiro = Nothing

            ' Uses the Ds_Cidade and Ds_UF that Shown looked up for the seller, plus the
            ' delivery-time label of the order form.
            txt_Clausula_Terceira.Text = "A compradora obriga-se pela retirada do equipamento objeto do presente contrato,  na sede da VENDEDORA, na cidade de " & Ds_Cidade & "/" & Ds_UF & ", assim que o equipamento estiver disponível, no prazo de aproximadamente " & frm_Pedidos.lbl_PrEntrega.Text & ".(verificar)."
            ' These remaining clauses are fixed default wording. Any of them except clause nine
            ' may be replaced next by the company's configuration.
            txt_Clausula_Quarta.Text = "Todas as despesas de transportes, seguro do equipamento, translado, alimentação e estadia do técnico, serão de exclusiva responsabilidade da COMPRADORA."
            txt_Clausula_Quinta.Text = "A instalação do equipamento objeto deste contrato ficará por conta da VENDEDORA, enviando um técnico capacitado, assim que o equipamento estiver em local definido, com ponto de ar e energia efetivados, e com aproximadamente 10.000 caixas para regulagem do equipamento."
            txt_Paragrafo_Primeiro.Text = "Para melhor efetuar o treinamento dos operadores, recomendamos um estoque de caixas suficientes para 02 (dois) dias de trabalho."
            txt_Clausula_Setima.Text = "Em garantia as obrigações principais e acessórias ora assumidas, a COMPRADORA, disponibiliza em alienação fiduciária, o objeto do presente contrato, descrito na CLÁUSULA PRIMEIRA, permitindo a VENDEDORA sua imediata remoção no caso de inadimplemento, que poderá promover processo de execução ou, na qualidade de proprietária fiduciária, sem qualquer consulta ou anuência do inadimplente, poderá vender o bem, aplicando o produto da venda na amortização de seu crédito e reembolso das despesas decorrentes da cobrança, entregando o saldo, se houver, ao COMPRADORA."
            txt_Paragrafo_Unico.Text = "Havendo inadimplemento por parte da COMPRADORA, sem prejuízo as termos da cláusula supra, fica anuído a liquidação antecipado dos valores contratados, acrescidos de multa de de 2% (dois por cento) do valor do débito, respondendo também pelas despesas judiciais e honorários advocatícios de 20% (vinte por cento) do valor do crédito."
            txt_Paragrafo_Segundo.Text = "Que a Vendedora tem como objetivo periodicamente realizar visita técnica para verificar e auxiliar no funcionamento do equipamento sem custo ao comprador, mas que quando solicitado a visita técnica por algum problema alheio ao funcionamento do mesmo o cliente assumirá as despesa de translado, alimentação do técnico."
            txt_Clausula_Oitava.Text = "Que se por ventura o financimento não vier a ser liberado dentro do prazo de trinta dias, fica de inteira reponsabilidade da compradora em efetuar o pagamento do valor financiado."
            txt_Clausula_Nona.Text = "Elegem o foro da comarca de " & Ds_Cidade & "/" & Ds_UF & ", para apreciar e julgar toda e qualquer questão porventura emergem do presente contrato."

            'Carregando Configuração Padrão.
            Dim TbContratos_Configuracao_Padrao As New Recordset

            With TbContratos_Configuracao_Padrao
              .ActiveConnection = ConexaoBD.CnBanco
              .CursorLocation = CursorLocationEnum.adUseClient

              ' Defaults are per company and branch. Example: Codigo_Empresa 1 and Codigo_Filial 2
              ' select the row with CD_EMPRESA = 1 AND CD_FILIAL = 2.
              Sql = "SELECT * FROM DBO.TBL_CONTRATOS_CONFIGURACAO_PADRAO WHERE (CD_EMPRESA =" & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial & ")"
              .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

              Sql = String.Empty

              ' Only the first row found is read. Each non-NULL column replaces the generated
              ' text, including clauses one and two, so a configured value also drops the item and
              ' installment listings. DS_CLAUSULA_NONA is not read here, so clause nine always
              ' keeps the generated text.
              If .RecordCount > 0 Then
                If IsDBNull(.Fields("DS_CLAUSULA_PRIMEIRA").Value) = False Then
                  txt_Clausula_Primeira.Text = .Fields("DS_CLAUSULA_PRIMEIRA").Value
                End If

                If IsDBNull(.Fields("DS_CLAUSULA_SEGUNDA").Value) = False Then
                  txt_Clausula_Segunda.Text = .Fields("DS_CLAUSULA_SEGUNDA").Value
                End If

                If IsDBNull(.Fields("DS_CLAUSULA_TERCEIRA").Value) = False Then
                  txt_Clausula_Terceira.Text = .Fields("DS_CLAUSULA_TERCEIRA").Value
                End If

                If IsDBNull(.Fields("DS_CLAUSULA_QUARTA").Value) = False Then
                  txt_Clausula_Quarta.Text = .Fields("DS_CLAUSULA_QUARTA").Value
                End If

                If IsDBNull(.Fields("DS_CLAUSULA_QUINTA").Value) = False Then
                  txt_Clausula_Quinta.Text = .Fields("DS_CLAUSULA_QUINTA").Value
                End If

                If IsDBNull(.Fields("DS_CLAUSULA_SEXTA").Value) = False Then
                  txt_Clausula_Sexta.Text = .Fields("DS_CLAUSULA_SEXTA").Value
                End If

                If IsDBNull(.Fields("DS_CLAUSULA_SETIMA").Value) = False Then
                  txt_Clausula_Setima.Text = .Fields("DS_CLAUSULA_SETIMA").Value
                End If

                If IsDBNull(.Fields("DS_CLAUSULA_OITAVA").Value) = False Then
                  txt_Clausula_Oitava.Text = .Fields("DS_CLAUSULA_OITAVA").Value
                End If

                If IsDBNull(.Fields("DS_PARAGRAFO_UNICO").Value) = False Then
                  txt_Paragrafo_Unico.Text = .Fields("DS_PARAGRAFO_UNICO").Value
                End If

                If IsDBNull(.Fields("DS_PARAGRAFO_PRIMEIRO").Value) = False Then
                  txt_Paragrafo_Primeiro.Text = .Fields("DS_PARAGRAFO_PRIMEIRO").Value
                End If

                If IsDBNull(.Fields("DS_PARAGRAFO_SEGUNDO").Value) = False Then
                  txt_Paragrafo_Segundo.Text = .Fields("DS_PARAGRAFO_SEGUNDO").Value
                End If

              End If

              .Close()
            End With
            TbContratos_Configuracao_Padrao = Nothing

            ' Alterar switches to edit mode only when btn_Editar is enabled. Otherwise the buttons
            ' keep the state set by the earlier Controla_Botoes call, such as insert mode from
            ' Novo.
            Call Alterar()
          Else
            ' Exit Sub also skips Carrega_Dados_Cabecalho below, which reads frm_Pedidos.
            MsgBox("Geração de Contratos não Habilitada para o Módulo Solicitado!", MsgBoxStyle.Exclamation, My.Application.Info.Title)

            Me.Close()

            Exit Sub
          End If
        Else
          ' Existing contract. Each guard leaves its control unchanged when the column is NULL or
          ' not numeric, so those controls keep whatever Type_Cast left in them.
          st_Status.Text = "Aguarde... Carregando Dados do Contrato."
          Application.DoEvents()

          ' ed_Contrato is filled only here. Excluir and Relatorio depend on it to know that the
          ' row exists.
          If IsNumeric(.Fields("CD_CONTRATO").Value) Then
            ed_Contrato.Text = .Fields("CD_CONTRATO").Value
          End If

          If IsNumeric(.Fields("CD_PEDIDO").Value) Then
            ed_Lancamento.Text = .Fields("CD_PEDIDO").Value
          End If

          If IsNumeric(.Fields("CD_VENDEDOR").Value) Then
            lab_CodVendedor.Text = .Fields("CD_VENDEDOR").Value
          End If

          If IsNumeric(.Fields("CD_CLIENTE").Value) Then
            lab_CodCliente.Text = .Fields("CD_CLIENTE").Value
          End If

          If Not IsDBNull(.Fields("DS_CLAUSULA_PRIMEIRA").Value) Then
            txt_Clausula_Primeira.Text = .Fields("DS_CLAUSULA_PRIMEIRA").Value
          End If

          If Not IsDBNull(.Fields("DS_CLAUSULA_SEGUNDA").Value) Then
            txt_Clausula_Segunda.Text = .Fields("DS_CLAUSULA_SEGUNDA").Value
          End If

          If Not IsDBNull(.Fields("DS_CLAUSULA_TERCEIRA").Value) Then
            txt_Clausula_Terceira.Text = .Fields("DS_CLAUSULA_TERCEIRA").Value
          End If

          If Not IsDBNull(.Fields("DS_CLAUSULA_QUARTA").Value) Then
            txt_Clausula_Quarta.Text = .Fields("DS_CLAUSULA_QUARTA").Value
          End If

          If Not IsDBNull(.Fields("DS_CLAUSULA_QUINTA").Value) Then
            txt_Clausula_Quinta.Text = .Fields("DS_CLAUSULA_QUINTA").Value
          End If

          If Not IsDBNull(.Fields("DS_CLAUSULA_SEXTA").Value) Then
            txt_Clausula_Sexta.Text = .Fields("DS_CLAUSULA_SEXTA").Value
          End If

          If Not IsDBNull(.Fields("DS_CLAUSULA_SETIMA").Value) Then
            txt_Clausula_Setima.Text = .Fields("DS_CLAUSULA_SETIMA").Value
          End If

          If Not IsDBNull(.Fields("DS_CLAUSULA_OITAVA").Value) Then
            txt_Clausula_Oitava.Text = .Fields("DS_CLAUSULA_OITAVA").Value
          End If

          If Not IsDBNull(.Fields("DS_PARAGRAFO_UNICO").Value) Then
            txt_Paragrafo_Unico.Text = .Fields("DS_PARAGRAFO_UNICO").Value
          End If

          If Not IsDBNull(.Fields("DS_PARAGRAFO_PRIMEIRO").Value) Then
            txt_Paragrafo_Primeiro.Text = .Fields("DS_PARAGRAFO_PRIMEIRO").Value
          End If

          If Not IsDBNull(.Fields("DS_PARAGRAFO_SEGUNDO").Value) Then
            txt_Paragrafo_Segundo.Text = .Fields("DS_PARAGRAFO_SEGUNDO").Value
          End If

          If IsDate(.Fields("DT_CADASTRO").Value) Then
            lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
          End If

          If IsDate(.Fields("DT_ATUALIZACAO").Value) Then
            lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
          End If

          st_Status.Text = "Aguarde... Atualizando Relacionamentos."
          Application.DoEvents()

          If Not IsDBNull(.Fields("DS_LOGIN").Value) Then
            lbl_Usuario.Text = .Fields("DS_LOGIN").Value
          End If

          If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then
            lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
          End If

          If Not IsDBNull(.Fields("DS_CLIENTE").Value) Then
            lab_Cliente.Text = .Fields("DS_CLIENTE").Value
          End If

          If Not IsDBNull(.Fields("DS_VENDEDOR").Value) Then
            lab_Vendedor.Text = .Fields("DS_VENDEDOR").Value
          End If

          ' After loading a saved contract the form is read-only until Alterar is called.
          Call Controla_Botoes(4)
        End If
      End With

      ' Runs after both branches. It overwrites ed_Lancamento and lab_Vendedor with the values on
      ' frm_Pedidos, even when the contract itself was loaded from the database.
      Call Carrega_Dados_Cabecalho()

      st_Status.Text = "Pronto."
    Catch ex As Exception
      Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try
  End Sub

  ''' <summary>
  ''' Clears the form and enters insert mode. Only Comando 0 checks permission and offers to save
  ''' the record being edited.
  ''' </summary>
  Private Sub Novo(Comando As Byte)
    'Comando: 0 - Determina se é ou não para salvar os dados;
    '         1 - Diz que veio do botão SALVAR e NOVO.
    '         2 - Não quer salvar o registro já cadastrado – faz o Cancelar

    Try
      st_Status.Text = "Aguarde... Adicionando Novo Registro."
      Application.DoEvents()

      If Comando = 0 Then 'Comando: 0 - Determina se é ou não para salvar os dados
        If btn_Novo.Enabled = False Then 'Usuário sem acesso.
          Exit Sub
        End If

        ' btn_Editar disabled means a record is being entered or edited (see Controla_Botoes).
        ' Answering No discards it.
        If btn_Editar.Enabled = False Then
          If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
            Call Gravar(0)
            ' A successful Gravar ends in Controla_Botoes(4), which disables Salvar. If Salvar is
            ' still enabled, the save did not complete, and the form is kept so the user can fix
            ' it.
            If btn_Salvar.Enabled = True Then Exit Sub
          End If
        End If
      End If

      If Comando = 2 Then 'Comando: 2 - Não quer salvar o registro já cadastrado – faz o Cancelar
        ' Closing TbContrato makes the next Gravar open its own TBL_CONTRATOS recordset, instead
        ' of writing into the previously loaded row.
        If TbContrato.State = ADODB.ObjectStateEnum.adStateOpen Then 'Fechado: 1 - Aberto.
          TbContrato.Close()
        End If
      End If

      Call Type_Cast(Me)
      Call Formata_Campos()
      Call Controla_Botoes(1)

      st_Status.Text = "Pronto."
    Catch ex As Exception
      Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try
  End Sub

  ''' <summary>
  ''' Copies the order code and seller name from frm_Pedidos. Shown relies on this happening before
  ''' it converts ed_Lancamento to a number.
  ''' </summary>
  Private Sub Carrega_Dados_Cabecalho()
    Try
      st_Status.Text = "Aguarde... Carregando dados Padrão."
      Application.DoEvents()

      'Código do Contrato: O campo é o Código do Pedido = Código Orçamento.
      ed_Lancamento.Text = frm_Pedidos.lbl_Cod.Text

      lab_Vendedor.Text = frm_Pedidos.lbl_Vendedor.Text

      st_Status.Text = "Pronto."
    Catch ex As Exception
      Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try
  End Sub

  ''' <summary>
  ''' Only updates the status bar. It is called from Controla_Botoes(1), Gravar, Novo and Shown, so
  ''' any field formatting added here runs at each of those points.
  ''' </summary>
  Private Sub Formata_Campos()
    Try
      st_Status.Text = "Aguarde... Formatando Campos."
      Application.DoEvents()

      st_Status.Text = "Pronto."
    Catch ex As Exception
      Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try
  End Sub

  ''' <summary>
  ''' Releases the form's three recordsets, closing each only if open, and then hands the form to
  ''' Libera_Form. This runs after FormClosing allowed the close.
  ''' </summary>
  Private Sub frm_Contrato_Venda_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
    Try
      If TbContrato.State = ADODB.ObjectStateEnum.adStateOpen Then 'Fechado: 0 - Aberto: 1
        TbContrato.Close()
      End If

      TbContrato = Nothing

      If TbContrato_Total.State = ADODB.ObjectStateEnum.adStateOpen Then 'Fechado: 0 - Aberto: 1
        TbContrato_Total.Close()
      End If

      TbContrato_Total = Nothing

      If TbPermissoes.State = ADODB.ObjectStateEnum.adStateOpen Then 'Fechado: 0 - Aberto: 1
        TbPermissoes.Close()
      End If

      TbPermissoes = Nothing

      Call Libera_Form(Me)
    Catch ex As Exception
      Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try
  End Sub

  ''' <summary>
  ''' Every action arrives here, whether by shortcut or by toolbar button through SendKeys. Each
  ''' shortcut fires only without Shift, and e.Handled stays False, so the key still reaches the
  ''' focused control.
  ''' </summary>
  Private Sub frm_Contrato_Venda_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
    Try
      If e.KeyCode = Cd_Novo And e.Shift = False Then 'NEW
        e.Handled = False
    
        ' The first clause gets focus before Novo and Cancelar clear or reload the fields,
        ' provided it is enabled.
        If txt_Clausula_Primeira.Enabled = True Then
          txt_Clausula_Primeira.Focus()
        End If

        Call Novo(0)
      ElseIf e.KeyCode = Cd_Salvar And e.Shift = False Then
        e.Handled = False

        Call Gravar(0)
      ElseIf e.KeyCode = Cd_Imprimir And e.Shift = False Then
        e.Handled = False

        Call Relatorio()
      ElseIf e.KeyCode = Cd_Editar And e.Shift = False Then
        e.Handled = False

        Call Alterar()
      ElseIf e.KeyCode = Cd_Excluir And e.Shift = False Then
        e.Handled = False

        Call Excluir()
      ElseIf e.KeyCode = Cd_Cancelar And e.Shift = False Then
        e.Handled = False

        If txt_Clausula_Primeira.Enabled = True Then
          txt_Clausula_Primeira.Focus()
        End If

        Call Cancelar()
      ElseIf e.KeyCode = Cd_InfoTab And e.Shift = False Then
        e.Handled = False

        ' Passes both the table and the view name, since data is written to TBL_CONTRATOS but read
        ' from SEL_CONTRATOS.
        Call Informacao_Tabelas(Me, "TBL_CONTRATOS", "SEL_CONTRATOS")
      ElseIf e.KeyCode = Cd_Sair And e.Shift = False Then 'OUT 
        e.Handled = False

        Me.Close()
      End If
    Catch ex As Exception
      Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try
  End Sub

  Private Sub frm_Contrato_Venda_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
    Try
      Call Enter_Tab(Me, e)
    Catch ex As Exception
      Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try
  End Sub

  ''' <summary>
  ''' Order matters here. Carrega_Dados_Cabecalho fills ed_Lancamento from frm_Pedidos before CLng
  ''' reads it, and city and state are fetched before Localizar so the default clauses can embed
  ''' them. For any other caller, the form is only maximized.
  ''' </summary>
  Private Sub frm_Contrato_Venda_Shown(sender As Object, e As EventArgs) Handles Me.Shown
    Try
      'CARREGA DADOS PADRÃO. 
      Call Carrega_Dados_Cabecalho()
      Call Formata_Campos()

      Select Case frm_Nome
        Case "frm_Pedidos"
          Me.Text = Me.Text & " - PEDIDOS"

          ' Both lookups use the seller's entity code. Example: txt_Vendedor "37" gives the
          ' criterion "CD_ENTIDADE = 37". Non-numeric text makes CLng throw, and then Localizar is
          ' never reached.
          Ds_Cidade = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "DS_CIDADE", "SEL_ENTIDADES", "CD_ENTIDADE = " & CLng(frm_Pedidos.txt_Vendedor.Text), "", "")
          Ds_UF = Busca_Campo_Tabela(Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "DS_UF", "SEL_ENTIDADES", "CD_ENTIDADE = " & CLng(frm_Pedidos.txt_Vendedor.Text), "", "")

          'APRESENTA DADOS. 
          Codigo_Pesquisado = CLng(ed_Lancamento.Text)

          Call Localizar()
      End Select

      Me.WindowState = FormWindowState.Maximized
    Catch ex As Exception
      Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try
  End Sub

  ''' <summary>
  ''' Permissions are loaded first because Novo(0) reaches Controla_Botoes, which reads
  ''' TbPermissoes.
  ''' </summary>
  Private Sub frm_Contrato_Venda_Load(sender As Object, e As EventArgs) Handles Me.Load
    Try
      Call Get_Permissao_Usuario(TbPermissoes, Me)
      Call Dicas_BarraMenu(Me, bar_Menu)
      Call Carrega_Imagens()
      Call Carrega_Configuracoes_Formulario(Me)
      Call Cria_TxtFoco(Me)

      'VERSÃO CONEXÃO COM PROVIDER.
      TbContrato.ActiveConnection = ConexaoBD.CnBanco
      TbContrato.CursorLocation = CursorLocationEnum.adUseClient

      'VERSÃO CONEXÃO COM PROVIDER.
      TbContrato_Total.ActiveConnection = ConexaoBD.CnBanco
      TbContrato_Total.CursorLocation = CursorLocationEnum.adUseClient

      ' Starts in insert mode. Shown runs after Load and may then replace this with a loaded or
      ' generated contract.
      Call Novo(0)
    Catch ex As Exception
      Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try
  End Sub

  ''' <summary>
  ''' Offers to save pending work only to users with X_Alterar, and only while btn_Editar is
  ''' disabled. Yes saves, No discards, and Cancel keeps the form open.
  ''' </summary>
  Private Sub frm_Contrato_Venda_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
    Try
      If TbPermissoes.Fields("X_Alterar").Value = True Then 'ALTERAR BANCO DE DADOS.
        If btn_Editar.Enabled = False Then
          Select Case MsgBox(Me.Text & " não salvo." & vbCr & "Salvar Registro?", (MsgBoxStyle.Question + MsgBoxStyle.DefaultButton3) + MsgBoxStyle.YesNoCancel, My.Application.Info.Title)
            Case MsgBoxResult.Yes
              Call Gravar(0)
            Case MsgBoxResult.No
              frm_Principal.ErrorProvider.Clear()

              ' When the MDI parent is closing, the form is disposed here after discarding
              ' changes.
              If e.CloseReason = CloseReason.MdiFormClosing Then
                Me.Dispose()
              End If
            Case MsgBoxResult.Cancel
              e.Cancel = True

              Exit Sub
          End Select
        End If

        ' Even after Yes, the close is cancelled if errors remain on the form, such as a failed
        ' validation in Gravar. After No, the provider was cleared, so the close proceeds.
        e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
      End If
    Catch ex As Exception
      Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try
  End Sub

  ''' <summary>
  ''' Each toolbar button sends the key that Busca_Descricao_Tecla names for its shortcut code.
  ''' Clicks and shortcuts therefore share the KeyDown routing and the permission guards of the
  ''' actions.
  ''' </summary>
  Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
    Try
      SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
    Catch ex As Exception
      Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try
  End Sub

  Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
    Try
      SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
    Catch ex As Exception
      Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try
  End Sub

  Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
    Try
      SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
    Catch ex As Exception
      Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try
  End Sub

  Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
    Try
      SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
    Catch ex As Exception
      Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try
  End Sub

  Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
    Try
      SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
    Catch ex As Exception
      Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try
  End Sub

  Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
    Try
      SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
    Catch ex As Exception
      Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try
  End Sub

  ''' <summary>
  ''' KeyDown has no branch for Cd_Ajuda, so this form takes no action on that key itself.
  ''' </summary>
  Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
    Try
      SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
    Catch ex As Exception
      Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try
  End Sub

  Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
    Try
      SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
    Catch ex As Exception
      Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try
  End Sub

  Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
    Try
      SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
    Catch ex As Exception
      Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
    End Try
  End Sub

  ''' <summary>
  ''' Each GotFocus handler passes ComFocus its box and a hint text, and its LostFocus partner calls
  ''' SemFocus on the same box. The Handles clause decides which box a handler serves, not the
  ''' handler's name.
  ''' </summary>
  Private Sub txt_Caracteristicas_GotFocus(sender As Object, e As EventArgs) Handles txt_Clausula_Primeira.GotFocus
    Call ComFocus(Me, txt_Clausula_Primeira, "Especificações de Características.", 0)
  End Sub

  Private Sub txt_Caracteristicas_LostFocus(sender As Object, e As EventArgs) Handles txt_Clausula_Primeira.LostFocus
    Call SemFocus(Me, txt_Clausula_Primeira, 1)
  End Sub

  Private Sub txt_Sensores_GotFocus(sender As Object, e As EventArgs) Handles txt_Clausula_Segunda.GotFocus
    Call ComFocus(Me, txt_Clausula_Segunda, "Especificações de Sensores.", 0)
  End Sub

  Private Sub txt_Sensores_LostFocus(sender As Object, e As EventArgs) Handles txt_Clausula_Segunda.LostFocus
    Call SemFocus(Me, txt_Clausula_Segunda, 1)
  End Sub

  Private Sub txt_Regulagens_GotFocus(sender As Object, e As EventArgs) Handles txt_Clausula_Terceira.GotFocus
    Call ComFocus(Me, txt_Clausula_Terceira, "Especificações das Regulagens.", 0)
  End Sub

  Private Sub txt_Regulagens_LostFocus(sender As Object, e As EventArgs) Handles txt_Clausula_Terceira.LostFocus
    Call SemFocus(Me, txt_Clausula_Terceira, 1)
  End Sub

  Private Sub txt_Acionamento_GotFocus(sender As Object, e As EventArgs) Handles txt_Clausula_Quarta.GotFocus
    Call ComFocus(Me, txt_Clausula_Quarta, "Especificações do Acionamento.", 0)
  End Sub

  Private Sub txt_Acionamento_LostFocus(sender As Object, e As EventArgs) Handles txt_Clausula_Quarta.LostFocus
    Call SemFocus(Me, txt_Clausula_Quarta, 1)
  End Sub

  Private Sub txt_Producao_GotFocus(sender As Object, e As EventArgs) Handles txt_Clausula_Quinta.GotFocus
    Call ComFocus(Me, txt_Clausula_Quinta, "Especificações da Produção.", 0)
  End Sub

  Private Sub txt_Producao_LostFocus(sender As Object, e As EventArgs) Handles txt_Clausula_Quinta.LostFocus
    Call SemFocus(Me, txt_Clausula_Quinta, 1)
  End Sub

  Private Sub txt_Vantagens_GotFocus(sender As Object, e As EventArgs) Handles txt_Paragrafo_Primeiro.GotFocus
    Call ComFocus(Me, txt_Paragrafo_Primeiro, "Especificações das Vantagens.", 0)
  End Sub

  Private Sub txt_Vantagens_LostFocus(sender As Object, e As EventArgs) Handles txt_Paragrafo_Primeiro.LostFocus
    Call SemFocus(Me, txt_Paragrafo_Primeiro, 1)
  End Sub

  Private Sub txt_Funcionamento_GotFocus(sender As Object, e As EventArgs) Handles txt_Clausula_Sexta.GotFocus
    Call ComFocus(Me, txt_Clausula_Sexta, "Especificações do Funcionamento.", 0)
  End Sub

  Private Sub txt_Funcionamento_LostFocus(sender As Object, e As EventArgs) Handles txt_Clausula_Sexta.LostFocus
    Call SemFocus(Me, txt_Clausula_Sexta, 1)
  End Sub

  Private Sub txt_Garantia_GotFocus(sender As Object, e As EventArgs) Handles txt_Paragrafo_Unico.GotFocus
    Call ComFocus(Me, txt_Paragrafo_Unico, "Especificações da Garantia.", 0)
  End Sub

  Private Sub txt_Garantia_LostFocus(sender As Object, e As EventArgs) Handles txt_Paragrafo_Unico.LostFocus
    Call SemFocus(Me, txt_Paragrafo_Unico, 1)
  End Sub

  Private Sub txt_StartUP_GotFocus(sender As Object, e As EventArgs) Handles txt_Clausula_Setima.GotFocus
    Call ComFocus(Me, txt_Clausula_Setima, "Especificações do Start-UP.", 0)
  End Sub

  Private Sub txt_StartUP_LostFocus(sender As Object, e As EventArgs) Handles txt_Clausula_Setima.LostFocus
    Call SemFocus(Me, txt_Clausula_Setima, 1)
  End Sub

  Private Sub txt_Exclusoes_GotFocus(sender As Object, e As EventArgs) Handles txt_Paragrafo_Segundo.GotFocus
    Call ComFocus(Me, txt_Paragrafo_Segundo, "Especificações das Exclusões.", 0)
  End Sub

  Private Sub txt_Exclusoes_LostFocus(sender As Object, e As EventArgs) Handles txt_Paragrafo_Segundo.LostFocus
    Call SemFocus(Me, txt_Paragrafo_Segundo, 1)
  End Sub

  Private Sub txt_OBSFinanciamento_GotFocus(sender As Object, e As EventArgs) Handles txt_Clausula_Oitava.GotFocus
    Call ComFocus(Me, txt_Clausula_Oitava, "Observações Financiamento.", 0)
  End Sub

  Private Sub txt_OBSFinanciamento_LostFocus(sender As Object, e As EventArgs) Handles txt_Clausula_Oitava.LostFocus
    Call SemFocus(Me, txt_Clausula_Oitava, 1)
  End Sub

  Private Sub txt_Pagamento_GotFocus(sender As Object, e As EventArgs) Handles txt_Clausula_Nona.GotFocus
    Call ComFocus(Me, txt_Clausula_Nona, "Condições de Pagamento.", 0)
  End Sub

  Private Sub txt_Pagamento_LostFocus(sender As Object, e As EventArgs) Handles txt_Clausula_Nona.LostFocus
    Call SemFocus(Me, txt_Clausula_Nona, 1)
  End Sub

  ''' <summary>
  ''' Moves focus to the box that belongs to the clicked tab, if that box is enabled. The match is
  ''' on the exact tab caption, for example "Garantia" focuses txt_Paragrafo_Unico. A caption with
  ''' no Case does nothing.
  ''' </summary>
  Private Sub tab_Informacoes_Click(sender As Object, e As EventArgs) Handles tab_Informacoes.Click
    Select Case tab_Informacoes.SelectedTab.Text
      Case "Características"
        If txt_Clausula_Primeira.Enabled = True Then
          txt_Clausula_Primeira.Focus()
        End If
      Case "Sensores"
        If txt_Clausula_Segunda.Enabled = True Then
          txt_Clausula_Segunda.Focus()
        End If
      Case "Regulagens"
        If txt_Clausula_Terceira.Enabled = True Then
          txt_Clausula_Terceira.Focus()
        End If
      Case "Acionamento"
        If txt_Clausula_Quarta.Enabled = True Then
          txt_Clausula_Quarta.Focus()
        End If
      Case "Produção"
        If txt_Clausula_Quinta.Enabled = True Then
          txt_Clausula_Quinta.Focus()
        End If
      Case "Vantagens"
        If txt_Paragrafo_Primeiro.Enabled = True Then
          txt_Paragrafo_Primeiro.Focus()
        End If
      Case "Funcionamento"
        If txt_Clausula_Sexta.Enabled = True Then
          txt_Clausula_Sexta.Focus()
        End If
      Case "Garantia"
        If txt_Paragrafo_Unico.Enabled = True Then
          txt_Paragrafo_Unico.Focus()
        End If
      Case "Start-UP"
        If txt_Clausula_Setima.Enabled = True Then
          txt_Clausula_Setima.Focus()
        End If
      Case "Exclusões"
        If txt_Paragrafo_Segundo.Enabled = True Then
          txt_Paragrafo_Segundo.Focus()
        End If
      Case "Observações Financiamento"
        If txt_Clausula_Oitava.Enabled = True Then
          txt_Clausula_Oitava.Focus()
        End If
      Case "Pagamento / Preço Total"
        If txt_Clausula_Nona.Enabled = True Then
          txt_Clausula_Nona.Focus()
        End If
    End Select
  End Sub
End Class
