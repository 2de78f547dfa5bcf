' Handles the life cycle of a company record in TBL_EMPRESAS: creating, editing, cancelling,
' deleting, saving and printing it. Controla_Botoes sets the form mode that the other routines
' rely on. Mode 1 prepares a blank entry, 3 opens the loaded record for editing, and 4 locks the
' screen for viewing and logs field changes. Alterar and Excluir act only when their button is
' enabled, so the button state set from the TbPermissoes flags serves as the permission gate.
' Gravar validates through the shared ErrorProvider, writes through the TbEmpresa recordset,
' refreshes several module-wide flags and reloads the record with Localizar. Relatorio saves first
' when needed and prints a report filtered to the current code.
Imports System.Reflection
Imports System.IO
Imports Microsoft.Win32
Imports ADODB
Imports CrystalDecisions.Shared

Partial Public Class frm_Empresa
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets the form mode from Comando: 1 is a blank new entry, 3 edits the loaded record, and 4 is
    ''' read-only view after a load or save. Any other value changes only the status text. A button
    ''' is enabled only when the matching TbPermissoes flag is True.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)

        Try

            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu." : Application.DoEvents()
            ' When the user has none of the three rights, fields are disabled and the action
            ' buttons turned off whatever Comando is. Cancelar is left as it was.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Procedures.Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else

                Select Case Comando
                    Case 1
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Procedures.Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Procedures.Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        ' Shrinking both snapshots to a single element marks that there is no
                        ' prior state, so the next mode 4 call skips change logging and only
                        ' stores a baseline.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        ' Gravar stores SelectedIndex directly into X_ATIVA, so a new company is
                        ' saved with X_ATIVA = 1 unless the user changes it.
                        cmb_Ativa.SelectedIndex = 1
                        Configurar_Conta_Adiantamento()
                        Formata_Campos()
                        frm_Principal.ErrorProvider.Clear()
                        img_Foto.Image = Nothing
                    Case 4
                        Procedures.Habilita_Campo(2, Me)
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
                        Formata_Campos()

                        ' The screen snapshot is taken after the fields are formatted. When the
                        ' earlier snapshot has more than one element, both snapshots go to
                        ' Grava_Vetor_Dados_Tela with the table name and code, recording what
                        ' changed since the last view. The current snapshot then becomes the
                        ' baseline; the assignment shares the array reference rather than copying
                        ' it.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_EMPRESAS", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                    ' Edit mode requires X_ALTERAR, and without it the form stays as it was.
                    ' Delete is offered only when X_EXCLUIR is also granted.
                    Case 3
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
                            Configurar_Conta_Adiantamento()
                        End If
                End Select

            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Prints the current company. An unsaved entry is saved first, and the report is abandoned if
    ''' that save did not leave a numeric code (failed validation, licence limit or error). For a
    ''' saved record with Editar disabled, the user is asked whether to save pending changes;
    ''' answering No prints the stored data.
    ''' </summary>
    Private Sub Relatorio()

        Try

            If Not IsNumeric(lbl_Cod.Text) Then
                Gravar(0)
                If Not IsNumeric(lbl_Cod.Text) Then
                    Exit Sub
                End If
            Else
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                            Gravar(0)
                        End If
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório." : Application.DoEvents()

            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' Crystal Reports selection formula limiting the report to this company; for example,
            ' code 7 gives {SEL_EMPRESAS.CD_EMPRESA} = 7. It relies on lbl_Cod holding a number,
            ' which the checks above ensure.
            Ds_Formula_Relatorio = "{SEL_EMPRESAS.CD_EMPRESA} = " & lbl_Cod.Text

            Centra_Relatorio("rel_Empresa.lay", "RELAÇÃO DE EMPRESAS CADASTRADAS.", "Relatório de Empresas Cadastradas")

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub


    ''' <summary>
    ''' Enters edit mode only when Editar is enabled, which Controla_Botoes does in view mode when
    ''' X_ALTERAR is granted. Focus moves to txt_Codigo if edit mode left it enabled.
    ''' </summary>
    Private Sub Alterar()

        Try
            If btn_Editar.Enabled = False Then
                Exit Sub
            End If

            Controla_Botoes(3)

            If txt_Codigo.Enabled = True Then
                txt_Codigo.Focus()
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Discards unsaved edits. A saved record (numeric code) is reloaded through Localizar using
    ''' Codigo_Pesquisado. An unsaved entry has its screen passed to Type_Cast and the form returned
    ''' to new-entry mode.
    ''' </summary>
    Private Sub Cancelar()

        Try

            If IsNumeric(lbl_Cod.Text) Then
                Codigo_Pesquisado = lbl_Cod.Text
                Localizar()
            Else
                Call Type_Cast(Me)
                Controla_Botoes(1)
            End If

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes the current company or, for an unsaved entry, just abandons it. Both paths ask for
    ''' confirmation with No as the default button, then call Novo(2) and refocus the code box.
    ''' </summary>
    Private Sub Excluir()
        Try

            If btn_Excluir.Enabled = False Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados." : Application.DoEvents()

            If IsNumeric(lbl_Cod.Text) Then
                If MsgBox("Confirma Exclusão da Empresa : " & txt_Empresa.Text & "?", vbQuestion + vbDefaultButton2 + vbYesNo, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If
                Loading_Inicia(False)
                ' The filter is built from the label text, so it depends on the IsNumeric check
                ' above to stay a plain numeric comparison.
                Procedures.Deleta_Dados("TBL_EMPRESAS", "(CD_EMPRESA = " & lbl_Cod.Text & ")")
            Else
                If MsgBox("Cancelar Cadastro?", vbQuestion + vbDefaultButton2 + vbYesNo, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If
            End If

            Novo(2)

            If txt_Codigo.Enabled = True Then
                txt_Codigo.Focus()
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Shows an open dialog limited to *.bmp files. It returns False when the dialog is cancelled,
    ''' and also after an exception has been shown in a message box.
    ''' </summary>
    Private Function GravarImagem() As Boolean

        Try

            Dim dlgAbrir As New OpenFileDialog

            dlgAbrir.Filter = "All Bitmap files|*.bmp"
            Dim filtro = dlgAbrir.Filter
            dlgAbrir.Title = "Abrir Arq. BitMap"
            If dlgAbrir.ShowDialog() = DialogResult.OK Then
                Dim chave As String
                chave = dlgAbrir.FileName
            Else
                Return False
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Validates and saves the company. It returns without writing when Salvar is disabled, when
    ''' the form has flagged fields, or when a new record would exceed the licence count.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)

        Try

            If btn_Salvar.Enabled = False Then
                Exit Sub
            End If

            Dim Cry As New Cryptografia

            ' The queued Tab moves focus off the active control. The Application.DoEvents on the
            ' next status line lets it be processed, so that control's leave handlers run before
            ' the fields are read.
            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios." : Application.DoEvents()

            Call VerificarCentroCusto()

            If Trim(txt_Empresa.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Nome da Empresa é Obrigatório.")
            End If

            If Trim(txt_NrCNPJ.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_NrCNPJ, "O Número do CNPJ é Obrigatório.")
            End If

            If Not IsNumeric(txt_Entidade.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Entidade, "Código da Entidade é Obrigatório.")
            End If

            ' The prefix is checked only when it is numeric. For example, 78912345 (8 digits) is
            ' flagged, while a blank or non-numeric value passes here and is stored as NULL below.
            If IsNumeric(txt_Gerar_Codigo_Barras_EAN_Conforme_Prefixo.Text) Then
                If Len(txt_Gerar_Codigo_Barras_EAN_Conforme_Prefixo.Text) < 9 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Gerar_Codigo_Barras_EAN_Conforme_Prefixo, "É Obrigatório Informar o Prefixo com 9 Digitos para o Código de Barras.")
                End If
            End If

            ' When errors are reported, the user is warned, focus is sent to a flagged field
            ' through Seta_Foco_Erro, and nothing is written.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation + vbOKOnly, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' A non-default NF-e product code choice only triggers a warning; the save continues.
            If cmb_CodProduto_NFE.SelectedIndex <> 0 Then
                MsgBox("Ao Ativar essa Configuração [Código do Produto NF-e] não nos Responsabilizamos por Futuros Problemas com o SPED FISCAL.", vbExclamation, My.Application.Info.Title)
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação." : Application.DoEvents()
            Loading_Inicia(False)

            With TbEmpresa

                ' State 0 is adStateClosed. The recordset is then opened on CD_EMPRESA = 0 with a
                ' dynamic, pessimistic-locking cursor so that AddNew can append to it. For an
                ' existing record, the fields are written to whatever row TbEmpresa is positioned
                ' on.
                If .State = 0 Then
                    Dim Comando_Sql As String = ""
                    Comando_Sql = "SELECT * FROM DBO.TBL_EMPRESAS WHERE (CD_EMPRESA = 0)"
                    .Open(Comando_Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    Comando_Sql = String.Empty
                End If

                ' A new record needs a free licence. CD_USUARIO is set only on insert, while
                ' CD_USUARIOAT is overwritten on every save.
                If Not IsNumeric(lbl_Cod.Text) Then
                    If Verifica_Numero_Empresas() = False Then
                        Loading_Fim(False)
                        MsgBox("O Número Licenças Excedeu. Cadastro não pode ser Concluído.", vbExclamation + vbOKOnly, My.Application.Info.Title)
                        Exit Sub
                    Else
                        .AddNew()
                        .Fields("CD_USUARIO").Value = Codigo_Usuario
                    End If
                End If

                .Fields("CD_USUARIOAT").Value = Codigo_Usuario

                .Fields("CD_ENTIDADE").Value = txt_Entidade.Text

                .Fields("DS_EMPRESA").Value = txt_Empresa.Text

                ' The CNPJ is stored in the form returned by Cryptografia.clsCrypto, not as typed.
                .Fields("NR_CNPJCPF").Value = Cry.clsCrypto(txt_NrCNPJ.Text, True)

                ' Combo positions map to stored codes. Here index 0 becomes 1, while the flag
                ' fields below store SelectedIndex unchanged, so combo item order must match the
                ' database values.
                .Fields("CD_TRIBUTACAO").Value = cmb_Tributacao.SelectedIndex + 1

                .Fields("X_ATIVA").Value = cmb_Ativa.SelectedIndex
                .Fields("X_GERA_CONTA_CTB_AUTOMATICA").Value = cmb_Conta_Ctb_Automatica.SelectedIndex
                .Fields("X_USA_CONTROLE_LOTES").Value = cmb_Usa_Controle_Por_Lote.SelectedIndex
                .Fields("X_USA_CONTROLE_ALMOXARIFADO").Value = cmb_Usa_Controle_Por_Almoxarifado.SelectedIndex
                ' This form always writes 0 to this field.
                .Fields("X_VLCUSTO_REQUISICAO").Value = 0
                .Fields("X_CAL_VOL_AUTOMATICO").Value = cmb_VolumeAuto.SelectedIndex
                .Fields("X_NATUREZA_ESTOQUE_USUARIO").Value = cmb_Natureza_Estoque.SelectedIndex
                .Fields("X_USA_TIPO_EMBALAGEM").Value = cmb_Tipo_Embalagem.SelectedIndex

                ' Only the leading characters of the combo text are saved: two for the company
                ' type, trimmed so that a text starting with a one-digit code and a space yields
                ' just that digit, and one for the tax regime.
                .Fields("NR_TIPO_EMPRESA").Value = Trim(Mid(cmb_Tipo_Empresa.Text, 1, 2))

                .Fields("NR_REGIME_TRIBUTACAO").Value = Mid(cmb_Regime_Tributacao.Text, 1, 1)
                .Fields("NR_CODIGO_PRODUTO_NFE").Value = cmb_CodProduto_NFE.SelectedIndex
                .Fields("X_GERA_MSG_CONSUMO_OP").Value = cmb_Gera_ConsumoOP.SelectedIndex
                .Fields("NR_FORMA_RATEIO_FRETE_NF_ENTRADA").Value = cmb_Forma_Rateio_NF_Entrada.SelectedIndex

                .Fields("X_DIVIDE_COMISSAO_VENDEDOR").Value = cmb_Divide_Comissao_Vendedores.SelectedIndex
                .Fields("X_USA_CONTA_CTB_MATRIZ_FILIAL").Value = cmb_Usa_Conta_CTB_Matriz_Filial.SelectedIndex

                .Fields("X_GERAR_CONTA_ADIANTAMENTO_CLIENTE_AUTOMATICO").Value = cmb_Conta_Adto_Cliente.SelectedIndex
                .Fields("X_GERAR_CONTA_ADIANTAMENTO_FORNECEDOR_AUTOMATICO").Value = cmb_Conta_Adto_Fornecedor.SelectedIndex

                .Fields("X_CONTROLAR_SALDO_ORCADO_REALIZADO").Value = cmb_Saldos_Custos_Orcados_Realizados.SelectedIndex

                .Fields("NR_PADRAO_LEI_TRANSPARENCIA").Value = cmb_Lei_Transparencia.SelectedIndex

                .Fields("NR_METODO_GERAR_OBS_LEI_TRANSPARENCIA").Value = cmb_Metodo_Gerar_LeiTransparencia.SelectedIndex

                ' CDbl raises an exception on blank or non-numeric text. That exception lands in
                ' the Catch, which cancels the pending row changes.
                .Fields("PR_DESPESAS_VENDA").Value = CDbl(txt_Despesas_Venda.Text)
                .Fields("PR_DESPESAS_ADMINISTRATIVAS").Value = CDbl(txt_Despesas_Administrativas.Text)
                .Fields("PR_DESPESAS_FINANCEIRAS").Value = CDbl(txt_Despesas_Financeiras.Text)
                .Fields("PR_DESPESAS_GERAIS").Value = CDbl(txt_Despesas_Gerais.Text)

                .Fields("PR_PROVISAO_CSLL").Value = CDbl(txt_Provisao_CSLL.Text)

                .Fields("NR_METODO_GERAR_OBSERVACAO_IMPOSTO_SERVICO").Value = cmb_Observacao_Servico_Retido.SelectedIndex

                ' Optional codes: numeric text is stored, and anything else, including blank,
                ' becomes NULL.
                If IsNumeric(txt_Conta_CTB_Adto_Cliente.Text) Then
                    .Fields("CD_CONTA_CTB_ADIANTAMENTO_CLIENTE_AUTOMATICO").Value = txt_Conta_CTB_Adto_Cliente.Text
                Else
                    .Fields("CD_CONTA_CTB_ADIANTAMENTO_CLIENTE_AUTOMATICO").Value = DBNull.Value
                End If

                If IsNumeric(txt_Conta_CTB_Adto_Fornecedor.Text) Then
                    .Fields("CD_CONTA_CTB_ADIANTAMENTO_FORNECEDOR_AUTOMATICO").Value = txt_Conta_CTB_Adto_Fornecedor.Text
                Else
                    .Fields("CD_CONTA_CTB_ADIANTAMENTO_FORNECEDOR_AUTOMATICO").Value = DBNull.Value
                End If

                If IsNumeric(txt_NrDiasLibera_Venda.Text) Then
                    .Fields("NR_DIAS_LIBERAR_VENDAS").Value = txt_NrDiasLibera_Venda.Text
                Else
                    .Fields("NR_DIAS_LIBERAR_VENDAS").Value = DBNull.Value
                End If

                If IsNumeric(txt_Conta_Corrente_Tarifa_TEF.Text) Then
                    .Fields("CD_CONTA_CORRENTE_TARIFA_TEF").Value = txt_Conta_Corrente_Tarifa_TEF.Text
                Else
                    .Fields("CD_CONTA_CORRENTE_TARIFA_TEF").Value = DBNull.Value
                End If

                If IsNumeric(txt_Conta_Contabil_Tarifa_TEF.Text) Then
                    .Fields("CD_CONTA_CTB_TARIFA_TEF").Value = txt_Conta_Contabil_Tarifa_TEF.Text
                Else
                    .Fields("CD_CONTA_CTB_TARIFA_TEF").Value = DBNull.Value
                End If

                If IsNumeric(txt_Historico_Tarifa_TEF.Text) Then
                    .Fields("CD_HISTORICO_TARIFA_TEF").Value = txt_Historico_Tarifa_TEF.Text
                Else
                    .Fields("CD_HISTORICO_TARIFA_TEF").Value = DBNull.Value
                End If

                If IsNumeric(txtCentroCusto.Text) Then
                    .Fields("CD_CENTRO_CUSTO_TARIFA_TEF").Value = txtCentroCusto.Text
                Else
                    .Fields("CD_CENTRO_CUSTO_TARIFA_TEF").Value = DBNull.Value
                End If

                If IsNumeric(txt_Gerar_Codigo_Barras_EAN_Conforme_Prefixo.Text) Then
                    .Fields("NR_PREFIXO_EAN").Value = txt_Gerar_Codigo_Barras_EAN_Conforme_Prefixo.Text
                Else
                    .Fields("NR_PREFIXO_EAN").Value = DBNull.Value
                End If

                If IsNumeric(txt_ContaGerencial.Text) Then
                    .Fields("CD_CONTA_GERENCIAL_TARIFA_TEF").Value = txt_ContaGerencial.Text
                Else
                    .Fields("CD_CONTA_GERENCIAL_TARIFA_TEF").Value = DBNull.Value
                End If

                ' A chosen file path replaces the logo with the file's bytes. The blob's upper
                ' bound is Length - 1, so a 2048-byte file fills indices 0 to 2047. With no path,
                ' the logo is cleared only when no image is shown; otherwise the stored logo is
                ' kept.
                If Trim(lbl_CaminhoImagem.Text) <> "" Then
                    Dim Arquivo = lbl_CaminhoImagem.Text
                    Dim fs As FileStream

                    fs = New FileStream(Arquivo, FileMode.Open, FileAccess.Read)

                    Dim blob(fs.Length - 1) As Byte
                    fs.Read(blob, 0, blob.Length)
                    fs.Close()

                    .Fields("DS_LOGOMARCA").Value = blob
                Else
                    If img_Foto.Image Is Nothing Then
                        .Fields("DS_LOGOMARCA").Value = DBNull.Value
                    End If
                End If

                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                ' Update commits the row. The module-wide lot and warehouse flags and
                ' Nr_Padrao_Lei_Transparencia are refreshed only after it succeeds, and each flag
                ' becomes 1 only for combo index 1.
                .Update()

                If cmb_Usa_Controle_Por_Lote.SelectedIndex = 1 Then
                    X_Controle_por_Lote = 1
                Else
                    X_Controle_por_Lote = 0
                End If

                If cmb_Usa_Controle_Por_Almoxarifado.SelectedIndex = 1 Then
                    X_Controle_por_Almoxarifado = 1
                Else
                    X_Controle_por_Almoxarifado = 0
                End If

            End With

            Nr_Padrao_Lei_Transparencia = cmb_Lei_Transparencia.SelectedIndex

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' A new record gets its code from Busca_Identity on TBL_EMPRESAS after the insert. The
            ' code is then copied to the search box and Codigo_Pesquisado, and the record is
            ' reloaded with Localizar.
            If Not IsNumeric(lbl_Cod.Text) Then
                lbl_Cod.Text = Busca_Identity("TBL_EMPRESAS")
            End If

            txt_Codigo.Text = lbl_Cod.Text
            Codigo_Pesquisado = lbl_Cod.Text
            Localizar()

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception

            ' State 1 is adStateOpen. When a current row exists, CancelUpdate drops the
            ' half-written field values so they are not carried into a later Update. The BOF/EOF
            ' test avoids calling it with no current row.
            If TbEmpresa.State = 1 AndAlso Not TbEmpresa.BOF AndAlso Not TbEmpresa.EOF Then TbEmpresa.CancelUpdate()
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

End Class
