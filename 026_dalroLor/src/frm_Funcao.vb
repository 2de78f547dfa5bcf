' Maintains the records of one table of functions (TBL_ENTIDADES_FUNCOES) through ADODB. It reads
' the user's permission row, then runs a cycle of new, edit, save, delete, search and print. Each
' toolbar button only sends its shortcut key through SendKeys, so every action goes through
' frm_Funcao_KeyDown, which calls Novo, Gravar, Localizar, Alterar, Excluir, Cancelar or
' Relatorio. Controla_Botoes sets which buttons and fields are enabled from the permission flags
' and a mode number, and the other methods read those button states back as the form's mode.
' Shared module variables such as Codigo_Pesquisado, frm_Nome and txt_DescCampo carry the selected
' code and the last loaded text between this form and the search forms.
Imports ADODB

Public Class frm_Funcao
    ''' <summary>
    ''' Client-side recordset on the shared connection, which is set in Load. Localizar closes it
    ''' and reopens it on the view for a single code, and Gravar writes through it, reopening it on
    ''' a table query when it is closed. Novo(2) and FormClosed close it.
    ''' </summary>
    Private TbFuncao As New ADODB.Recordset
    ''' <summary>
    ''' Filled at Load by Get_Permissao_Usuario. Its X_INCLUIR, X_ALTERAR and X_EXCLUIR fields are
    ''' read in Controla_Botoes, Relatorio, FormClosing and KeyDown, so it must stay open until
    ''' FormClosed closes it.
    ''' </summary>
    Private TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Screen snapshot taken by Carrega_Vetor_Dados_Tela in Controla_Botoes(4). Controla_Botoes(1)
    ''' resets it to a single element.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    ''' <summary>
    ''' Snapshot of the previous load. While its length is 1 no comparison is written, so the first
    ''' load after Novo only primes it. Example: Novo, then load record 5 (primes), then save, whose
    ''' reload compares the new screen with that primed snapshot.
    ''' </summary>
    Dim Vetor_Dados_Anterior(0) As String

    '-> PEGA PERMISSÃO PARA ACESSAR ESTE FORM
    Private Function Get_Permissao_User_OLD() As Byte
        Try

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            ' The connection and client cursor must be set before Abrir_RecordSet opens the query
            ' below.
            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' The permission row is keyed by this form's Name plus the logged-in Codigo_Usuario.
            ' The fields are then read from the current row, the first one returned.
            Dim Db_Busca = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
            call Abrir_RecordSet( System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, Db_Busca )
            Db_Busca = String.Empty

            '-> SE USUÁRIO SÓ TIVER PERMISSÃO DE LEITURA
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                '-> ALTERA TÍTULO DO FORMULÁRIO
                Me.Text += " - SOMENTE LEITURA"
            End If
        Catch Ex As Exception
            call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name )
        End Try
    End Function
    ''' <summary>
    ''' Each button takes a fixed position in the main form's shared image list, and the history
    ''' button uses position 96. If the list is shorter, Images(96) throws, the Catch reports it,
    ''' and that button keeps no image.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try

            '-> CARREGA IMAGENS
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
        Catch Ex As Exception
            call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name )
        End Try
    End Sub

    '-> CONTROLA BOTÕES
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        ' Comando selects the mode. 1 prepares a blank new record, 3 opens the loaded record for
        ' editing, and 4 shows a loaded record read-only and records the change snapshot. Any
        ' other value changes only the status text. When the user has none of the three rights,
        ' Comando is ignored and the fields and write buttons are disabled.
        Try

            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                '-> DESABILITA CAMPOS PARA DIGITAÇÃO
                call Habilita_Campo( 2, Me )

                '-> BOTÕES DA BARRA DE FERRAMENTAS
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else

                Select Case Comando
                    Case 1
                        ' Without insert rights the form is still cleared and given a suggested
                        ' code, but the fields stay disabled and nothing can be saved.
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            '-> HABILITA CAMPOS PARA DIGITAÇÃO
                            call Habilita_Campo( 1, Me )

                            '-> BOTÕES DA BARRA DE FERRAMENTAS
                            btn_Salvar.Enabled = True
                            ' Excluir is enabled while the entry is unsaved so the user can
                            ' discard it. Excluir sees a non-numeric lbl_Cod and asks "Cancelar
                            ' Cadastro?" instead of deleting.
                            btn_Excluir.Enabled = True
                        Else
                            '-> DESABILITA CAMPOS PARA DIGITAÇÃO
                            call Habilita_Campo( 2, Me )

                            '-> DESABILITA BOTÕES DE GRAVAÇÂO
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        '-> LIMPA VETOR
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        '-> BOTÕES DA BARRA DE FERRAMENTAS
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        '-> CAMPOS QUE DEVEM SER PREENCHIDOS COM 1
                        Me.txt_Codigo.Text = Busca_MaxItem("CD_FUNCAO", "TBL_ENTIDADES_FUNCOES" )

                        '-> LIMPA TODOS OS ERROS QUE ESTAVAM SENDO MOSTRADOS
                        frm_Principal.ErrorProvider.Clear()

                    ' Without X_ALTERAR this case changes nothing, so Alterar leaves the form
                    ' read-only with Editar still enabled.
                    Case 3

                        '-> SE USUÁRIO TIVER PERMISSÃO DE ALTERAÇÃO
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            '-> HABILITA CAMPOS PARA DIGITAÇÃO
                            call Habilita_Campo( 1, Me )

                            '-> BOTÕES DA BARRA DE FERRAMENTAS
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False

                            '-> SE USUÁRIO TIVER PERMISSÃO DE EXCLUSÃO
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                '-> BOTÕES DA BARRA DE FERRAMENTAS
                                btn_Excluir.Enabled = True
                            Else
                                '-> BOTÕES DA BARRA DE FERRAMENTAS
                                btn_Excluir.Enabled = False
                            End If

                            ' Cancelar is enabled so the user can reload the stored record and
                            ' drop the edits.
                            btn_Cancelar.Enabled = True
                        End If

                    ' Read-only display used after every successful Localizar. It includes the
                    ' reload that Gravar does after saving, which is why Salvar ends disabled
                    ' after a good save.
                    Case 4
                        '-> DESABILITA CAMPOS PARA DIGITAÇÃO
                        call Habilita_Campo( 2, Me )

                        '-> BOTÕES DA BARRA DE FERRAMENTAS
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            ' Novo and Editar follow the insert and alter rights separately, so a
                            ' user with only one of them sees only that button.
                            btn_Novo.Enabled = True
                        Else
                            btn_Novo.Enabled = False
                        End If

                        ' Salvar is disabled here. FormClosing relies on that to tell a successful
                        ' Gravar from one that stopped early.
                        btn_Salvar.Enabled = False

                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            btn_Editar.Enabled = True
                        Else
                            btn_Editar.Enabled = False
                        End If

                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False

                        '-> LIMPA TODOS OS ERROS QUE ESTAVAM SENDO MOSTRADOS
                        frm_Principal.ErrorProvider.Clear()

                        '-> PREENCHE VETOR
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela( Me )

                        ' Grava_Vetor_Dados_Tela receives lbl_Cod as the record key, and both
                        ' snapshots, only when an earlier snapshot exists. Afterwards Anterior is
                        ' pointed at the same array as Atual, ready for the next load.
                        If Vetor_Dados_Anterior.Length > 1 Then
                            '-> GRAVA DADOS ANTERIORES DA TELA
                            call Grava_Vetor_Dados_Tela(Me, "TBL_ENTIDADES_FUNCOES", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        '-> PREENCHE VETOR
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select
            End If

            ' Also reached in the no-rights branch, so the status always returns to "Pronto."
            ' unless an error occurs.
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name )
        End Try
    End Sub

    '-> CHAMA RELATÓRIOS
    Private Sub Relatorio()
        ' An unsaved new entry (non-numeric lbl_Cod) is saved first, and if validation stops that
        ' save, lbl_Cod stays non-numeric and no report opens. For a stored record being edited by
        ' a user with alter rights, the user may save first. Declining prints the stored data,
        ' because the report filters on the database code.
        Try

            '-> VERIFICA SE O CÓDIGO JÁ FOI GRAVADO
            If Not IsNumeric(lbl_Cod.Text) Then
                '-> GRAVA
                call Gravar(0)

                ' Gravar leaves lbl_Cod unchanged when it exits early or fails, so this second
                ' test catches a failed save.
                If Not IsNumeric(lbl_Cod.Text) Then
                    Exit Sub
                End If

                '-> SE USUÁRIO TIVER PERMISSÃO DE ALTERAÇÃO
            ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True Then
                ' A disabled Editar means the loaded record has pending edits.
                If Not btn_Editar.Enabled Then
                    If MsgBox("Salvar Registro?", (MsgBoxStyle.Question + MsgBoxStyle.YesNo), My.Application.Info.Title) = MsgBoxResult.Yes Then
                        '-> GRAVA
                        call Gravar(0)
                    End If
                End If
            End If

            ' The selection formula built below limits the report to the current code. For lbl_Cod
            ' 12 it reads "{SEL_ENTIDADES_FUNCOES.CD_FUNCAO} = 12".
            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            '-> CHAMA FORMULÁRIO DE CONFIGURAÇÃO DE IMPESSÃO
            call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            '-> FÓRMULAS GERAIS
            Ds_Formula_Relatorio = "{SEL_ENTIDADES_FUNCOES.CD_FUNCAO} = " & lbl_Cod.Text

            '-> ABRE FORMULÁRIO DE VISUALIZAÇÃO DE IMPRESSÃO
            Centra_Relatorio("rel_Funcoes.lay", "RELAÇÃO DE FUNÇÕES CADASTRADAS.", "Relatório de Funções Cadastradas")
        Catch Ex As Exception
            call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name )
        End Try
    End Sub

    '-> HABILITA CAMPOS PARA ALTERAÇÃO
    Private Sub Alterar()
        ' The key handler runs whatever the button state, so this guard is what keeps users
        ' without alter rights, or with no record loaded, out of edit mode.
        Try
            If Not btn_Editar.Enabled Then
                Exit Sub
            End If

            '-> CONTROLA BOTÕES
            Controla_Botoes(3)

            ' The field stays disabled when Controla_Botoes(3) finds no alter rights, so focus is
            ' moved only when it is usable.
            If txt_Funcao.Enabled Then
                txt_Funcao.Focus()
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name )
        End Try
    End Sub

    '-> CANCELA PROCESSAMENTO ATUAL DE ALTERAÇÃO OU NOVO
    Private Sub Cancelar()
        Try
            ' A numeric lbl_Cod means the record exists, so it is reloaded through Localizar,
            ' which drops the edits. Otherwise the unsaved entry is wiped and new-record mode is
            ' set up again, with a fresh suggested code.
            If IsNumeric(lbl_Cod.Text) Then
                '-> BUSCA NOVAMENTE OS DADOS DO REGISTRO
                Codigo_Pesquisado = lbl_Cod.Text

                '-> ABRE TABELA E MOSTRA DADOS
                call Localizar()
            Else
                'LIMPA CONTROLES DO FORMULÁRIO
                call Type_Cast(Me)

                '-> CONTROLA BOTÕES
                Controla_Botoes(1)
            End If
        Catch Ex As Exception
            call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name )
        End Try
    End Sub

    '-> EXCLUI REGISTRO
    Private Sub Excluir()
        Try

            '-> VERIFICA SE USUÁRIO TEM PERMISSÃO PARA EXCLUIR DADOS
            If Not btn_Excluir.Enabled Then
                Exit Sub
            End If

            ' Both paths end in Novo(2). It closes TbFuncao, which still holds the deleted row, so
            ' the next Gravar reopens it for AddNew.
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            '-> SE NÃO FOR CANCELAMENTO DE CADASTRO
            If IsNumeric(lbl_Cod.Text) Then
                '-> PERGUNTA SE USUÁRIO REALMENTE DESEJA EXCLUÍR DADOS
                If MsgBox("Confirma Exclusão da Função : " & Me.txt_Funcao.Text & "?", (MsgBoxStyle.Question + (MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo)), My.Application.Info.Title) = MsgBoxResult.No Then
                    ' DefaultButton2 makes No the default answer, so pressing Enter deletes
                    ' nothing. The status is reset because the method leaves here.
                    frm_Principal.st_Status.Text = "Pronto."
                    Exit Sub
                End If

                '-> INICIA BARRA DE ROLAGEM
                call Loading_Inicia(False)

                '-> EXCLUI FUNÇÃO SELECIONADO DO BANCO DE DADOS
                call Deleta_Dados("TBL_ENTIDADES_FUNCOES", "(CD_FUNCAO = " & lbl_Cod.Text & ")" )
            Else
                'PERGUNTA SE USUÁRIO REALMENTE DESEJA CANCELAR CADASTRO
                If MsgBox("Cancelar Cadastro?", (MsgBoxStyle.Question + (MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo)), My.Application.Info.Title) = MsgBoxResult.No Then
                    ' For an entry that was never saved, nothing is sent to the database.
                    ' Confirming only falls through to Novo(2), which clears the screen.
                    frm_Principal.st_Status.Text = "Pronto."
                    Exit Sub
                End If
            End If

            '-> MOSTRA NOVO REGISTRO
            call Novo(2)

            ' The field may be disabled if the user lacks insert rights, since Novo(2) ran
            ' Controla_Botoes(1).
            If txt_Funcao.Enabled Then
                txt_Funcao.Focus()
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name )
        End Try
    End Sub

    '-> GRAVA REGISTRO
    Private Sub Gravar(Comando As Byte)
        Try
            ' Salvar is disabled in read-only display and without write rights. Callers such as
            ' FormClosing check whether Salvar is still enabled after this call to detect a save
            ' that did not happen.
            If Not btn_Salvar.Enabled Then
                Exit Sub
            End If

            ' The TAB keystroke, processed during the DoEvents below, moves focus off the current
            ' field so its Validating handler can set or clear its error before
            ' Verifica_ErrorProvider checks.
            System.Windows.Forms.SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            '-> VALIDA CAMPO DESCRIÇÃO
            If Trim(txt_Funcao.Text) = "" Then
                ' Checked again here because txt_Funcao_Validating skips its test when the text
                ' equals txt_DescCampo.
                call Provider_Erro(frm_Principal.ErrorProvider, txt_Funcao, "Nome da Função é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            '-> VERIFICA SE EXISTE ALGUM ERRO DENTRO DO FORMULÁRIO    
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                ' Any error icon left by any field blocks the save. Leaving here keeps Salvar
                ' enabled and lbl_Cod unchanged, which Relatorio and FormClosing test.
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)

                '-> SETA FOCO NO CONTROLE INVÁLIDO
                call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()

            '-> INICIA BARRA DE ROLAGEM
            call Loading_Inicia(False)

            With TbFuncao
                ' State 0 is closed, as after Novo(2) or before any Localizar. The query for code
                ' 0 opens the table only as an updatable target for AddNew.
                If .State = 0 Then
                    Dim db_Funcao = "SELECT * FROM DBO.TBL_ENTIDADES_FUNCOES WHERE (CD_FUNCAO = 0)"
                    .Open(db_Funcao, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                    db_Funcao = String.Empty
                End If

                ' A non-numeric lbl_Cod means a new row: AddNew and set the creator CD_USUARIO
                ' once. Otherwise the current row that Localizar opened on the view is edited in
                ' place.
                If Not IsNumeric(lbl_Cod.Text) Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                End If

                ' CD_USUARIOAT, DS_FUNCAO and DT_ATUALIZACAO are written on every save, insert or
                ' update alike.
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("DS_FUNCAO").Value = Me.txt_Funcao.Text

                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor( 4 )

                .Update()
            End With

            ' Localizar below reloads the row from the view and ends with Controla_Botoes(4),
            ' which disables Salvar and re-enables Editar.
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' Only after an insert does Busca_Identity supply the new key. Once lbl_Cod is
            ' numeric, later saves update this row instead of adding another.
            If Not IsNumeric(lbl_Cod.Text) Then
                '-> RECUPERA CÓDIGO INSERIDO
                lbl_Cod.Text = Busca_Identity("TBL_ENTIDADES_FUNCOES" )
            End If

            '-> BUSCA NOVAMENTE OS DADOS DO REGISTRO
            Codigo_Pesquisado = lbl_Cod.Text

            '-> ABRE TABELA E MOSTRA DADOS
            call Localizar()

            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            ' State 1 is open. Pending AddNew or edit changes are cancelled when the recordset
            ' sits on a row, so a failed save does not leave a half-filled buffer for the next
            ' Update. Salvar stays enabled.
            If TbFuncao.State = 1 AndAlso Not TbFuncao.BOF AndAlso Not TbFuncao.EOF Then TbFuncao.CancelUpdate()

            call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name )
        End Try
    End Sub

    '-> LOCALIZA REGISTROS
    Private Sub Localizar()
        ' Codigo_Pesquisado is shared and is set by Cancelar, Gravar, txt_Codigo_Validating,
        ' frm_Funcao_Shown or the search form. A value of 0 means no code was chosen, and the
        ' screen is left as it is.
        Try
            '-> SE NENHUM CÓDIGO FOI PASSADO, SAI DA SUB-ROTINA
            If Codigo_Pesquisado = 0 Then
                Exit Sub
            End If

            '-> CONVERTE OS DADOS PARA TXT
            call Type_Cast(Me)

            '-> MOSTRA MENSAGEM NA STATUS BAR
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            '-> INICIA BARRA DE ROLAGEM
            call Loading_Inicia(False)

            '-> ABRE A TABELA
            With TbFuncao
                ' The previous record must be closed before the recordset can be reopened with a
                ' new query.
                If .State = 1 Then .Close()

                ' If no row has this code, reading Fields at EOF raises an error. The Catch
                ' reports it, and the form stays as Type_Cast left it.
                Dim db_Funcao = "SELECT * FROM DBO.SEL_ENTIDADES_FUNCOES WHERE (CD_FUNCAO = " & Codigo_Pesquisado & ")"
                .Open(db_Funcao, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                ' Reset right after opening, so a later call with no new code leaves at the top
                ' instead of reloading.
                Codigo_Pesquisado = 0
                db_Funcao = String.Empty

                '-> PREENCHE CAMPOS NA TELA::
                If IsNumeric(.Fields("CD_FUNCAO").Value) Then
                    ' Both lbl_Cod and txt_Codigo get the code. lbl_Cod is the key the other
                    ' methods use to decide between insert and update, delete, and report.
                    lbl_Cod.Text = .Fields("CD_FUNCAO").Value
                End If

                '-> PREENCHE CAMPOS NA TELA::
                If IsNumeric(.Fields("CD_FUNCAO").Value) Then
                    txt_Codigo.Text = .Fields("CD_FUNCAO").Value
                End If

                ' Null columns are skipped, so those controls keep whatever Type_Cast set.
                If Not IsDBNull(.Fields("DS_FUNCAO").Value) Then
                    Me.txt_Funcao.Text = .Fields("DS_FUNCAO").Value
                End If

                If IsDate(.Fields("DT_CADASTRO").Value) Then
                    lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                End If

                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then
                    lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                End If

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                ' These login columns come from the view. Gravar writes only the code columns of
                ' the user, never these names.
                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then
                    lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                End If

                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then
                    lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value
                End If
            End With

            If Me.ActiveControl IsNot Nothing Then
                ' txt_DescCampo holds the focused control's text after the load. The Validating
                ' handlers skip their work when the text still matches, so leaving txt_Codigo
                ' after a load does not query and reload the same code again.
                txt_DescCampo = Me.ActiveControl.Text
            End If

            '-> CONTROLA BOTÕES
            Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name )
        End Try
    End Sub

    '-> ADICIONA UM NOVO REGISTRO
    Private Sub Novo(Comando As Byte)
        ' Comando 0 comes from a user request or Load: it respects insert rights through btn_Novo
        ' and offers to save pending edits. Comando 2 comes from Excluir and also closes TbFuncao.
        ' Every value ends by clearing the form and entering mode 1.
        Try
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then
                If Not btn_Novo.Enabled Then
                    Exit Sub
                End If

                ' A disabled Editar marks an unsaved entry. Whether the user declines or the save
                ' fails, the method goes on and discards the entry.
                If Not btn_Editar.Enabled Then
                    If MsgBox("Salvar Registro?", (MsgBoxStyle.Question + MsgBoxStyle.YesNo), My.Application.Info.Title) = MsgBoxResult.Yes Then
                        '-> GRAVA
                        call Gravar(0)
                    End If
                End If
            End If

            If Comando = 2 Then
                ' State 1 is open. Closing makes Gravar open a fresh table query for AddNew
                ' instead of editing a deleted row.
                If TbFuncao.State = 1 Then TbFuncao.Close() '-> FECHA TABELA PRINCIPAL
            End If

            ' Clears the controls before Controla_Botoes(1) fills in the suggested code.
            call Type_Cast(Me)

            '-> VERIFICA PERMISSÕES DO USUÁRIO
            Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name )
        End Try
    End Sub

    '-> FECHA O FORMULÁRIO
    Private Sub frm_Funcao_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' Each recordset is closed only if open (State 1), then released so the form holds no
            ' reference to it.
            If TbFuncao.State = 1 Then TbFuncao.Close() '-> FECHA TABELA PRINCIPAL
            TbFuncao = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close() '-> FECHA TABELA DE PERMISSÕES
            TbPermissoes = Nothing

            call Libera_Form(Me)
        Catch Ex As Exception
            call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name )
        End Try
    End Sub

    '-> ETAPA ANTES DO FORMULÁRIO SER FECHADO
    Private Sub frm_Funcao_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Only users with alter rights get the unsaved-record prompt. For everyone else closing
        ' goes ahead with no checks.
        Try
            '-> SE USUÁRIO TIVER PERMISSÃO DE ALTERAÇÃO
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                ' After the prompt, or when nothing is pending, any error icon still set on the
                ' form cancels the close through the final Verifica_ErrorProvider assignment.
                If Not btn_Editar.Enabled Then
                    ' DefaultButton3 makes Cancel the default, so pressing Enter keeps the form
                    ' open.
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", (MsgBoxStyle.YesNoCancel + (MsgBoxStyle.Question + MsgBoxStyle.DefaultButton3)), My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            '-> CANCELA FECHAMENTO DO FORMULÁRIO
                            e.Cancel = True
                            Exit Sub
                        ' A successful Gravar reloads through Localizar and disables Salvar. If
                        ' Salvar is still enabled, the save stopped early or failed, and the close
                        ' is cancelled.
                        Case MsgBoxResult.Yes
                            '-> GRAVA REGISTRO
                            call Gravar(0)

                            '-> SE REGISTRO NÃO FOI GRAVADO, CANCELA FECHAMENTO DO FORMULÁRIO
                            If btn_Salvar.Enabled Then
                                e.Cancel = True
                                Exit Sub
                            End If
                        ' The errors are cleared first so the final error check does not block the
                        ' close. When the MDI parent is closing, the form also disposes itself.
                        Case MsgBoxResult.No
                            '-> LIMPA TODOS OS ERROS QUE ESTAVAM SENDO MOSTRADOS
                            frm_Principal.ErrorProvider.Clear()

                            '-> ELIMINA FORMULÁRIO DA MEMÓRIA
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                    End Select
                End If

                '-> CANCELA FECHAMENTO DO FORMULÁRIO
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch Ex As Exception
            call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name )
        End Try
    End Sub

    '-> TECLAS DE ATALHO
    Private Sub frm_Funcao_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Toolbar clicks send these same keys, so each action has one implementation here. Key
        ' codes come from Variaveis, only unshifted presses match, and each branch leaves after
        ' its action so one key runs one action.
        Try
            '-> SE BOTÃO NOVO FOR PRECIONADO
            If e.KeyCode = Variaveis.Cd_Novo And e.Shift = False Then
                e.Handled = False

                '-> INCLUI UM NOVO
                call Novo(0)

                ' Novo may exit early, without insert rights, and leave the field disabled, so
                ' focus is moved only when it is usable.
                If txt_Funcao.Enabled Then
                    '-> DEFINE FOCO
                    txt_Funcao.Focus()
                End If
                Exit Sub
            End If

            '-> SE BOTÃO SALVAR FOR PRECIONADO
            If e.KeyCode = Variaveis.Cd_Salvar And e.Shift = False Then
                ' All validation and permission checks happen inside Gravar.
                e.Handled = False

                '-> GRAVA
                call Gravar(0)
                Exit Sub
            End If

            '-> SE BOTÃO LOCALIZAR FOR PRECIONADO
            If e.KeyCode = Variaveis.Cd_Pesquisar And e.Shift = False Then
                ' With alter rights and a pending edit, the user may save before searching.
                e.Handled = False

                '-> SE USUÁRIO TIVER PERMISSÃO DE ALTERAÇÃO
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    '-> SE EXISTIR ALGUM REGISTRO PARA SER INFORMADO
                    If Not btn_Editar.Enabled Then
                        '-> VERIFICA SE EXISTE ALGUM REGISTRO NO EDIT
                        If Verifica_Localizar(lbl_Cod.Text, "TBL_ENTIDADES_FUNCOES", "CD_FUNCAO", 0) Then
                            ' When Verifica_Localizar returns true for the current lbl_Cod, the
                            ' user is asked to save. Answering No clears the error icons so the
                            ' check below does not block the search.
                            If MsgBox("Salvar Registro?", (MsgBoxStyle.Question + (MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo)), My.Application.Info.Title) = MsgBoxResult.Yes Then
                                call Gravar(0)
                            Else
                                '-> LIMPA TODOS OS ERROS QUE ESTAVAM SENDO MOSTRADOS
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If

                '-> VERIFICA SE TODOS OS CAMPOS FORAM PREENCHIDOS CORRETAMENTE
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                    ' Errors still showing, for example after a save stopped by validation,
                    ' prevent the search from opening.
                    Exit Sub
                End If

                ' frm_Nome becomes "frm_Funcao_Funcao" before Centra_Pesquisa opens
                ' frm_PesqPadrao. Localizar then loads whatever Codigo_Pesquisado holds, and does
                ' nothing if it is 0.
                frm_Nome = Me.Name & "_Funcao"

                '-> CHAMA FORMULÁRIO DE PESQUISA
                call Centra_Pesquisa(frm_PesqPadrao, "frm_Funcao")

                '-> ABRE TABELA E MOSTRA DADOS
                Localizar()
                Exit Sub
            End If

            '-> SE BOTÃO IMPRIMIR FOR PRECIONADO
            If e.KeyCode = Variaveis.Cd_Imprimir And e.Shift = False Then
                ' Relatorio may save first and abandon the report if the save fails.
                e.Handled = False

                '-> CHAMA RELATORIO
                Relatorio()
                Exit Sub
            End If

            If e.KeyCode = Variaveis.Cd_Editar And e.Shift = False Then
                ' Alterar itself checks that Editar is enabled.
                e.Handled = False

                '-> HABILITA CAMPOS PARA ALTERAÇÃO
                Alterar()
                Exit Sub
            End If

            '-> SE BOTÃO EXCLUIR FOR PRECIONADO
            If e.KeyCode = Variaveis.Cd_Excluir And e.Shift = False Then
                ' Excluir checks btn_Excluir and asks for confirmation.
                e.Handled = False

                '-> EXCLUI DADOS DA TELA
                Excluir()
                Exit Sub
            End If

            '-> SE BOTÃO CANCELAR FOR PRECIONADO
            If e.KeyCode = Variaveis.Cd_Cancelar And e.Shift = False Then
                ' Focus moves before Cancelar reloads or clears the form.
                e.Handled = False
                If txt_Funcao.Enabled Then
                    '-> DEFINE FOCO
                    txt_Funcao.Focus()
                End If

                '-> CANCELA PROCESSAMENTO ATUAL DE ALTERAÇÃO OU NOVO
                Cancelar()
                Exit Sub
            End If

            '-> SE BOTÃO APRESENTA INFO DA TABELA FOR PRECIONADO
            If e.KeyCode = Variaveis.Cd_InfoTab And e.Shift = False Then
                e.Handled = False

                ' Passes both the table name and the view name that this form reads from.
                call Informacao_Tabelas( Me, "TBL_ENTIDADES_FUNCOES", "SEL_ENTIDADES_FUNCOES" )
                Exit Sub
            End If

            '-> SE BOTÃO SAIR FOR PRECIONADO
            If e.KeyCode = Variaveis.Cd_Sair And e.Shift = False Then
                e.Handled = False
                ' Closing raises FormClosing, which may prompt to save or cancel the close.
                Me.Close()
            End If
        Catch Ex As Exception
            call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name )
        End Try
    End Sub

    '-> CHAMA TECLA TAB
    Private Sub frm_Funcao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        ' Every key pressed on the form goes through Enter_Tab.
        Try
            '-> AVANÇA PARA PRÓXIMO CAMPO
            call Enter_Tab(Me, e)
        Catch Ex As Exception
            call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name )
        End Try
    End Sub

    '-> AO CARREGAR O FORMULÁRIO
    Private Sub frm_Funcao_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The order matters. Permissions must be loaded before Novo(0), because Controla_Botoes
        ' reads TbPermissoes fields. TbFuncao needs its connection and client cursor before
        ' Localizar or Gravar call Open, since those calls pass no connection argument.
        Try

            '-> PEGA PERMISSÃO PARA ACESSAR ESTE FORM
            call Get_Permissao_Usuario(TbPermissoes, Me)

            '-> BALÃO DE INFORMAÇÖES SOBRE BOTÕES
            call Dicas_BarraMenu(Me, bar_Menu)

            '-> CARREGA IMAGENS
            call Carrega_Imagens()

            '-> CARREGA CONFIGURAÇÕES PADRÕES DO SISTEMA
            call Carrega_Configuracoes_Formulario(Me)

            '-> CRIA EFEITO DE FOCO NOS CONTROLES
            call Cria_TxtFoco(Me)

            '-> DEFINE OBJETOS DE CONEXÃO
            With TbFuncao
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            '-> MOSTRA NOVO REGISTRO
            call Novo(0)
        Catch Ex As Exception
            call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name )
        End Try
    End Sub

    '-> INFORMAÇÕES SOBRE PREENCIMENTO DO CONTROLE
    Private Sub txt_Funcao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Funcao.GotFocus
        ' Shows the hint for this field when it gets focus. The LostFocus handler below undoes the
        ' focus effect.
        call ComFocus( Me, txt_Funcao, "Nome da Função.", 0)
    End Sub
    Private Sub txt_Funcao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Funcao.LostFocus
        call SemFocus( Me, txt_Funcao, 1)
    End Sub

    '-> FILTRA CARACTERES DIGITADOS
    Private Sub txt_Funcao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Funcao.KeyPress
        ' Every typed character is replaced by what Letras returns for it.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    '-> VALIDA CAMPO
    Private Sub txt_Funcao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Funcao.Validating
        Try
            ' The text loaded by Localizar is not checked again until the user changes it.
            If txt_Funcao.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' An empty message on a non-blank name removes the icon, so Gravar's
            ' Verifica_ErrorProvider no longer sees an error on this field.
            If Trim(txt_Funcao.Text) = "" Then
                call Provider_Erro(frm_Principal.ErrorProvider, txt_Funcao, "O Nome da Função é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                call Provider_Erro(frm_Principal.ErrorProvider, txt_Funcao, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception
            call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name )
        End Try
    End Sub

    '-> CLIQUE DO BOTÃO NOVO
    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        Try
            ' Sends the key that KeyDown handles for this action, wrapped in braces as SendKeys
            ' expects for named keys. Each button handler below follows the same pattern.
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Novo) & "}")
        Catch Ex As Exception
            call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name )
        End Try
    End Sub

    '-> CLIQUE DO BOTÃO EDITAR
    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Editar) & "}")
        Catch Ex As Exception
            call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name )
        End Try
    End Sub

    '-> CLIQUE DO BOTÃO EXCLUIR
    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Excluir) & "}")
        Catch Ex As Exception
            call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name )
        End Try
    End Sub

    '-> CLIQUE DO BOTÃO PESQUISAR
    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Try
            ' frm_Chamou records this form before the search key is sent.
            frm_Chamou = Me.Name
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Pesquisar) & "}")
        Catch Ex As Exception
            call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name )
        End Try
    End Sub

    '-> CLIQUE DO BOTÃO IMPRIMIR
    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Imprimir) & "}")
        Catch Ex As Exception
            call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name )
        End Try
    End Sub

    '-> CLIQUE DO BOTÃO SALVAR
    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Salvar) & "}")
        Catch Ex As Exception
            call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name )
        End Try
    End Sub

    '-> CLIQUE DO BOTÃO CANCELAR
    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Cancelar) & "}")
        Catch Ex As Exception
            call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name )
        End Try
    End Sub

    '-> CLIQUE DO BOTÃO AJUDA
    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Ajuda) & "}")
        Catch Ex As Exception
            call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name )
        End Try
    End Sub

    '-> CLIQUE DO BOTÃO INFORMAÇÔES
    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_InfoTab) & "}")
        Catch Ex As Exception
            call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name )
        End Try
    End Sub

    '-> CLIQUE DO BOTÃO SAIR
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Variaveis.Cd_Sair) & "}")
        Catch Ex As Exception
            call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name )
        End Try
    End Sub

    Private Sub txt_Funcao_TextChanged(sender As Object, e As EventArgs) Handles txt_Funcao.TextChanged

    End Sub

    Private Sub frm_Funcao_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            '-> REALIZA ESTAS OPÇÕES SE FOR CHAMADO PELO FORMULÁRIO DE PESQUISAR 
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    ' Used when the form is opened from a search with a chosen code. Load has
                    ' already run Novo(0), so the chosen record replaces the blank entry right
                    ' after the form is shown.
                    If Codigo_Pesquisado > 0 Then
                        Localizar()
                    End If
            End Select
        Catch Ex As Exception
            call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name )
        End Try
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' The change history is offered only for a saved record, one whose lbl_Cod is numeric.
        ' frm_Nome is set to this form's Name before the history search opens.
        If IsNumeric(lbl_Cod.Text) = True Then
            frm_Nome = Me.Name
            call Centra_Pesquisa(frm_PesqLog_Alteracoes)
        End If
    End Sub

    '-> INFORMAÇÕES SOBRE PREENCIMENTO DO CONTROLE
    Private Sub txt_Codigo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.GotFocus
        call ComFocus( Me, txt_Codigo, "Código para Pesquisar.", 0)
    End Sub
    '-> FILTRA CARACTERES DIGITADOS
    Private Sub txt_Codigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Codigo.KeyPress
        ' Numeros works on the character code: KeyChar is turned into its Int32 code, filtered,
        ' and the result is turned back into a Char.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Codigo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.LostFocus
        call SemFocus( Me, txt_Codigo, 1)
    End Sub
    '-> VALIDA CAMPO
    Private Sub txt_Codigo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating
        Try
            ' A code just filled in by Localizar or Controla_Botoes is not looked up again when
            ' the field loses focus.
            If txt_Codigo.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' A blank or non-numeric code does nothing apart from resetting the status.
            If IsNumeric(txt_Codigo.Text) Then
                Dim TbLocal As New ADODB.Recordset '-> DECLARAÇÃO DO OBJETO
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                Application.DoEvents()

                '-> PESQUISA DADOS
                Dim db_Local As String
                With TbLocal '-> DEFINE OBJETOS DE CONEXÃO
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient

                    ' Only checks that the typed code exists. The full record is read by
                    ' Localizar.
                    db_Local = "SELECT CD_FUNCAO FROM DBO.TBL_ENTIDADES_FUNCOES WHERE (CD_FUNCAO = " & txt_Codigo.Text & ")"
                    call Abrir_RecordSet( System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbLocal, db_Local)
                    db_Local = String.Empty

                    '-> SE EXISTIR CÓDIGO CADASTRADO NO BANCO DE DADOS
                    If .RecordCount > 0 Then
                        '-> PESQUISA CÓDIGO DIGITADO
                        Codigo_Pesquisado = .Fields("CD_FUNCAO").Value
                        ' With a client cursor, RecordCount gives the exact count. The found code
                        ' goes through Codigo_Pesquisado to Localizar, which also updates
                        ' txt_DescCampo so leaving the field again does not repeat the query.
                        call Localizar() '-> ABRE TABELA PRINCIPAL
                    Else
                        MsgBox("Nenhum Registro Localizado!" & vbCrLf & "O Código Digitado é Utilizado Apenas para Pesquisa.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)

                        If txt_Funcao.Enabled Then
                            '-> DEFINE FOCO
                            txt_Funcao.Focus()
                        End If

                        '-> MOSTRA NOVO REGISTRO
                        txt_Codigo.Text = ""
                        ' For example, typing 999 with no such row shows the message and clears
                        ' the field. Novo(0) may then offer to save pending edits, and refills
                        ' txt_Codigo with the next suggested code.
                        call Novo(0)
                    End If

                    ' The lookup recordset is closed whether or not the code was found.
                    .Close()
                End With

                '-> LIMPA OBJETO
                TbLocal = Nothing
            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch Ex As Exception
            call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name )
        End Try
    End Sub

End Class
