' Maintains one CREA receita record for a branch: it reads the row from
' SEL_EMPRESAS_FILIAIS_RECEITAS_CREA and writes it to TBL_EMPRESAS_FILIAIS_RECEITAS_CREA through
' an ADODB recordset. Each toolbar button sends its shortcut key, so every action runs through the
' form's KeyDown dispatch into Novo, Gravar, Localizar, Alterar, Excluir, Cancelar or Relatorio.
' TbSubGrupo is the shared recordset: Localizar reopens it on the chosen record, Gravar adds or
' edits through it, and Novo(2) closes it. The permission row in TbPermissoes is loaded first at
' startup and drives Controla_Botoes through new (1), edit (3) and view (4) modes. Throughout the
' form, a disabled btn_Editar is read as "unsaved changes may exist". The global Codigo_Pesquisado
' carries a record code from search forms and from Gravar into Localizar.
Imports ADODB
Imports Mivorio.Empresarial.Bibliotecas.ConexaoBd
Imports Mivorio.Empresarial.Bibliotecas.Variaveis
Imports Mivorio.Empresarial.Bibliotecas.Procedures
Imports Mivorio.Empresarial.Bibliotecas.Funcoes
Public Class frm_Filial_Receita_Crea

    ''' <summary>
    ''' Holds the current receita row. Localizar closes and reopens it on the selected record,
    ''' Gravar adds or updates through it, and Novo(2) and FormClosed close it. Load sets its
    ''' connection and client-side cursor once, which is why the later Open calls pass no
    ''' connection.
    ''' </summary>
    Dim TbSubGrupo As ADODB.Recordset = New RecordsetClass
    ''' <summary>
    ''' Permission row for this form and the current user, filled at load by Get_Permissao_Usuario.
    ''' Mode switching, printing, searching and closing all read its X_INCLUIR, X_ALTERAR and
    ''' X_EXCLUIR fields, so it must be open before any of them run.
    ''' </summary>
    Dim TbPermissoes As ADODB.Recordset = New RecordsetClass

    ''' <summary>
    ''' Snapshot of the screen values taken after each load in view mode. A one-element array means
    ''' no snapshot has been taken yet.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    ''' <summary>
    ''' Snapshot from the previous load, compared with the current one so changes to the record can
    ''' be recorded.
    ''' </summary>
    Dim Vetor_Dados_Anterior(0) As String

    Private Function Get_Permissao_User_OLD() As Byte

        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                Dim Ssql As String

                Ssql = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, TbPermissoes, Ssql)
                Ssql = ""

                If TbPermissoes.Fields("X_INCLUIR").Value = False And _
                   TbPermissoes.Fields("X_EXCLUIR").Value = False And _
                   TbPermissoes.Fields("X_ALTERAR").Value = False Then
                    Text = Text & " - SOMENTE LEITURA"
                End If
            End With

        Catch EX As Exception

            Trata_Erros(EX.Message & vbNewLine & _
                        "Natureza do Evento: " & _
                        System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Function

    ''' <summary>
    ''' Assigns toolbar icons by position in the main form's shared image list, so reordering that
    ''' list changes the icon each button shows. The history button takes index 96 rather than the
    ''' next index in sequence.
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
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)

        Catch EX As Exception

            Trata_Erros(EX.Message & vbNewLine & _
                        "Natureza do Evento: " & _
                        System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Puts the screen into a mode: 1 is a blank new record, 3 is editing the loaded record, 4 is
    ''' viewing after a load. Without include, delete and alter permissions, every mode ends
    ''' read-only. Any other Comando value only updates the status text.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)

        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            If TbPermissoes.Fields("X_INCLUIR").Value = False And _
               TbPermissoes.Fields("X_EXCLUIR").Value = False And _
               TbPermissoes.Fields("X_ALTERAR").Value = False Then

                ' Habilita_Campo is called with 2 wherever input must be blocked and with 1 where
                ' editing is allowed.
                Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False

                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

            Else

                Select Case Comando

                    Case 1

                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            ' Delete is enabled on a new record so the user can abandon it:
                            ' Excluir asks "Cancelar Cadastro?" when there is no numeric code yet.
                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' Resets both snapshots to single elements, so the first load after saving
                        ' a new record only sets a baseline and logs no change.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)


                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        ' A new record starts on the session's current branch.
                        ed_Filial.Text = Codigo_Filial
                        frm_Principal.ErrorProvider.Clear()
                    Case 3

                        ' Without alter permission the buttons stay as they were, so the screen
                        ' stays in view mode.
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
                        End If

                    Case 4

                        Habilita_Campo(2, Me)
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            btn_Novo.Enabled = True

                        Else
                            btn_Novo.Enabled = False
                        End If
                        btn_Salvar.Enabled = False

                        ' Loaded date text is cut back to month/year. With the dd/MM/yyyy layout,
                        ' "01/03/2024" becomes "03/2024" (seven characters from position 3). The
                        ' text must be at least ten characters long here, or Substring throws and
                        ' the catch block reports it.
                        txtMesAnoBloco.Text = If(txtMesAnoBloco.Text = "", "", txtMesAnoBloco.Text.Substring(3, 7))

                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            btn_Editar.Enabled = True
                        Else
                            btn_Editar.Enabled = False
                        End If
                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False
                        frm_Principal.ErrorProvider.Clear()

                        ' Captures the just-loaded values. When an earlier snapshot exists (more
                        ' than one element), both snapshots are passed with the table name and the
                        ' record code to Grava_Vetor_Dados_Tela.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_EMPRESAS_FILIAIS_RECEITAS_CREA", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        ' The current snapshot becomes the baseline for the next load of this
                        ' record.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select

            End If
            frm_Principal.st_Status.Text = "Pronto."

        Catch EX As Exception

            Trata_Erros(EX.Message & vbNewLine & _
                        "Natureza do Evento: " & _
                        System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Prints the current record. A record without a code is saved first, because the report filter
    ''' needs CD_RECEITA.
    ''' </summary>
    Private Sub Relatorio()

        Try

            ' If saving fails, lbl_Cod is still non-numeric and the report is skipped.
            If IsNumeric(lbl_Cod.Text) = False Then
                Gravar(0)
                If IsNumeric(lbl_Cod.Text) = False Then Exit Try
            ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso btn_Editar.Enabled = False Then
                If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                    Gravar(0)
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The report filter limits output to this record. For example, code 42 gives
            ' "{SEL_EMPRESAS_FILIAIS_RECEITAS_CREA.CD_RECEITA} = 42" in the shared
            ' Ds_Formula_Relatorio.
            Ds_Formula_Relatorio = "{SEL_EMPRESAS_FILIAIS_RECEITAS_CREA.CD_RECEITA} = " & lbl_Cod.Text

            Centra_Relatorio("rel_Materiais_SubGrupo.lay", "RELAÇÃO DE SUBGRUPOS CADASTRADOS.", "Relatório de Sub-Grupos Cadastrados", Nothing, "", 0)

        Catch EX As Exception

            Trata_Erros(EX.Message & vbNewLine & _
                        "Natureza do Evento: " & _
                        System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Enters edit mode only when the edit button is enabled, so the shortcut key obeys the same
    ''' rule as the button.
    ''' </summary>
    Private Sub Alterar()

        Try
            If btn_Editar.Enabled = False Then Exit Try
            Controla_Botoes(3)
            If txt_Serie.Enabled = True Then txt_Serie.Focus()

            frm_Principal.st_Status.Text = "Pronto."

        Catch EX As Exception

            Trata_Erros(EX.Message & vbNewLine & _
                        "Natureza do Evento: " & _
                        System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Discards unsaved input. A saved record is reloaded from the database by its code; an unsaved
    ''' one is replaced with a blank new record.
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

        Catch EX As Exception

            Trata_Erros(EX.Message & vbNewLine & _
                        "Natureza do Evento: " & _
                        System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Deletes the loaded record by branch and code, or abandons an unsaved one. Either way, it
    ''' ends on a blank new record.
    ''' </summary>
    Private Sub Excluir()

        Try
            ' The shortcut key is ignored while the delete button is disabled.
            If btn_Excluir.Enabled = False Then Exit Try

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(lbl_Cod.Text) = True Then
                ' A non-numeric branch code throws here, so the catch block reports it and nothing
                ' is deleted.
                Dim Filial As Long = Long.Parse(ed_Filial.Text)
                ' DefaultButton2 makes No the default answer, so pressing Enter does not delete.
                If MsgBox(String.Format("Confirma Exclusão da Receita CREA de código: {0}?", lbl_Cod.Text),
                          MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2,
                          My.Application.Info.Title) = MsgBoxResult.No Then Exit Try
                Loading_Inicia(False)
                ' The delete filter needs both keys. For example, branch 3 and code 15 give
                ' "(CD_FILIAL = 3 AND CD_RECEITA = 15)".
                Deleta_Dados("TBL_EMPRESAS_FILIAIS_RECEITAS_CREA", $"(CD_FILIAL = {Filial} AND CD_RECEITA = {lbl_Cod.Text})")
            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Try
                End If
            End If
            ' Novo(2) closes the recordset and blanks the form, so the deleted row is not kept as
            ' the edit target.
            Novo(2)
            If txt_Serie.Enabled Then txt_Serie.Focus()

            frm_Principal.st_Status.Text = "Pronto."

        Catch EX As Exception

            Trata_Erros(EX.Message & vbNewLine & _
                        "Natureza do Evento: " & _
                        System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Saves the form. A blank code means AddNew; otherwise the row Localizar left open is updated.
    ''' The record is then reloaded so the screen shows stored values and returns to view mode.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)

        Try

            ' Validation returns False when saving is disabled, when fields have errors or when a
            ' duplicate exists. In each case nothing is written.
            If Not ValidarGravacao() Then Exit Try

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            Loading_Inicia(False)
            With TbSubGrupo
                ' With no record loaded, the table is opened with a CD_RECEITA = 0 filter, giving
                ' AddNew an updatable, pessimistically locked recordset with the table's columns.
                If .State = ADODB.ObjectStateEnum.adStateClosed Then
                    Dim ssql As String = $"SELECT * FROM DBO.TBL_EMPRESAS_FILIAIS_RECEITAS_CREA WHERE (CD_RECEITA = 0)"
                    .Open(ssql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                    ssql = String.Empty
                End If

                ' Only inserts set the creating user. CD_USUARIOAT below is set on every save.
                If Not IsNumeric(lbl_Cod.Text) Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If

                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_FILIAL").Value = ed_Filial.Text
                .Fields("DS_SERIE").Value = txt_Serie.Text
                .Fields("NR_ULTIMA_RECEITA").Value = txt_NrUltima_Receita.Text
                ' An empty field is stored as DBNull. Casting the text to Object gives both
                ' branches of If one common type.
                .Fields("NR_ULTIMA_RECEITA_BLOCO").Value = If(String.IsNullOrEmpty(txtNrUtimaReceitaBloco.Text), DBNull.Value, CType(txtNrUtimaReceitaBloco.Text, Object))
                .Fields("NR_ART").Value = txt_NrART.Text
                ' Month/year is stored as the first day of that month: "03/2024" becomes
                ' "01/03/2024".
                .Fields("DT_ANO_MES_BLOCO").Value = If(String.IsNullOrEmpty(txtMesAnoBloco.Text), DBNull.Value, CType($"01/{txtMesAnoBloco.Text}", Object))
                ' A non-numeric responsible code is stored as null rather than raising a
                ' conversion error.
                .Fields("CD_RESPONSAVEL").Value = If(Not IsNumeric(txtResponsavelTecnico.Text), DBNull.Value, CType(txtResponsavelTecnico.Text, Object))
                ' Combo indexes are stored as values, and Localizar maps them back with
                ' Convert.ToInt32, so item order in each combo must match the stored codes.
                .Fields("X_INATIVA").Value = cmb_Desativada.SelectedIndex
                ' The update timestamp comes from the server through Busca_DataHora_Servidor
                ' rather than from the local clock.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                .Fields("X_AGRUPA_PRODUTOS_CULTURA").Value = cmb_Agrupa_Culturas_Receita.SelectedIndex
                .Fields("X_ARTTRT").Value = cmb_ArtTrt.SelectedIndex

                .Update()

            End With
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
            ' A new row gets its identity value only after Update. That value becomes the code
            ' Localizar uses to reload.
            If Not IsNumeric(lbl_Cod.Text) Then lbl_Cod.Text = Busca_Identity("TBL_EMPRESAS_FILIAIS_RECEITAS_CREA")
            Codigo_Pesquisado = lbl_Cod.Text
            ' Reloading reopens the recordset on this row and calls Controla_Botoes(4), which
            ' disables Save. Novo and the closing handler check for that.
            Localizar()


            frm_Principal.st_Status.Text = "Pronto."

        Catch EX As Exception

            ' State 1 is adStateOpen. Pending field changes are cancelled so the recordset is not
            ' left mid-edit when the user retries.
            If TbSubGrupo.State = 1 AndAlso Not TbSubGrupo.BOF AndAlso Not TbSubGrupo.EOF Then TbSubGrupo.CancelUpdate()
            Trata_Erros(EX.Message & vbNewLine &
                        "Natureza do Evento: " &
                        System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)


        End Try

    End Sub

    ''' <summary>
    ''' Runs before any write. Checks run in order: permission, required fields, then (for active
    ''' records only) branch, duplicates and month/year.
    ''' </summary>
    Private Function ValidarGravacao() As Boolean

        If btn_Salvar.Enabled = False Then Return False
        ' Queues a Tab so focus leaves the current field and its Validating handler can flag
        ' errors before the checks.
        SendKeys.Send("{TAB}")

        If Not ValidarDadosInformados() Then Return False
        ' Index 1 of cmb_Desativada marks the record inactive, and inactive records skip the
        ' duplicate and month/year checks.
        If cmb_Desativada.SelectedIndex = 1 Then Return True

        Dim Filial As Long
        If Not Long.TryParse(ed_Filial.Text, Filial) Then
            Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Return False
        End If

        If IsNumeric(txtResponsavelTecnico.Text) Then
            ' Only one active record may exist per responsible person and branch. The record being
            ' edited is excluded: editing code 15 adds " AND CD_RECEITA NOT IN(15)".
            If Busca_Count("TBL_EMPRESAS_FILIAIS_RECEITAS_CREA",
                           $"CD_RESPONSAVEL = {txtResponsavelTecnico.Text} AND CD_FILIAL = {Filial} AND X_INATIVA = 0 {If(IsNumeric(lbl_Cod.Text), $" AND CD_RECEITA NOT IN({lbl_Cod.Text})", "")}") > 0 Then
                MsgBox($"Já Existe Receita para o Responsável Técnico e Filial Atual", vbInformation, My.Application.Info.Title)
                Return False
            End If
        End If

        If IsNumeric(txtResponsavelTecnico.Text) Then
            ' Rejects another record with the same series, branch and ART number, with quotes
            ' doubled inside the SQL literals. This check runs only when the responsible code is
            ' numeric.
            If Busca_Count("TBL_EMPRESAS_FILIAIS_RECEITAS_CREA",
                           $"DS_SERIE = '{txt_Serie.Text.Replace("'", "''")}' AND CD_FILIAL = {Filial} AND NR_ART = '{txt_NrART.Text.Replace("'", "''")}' {If(IsNumeric(lbl_Cod.Text), $" AND CD_RECEITA NOT IN({lbl_Cod.Text})", "")}") > 0 Then
                MsgBox($"Já existe receita com os dados informados", vbInformation, My.Application.Info.Title)
                Return False
            End If
        End If

        ' Index 1 of cmb_ArtTrt is the TRT option, which requires a month/year (see
        ' AlterarLabelArtTrt).
        If cmb_ArtTrt.SelectedIndex = 1 AndAlso txtMesAnoBloco.Text = "" Then
            MsgBox($"Favor Informar Mês e Ano do Bloco", vbInformation, My.Application.Info.Title)
            Return False

        End If

        Return True

    End Function

    ''' <summary>
    ''' Flags empty series and responsible fields. Any error-provider message on the form then
    ''' blocks saving, including messages left by field Validating handlers, and focus moves to the
    ''' first faulty field.
    ''' </summary>
    Private Function ValidarDadosInformados() As Boolean

        frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
        Application.DoEvents()

        If Trim(txt_Serie.Text) = "" Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_Serie, "Nome do Sub-Grupo é Obrigatório.", ErrorIconAlignment.MiddleLeft)
        End If

        If txtResponsavelTecnico.Text = "" Then
            Provider_Erro(frm_Principal.ErrorProvider, txtResponsavelTecnico, "O código do reponsável é obrigatório", ErrorIconAlignment.MiddleLeft)
        End If

        If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
            MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
            Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Loads the record whose code is in the global Codigo_Pesquisado into the controls, then
    ''' switches to view mode.
    ''' </summary>
    Private Sub Localizar()

        Try
            ' Zero means no record was chosen, and the form is left untouched.
            If Codigo_Pesquisado = 0 Then Exit Try
            Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Loading_Inicia(False)
            With TbSubGrupo
                ' The recordset is closed first because Gravar and earlier loads may have left it
                ' open.
                If .State = 1 Then .Close()
                Dim Ssql As String = "SELECT * FROM SEL_EMPRESAS_FILIAIS_RECEITAS_CREA WHERE (CD_RECEITA = " & Codigo_Pesquisado & ")"
                .Open(Ssql, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

                ' Clears the shared code right after use so a later call cannot reload the same
                ' record by accident.
                Codigo_Pesquisado = 0
                Ssql = ""

                ' When no row matches, the form is left as it is and Controla_Botoes is not
                ' called.
                If .RecordCount <= 0 Then
                    Loading_Fim(False)
                    Exit Try
                End If

                ' Each field is copied only when it holds a usable value. Otherwise the control
                ' keeps whatever it already held.
                If IsNumeric(.Fields("CD_RECEITA").Value) = True Then lbl_Cod.Text = .Fields("CD_RECEITA").Value
                If IsNumeric(.Fields("CD_FILIAL").Value) = True Then ed_Filial.Text = .Fields("CD_FILIAL").Value
                If IsDBNull(.Fields("DS_SERIE").Value) = False Then txt_Serie.Text = .Fields("DS_SERIE").Value
                If IsNumeric(.Fields("NR_ULTIMA_RECEITA").Value) = True Then txt_NrUltima_Receita.Text = .Fields("NR_ULTIMA_RECEITA").Value
                If Not IsDBNull(.Fields("NR_ULTIMA_RECEITA_BLOCO").Value) Then txtNrUtimaReceitaBloco.Text = .Fields("NR_ULTIMA_RECEITA_BLOCO").Value
                If IsDBNull(.Fields("NR_ART").Value) = False Then txt_NrART.Text = .Fields("NR_ART").Value
                If Not IsDBNull(.Fields("DT_ANO_MES_BLOCO").Value) Then txtMesAnoBloco.Text = .Fields("DT_ANO_MES_BLOCO").Value
                If IsDate(.Fields("DT_CADASTRO").Value) = True Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) = True Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                If IsNumeric(.Fields("CD_RESPONSAVEL").Value) Then txtResponsavelTecnico.Text = .Fields("CD_RESPONSAVEL").Value
                If Not IsDBNull(.Fields("DS_RESPONSAVEL").Value) Then lblResponsavelTecnico.Text = .Fields("DS_RESPONSAVEL").Value
                ' Combo flags are converted without a null check. A null value throws, and the
                ' catch block reports it.
                cmb_Desativada.SelectedIndex = Convert.ToInt32(.Fields("X_INATIVA").Value)
                cmb_Agrupa_Culturas_Receita.SelectedIndex = Convert.ToInt32(.Fields("X_AGRUPA_PRODUTOS_CULTURA").Value)
                cmb_ArtTrt.SelectedIndex = Convert.ToInt32(.Fields("X_ARTTRT").Value)

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                If IsDBNull(.Fields("DS_LOGIN").Value) = False Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If IsDBNull(.Fields("DS_LOGINAT").Value) = False Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                If IsDBNull(.Fields("DS_FILIAL").Value) = False Then lbl_Filial.Text = .Fields("DS_FILIAL").Value

            End With

            ' Loading_Fim closes the loading indicator that Loading_Inicia opened before the
            ' query.
            Loading_Fim(False)
            ' View mode also trims txtMesAnoBloco to month/year and takes the change-tracking
            ' snapshot.
            Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."

        Catch EX As Exception

            Trata_Erros(EX.Message & vbNewLine & _
                        "Natureza do Evento: " & _
                        System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Starts a blank record. Comando 0 is a user request, checked against the button and offering
    ''' to save. Comando 2 follows a deletion and closes the recordset.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)

        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                ' The shortcut key is ignored when New is disabled, for example for read-only
                ' users.
                If btn_Novo.Enabled = False Then Exit Try
                ' A disabled edit button means a new or edited record is on screen, so the user is
                ' offered a save first.
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Gravar(0)
                        ' A successful save reloads the record and disables Save. If Save is still
                        ' enabled, the save failed and the current input is kept.
                        If btn_Salvar.Enabled Then Exit Try
                    End If
                End If
            End If

            ' Closing the recordset makes the next Gravar open a fresh one for AddNew instead of
            ' reusing the deleted row.
            If Comando = 2 Then
                With TbSubGrupo
                    If .State = 1 Then
                        .Close()
                    End If
                End With
            End If

            Type_Cast(Me)
            Controla_Botoes(1)
            frm_Principal.st_Status.Text = "Pronto."

        Catch EX As Exception

            Trata_Erros(EX.Message & vbNewLine & _
                        "Natureza do Evento: " & _
                        System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Closes both recordsets and releases them before handing the form to Libera_Form.
    ''' </summary>
    Private Sub frm_Filial_Receita_Crea_FormClosed(ByVal sender As Object,
                                                   ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try
            If TbSubGrupo.State = 1 Then TbSubGrupo.Close()
            TbSubGrupo = Nothing
            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Libera_Form(Me)

        Catch EX As Exception

            Trata_Erros(EX.Message & vbNewLine &
                        "Natureza do Evento: " &
                        System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Offers to save unsaved work on close. The form stays open while errors remain.
    ''' </summary>
    Private Sub frm_Filial_Receita_Crea_FormClosing(ByVal sender As Object,
                                                    ByVal e As System.Windows.Forms.FormClosingEventArgs) _
                                                    Handles Me.FormClosing

        Try

            ' Only users with alter permission can have unsaved changes, so other users close
            ' without prompts.
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    ' AbortRetryIgnore (2) plus OkCancel (1) adds up to 3, the YesNoCancel style.
                    ' DefaultButton3 makes Cancel the default answer.
                    Select Case MsgBox(Text & " não salvo." & vbCr & "Salvar Registro?",
                                       MsgBoxStyle.Question + MsgBoxStyle.AbortRetryIgnore +
                                       MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Try
                        Case MsgBoxResult.Yes
                            Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            ' On No while the MDI parent is closing, the form disposes itself.
                            If e.CloseReason = CloseReason.MdiFormClosing Then MyBase.Dispose()
                    End Select
                End If
                ' Error-provider messages, for example from a failed save after Yes, cancel the
                ' close so the user can correct them.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch EX As Exception

            Trata_Erros(EX.Message & vbNewLine &
                        "Natureza do Evento: " &
                        System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Central dispatch for all actions. Toolbar buttons send these same keys, so both paths share
    ''' the checks below. Each branch requires Shift not to be held.
    ''' </summary>
    Private Sub frm_Filial_Receita_Crea_KeyDown(ByVal sender As Object,
                                                ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try

            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Novo(0)
                If txt_Serie.Enabled Then txt_Serie.Focus()
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Gravar(0)
            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False

                ' Before searching, a record in edit mode can be saved if Verifica_Localizar
                ' returns True for its code. Declining clears the pending field errors.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then

                        If Verifica_Localizar(lbl_Cod.Text, "TBL_EMPRESAS_FILIAIS_RECEITAS_CREA", "CD_RECEITA", 0) = True Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If

                ' Pending errors stop the search so invalid input is not silently replaced.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then Exit Try

                ' frm_Nome tells the search form which screen called it.
                frm_Nome = Name
                Centra_Pesquisa(frm_PesqFilial_Receita_Crea, "frm_Filial_Receita_Crea", False, False)
                ' Localizar loads whatever code Codigo_Pesquisado holds after the search. Zero
                ' leaves the form unchanged.
                Localizar()

            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Relatorio()
            ElseIf e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Alterar()
            ElseIf e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Excluir()
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                If txt_Serie.Enabled Then txt_Serie.Focus()
                Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Informacao_Tabelas(Me, "TBL_EMPRESAS_FILIAIS_RECEITAS_CREA", "SEL_EMPRESAS_FILIAIS_RECEITAS_CREA")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Close()
            End If

        Catch EX As Exception

            Trata_Erros(EX.Message & vbNewLine &
                        "Natureza do Evento: " &
                        System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Enter_Tab receives every key press on the form.
    ''' </summary>
    Private Sub frm_Filial_Receita_Crea_KeyPress(ByVal sender As Object,
                                                 ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        Try
            Enter_Tab(Me, e)

        Catch EX As Exception

            Trata_Erros(EX.Message & vbNewLine &
                        "Natureza do Evento: " &
                        System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Order matters here. Permissions must be loaded before Novo(0), because Controla_Botoes reads
    ''' TbPermissoes, and the recordset needs its connection before Localizar or Gravar open it.
    ''' </summary>
    Private Sub frm_Filial_Receita_Crea_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Try
            Get_Permissao_Usuario(TbPermissoes, Me)
            Dicas_BarraMenu(Me, bar_Menu)
            Carrega_Imagens()
            Carrega_Configuracoes_Formulario(Me)
            Cria_TxtFoco(Me)

            With TbSubGrupo
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' Defaults the branch to the session's current branch.
            ed_Filial.Text = Codigo_Filial

            ' The form opens on a blank record. A record requested by another screen is loaded
            ' later in Shown.
            Novo(0)

        Catch EX As Exception

            Trata_Erros(EX.Message & vbNewLine &
                        "Natureza do Evento: " &
                        System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' ComFocus receives the field's hint text when it gains focus; SemFocus is its counterpart on
    ''' leaving.
    ''' </summary>
    Private Sub txt_Serie_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Serie.GotFocus
        ComFocus(Me, txt_Serie, "Série da Receita.", 0)
    End Sub

    Private Sub txt_Serie_KeyPress(ByVal sender As Object, e As KeyPressEventArgs) Handles txt_Serie.KeyPress
        ' Each typed character is replaced by what Letras returns for it.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    ''' <summary>
    ''' Sets or clears the required-field message for the series. ValidarDadosInformados later reads
    ''' that message.
    ''' </summary>
    Private Sub txt_Serie_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Serie.Validating

        Try

            ' Text equal to txt_DescCampo is skipped without setting or clearing any error.
            If txt_Serie.Text = txt_DescCampo Then Exit Try

            If Trim(txt_Serie.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Serie, "A Série é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_Serie, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch EX As Exception

            Trata_Erros(EX.Message & vbNewLine &
                        "Natureza do Evento: " &
                        System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Sends the New shortcut so the action runs through the KeyDown dispatch.
    ''' </summary>
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")

        Catch EX As Exception

            Trata_Erros(EX.Message & vbNewLine &
                        "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")

        Catch EX As Exception

            Trata_Erros(EX.Message & vbNewLine & _
                        "Natureza do Evento: " & _
                        System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")

        Catch EX As Exception

            Trata_Erros(EX.Message & vbNewLine & _
                        "Natureza do Evento: " & _
                        System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' frm_Chamou is set before the search key is sent, so the search form can tell which screen
    ''' called it.
    ''' </summary>
    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click

        Try
            frm_Chamou = Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")

        Catch EX As Exception

            Trata_Erros(EX.Message & vbNewLine & _
                        "Natureza do Evento: " & _
                        System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")

        Catch EX As Exception

            Trata_Erros(EX.Message & vbNewLine & _
                        "Natureza do Evento: " & _
                        System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")

        Catch EX As Exception

            Trata_Erros(EX.Message & vbNewLine & _
                        "Natureza do Evento: " & _
                        System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")

        Catch EX As Exception

            Trata_Erros(EX.Message & vbNewLine & _
                        "Natureza do Evento: " & _
                        System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")

        Catch EX As Exception

            Trata_Erros(EX.Message & vbNewLine & _
                        "Natureza do Evento: " & _
                        System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")

        Catch EX As Exception

            Trata_Erros(EX.Message & vbNewLine & _
                        "Natureza do Evento: " & _
                        System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click

        Try

            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch EX As Exception

            Trata_Erros(EX.Message & vbNewLine & _
                        "Natureza do Evento: " & _
                        System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' When another screen opened this form (frm_Nome "CHAMOU_CADASTRO") with a positive code in
    ''' Codigo_Pesquisado, that record is loaded once the form is visible.
    ''' </summary>
    Private Sub frm_Filial_Receita_Crea_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        Try

            Select Case frm_Nome

                Case "CHAMOU_CADASTRO"

                    If Codigo_Pesquisado > 0 Then
                        Localizar()
                    End If

            End Select

        Catch EX As Exception

            Trata_Erros(EX.Message & vbNewLine & _
                        "Natureza do Evento: " & _
                        System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Serie_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Serie.LostFocus

        Try

            SemFocus(Me, txt_Serie, 1)

        Catch EX As Exception

            Trata_Erros(EX.Message & vbNewLine & _
                        "Natureza do Evento: " & _
                        System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub

    Private Sub txt_NrART_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrART.GotFocus
        ComFocus(Me, txt_NrART, "Número da ART.", 1)
    End Sub

    Private Sub txt_NrART_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrART.LostFocus
        SemFocus(Me, txt_NrART, 1)
    End Sub

    Private Sub txt_NrART_KeyPress(ByVal sender As Object, e As KeyPressEventArgs) Handles txt_NrART.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub


    Private Sub txt_NrUltima_Receita_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrUltima_Receita.GotFocus

        Try

            ComFocus(Me, txt_NrUltima_Receita, "Número da Última Receita.", 0)

        Catch EX As Exception

            Trata_Erros(EX.Message & vbNewLine & _
                        "Natureza do Evento: " & _
                        System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub

    Private Sub txt_NrUltima_Receita_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrUltima_Receita.LostFocus

        Try
            SemFocus(Me, txt_NrUltima_Receita, 1)

        Catch EX As Exception

            Trata_Erros(EX.Message & vbNewLine & _
                        "Natureza do Evento: " & _
                        System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Shared numeric-only filter for the last-receita number and the responsible code. Each key is
    ''' replaced with the character for the code Numeros returns.
    ''' </summary>
    Private Sub txt_NrUltima_Receita_KeyPress(ByVal sender As Object, e As KeyPressEventArgs) Handles txt_NrUltima_Receita.KeyPress, txtResponsavelTecnico.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Filial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ed_Filial.GotFocus
        ComFocus(Me, ed_Filial, "Código da Filial.", 1)
    End Sub

    Private Sub txt_Filial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ed_Filial.LostFocus
        SemFocus(Me, ed_Filial, 1)
    End Sub

    Private Sub txt_Filial_KeyPress(ByVal sender As Object, e As KeyPressEventArgs) Handles ed_Filial.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' The search key in the branch field opens the same branch search as the button.
    ''' </summary>
    Private Sub txt_Filial_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ed_Filial.KeyDown

        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Filial_Click(sender, e)
            End If

        Catch EX As Exception

            Trata_Erros(EX.Message & vbNewLine &
                        "Natureza do Evento: " &
                        System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Checks the typed branch against TBL_EMPRESAS_FILIAIS for the current company and shows its
    ''' name. An empty or non-numeric code is flagged as required.
    ''' </summary>
    Private Sub txt_Filial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
        Handles ed_Filial.Validating

        Try
            If ed_Filial.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Código da Filial é Obrigatório.",
                              ErrorIconAlignment.MiddleLeft)
            Else
                If ed_Filial.Text <> txt_DescCampo Then
                    If IsNumeric(ed_Filial.Text) = True Then
                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                        Application.DoEvents()

                        Dim TbFilial As ADODB.Recordset = New RecordsetClass

                        With TbFilial
                            .ActiveConnection = CnBanco
                            .CursorLocation = CursorLocationEnum.adUseClient

                            Dim Ssql As String

                            Ssql = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & ed_Filial.Text &
                                   " AND CD_EMPRESA = " & Codigo_Empresa


                            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name,
                                            Name, 0, TbFilial, Ssql)
                            Ssql = ""

                            ' An unknown branch sets an error and cancels validation, so focus
                            ' stays in the field.
                            If .RecordCount = 0 Then
                                Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Nenhuma Filial com este Código",
                                              ErrorIconAlignment.MiddleLeft)
                                e.Cancel = True
                            Else
                                lbl_Filial.Text = .Fields("DS_FILIAL").Value
                                Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                            End If

                            ' The lookup uses its own short-lived recordset, closed here, so
                            ' TbSubGrupo is never disturbed.
                            .Close()
                            TbFilial = Nothing

                        End With

                    Else
                        lbl_Filial.Text = ""
                        Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Código da Filial é Obrigatório.",
                                      ErrorIconAlignment.MiddleLeft)
                    End If
                End If

            End If

        Catch EX As Exception

            Trata_Erros(EX.Message & vbNewLine &
                        "Natureza do Evento: " &
                        System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Opens the branch search with this form recorded as the caller in frm_Nome.
    ''' </summary>
    Private Sub btn_Filial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Filial.Click

        Try
            frm_Nome = Name
            Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)
        Catch EX As Exception

            Trata_Erros(EX.Message & vbNewLine &
                        "Natureza do Evento: " &
                        System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)

        End Try

    End Sub

    ''' <summary>
    ''' Change history exists only for saved records, so the button does nothing without a numeric
    ''' code.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click

        If IsNumeric(lbl_Cod.Text) = False Then Exit Sub
        frm_Nome = Name
        Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)

    End Sub

    ''' <summary>
    ''' Looks up the responsible person's name among entities with X_FUNCIONARIO = 1 and clears the
    ''' error. An empty code shows the required message and clears the name label.
    ''' </summary>
    Private Sub txtResponsavelTecnico_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtResponsavelTecnico.Validating
        If txtResponsavelTecnico.Text <> "" Then
            BuscaNomePesquisaSecundaria(txtResponsavelTecnico.Text, "TBL_ENTIDADES", lblResponsavelTecnico, txtResponsavelTecnico, "DS_ENTIDADE", "CD_ENTIDADE", "X_FUNCIONARIO = 1", True, False)
            Provider_Erro(frm_Principal.ErrorProvider, txtResponsavelTecnico, "", ErrorIconAlignment.MiddleLeft)
        Else
            Provider_Erro(frm_Principal.ErrorProvider, txtResponsavelTecnico, "O código do reponsável é obrigatório", ErrorIconAlignment.MiddleLeft)
            lblResponsavelTecnico.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' After the employee search, Tab moves focus on. The name is filled only when the search set
    ''' SelecionouRegistroPesquisa, and the flag is reset so the next search starts clean.
    ''' </summary>
    Private Sub btnResponsavelTecnico_Click(sender As Object, e As EventArgs) Handles btnResponsavelTecnico.Click
        frm_Nome = Name
        frm_PesqEntidades.Text = "Pesquisa Funcionários"
        Centra_Pesquisa(frm_PesqEntidades, "frm_Funcionario", False, False)
        SendKeys.Send("{TAB}")
        If SelecionouRegistroPesquisa Then
            SelecionouRegistroPesquisa = False
            BuscaNomePesquisaSecundaria(Codigo_Pesquisado, "TBL_ENTIDADES", lblResponsavelTecnico, txtResponsavelTecnico, "DS_ENTIDADE", "CD_ENTIDADE", "X_FUNCIONARIO = 1", True, False)
        End If
    End Sub

    ''' <summary>
    ''' Runs on both Validated and TextChanged, so the label and month/year field follow the combo
    ''' both while the user changes it and when Localizar sets it.
    ''' </summary>
    Private Sub cmb_ArtTrt_Validated(sender As Object, e As EventArgs) Handles cmb_ArtTrt.Validated, cmb_ArtTrt.TextChanged
        AlterarLabelArtTrt()
    End Sub

    ''' <summary>
    ''' Index 0 labels the number as ART; any other index labels it TRT. Only index 1 shows the
    ''' month/year field. Otherwise the field is hidden and emptied, so Gravar stores null for it.
    ''' </summary>
    Private Sub AlterarLabelArtTrt()
        LabelArtTrt.Text = If(cmb_ArtTrt.SelectedIndex = 0, "Número ART", "Número TRT")
        If cmb_ArtTrt.SelectedIndex = 1 Then
            lblMesAnoBloco.Visible = True
            lblMesAnoBloco.Text = "Mês/Ano Bloco"
            txtMesAnoBloco.Visible = True
            txtMesAnoBloco.Enabled = True
        Else
            lblMesAnoBloco.Visible = False
            txtMesAnoBloco.Visible = False
            txtMesAnoBloco.Enabled = False
            txtMesAnoBloco.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Normalises month/year input. "0324" becomes "03/2024", "032024" becomes "03/2024", and
    ''' "03/24" first loses its slash. Input shorter than two characters is cleared.
    ''' </summary>
    Private Sub txtMesAnoBloco_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtMesAnoBloco.Validating

        If txtMesAnoBloco.Text = "" OrElse txtMesAnoBloco.Text.Length < 2 Then
            txtMesAnoBloco.Text = ""
            Exit Sub
        End If

        txtMesAnoBloco.Text = txtMesAnoBloco.Text.Replace("/", "")

        ' Only months above 12 are rejected. The text keeps its slash-free form until corrected.
        If CDbl(txtMesAnoBloco.Text.Substring(0, 2)) > 12 Then
            Provider_Erro(frm_Principal.ErrorProvider, txtMesAnoBloco, "Mês inválido", ErrorIconAlignment.MiddleLeft)
            Exit Sub
        End If

        ' Four digits are read as MMYY with the century fixed at 20; six digits are read as
        ' MMYYYY. Any other length is flagged as an invalid format.
        If txtMesAnoBloco.Text.Length = 4 Then
            txtMesAnoBloco.Text = $"{txtMesAnoBloco.Text.Substring(0, 2)}/20{txtMesAnoBloco.Text.Substring(2, 2)}"
            Provider_Erro(frm_Principal.ErrorProvider, txtMesAnoBloco, "", ErrorIconAlignment.MiddleLeft)
        ElseIf txtMesAnoBloco.Text.Length = 6 Then
            txtMesAnoBloco.Text = $"{txtMesAnoBloco.Text.Substring(0, 2)}/{txtMesAnoBloco.Text.Substring(2, 4)}"
            Provider_Erro(frm_Principal.ErrorProvider, txtMesAnoBloco, "", ErrorIconAlignment.MiddleLeft)
        Else
            Provider_Erro(frm_Principal.ErrorProvider, txtMesAnoBloco, "Formato inválido", ErrorIconAlignment.MiddleLeft)
        End If

    End Sub

    ''' <summary>
    ''' Only characters allowed by Numeros reach the month/year field. The slash is added by the
    ''' Validating handler.
    ''' </summary>
    Private Sub txtMesAnoBloco_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtMesAnoBloco.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
End Class
