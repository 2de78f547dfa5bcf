' A Windows Forms screen that edits the standard sales-contract clauses stored for the user's
' company and branch in TBL_CONTRATOS_CONFIGURACAO_PADRAO, and can delete or print that setup. On
' load it looks up an existing setup. If it finds one, Localizar reads it through the
' SEL_CONTRATOS_CONFIGURACAO_PADRAO view; if not, Novo fills the screen with template clause text.
' Toolbar clicks are turned into the matching shortcut key, so every action runs through the
' single KeyDown handler. TbContrato stays open between Localizar and Gravar, and lbl_Cod holding
' a number is what marks the screen as an existing row rather than a new one. Button states double
' as edit-mode flags: a disabled btn_Editar means unsaved changes may exist, and a disabled
' btn_Salvar makes Gravar do nothing.
Imports ADODB
Imports System.ComponentModel
Imports System.Reflection

Public Class frm_Contrato_Venda_Padrao

    '********************************************************************************************************
    '* OBJETIVO: Formulário de Contrato Padrão para Vendas
    '*
    '* Criação do Fonte                              23/11/2022
    '********************************************************************************************************

    Dim TbContrato As New ADODB.Recordset
    ''' <summary>
    ''' Permission flags X_INCLUIR, X_ALTERAR and X_EXCLUIR for this form. They are read by
    ''' Controla_Botoes, Relatorio and FormClosing, so Get_Permissao_Usuario must fill this
    ''' recordset in Load before any of those run.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset

