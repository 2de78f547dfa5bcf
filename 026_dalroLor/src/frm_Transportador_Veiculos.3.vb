' Drives the vehicle screen for TBL_ENTIDADES_VEICULOS: which buttons and fields are usable, and
' the save, delete, cancel, edit and report actions. Controla_Botoes is the hub. Mode 1 prepares a
' new record, mode 3 unlocks editing, and mode 4 returns to read-only view and records changes by
' comparing two screen snapshots. Gravar validates the required fields, writes every control into
' the ADODB recordset TbVeiculos, then sets Codigo_Pesquisado and calls Localizar. Throughout, a
' numeric lbl_Cod.Text marks a stored record and a non-numeric one marks a new, unsaved record.
' The permission flags X_INCLUIR, X_ALTERAR and X_EXCLUIR are read from TbPermissoes on each
' decision.
Imports System.Data.SqlClient
Imports ADODB
Imports dalroLor.Mivorio.Extensions
Partial Public Class frm_Transportador_Veiculos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets which controls and buttons are usable for the given mode: 1 for new, 3 for edit, 4 for
    ''' read-only view. When at least one permission flag is set, any other Comando value changes
    ''' nothing but the status text.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try

            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            ' DoEvents lets the status bar repaint before the work below runs on the UI thread.
            Application.DoEvents()
            ' With no include, delete or change permission, the form is locked read-only whatever
            ' Comando asks for.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else

                Select Case Comando

                    Case 1 'Novo
                        ' Without include permission the fields stay locked and Save stays off.
                        ' The rest of case 1 still runs, so the snapshots are still reset and a
                        ' proposed code is still shown.
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        Configura_Campos(Me)
                        ' Both snapshots are shrunk to a single element. Case 4 only writes the
                        ' change record when Vetor_Dados_Anterior has more than one element, so
                        ' the first view after a new record is not compared against the previously
                        ' displayed vehicle.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        ' The code shown to the user comes from Busca_MaxItem. Gravar ignores
                        ' txt_Codigo: it decides insert versus update from lbl_Cod and reads the
                        ' real key back with Busca_Identity.
                        txt_Codigo.Text = Busca_MaxItem("CD_VEICULO", "TBL_ENTIDADES_VEICULOS", "")
                        ' Gravar stores cmb_Ativo.SelectedIndex itself into X_ATIVO, so index 1
                        ' here is the stored default for new records.
                        cmb_Ativo.SelectedIndex = 1
                        frm_Principal.ErrorProvider.Clear()

                        Formata_Campos()
                    Case 3 'Editar
                        ' Without change permission, mode 3 does nothing and the view-mode buttons
                        ' stay as they were.
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Habilita_Campo(1, Me)

                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False

                            Call Configura_Campos(Me)

                            ' In edit mode the Delete button depends only on X_EXCLUIR, not on
                            ' X_ALTERAR.
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If

                            btn_Cancelar.Enabled = True


                        End If

                    Case 4 'Salvar, Localizar, Anterior, Proximo, Cancelar, Excluir

                        ' Locks all fields again. Only Novo and Editar can be enabled, each
                        ' following its own permission.
                        Habilita_Campo(2, Me)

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

                        ' Takes a snapshot of the values now on screen. If an earlier snapshot
                        ' with more than one element exists, both go to Grava_Vetor_Dados_Tela
                        ' with the table name and lbl_Cod. For example, right after mode 1
                        ' Anterior has length 1, so the first mode-4 pass writes nothing and only
                        ' keeps the snapshot.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_ENTIDADES_VEICULOS", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        ' The current snapshot becomes the baseline, so the next mode-4 pass
                        ' compares against what is displayed now.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select

            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Prints the report for the single vehicle shown. The record must have a numeric code first,
    ''' because that code is the report filter.
    ''' </summary>
    Private Sub Relatorio()
        Try


            ' An unsaved new record is saved first. If validation stops the save, lbl_Cod stays
            ' non-numeric and the report is abandoned.
            If Not IsNumeric(lbl_Cod.Text) Then
                Gravar(Nothing) 'Salva Antes de Rodar Relatório
                If Not IsNumeric(lbl_Cod.Text) Then
                    Exit Sub
                End If
            Else
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    ' A disabled Edit button is how this form tells it is in edit mode. Answering
                    ' No runs the report without saving the on-screen changes.
                    If btn_Editar.Enabled = False Then 'Se estiver alterando...
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Gravar(Nothing) 'Salva Antes de Rodar Relatório
                        End If
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()
            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The selection formula is built by concatenation; a code of 57 gives
            ' "{SEL_ENTIDADES_VEICULOS.CD_VEICULO} = 57". Reaching this line requires lbl_Cod to
            ' be numeric.
            Ds_Formula_Relatorio = "{SEL_ENTIDADES_VEICULOS.CD_VEICULO} = " & lbl_Cod.Text

            Centra_Relatorio("rel_Veiculos.lay", "RELAÇÃO DE VEÍCULOS CADASTRADOS.", "Relatório de Veículos Cadastrados", Nothing, "", 0)

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Enters edit mode through Controla_Botoes(3). The guard makes a call while Edit is disabled a
    ''' no-op, so mode and permission are respected by any caller.
    ''' </summary>
    Private Sub Alterar()
        Try
            If btn_Editar.Enabled = False Then Exit Sub

            Controla_Botoes(3)
            ' The focus move is conditional because Controla_Botoes(3) leaves the fields locked
            ' when change permission is missing.
            If txt_Transportador.Enabled = True Then
                txt_Transportador.Focus()
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' For a stored record, the edits are dropped by locating the same code again. For a new
    ''' record, the form goes through Type_Cast and then mode 1 again, which also proposes a fresh
    ''' code.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(lbl_Cod.Text) = True Then
                Codigo_Pesquisado = lbl_Cod.Text
                Localizar()
            Else
                Type_Cast(Me)
                Controla_Botoes(1)
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Excluir()
        Try
            ' Same guard pattern as Alterar: the button's enabled state is the permission and mode
            ' check.
            If btn_Excluir.Enabled = False Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()
            If IsNumeric(lbl_Cod.Text) = True Then
                ' vbDefaultButton2 makes No the default button, so pressing Enter does not delete.
                If MsgBox("Confirma Exclusão do Veículo : " & txt_Veiculo.Text & "?", vbYesNo + vbQuestion + vbDefaultButton2, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If
                Loading_Inicia(False)
                ' The WHERE clause is concatenated from lbl_Cod, which the IsNumeric test above
                ' has confirmed is numeric.
                Deleta_Dados("TBL_ENTIDADES_VEICULOS", "(CD_VEICULO = " & lbl_Cod.Text & ")")
            Else
                If MsgBox("Cancelar Cadastro?", vbYesNo + vbQuestion + vbDefaultButton2, My.Application.Info.Title) = vbNo Then
                    Exit Sub
                End If
            End If

            ' Reached both after a deletion and after confirming cancellation of an unsaved
            ' record. Answering No in either prompt returns before this point and leaves the
            ' screen unchanged.
            Novo(2)
            If txt_Transportador.Enabled = True Then
                txt_Transportador.Focus()
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If btn_Salvar.Enabled = False Then Exit Sub

            SendKeys.Send("{TAB}")
            ' Blank numeric fields are saved as 0, as leaving them makes them.
            Formata_Campos()

            ' The plate duplicate check runs before required-field validation. A False result ends
            ' the save before anything is written.
            If Verifica_Veiculo_Duplicado(txt_Placa.Text) = False Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' Each failed check only flags its control on the shared ErrorProvider. All four
            ' checks run, so every missing required field is marked at once before
            ' Verifica_ErrorProvider decides.
            If Not IsNumeric(txt_Transportador.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Transportador, "Código do Transportador é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_UFVeiculo.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_UFVeiculo, "Código do Estado/UF é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Trim(txt_Veiculo.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Veiculo, "Nome do Veículo é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Trim(txt_Placa.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Placa, "Número da Placa é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            '****************** Se Algum Campo Chave foi Perdido no Provider_Error() Então Aborta Operacao...
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", vbExclamation, My.Application.Info.Title)
                ' Seta_Foco_Erro moves focus toward a flagged control so the user can correct it.
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            '*************************************************************************************
            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            Loading_Inicia(False)

            With TbVeiculos

                ' The recordset is opened only when closed, with a pessimistic lock and a dynamic
                ' cursor. The CD_VEICULO = 0 filter means the open itself is not aimed at any real
                ' vehicle.
                If .State = ADODB.ObjectStateEnum.adStateClosed Then
                    Dim SQLString As String
                    SQLString = "SELECT * FROM DBO.TBL_ENTIDADES_VEICULOS WHERE (CD_VEICULO = 0)"
                    .Open(SQLString, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                    SQLString = ""
                End If

                ' Without AddNew, the field writes below go to whatever row TbVeiculos is
                ' currently on. An update therefore depends on the recordset already being
                ' positioned on the displayed vehicle.
                If Not IsNumeric(lbl_Cod.Text) Then
                    .AddNew()
                    ' The creator user is written only on insert, while CD_USUARIOAT is
                    ' overwritten on every save.
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If

                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_TRANSPORTADOR").Value = txt_Transportador.Text
                .Fields("DS_VEICULO").Value = txt_Veiculo.Text
                ' CDbl throws on non-numeric text, which lands in the Catch below. Formata_Campos
                ' runs first so blanks are already 0.
                .Fields("NR_QUILOMETRAGEM").Value = CDbl(txt_Quilometragem.Text)
                .Fields("NR_PESO_BRUTO").Value = CDbl(txt_NrPeso_Bruto.Text)
                ' Combo boxes stored by SelectedIndex tie the database value to the item order in
                ' the designer. Reordering items changes what old and new rows mean.
                .Fields("X_SUGERIR_PESO_TARA_VEICULO").Value = cmb_SugerirTara.SelectedIndex
                .Fields("VL_AQUISICAO_VEICULO").Value = CDbl(txt_Vl_Aquisicao.Text)

                ' Optional fields are written as NULL rather than 0 or an empty string. Numeric
                ' codes are tested with IsNumeric, and free text with Trim.
                If IsNumeric(txt_TaraVeiculo.Text) Then
                    .Fields("VL_TARA_VEICULO").Value = CDbl(txt_TaraVeiculo.Text)
                Else
                    .Fields("VL_TARA_VEICULO").Value = DBNull.Value
                End If

                ' Whitespace-only input becomes NULL, but non-blank text is stored as typed,
                ' without trimming.
                If Trim(txt_NrSerie.Text) <> "" Then
                    .Fields("NR_SERIE").Value = txt_NrSerie.Text
                Else
                    .Fields("NR_SERIE").Value = DBNull.Value
                End If

                If Trim(txt_Motorista.Text) <> "" Then
                    .Fields("DS_MOTORISTA").Value = txt_Motorista.Text
                Else
                    .Fields("DS_MOTORISTA").Value = DBNull.Value
                End If

                .Fields("NR_PLACA").Value = txt_Placa.Text

                If Trim(txt_ANTT.Text) <> "" Then
                    .Fields("NR_ANTT").Value = txt_ANTT.Text
                Else
                    .Fields("NR_ANTT").Value = DBNull.Value
                End If

                .Fields("CD_UF_PLACA").Value = txt_UFVeiculo.Text

                If Trim(txt_Marca.Text) <> "" Then
                    .Fields("DS_MARCA_VEICULO").Value = txt_Marca.Text
                Else
                    .Fields("DS_MARCA_VEICULO").Value = DBNull.Value
                End If

                If Trim(txt_OBS.Text) <> "" Then
                    .Fields("DS_OBS").Value = txt_OBS.Text
                Else
                    .Fields("DS_OBS").Value = DBNull.Value
                End If

                If Trim(txt_Numero_Chassi.Text) <> "" Then
                    .Fields("NR_CHASSI").Value = txt_Numero_Chassi.Text
                Else
                    .Fields("NR_CHASSI").Value = DBNull.Value
                End If

                ' Unlike the required plate UF, a non-numeric trailer UF such as "abc" is stored
                ' as NULL without any error shown.
                If IsNumeric(txt_UFReboque.Text) Then
                    .Fields("CD_UF_PLACA_REBOQUE").Value = txt_UFReboque.Text
                Else
                    .Fields("CD_UF_PLACA_REBOQUE").Value = DBNull.Value
                End If

                If Trim(txt_Placa_Reboque.Text) <> "" Then
                    .Fields("NR_PLACA_REBOQUE").Value = txt_Placa_Reboque.Text
                Else
                    .Fields("NR_PLACA_REBOQUE").Value = DBNull.Value
                End If

                If Trim(txt_AnttReboque.Text) <> "" Then
                    .Fields("NR_ANTT_REBOQUE").Value = txt_AnttReboque.Text
                Else
                    .Fields("NR_ANTT_REBOQUE").Value = DBNull.Value
                End If

                If IsNumeric(txt_UFReboque_Extra.Text) Then
                    .Fields("CD_UF_PLACA_REBOQUE_EXTRA").Value = txt_UFReboque_Extra.Text
                Else
                    .Fields("CD_UF_PLACA_REBOQUE_EXTRA").Value = DBNull.Value
                End If

                If Trim(txt_Placa_Reboque_Extra.Text) <> "" Then
                    .Fields("NR_PLACA_REBOQUE_EXTRA").Value = txt_Placa_Reboque_Extra.Text
                Else
                    .Fields("NR_PLACA_REBOQUE_EXTRA").Value = DBNull.Value
                End If

                If Trim(txt_AnttReboque_Extra.Text) <> "" Then
                    .Fields("NR_ANTT_REBOQUE_EXTRA").Value = txt_AnttReboque_Extra.Text
                Else
                    .Fields("NR_ANTT_REBOQUE_EXTRA").Value = DBNull.Value
                End If

                If Trim(txt_Ano_Fabricacao.Text) <> "" Then
                    .Fields("NR_ANO_FABRICACAO").Value = txt_Ano_Fabricacao.Text
                Else
                    .Fields("NR_ANO_FABRICACAO").Value = DBNull.Value
                End If

                If Trim(txt_Ano_Modelo.Text) <> "" Then
                    .Fields("NR_ANO_MODELO").Value = txt_Ano_Modelo.Text
                Else
                    .Fields("NR_ANO_MODELO").Value = DBNull.Value
                End If

                If Trim(txt_RENAVAM.Text) <> "" Then
                    .Fields("NR_RENAVAM").Value = txt_RENAVAM.Text
                Else
                    .Fields("NR_RENAVAM").Value = DBNull.Value
                End If

                If IsNumeric(txt_Proprietario.Text) Then
                    .Fields("CD_PROPRIETARIO").Value = txt_Proprietario.Text
                Else
                    .Fields("CD_PROPRIETARIO").Value = DBNull.Value
                End If

                If IsNumeric(txt_Modelo.Text) Then
                    .Fields("CD_MODELO_VEICULO").Value = txt_Modelo.Text
                Else
                    .Fields("CD_MODELO_VEICULO").Value = DBNull.Value
                End If

                ' This combo is stored by its visible text, unlike the index-based combos.
                If Trim(cmb_Combustivel.Text) <> "" Then
                    .Fields("DS_COMBUSTIVEL").Value = cmb_Combustivel.Text
                Else
                    .Fields("DS_COMBUSTIVEL").Value = DBNull.Value
                End If

                If Trim(txt_NrMotor.Text) <> "" Then
                    .Fields("NR_MOTOR").Value = txt_NrMotor.Text
                Else
                    .Fields("NR_MOTOR").Value = DBNull.Value
                End If

                If Trim(txt_Potencia.Text) <> "" Then
                    .Fields("DS_POTENCIA").Value = txt_Potencia.Text
                Else
                    .Fields("DS_POTENCIA").Value = DBNull.Value
                End If

                If Trim(txt_Cambio.Text) <> "" Then
                    .Fields("DS_CAMBIO").Value = txt_Cambio.Text
                Else
                    .Fields("DS_CAMBIO").Value = DBNull.Value
                End If

                If IsNumeric(txt_Cidade.Text) Then
                    .Fields("CD_CIDADE").Value = txt_Cidade.Text
                Else
                    .Fields("CD_CIDADE").Value = DBNull.Value
                End If

                If IsNumeric(txt_Cidade_Emplacamento.Text) Then
                    .Fields("CD_CIDADE_EMPLACAMENTO").Value = txt_Cidade_Emplacamento.Text
                Else
                    .Fields("CD_CIDADE_EMPLACAMENTO").Value = DBNull.Value
                End If

                ' The CPF is stored with its punctuation stripped, so "123.456.789-09" becomes
                ' "12345678909". The RG is stored exactly as typed.
                .Fields("NR_CPF").Value = txtCPF.Text.Replace(".", "").Replace("-", "").Replace("/", "")
                .Fields("NR_RG").Value = txtRG.Text
                .Fields("NR_TIPO_HORIMETRO").Value = cmb_TipoHorimetro.SelectedIndex
                .Fields("X_ATIVO").Value = cmb_Ativo.SelectedIndex
                ' DT_ATUALIZACAO is rewritten on every save with the value from
                ' Busca_DataHora_Servidor(4).
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                If IsNumeric(txt_Centro_Custo.Text) Then
                    .Fields("CD_CENTRO_CUSTO_SAIDA").Value = txt_Centro_Custo.Text
                Else
                    .Fields("CD_CENTRO_CUSTO_SAIDA").Value = DBNull.Value
                End If

                If IsNumeric(txt_Conta_Gerencial.Text) Then
                    .Fields("CD_CONTA_GERENCIAL_SAIDA").Value = txt_Conta_Gerencial.Text
                Else
                    .Fields("CD_CONTA_GERENCIAL_SAIDA").Value = DBNull.Value
                End If

                ' Update commits the pending row. A failure here jumps to the Catch, where the
                ' pending edits are cancelled.
                .Update()

            End With
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' After an insert the new key is read back and put in lbl_Cod. The next save of this
            ' record then takes the update path instead of AddNew.
            If Not IsNumeric(lbl_Cod.Text) Then
                lbl_Cod.Text = Busca_Identity("TBL_ENTIDADES_VEICULOS")
            End If

            Codigo_Pesquisado = lbl_Cod.Text
            ' Sets Codigo_Pesquisado and calls Localizar, so the screen is re-located by the saved
            ' code.
            Localizar()

            ' When frm_Detalhamento is not empty, the form closes after saving and clears
            ' txt_DescCampo. Otherwise it stays open.
            If frm_Detalhamento <> "" Then
                txt_DescCampo = ""
                Me.Close()
            Else
                frm_Principal.st_Status.Text = "Pronto."
            End If

        Catch Ex As Exception
            ' A State of 1 is adStateOpen. CancelUpdate runs only when the recordset is open and
            ' on a row, so the next save does not start from this failed attempt's field values.
            If TbVeiculos.State = 1 AndAlso Not TbVeiculos.BOF AndAlso Not TbVeiculos.EOF Then TbVeiculos.CancelUpdate()
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
