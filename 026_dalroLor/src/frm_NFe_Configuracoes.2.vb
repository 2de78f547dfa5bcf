' Saves, loads and resets the single NF-e configuration row for a branch, working through one
' ADODB recordset held in a field. Gravar validates the branch, refuses a second configuration for
' the same branch when inserting, then adds or edits the row. Localizar reopens the recordset on a
' view filtered by the searched code and fills the controls, leaving it positioned on that row for
' a later Gravar. Novo can save first and then resets the form. A numeric lbl_Cod marks an
' existing row being edited; anything else means a new insert.
Imports ADODB
Partial Public Class frm_NFe_Configuracoes
    Inherits Form

#Region "Declaração de Objetos"
#End Region

#Region "Declaração de Variáveis"
    ''' <summary>
    ''' Shared by all three methods (State 0 closed, 1 open). Gravar opens it only when closed, so
    ''' after Localizar its Update writes to the loaded row.
    ''' </summary>
    Private TbNFeConfiguracoes As Recordset
#End Region

#Region "Gravar Dados"
    ''' <summary>
    ''' Comando 0 also resets the buttons with Controla_Botoes(4) after a successful save; Novo
    ''' passes 0.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Try
            If Not btn_Salvar.Enabled Then Exit Sub

            ' Moves focus off the current control before any field is read.
            SendKeys.Send("{TAB}")
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' A non-numeric branch, empty included, only flags the field here. The
            ' Verifica_ErrorProvider check below is what stops the save.
            If Not IsNumeric(txt_Filial.Text) Then Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "O Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' The duplicate check runs only on insert. Any non-empty result means the branch
            ' already has a configuration. The branch text is already known to be numeric when it
            ' is concatenated.
            If Not IsNumeric(lbl_Cod.Text) Then
                If Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "CD_FILIAL", "TBL_NFE_CONFIGURACOES", "CD_FILIAL = " & txt_Filial.Text, "", "") <> "" Then
                    MsgBox("Já Existe uma Configuração para NF-e relacionada com a Filial Atual.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            Loading_Inicia(False)
            With TbNFeConfiguracoes
                If .State = 0 Then
                    Dim SQL As String
                    ' Filtering by code 0 gives the table's columns for AddNew without loading
                    ' existing rows.
                    SQL = "SELECT * FROM DBO.TBL_NFE_CONFIGURACOES WHERE (CD_CONFIGURACAO = 0)"
                    .Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
                    SQL = String.Empty
                End If

                ' When editing, no AddNew is done, so the fields below overwrite the current row
                ' of the open recordset.
                If Not IsNumeric(lbl_Cod.Text) Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_EMPRESA").Value = Codigo_Empresa
                .Fields("CD_FILIAL").Value = txt_Filial.Text
                ' The combo index is zero-based and the stored value one-based. Index 0 is stored
                ' as 1 and index 1 as 2, and Localizar subtracts 1 to read it back.
                .Fields("NR_AMBIENTE").Value = cmb_ImprimirBoleto.SelectedIndex + 1
                .Fields("X_RECEPCAO_NFE_EVENTOS").Value = cmb_Recepcao_Eventos.SelectedIndex
                .Fields("DS_VERSAO_SCHEMA").Value = cmb_Versao.Text
                .Fields("X_HABILITAR_NOTA_TECNICA").Value = cmbHabilitaNotaTecnica.SelectedIndex
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                .Update()
            End With

            ' The global flag is True only for index 1. Any other index, including -1, sets it
            ' False.
            If cmb_Recepcao_Eventos.SelectedIndex = 1 Then
                X_Recepcao_NFE_Eventos = True
            Else
                X_Recepcao_NFE_Eventos = False
            End If

            Atualiza_Versao_Schemas()

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            If Comando = 0 Then Controla_Botoes(4)

            ' Fetches the identity of the row just inserted, so the next Gravar edits it instead
            ' of adding another.
            If Not IsNumeric(lbl_Cod.Text) Then lbl_Cod.Text = Busca_Identity("DBO.TBL_NFE_CONFIGURACOES") 'Retorna o Último ID Gerado Pela Inclusão.

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' Discards the pending AddNew or edits so the recordset is not left mid-update.
            If TbNFeConfiguracoes.State = 1 Then TbNFeConfiguracoes.CancelUpdate()
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Localizar Registro"
    Private Sub Localizar()
        Try
            ' Zero means nothing was chosen to load.
            If Codigo_Pesquisado = 0 Then Exit Sub

            Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            Loading_Inicia(False)
            With TbNFeConfiguracoes
                ' Closes the recordset first, because Gravar may have left it open on the empty
                ' cursor.
                If .State = 1 Then .Close()
                Dim SQL As String = "SELECT * FROM DBO.SEL_NFE_CONFIGURACOES WHERE (CD_CONFIGURACAO = " & Codigo_Pesquisado & ")"
                .Open(SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
                ' Clears the code so each search loads only once.
                Codigo_Pesquisado = 0
                SQL = String.Empty
                If .RecordCount <= 0 Then
                    Loading_Fim(False)
                    Exit Sub
                End If

                If IsNumeric(.Fields("CD_CONFIGURACAO").Value) Then lbl_Cod.Text = .Fields("CD_CONFIGURACAO").Value
                If IsNumeric(.Fields("CD_FILIAL").Value) Then txt_Filial.Text = .Fields("CD_FILIAL").Value
                ' This is the inverse of Gravar's mapping: a stored 2 becomes index 1.
                cmb_ImprimirBoleto.SelectedIndex = Convert.ToInt32(.Fields("NR_AMBIENTE").Value) - 1
                cmb_Recepcao_Eventos.SelectedIndex = Convert.ToInt32(.Fields("X_RECEPCAO_NFE_EVENTOS").Value)
                cmb_Versao.Text = .Fields("DS_VERSAO_SCHEMA").Value
                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                cmbHabilitaNotaTecnica.SelectedIndex = Convert.ToInt32(.Fields("X_HABILITAR_NOTA_TECNICA").Value)

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()
                ' Login and branch names come only from the view. Null values leave the labels
                ' unchanged.
                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                If Not IsDBNull(.Fields("DS_FILIAL").Value) Then lbl_Filial.Text = .Fields("DS_FILIAL").Value
            End With

            If Me.ActiveControl IsNot Nothing Then txt_DescCampo = Me.ActiveControl.Text
            Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Novo Registro"
    ''' <summary>
    ''' Comando 0 checks btn_Novo and can offer to save first. Comando 2 also closes the recordset.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()
            If Comando = 0 Then
                If Not btn_Novo.Enabled Then Exit Sub
                ' The prompt appears only while btn_Editar is disabled. Answering Yes saves
                ' through Gravar(0) before the reset.
                If Not btn_Editar.Enabled AndAlso MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then Gravar(0)
            End If
            ' With the recordset closed, the next Gravar reopens the empty cursor instead of
            ' updating the previously loaded row.
            If Comando = 2 AndAlso TbNFeConfiguracoes.State = 1 Then TbNFeConfiguracoes.Close()
            Type_Cast(Me)
            Controla_Botoes(1)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

End Class