#Region "Rotinas de Uso no Programa"

    ''' <summary>
    ''' Takes the toolbar and button icons from the main form's shared image list, so this screen
    ''' matches the others. The icons are fixed by index, so the order of img_Menus decides which
    ''' picture each button gets.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try

            bar_Menu.ImageList = frm_Principal.img_Menus

            btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)

        Catch ex As Exception
            ' Every routine here uses the same catch pattern: the exception message plus the
            ' current method name goes to Trata_Erros, and the error is not rethrown to the
            ' caller.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Puts the screen into a mode by setting field editability and toolbar buttons from the
    ''' requested Comando and the user's permissions. Only 1, 3 and 4 have branches; any other value
    ''' just updates the status text.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        '********************************************************************************************************
        '*                                 ROTINA DE CONFIGURAÇÃO DOS BOTÕES NO MENU
        '* 
        '* COMANDO =  
        '*           0 - SEM FORMATAÇÃO
        '*           1 - QUANDO USAR O NOVO
        '*           2 - QUANDO LIBERAR AS EDIÇÕES
        '*           3 - QUANDO USAR A EDIÇÃO
        '*           4 - QUANDO USAR O SALVAR
        '*           5 - QUANDO USAR O CANCELAR
        '* 
        '********************************************************************************************************

        Try
            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()
            ' A user with none of the three rights always gets a read-only screen, whatever
            ' Comando was passed, and the mode branches below are skipped.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    ' New-record mode. The default clause text and the branch lookup below run
                    ' even when the user lacks X_INCLUIR; in that case the fields stay locked and
                    ' Salvar stays off.
                    Case 1
                        'NOVO
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            ' Habilita_Campo gets 1 on the paths that also turn Salvar on, and 2
                            ' on the paths that turn it off.
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        'DADOS DA EMPRESA ENTRE OUTROS PARAMETROS DEFAULTS
                        frm_Principal.st_Status.Text = "Buscando dados da Filial."
                        ' New records default to the logged-in branch. Validating is then called
                        ' directly to fill lbl_Filial and set or clear the error icon; the Cancel
                        ' flag of the throwaway CancelEventArgs is ignored here.
                        ed_Filial.Text = Codigo_Filial
                        Call ed_Filial_Validating(Me, New System.ComponentModel.CancelEventArgs)
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        'DADOS DO PARAGRFO PADRÃO DO CONTRATO (SERÃO EDITAVEIS PARA CADA USUÁRIO PROPRIÉTÁRIO DO CADASTRO)
                        txt_Clausula_Primeira.Text = "O objeto do presente contrato é a venda do seguinte equipamento: NOME DO PRODUTO conforme orçamento nº. 000000000"
                        ' The second clause is built in two assignments, with the
                        ' payment-instalment line appended after a line break. All of this
                        ' template text is placeholder wording, with zeros and X marks the user is
                        ' expected to overwrite before saving.
                        txt_Clausula_Segunda.Text = "O preço total do equipamento, objeto de presente contrato, é de R$ 0,00 (ZERO REAIS), valor que será pago pela COMPRADORA nos seguintes prazos e condições:"
                        txt_Clausula_Segunda.Text = txt_Clausula_Segunda.Text & vbNewLine & " 1: 0,00 (ZERO REAIS) com vencimento para o dia 99/99/9999 correspondente à 000% do valor do objeto do presente instrumento de Compra e Venda."
                        txt_Clausula_Terceira.Text = "A compradora obriga-se pela retirada do equipamento objeto do presente contrato,  na sede da VENDEDORA, na cidade de XXXXX/XX, assim que o equipamento estiver disponível, no prazo de aproximadamente 00000.(verificar)."
                        txt_Clausula_Quarta.Text = "Todas as despesas de transportes, seguro do equipamento, translado, alimentação e estadia do técnico, serão de exclusiva responsabilidade da COMPRADORA."
                        txt_Clausula_Quinta.Text = "A instalação do equipamento objeto deste contrato ficará por conta da VENDEDORA, enviando um técnico capacitado, assim que o equipamento estiver em local definido, com ponto de ar e energia efetivados, e com aproximadamente 10.000 caixas para regulagem do equipamento."
                        txt_Paragrafo_Primeiro.Text = "Para melhor efetuar o treinamento dos operadores, recomendamos um estoque de caixas suficientes para 02 (dois) dias de trabalho."
                        txt_Clausula_Sexta.Text = "A VENDEDORA garante a qualidade do equipamento contra eventuais defeitos de fabricação, pelo prazo de 30 DIAS."
                        txt_Clausula_Setima.Text = "Em garantia as obrigações principais e acessórias ora assumidas, a COMPRADORA, disponibiliza em alienação fiduciária, o objeto do presente contrato, descrito na CLÁUSULA PRIMEIRA, permitindo a VENDEDORA sua imediata remoção no caso de inadimplemento, que poderá promover processo de execução ou, na qualidade de proprietária fiduciária, sem qualquer consulta ou anuência do inadimplente, poderá vender o bem, aplicando o produto da venda na amortização de seu crédito e reembolso das despesas decorrentes da cobrança, entregando o saldo, se houver, ao COMPRADORA."
                        txt_Paragrafo_Unico.Text = "Havendo inadimplemento por parte da COMPRADORA, sem prejuízo as termos da cláusula supra, fica anuído a liquidação antecipado dos valores contratados, acrescidos de multa de de 2% (dois por cento) do valor do débito, respondendo também pelas despesas judiciais e honorários advocatícios de 20% (vinte por cento) do valor do crédito."
                        txt_Paragrafo_Segundo.Text = "Que a Vendedora tem como objetivo periodicamente realizar visita técnica para verificar e auxiliar no funcionamento do equipamento sem custo ao comprador, mas que quando solicitado a visita técnica por algum problema alheio ao funcionamento do mesmo o cliente assumirá as despesa de translado, alimentação do técnico."
                        txt_Clausula_Oitava.Text = "Que se por ventura o financimento não vier a ser liberado dentro do prazo de trinta dias, fica de inteira reponsabilidade da compradora em efetuar o pagamento do valor financiado."
                        txt_Clausula_Nona.Text = "Elegem o foro da comarca de XXXXX/XX, para apreciar e julgar toda e qualquer questão porventura emergem do presente contrato."
                        'FOCA NO PRIMEIRO DADO DA ABA
                        If txt_Clausula_Primeira.Enabled Then txt_Clausula_Primeira.Focus()
                        ' Clears error icons left from the previous record so they do not block
                        ' the next Gravar through Verifica_ErrorProvider.
                        frm_Principal.ErrorProvider.Clear()
                    ' Edit mode. Without X_ALTERAR nothing changes, so the screen stays in
                    ' whatever mode it was already in. With it, Excluir follows X_EXCLUIR on its
                    ' own.
                    Case 3
                        'EDITAR
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If
                            btn_Cancelar.Enabled = True
                        End If
                    ' Read mode after a save or a load. Novo and Editar follow their own rights,
                    ' and Salvar, Excluir and Cancelar are turned off, so btn_Editar being enabled
                    ' afterwards signals there are no pending edits.
                    Case 4
                        'SALVAR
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
                        frm_Principal.ErrorProvider.Clear()
                End Select
            End If
            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Prints the current setup. A record that is not saved yet is saved first, because the report
    ''' filter needs a stored CD_CONFIGURACAO.
    ''' </summary>
    Private Sub Relatorio()
        '********************************************************************************************************
        '*                             Classe de Configurando do Relatório de Saída
        '********************************************************************************************************
        Try
            ' A non-numeric lbl_Cod means the record is new. If Gravar fails or is blocked by
            ' validation, lbl_Cod stays non-numeric and printing is abandoned.
            If IsNumeric(lbl_Cod.Text) = False Then
                Call Gravar(0)
                If IsNumeric(lbl_Cod.Text) = False Then
                    Exit Sub
                End If
            Else
                ' Existing record with edit mode open (btn_Editar disabled): the user is asked
                ' whether to save first, and declining prints the stored version.
                If TbPermissoes.Fields("X_ALTERAR").Value = True AndAlso btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then Call Gravar(0)
                End If
            End If
            st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()
            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' The report formula picks the row by code. For example, with lbl_Cod "7" the filter
            ' becomes {SEL_CONTRATOS_CONFIGURACAO_PADRAO.CD_CONFIGURACAO} = 7.
            Ds_Formula_Relatorio = "{SEL_CONTRATOS_CONFIGURACAO_PADRAO.CD_CONFIGURACAO} = " & lbl_Cod.Text
            Call Centra_Relatorio("rel_Contratos.lay", "CONFIGURAÇÃO CONTRATO DE VENDA.", "Relatório de Configuração Contrato de Venda", New Opcoes_Relatorio(True, True), "", 0)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Switches the loaded record into edit mode and puts the cursor on the first clause.
    ''' </summary>
    Private Sub Alterar()
        Try
            If btn_Editar.Enabled = False Then Exit Sub 'sai da rotina se não tiver permissão ou se já estiver liberado a edição do campo
            Call Controla_Botoes(3)
            If txt_Clausula_Primeira.Enabled Then txt_Clausula_Primeira.Focus()
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Discards unsaved changes. A saved record is reloaded from the database through Localizar,
    ''' using Codigo_Pesquisado as the hand-off; a new record is reset to the default template.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(lbl_Cod.Text) Then
                Codigo_Pesquisado = lbl_Cod.Text
                Call Localizar()
            Else
                ' Controla_Botoes(1) rewrites the template text after Type_Cast, which is the same
                ' order Novo uses.
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the stored setup or abandons a new one, then starts a fresh new record in either
    ''' case.
    ''' </summary>
    Private Sub Excluir()
        '********************************************************************************************************
        '*                                      EXCLUIR
        '********************************************************************************************************
        Try
            If btn_Excluir.Enabled = False Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()
            If IsNumeric(lbl_Cod.Text) Then
                ' DefaultButton2 makes No the default answer, so pressing Enter does not delete.
                If MsgBox("Confirma Exclusão das Configurações : " & lbl_Cod.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
                Call Loading_Inicia(False)
                'DELETA AS CONFIGURAÇÕES DO CONTRATO DE VENDAS PADRÃO PARA O USUÁRIO
                Call Deleta_Dados("TBL_CONTRATOS_CONFIGURACAO_PADRAO", "(CD_CONFIGURACAO = " & lbl_Cod.Text & ")")
            Else
                ' With no saved row there is nothing to delete, so the question is only whether to
                ' throw away what was typed.
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            End If
            ' Novo(2) skips the save prompt, because the record is gone or abandoned. It also
            ' closes TbContrato so the next Gravar opens a fresh empty recordset.
            Call Novo(2)
            If txt_Clausula_Primeira.Enabled Then txt_Clausula_Primeira.Focus()
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the screen into TBL_CONTRATOS_CONFIGURACAO_PADRAO, inserting when lbl_Cod is not
    ''' numeric and updating the open row otherwise. Comando 0 also returns the buttons to read
    ''' mode; every call shown passes 0.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        '************************************************************************************************************
        '*                                   Classe de Gravação
        '************************************************************************************************************
        Try
            ' A disabled Salvar means the user cannot save or is not editing. Callers such as Novo
            ' check btn_Salvar after the call to learn whether the save went through.
            If btn_Salvar.Enabled = False Then Exit Sub 'sai da rotina se não tiver permissão ou se já estiver liberado a edição do campo
            ' SendKeys only queues the Tab; it is processed when messages are pumped, for example
            ' at the DoEvents below, so the focused field's Validating can raise its error icon
            ' before the checks.
            SendKeys.Send("{TAB}") 'GERA UM TAB VIRTUAL PARA PODER CAPTURAR A INDEXAÇÃO ATUAL
            'VALIDANDO CAMPOS OBRIGATÓRIOS (CÓDIGO DA FILIAL)
            st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' The branch code is the only required field. Any error icon on the form, including
            ' this one, stops the save in the next block.
            If IsNumeric(ed_Filial.Text) = False Then
                Call Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            'IDENTIFICANDO SE HÁ CAMPOS COM ERROS NO FORMULÁRO
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If
            'ROTINA DE GRAVAÇÃO
            st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            'PREPARA O RECORDSET PARA RECEBER OS DADOS
            Dim Sql As String = ""
            With TbContrato
                ' With the recordset closed (State 0), the filter CD_CONFIGURACAO = 0 is used to
                ' get an updatable recordset with the table's columns, ready for AddNew.
                If .State = 0 Then
                    Sql = "SELECT * FROM DBO.TBL_CONTRATOS_CONFIGURACAO_PADRAO WHERE (CD_CONFIGURACAO = 0)"
                    .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    Sql = String.Empty
                ElseIf IsNumeric(lbl_Cod.Text) = False Then
                    .Close()
                    Sql = "SELECT * FROM DBO.TBL_CONTRATOS_CONFIGURACAO_PADRAO WHERE (CD_CONFIGURACAO = 0)"
                    .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    Sql = String.Empty
                End If
                'GRAVANDO DADOS SOBRE USUÁRIO DO PROGRAMA
                If IsNumeric(lbl_Cod.Text) = False Then
                    ' AddNew is done only for inserts. For updates the field assignments below
                    ' edit the row Localizar left current, so TbContrato must still be positioned
                    ' there.
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario 'SOMENTE NAS INCLUSÕES
                End If
                ' Company, branch and last-updating user are written on every save; the creating
                ' user CD_USUARIO is set only on insert.
                .Fields("CD_EMPRESA").Value = Codigo_Empresa
                .Fields("CD_FILIAL").Value = ed_Filial.Text
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario

                'GRAVA OS DADOS
                If Trim(txt_Clausula_Primeira.Text) <> "" Then
                    ' Each clause is stored as typed, but blank or whitespace-only text is stored
                    ' as DBNull. For example, a clause of "   " trims to "" and saves as NULL.
                    .Fields("DS_CLAUSULA_PRIMEIRA").Value = txt_Clausula_Primeira.Text
                Else
                    .Fields("DS_CLAUSULA_PRIMEIRA").Value = DBNull.Value
                End If

                'CLAUSULA SEGUNDA
                If Trim(txt_Clausula_Segunda.Text) <> "" Then
                    .Fields("DS_CLAUSULA_SEGUNDA").Value = txt_Clausula_Segunda.Text
                Else
                    .Fields("DS_CLAUSULA_SEGUNDA").Value = DBNull.Value
                End If

                'CLAUSULA TERCEIRA
                If Trim(txt_Clausula_Terceira.Text) <> "" Then
                    .Fields("DS_CLAUSULA_TERCEIRA").Value = txt_Clausula_Terceira.Text
                Else
                    .Fields("DS_CLAUSULA_TERCEIRA").Value = DBNull.Value
                End If

                'CLAUSULA QUARTA
                If Trim(txt_Clausula_Quarta.Text) <> "" Then
                    .Fields("DS_CLAUSULA_QUARTA").Value = txt_Clausula_Quarta.Text
                Else
                    .Fields("DS_CLAUSULA_QUARTA").Value = DBNull.Value
                End If

                'CLAUSULA QUINTA
                If Trim(txt_Clausula_Quinta.Text) <> "" Then
                    .Fields("DS_CLAUSULA_QUINTA").Value = txt_Clausula_Quinta.Text
                Else
                    .Fields("DS_CLAUSULA_QUINTA").Value = DBNull.Value
                End If

                'CLAUSULA SEXTA
                If Trim(txt_Clausula_Sexta.Text) <> "" Then
                    .Fields("DS_CLAUSULA_SEXTA").Value = txt_Clausula_Sexta.Text
                Else
                    .Fields("DS_CLAUSULA_SEXTA").Value = DBNull.Value
                End If

                'CLAUSULA SETIMA
                If Trim(txt_Clausula_Setima.Text) <> "" Then
                    .Fields("DS_CLAUSULA_SETIMA").Value = txt_Clausula_Setima.Text
                Else
                    .Fields("DS_CLAUSULA_SETIMA").Value = DBNull.Value
                End If

                'CLAUSULA OITAVA
                If Trim(txt_Clausula_Oitava.Text) <> "" Then
                    .Fields("DS_CLAUSULA_OITAVA").Value = txt_Clausula_Oitava.Text
                Else
                    .Fields("DS_CLAUSULA_OITAVA").Value = DBNull.Value
                End If

                'CLAUSULA NONA
                If Trim(txt_Clausula_Nona.Text) <> "" Then
                    .Fields("DS_CLAUSULA_NONA").Value = txt_Clausula_Nona.Text
                Else
                    .Fields("DS_CLAUSULA_NONA").Value = DBNull.Value
                End If


                'PARAGRAFO UNICO
                If Trim(txt_Paragrafo_Unico.Text) <> "" Then
                    .Fields("DS_PARAGRAFO_UNICO").Value = txt_Paragrafo_Unico.Text
                Else
                    .Fields("DS_PARAGRAFO_UNICO").Value = DBNull.Value
                End If

                'PARAGRAFO SEGUNDO
                If Trim(txt_Paragrafo_Segundo.Text) <> "" Then
                    .Fields("DS_PARAGRAFO_SEGUNDO").Value = txt_Paragrafo_Segundo.Text
                Else
                    .Fields("DS_PARAGRAFO_SEGUNDO").Value = DBNull.Value
                End If

                'PARAGRAFO PRIMEIRO
                If Trim(txt_Paragrafo_Primeiro.Text) <> "" Then
                    .Fields("DS_PARAGRAFO_PRIMEIRO").Value = txt_Paragrafo_Primeiro.Text
                Else
                    .Fields("DS_PARAGRAFO_PRIMEIRO").Value = DBNull.Value
                End If


                'GRAVA DADOS PADRÕES (INDEPENDENTE SE FOR INSERT OU EDIT)
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4) : .Update()
            End With

            st_Status.Text = "Gravação Concluída com Sucesso."
            ' Read mode is restored only after Update succeeds; an exception jumps to the catch
            ' and leaves edit mode and Salvar enabled.
            If Comando = 0 Then Call Controla_Botoes(4)
            ' For an insert, the code read back from the recordset is put in lbl_Cod. From then on
            ' the screen counts as an existing record, and later saves update that row.
            If IsNumeric(lbl_Cod.Text) = False Then lbl_Cod.Text = TbContrato.Fields("CD_CONFIGURACAO").Value
            st_Status.Text = "Pronto."
        Catch ex As Exception
            ' Cancels the pending AddNew or edit only when the recordset is open (State 1) and on
            ' a row, so a failed save does not carry half-set fields into the next attempt.
            If TbContrato.State = 1 AndAlso Not TbContrato.BOF AndAlso Not TbContrato.EOF Then TbContrato.CancelUpdate()
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the setup whose code is in the shared Codigo_Pesquisado into the screen and switches
    ''' to read mode. Callers set Codigo_Pesquisado just before calling.
    ''' </summary>
    Private Sub Localizar()
        '********************************************************************************************************
        '*                                      ROTINA DE BUSCA DO CONTRATO DE VENDA PADRÃO
        '********************************************************************************************************

        'VERIFICA SE HOUVE ALGUMA LOCALIZAÇÃO SUPERIOR
        Try
            ' Zero means no code was handed over, so the current screen is left as it is.
            If Codigo_Pesquisado = 0 Then Exit Sub
            ' Type_Cast runs before the query, so it acts on the screen contents from before the
            ' new values are written.
            Call Type_Cast(Me)
            st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()

            'PREPARA O RECORDSET PARA RECEBER OS DADOS
            Dim Sql As String = ""
            With TbContrato
                ' Reopening with the view's row keeps TbContrato positioned on this record, which
                ' Gravar later edits in place.
                If .State = 1 Then .Close()
                Sql = "SELECT * FROM DBO.SEL_CONTRATOS_CONFIGURACAO_PADRAO WHERE (CD_CONFIGURACAO = " & Codigo_Pesquisado & ")"
                .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                ' The hand-off code is reset right after use, so a later call without a new code
                ' returns early instead of reloading.
                Codigo_Pesquisado = 0
                Sql = String.Empty
                ' RecordCount is usable because Load set a client-side cursor. When no row
                ' matches, the fields and the button mode are left unchanged.
                If .RecordCount > 0 Then
                    st_Status.Text = "Aguarde... Carregando Dados do Contrato."
                    Application.DoEvents()

                    'IDENTIFICAÇÃO DA CONFIGURAÇÃO
                    If IsNumeric(.Fields("CD_CONFIGURACAO").Value) Then lbl_Cod.Text = .Fields("CD_CONFIGURACAO").Value
                    If IsNumeric(.Fields("CD_FILIAL").Value) Then ed_Filial.Text = .Fields("CD_FILIAL").Value

                    ' A NULL clause in the database leaves the textbox as it was after Type_Cast;
                    ' non-null text replaces it.
                    If Not IsDBNull(.Fields("DS_CLAUSULA_PRIMEIRA").Value) Then txt_Clausula_Primeira.Text = .Fields("DS_CLAUSULA_PRIMEIRA").Value
                    If Not IsDBNull(.Fields("DS_CLAUSULA_SEGUNDA").Value) Then txt_Clausula_Segunda.Text = .Fields("DS_CLAUSULA_SEGUNDA").Value
                    If Not IsDBNull(.Fields("DS_CLAUSULA_TERCEIRA").Value) Then txt_Clausula_Terceira.Text = .Fields("DS_CLAUSULA_TERCEIRA").Value
                    If Not IsDBNull(.Fields("DS_CLAUSULA_QUARTA").Value) Then txt_Clausula_Quarta.Text = .Fields("DS_CLAUSULA_QUARTA").Value
                    If Not IsDBNull(.Fields("DS_CLAUSULA_QUINTA").Value) Then txt_Clausula_Quinta.Text = .Fields("DS_CLAUSULA_QUINTA").Value
                    If Not IsDBNull(.Fields("DS_CLAUSULA_SEXTA").Value) Then txt_Clausula_Sexta.Text = .Fields("DS_CLAUSULA_SEXTA").Value
                    If Not IsDBNull(.Fields("DS_CLAUSULA_SETIMA").Value) Then txt_Clausula_Setima.Text = .Fields("DS_CLAUSULA_SETIMA").Value
                    If Not IsDBNull(.Fields("DS_CLAUSULA_OITAVA").Value) Then txt_Clausula_Oitava.Text = .Fields("DS_CLAUSULA_OITAVA").Value
                    If Not IsDBNull(.Fields("DS_PARAGRAFO_UNICO").Value) Then txt_Paragrafo_Unico.Text = .Fields("DS_PARAGRAFO_UNICO").Value
                    If Not IsDBNull(.Fields("DS_PARAGRAFO_PRIMEIRO").Value) Then txt_Paragrafo_Primeiro.Text = .Fields("DS_PARAGRAFO_PRIMEIRO").Value
                    If Not IsDBNull(.Fields("DS_PARAGRAFO_SEGUNDO").Value) Then txt_Paragrafo_Segundo.Text = .Fields("DS_PARAGRAFO_SEGUNDO").Value

                    If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                    If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value


                    'ATUALIZAÇÃO DOS RELACIONAMENTOS
                    st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                    Application.DoEvents()

                    'ATUALIZAÇÃO DOS USUÁRIOS QUE EFETUARAM O CADASTRO/ATUALIZAÇÃO
                    If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                    If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value

                    'ATUALIZAÇÃO FILIAL
                    If Not IsDBNull(.Fields("DS_FILIAL").Value) Then lbl_Filial.Text = .Fields("DS_FILIAL").Value

                    ' A successfully loaded record always ends in read mode; the user must press
                    ' Editar to change it.
                    Call Controla_Botoes(4)
                End If
            End With
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Starts a blank record. Comando 0 is a user request that first offers to save pending edits;
    ''' 2 comes from Excluir and also closes the current recordset. Every value ends with
    ''' Controla_Botoes(1).
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        '********************************************************************************************************
        '*                                     LIMPAR DADOS DA TELA 
        '* Comando = 0 não chama as rotinas do BOTÔES (default), 1 chama as rotinas de BOTÔES
        '********************************************************************************************************

        Try
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()
            ' The Novo button's state is checked only for user requests. A disabled btn_Editar is
            ' taken to mean an edit is open, so the save prompt appears only then.
            If Comando = 0 Then
                If btn_Novo.Enabled = False Then Exit Sub
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Call Gravar(0)
                        ' If Salvar is still enabled after Gravar, the save was blocked or failed,
                        ' so the current record is kept on screen instead of being cleared.
                        If btn_Salvar.Enabled Then Exit Sub
                    End If
                End If
            End If
            ' With TbContrato closed, the next Gravar takes its first branch and opens a new empty
            ' recordset for AddNew.
            If Comando = 2 Then If TbContrato.State = 1 Then TbContrato.Close()
            Call Type_Cast(Me)
            Call Controla_Botoes(1)
            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Eventos do Formulário"
    ''' <summary>
    ''' Releases both ADO recordsets and the form registration once the window has closed.
    ''' </summary>
    Private Sub frm_Contrato_Venda_Padrao_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbContrato.State = 1 Then TbContrato.Close()
            TbContrato = Nothing
            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing
            Call Libera_Form(Me)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Central command dispatcher. Toolbar clicks arrive here as key presses through SendKeys, so
    ''' each action has one code path. Every shortcut is ignored when Shift is held, and each branch
    ''' exits after running so only one action fires per key.
    ''' </summary>
    Private Sub frm_Contrato_Venda_Padrao_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            'TECLA ATALHO PARA NOVO REGISTRO
            If e.KeyCode = Cd_Novo And e.Shift = False Then
                ' The key is left unhandled (Handled = False), so it still passes on after the
                ' action runs.
                e.Handled = False
                If txt_Clausula_Primeira.Enabled Then txt_Clausula_Primeira.Focus()
                Call Novo(0)
                Exit Sub
            End If

            'SALVAR
            If e.KeyCode = Cd_Salvar And e.Shift = False Then
                e.Handled = False
                Call Gravar(0)
                Exit Sub
            End If

            'IMPRIME RELATÓRIO
            If e.KeyCode = Cd_Imprimir And e.Shift = False Then
                e.Handled = False
                Call Relatorio()
                Exit Sub
            End If

            'ALTERAR
            If e.KeyCode = Cd_Editar And e.Shift = False Then
                e.Handled = False
                Call Alterar()
                Exit Sub
            End If

            'EXCLUIR
            If e.KeyCode = Cd_Excluir And e.Shift = False Then
                e.Handled = False
                Call Excluir()
                Exit Sub
            End If

            'RECARREGAR A TELA CASO SEJA ACIONADO O CANCELAR.
            If e.KeyCode = Cd_Cancelar And e.Shift = False Then
                e.Handled = False
                ' Focus moves to the first clause before Cancelar, so the field being left can run
                ' its lost-focus handling before the screen is reloaded or reset.
                If txt_Clausula_Primeira.Enabled Then txt_Clausula_Primeira.Focus()
                Call Cancelar()
                Exit Sub
            End If

            'ACIONAMENTO DA CLASSE DE INFORMAÇÕES DE TABELAS
            If e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                ' Passes both the base table and the view this screen reads, so the info routine
                ' can report on both.
                Call Informacao_Tabelas(Me, "TBL_CONTRATOS_CONFIGURACAO_PADRAO", "SEL_CONTRATOS_CONFIGURACAO_PADRAO")
                Exit Sub
            End If

            'SAIR DO PROGRAMA
            If e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()
                Exit Sub
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Routes every key press through Enter_Tab for form-wide Enter handling.
    ''' </summary>
    Private Sub frm_Contrato_Venda_Padrao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The form is maximized when first shown rather than at load, after Load has finished filling
    ''' it.
    ''' </summary>
    Private Sub frm_Contrato_Venda_Padrao_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            Me.WindowState = FormWindowState.Maximized
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Startup order matters: permissions must be loaded before any Controla_Botoes call, and
    ''' TbContrato needs its connection and cursor location before Localizar or Gravar open it.
    ''' </summary>
    Private Sub frm_Contrato_Venda_Padrao_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Call Get_Permissao_Usuario(TbPermissoes, Me)
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)
            TbContrato.ActiveConnection = CnBanco
            TbContrato.CursorLocation = 3 'PERMITE IDENTIFICAR O NUMERO DE REGISTROS RETORNADOS DA TABELA
            Dim Sql As String = ""
            'VERIFICA SE JA HÁ ALGUMA CONFIGURAÇÃO
            frm_Principal.st_Status.Text = "Aguarde... Verificando se Existe Configuracao."
            Application.DoEvents()

            ' Sql is reused to hold the looked-up value. A non-numeric result means this company
            ' and branch have no setup yet. For example, company 1 and branch 3 produce the
            ' condition CD_CONFIGURACAO > 0 AND CD_EMPRESA = 1 AND CD_FILIAL = 3.
            Sql = Busca_Campo_Tabela(MethodInfo.GetCurrentMethod.Name, Me.Name, "CD_CONFIGURACAO", "TBL_CONTRATOS_CONFIGURACAO_PADRAO", "CD_CONFIGURACAO > 0 AND CD_EMPRESA = " & Codigo_Empresa & " AND CD_FILIAL = " & Codigo_Filial, "", "")
            ' At most one setup is loaded per company and branch: an existing one opens in read
            ' mode, otherwise a new template is offered.
            If IsNumeric(Sql) = True Then
                Codigo_Pesquisado = Sql
                Call Localizar()
            Else
                Call Novo(0)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Offers to save pending edits, then blocks closing while any error icon remains. All of this
    ''' applies only to users with X_Alterar; others close without checks.
    ''' </summary>
    Private Sub frm_Contrato_Venda_Padrao_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    ' The style flags add up to a Yes/No/Cancel box: OkCancel (1) plus
                    ' AbortRetryIgnore (2) gives 3, the YesNoCancel value. Question adds 32 and
                    ' DefaultButton3 adds 256, which makes Cancel the default answer.
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.OkCancel + MsgBoxStyle.Question + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        ' Yes saves before closing. If the save fails validation, the error icons
                        ' it leaves make the check below cancel the close.
                        Case MsgBoxResult.Yes
                            Call Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()
                            ' When the parent MDI form is closing, this child is disposed directly
                            ' after the user declines to save.
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Me.Dispose()
                            End If
                    End Select
                End If
                ' This overwrites e.Cancel on every path that reaches it, so the close is held
                ' back whenever Verifica_ErrorProvider reports an outstanding error.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Eventos de Menu"
    ''' <summary>
    ''' Each toolbar button sends the key description Busca_Descricao_Tecla gives for its shortcut
    ''' code, so the click follows the same KeyDown branch as the keyboard.
    ''' </summary>
    Private Sub btn_Novo_Click(sender As System.Object, e As System.EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Editar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Excluir_Click(sender As System.Object, e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Imprimir_Click(sender As System.Object, e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Salvar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Cancelar_Click(sender As System.Object, e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Ajuda_Click(sender As System.Object, e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(sender As System.Object, e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Sair_Click(sender As System.Object, e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Eventos de Campo"

#Region "Informações Tab de Contratos/Caracteristicas"
#Region "Clausula Primeira"
    ''' <summary>
    ''' The clause and paragraph focus handlers all follow one pattern: ComFocus shows a hint text
    ''' with mode 0 on entry, and SemFocus with mode 1 runs on exit. The branch field instead uses
    ''' mode 1 on entry.
    ''' </summary>
    Private Sub txt_Caracteristicas_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Clausula_Primeira.GotFocus
        Call ComFocus(Me, txt_Clausula_Primeira, "Especificações de Características.", 0)
    End Sub
    Private Sub txt_Caracteristicas_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Clausula_Primeira.LostFocus
        Call SemFocus(Me, txt_Clausula_Primeira, 1)
    End Sub
