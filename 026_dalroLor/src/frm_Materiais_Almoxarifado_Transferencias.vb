Imports System.ComponentModel
Imports System.Data.Common
Imports System.Data.SqlClient
Imports System.Runtime.CompilerServices
Imports ADODB
Imports Newtonsoft.Json
Imports Mivorio.Empresarial.BD
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.IntegracaoBigData
Imports Mivorio.Empresarial.Repositorio

Partial Public Class frm_Materiais_Almoxarifado_Transferencias
    Inherits System.Windows.Forms.Form

    Friend WithEvents txt_Lote As System.Windows.Forms.TextBox
    Friend WithEvents btn_Lote As System.Windows.Forms.Button
    Friend WithEvents lbl_Lote As System.Windows.Forms.Label
    Friend WithEvents lkb_Lote As System.Windows.Forms.LinkLabel
    Friend WithEvents CD_ITEM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_MATERIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_IDENTIFICACAO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_MATERIAL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_ALMOXARIFADO_SAIDA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_ALMOXARIFADO_SAIDA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_ALMOXARIFADO_ENTRADA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_ALMOXARIFADO_ENTRADA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CD_LOTE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DS_LOTE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NR_QUANTIDADE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BTN_EXCLUIR_PRODUTO As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents CD_ID As System.Windows.Forms.DataGridViewTextBoxColumn

    'VARIAVEIS DE USO TOTAL NAS SUBS

    'NIVEL DE PERMISSÕES DO USUARIO

    'USUARIO COM NIVEL DE ALTERAR
    '==> HABILITA BOTAO EDITAR
    '==> MODIFICAR DADOS NO BANCO

    'USUARIO COM NIVEL DE EXCLUIR
    '==> HABILITA BOTAO EXCLUIR
    '==> EXCLUIR DADOS DO BANCO

    'USUARIO COM NIVEL DE INCLUSÃO
    '==> HABILITA BOTAO NOVO E SALVAR
    '==> INCLUIR DADOS NO BANCO

    'FUNCAO RESPONSAVEL POR RETORNAR O NIVEL DE PERMISSÃO DO USUÁRIO
    Private Function Get_Permissao_User_OLD() As Byte
        ' Opens TbPermissoes with the current user's row for this form. Controla_Botoes and
        ' Relatorio read X_INCLUIR, X_ALTERAR and X_EXCLUIR from it, so it must be open before
        ' either of them runs.
        Try
            'CARREGA NIVEL DE PERMISSÃO
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' Lets the status text paint before the query blocks the UI thread.
            Application.DoEvents()

            'ABRE O RECORDSET
            Dim Sql As String = ""

            'MONTA AS PERMISSÕES
            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
                ' The row is matched on Me.Name, so renaming the form changes which permission row
                ' is found.
                Sql = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
                Call Procedures.Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, Sql)
            End With
            Sql = String.Empty

            'DESATIVA FUNÇÕES DO FORMULÁRIO DEVIDO A PERMISSÃO DO USUÁRIO
            'NÍVEL 1 - USUARIO COM PERMISSAO TOTAL
            'NÍVEL 2 - USUARIO SEM PERMISSAO DE INCLUSÃO, EXCLUSÃO OU ALTERAÇÃO
            'NÍVEL 3 - USUARIO SEM PERMISSAO DE INCLUSÃO E EXCLUSÃO
            'NÍVEL 4 - USUARIO SEM PERMISSAO DE ALTERAÇÃO E EXCLUSÃO
            'NÍVEL 5 - USUARIO SEM PERMISSAO DE INCLUSAO
            'NÍVEL 6 - USUARIO SEM PERMISSAO DE ALTERAÇÃO
            'NÍVEL 7 - USUARIO SEM PERMISSAO DE EXCLUSAO
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If

        Catch EX As System.Exception
            Call Procedures.Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function

    'CARREGA IMAGENS DA TELA
    Private Sub Carrega_Imagens()
        Try
            Me.bar_Menu.ImageList = frm_Principal.img_Menus

            Me.btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            Me.btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            Me.btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            Me.btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            Me.btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            Me.btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            Me.btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            Me.btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            Me.btn_Numero_Serie.Image = frm_Principal.img_Menus.Images(10)
            Me.btn_Copiar.Image = frm_Principal.img_Menus.Images(31)
            Me.btn_Finalizar.Image = frm_Principal.img_Menus.Images(11)
            Me.btn_CancelaOP.Image = frm_Principal.img_Menus.Images(22)
            Me.btn_Importar_Contagem.Image = frm_Principal.img_Menus.Images(78)
            Me.btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
            Me.btn_ImportarDocumentos.Image = frm_Principal.img_Menus.Images(71)

        Catch EX As System.Exception
            Call Procedures.Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    'ATIVAR CONTROLES DO MENU DE ACORDO COM O TIPO DE OPERAÇÃO

    'FUNCAO = 1 ==> CARREGAMENTO DO FORMULÁRIO
    'FUNCAO = 2 ==> FUNÇÃO SALVAR REGISTRO
    'FUNCAO = 3 ==> FUNÇÃO EXCLUIR REGISTRO
    'FUNCAO = 4 ==> FUNÇÃO EDITAR REGISTRO
    'FUNCAO = 5 ==> FUNÇÃO CANCELAR REGISTRO
    'FUNCAO = 6 ==> FUNÇÃO CARREGAR REGISTRO
    'FUNCAO = 7 ==> FUNÇÃO NOVO REGISTRO
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            'CARREGA NIVEL DE PERMISSÃO
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."

            Application.DoEvents()

            Me.Tag = ""

            'DESATIVA FUNÇÕES DO FORMULÁRIO DEVIDO A PERMISSÃO DO USUÁRIO
            'NÍVEL 1 - USUARIO COM PERMISSAO TOTAL
            'NÍVEL 2 - USUARIO SEM PERMISSAO DE INCLUSÃO, EXCLUSÃO OU ALTERAÇÃO
            'NÍVEL 3 - USUARIO SEM PERMISSAO DE INCLUSÃO E EXCLUSÃO
            'NÍVEL 4 - USUARIO SEM PERMISSAO DE ALTERAÇÃO E EXCLUSÃO
            'NÍVEL 5 - USUARIO SEM PERMISSAO DE INCLUSAO
            'NÍVEL 6 - USUARIO SEM PERMISSAO DE ALTERAÇÃO
            'NÍVEL 7 - USUARIO SEM PERMISSAO DE EXCLUSAO
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then

                ' Read-only users get every field and all four edit buttons locked, whatever
                ' command was passed.
                Call Procedures.Habilita_Campo(2, Me)

                Me.btn_Novo.Enabled = False
                Me.btn_Salvar.Enabled = False
                Me.btn_Editar.Enabled = False
                Me.btn_Excluir.Enabled = False

            Else

                ' Only commands 1, 3 and 4 are handled here. Any other value changes only the
                ' status text, Tag and the lot box. Alterar passes 3 to enter edit mode, and
                ' Cancelar passes 1 to reset a new record.
                Select Case Comando

                    Case 1

                        'SE PERMITE INCLUIR NOVOS REGISTROS HABILITA O BOTÃO
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then

                            Call Procedures.Habilita_Campo(1, Me)
                            Me.btn_Salvar.Enabled = True
                            ' Excluir is enabled in new-record mode because Excluir on a record
                            ' without a numeric code asks to cancel the entry instead of deleting.
                            Me.btn_Excluir.Enabled = True

                        Else

                            Call Procedures.Habilita_Campo(2, Me)
                            Me.btn_Salvar.Enabled = False
                            Me.btn_Excluir.Enabled = False

                        End If

                        Call Procedures.Configura_Campos(Me)

                        ' One-element arrays mark "no prior snapshot" for the Length > 1 test in
                        ' command 4.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        ReDim Vetor_Dados_Atual_Itens(0)
                        ReDim Vetor_Dados_Anterior_Itens(0)

                        Me.btn_Novo.Enabled = False
                        Me.btn_Editar.Enabled = False
                        Me.btn_Cancelar.Enabled = True

                        Me.ed_NrItens.Text = 0

                        frm_Principal.st_Status.Text = "Buscando dados da Filial."
                        Me.ed_Filial.Text = Codigo_Filial
                        ' The Validating handlers are called directly to fill the fields that
                        ' depend on branch and status. The Cancel flag they may set in Args is
                        ' never checked.
                        Dim Args As New CancelEventArgs
                        Call ed_Filial_Validating(Me, Args)

                        frm_Principal.st_Status.Text = "Validando Status."
                        ' New transfers start at status 1. Alterar refuses to edit status 2.
                        Me.ed_Status.Text = "1"
                        Call ed_Status_Validating(Me, Args)

                        txt_DescCampo = ""

                        Call Formata_Campos()

                        frm_Principal.ErrorProvider.Clear()

                    Case 3

                        'RECEBE VALORES DO REGISTRO SELECIONADO NA GRADE
                        'HABILITA CAMPOS PARA ALTERAR OS DADOS
                        'MUDA BOTÃO EDITAR PARA SALVAR
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then

                            Call Procedures.Habilita_Campo(1, Me)
                            Me.btn_Salvar.Enabled = True
                            Me.btn_Editar.Enabled = False

                            Call Procedures.Configura_Campos(Me)

                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then

                                Me.btn_Excluir.Enabled = True

                            Else

                                Me.btn_Excluir.Enabled = False

                            End If

                            Me.btn_Cancelar.Enabled = True

                        End If

                    Case 4

                        ' View mode after saving or loading: fields are locked and the item entry
                        ' boxes are cleared.
                        Call Procedures.Habilita_Campo(2, Me)

                        Me.ed_Item.Text = ""
                        Me.txt_NrQuantidade.Text = ""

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

                        frm_Principal.ErrorProvider.Clear()

                        ' The order matters. The new snapshot is compared with the previous one
                        ' before the previous is replaced. Swapping these steps would make history
                        ' compare a snapshot with itself.
                        Vetor_Dados_Atual = Procedures.Carrega_Vetor_Dados_Tela(Me)

                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Procedures.Grava_Vetor_Dados_Tela(Me, "TBL_MATERIAIS_ALMOXARIFADO_TRANSFERENCIAS", Me.lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If

                        ' Arrays are reference types, so both fields point to the same array until
                        ' the next Carrega_Vetor_Dados_Tela call replaces Vetor_Dados_Atual.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select

            End If

            ' aqui tem que verificar se a funcionalidade esta habilitada
            If utilizaControleLote = False Then
                txt_Lote.Enabled = False
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch EX As System.Exception
            Call Procedures.Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    'IMPRIME O RELATÓRIO
    Private Sub Relatorio()
        Try

            ' The report filter needs a numeric code, so an unsaved record is saved first. If the
            ' code is still not numeric afterwards, no report is printed.
            If Not IsNumeric(Me.lbl_Cod.Text) Then

                Call Gravar(0)

                If Not IsNumeric(Me.lbl_Cod.Text) Then

                    Exit Sub

                End If

            Else

                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    ' A disabled Editar button means the record is in edit mode. The user may
                    ' decline the save and print the stored data instead.
                    If Not btn_Editar.Enabled Then
                        If MsgBox("Salvar Registro?", vbQuestion + vbYesNo, My.Application.Info.Title) = vbYes Then
                            Call Gravar(0)
                        End If
                    End If
                End If

            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."

            Application.DoEvents()

            frm_Chamou = Me.Name

            Procedures.Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' Limits the report to this transfer. For example, code 57 gives
            ' "{SEL_MATERIAIS_ALMOXARIFADO_TRANSFERENCIAS.CD_TRANSFERENCIA} = 57".
            Ds_Formula_Relatorio = "{SEL_MATERIAIS_ALMOXARIFADO_TRANSFERENCIAS.CD_TRANSFERENCIA} = " & lbl_Cod.Text

            Call Procedures.Centra_Relatorio("rel_Materiais_Almoxarifado_Transferencias.lay", _
                             "DADOS DA TRANSFERÊNCIA ENTRE ALMOXARIFADOS.", _
                            "Relatório de Transferência entre Almoxarifados", _
                            Nothing, _
                            "", _
                            0)

        Catch EX As System.Exception
            Call Procedures.Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    'ALTERAR => Comando 3
    Private Sub Alterar()
        Try

            ' Status 2 is a finalized transfer, and this check runs before the period check.
            If ed_Status.Text = 2 Then

                Call MsgBox("Atenção... Transferência Nr. " & lbl_Cod.Text & " FINALIZADA." & Chr(13) &
                            "IMPOSSÍVEL FAZER ALTERAÇÕES.", vbExclamation, My.Application.Info.Title)
                Exit Sub

            End If

            ' True stops the edit. No message is shown from this method.
            Dim Situacao_Periodo As Boolean = Funcoes.Get_Situacao_Periodo_Contabil_Fiscal(Codigo_Empresa, ed_Filial.Text, txt_DtTransferencia.Text)
            If Situacao_Periodo = True Then

                Exit Sub

            End If

            'RECEBE VALORES DO REGISTRO SELECIONADO NA GRADE
            'HABILITA CAMPOS PARA ALTERAR OS DADOS
            'MUDA BOTÃO EDITAR PARA SALVAR
            If btn_Editar.Enabled = False Then

                Exit Sub

            End If

            Call Controla_Botoes(3)

            If ed_Filial.Enabled = True Then

                ed_Filial.Focus()

            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch EX As System.Exception
            Call Procedures.Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    'CANCELAR => Comando 4
    Private Sub Cancelar()

        Try
            'SE O CÓDIGO DO ITEM FOR NÚMERICO
            'CHAMA O CÓDIGO PARA LOCALIZAR O ITEM
            'SENÃO CANCELA O NOVO ITEM
            If IsNumeric(Me.lbl_Cod.Text) = True Then

                Codigo_Pesquisado = Me.lbl_Cod.Text

                Call Localizar()

            Else

                Call Procedures.Type_Cast(Me)

                Call Controla_Botoes(1)

            End If

        Catch EX As System.Exception
            Call Procedures.Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    'EXCLUIR => Comando 5
    Private Sub Excluir()
        Try

            ' This check also blocks calls made from code while the button is disabled.
            If btn_Excluir.Enabled = False Then

                Exit Sub

            End If

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."

            Application.DoEvents()

            If IsNumeric(Me.lbl_Cod.Text) = True Then

                ' The closed-period check applies only to saved transfers. Cancelling a new entry
                ' skips it.
                Dim Situacao_Periodo As Boolean = Funcoes.Get_Situacao_Periodo_Contabil_Fiscal(Codigo_Empresa, ed_Filial.Text, txt_DtTransferencia.Text)
                If Situacao_Periodo = True Then

                    Exit Sub

                End If

                ' The default button is No, so pressing Enter does not delete.
                If MsgBox("Confirma Exclusão da Transferência : " & lbl_Cod.Text & "?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then

                    Exit Sub

                Else

                    Call Procedures.Loading_Inicia(False)

                    ' Serial numbers, keyed by CD_LANCAMENTO holding the transfer code, are
                    ' removed first, then the items, and the header last. This way child rows are
                    ' never left after their header is gone.
                    Call Procedures.Deleta_Dados("TBL_TRANSFERENCIA_ALMOXARIFADO_NUMERO_SERIE", $"CD_LANCAMENTO = {Me.lbl_Cod.Text}")

                    'DELETA ITENS
                    Call Procedures.Deleta_RegTabela("TBL_MATERIAIS_ALMOXARIFADO_TRANSFERENCIAS_ITENS",
                                     "CD_TRANSFERENCIA",
                                     Me.lbl_Cod.Text)

                    'DELETA O REGISTRO
                    Call Procedures.Deleta_Dados("TBL_MATERIAIS_ALMOXARIFADO_TRANSFERENCIAS",
                                     "(CD_TRANSFERENCIA = " & Me.lbl_Cod.Text & ")")

                End If

            Else

                If MsgBox("Cancelar Cadastro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbNo Then

                    Exit Sub

                End If

            End If

            ' Runs after both a delete and a cancelled new entry, so the form always ends in a
            ' cleared state.
            Call Novo(2)

            If ed_Filial.Enabled = True Then

                ed_Filial.Focus()

            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch EX As System.Exception
            Call Procedures.Trata_Erros(EX.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
