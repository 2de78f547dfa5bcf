' Partial form class for the material registration screen. It switches fields and toolbar buttons
' between new, edit and saved modes according to the user's insert, alter and delete permissions,
' and it drives printing, editing, cancelling and deletion of a material row and its dependent
' rows. Vetor_Dados_Anterior is the shared marker: a one-element array means no stored record is
' on screen, and a longer one means a saved or loaded record. Relatorio, Cancelar and Excluir
' choose their path by that length. Alterar and Cancelar set the screen mode through
' Controla_Botoes.
Imports Mivorio.Empresarial.Negocios.Cadastros
Imports Mivorio.Empresarial.Bibliotecas.DesktopMobile.Extensoes

Partial Public Class frm_Materiais
    Inherits System.Windows.Forms.Form

#Region " Variáveis Locais "

#End Region

#Region " Controles "

#End Region

#Region " Rotina Controla Botões "

    ''' <summary>
    ''' Comando 1 prepares a new record, 3 unlocks the current record for editing and 4 locks the
    ''' screen after a save. Any other value only updates the status text and runs the permission
    ''' checks at the top.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)

        Try

            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            ' DoEvents lets the status bar repaint before the field and button work runs on the UI
            ' thread.
            Application.DoEvents()

            ' Copy is turned off whenever insert permission is missing, whatever the command and
            ' the other permissions are.
            If TbPermissoes.Fields("X_INCLUIR").Value = False Then

                btn_Copiar.Enabled = False

            End If

            ' With none of the three permissions the command is ignored: fields get
            ' Habilita_Campo(2) and every edit button stays off.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And
                TbPermissoes.Fields("X_EXCLUIR").Value = False And
                TbPermissoes.Fields("X_ALTERAR").Value = False Then

                Call Habilita_Campo(2, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

            Else

                Select Case Comando

                    Case 1   '### Novo Registro ###

                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then

                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True

                        Else

                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False

                        End If

                        ' Configura_Campos runs after the field enabling for new records, the same
                        ' order used when editing.
                        Call Configura_Campos(Me)

                        ' ReDim to (0) leaves one-element arrays, which is the "no stored record"
                        ' marker tested through Length in Relatorio, Cancelar, Excluir and the
                        ' save branch below.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        Ds_Material_Anterior = ""
                        Ds_Material_NF_Anterior = ""

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        cmb_Ativo.SelectedIndex = 1
                        cmb_Exibir_PDV.SelectedIndex = 1
                        cmb_Exibir_Relatorio_Inventario.SelectedIndex = 1

                        Call Formata_Campos()

                        Call FormatarCampoFilial(False)

                        ' Fills the code with the value Busca_MaxItem returns for CD_MATERIAL in
                        ' TBL_MATERIAIS, passing an empty filter.
                        txt_Codigo.Text = Busca_MaxItem("CD_MATERIAL", "TBL_MATERIAIS", "")

                        Call Valida_Codigo_Barra()

                        Vl_Venda_Aux = String.Empty

                        frm_Principal.ErrorProvider.Clear()

                        'Limpa o campo de Codigo TPN e de selos e deixa desabilitado.

                        txtCodigoTPN.Enabled = False
                        ' On a new record the TPN code and its lookup button start disabled, and
                        ' only the edit branch can turn them back on.
                        btnCd_ProdutoTPN.Enabled = False
                        removeuFoto = False
                        txt_Quantidade_Selos.Enabled = False

                    ' Without alter permission this branch does nothing, so fields and buttons
                    ' keep their previous state.
                    Case 3   '### Alterar Registro ###

                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then

                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            Call Configura_Campos(Me)

                            Call FormatarCampoFilial(True)

                            'Para habilita o codigo TPN ao alterar o cadastro, a NCM nao pode estar em branco e a empresa do posto tem que ser um posto

                            If txt_NCM.Text <> "" Then

                                ' TPN editing needs a non-blank NCM. The company-type check
                                ' further down runs afterwards and overrides this for any
                                ' Cod_Tipo_Empresa other than 3, so both conditions must hold.
                                txtCodigoTPN.Enabled = True
                                btnCd_ProdutoTPN.Enabled = True

                            End If

                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then

                                btn_Excluir.Enabled = True

                            Else

                                btn_Excluir.Enabled = False

                            End If

                            'Desabilita o codigo TPN para empresas que não sejam postos.

                            If Cod_Tipo_Empresa <> 3 Then

                                txtCodigoTPN.Enabled = False
                                btnCd_ProdutoTPN.Enabled = False

                            End If

                            btn_Cancelar.Enabled = True

                            ' The seal quantity field is editable only when X_Selos_IPI is set.
                            If X_Selos_IPI Then

                                txt_Quantidade_Selos.Enabled = True

                            Else

                                txt_Quantidade_Selos.Enabled = False

                            End If

                            ' The classification selector is available for any controlled-combo
                            ' choice except index 0.
                            cmb_Selecao_Classificacao.Enabled = cmb_Controlado.SelectedIndex <> 0

                            Call VisibilidadeCalibre()
                            ' Re-evaluates the agronomic prescription combo for the record being
                            ' edited, because field enabling above may have changed it.
                            Call VisibilidadeGeraReceituarioAgrotoxico()

                        End If

                    ' After saving, fields are locked and New and Edit are restored only if the
                    ' user holds the matching permission.
                    Case 4   '### Gravar ###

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

                        If cmb_Selecao_Classificacao.SelectedIndex = -1 Then
                            cmb_Selecao_Classificacao.SelectedIndex = -1
                        End If

                        Call Formata_Campos()

                        Call FormatarCampoFilial(True)

                        frm_Principal.ErrorProvider.Clear()

                        ' Captures the screen values as they were saved, to compare against the
                        ' snapshot taken earlier.
                        Vetor_Dados_Atual = (Carrega_Vetor_Dados_Tela(Me))

                        ' A previous snapshot longer than one element means an existing record was
                        ' edited, so the before and after values are written. For a record created
                        ' in this session the one-element array from case 1 skips the write.
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_MATERIAIS", txt_Codigo.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)

                        End If

                        ' The saved snapshot becomes the baseline for the next save and for the
                        ' Length checks in the other routines.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                        removeuFoto = False

                        Call VisibilidadeCalibre()

                End Select

            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' Errors are not rethrown: Trata_Erros receives the message, the current method name
            ' obtained by reflection, and the form name.
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' The prescription combo is enabled only when the branch's state is RS and the agrotoxic combo
    ''' is at index 1. Index 0 disables it, and any other index, such as -1, leaves it as it was.
    ''' Outside RS it is disabled and forced to index 1.
    ''' </summary>
    Private Sub VisibilidadeGeraReceituarioAgrotoxico()

        If _empresaRepositorio.BuscarEstadoEntidadeFilial(Codigo_Filial, Codigo_Empresa).Uf = "RS" Then

            If cmb_Agrotoxico.SelectedIndex = 0 Then
                cmbGeraReceituarioAgronomico.Enabled = False
            ElseIf cmb_Agrotoxico.SelectedIndex = 1 Then
                cmbGeraReceituarioAgronomico.Enabled = True
            End If

        Else
            cmbGeraReceituarioAgronomico.Enabled = False
            cmbGeraReceituarioAgronomico.SelectedIndex = 1
        End If

    End Sub

#End Region

#Region " Rotina Relatório "

    ''' <summary>
    ''' An unsaved record is saved before printing and the routine stops if the save did not produce
    ''' a record. A stored record being edited can optionally be saved first.
    ''' </summary>
    Private Sub Relatorio()

        Try

            If Not IsNumeric(txt_Codigo.Text) OrElse Vetor_Dados_Anterior.Length <= 1 Then
                Call Gravar(0)
                ' A non-numeric code or a one-element snapshot after saving means the save did not
                ' complete, so there is no record to print.
                If Not IsNumeric(txt_Codigo.Text) OrElse Vetor_Dados_Anterior.Length <= 1 Then
                    Exit Sub
                End If
            Else
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    ' A disabled Edit button means the form is in new or edit mode, because
                    ' Controla_Botoes disables it there, so there may be unsaved changes.
                    If Not btn_Editar.Enabled Then
                        If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                            Call Gravar(0)
                        End If
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()
            ' frm_Chamou is set to this form's name before the print settings dialog is shown.
            frm_Chamou = Me.Name
            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The report is filtered to the current code, e.g. code 125 gives
            ' "{SEL_MATERIAIS.CD_MATERIAL} = 125".
            Ds_Formula_Relatorio = "{SEL_MATERIAIS.CD_MATERIAL} = " & txt_Codigo.Text

            Call Centra_Relatorio("rel_Materiais.lay", "FICHA CADASTRAL DO PRODUTO.", "Ficha Cadastral do Produto", Nothing, "", 0)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region " Rotina Alterar Cadastro "

    ''' <summary>
    ''' The guard makes this a no-op whenever Edit is disabled, for example without alter permission
    ''' or while already in new or edit mode.
    ''' </summary>
    Private Sub Alterar()

        Try

            If Not btn_Editar.Enabled Then
                Exit Sub
            End If

            Call Controla_Botoes(3)

            If txt_Codigo.Enabled Then
                txt_Codigo.Focus()
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region " Rotina Cancelar "

    Private Sub Cancelar()

        Try

            ' A numeric code with a loaded snapshot means the record exists, so cancelling reloads
            ' it and discards the edits; otherwise the blank new-record screen is restored.
            If IsNumeric(txt_Codigo.Text) AndAlso Vetor_Dados_Anterior.Length > 1 Then
                ' Codigo_Pesquisado is set before Localizar is called, so the lookup targets the
                ' record being cancelled.
                Codigo_Pesquisado = CLng(txt_Codigo.Text)
                Call Localizar()
                Call Formata_Campos()

            Else
                ' For an unsaved record the screen is reset through Type_Cast and then put back
                ' into new-record mode.
                Call Type_Cast(Me)
                Call Controla_Botoes(1)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region " Rotina Excluir "

    Private Sub Excluir()

        Try

            ' Deletion follows the Delete button's state, which Controla_Botoes derives from
            ' insert or delete permission.
            If Not btn_Excluir.Enabled Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            ' A non-numeric code or a one-element snapshot is an unsaved new record, so there is
            ' nothing to delete and only the entry is dropped.
            If IsNumeric(txt_Codigo.Text) AndAlso Vetor_Dados_Anterior.Length > 1 Then

                ' vbDefaultButton2 makes No the default answer, so pressing Enter does not delete.
                If MsgBox("Confirma Exclusão do Material : " & txt_Material.Text & "?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If

                '### Verifica Se Possui Movimentação ###

                If Get_Kardex(Me, txt_Codigo.Text) Then
                    MsgBox("Impossível Excluir! O Produto Atual Possui Movimentação no Estoque.", vbExclamation, My.Application.Info.Title)
                    Exit Sub
                End If

                ' Loading_Inicia is called only on the delete path, after both the confirmation
                ' and the stock movement check have passed.
                Call Loading_Inicia(False)

                ' Linked documents are matched by both form name and code, because that table is
                ' shared by several forms.
                Call Deleta_Dados("TBL_BIBLIOTECA_DOCUMENTOS", "(DS_FORM = '" & Me.Name & "' AND CD_REFERENCIA = " & txt_Codigo.Text & ")")

                ' Dependent tables are deleted first and TBL_MATERIAIS last, so the material row
                ' remains until its children are gone.
                Call Deleta_Dados("TBL_MATERIAIS_FICHA_TECNICA", "(CD_MATERIAL = " & txt_Codigo.Text & ")")
                Call Deleta_Dados("TBL_MATERIAIS_FORNECEDOR", "(CD_MATERIAL = " & txt_Codigo.Text & ")")
                Call Deleta_Dados("TBL_MATERIAIS_GENERICO", "(CD_MATERIAL = " & txt_Codigo.Text & ")")

                Call Deleta_Dados("TBL_MATERIAIS_ESTOQUE_ALMOXARIFADO", "(CD_MATERIAL = " & txt_Codigo.Text & ")")
                Call Deleta_Dados("TBL_MATERIAIS_ESTOQUE_LOTES", "(CD_MATERIAL = " & txt_Codigo.Text & ")")
                Call Deleta_Dados("TBL_MATERIAIS_ESTOQUE", "(CD_MATERIAL = " & txt_Codigo.Text & ")")
                Call Deleta_Dados("TBL_MATERIAIS_DADOS_ADICIONAIS", "(CD_MATERIAL = " & txt_Codigo.Text & ")")

                Call Deleta_Dados("TBL_MATERIAIS", "(CD_MATERIAL = " & txt_Codigo.Text & ")")

            Else

                If MsgBox("Cancelar Cadastro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If

            End If

            ' Both paths, deleted record or abandoned entry, end with Novo(2).
            Call Novo(2)

            If txt_Codigo.Enabled Then
                txt_Codigo.Focus()
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region " Tratamento Para Impressão do Código de Barras "

    ''' <summary>
    ''' A blank or all-space argument returns Nothing. The length that selects the encoding is read
    ''' from txt_CodBarras, not from the argument: 13 characters encode the text box through EAN13,
    ''' 14 characters encode the argument through CodigoEan14, and any other length returns Nothing.
    ''' </summary>
    Private Function ObterDsCodigoBarras(ByVal codigoBarras As String) As String

        Dim codigoBarrasRet As String

        If Not Trim(codigoBarras).Equals("") Then

            If (txt_CodBarras.Text.Length = 13) Then

                codigoBarrasRet = EAN13(txt_CodBarras.Text)

            ElseIf (txt_CodBarras.Text.Length = 14) Then

                codigoBarrasRet = New CodigoEan14().Encriptar(codigoBarras)

            End If

        End If

        Return codigoBarrasRet

    End Function


#End Region

End Class
