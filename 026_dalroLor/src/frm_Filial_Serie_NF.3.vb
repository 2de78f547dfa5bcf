' Manages the add, edit, save, delete, cancel and print cycle for one row of
' TBL_EMPRESAS_FILIAIS_SERIE_NOTAS. Controla_Botoes moves the form between a new-record state (1),
' an editing state (3) and a viewing state (4), gated by the permission flags in TbPermissoes.
' Gravar marks invalid fields on the shared frm_Principal.ErrorProvider, writes through the ADODB
' recordset TbSerie_NF and then reloads the row through Localizar. lbl_Cod.Text is the shared key:
' a numeric value means an existing row, and anything else means a row not yet saved.
' Vetor_Dados_Atual and Vetor_Dados_Anterior hold snapshots of the screen that state 4 compares.
Imports System.ComponentModel
Imports System.IO
Imports ADODB

Partial Public Class frm_Filial_Serie_NF
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Comando values other than 1, 3 and 4 change nothing but the status text. When none of the
    ''' three permissions is granted, the locked branch runs whatever Comando is.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' The fields are compared with = False, so VB converts each field value. If all three
            ' flags are false, the fields and all four edit buttons are locked.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Habilita_Campo(2, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1
                        ' Without the include permission the fields stay disabled and save and
                        ' delete stay off. The rest of this case still runs, so the form is still
                        ' cleared and a code is suggested.
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Habilita_Campo(1, Me)

                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)

                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' Shrinking both snapshots to one element makes Anterior.Length equal 1. A
                        ' later state-4 pass then skips Grava_Vetor_Dados_Tela once and only
                        ' stores the new baseline.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        cmb_Especie.SelectedIndex = 1

                        ' A new record never allows the last-volume field. Only state 3 can enable
                        ' it.
                        txt_Ultimo_Volume.Enabled = False
                        Label16.Enabled = False

                        Validar_Serie_NFSE()

                        frm_Principal.st_Status.Text = "Buscando dados da Filial."
                        Application.DoEvents()

                        'Carrega EMD Codigo
                        ed_Filial.Text = Codigo_Filial

                        ' The filial validation handler is called directly with a fresh
                        ' CancelEventArgs, so the same lookup runs as when the user leaves the
                        ' field. The Cancel result it may set is not read here.
                        Dim e = New System.ComponentModel.CancelEventArgs
                        ed_Filial_Validating(Me, e)

                        txt_DescCampo = ""

                        txt_Nome_Fatura.Visible = False
                        lab_Nome_Fatura.Visible = False

                        txt_Nome_Fatura.Text = ""

                        cmb_Ativo.SelectedIndex = 1

                        'Sugere Proximo Codigo
                        txt_Codigo.Text = Busca_MaxItem("CD_SERIE", "TBL_EMPRESAS_FILIAIS_SERIE_NOTAS", "")

                        frm_Principal.ErrorProvider.Clear()

                    Case 3
                        ' Without the alter permission, state 3 leaves the fields and buttons as
                        ' they were. The last-volume toggle below still runs.
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Habilita_Campo(1, Me)

                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True

                            Validar_Serie_NFSE()
                        End If

                        ' This is a text comparison, so only the exact strings "21" and "22"
                        ' enable the field; "021" or " 21" do not.
                        If txt_Sintegra.Text = "21" Or txt_Sintegra.Text = "22" Then
                            txt_Ultimo_Volume.Enabled = True
                            Label16.Enabled = True
                        Else
                            txt_Ultimo_Volume.Enabled = False
                            Label16.Enabled = False
                        End If

                    Case 4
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

                        ' The current screen is captured first. The change record is written only
                        ' when the previous snapshot has more than one element, which excludes the
                        ' one-element reset made in state 1.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_EMPRESAS_FILIAIS_SERIE_NOTAS", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        ' Assigning the array makes the current snapshot the baseline for the next
                        ' state-4 comparison.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                        txt_Ultimo_Volume.Enabled = False
                        Label16.Enabled = False
                End Select
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' An unsaved record is saved first, and the report is abandoned if lbl_Cod is still not
    ''' numeric, for example because validation failed. For an existing record with the alter
    ''' permission, a save is offered only while btn_Editar is disabled.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If Not IsNumeric(lbl_Cod.Text) Then
                Call Gravar(0)
                If Not IsNumeric(lbl_Cod.Text) Then
                    Exit Sub
                End If
            ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True Then
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' The selection formula limits the report to the current code. For example, lbl_Cod 7
            ' gives "{SEL_EMPRESAS_FILIAIS_SERIE_NOTAS.CD_SERIE} = 7".
            Ds_Formula_Relatorio = "{SEL_EMPRESAS_FILIAIS_SERIE_NOTAS.CD_SERIE} = " & lbl_Cod.Text
            Centra_Relatorio("rel_Origem.lay", "RELAÇÃO DE ORIGENS CADASTRADAS.", "Relatório de Origens Cadastradas", Nothing, "", 0)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' This works only when btn_Editar is enabled, so the edit state is reached only from a state
    ''' where Controla_Botoes enabled that button.
    ''' </summary>
    Private Sub Alterar()
        Try
            If btn_Editar.Enabled Then
                Call Controla_Botoes(3)
                If txt_Serie.Enabled = True Then txt_Serie.Focus()
            Else
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' An existing record is reloaded through Localizar, which drops the unsaved edits. An unsaved
    ''' record is reset by Type_Cast and put back into state 1.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(lbl_Cod.Text) Then
                Codigo_Pesquisado = lbl_Cod.Text
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Controla_Botoes(1)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The delete button gates the whole action. Both confirmations default to No, and answering No
    ''' exits before the status text is reset.
    ''' </summary>
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled Then
                frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
                Application.DoEvents()

                If IsNumeric(lbl_Cod.Text) = True Then
                    If MsgBox("Confirma Excluir a Origem : " & txt_Serie.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

                    Call Loading_Inicia(False)
                    ' The row is removed by a CD_SERIE condition built from lbl_Cod. An unsaved
                    ' record has nothing in the database, so it is only discarded.
                    Call Deleta_Dados("TBL_EMPRESAS_FILIAIS_SERIE_NOTAS", "(CD_SERIE = " & lbl_Cod.Text & ")")
                Else
                    If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
                End If

                ' Both the delete path and the discard path end by calling Novo(2).
                Call Novo(2)
                If txt_Serie.Enabled = True Then txt_Serie.Focus()

                frm_Principal.st_Status.Text = "Pronto."
            Else
                Exit Sub
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If btn_Salvar.Enabled Then
                ' A Tab keystroke is sent and the DoEvents below lets it be processed, so the
                ' focused control's validation can run before the fields are read.
                SendKeys.Send("{TAB}")
                frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
                Application.DoEvents()

                ' ***** Início dos Critérios de Validação dos Campos *****
                If Trim(txt_Serie.Text) = "" Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Serie, "Nome da Origem é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If

                If Trim(txt_SPED.Text) = "" Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_SPED, "Descrição do SPED Fiscal é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If

                If Not IsNumeric(ed_Filial.Text) Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If

                If Not IsNumeric(txt_Sintegra.Text) Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Sintegra, "Código Sintegra é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If

                ' Blank or non-numeric counters are set to 0, so the recordset assignments below
                ' receive a number.
                If Not IsNumeric(txt_UltimaNF.Text) Then txt_UltimaNF.Text = 0

                If Not IsNumeric(txt_UltimaNSU.Text) Then txt_UltimaNSU.Text = 0

                If Not IsNumeric(txt_NrLote_NFSE.Text) Then txt_NrLote_NFSE.Text = 0

                ' The rules depend on the species. "NFS" needs a non-blank Danfe series of any
                ' text, "NF" and "NFSE" accept anything, and every other species needs a numeric
                ' series.
                If cmb_Especie.Text = "NFS" Then
                    If Trim(txt_NrSerie_Danfe.Text) = "" Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrSerie_Danfe, "Número de Série para Danfe é Inválido.", ErrorIconAlignment.MiddleLeft)
                    End If
                ElseIf cmb_Especie.Text = "NF" Then

                ElseIf cmb_Especie.Text = "NFSE" Then
                    ' Aceita Branco
                Else
                    If Not IsNumeric(txt_NrSerie_Danfe.Text) Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrSerie_Danfe, "Número de Série para Danfe é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                    End If
                End If

                If cmb_Contingencia_SCAN.SelectedIndex = 1 Then
                    ' When SCAN contingency is selected, a numeric series must be between 900 and
                    ' 999. For example, 899 or 1000 is flagged and 900 passes. A non-numeric value
                    ' is not range-checked here.
                    If IsNumeric(txt_NrSerie_Danfe.Text) AndAlso (txt_NrSerie_Danfe.Text < 900 Or txt_NrSerie_Danfe.Text > 999) Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrSerie_Danfe, "Número de Série para Contingência SCAN deve Estar Entre [900-999].", ErrorIconAlignment.MiddleLeft)
                    End If

                    ' The species warning is only a message and does not block the save.
                    If cmb_Especie.Text <> "NFE" Then
                        MsgBox("Atenção Verifique: para Contingência SCAN deve ser usada a espécie NFE.", MsgBoxStyle.Information, My.Application.Info.Title)
                    End If
                End If

                ' When the invoice option is index 1 and no name is typed, a default name is
                ' filled in and saved.
                If cmb_Fatura.SelectedIndex = 1 Then
                    If Trim(txt_Nome_Fatura.Text) = "" Then
                        txt_Nome_Fatura.Text = "FATURA DE COBRANÇA"
                    End If
                End If

                ' The method exits with the errors still shown, and the focus moves to a flagged
                ' control.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                    MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                    Exit Sub
                End If

                ' Duplicates are checked only for new records: the same DS_SERIE within the same
                ' company and filial. Apostrophes in the series are doubled. ed_Filial is already
                ' known to be numeric here, because a non-numeric filial would have stopped at the
                ' check above. Edits to existing rows skip this check.
                If Not IsNumeric(lbl_Cod.Text) AndAlso Busca_Count("TBL_EMPRESAS_FILIAIS_SERIE_NOTAS", "(DS_SERIE  = '" & Replace(txt_Serie.Text, "'", "''") & "') AND (CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & ed_Filial.Text & ")") > 0 Then
                    MsgBox("Já Existe uma Série Configurada com os Dados Informados.", MsgBoxStyle.Critical, My.Application.Info.Title)
                    txt_Serie.Focus()
                    Exit Sub
                End If

                ' ***** Fim dos Critérios de Validação dos Campos *****
                frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
                Application.DoEvents()

                Call Loading_Inicia(False)

                With TbSerie_NF
                    Dim SQL As String = ""

                    ' The recordset is opened only when it is closed, using a query filtered on
                    ' CD_SERIE = 0, which serves as a base for AddNew. Updates write to whatever
                    ' row TbSerie_NF is already positioned on, so it must hold the displayed
                    ' record.
                    If .State = ObjectStateEnum.adStateClosed Then
                        SQL = "SELECT * FROM DBO.TBL_EMPRESAS_FILIAIS_SERIE_NOTAS WHERE (CD_SERIE = 0)"
                        .Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                        SQL = String.Empty
                    End If

                    ' CD_USUARIO is set only on insert, while CD_USUARIOAT is rewritten on every
                    ' save.
                    If Not IsNumeric(lbl_Cod.Text) Then
                        .AddNew()
                        .Fields("CD_USUARIO").Value = Codigo_Usuario
                    End If
                    .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                    .Fields("CD_EMPRESA").Value = Codigo_Empresa
                    .Fields("CD_FILIAL").Value = ed_Filial.Text
                    .Fields("CD_SINTEGRA").Value = txt_Sintegra.Text
                    .Fields("DS_ESPECIE_NF").Value = cmb_Especie.Text
                    .Fields("DS_SERIE").Value = txt_Serie.Text
                    .Fields("DS_SPED").Value = txt_SPED.Text
                    .Fields("NR_ULTIMA_NOTA").Value = txt_UltimaNF.Text
                    .Fields("NR_ULTIMA_NSU").Value = txt_UltimaNSU.Text
                    .Fields("NR_LOTE_NFSE").Value = txt_NrLote_NFSE.Text

                    .Fields("NR_SERIE_DANFE").Value = txt_NrSerie_Danfe.Text
                    ' A blank last volume is stored as 0 instead of an empty value.
                    .Fields("NR_ULTIMO_VOLUME").Value = If(Trim(txt_Ultimo_Volume.Text) <> String.Empty, txt_Ultimo_Volume.Text, 0)

                    ' Optional fields are stored as DBNull when they are empty or not numeric, not
                    ' as blank text.
                    If IsNumeric(txt_SerieNFSE.Text) Then
                        .Fields("CD_SERIE_ENVIAR_DADOS_NFSE").Value = txt_SerieNFSE.Text
                    Else
                        .Fields("CD_SERIE_ENVIAR_DADOS_NFSE").Value = DBNull.Value
                    End If

                    If Trim(txt_Nome_Fatura.Text) <> "" Then
                        .Fields("DS_NOME_FATURA").Value = txt_Nome_Fatura.Text
                    Else
                        .Fields("DS_NOME_FATURA").Value = DBNull.Value
                    End If

                    If Trim(txt_Nome_NFVendas.Text) <> "" Then
                        .Fields("DS_NOME_NOTA_VENDAS").Value = txt_Nome_NFVendas.Text
                    Else
                        .Fields("DS_NOME_NOTA_VENDAS").Value = DBNull.Value
                    End If

                    ' Combo positions are stored directly as flag values, so the order of the
                    ' items in each combo defines what the database receives.
                    .Fields("X_ATIVO").Value = cmb_Ativo.SelectedIndex
                    .Fields("X_FATURA").Value = cmb_Fatura.SelectedIndex

                    .Fields("X_CONTINGENCIA_SCAN").Value = cmb_Contingencia_SCAN.SelectedIndex
                    .Fields("X_DIGITACAO_RETROATIVA").Value = cmb_Digitacao_Retroativa.SelectedIndex

                    .Fields("X_GERA_ISS_INF_AD_FISCAL").Value = cmb_Gerar_Inf_Adicional_ISS.SelectedIndex
                    .Fields("X_EXIBIR_NUMERO_NFSE").Value = cmb_Exibir_NrNFSe_Boleto.SelectedIndex

                    .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                    .Fields("X_PERMITE_DETALHAR_SERVICOS").Value = cmb_Permite_Detalhar_Servicos_NF_Venda.SelectedIndex

                    TbSerie_NF.Fields("X_CTE_SIMPLIFICADO").Value = cmbCteSimplificado.SelectedIndex

                    .Fields("NR_OBSERVACAO_NFSE").Value = cmbObservacaoNfse.SelectedIndex

                    If Trim(lbl_CaminhoImagem.Text) <> "" Then
                        ' A chosen image file is read whole into a byte array. VB array bounds are
                        ' inclusive, so Length - 1 gives exactly Length bytes.
                        Dim FileStream As FileStream = New FileStream(lbl_CaminhoImagem.Text, FileMode.Open, FileAccess.Read)
                        Dim Imagem(FileStream.Length - 1) As Byte
                        FileStream.Read(Imagem, 0, Imagem.Length)
                        FileStream.Close()
                        .Fields("DS_LOGOMARCA").Value = Imagem
                    ElseIf img_Foto.Image Is Nothing Then
                        .Fields("DS_LOGOMARCA").Value = DBNull.Value
                    End If

                    ' Update commits either the new row or the changes to the current row.
                    .Update()
                End With

                frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

                ' Busca_Identity supplies the key of a fresh insert. Localizar then reloads the
                ' saved row through Codigo_Pesquisado.
                If Not IsNumeric(lbl_Cod.Text) Then
                    lbl_Cod.Text = Busca_Identity("TBL_EMPRESAS_FILIAIS_SERIE_NOTAS")
                End If
                Codigo_Pesquisado = lbl_Cod.Text
                Call Localizar()

                frm_Principal.st_Status.Text = "Pronto."
            Else
                Exit Sub
            End If
        Catch ex As Exception
            ' A pending edit is cancelled only when the recordset is open (State 1) and positioned
            ' on a row, so a failed save does not leave a half-filled record in TbSerie_NF.
            If TbSerie_NF.State = 1 AndAlso Not TbSerie_NF.BOF AndAlso Not TbSerie_NF.EOF Then TbSerie_NF.CancelUpdate()
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