#End Region
#Region "Clausula Segunda"
    Private Sub txt_Sensores_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Clausula_Segunda.GotFocus
        Call ComFocus(Me, txt_Clausula_Segunda, "Especificações de Sensores.", 0)
    End Sub
    Private Sub txt_Sensores_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Clausula_Segunda.LostFocus
        Call SemFocus(Me, txt_Clausula_Segunda, 1)
    End Sub
#End Region
#Region "Clausula Terceira"
    Private Sub txt_Regulagens_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Clausula_Terceira.GotFocus
        Call ComFocus(Me, txt_Clausula_Terceira, "Especificações das Regulagens.", 0)
    End Sub
    Private Sub txt_Regulagens_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Clausula_Terceira.LostFocus
        Call SemFocus(Me, txt_Clausula_Terceira, 1)
    End Sub
#End Region
#Region "Clausula Quarta"
    Private Sub txt_Acionamento_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Clausula_Quarta.GotFocus
        Call ComFocus(Me, txt_Clausula_Quarta, "Especificações do Acionamento.", 0)
    End Sub
    Private Sub txt_Acionamento_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Clausula_Quarta.LostFocus
        Call SemFocus(Me, txt_Clausula_Quarta, 1)
    End Sub
#End Region
#Region "Clausula Quinta"
    Private Sub txt_Producao_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Clausula_Quinta.GotFocus
        Call ComFocus(Me, txt_Clausula_Quinta, "Especificações da Produção.", 0)
    End Sub
    Private Sub txt_Producao_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Clausula_Quinta.LostFocus
        Call SemFocus(Me, txt_Clausula_Quinta, 1)
    End Sub
