' Maintains the current company's chart-of-accounts records in TBL_CONTABIL_PLANO_CONTAS through
' one Windows form backed by two ADO recordsets. TbPermissoes is filled at load and decides which
' buttons and field modes Controla_Botoes allows, while TbPlanoContas holds the account being
' shown or written. Most toolbar clicks send the matching shortcut key, so those actions run
' through the KeyDown handler and then Novo, Gravar, Localizar, Alterar, Excluir, Cancelar or
' Relatorio. Localizar fills the screen and calls Controla_Botoes(4), which snapshots the screen
' values for change tracking, while Novo and Cancelar return to the new-record state through
' Controla_Botoes(1). The enabled state of the Editar and Salvar buttons doubles as the form's
' mode flag: a disabled Editar means a record is being entered or edited.
Imports ADODB
Imports BibliotecaMivorio
Imports Mivorio.Empresarial
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Negocios
Imports Mivorio.Empresarial.Utilitarios
Imports nMivorio.TabOrder

''' <summary>
''' Besides its own fields, the form relies on shared values it does not declare, such as CnBanco,
''' Codigo_Empresa and Codigo_Usuario, and on the global Codigo_Pesquisado, which it both reads and
''' writes to hand an account code to Localizar.
''' </summary>
Public Class frm_Plano_Contas

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Recordset for the account on screen; Localizar leaves it open on the located row and Gravar
    ''' writes through it, so its open state and position carry meaning between calls until Novo(2)
    ''' or FormClosed closes it.
    ''' </summary>
    Dim TbPlanoContas As New Recordset
    ''' <summary>
    ''' Permission row for this form and user; its X_INCLUIR, X_ALTERAR and X_EXCLUIR fields are
    ''' read again by Controla_Botoes, KeyDown and FormClosing, so it has to stay open until the
    ''' form closes.
    ''' </summary>
    Dim TbPermissoes As New Recordset
    ''' <summary>
    ''' Snapshot of the screen values, rebuilt by Controla_Botoes(4) each time a record is
    ''' displayed.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    ''' <summary>
    ''' Baseline snapshot; a length of 1, as left by the ReDim to index 0, means there is nothing to
    ''' compare against yet.
    ''' </summary>
    Dim Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' Opens the permission row for this form name and the current user in TbPermissoes and appends
    ''' " - SOMENTE LEITURA" to the caption when inclusion, deletion and alteration are all False.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        '***************************************************************
        '*     P e r m i s s õ e s   d o   U s u á r i o               *
        '***************************************************************
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status bar repaint before the query holds the UI thread.
            Application.DoEvents()
            With TbPermissoes
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            ' The filter pairs the form's Name with the user code, and the field reads below use
            ' the first row returned; with an empty result the field read fails and the catch
            ' block reports it.
            Dim StrSql As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, TbPermissoes, StrSql)
            StrSql = String.Empty
            If TbPermissoes.Fields("X_INCLUIR").Value = False And
               TbPermissoes.Fields("X_EXCLUIR").Value = False And
               TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Text = Text & " - SOMENTE LEITURA"
            End If
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Function

    ''' <summary>
    ''' Borrows icons from the main form's shared image list by fixed index, so each index here must
    ''' match that list's order; the history button uses index 96.
    ''' </summary>
    Private Sub Carrega_Imagens()
        '***************************************************************
        '*          C A R R E G A  I M A G E N S                       *
        '***************************************************************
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
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    ''' <summary>
    ''' Sets fields and buttons for one of three modes: 1 for a new record, 3 for editing the
    ''' displayed record, 4 for viewing a record just loaded. Any other value only touches the
    ''' status bar. When the user lacks all three permissions the mode is ignored and the form stays
    ''' read-only with every editing button off.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        '***************************************************************************************************************
        '* C o n t r o l a   B o t o e s                                                                               *
        '*                                                                                                             *
        '*  01 = Novo ou Cancelar  - Localizar                                                                         *
        '*  03 = Localizar         - Editar                                                                            *
        '*  04 = Editar            - Excluir ou Salvar ou Localizar                                                    *
        '*                                                                                                             *
        '***************************************************************************************************************
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            'VERIFICA SE TEM PERMISSÃO
            If TbPermissoes.Fields("X_INCLUIR").Value = False And
               TbPermissoes.Fields("X_EXCLUIR").Value = False And
               TbPermissoes.Fields("X_ALTERAR").Value = False Then
                ' Mode 2 of Habilita_Campo is the one used in every branch where saving ends up
                ' disabled, mode 1 in every branch where it is enabled.
                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1
                        ' Without inclusion rights the new-record state still resets the screen
                        ' and enables Cancelar, but fields stay in mode 2 and Salvar stays off, so
                        ' nothing can be saved.
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        ' Shrinking both snapshots to one element makes the next
                        ' Controla_Botoes(4) skip Grava_Vetor_Dados_Tela, so the first record
                        ' loaded after a reset is never compared with values from an earlier
                        ' record.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        ' These indexes are what Gravar stores as X_ATIVO and X_CONTA_IMPOSTO, so
                        ' a new account defaults to 1 and 0 in those columns.
                        cmb_Ativa.SelectedIndex = 1
                        cbxImposto.SelectedIndex = 0

                        ' The code box is pre-filled with the value Busca_MaxItem returns for
                        ' CD_CONTA, scoped to the current company by the CD_EMPRESA condition.
                        txt_Codigo.Text = Busca_MaxItem("CD_CONTA", "TBL_CONTABIL_PLANO_CONTAS", "(CD_EMPRESA  = " & Codigo_Empresa & ")")

                        ' Clearing the shared ErrorProvider keeps error icons from the previous
                        ' record from blocking Gravar and FormClosing, which both test it through
                        ' Verifica_ErrorProvider.
                        Call frm_Principal.ErrorProvider.Clear()
                    Case 3
                        ' Without alteration rights this case changes nothing, so the form simply
                        ' stays in view mode.
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            ' Excluir is enabled only together with its own permission,
                            ' independent of the alteration right checked above.
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True
                        End If
                    Case 4
                        ' View mode: Novo and Editar follow the permissions, while Salvar, Excluir
                        ' and Cancelar are always off until Alterar switches to mode 3.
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

                        Call frm_Principal.ErrorProvider.Clear()

                        ' Captures the values just loaded by Localizar; this is the only place the
                        ' current snapshot is rebuilt.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        ' Trace: after Novo the baseline has length 1, so loading a record only
                        ' stores its snapshot; when the user edits and saves, Gravar calls
                        ' Localizar, this runs again, the baseline now holds the pre-edit values,
                        ' and both snapshots go to Grava_Vetor_Dados_Tela with the account code
                        ' (provided Carrega_Vetor_Dados_Tela returned more than one element).
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_CONTABIL_PLANO_CONTAS", txt_Codigo.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        ' The values now on screen become the baseline for the next display of a
                        ' record.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    ''' <summary>
    ''' Limits the report to the current company through the global Ds_Formula_Relatorio, then runs
    ''' it from the rel_Plano_Contas.lay layout; with Codigo_Empresa 3 the formula reads
    ''' {SEL_CONTABIL_PLANO_CONTAS.CD_EMPRESA} = 3.
    ''' </summary>
    Private Sub Relatorio()
        '***************************************************************************************************************
        '*   Executa Relatório de Contas Contábeis.                                                                    *
        '***************************************************************************************************************
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            ' The print settings form is shown first, before the report is started.
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            Ds_Formula_Relatorio = "{SEL_CONTABIL_PLANO_CONTAS.CD_EMPRESA} = " & Codigo_Empresa

            Call Centra_Relatorio("rel_Plano_Contas.lay", "RELAÇÃO DE CONTAS CONTÁBEIS CADASTRADAS.", "Relatório de Contas Contábeis Cadastradas")
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    ''' <summary>
    ''' Switches the displayed record to edit mode; reachable by key or button, but gated on the
    ''' Editar button so a read-only user or an edit already in progress does nothing.
    ''' </summary>
    Private Sub Alterar()
        '***************************************************************************************************************
        '*  A l t e r a r                                                                                              *
        '***************************************************************************************************************
        Try
            If btn_Editar.Enabled = False Then Exit Sub
            Call Controla_Botoes(3)
            ' Focus goes to the code box only when mode 3 left it enabled, since focusing a
            ' disabled control has no effect.
            If txt_Codigo.Enabled = True Then txt_Codigo.Focus()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    ''' <summary>
    ''' Discards unsaved changes: a numeric code is reloaded from the database through Localizar,
    ''' anything else resets the form to a blank new record.
    ''' </summary>
    Private Sub Cancelar()
        '***************************************************************************************************************
        '*   C a n c e l a r                                                                                           *
        '***************************************************************************************************************
        Try
            ' If the numeric code has no row yet, Localizar replaces it with the Busca_MaxItem
            ' value and returns without changing the mode, so the typed values stay on screen.
            If IsNumeric(txt_Codigo.Text) Then
                Codigo_Pesquisado = txt_Codigo.Text
                Call Localizar()
            Else
                ' Type_Cast(Me) runs before Controla_Botoes(1), the same order Novo uses.
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the displayed account, or abandons a new entry whose code is not numeric, then
    ''' returns the form to the new-record state through Novo(2).
    ''' </summary>
    Private Sub Excluir()
        '***************************************************************************************************************
        '*     E x c l u i r                                                                                           *
        '***************************************************************************************************************
        Try
            ' The button state is the gate, so the shortcut key cannot delete while the current
            ' mode has Excluir disabled.
            If btn_Excluir.Enabled = False Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()
            If IsNumeric(txt_Codigo.Text) = True Then
                ' DefaultButton2 makes No the default answer, so pressing Enter on the prompt does
                ' not delete.
                If MsgBox("Confirma Exclusão da Conta : " & txt_Descricao.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If
                Call Loading_Inicia(0)
                ' The delete condition includes CD_EMPRESA because account codes are numbered per
                ' company throughout this form; the code alone could match another company's
                ' account.
                Call Deleta_Dados("TBL_CONTABIL_PLANO_CONTAS", "(CD_CONTA = " & txt_Codigo.Text & ") AND (CD_EMPRESA = " & Codigo_Empresa & ")")
            Else
                ' Without a numeric code nothing exists in the table, so this prompt only confirms
                ' abandoning the entry.
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If
            ' Mode 2 skips Novo's button check and save prompt and closes TbPlanoContas, so the
            ' next Gravar reopens the empty shell instead of writing through the recordset of the
            ' deleted row.
            Call Novo(2)
            If txt_Codigo.Enabled = True Then txt_Codigo.Focus()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    ''' <summary>
    ''' Validates the required fields, then inserts or updates the account through TbPlanoContas and
    ''' reloads it with Localizar, which puts the form back in view mode. Callers such as Novo
    ''' detect the outcome from btn_Salvar: it stays enabled when validation stops the save, and
    ''' Localizar's Controla_Botoes(4) disables it after a successful one.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        '*****************************************************************************************************************
        '*   G r a v a r   D a d o s                                                                                     *
        '*****************************************************************************************************************
        Try
            If btn_Salvar.Enabled = False Then Exit Sub
            ' Queues a Tab keystroke for the active window, moving focus off the field being typed
            ' in.
            SendKeys.Send("{TAB}")
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()
            ' A blank or non-numeric code is replaced here, so a new record always reaches the
            ' table with a numeric CD_CONTA.
            If IsNumeric(txt_Codigo.Text) = False Then
                txt_Codigo.Text = Busca_MaxItem("CD_CONTA", "TBL_CONTABIL_PLANO_CONTAS", "(CD_EMPRESA  = " & Codigo_Empresa & ")")
            End If
            ' Each check only raises an icon on the shared ErrorProvider and none returns early,
            ' so every missing field is marked at once before the single test below.
            If Trim(txt_Descricao.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Descricao, "Nome da Conta é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            If Trim(txt_Classificacao.Text) = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Classificacao, "Classificação é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
            ' A CPF/CNPJ needs an attribute: typing a number while cmb_Atributo is on index 0, the
            ' empty choice, marks the CPF/CNPJ box.
            If (Trim(txt_CNPJCPF.Text) <> "") And (cmb_Atributo.SelectedIndex = 0) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_CNPJCPF, "Atributo deve ser Informado [1-Cliente ou 2-Fornecedor].", ErrorIconAlignment.MiddleLeft)
            End If

            ' Verifica_ErrorProvider also sees icons left by the Validating handlers, so an error
            ' raised earlier in any field blocks the save too.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If
            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            Call Loading_Inicia(0)
            With TbPlanoContas
                ' State 0 is a closed recordset, as after Novo(2) or on the first save; the filter
                ' on code 0 opens a dynamic, pessimistically locked recordset to receive AddNew.
                ' When Localizar left it open (state 1) it stays on the located row.
                If .State = 0 Then
                    .Open("SELECT TBL_CONTABIL_PLANO_CONTAS.* FROM DBO.TBL_CONTABIL_PLANO_CONTAS WHERE (CD_CONTA = 0)",, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                End If

                ' This decides insert versus update: for an existing code no AddNew is done, and
                ' the writes below land on the row TbPlanoContas currently points at, which
                ' Localizar positioned on this account. The record must therefore have been loaded
                ' through Localizar before it is edited and saved.
                If Verifica_Existe(txt_Codigo.Text, "TBL_CONTABIL_PLANO_CONTAS", "CD_CONTA", Codigo_Empresa) = False Then
                    .AddNew()
                    ' The creating user is set only on insert, while CD_USUARIOAT below is
                    ' overwritten on every save.
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If

                .Fields("CD_USUARIOAT").Value = Codigo_Usuario

                .Fields("CD_CONTA").Value = txt_Codigo.Text
                .Fields("CD_EMPRESA").Value = Codigo_Empresa
                .Fields("DS_CONTA").Value = txt_Descricao.Text
                .Fields("DS_CLASSIFICACAO").Value = txt_Classificacao.Text
                .Fields("DS_ABREVIACAO").Value = txt_Abreviacao.Text
                .Fields("NR_CPFCNPJ").Value = txt_CNPJCPF.Text
                ' The level is stored as the combo's text, and Localizar reads it back as index
                ' NR_NIVEL - 1, so the item at index n-1 must show level n for the round trip to
                ' hold.
                .Fields("NR_NIVEL").Value = cmb_Nivel.Text
                .Fields("NR_NATUREZA").Value = cmb_NaturezaSaldo.Text
                ' These three columns hold combo indexes directly, and Localizar sets
                ' SelectedIndex from them, so reordering those combos' items changes what stored
                ' values mean.
                .Fields("X_TIPO").Value = cmb_Tipo.SelectedIndex
                .Fields("X_ATIVO").Value = cmb_Ativa.SelectedIndex
                .Fields("X_CONTA_IMPOSTO").Value = cbxImposto.SelectedIndex
                ' Only the first character of the chosen item is stored; an item whose text starts
                ' with "2" stores "2". Index 0, the empty choice, stores NULL, and Localizar maps
                ' 1 or 2 back to the same index.
                If cmb_Atributo.SelectedIndex <> 0 Then
                    .Fields("X_ATRIBUTO").Value = Mid(cmb_Atributo.Text, 1, 1)
                Else
                    .Fields("X_ATRIBUTO").Value = DBNull.Value
                End If
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                ' Optional codes: text that is not numeric, including an empty box, becomes NULL,
                ' so "12" stores 12 while "" or "12a" stores NULL.
                .Fields("CD_CONTA_VINCULADA").Value = IIf(IsNumeric(txt_ContaVinculada.Text), txt_ContaVinculada.Text, DBNull.Value)
                .Fields("NR_CONTA_VINCULADA_AGCO").Value = IIf(IsNumeric(txtContaVinculadaAgco.Text), txtContaVinculadaAgco.Text, DBNull.Value)
                .Fields("NR_DEPARTAMENTO_AGCO").Value = IIf(IsNumeric(txtDepartamentoAgco.Text), txtDepartamentoAgco.Text, DBNull.Value)
                .Update()
            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' Reloading through Localizar refreshes the screen from the view, including the login
            ' names, and runs Controla_Botoes(4), which records the change snapshots and switches
            ' to view mode.
            Codigo_Pesquisado = txt_Codigo.Text

            Call Localizar()

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As System.Exception
            ' State 1 is an open recordset; the pending edit is cancelled only when there is a
            ' current row, since CancelUpdate needs one.
            If TbPlanoContas.State = 1 AndAlso Not TbPlanoContas.BOF AndAlso Not TbPlanoContas.EOF Then TbPlanoContas.CancelUpdate()
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the account whose code is in the global Codigo_Pesquisado, for the current company,
    ''' from the SEL_CONTABIL_PLANO_CONTAS view into TbPlanoContas and the screen, then switches to
    ''' view mode. The recordset stays open on that row afterwards, which Gravar relies on for
    ''' updates.
    ''' </summary>
    Private Sub Localizar()
        '*****************************************************************************************************************
        '*    L o c a l i z a r                                                                                          *
        '*****************************************************************************************************************
        Try
            ' Zero means no account was requested, so the screen and mode stay as they are.
            If Codigo_Pesquisado = 0 Then Exit Sub
            Call Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()
            Call Loading_Inicia(0)
            With TbPlanoContas
                ' The recordset is closed and reopened on every call, so each lookup replaces
                ' whatever row Gravar would otherwise update.
                If .State = 1 Then .Close()
                .Open("SELECT SEL_CONTABIL_PLANO_CONTAS.* FROM DBO.SEL_CONTABIL_PLANO_CONTAS WHERE (CD_CONTA = " & Codigo_Pesquisado & ") AND (CD_EMPRESA = " & Codigo_Empresa & ")",, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                ' The request is consumed right after the query, so a later call from Shown, the
                ' search key or Cancelar loads nothing unless a new code has been set.
                Codigo_Pesquisado = 0
                ' Code not found, e.g. 999 typed for a company whose accounts stop below it: the
                ' code box gets the Busca_MaxItem value, the other fields keep their text and the
                ' mode is not changed.
                If .RecordCount <= 0 Then
                    txt_Codigo.Text = Busca_MaxItem("CD_CONTA", "TBL_CONTABIL_PLANO_CONTAS", "(CD_EMPRESA  = " & Codigo_Empresa & ")")
                    Call Loading_Fim(0)
                    Exit Sub
                End If
                ' Text fields are set only for non-null columns, so a NULL leaves that control as
                ' Type_Cast left it.
                If IsNumeric(.Fields("CD_CONTA").Value) = True Then txt_Codigo.Text = .Fields("CD_CONTA").Value
                If IsDBNull(.Fields("DS_CONTA").Value) = False Then txt_Descricao.Text = .Fields("DS_CONTA").Value
                If IsDBNull(.Fields("DS_CLASSIFICACAO").Value) = False Then txt_Classificacao.Text = .Fields("DS_CLASSIFICACAO").Value
                If IsDBNull(.Fields("DS_ABREVIACAO").Value) = False Then txt_Abreviacao.Text = .Fields("DS_ABREVIACAO").Value
                If IsDBNull(.Fields("NR_CPFCNPJ").Value) = False Then txt_CNPJCPF.Text = .Fields("NR_CPFCNPJ").Value
                If IsDBNull(.Fields("NR_CONTA_VINCULADA_AGCO").Value) = False Then txtContaVinculadaAgco.Text = .Fields("NR_CONTA_VINCULADA_AGCO").Value
                If IsDBNull(.Fields("NR_DEPARTAMENTO_AGCO").Value) = False Then txtDepartamentoAgco.Text = .Fields("NR_DEPARTAMENTO_AGCO").Value
                ' A NULL attribute is not numeric and leaves the combo untouched; a numeric value
                ' other than 1 or 2 falls back to index 0, the empty choice.
                If IsNumeric(.Fields("X_ATRIBUTO").Value) = True Then
                    If .Fields("X_ATRIBUTO").Value = 1 Or .Fields("X_ATRIBUTO").Value = 2 Then
                        cmb_Atributo.SelectedIndex = .Fields("X_ATRIBUTO").Value
                    Else
                        cmb_Atributo.SelectedIndex = 0
                    End If
                End If
                cmb_Tipo.SelectedIndex = Convert.ToInt32(.Fields("X_TIPO").Value)
                cmb_Ativa.SelectedIndex = Convert.ToInt32(.Fields("X_ATIVO").Value)
                cbxImposto.SelectedIndex = Convert.ToInt32(.Fields("X_CONTA_IMPOSTO").Value)
                cmb_NaturezaSaldo.Text = .Fields("NR_NATUREZA").Value
                ' Level 3 selects index 2; this inverts the way Gravar stores the level's text.
                cmb_Nivel.SelectedIndex = .Fields("NR_NIVEL").Value - 1
                txt_ContaVinculada.Text = IIf(IsDBNull(.Fields("CD_CONTA_VINCULADA").Value) = False, .Fields("CD_CONTA_VINCULADA").Value, String.Empty)
                If IsDate(.Fields("DT_CADASTRO").Value) = True Then
                    lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                End If
                If IsDate(.Fields("DT_ATUALIZACAO").Value) = True Then
                    lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                End If

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                ' DS_LOGIN and DS_LOGINAT are read from the view, which is why lookups use
                ' SEL_CONTABIL_PLANO_CONTAS while Gravar writes to the table.
                If IsDBNull(.Fields("DS_LOGIN").Value) = False Then
                    lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                End If
                If IsDBNull(.Fields("DS_LOGINAT").Value) = False Then
                    lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                End If
            End With

            ' The Validating handlers compare against txt_DescCampo; refreshing it with the
            ' focused control's new text keeps the value just loaded from counting as an edit.
            If Me.ActiveControl IsNot Nothing Then txt_DescCampo = Me.ActiveControl.Text

            ' Must come after every field is filled, because mode 4 takes the change-tracking
            ' snapshot from the screen.
            Call Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    ''' <summary>
    ''' Resets the form to a blank new record. Comando 0 is a user request and honours the Novo
    ''' button and the unsaved-edit prompt; Comando 2, used after a delete, skips both and closes
    ''' TbPlanoContas.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        '***************************************************************************************************************
        '*    N o v o                                                                                                  *
        '***************************************************************************************************************
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()
            If Comando = 0 Then
                If btn_Novo.Enabled = False Then
                    Exit Sub
                End If
                ' A disabled Editar means an entry or edit is in progress, so the user is asked
                ' whether to save first.
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                        ' If Gravar stopped on validation, Salvar is still enabled, so the reset
                        ' is abandoned and the user stays on the fields with errors.
                        If btn_Salvar.Enabled = True Then Exit Sub
                    End If
                End If
            End If
            ' Closing here makes the next Gravar reopen the empty shell recordset rather than
            ' write through a recordset still open on an old row.
            If Comando = 2 Then
                With TbPlanoContas
                    If .State = 1 Then .Close()
                End With
            End If
            Call Type_Cast(Me)
            Call Controla_Botoes(1)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    ''' <summary>
    ''' Closes and releases both recordsets and hands the form to Libera_Form; this runs after
    ''' FormClosing has allowed the close.
    ''' </summary>
    Private Sub frm_Plano_Contas_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        '*************************************************************************************************************************
        '* F o r m C l o s e d                                                                                                   *
        '*************************************************************************************************************************
        Try
            With TbPlanoContas
                If .State = 1 Then .Close()
            End With
            ' The fields are Nothing from here on, so no handler may touch them after the form has
            ' closed.
            TbPlanoContas = Nothing

            With TbPermissoes
                If .State = 1 Then .Close()
            End With
            TbPermissoes = Nothing

            Call Libera_Form(Me)
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    ''' <summary>
    ''' Dispatches the configured shortcut keys (Cd_Novo, Cd_Salvar and the others) to the form's
    ''' actions; the toolbar buttons reach here by sending the same keys. Each branch exits after
    ''' running, so one key press triggers one action, and each requires Shift not held, since
    ''' e.Shift = 0 compares the Boolean with False.
    ''' </summary>
    Private Sub frm_Plano_Contas_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        '*************************************************************************************************************************
        '* T e c l a s   d e   A t a l h o s                                                                                     *
        '*************************************************************************************************************************
        Try
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Call Novo(0)
                If txt_Codigo.Enabled = True Then txt_Codigo.Focus()
                Exit Sub
            End If
            If e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Call Gravar(0)
                Exit Sub
            End If
            ' Search flow: offer to save a pending entry, refuse to continue while error icons
            ' remain, then open the search form and load whatever code Localizar finds in
            ' Codigo_Pesquisado.
            If e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False
                ' The save prompt appears only for users with alteration rights while an entry is
                ' in progress (Editar disabled) and Verifica_Localizar accepts the code; answering
                ' No clears the error icons so the check below lets the search proceed.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If Verifica_Localizar(txt_Codigo.Text, "TBL_CONTABIL_PLANO_CONTAS", "CD_CONTA", 0) = True Then
                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Call Gravar(0)
                            Else
                                Call frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If
                ' A failed save or an earlier Validating error leaves icons set, which stops the
                ' search here and keeps the unsaved data on screen.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then Exit Sub
                ' frm_Nome tells the search form which form called it; Localizar does nothing if
                ' Codigo_Pesquisado is still zero when it returns.
                frm_Nome = Name
                Call Centra_Pesquisa(frm_PesqContabil_Plano_Contas, Name, False)
                Call Localizar()
                Exit Sub
            End If
            If e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Call Relatorio()
                Exit Sub
            End If
            If e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Call Alterar()
                Exit Sub
            End If
            If e.KeyCode = Cd_Excluir And e.Shift = 0 Then
                e.Handled = False
                Call Excluir()
                Exit Sub
            End If
            If e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                ' Focus moves to the code box before Cancelar so the field currently being typed
                ' in loses focus first.
                If txt_Codigo.Enabled = True Then txt_Codigo.Focus()
                Call Cancelar()
                Exit Sub
            End If
            If e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                ' Passes both the table and the view this form uses, for the information display.
                Call Informacao_Tabelas(Me, "TBL_CONTABIL_PLANO_CONTAS", "SEL_CONTABIL_PLANO_CONTAS")
                Exit Sub
            End If
            If e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                ' Closing goes through FormClosing, which may still ask to save or cancel the
                ' close.
                Me.Close()
            End If
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    ''' <summary>
    ''' Enter_Tab receives every key typed anywhere on the form.
    ''' </summary>
    Private Sub frm_Plano_Contas_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        '*************************************************************************************************************************
        '* E n t e r   p o r   T A B                                                                                             *
        '*************************************************************************************************************************
        Try
            Call Enter_Tab(Me, e)
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    ''' <summary>
    ''' ComFocus and SemFocus are paired on each edit box; ComFocus receives the hint text shown for
    ''' the field.
    ''' </summary>
    Private Sub txt_Descricao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Descricao.GotFocus
        '*****************************************************************************************************************
        '*   G o t   F o c u s                                                                                           *
        '*****************************************************************************************************************
        Try
            Call ComFocus(Me, txt_Descricao, "Nome da Conta.")
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    Private Sub txt_Descricao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Descricao.KeyPress
        '*****************************************************************************************************************
        '*   K e y   P r e s s                                                                                           *
        '*****************************************************************************************************************
        e.KeyChar = Letras(e.KeyChar)
    End Sub

    Private Sub txt_Descricao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Descricao.LostFocus
        '*****************************************************************************************************************
        '*   L o s t   F o c u s                                                                                         *
        '*****************************************************************************************************************
        Try
            Call SemFocus(Me, txt_Descricao)
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    ''' <summary>
    ''' Checks the name only when its text differs from txt_DescCampo: blank raises the
    ''' required-field icon, anything else clears it by passing an empty message. e.Cancel is never
    ''' set, so focus can leave, and the icon only blocks saving or closing through
    ''' Verifica_ErrorProvider.
    ''' </summary>
    Private Sub txt_Descricao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Descricao.Validating
        '*****************************************************************************************************************
        '*   V a l i d a t i n g   -   C o n s i s t ê n c i a                                                         *
        '*****************************************************************************************************************
        Try
            If txt_Descricao.Text <> txt_DescCampo Then
                If Trim(txt_Descricao.Text) = "" Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Descricao, "Nome da Conta é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Else
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Descricao, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the key named by Busca_Descricao_Tecla for Cd_Novo, wrapped in braces, so a click runs
    ''' exactly the KeyDown path with its guards and prompts; the other toolbar buttons below follow
    ''' the same pattern.
    ''' </summary>
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        '*******************************************************************************************************************
        '*    B o t ã o   N o v o                                                                                          *
        '*******************************************************************************************************************
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        '*******************************************************************************************************************
        '*   B o t a o   E d i t a r                                                                                       *
        '*******************************************************************************************************************
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        '*********************************************************************************************************************
        '*   B o t a o   E x c l u i r                                                                                       *
        '*********************************************************************************************************************
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    ''' <summary>
    ''' frm_Chamou is set before the key is sent, so it already holds this form's name when the
    ''' search starts.
    ''' </summary>
    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        '**************************************************************************************************************************
        '   B o t ã o   P e s q u i s a r                                                                                         *
        '**************************************************************************************************************************
        Try
            frm_Chamou = Name
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        '****************************************************************************************************************************
        '    B o t a o   I m p r i m i r                                                                                           *
        '****************************************************************************************************************************
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        '********************************************************************************************************************************
        '*   B o t ã o   S a l v a r                                                                                                    *
        '********************************************************************************************************************************
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        '*********************************************************************************************************************************
        '*   B o t ã o   C a n c e l a r                                                                                                 *
        '*********************************************************************************************************************************
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the Cd_Ajuda key the same way as the other buttons.
    ''' </summary>
    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        '*******************************************************************************************************************************
        '*   B o t ã o   A j u d a                                                                                                     *
        '*                                                                                                                             *
        '*******************************************************************************************************************************
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        '******************************************************************************************************************************
        '*   B o t ã o   I n f o r m a ç ã o                                                                                          *
        '******************************************************************************************************************************
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        '*****************************************************************************************************************************
        '*   B o t ã o   S a i r                                                                                                     *
        '*****************************************************************************************************************************
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    ''' <summary>
    ''' Focus hint for the classification field.
    ''' </summary>
    Private Sub txt_Classificacao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Classificacao.GotFocus
        Call ComFocus(Me, txt_Classificacao, "Classificação da Conta.")
    End Sub

    Private Sub txt_Classificacao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Classificacao.LostFocus
        Call SemFocus(Me, txt_Classificacao)
    End Sub

    ''' <summary>
    ''' Characters typed in the classification pass through Letras, as in the name box.
    ''' </summary>
    Private Sub txt_Classificacao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Classificacao.KeyPress
        e.KeyChar = Letras(e.KeyChar)
    End Sub

    ''' <summary>
    ''' Attached to the classification box's Validating event: when the text changed from
    ''' txt_DescCampo, a blank classification raises an icon and any other value clears it,
    ''' mirroring the check Gravar repeats.
    ''' </summary>
    Private Sub txt_Abreviacao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Classificacao.Validating
        '*****************************************************************************************************************
        '*   V a l i d a t i n g   -   C o n s i s t ê n c i a                                                         *
        '*****************************************************************************************************************
        Try
            If txt_Classificacao.Text <> txt_DescCampo Then
                If Trim(txt_Classificacao.Text) = "" Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Classificacao, "Descrição da Abreviação é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Else
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Classificacao, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    ''' <summary>
    ''' When another part of the program opened this form with frm_Nome set to "CHAMOU_CADASTRO" and
    ''' a positive Codigo_Pesquisado, that account is loaded as soon as the form appears.
    ''' </summary>
    Private Sub frm_Plano_Contas_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        '*****************************************************************************************************************************
        '   S h o w n                                                                                                                 *
        '*****************************************************************************************************************************
        Try
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then Call Localizar()
            End Select
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    ''' <summary>
    ''' Prepares the form in a fixed order: tab order, permissions, menu tips, icons, saved
    ''' settings, focus helpers, recordset connection, then a new-record start. Permissions come
    ''' first because Novo(0) ends in Controla_Botoes, which reads TbPermissoes.
    ''' </summary>
    Private Sub frm_Plano_Contas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        '*******************************************************************************************************************
        '*   L o a d  -  C a r r e g a   F o r m                                                                         *
        '*******************************************************************************************************************
        Dim oTab As New TabOrderManager(Me)

        Try
            ' AcrossFirst is the TabOrderManager scheme applied to this form's controls.
            oTab.SetTabOrder(TabOrderManager.TabScheme.AcrossFirst)

            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)

            With TbPlanoContas
                ' A client-side cursor is set before any Open; Localizar depends on RecordCount,
                ' which ADO reports reliably with a client cursor.
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' Comando 0 still checks the Novo and Editar button states, so the starting state
            ' depends on how the designer left those buttons.
            Call Novo(0)
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    ''' <summary>
    ''' Asks to save an entry in progress before closing, for users with alteration rights, and
    ''' cancels the close while any error icon remains.
    ''' </summary>
    Private Sub frm_Plano_Contas_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        '*****************************************************************************************************************
        '*   F o r m C l o s i n g                                                                                       *
        '*****************************************************************************************************************
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    ' The style values add up: AbortRetryIgnore (2) plus OkCancel (1) gives 3, the
                    ' Yes/No/Cancel button set, and DefaultButton3 makes Cancel the default.
                    Select Case MsgBox(Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.OkCancel + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Call Gravar(0)
                        Case MsgBoxResult.No
                            Call frm_Principal.ErrorProvider.Clear()
                            ' When the MDI parent is closing, the form is disposed directly after
                            ' the user declines to save.
                            If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()
                    End Select
                End If
                ' Runs for every answer but Cancel: a save that failed validation leaves icons,
                ' and the close is then cancelled, while answering No cleared them and lets it
                ' proceed.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    ''' <summary>
    ''' Proposes the next account code when the code box is not numeric: the highest CD_CONTA of the
    ''' current company plus one, where ISNULL turns an empty company into 0, so the first account
    ''' gets 1 and a company whose top code is 57 gets 58.
    ''' </summary>
    Private Sub Busca_Codigo_Conta()
        '********************************************************************************************************************
        '*   B u s c a   c o d i g o   c o n t a                                                                            *
        '********************************************************************************************************************
        Try
            If IsNumeric(txt_Codigo.Text) = False Then
                Dim TbBusca As New ADODB.Recordset
                With TbBusca
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    frm_Principal.st_Status.Text = "Aguarde... Buscando Código da Conta"
                    Application.DoEvents()
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, TbBusca, "SELECT ISNULL(MAX(Cd_Conta), 0) AS CD_CONTA FROM DBO.TBL_CONTABIL_PLANO_CONTAS " & _
                                         "WHERE (CD_EMPRESA  = " & Codigo_Empresa & ")")
                    txt_Codigo.Text = .Fields("CD_CONTA").Value + 1
                    .Close()
                End With
            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    Private Sub txt_Codigo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.GotFocus
        '*****************************************************************************************************************
        '*   G o t   F o c u s                                                                                           *
        '*****************************************************************************************************************
        Call ComFocus(Me, txt_Codigo, "Código da Conta.")
    End Sub

    ''' <summary>
    ''' The typed key is passed to Numeros as its character code and the returned code is turned
    ''' back into the key, so Numeros decides what the code box accepts.
    ''' </summary>
    Private Sub txt_Codigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Codigo.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Codigo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.LostFocus
        '*****************************************************************************************************************
        '*   L o s t   F o c u s                                                                                         *
        '*****************************************************************************************************************
        Call SemFocus(Me, txt_Codigo)
    End Sub

    ''' <summary>
    ''' When the code was changed to a number that already exists for the current company, the form
    ''' loads that account at once; an unknown number is kept as typed so it can become the code of
    ''' a new record.
    ''' </summary>
    Private Sub txt_Codigo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating
        '*****************************************************************************************************************
        '*   V a l i d a t i n g   -   C o n s i s t ê n c i a                                                         *
        '*****************************************************************************************************************
        Try
            If txt_Codigo.Text <> txt_DescCampo Then
                If IsNumeric(txt_Codigo.Text) = True Then
                    Dim TbBusca As New ADODB.Recordset
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                    Application.DoEvents()
                    With TbBusca
                        .ActiveConnection = CnBanco
                        .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                        Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, TbBusca, "SELECT CD_CONTA FROM DBO.TBL_CONTABIL_PLANO_CONTAS " & _
                                  "WHERE (CD_CONTA = " & txt_Codigo.Text & ") AND (CD_EMPRESA = " & Codigo_Empresa & ")")
                        If .RecordCount > 0 Then
                            ' Codigo_Pesquisado is set from the row found, and Localizar consumes
                            ' it and resets it to 0.
                            Codigo_Pesquisado = .Fields("Cd_Conta").Value
                            Call Localizar()
                        End If
                        .Close()
                    End With
                End If
            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    Private Sub txt_Abreviacao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Abreviacao.GotFocus
        Call ComFocus(Me, txt_Abreviacao, "Abreviação da Conta Contábil.")
    End Sub

    Private Sub txt_Abreviacao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Abreviacao.LostFocus
        Call SemFocus(Me, txt_Abreviacao)
    End Sub

    Private Sub txt_CNPJCPF_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CNPJCPF.GotFocus
        Call ComFocus(Me, txt_CNPJCPF, "Número do CPF/CNPJ Cliente ou Fornecedor.")
    End Sub

    Private Sub txt_CNPJCPF_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CNPJCPF.LostFocus
        Call SemFocus(Me, txt_CNPJCPF)
    End Sub

    ''' <summary>
    ''' Any change to the CPF/CNPJ clears its icon; Gravar checks the attribute rule again at save
    ''' time.
    ''' </summary>
    Private Sub txt_CNPJCPF_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_CNPJCPF.Validating
        '*****************************************************************************************************************
        '*   V a l i d a t i n g   -   V a l i d a ç ã o                                                                 *
        '*****************************************************************************************************************
        Try
            If txt_CNPJCPF.Text <> txt_DescCampo Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_CNPJCPF, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name)
        End Try
    End Sub

    ''' <summary>
    ''' Changing the attribute clears the CPF/CNPJ icon, which Gravar raises when a number is given
    ''' without an attribute, so a corrected attribute no longer blocks Verifica_ErrorProvider.
    ''' </summary>
    Private Sub cmb_Atributo_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmb_Atributo.SelectedValueChanged
        Call Provider_Erro(frm_Principal.ErrorProvider, txt_CNPJCPF, "", ErrorIconAlignment.MiddleLeft)
    End Sub

    ''' <summary>
    ''' The change log can only be shown for a numeric code; frm_Nome carries this form's name to
    ''' the log form.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        '********************************************************************************************************************
        '*    B o t ã o   H i s t ó r i c o   d e   a l t e r a ç õ e s                                                    *
        '********************************************************************************************************************
        If IsNumeric(txt_Codigo.Text) = True Then
            frm_Nome = Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False)
        End If
    End Sub

    ''' <summary>
    ''' Focus hint for the linked account code, which Gravar stores as NULL when it is not numeric.
    ''' </summary>
    Private Sub txt_ContaVinculada_GotFocus(sender As Object, e As EventArgs) Handles txt_ContaVinculada.GotFocus
        Call ComFocus(Me, txt_ContaVinculada, "Código da Conta Contábil Vinculada - Escritório.")
    End Sub

    Private Sub txt_ContaVinculada_LostFocus(sender As Object, e As EventArgs) Handles txt_ContaVinculada.LostFocus
        Call SemFocus(Me, txt_ContaVinculada)
    End Sub

    ''' <summary>
    ''' Both of these optional codes filter keys through Numeros, like the main code box.
    ''' </summary>
    Private Sub txtContaVinculadaAgco_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtContaVinculadaAgco.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtDepartamentoAgco_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtDepartamentoAgco.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
End Class
