' Sets the images, enabled state and visibility of this form's toolbar buttons and fields from the
' user's permissions in TbPermissoes and a command code. Controla_Botoes handles command 1 for a
' new record, 3 for editing the loaded one and 4 for returning to view mode, where it also saves a
' change history by comparing Vetor_Dados_Atual with Vetor_Dados_Anterior. In the edit path it
' calls Get_Movimentacao_Estoque to lock fields once the code has stock movements.
' Carrega_Imagens, Controla_Botoes and Get_Movimentacao_Estoque send errors to Trata_Erros with
' the method name, and they write progress to the status bar of frm_Principal, calling DoEvents so
' it repaints.
Imports Mivorio.Empresarial.Bibliotecas.BibliotecaPrincipal
Imports System.ComponentModel
Imports System.Reflection
Imports System.Windows.Forms.ErrorIconAlignment

Partial Public Class frm_CME
   Inherits System.Windows.Forms.Form

   ''' <summary>
   ''' Takes button images from the shared image list on frm_Principal by fixed index, and the
   ''' indexes jump (31, 32, 33, 96), so the list must hold at least 97 images. An index out of
   ''' range throws, which is reported and leaves the remaining buttons without images.
   ''' </summary>
   Private Sub Carrega_Imagens()
      Try
         bar_Menu.ImageList = frm_Principal.img_Menus
         btn_Novo.Image = frm_Principal.img_Menus.Images(0)
         btn_Editar.Image = frm_Principal.img_Menus.Images(1)
         btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
         btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
         btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
         btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
         btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
         btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
         btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
         btn_Sair.Image = frm_Principal.img_Menus.Images(9)
         btn_Detalhamento.Image = frm_Principal.img_Menus.Images(10)
         btn_Mensagens.Image = frm_Principal.img_Menus.Images(32)
         btn_Contabilizacao.Image = frm_Principal.img_Menus.Images(33)
         btn_Copiar.Image = frm_Principal.img_Menus.Images(31)
         btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
      Catch EX As Exception
         Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   ''' <summary>
   ''' Only Comando values 1, 3 and 4 change controls in the Select; any other value only runs the
   ''' status text and the NFS-e query.
   ''' </summary>
   Private Sub Controla_Botoes(ByVal Comando As System.Byte)
      Try
         frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
         System.Windows.Forms.Application.DoEvents()

         ' Read once before branching and used by cases 1 and 3 to decide whether the IPM-specific
         ' NFS-e option applies to this branch.
         Dim valorCampo As String = retornarValorConsulta(Of String)($" SELECT DS_SOFTWARE_NFSE FROM TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = {Codigo_Filial} AND CD_EMPRESA = {Codigo_Empresa} ", Nothing, False)

         ' With none of the include, delete or alter permissions, the form is locked whatever
         ' Comando is. Habilita_Campo gets 2 on the read-only paths and 1 on the editable ones.
         If (TbPermissoes.fields("X_INCLUIR").Value = False) And (TbPermissoes.fields("X_EXCLUIR").Value = False) And (TbPermissoes.fields("X_ALTERAR").Value = False) Then
            Call Habilita_Campo(2, Me)

            btn_Novo.Enabled = False
            btn_Salvar.Enabled = False
            btn_Editar.Enabled = False
            btn_Excluir.Enabled = False
         Else
            Select Case Comando
               Case 1
                  ' For a new record, Save and Delete are enabled only with include permission.
                  If TbPermissoes.fields("X_INCLUIR").Value = True Then
                     Call Habilita_Campo(1, Me)
                     btn_Salvar.Enabled = True
                     btn_Excluir.Enabled = True
                  Else
                     Call Habilita_Campo(2, Me)
                     btn_Salvar.Enabled = False
                     btn_Excluir.Enabled = False
                  End If

                  Call Configura_Campos(Me)

                  ' Resetting both snapshots to one element makes the Length > 1 check in case 4
                  ' false, so the first save of a new record writes no change history.
                  ReDim Vetor_Dados_Atual(0)
                  ReDim Vetor_Dados_Anterior(0)

                  btn_Novo.Enabled = False
                  btn_Editar.Enabled = False
                  btn_Cancelar.Enabled = True

                  ' New records start with index 1 in these combos, while the ISSQN retention type
                  ' starts with no selection (-1).
                  cmb_Ativo.SelectedIndex = 1
                  ' The proposed code comes from Busca_MaxItem over CD_CME in TBL_CME.
                  txt_Codigo.Text = Busca_MaxItem("CD_CME", "TBL_CME", "")
                  cmb_Rel_Fiscal.SelectedIndex = 1
                  cmb_Rel_Faturamento.SelectedIndex = 1
                  cmb_Total_Produto_Total_NFe.SelectedIndex = 1
                  cmb_Frete_BaseICMS.SelectedIndex = 1
                  cmb_Outros_Valores_BaseICMS.SelectedIndex = 1
                  cmb_Deduzir_Icms_Normal_Icms_ST.SelectedIndex = 1
                  cmb_Deduzir_Desconto_Rateado_Impostos_Servicos.SelectedIndex = 1
                  cmb_Credita_Pis.SelectedIndex = 1
                  cmb_Credita_Cofins.SelectedIndex = 1
                  cmbCreditaPisCofinsCTe.SelectedIndex = 1
                  cmb_Somar_ICMS_ST_Total_NF.SelectedIndex = 1
                  cmbTipoRetencaoISSQN.SelectedIndex = -1
                  cmb_Deduzir_ICMS_Zerar_Base_Valor_ICMS.Enabled = False
                  lab_Deduzir_ICMS_Zerar_Base_Valor_ICMS.Enabled = False
                  ' A fresh CancelEventArgs lets the Validating handler be called directly, so the
                  ' company lookup runs as if the user had left txt_Empresa.
                  Dim e As New System.ComponentModel.CancelEventArgs

                  frm_Principal.st_Status.Text = "Buscando dados da Empresa."
                  System.Windows.Forms.Application.DoEvents()
                  txt_Empresa.Text = Codigo_Empresa
                  Call txt_Empresa_Validating(Me, e)

                  txt_DescCampo = ""

                  ' The document type controls start disabled for a new record. In edit mode they
                  ' follow cmb_Venda_Ordem.
                  txt_TipoDoc.Enabled = False
                  btn_TipoDoc.Enabled = False
                  lbl_TipoDoc.Enabled = False
                  lab_TipoDoc.Enabled = False

                  ' The two ICMS-ST credit rule fields and their buttons are usable only when the
                  ' credit message combo is not at index 0. Case 3 applies the same rule.
                  If cmb_Mensagem_Credito_BaseValorST.SelectedIndex = 0 Then
                     txt_Regra_Valor_Credito_ICMSST.Enabled = False
                     btn_Regra_Valor_Credito_ICMSST.Enabled = False

                     txt_Regra_Base_Credito_ICMSST.Enabled = False
                     btn_Regra_Base_Credito_ICMSST.Enabled = False
                  Else
                     txt_Regra_Valor_Credito_ICMSST.Enabled = True
                     btn_Regra_Valor_Credito_ICMSST.Enabled = True

                     txt_Regra_Base_Credito_ICMSST.Enabled = True
                     btn_Regra_Base_Credito_ICMSST.Enabled = True
                  End If
                  ExibirCmblMovimentacao(RamoAtividadeEmpresa)

                  frm_Principal.ErrorProvider.Clear()
                  Call Formata_Campos()
                  ControlarCamposDesabilitadosPorRamoAtividade()
                  ' For a new record, the panel is shown only when the branch's NFS-e software is
                  ' exactly "IPM WS" or "IPM". Case 3 enables the combo inside it instead of
                  ' changing the panel's visibility.
                  If (valorCampo = "IPM WS") Or (valorCampo = "IPM") Then
                     pnl_geraPrestacao.Visible = True
                  Else
                     pnl_geraPrestacao.Visible = False
                  End If
               ' Everything inside the If needs alter permission. The three calls after End If run
               ' even without it.
               Case 3
                  If TbPermissoes.fields("X_ALTERAR").Value = True Then
                     Call Habilita_Campo(1, Me)
                     btn_Salvar.Enabled = True
                     btn_Editar.Enabled = False

                     ' Once the code appears in any stock view, the operation and stock combos are
                     ' locked.
                     If Get_Movimentacao_Estoque() = True Then
                        cmb_Operacao.Enabled = False
                        cmb_Estoque.Enabled = False
                     Else
                        cmb_Operacao.Enabled = True
                        cmb_Estoque.Enabled = True
                     End If

                     Call Configura_Campos(Me)

                     If TbPermissoes.fields("X_EXCLUIR").Value = True Then
                        btn_Excluir.Enabled = True
                     Else
                        btn_Excluir.Enabled = False
                     End If
                     btn_Cancelar.Enabled = True

                     ' At index 0 the document type is disabled and cleared, and Provider_Erro
                     ' with an empty message clears any error icon left on it.
                     If cmb_Venda_Ordem.SelectedIndex = 0 Then
                        txt_TipoDoc.Enabled = False
                        btn_TipoDoc.Enabled = False
                        lbl_TipoDoc.Enabled = False
                        lab_TipoDoc.Enabled = False

                        txt_TipoDoc.Text = ""
                        lbl_TipoDoc.Text = ""

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_TipoDoc, "", MiddleLeft)
                     Else
                        txt_TipoDoc.Enabled = True
                        btn_TipoDoc.Enabled = True
                        lbl_TipoDoc.Enabled = True
                        lab_TipoDoc.Enabled = True
                     End If

                     ' The deduction combo for the zeroed ICMS base can be used only when
                     ' cmb_Zera_Base_Valor_ICMS is not at index 0.
                     If cmb_Zera_Base_Valor_ICMS.SelectedIndex = 0 Then
                        cmb_Deduzir_ICMS_Zerar_Base_Valor_ICMS.Enabled = False
                        lab_Deduzir_ICMS_Zerar_Base_Valor_ICMS.Enabled = False
                     Else
                        cmb_Deduzir_ICMS_Zerar_Base_Valor_ICMS.Enabled = True
                        lab_Deduzir_ICMS_Zerar_Base_Valor_ICMS.Enabled = True
                     End If
                     ' Adding ICMS-ST to the invoice total can be chosen only while the operation
                     ' combo is at index 0.
                     If cmb_Operacao.SelectedIndex = 0 Then
                        cmb_Somar_ICMS_ST_Total_NF.Enabled = True
                        lab_Somar_ICMS_ST_Total_NF.Enabled = True
                     Else
                        cmb_Somar_ICMS_ST_Total_NF.Enabled = False
                        lab_Somar_ICMS_ST_Total_NF.Enabled = False
                     End If
                     If cmb_Mensagem_Credito_BaseValorST.SelectedIndex = 0 Then
                        txt_Regra_Valor_Credito_ICMSST.Enabled = False
                        btn_Regra_Valor_Credito_ICMSST.Enabled = False

                        txt_Regra_Base_Credito_ICMSST.Enabled = False
                        btn_Regra_Base_Credito_ICMSST.Enabled = False
                     Else
                        txt_Regra_Valor_Credito_ICMSST.Enabled = True
                        btn_Regra_Valor_Credito_ICMSST.Enabled = True

                        txt_Regra_Base_Credito_ICMSST.Enabled = True
                        btn_Regra_Base_Credito_ICMSST.Enabled = True
                     End If
                     If (valorCampo = "IPM WS") Or (valorCampo = "IPM") Then
                        cmbGeraLocalPrestacaoNFSEInformado.Enabled = True
                     Else
                        cmbGeraLocalPrestacaoNFSEInformado.Enabled = False
                     End If
                  End If
                  ExibirCmblMovimentacao(RamoAtividadeEmpresa)
                  ControlarCamposDesabilitadosPorRamoAtividade()
                  GerarPanelEntradaSaida()
               ' View mode: New and Edit follow the include and alter permissions, while Save,
               ' Delete and Cancel are always off.
               Case 4
                  Call Habilita_Campo(2, Me)
                  Call Formata_Campos()
                  If TbPermissoes.fields("X_INCLUIR").Value = True Then
                     btn_Novo.Enabled = True
                  Else
                     btn_Novo.Enabled = False
                  End If

                  btn_Salvar.Enabled = False
                  If TbPermissoes.fields("X_ALTERAR").Value = True Then
                     btn_Editar.Enabled = True
                  Else
                     btn_Editar.Enabled = False
                  End If
                  btn_Excluir.Enabled = False
                  btn_Cancelar.Enabled = False

                  frm_Principal.ErrorProvider.Clear()

                  ' Takes a snapshot of the screen values. History is written to TBL_CME under
                  ' txt_Codigo.Text only when a previous snapshot with more than one element
                  ' exists. For example, after case 1 the previous snapshot has length 1, so
                  ' nothing is written, and the current snapshot then becomes the baseline for the
                  ' next save.
                  Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                  If Vetor_Dados_Anterior.Length > 1 Then
                     Call Grava_Vetor_Dados_Tela(Me, "TBL_CME", txt_Codigo.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                  End If

                  Vetor_Dados_Anterior = Vetor_Dados_Atual
            End Select
         End If
         System.Windows.Forms.Application.DoEvents()
         frm_Principal.st_Status.Text = "Pronto."
      Catch EX As Exception
         Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Sub

   ''' <summary>
   ''' The TRR group is disabled unless the company's activity is Comercio, Trr or TrrImportacao.
   ''' This method never re-enables it.
   ''' </summary>
   Private Sub ControlarCamposDesabilitadosPorRamoAtividade()
      If Not Funcoes.Contains(RamoAtividadeEmpresa.ToString(), {RamoAtividade.Comercio.ToString(), RamoAtividade.Trr.ToString(), RamoAtividade.TrrImportacao.ToString()}) Then
         gb_TRR.Enabled = False
      End If
   End Sub

   ''' <summary>
   ''' The combo is enabled only when the activity code equals 3. The parameter hides the
   ''' RamoAtividade enum name inside this method.
   ''' </summary>
   Private Sub ExibirCmblMovimentacao(RamoAtividade As Integer)
      cmbMovimentacao.Enabled = RamoAtividade = 3
   End Sub

   ''' <summary>
   ''' Returns True when the code appears in any of the four stock views. A non-numeric code exits
   ''' at once and returns the default False, which also keeps txt_Codigo.Text out of the SQL. After
   ''' an exception the result is also False.
   ''' </summary>
   Private Function Get_Movimentacao_Estoque() As Boolean
      Try
         If Not IsNumeric(txt_Codigo.Text) Then Exit Function

         Dim Tabela As New ADODB.Recordset
         Dim Comando As String

         frm_Principal.st_Status.Text = "Aguarde... Pesquisando Movimentação da Natureza."
         System.Windows.Forms.Application.DoEvents()

         With Tabela
            .ActiveConnection = CnBanco
            ' A client-side cursor makes RecordCount return the real row count, which the check
            ' below relies on.
            .CursorLocation = ADODB.CursorLocationEnum.adUseClient

            ' UNION joins the code's occurrences from incoming purchase notes, issued notes in
            ' both directions and billing notes, so one row is enough to report a movement.
            Comando = "" &
               "SELECT CD_CME FROM DBO.SEL_CALCULA_ESTOQUE_COMPRAS_NOTAFISCAL_ENTRADA WHERE (CD_CME = " & txt_Codigo.Text & ") UNION " & vbNewLine &
               "SELECT CD_CME FROM DBO.SEL_CALCULA_ESTOQUE_NOTAS_EMITIDAS_ENTRADAS    WHERE (CD_CME = " & txt_Codigo.Text & ") UNION " & vbNewLine &
               "SELECT CD_CME FROM DBO.SEL_CALCULA_ESTOQUE_NOTAS_EMITIDAS_SAIDAS      WHERE (CD_CME = " & txt_Codigo.Text & ") UNION " & vbNewLine &
               "SELECT CD_CME FROM DBO.SEL_CALCULA_ESTOQUE_NOTAS_FATURAMENTO          WHERE (CD_CME = " & txt_Codigo.Text & ")"

            Call Abrir_RecordSet(MethodInfo.GetCurrentMethod().Name, Me.Name, 0, Tabela, Comando)

            Comando = ""

            If .RecordCount > 0 Then
               Get_Movimentacao_Estoque = True
            Else
               Get_Movimentacao_Estoque = False
            End If

            .Close()
         End With
      Catch EX As Exception
         Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
      End Try
   End Function

End Class