#End Region
#Region "Paragrafo Primeiro"
    Private Sub txt_Vantagens_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Paragrafo_Primeiro.GotFocus
        Call ComFocus(Me, txt_Paragrafo_Primeiro, "Especificações das Vantagens.", 0)
    End Sub
    Private Sub txt_Vantagens_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Paragrafo_Primeiro.LostFocus
        Call SemFocus(Me, txt_Paragrafo_Primeiro, 1)
    End Sub
#End Region
#Region "Clausula Sexta"
    Private Sub txt_Funcionamento_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Clausula_Sexta.GotFocus
        Call ComFocus(Me, txt_Clausula_Sexta, "Especificações do Funcionamento.", 0)
    End Sub
    Private Sub txt_Funcionamento_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Clausula_Sexta.LostFocus
        Call SemFocus(Me, txt_Clausula_Sexta, 1)
    End Sub
#End Region
#Region "Paragrafo Unico"
    Private Sub txt_Garantia_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Paragrafo_Unico.GotFocus
        Call ComFocus(Me, txt_Paragrafo_Unico, "Especificações da Garantia.", 0)
    End Sub
    Private Sub txt_Garantia_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Paragrafo_Unico.LostFocus
        Call SemFocus(Me, txt_Paragrafo_Unico, 1)
    End Sub
