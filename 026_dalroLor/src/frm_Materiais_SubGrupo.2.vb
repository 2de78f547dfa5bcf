Imports ADODB

Partial Public Class frm_Materiais_SubGrupo
    Inherits System.Windows.Forms.Form

    Private Const Falso As Boolean = False
    Private Const Verdadeiro As Boolean = True

#Region "> Criação de Estruturas da Tabela Lógica..."

#End Region

#Region "> Permissões de Usuário..."

    ''' <summary> 
    ''' Procedimento que carrega as permissões de acesso ao formulário 
    ''' </summary>
    ''' <remarks></remarks>

    Private Function Get_Permissao_User_OLD() As Byte

        Try

            ' Configura o botão da mensagem para "Aguarde..."
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            ' Recupera as permissões do usuário para acesso ao formulário
            With TbPermissoes
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Dim Sql_Aux As String

            ' Monta o comando SQL de consulta
            Sql_Aux = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS " & _
                       "WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

            ' Abre o Recordset com o comando SQL definido
            Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, Sql_Aux)

            Sql_Aux = ""

            ' Verifica se o usuário possui permissão total (Leitura, alteração, inclusão e exclusão)
            If TbPermissoes.Fields("X_INCLUIR").Value = Falso And _
               TbPermissoes.Fields("X_EXCLUIR").Value = Falso And _
               TbPermissoes.Fields("X_ALTERAR").Value = Falso Then

                ' Caso não tenha liberação de acesso, coloca o formulário em modo somente leitura
                Me.Text += " - SOMENTE LEITURA"

            End If


        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Function

    ''' <summary>
    ''' Carrega as imagens dos botões de menus no formulário
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Carrega_Imagens()

        Try

            ' Carrega as imagens do formulário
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

            ' Botão de Detalhamento
            btn_Detalhamento.Image = frm_Principal.img_Menus.Images(10)

            ' Botão de Histórico de Alterações...
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "> Controle de Botões de Menus..."

    ''' <summary>
    ''' Controla os Botões de Menus, quanto a sua Permissão e 
    ''' quanto aos Comandos provenientes de outras Rotinas do Formulário
    ''' </summary>
    ''' <param name="Comando">Comando de Origem</param>
    ''' <remarks></remarks>
    Private Sub Controla_Botoes(ByVal Comando As Byte)

        Try

            ' Configura o botão da mensagem para "Aguarde..."
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' Verifica se o usuário possui permissão total (Leitura, alteração, inclusão e exclusão)
            If TbPermissoes.Fields("X_INCLUIR").Value = Falso And _
               TbPermissoes.Fields("X_EXCLUIR").Value = Falso And _
               TbPermissoes.Fields("X_ALTERAR").Value = Falso Then

                ' Caso não tenha liberação de acesso, coloca o formulário em modo somente leitura

                ' Desabilita os campos do formulário no modo leitura
                Call Habilita_Campo(2, Me)     ' Desabilita campos

                Me.btn_Novo.Enabled = Falso
                Me.btn_Salvar.Enabled = Falso
                Me.btn_Editar.Enabled = Falso
                Me.btn_Excluir.Enabled = Falso

            Else

                ' Configura os botões da barra de ferramentas de acordo com os comando
                Select Case Comando

                    Case 1  ' Novo Registro

                        ' Trata o botão Novo e os demais elementos de pesquisa
                        If TbPermissoes.Fields("X_INCLUIR").Value = Verdadeiro Then

                            ' Caso tenha liberação de Inclusão de dados no formulário

                            ' Prepara os campos para Digitação
                            Call Habilita_Campo(1, Me)                      ' Habilita campos

                            Me.btn_Salvar.Enabled = Verdadeiro
                            Me.btn_Excluir.Enabled = Verdadeiro

                        Else    ' Caso NÃO tenha Liberação de Inclusão de dados no formulário

                            ' Torna os campos e os botões inacessíveis
                            Call Habilita_Campo(2, Me)      ' Desabilita campos

                            ' Libera apenas os botões de Pesquisa/Consulta de formulários
                            Me.btn_Salvar.Enabled = Falso
                            Me.btn_Excluir.Enabled = Falso

                        End If

                        ' Limpa os controles do formulário
                        Call Configura_Campos(Me)

                        ' Limpa os vetores de controle de edição;
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        ' Configura os botões
                        Me.btn_Novo.Enabled = Falso
                        Me.btn_Editar.Enabled = Falso
                        Me.btn_Cancelar.Enabled = Verdadeiro

                        Me.cmb_Ativo.SelectedIndex = 1

                        ' Busca o Próximo Código Disponível...
                        Me.txt_Codigo.Text = Busca_MaxItem("CD_SUBGRUPO", "TBL_MATERIAIS_SUBGRUPO", "")

                        Call Formata_Campos()

                        ' Limpa as mensagens de erro do ErrorProvider
                        frm_Principal.ErrorProvider.Clear()

                    Case 3  ' Editar Registro

                        ' Verifica se tem permissão para Alterar Dados
                        If TbPermissoes.Fields("X_ALTERAR").Value = Verdadeiro Then

                            ' Caso tenha liberação de Alteração de dados no formulário

                            ' Prepara os campos para Edição
                            Call Habilita_Campo(1, Me)                      ' Habilita campos

                            Me.btn_Salvar.Enabled = Verdadeiro
                            Me.btn_Editar.Enabled = Falso

                            Call Configura_Campos(Me)

                            ' Trata o botão e campo Excluir
                            If TbPermissoes.Fields("X_EXCLUIR").Value = Verdadeiro Then
                                Me.btn_Excluir.Enabled = Verdadeiro
                            Else
                                Me.btn_Excluir.Enabled = Falso
                            End If

                            Me.btn_Cancelar.Enabled = Verdadeiro

                        End If

                    Case 4  ' Cancelar Registro / Salvar Registro / Excluir Registro

                        ' Mantém os campos inacessíveis e com a cor original
                        Call Habilita_Campo(2, Me)                   ' Desabilita campos

                        ' Trata o botão e campo Novo
                        If TbPermissoes.Fields("X_INCLUIR").Value = Verdadeiro Then
                            Me.btn_Novo.Enabled = Verdadeiro
                        Else
                            Me.btn_Novo.Enabled = Falso
                        End If

                        Me.btn_Salvar.Enabled = Falso

                        ' Trata o botão e campo Editar
                        If TbPermissoes.Fields("X_ALTERAR").Value = Verdadeiro Then
                            Me.btn_Editar.Enabled = Verdadeiro
                        Else
                            Me.btn_Editar.Enabled = Falso
                        End If

                        Me.btn_Excluir.Enabled = Falso
                        Me.btn_Cancelar.Enabled = Falso

                        ' Limpa as mensagens de erro do ErrorProvider
                        frm_Principal.ErrorProvider.Clear()

                        ' Carrega o vetor com os dados digitados na tela;
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        ' Grava o Vetor de Controle de Edição de Campos;
                        If Vetor_Dados_Anterior.Length > 1 Then

                            ' Grava as alterações do usuário na rotina;
                            Grava_Vetor_Dados_Tela(Me, "TBL_MATERIAIS_SUBGRUPO", Me.txt_Codigo.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)

                        End If

                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select

            End If

            ' Apresenta mensagem de Aplicação Preparada...
            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "> Rotinas de Tratamento dos Detalhamentos..."

    ''' <summary>
    ''' Rotina de Impressão do Formulário
    ''' </summary>
    ''' <remarks></remarks>

    Private Sub Relatorio()

        Try

            ' Verifica se o cadastro já foi Salvo...
            If Not IsNumeric(txt_Codigo.Text) Then

                ' Salva o Cadastro antes de Imprimir...
                Call Gravar(0)

                ' Verifica se o Cadastro foi Salvo...
                If Not IsNumeric(txt_Codigo.Text) Then Exit Sub

            Else

                ' Verifica se o usuário deseja salvar as alterações...
                If TbPermissoes.Fields("X_ALTERAR").Value = Verdadeiro Then

                    If Not btn_Editar.Enabled Then

                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + _
                                 MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            Call Gravar(0)
                        End If

                    End If

                End If

            End If

            ' Configura o botão da mensagem para "Aguarde..."
            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            ' Chama a rotina de inicialização do Cristal e configura o form para impressão
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' Passagem de Parâmetros...

            ' Fórmula do Crystal Report
            Ds_Formula_Relatorio = "{SEL_MATERIAIS_SUBGRUPO.CD_SUBGRUPO} = " & txt_Codigo.Text

            Call Centra_Relatorio("rel_Materiais_SubGrupo.lay", "RELAÇÃO DE SUBGRUPOS CADASTRADOS.", _
                                  "Relatório de Sub-Grupos Cadastrados", Nothing, "", 0)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Rotina de Alteração de Registros
    ''' </summary>
    ''' <remarks></remarks>

    Private Sub Alterar()

        Try

            ' Verifica permissão do Usuário para Alterar dados no form
            If Not btn_Editar.Enabled Then Exit Sub

            ' Configura a Barra de Ferramentas para permitir Alterar Registro
            Call Controla_Botoes(3)

            ' Ajusta o foco no primeiro campo
            If txt_Codigo.Enabled Then txt_Codigo.Focus()

            ' Apresenta mensagem de Aplicação Preparada...
            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Rotina de Cancelamento de Alterações
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Cancelar()

        Try

            ' Verifica se foi pesquisado algum sub-grupo...
            If IsNumeric(txt_Codigo.Text) Then   ' Verifica se código é numérico...

                ' Atualiza variável Codigo_Pesquisado com o valor do código (txt_Codigo.Text)
                Codigo_Pesquisado = txt_Codigo.Text

                ' Chama rotina para apresentar o registro cancelado (Mesmos dados do último pesquisado)
                Call Localizar()

            Else ' Caso o código informado não seja numérico...

                ' Chama rotina que limpa o formulário (Type_Cast)
                Call Type_Cast(Me)

                ' Configura os botões da barra de ferramentas
                Call Controla_Botoes(1)

            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Rotina de Exclusão de Registros
    ''' </summary>
    ''' <remarks></remarks>

    Private Sub Excluir()

        Try

            ' Verifica permissão do Usuário para Alterar dados no form
            If Not btn_Excluir.Enabled Then Exit Sub

            ' Configura o botão da mensagem para "Aguarde..."
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(txt_Codigo.Text) Then  ' Verifica se o Sub-Grupo já foi salvo no Banco de Dados...

                ' Mensagem e escolha do usuário...
                If MsgBox("Confirma Exclusão do Sub-Grupo : " & txt_SubGrupo.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

                ' Inicia o objeto de Loading
                Call Loading_Inicia(False)

                ' Exclui o Registro Principal...
                Call Deleta_Dados("TBL_MATERIAIS_SUBGRUPO_REGRAS_VENDA", "(CD_SUBGRUPO = " & txt_Codigo.Text & ")")
                Call Deleta_Dados("TBL_MATERIAIS_SUBGRUPO", "(CD_SUBGRUPO = " & txt_Codigo.Text & ")")


            Else

                ' Abandono do Cadastro...
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + _
                         MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

            End If

            ' Rotina que limpa o Cadastro e desfaz as chaves...
            Call Novo(2)

            ' Ajusta o foco no primeiro campo
            If txt_Codigo.Enabled Then txt_Codigo.Focus()

            ' Apresenta mensagem de Aplicação Preparada...
            frm_Principal.st_Status.Text = "Pronto."


        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

End Class
