' Fills the address boxes from an Endereco value, gives the toolbar its icons from the main form's
' shared image list, and switches the form between new-record, edit and idle states according to
' the permission record in TbPermissoes. Controla_Botoes is the state switch: mode 1 prepares a
' blank record and resets the shared tracking flags and arrays, mode 3 unlocks the loaded record
' for editing, and mode 4 locks the screen again. In mode 4 it takes a snapshot of the screen
' values and hands it, with the previous snapshot, to Grava_Vetor_Dados_Tela. Failures in either
' method go to Trata_Erros along with the method name.
Imports Mivorio.ViaCep

Partial Public Class frm_Clientes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Write-only setter that copies just the postal code, street, district and complement, leaving
    ''' every other address box as it was. Passing Nothing raises a NullReferenceException on the
    ''' first member access.
    ''' </summary>
    Public WriteOnly Property Endereco As Endereco
        Set(value As Endereco)
            Me.txt_CEP.Text = value.CEP
            Me.txt_Endereco.Text = value.Logradouro
            Me.txt_Bairro.Text = value.Bairro
            Me.txt_Complemento.Text = value.Complemento
        End Set
    End Property

    ''' <summary>
    ''' Icons are fetched by fixed index from img_Menus on the default frm_Principal instance, and
    ''' the indices are not contiguous. An index past the list's image count throws, the Catch
    ''' reports it, and every assignment after that one is skipped.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            ' The menu bar shares the main form's ImageList object rather than a copy of it.
            Me.bar_Menu.ImageList = My.Forms.frm_Principal.img_Menus
            Me.btn_Novo.Image = My.Forms.frm_Principal.img_Menus.Images.Item(0)
            Me.btn_Editar.Image = My.Forms.frm_Principal.img_Menus.Images.Item(1)
            Me.btn_Excluir.Image = My.Forms.frm_Principal.img_Menus.Images.Item(2)
            Me.btn_Pesquisar.Image = My.Forms.frm_Principal.img_Menus.Images.Item(3)
            Me.btn_Imprimir.Image = My.Forms.frm_Principal.img_Menus.Images.Item(4)
            Me.btn_Salvar.Image = My.Forms.frm_Principal.img_Menus.Images.Item(5)
            Me.btn_Cancelar.Image = My.Forms.frm_Principal.img_Menus.Images.Item(6)
            Me.btn_Ajuda.Image = My.Forms.frm_Principal.img_Menus.Images.Item(7)
            Me.btn_Informacao.Image = My.Forms.frm_Principal.img_Menus.Images.Item(8)
            Me.btn_Sair.Image = My.Forms.frm_Principal.img_Menus.Images.Item(9)
            Me.btn_Contas.Image = My.Forms.frm_Principal.img_Menus.Images.Item(13)
            Me.btn_Historico.Image = My.Forms.frm_Principal.img_Menus.Images.Item(15)
            Me.btn_Gerar_Contas_Clientes.Image = My.Forms.frm_Principal.img_Menus.Images.Item(11)
            Me.btn_Mascara_IE.Image = My.Forms.frm_Principal.img_Menus.Images.Item(52)
            Me.btn_Importar_Doc.Image = My.Forms.frm_Principal.img_Menus.Images.Item(60)
            Me.btn_Detalhamento.Image = My.Forms.frm_Principal.img_Menus.Images.Item(10)
            ' Images(87) goes through the default Item property, so it behaves the same as the
            ' Images.Item(n) calls around it.
            Me.btn_Agenda.Image = My.Forms.frm_Principal.img_Menus.Images(87)
            Me.btn_SRF.Image = My.Forms.frm_Principal.img_Menus.Images(82)
            Me.btn_Historico_Alteracoes.Image = My.Forms.frm_Principal.img_Menus.Images.Item(96)
            Me.btn_Adiantamentos.Image = My.Forms.frm_Principal.img_Menus.Images.Item(99)
            Me.btn_Serasa.Image = My.Forms.frm_Principal.img_Menus.Images.Item(103)
            btnPagamentosAntecipados.Image = My.Forms.frm_Principal.img_Menus.Images.Item(184)
        Catch EX As Exception
            ' GetCurrentMethod names the running method, so the report identifies Carrega_Imagens.
            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Handles Comando values 1, 3 and 4. Any other value only updates the status bar text.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            My.Forms.frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            ' DoEvents lets the status label repaint before the slower reconfiguration runs.
            System.Windows.Forms.Application.DoEvents()
            ' With no include, delete or alter permission the requested mode is ignored. Fields
            ' are locked through Habilita_Campo(2) and the four editing buttons are disabled.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Call Habilita_Campo(2, Me)
                Me.btn_Novo.Enabled = False
                Me.btn_Salvar.Enabled = False
                Me.btn_Editar.Enabled = False
                Me.btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1
                        ' In new-record mode the include permission alone decides whether fields
                        ' become editable and whether Salvar and Excluir are enabled.
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            Me.btn_Salvar.Enabled = True
                            Me.btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)
                            Me.btn_Salvar.Enabled = False
                            Me.btn_Excluir.Enabled = False
                            Me.btn_SRF.Enabled = False
                        End If

                        Call Configura_Campos(Me)

                        ' ReDim Vetor(0) leaves each array with exactly one element. Mode 4 tests
                        ' Length > 1, so 1 > 1 is false and the first return to idle after a new
                        ' record does not call Grava_Vetor_Dados_Tela.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        Me.btn_Novo.Enabled = False
                        Me.btn_Editar.Enabled = False
                        Me.btn_Cancelar.Enabled = True
                        Me.lkb_Consulta_Site_Simples_Nacional.Visible = False

                        ' Every new record starts these combo boxes at index 1.
                        Me.cmb_Exibir_Historico_Movimentacao.SelectedIndex = 1
                        Me.cmb_Enviar_Danfe_PDF.SelectedIndex = 1
                        Me.cmb_Enviar_Boleto_PDF.SelectedIndex = 1
                        Me.cmb_Permite_Gerar_Remessa_Boleto.SelectedIndex = 1
                        Me.cmb_Ativo.SelectedIndex = 1

                        ' These shared flags are reset so that nothing from a previously loaded
                        ' record carries into the new one.
                        X_Localizou = False
                        Ds_UF = ""
                        Me.txt_NrMelhor_Dia.Text = 0
                        Me.txt_NrDia_Padrao_Virada.Text = 0

                        X_ESTRANGEIRA = False

                        My.Forms.frm_Principal.ErrorProvider.Clear()

                        Me.txt_IEProdutor_Rural.Enabled = False
                        Me.lab_IEProdutor_Rural.Enabled = False
                        Me.txt_IEProdutor_Rural.BackColor = System.Drawing.SystemColors.ButtonFace

                        ' Filial validation pre-fills the current branch code and lets the user
                        ' change it. Otherwise the filial panel is locked.
                        If X_Validar_Clientes_Filial Then
                            Me.txt_Filiais.Text = Codigo_Filial
                            Me.pnl_Filial.Enabled = True
                        Else
                            Me.pnl_Filial.Enabled = False
                        End If

                        If Not X_Permite_Venda_APrazo Then
                            Me.Label56.Enabled = False
                            Me.cmb_FaturamentoBloqueado.Enabled = False
                            Me.cmb_FaturamentoBloqueado.BackColor = System.Drawing.SystemColors.ButtonFace
                        End If

                        ' txt_DescCampo is assigned an empty string here.
                        txt_DescCampo = ""

                        If Not xAutorizarAtivarInativarClienteFornecedor Then
                            Me.cmb_Ativo.Enabled = False
                        End If

                        Call Formata_Campos()
                        ' Set after Formata_Campos, so this index 4 default is what the user sees.
                        Me.cmb_Local_Tomador.SelectedIndex = 4

                        Call BuscarPermissaoEditarCliente()

                    ' Edit mode does anything only with alter permission. Without it, every
                    ' control keeps its current state.
                    Case 3
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            Me.btn_Salvar.Enabled = True
                            Me.btn_Editar.Enabled = False
                            Call Configura_Campos(Me)

                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                Me.btn_Excluir.Enabled = True
                            Else
                                Me.btn_Excluir.Enabled = False
                            End If

                            Me.btn_Cancelar.Enabled = True
                            ' Dots, slashes and hyphens are stripped before counting the digits.
                            ' For example, "111.222.333-44" becomes "11122233344", which has 11
                            ' characters and enables both groups. "12.345.678/0001-90" becomes 14
                            ' characters and disables them.
                            If Len(Replace(Replace(Replace(txt_NrCNPJ.Text, ".", ""), "/", ""), "-", "")) = 11 Then
                                Me.grb5PessoaFisica.Enabled = True
                                Me.grb6Conjuge.Enabled = True
                            Else
                                Me.grb5PessoaFisica.Enabled = False
                                Me.grb6Conjuge.Enabled = False
                            End If

                            ' Index 0 of cmb_Produtor keeps the rural IE box disabled and greyed.
                            ' Any other selection enables it with a normal background.
                            If Me.cmb_Produtor.SelectedIndex = 0 Then
                                Me.txt_IEProdutor_Rural.Enabled = False
                                Me.lab_IEProdutor_Rural.Enabled = False
                                Me.txt_IEProdutor_Rural.BackColor = System.Drawing.SystemColors.ButtonFace
                            Else
                                Me.txt_IEProdutor_Rural.Enabled = True
                                Me.lab_IEProdutor_Rural.Enabled = True
                                Me.txt_IEProdutor_Rural.BackColor = System.Drawing.SystemColors.Window
                            End If

                            If Not X_Permite_Venda_APrazo Then
                                Me.Label56.Enabled = False
                                Me.cmb_FaturamentoBloqueado.Enabled = False
                                Me.cmb_FaturamentoBloqueado.BackColor = System.Drawing.SystemColors.ButtonFace
                            End If

                            If Not xAutorizarAtivarInativarClienteFornecedor Then
                                Me.cmb_Ativo.Enabled = False
                            End If

                            If X_Validar_Clientes_Filial Then
                                Me.pnl_Filial.Enabled = True
                            Else
                                Me.pnl_Filial.Enabled = False
                            End If

                            ' Both government fields become editable only when index 1 is
                            ' selected.
                            If Me.cmb_Entidade_Publica.SelectedIndex = 1 Then
                                Me.cmbTipoEnteGovernamental.Enabled = True
                                Me.txtAliquotaGovernamental.Enabled = True
                            Else
                                Me.cmbTipoEnteGovernamental.Enabled = False
                                Me.txtAliquotaGovernamental.Enabled = False
                            End If

                            Call BuscarPermissaoEditarCliente()

                            AtivarClassificacao()

                            ValidarBotaoBuscarCep()

                        End If
                    ' Idle mode locks the fields, disables Salvar, Excluir and Cancelar, and
                    ' enables Novo and Editar only when the matching permission allows it.
                    Case 4
                        Call Habilita_Campo(2, Me)
                        Call Formata_Campos()

                        X_Localizou = False

                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Me.btn_Novo.Enabled = True
                        Else
                            Me.btn_Novo.Enabled = False
                        End If

                        Me.btn_Salvar.Enabled = False

                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Me.btn_Editar.Enabled = True
                        Else
                            Me.btn_Editar.Enabled = False
                        End If

                        Me.btn_Excluir.Enabled = False
                        Me.btn_Cancelar.Enabled = False

                        My.Forms.frm_Principal.ErrorProvider.Clear()

                        If Not X_Permite_Venda_APrazo Then
                            Me.Label56.Enabled = False
                            Me.cmb_FaturamentoBloqueado.Enabled = False
                            Me.cmb_FaturamentoBloqueado.BackColor = System.Drawing.SystemColors.ButtonFace
                        End If

                        ' The current screen values are captured after the fields have been locked
                        ' and formatted.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        ' Grava_Vetor_Dados_Tela receives the table name, the record code and both
                        ' arrays only when the earlier snapshot has more than one element. This
                        ' skips the one-element arrays left by mode 1.
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_ENTIDADES", txt_Codigo.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        ' Because arrays are reference types, Vetor_Dados_Anterior now points to
                        ' the same array as Vetor_Dados_Atual and becomes the baseline for the
                        ' next pass through mode 4.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select

            End If

            ' This line is reached only when no exception occurs. After a failure the status bar
            ' keeps showing the "Aguarde" message.
            My.Forms.frm_Principal.st_Status.Text = "Pronto."

        Catch EX As Exception
            Call Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