#End Region
#Region "Clausula Setima"
    Private Sub txt_StartUP_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Clausula_Setima.GotFocus
        Call ComFocus(Me, txt_Clausula_Setima, "Especificações do Start-UP.", 0)
    End Sub
    Private Sub txt_StartUP_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Clausula_Setima.LostFocus
        Call SemFocus(Me, txt_Clausula_Setima, 1)
    End Sub
#End Region
#Region "Paragrafo Segundo"
    Private Sub txt_Exclusoes_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Paragrafo_Segundo.GotFocus
        Call ComFocus(Me, txt_Paragrafo_Segundo, "Especificações das Exclusões.", 0)
    End Sub
    Private Sub txt_Exclusoes_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Paragrafo_Segundo.LostFocus
        Call SemFocus(Me, txt_Paragrafo_Segundo, 1)
    End Sub
#End Region
#Region "Clausula Oitava"
    Private Sub txt_OBSFinanciamento_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Clausula_Oitava.GotFocus
        Call ComFocus(Me, txt_Clausula_Oitava, "Observações Financiamento.", 0)
    End Sub
    Private Sub txt_OBSFinanciamento_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Clausula_Oitava.LostFocus
        Call SemFocus(Me, txt_Clausula_Oitava, 1)
    End Sub
#End Region
#Region "Clausula Nona"
    Private Sub txt_Pagamento_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Clausula_Nona.GotFocus
        Call ComFocus(Me, txt_Clausula_Nona, "Condições de Pagamento.", 0)
    End Sub
    Private Sub txt_Pagamento_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Clausula_Nona.LostFocus
        Call SemFocus(Me, txt_Clausula_Nona, 1)
    End Sub
