' Manages the simplified pre-sale form's toolbar and edit modes according to the current user's
' permissions for this form. Get_Permissao_User_OLD loads the permission row into TbPermissoes,
' and Controla_Botoes reads the same recordset on every call. TbPermissoes must therefore be open
' on a row before any mode switch. Carrega_Imagens only wires toolbar icons from the main form's
' shared image list. Controla_Botoes moves the form between new, edit and saved/cancelled states,
' resets totals, fills defaults, and records screen snapshots.
Imports System.ComponentModel

Partial Public Class frm_Pre_Venda_Simplificado
  Inherits System.Windows.Forms.Form

  Private Function Get_Permissao_User_OLD() As Byte

    Try

      ' The status text is set and DoEvents is called so the message is painted before the
      ' database round trip blocks the UI thread.
      frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
      Application.DoEvents()

      Dim Consulta As String = ""

      With TbPermissoes
        .ActiveConnection = ConexaoBd.CnBanco
        .CursorLocation = ADODB.CursorLocationEnum.adUseClient
        ' The permission row is filtered by this form's runtime Name and the logged-in user's
        ' code, so a renamed form would match no permission row.
        Consulta = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS" & " WHERE (DS_NOMEFORM = '" & Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
        Call Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, TbPermissoes, Consulta)
      End With

      Consulta = String.Empty
      ' The caption becomes read-only only when include, delete and alter are all False; any
      ' single True permission leaves the title unchanged.
      If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
        Text &= " - SOMENTE LEITURA"
      End If

    Catch ex As Exception
      Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name)
    End Try

  End Function

  Private Sub Carrega_Imagens()
    Try

      bar_Menu.ImageList = frm_Principal.img_Menus

      ' Icons are taken by fixed position in frm_Principal.img_Menus, so reordering that list
      ' changes every button's picture here.
      btn_Novo.Image = frm_Principal.img_Menus.Images.Item(0)
      btn_Editar.Image = frm_Principal.img_Menus.Images.Item(1)
      btn_Excluir.Image = frm_Principal.img_Menus.Images.Item(2)
      btn_Pesquisar.Image = frm_Principal.img_Menus.Images.Item(3)
      btn_Imprimir.Image = frm_Principal.img_Menus.Images.Item(4)
      btn_Salvar.Image = frm_Principal.img_Menus.Images.Item(5)
      btn_Cancelar.Image = frm_Principal.img_Menus.Images.Item(6)
      btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
      btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)
      btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
      btn_Importar_Doc.Image = frm_Principal.img_Menus.Images.Item(60)
      btn_Nota.Image = frm_Principal.img_Menus.Images.Item(21)
      btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images.Item(96)
      btn_Copiar.Image = frm_Principal.img_Menus.Images.Item(31)
      btn_Detalhamento.Image = frm_Principal.img_Menus.Images.Item(10)

    Catch ex As Exception
      Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name)
    End Try

  End Sub

  Private Sub Controla_Botoes(Comando As Byte)
    Try

      '-----------------------------------------------------------------------------------------
      'Comando = 1 - Incluir.
      'Comando = 3 - Editar.
      'Comando = 4 - Salvar ou Cancelar Novo Registro.
      '-----------------------------------------------------------------------------------------

      frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
      Application.DoEvents()

      ' Having no include, delete or alter permission overrides Comando entirely, so no mode can
      ' enable saving for such a user.
      If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
        Call Habilita_Campo(2, Me)
        btn_Novo.Enabled = False
        btn_Salvar.Enabled = False
        btn_Editar.Enabled = False
        btn_Excluir.Enabled = False
      Else

      Select Case Comando

        Case Is = 1                                                    'Incluir.

          If TbPermissoes.Fields("X_INCLUIR").Value = True Then
            Call Habilita_Campo(1, Me)
            btn_Salvar.Enabled = True
            btn_Excluir.Enabled = True
          Else
            Call Habilita_Campo(2, Me)
            btn_Salvar.Enabled = False
            btn_Excluir.Enabled = False
          End If

          ' Totals and both snapshot vectors are reset so figures from the previously shown record
          ' do not carry into the new one.
          Call Set_Registro_Bloqueado(True, 0, TbCabecalho, Me)
          ' ReDim to index 0 leaves one element, so Length is 1 and the history write in Comando 4
          ' is skipped after saving or cancelling a new record.
          ReDim Vetor_Dados_Atual(0)                                    'Carrega o vetor dos dados atuais.
          ReDim Vetor_Dados_Anterior(0)

          btn_Novo.Enabled = False
          btn_Editar.Enabled = False
          btn_Cancelar.Enabled = True

          Vl_Desconto_Itens = ""
          ed_VlTotalNF.Text = 0
          ed_NrItens.Text = 0
          ed_VlTotal_Descontos.Text = 0
          ed_VlDesconto_Itens.Text = 0

          txt_DtEmissao.Text = Busca_DataHora_Servidor(1)

          Dim ev As New System.ComponentModel.CancelEventArgs
          Dim ev2 As New System.ComponentModel.CancelEventArgs
          Dim ev3 As New System.ComponentModel.CancelEventArgs

          ' Each default is followed by a direct call to its Validating handler with a fresh
          ' CancelEventArgs, so the same lookups run as when the user leaves the field.
          If IsNumeric(Cd_Cliente_Padrao) Then
            txt_Cliente.Text = Cd_Cliente_Padrao
            txt_Cliente_Validating(Me, ev)
          End If

          If IsNumeric(Cd_Carteira_Padrao) Then
            txt_Carteira.Text = Cd_Carteira_Padrao
            txt_Carteira_Validating(Me, ev2)
          End If

          If IsNumeric(Cd_FrPagamento_Padrao) Then
            txt_FrPagto.Text = Cd_FrPagamento_Padrao
            lbl_FrPagto.Text = Ds_FrPagamento_Padrao
            txt_FrPagto_Validating(Me, ev3)

            ' Val turns empty or non-numeric text into 0, so "12abc" queries code 12 and ""
            ' queries code 0 instead of raising an error.
            If Busca_Count("TBL_FINANCEIRO_FORMAS_PAGAMENTO_DESCONTOS", "CD_FORMA_PAGAMENTO = " & CLng(Val(txt_FrPagto.Text))) > 0 Then
              ' Both branches call the same routine; only the X_Usa_Desconto_Valor flag it reads
              ' differs.
              X_Usa_Desconto_Valor = True
              Call Usar_Desconto_Vinculado_Forma_Pagamento()
            Else
              X_Usa_Desconto_Valor = False
              Call Usar_Desconto_Vinculado_Forma_Pagamento()
            End If

          End If

          frm_Principal.st_Status.Text = "Validando Status."
          Application.DoEvents()

          Dim ev5 As New System.ComponentModel.CancelEventArgs
          ' Status 1 is validated immediately so the status field's dependent display is filled
          ' for the new record.
          ed_Status.Text = "1"
          ed_Status_Validating(Me, ev5)

          txt_DescCampo = ""

          Call Formata_Campos()

          ' X_Altera_Valor_Pre_Venda decides whether the unit price may be typed over in this
          ' mode.
          If X_Altera_Valor_Pre_Venda = False Then
            txt_VlUnitario.Enabled = False
          Else
            txt_VlUnitario.Enabled = True
          End If

          frm_Principal.ErrorProvider.Clear()

          Call ConfigurarLabelToolTipSaldoFlex(txt_Vendedor.Text, Me.lbkSaldoVendedor, toolTipParaLabel)

        Case Is = 3                                                    'Editar.

          If TbPermissoes.Fields("X_ALTERAR").Value = True Then

            ' When Set_Registro_Bloqueado returns True, the method exits before any field or
            ' button is enabled, leaving the form in its current state.
            If Set_Registro_Bloqueado(True, 1, TbCabecalho, Me) = True Then
              Exit Sub
            End If

            Call Habilita_Campo(1, Me)
            btn_Salvar.Enabled = True
            btn_Editar.Enabled = False

            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
              btn_Excluir.Enabled = True
            Else
              btn_Excluir.Enabled = False
            End If
            btn_Cancelar.Enabled = True

            ' The discount check is repeated here because an existing record may carry a different
            ' payment method than the defaults used for a new one.
            If Busca_Count("TBL_FINANCEIRO_FORMAS_PAGAMENTO_DESCONTOS", "CD_FORMA_PAGAMENTO = " & CLng(Val(txt_FrPagto.Text))) > 0 Then
              X_Usa_Desconto_Valor = True
              Call Usar_Desconto_Vinculado_Forma_Pagamento()
            Else
              X_Usa_Desconto_Valor = False
              Call Usar_Desconto_Vinculado_Forma_Pagamento()
            End If

            If X_Altera_Valor_Pre_Venda = False Then
              txt_VlUnitario.Enabled = False
            Else
              txt_VlUnitario.Enabled = True
            End If

          End If

        Case Is = 4

          Call Habilita_Campo(2, Me)
          ' Fields are disabled again and mode 2 is passed to Set_Registro_Bloqueado, while Novo
          ' and Editar follow the include and alter permissions.
          Call Set_Registro_Bloqueado(True, 2, TbCabecalho, Me)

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

          frm_Principal.ErrorProvider.Clear()

          ' The screen is captured after fields are disabled; when a prior snapshot exists, both
          ' snapshots are passed with the table name and lbl_Cod key.
          Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)                    'Carrega o vetor dos dados atuais.

          If Vetor_Dados_Anterior.Length > 1 Then
            Call Grava_Vetor_Dados_Tela(Me, "TBL_PDV_PRE_VENDA", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
          End If

          ' The current snapshot becomes the baseline for the next save or cancel.
          Vetor_Dados_Anterior = Vetor_Dados_Atual                            'Carrega o vetor dos dados anterior.

      End Select

      End If

      frm_Principal.st_Status.Text = "Pronto."

    Catch ex As Exception
      Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Name)
    End Try
  End Sub

End Class