#End Region
    ''' <summary>
    ''' Moves focus to the textbox of the clicked tab, matching on the tab's caption. A caption that
    ''' differs from these strings by even one character falls through and focus does not move;
    ''' locked fields are skipped.
    ''' </summary>
    Private Sub tab_Informacoes_Click(sender As Object, e As System.EventArgs) Handles tab_Contrato.Click
        Dim tabName As String = tab_Contrato.SelectedTab.Text
        Select Case tabName
            Case "Características"
                If txt_Clausula_Primeira.Enabled Then txt_Clausula_Primeira.Focus()
            Case "Sensores"
                If txt_Clausula_Segunda.Enabled Then txt_Clausula_Segunda.Focus()
            Case "Regulagens"
                If txt_Clausula_Terceira.Enabled Then txt_Clausula_Terceira.Focus()
            Case "Acionamento"
                If txt_Clausula_Quarta.Enabled Then txt_Clausula_Quarta.Focus()
            Case "Produção"
                If txt_Clausula_Quinta.Enabled Then txt_Clausula_Quinta.Focus()
            Case "Vantagens"
                If txt_Paragrafo_Primeiro.Enabled Then txt_Paragrafo_Primeiro.Focus()
            Case "Funcionamento"
                If txt_Clausula_Sexta.Enabled Then txt_Clausula_Sexta.Focus()
            Case "Garantia"
                If txt_Paragrafo_Unico.Enabled Then txt_Paragrafo_Unico.Focus()
            Case "Start-UP"
                If txt_Clausula_Setima.Enabled Then txt_Clausula_Setima.Focus()
            Case "Exclusões"
                If txt_Paragrafo_Segundo.Enabled Then txt_Paragrafo_Segundo.Focus()
            Case "Observações Financiamento"
                If txt_Clausula_Oitava.Enabled Then txt_Clausula_Oitava.Focus()
            Case "Pagamento / Preço Total"
                If txt_Clausula_Nona.Enabled Then txt_Clausula_Nona.Focus()
        End Select
    End Sub
#End Region

#Region "Código Filial do Usuário"
    ''' <summary>
    ''' The branch code field uses the same focus pattern as the clauses, but passes 1 to ComFocus.
    ''' </summary>
    Private Sub ed_Filial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ed_Filial.GotFocus
        Call ComFocus(Me, ed_Filial, "Código da Filial.", 1)
    End Sub
    Private Sub ed_Filial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ed_Filial.LostFocus
        Call SemFocus(Me, ed_Filial, 1)
    End Sub
    ''' <summary>
    ''' Each typed character is replaced by what Numeros returns for its character code, which
    ''' filters what this numeric field accepts.
    ''' </summary>
    Private Sub ed_Filial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ed_Filial.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub ed_Filial_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ed_Filial.KeyDown
        Try
            ' The search key opens the branch search, just as the search button beside the field
            ' does.
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Filial_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Checks the branch code and looks up its description. Only an unknown numeric code sets
    ''' Cancel, which keeps focus in the field; the empty and non-numeric cases just mark the error
    ''' icon.
    ''' </summary>
    Private Sub ed_Filial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ed_Filial.Validating
        Try
            'PARA OBRIGATÓRIOS
            If ed_Filial.Text = "" Then
                ' An empty code gets the error icon but not Cancel, so the user can leave the
                ' field; Gravar then refuses to save because of the icon.
                Call Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
            'EXECUTA SOMENTE SE HOUVER ALTERAÇÃO
            If ed_Filial.Text = txt_DescCampo Then Exit Sub
            'BUSCA DADOS DA FILIAL SE HOUVER ALTERAÇÃO
            If IsNumeric(ed_Filial.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                Application.DoEvents()
                Dim TbFilial As New ADODB.Recordset
                With TbFilial
                    .ActiveConnection = CnBanco
                    .CursorLocation = 3 'PERMITE IDENTIFICAR O NUMERO DE REGISTROS RETORNADOS DA TABELA
                    ' The lookup is limited to the logged-in company, so a branch code from
                    ' another company counts as not found.
                    Dim Sql As String = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & ed_Filial.Text & " AND CD_EMPRESA = " & Codigo_Empresa
                    Call Abrir_RecordSet(MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbFilial, Sql) : Sql = String.Empty
                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Nenhuma Filial com este Código", ErrorIconAlignment.MiddleLeft)
                        ' Cancel keeps focus in the field. When the call comes from
                        ' Controla_Botoes the flag is discarded and only the error icon remains.
                        e.Cancel = True
                    Else
                        lbl_Filial.Text = .Fields("DS_FILIAL").Value
                        ' An empty message clears any earlier error icon on the field, so
                        ' Verifica_ErrorProvider no longer counts it.
                        Call Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
                TbFilial = Nothing
            Else
                ' Clearing the description stops an older branch name from staying next to an
                ' invalid code.
                lbl_Filial.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Código da Filial é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Opens the branch search window centred over the screen.
    ''' </summary>
    Private Sub btn_Filial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Filial.Click
        Try
            ' Stores this form's name in the shared frm_Nome before the search window opens.
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#End Region
End Class
