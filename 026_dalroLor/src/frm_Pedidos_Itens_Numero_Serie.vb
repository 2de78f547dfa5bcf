' Maintains the serial numbers recorded for one item of an order, taking the order and item from
' the open frm_Pedidos and frm_Pedidos_Itens screens and saving rows in
' TBL_PEDIDOS_ITENS_NUMEROS_SERIE. Toolbar clicks send the configured key with SendKeys, and the
' form's KeyDown handler turns each key into Novo, Gravar, Relatorio, Alterar, Excluir or
' Cancelar. Load reads permissions into TbPermissoes and starts a blank entry, and Shown fills the
' header and grid and reads the order's finalization flag. Gravar and Localizar share the TbSerie
' recordset, and Localizar consumes Codigo_Pesquisado, which callers set first. Controla_Botoes
' switches between insert, edit and consult modes and keeps the screen snapshots used for change
' history.
Imports ADODB
Imports System.ComponentModel

Public Class frm_Pedidos_Itens_Numero_Serie

    ' ========================================================================================================================
    ' ==         PONTEIROS                                                                                                  ==
    ' ========================================================================================================================
    ' Codigo_Pesquisado = Código a ser Pesquisado.


    ' ==========================================================================================================
    ' ==       ESTRUTURA DAS TELAS - MODELO                                                                   ==
    ' ==========================================================================================================
    ' bar_Menu - Barra de Menus.
    ' GroupBox1 - Dados do Lancamento
    ' pnl_Principal - Dados do Número de Série
    ' dgv_Detalhamento - Números de Série Cadastrados.
    ' StatusStrip1 -  Barra de Status.


    ' ==========================================================================================================
    ' ==             D E F I N I C A O   D E   R E C O R D S E T S                                            ==
    ' ==========================================================================================================
    ' TbSerie - Recebe os dados das Séries do Item.
    ' TbPermissoes - Permissoes de Acesso ao Form.

    Dim TbSerie As New ADODB.Recordset
    ''' <summary>
    ''' TbSerie, declared just above, is shared by Gravar and Localizar: Localizar leaves it open on
    ''' the row it found, so a later save updates that row, while a closed TbSerie makes Gravar open
    ''' an empty one to add to. TbPermissoes is filled by Get_Permissao_Usuario during Load and its
    ''' X_INCLUIR, X_EXCLUIR and X_ALTERAR fields are read by Controla_Botoes, Relatorio and
    ''' FormClosing, so every one of those reads expects a current row to be present.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset

    ' ==========================================================================================================
    ' ==      D E F I N I C A O   D E   P R O P R I E D A D E S   G L O B A I S                               ==
    ' ==========================================================================================================

    Dim Linha_Atual As Integer

    ''' <summary>
    ''' Filled in Load with the sum of NR_QUANTIDADE for this order item; FormClosing compares it
    ''' with the grid's row count, so a quantity of 5 with 3 serial rows listed triggers the warning
    ''' before the form closes.
    ''' </summary>
    Dim Nr_Total_Itens_NF As Integer

    ' Verifica se a Observação é de Finalização
    Dim X_Finalizacao As Boolean = False

    ''' <summary>
    ''' Screen snapshots for change history: Controla_Botoes(1) shrinks both back to one element,
    ''' and Controla_Botoes(4) takes a new current snapshot, writes history only when the previous
    ''' one has more than one element, then makes the current snapshot the previous one.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    ''' <summary>
    ''' The one-element starting size is what marks "no baseline yet", so the first consult after an
    ''' insert-mode reset only stores a baseline and does not write a history entry.
    ''' </summary>
    Dim Vetor_Dados_Anterior(0) As String

    ' ==========================================================================================================
    ' ==           P R I V A T E   S U B S   /   F U N C T I O N S                                            ==
    ' ==========================================================================================================
    Private Function Get_Permissao_User_OLD() As Byte

        ' Opens TbPermissoes on the permissions view filtered by this form's Name and the
        ' logged-in user's code, then appends " - SOMENTE LEITURA" to the title when the three
        ' permission flags of the first returned row are all False.
        Try

            ' REALIZA A LEITURA DA PERMISSAO DO USUARIO AO FORM.
            ' TBPERMISSOES
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status bar repaint with the waiting message before the query
            ' blocks the UI thread.
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = CnBanco
                ' A client-side cursor makes the whole result available locally before the fields
                ' below are read.
                .CursorLocation = CursorLocationEnum.adUseClient
                ' The form name is quoted as text and the user code is concatenated as a bare
                ' number, so Codigo_Usuario must hold a numeric value for the WHERE clause to be
                ' valid.
                Dim Sql As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

                ' Abrir_RecordSet receives the running method's name and the form name along with
                ' the recordset and SQL, the same pair every Trata_Erros call in this file passes.
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, Sql)
                Sql = String.Empty
                ' Only the first row of the result is examined; any single True flag keeps the
                ' normal title.
                If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                    ' CASO TODAS AS PERMISSOES SEJA = FALSE, NAO PERMITE A ALTERACAO DE NADA, APENAS A VISUALIZACAO
                    Me.Text = Me.Text & " - SOMENTE LEITURA"
                End If

            End With

        Catch ex As Exception
            ' Any failure, including a missing permission row, lands here and is reported with the
            ' method name appended to the message.
            Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Function

    Private Sub Carrega_Imagens()
        ' *********************************************************************************
        ' ROTINA: Carrega_Imagens
        ' FINALIDADE: Carrega as Imagens dos Status do Formulário
        ' *********************************************************************************
        Try

            ' Carrega o ImagensList da Barra de Menus
            bar_Menu.ImageList = frm_Principal.img_Menus

            ' BARRA DE MENUS
            btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images(2)

            btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)

            btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)

            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)

            btn_Sair.Image = frm_Principal.img_Menus.Images(9)

            ' Each button takes a fixed index of the shared frm_Principal.img_Menus list, so that
            ' list must hold at least 97 images for index 96; if an index is out of range, the
            ' exception jumps to the Catch and the buttons after it keep no image.
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)

        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Comando selects the mode: 1 insert, 3 edit, 4 consult; any other value changes nothing
    ''' inside the Select. Other routines read btn_Editar.Enabled = False as "inserting or editing
    ''' with possibly unsaved data", so the button states set here also act as the form's mode flag.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)

        Try
            ' *************************************************************************************************************************************************
            ' *************************************************************************************************************************************************
            ' ROTINA PARA CONTROLE ENABLE / DISABLE DOS CONTROLES.
            ' *************************************************************************************************************************************************
            ' *************************************************************************************************************************************************

            ' CONTROLA OS BOTÕES DA BARRA DE MENUS.
            ' INCLUIR - HABILITADO NOVO / SALVAR.
            ' ALTERAR - HABILITADO EDITAR / SALVAR.
            ' EXCLUIR - HABILITADO EXCLUIR (APENAS QUANDO ABERTO EDICAO).

            ' ==========================================================================================================================================================================================================================
            ' PASSO 1 - VERIFICAR SE A PERMISSAO DO USUARIO PARA O FORM, ESTA LIVRE ALTERACAO.
            ' ==========================================================================================================================================================================================================================
            ' TBPERMISSOES
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            ' The status text goes on the main form's bar, while header and grid routines write to
            ' this form's own st_Status.
            Application.DoEvents()

            ' A user with no insert, delete or edit right gets every editing button turned off
            ' whatever Comando was passed, leaving only viewing, printing and closing.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                ' CASO TODAS AS PERMISSOES SEJA = FALSE, NAO PERMITE A ALTERACAO DE NADA, APENAS A VISUALIZACAO
                Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
                ' ==========================================================================================================================================================================================================================
                ' ==========================================================================================================================================================================================================================
            Else

                ' ==========================================================================================================================================================================================================================
                ' OPÇÕES DO PARÂMETRO Comando
                '       1 - Inclusão
                '       3 - Edição
                '       4 - Consulta
                ' ==========================================================================================================================================================================================================================
                Select Case Comando
                    ' Insert mode: Salvar and Excluir follow X_INCLUIR; Excluir stays available on
                    ' a new, unsaved entry because Excluir's non-numeric lbl_ID branch only asks
                    ' "Cancelar Cadastro?" and then restarts a blank entry.
                    Case 1
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        ' Resetting both snapshots to one element makes the next consult treat its
                        ' snapshot as a fresh baseline instead of comparing it with the record
                        ' shown before.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        ' An empty lbl_Item marks the screen as a new entry: Gravar then calls
                        ' AddNew and takes a fresh item number, and Cancelar resets the screen
                        ' instead of reloading a record.
                        lbl_Item.Text = String.Empty

                        ' The header is refilled from the parent forms so a new entry always shows
                        ' the current order and item.
                        Carrega_Dados_Cabecalho()
                        frm_Principal.ErrorProvider.Clear()

                    ' Edit mode only changes the buttons when X_ALTERAR is True; without it the
                    ' buttons keep their consult state, though Alterar has already checked that
                    ' btn_Editar was enabled.
                    Case 3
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
                    ' Consult mode disables Salvar, Excluir and Cancelar, so btn_Editar (when
                    ' permitted) is the way back into editing.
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

                        ' Carrega_Vetor_Dados_Tela runs after Localizar has filled the fields, so
                        ' the snapshot reflects the record just loaded or saved.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        ' Example: loading item 2 stores a baseline; after the user edits and
                        ' saves, Gravar's Localizar calls this mode again, the baseline now has
                        ' more than one element, and the difference is written under table
                        ' TBL_PEDIDOS_ITENS_NUMEROS_SERIE keyed by lbl_Item.
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me,
                                             "TBL_PEDIDOS_ITENS_NUMEROS_SERIE",
                                             lbl_Item.Text,
                                             Vetor_Dados_Atual,
                                             Vetor_Dados_Anterior)
                        End If

                        ' This assigns the array reference, so both variables point to the same
                        ' snapshot until the next Carrega_Vetor_Dados_Tela returns a new one.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select

            End If

            ' ==========================================================================================================================================================================================================================
            ' ==========================================================================================================================================================================================================================
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' Errors from any mode end here, after which the buttons may be left partly updated.
            Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Prints every serial of the order shown in ed_Lancamento, saving first when needed: a
    ''' non-numeric order code tries a save, and a screen in insert or edit mode asks whether to
    ''' save before printing.
    ''' </summary>
    Private Sub Relatorio()

        Try
            ' EMISSAO DO RELATORIO.

            If Not IsNumeric(ed_Lancamento.Text) Then
                ' Gravar ends in Localizar, which refills the header through
                ' Carrega_Dados_Cabecalho, so the second test sees the refreshed order code; if
                ' the save was rejected the code is still not numeric and nothing is printed.
                Gravar(0)
                If Not IsNumeric(ed_Lancamento.Text) Then
                    Exit Sub
                End If
            Else
                ' VERIFICA SE O REGISTRO FOI ALTERADO, CASO POSITIVO GRAVA ALTERACAO
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    ' btn_Editar disabled means the screen is in insert or edit mode with possibly
                    ' unsaved changes.
                    If btn_Editar.Enabled = False Then
                        ' OCORRERAM ALTERACOES, DESEJA GRAVAR ANTES DE IMPRIMIR ?
                        If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                            ' GRAVA ALTERACOES
                            Gravar(0)
                        End If
                    End If
                End If
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            ' The settings form shown next and the report call below both happen after the status
            ' text has been painted.
            Application.DoEvents()

            ' CHAMA FORMULARIO DE PERSONALIZACAO DO RELATORIO.
            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' SETA A FORMULA DO RELATORIO.
            ' Cd_Pedido
            Ds_Formula_Relatorio = "{SEL_PEDIDOS_ITENS_NUMEROS_SERIE.CD_PEDIDO} = " & ed_Lancamento.Text

            ' The filter assigned to Ds_Formula_Relatorio just above must be in place before
            ' Centra_Relatorio runs; it keys only on CD_PEDIDO, so order 120 prints
            ' "{SEL_PEDIDOS_ITENS_NUMEROS_SERIE.CD_PEDIDO} = 120" and lists the serials of every
            ' item of that order.
            Centra_Relatorio("rel_NotaFiscal_Entrada_Series.lay", "RELAÇÃO DE SÉRIES CADASTRADAS.", "Relatório de Séries Cadastradas", Nothing, "", 0)

        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Switches the loaded record into edit mode, refusing on a finalized order and doing nothing
    ''' when btn_Editar is disabled, which is the case in insert mode and for users without edit
    ''' rights.
    ''' </summary>
    Private Sub Alterar()
        ' *********************************************************************************
        ' ROTINA: Alterar
        ' FINALIDADE: Editar o Registro Selecionado
        ' *********************************************************************************
        Try

            ' =========================================================================================================
            ' VERIFICAR SE É UMA OBSERVAÇÃO DE FINALIZAÇÃO
            ' =========================================================================================================
            frm_Principal.st_Status.Text = "Aguarde... Verificando Status é de Finalização."
            Application.DoEvents()

            ' X_Finalizacao is only read from the database in Shown, so it reflects the order's
            ' status at the moment this form was shown.
            If X_Finalizacao Then
                MsgBox("Atenção! Pedido já Finalizado! Impossível Fazer Alterações.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' =========================================================================================================
            If btn_Editar.Enabled = False Then Exit Sub
            ' Focus moves to txt_Serie only if edit mode actually enabled it.
            Controla_Botoes(3)
            If txt_Serie.Enabled = True Then txt_Serie.Focus()

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Discards unsaved changes: a saved record, recognised by a numeric lbl_Item, is read back
    ''' from the database through Localizar; a new entry is cleared and put back into insert mode.
    ''' </summary>
    Private Sub Cancelar()

        Try
            If IsNumeric(lbl_Item.Text) = True Then
                ' Localizar takes its key from the shared Codigo_Pesquisado and clears it after
                ' reading, so it must be set immediately before the call.
                Codigo_Pesquisado = CLng(lbl_Item.Text)
                Localizar()
            Else
                ' The clear runs before Controla_Botoes(1), which then empties lbl_Item and
                ' refills the header.
                Type_Cast(Me)
                Controla_Botoes(1)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the saved serial identified by lbl_ID, renumbers the remaining ones and reloads the
    ''' grid, or, for an entry never saved, only asks whether to abandon it; both paths end in a
    ''' blank insert screen.
    ''' </summary>
    Private Sub Excluir()

        Try
            ' =========================================================================================================
            If btn_Excluir.Enabled = False Then Exit Sub
            ' =========================================================================================================
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            ' The confirmation defaults to No (DefaultButton2), so pressing Enter on the dialog
            ' keeps the record.
            Application.DoEvents()

            ' =========================================================================================================
            If IsNumeric(lbl_ID.Text) = True Then

                ' =========================================================================================================
                If MsgBox("Confirma Exclusão da Série : " & txt_Serie.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
                ' =========================================================================================================

                ' =========================================================================================================
                ' ESTADOS QUE PERMITEM EXCLUIR A LINHA SELECIONADA
                ' =========================================================================================================
                Loading_Inicia(False)
                ' Deletion is by CD_ID, the identity of the row, not by the item number shown on
                ' screen.
                Deleta_Dados("TBL_PEDIDOS_ITENS_NUMEROS_SERIE", "(CD_ID = " & CLng(lbl_ID.Text) & ")")
                ' Moving Linha_Atual back one keeps the grid selection near the deleted row once
                ' Carrega_Grid_Itens reloads it.
                Linha_Atual = Linha_Atual - 1
                ' Renumbering runs after the delete so the remaining serials become consecutive
                ' again, for example items 1, 2, 3 with 2 removed become 1 and 2.
                Atualiza_Item()
                ' =========================================================================================================
            Else
                ' With no saved identity there is nothing to delete; answering No keeps the
                ' unsaved entry on screen.
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            End If

            ' Atualiza o Grid
            Carrega_Grid_Itens()

            ' Novo(2) skips the save prompt and closes TbSerie, so the next save reopens it empty
            ' instead of writing to the row that was just removed.
            Novo(2)
            If txt_Serie.Enabled = True Then txt_Serie.Focus()

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Validates txt_Serie, then inserts or updates one row through TbSerie, stamps users and
    ''' server time, reloads the record and grid, and can chain into a new entry. Comando is
    ''' accepted but not tested here; every caller passes 0.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)

        Try
            ' =========================================================================================================
            If btn_Salvar.Enabled = False Then Exit Sub
            ' =========================================================================================================
            ' REPOSICIONA O FOCO NO TXT DESEJADO E DEPOIS VALIDA O MESMO, POIS CASO OCORRA O EVENTO DE KEYDOWN E A
            ' REFERENCIA DO FOCO ESTEJA EM OUTRO OBJETO, PERMANECERA O MESMO SEM VALIDACAO E SUJEITO A DADOS INCORRETOS
            ' =========================================================================================================
            SendKeys.Send("{TAB}")
            ' SendKeys queues the Tab before this status update, moving focus off the current
            ' field so its Validating handler runs on the field the user just typed in.
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()
            ' =========================================================================================================
            ' CONJUNTO DE CONDICOES / ERROS PARA HABILITAR A GRAVACAO
            ' =========================================================================================================
            '        1 - txt_Serie - Não Informada.
            ' =========================================================================================================

            ' 1 - Número de Série Não Esta Preenchido
            If Trim(txt_Serie.Text) = "" Then
                ' The error mark is only recorded here; the save is stopped later by
                ' Verifica_ErrorProvider, so all field errors are gathered before the user is
                ' told.
                Provider_Erro(frm_Principal.ErrorProvider, txt_Serie, "Número de Série é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' =========================================================================================================
            ' VERIFICAR SE OS NUMEROS DE SERIES SÃO VÁLIDOS
            ' =========================================================================================================
            If Not Verifica_Numero_Serie(frm_Pedidos_Itens.txt_Produto.Text, txt_Serie.Text, txt_Serie, dgv_Detalhamento) Then
                ' Verifica_Numero_Serie receives the product code, the typed serial, the text box
                ' and the grid; on False the save stops with no further message from this routine.
                Exit Sub
            End If

            ' =========================================================================================================
            ' VERIFICA SE EXISTEM ERROS A SEREM TRATADOS
            ' =========================================================================================================
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                ' Any control still marked on the shared ErrorProvider blocks the save, and focus
                ' moves to a marked control.
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If
            ' =========================================================================================================

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            ' The loading indicator is started here; the Localizar and Carrega_Grid_Itens calls
            ' after the save run it again.
            Loading_Inicia(False)

            ' =========================================================================================================
            ' ABRE A TABELA DE SÉRIES DO ITEM DO PEDIDO
            ' =========================================================================================================
            With TbSerie

                ' A closed TbSerie is opened on CD_PEDIDO = 0 to get the table's columns with no
                ' rows, ready for AddNew; Open uses the connection assigned in Load. An open
                ' TbSerie still holds the row Localizar found, and the assignments below then
                ' change that row.
                If .State = 0 Then
                    Dim Sql As String = "SELECT * FROM DBO.TBL_PEDIDOS_ITENS_NUMEROS_SERIE WHERE (CD_PEDIDO = 0)"
                    .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                    Sql = String.Empty
                End If

                ' A saved record keeps its item number; a new one gets AddNew plus the number
                ' Busca_MaxItem returns for this order and order item.
                Dim Cd_Item As String = lbl_Item.Text
                If Not IsNumeric(lbl_Item.Text) Then
                    .AddNew()
                    ' CD_USUARIO, the creator, is set only on insert, while CD_USUARIOAT below is
                    ' overwritten on every save.
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    Cd_Item = Busca_MaxItem("CD_ITEM", "TBL_PEDIDOS_ITENS_NUMEROS_SERIE", "(CD_PEDIDO = " & CLng(frm_Pedidos_Itens.ed_Pedido.Text) & ") AND (CD_ITEM_PEDIDO = " & CLng(frm_Pedidos_Itens.ed_Item.Text) & ")")
                End If

                ' Order, order item and product are copied from frm_Pedidos_Itens, so that form
                ' must stay open while this one is used.
                .Fields("CD_PEDIDO").Value = frm_Pedidos_Itens.ed_Pedido.Text
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_ITEM").Value = Cd_Item
                .Fields("CD_ITEM_PEDIDO").Value = frm_Pedidos_Itens.ed_Item.Text
                .Fields("CD_MATERIAL").Value = frm_Pedidos_Itens.txt_Produto.Text

                ' Product description, unit and ordered quantity are stored with each serial as
                ' they stood on the item screen at the time of saving.
                .Fields("DS_MATERIAL").Value = CStr(frm_Pedidos_Itens.lbl_Produto.Text)
                .Fields("DS_UNIDADE").Value = CStr(frm_Pedidos_Itens.lbl_Unidade.Text)
                ' CDbl throws on a non-numeric quantity, which sends control to the Catch that
                ' cancels the pending row.
                .Fields("NR_QUANTIDADE_PEDIDO").Value = CDbl(frm_Pedidos_Itens.txt_NrQuantidade.Text)

                .Fields("DS_NR_SERIE").Value = CStr(txt_Serie.Text)
                .Fields("DS_OBS").Value = CStr(txt_OBS.Text)

                ' The update time comes from the server through Busca_DataHora_Servidor rather
                ' than the local clock.
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                .Update()
                ' Writing the item number back makes lbl_Item numeric, so the screen now counts as
                ' a saved record for Cancelar, Relatorio and the history button.
                lbl_Item.Text = Cd_Item
            End With
            ' =========================================================================================================
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' =========================================================================================================
            If IsNumeric(lbl_ID.Text) = False Then lbl_ID.Text = Busca_Identity("TBL_PEDIDOS_ITENS_NUMEROS_SERIE")
            ' =========================================================================================================

            Codigo_Pesquisado = CLng(lbl_Item.Text)
            ' Reloading from the view fills the logins and dates, refreshes the header and grid,
            ' and switches to consult mode, which also records the change-history snapshot.
            Localizar()

            ' Atualiza o Grid
            Carrega_Grid_Itens()

            ' =========================================================================================================
            ' AO TERMINAR A GRAVAÇÃO, CONTROLE SE O USUÁRIO QUER SALVAR EM SEGUIDA UM NOVO REGISTRO (SE AUTORIZADO)
            ' =========================================================================================================
            If X_Novo_Registro_Item = True Then
                ' When X_Novo_Registro_Item is on, the configured Novo key is sent so KeyDown runs
                ' Novo(0) and the user can type the next serial straight away.
                System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
            End If
            ' =========================================================================================================
            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            ' The pending AddNew or edit is cancelled only when TbSerie is open and positioned on
            ' a row, so a failure before Open does not raise a second error here.
            If TbSerie.State = 1 AndAlso Not TbSerie.BOF AndAlso Not TbSerie.EOF Then TbSerie.CancelUpdate()
            Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Reads the serial whose CD_ITEM equals Codigo_Pesquisado within the current order and order
    ''' item, fills the fields, refreshes header and grid, and ends in consult mode.
    ''' </summary>
    Private Sub Localizar()
        Try

            ' Zero means no record was requested; since the value is cleared after each read, a
            ' second call without setting it again does nothing.
            If Codigo_Pesquisado = 0 Then Exit Sub

            ' The fields are cleared before reading so nothing from the previous record survives
            ' in a field whose column is null.
            Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()
            Loading_Inicia(False)

            Dim Sql As String

            ' REALIZA A LEITURA DA SÉRIE
            With TbSerie
                ' Closing and reopening discards the previous row; TbSerie then stays open on the
                ' found row, which is how a following Gravar updates it instead of adding.
                If .State = 1 Then .Close()
                ' The filter uses all three keys because CD_ITEM numbers restart at 1 for each
                ' order item; for example order 120, item 2, serial 3 reads CD_PEDIDO = 120,
                ' CD_ITEM = 3, CD_ITEM_PEDIDO = 2.
                Sql = "SELECT * FROM DBO.SEL_PEDIDOS_ITENS_NUMEROS_SERIE WHERE (CD_PEDIDO = " & CLng(frm_Pedidos_Itens.ed_Pedido.Text) & ") AND (CD_ITEM = " & CLng(Codigo_Pesquisado) & ") AND (CD_ITEM_PEDIDO = " & CLng(frm_Pedidos_Itens.ed_Item.Text) & ")"
                .Open(Sql, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                ' Assigning Nothing sets the numeric Codigo_Pesquisado to 0, consuming the
                ' request.
                Codigo_Pesquisado = Nothing

                Sql = String.Empty

                ' With no row the routine leaves right after clearing the fields, skipping header,
                ' grid and Controla_Botoes(4), so the buttons keep whatever mode they were in.
                If .RecordCount <= 0 Then
                    Loading_Fim(False)
                    Exit Sub
                Else
                    ' Each field is copied only when its column holds a usable value; otherwise
                    ' the control keeps the empty text Type_Cast left.
                    If IsNumeric(.Fields("CD_ID").Value) = True Then
                        lbl_ID.Text = .Fields("CD_ID").Value
                    End If

                    If IsNumeric(.Fields("CD_ITEM").Value) = True Then
                        lbl_Item.Text = CStr(.Fields("CD_ITEM").Value)
                    End If

                    If IsDBNull(.Fields("DS_NR_SERIE").Value) = False Then
                        txt_Serie.Text = .Fields("DS_NR_SERIE").Value
                    End If

                    If IsDBNull(.Fields("DS_OBS").Value) = False Then
                        txt_OBS.Text = .Fields("DS_OBS").Value
                    End If

                    ' Dates go through IsDate before being shown, so a null date leaves its label
                    ' blank.
                    If IsDate(.Fields("DT_CADASTRO").Value) = True Then
                        lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                    End If

                    If IsDate(.Fields("DT_ATUALIZACAO").Value) = True Then
                        lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value
                    End If

                    ' ========================================================================================================================================================================================================
                    ' ATUALIZA RELACIONAMENTOS
                    ' ========================================================================================================================================================================================================
                    frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                    Application.DoEvents()

                    ' Creator and last editor logins come from the view, which the table written
                    ' by Gravar does not supply.
                    If IsDBNull(.Fields("DS_LOGIN").Value) = False Then
                        lbl_Usuario.Text = CStr(.Fields("DS_LOGIN").Value)
                    End If
                    If IsDBNull(.Fields("DS_LOGINAT").Value) = False Then
                        lbl_UsuarioAt.Text = CStr(.Fields("DS_LOGINAT").Value)
                    End If
                End If

            End With

            ' The header is refreshed after the record so ed_Lancamento holds the current order
            ' code before Carrega_Grid_Itens uses it.
            Carrega_Dados_Cabecalho()

            Carrega_Grid_Itens()
            ' Controla_Botoes(4) runs last because it snapshots the screen for history, so the
            ' fields must already be filled.
            Controla_Botoes(4)

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Starts a blank entry; Comando 0 is the user's request and first checks btn_Novo and offers
    ''' to save pending work, 2 is used after a delete and closes TbSerie, and any value clears the
    ''' screen and enters insert mode.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try

            ' =========================================================================================================
            ' VERIFICAR SE É UMA OBSERVAÇÃO DE FINALIZAÇÃO
            ' =========================================================================================================
            If X_Finalizacao Then
                ' On a finalized order this returns silently, so neither the key, the button nor
                ' Load can start an entry.
                Exit Sub
            End If

            ' =========================================================================================================
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            ' Se o Parametro Chamada do Modulo For Novo ou Edição / Item
            If Comando = 0 Then
                ' =========================================================================================================
                ' VERIFICA SE O FORM ESTA HAPTO A USUARIO PARA INCLUSAO
                ' =========================================================================================================
                If btn_Novo.Enabled = False Then Exit Sub
                ' =========================================================================================================

                ' =========================================================================================================
                ' CASO ESTADO DA BARRA DE MENUS POSSIBILITE GRAVACAO COMO INCLUINDO OU EDITANDO, PERGUNTA SE DESEJA SALVAR
                ' =========================================================================================================
                If btn_Editar.Enabled = False Then
                    ' btn_Editar disabled means the screen was being inserted or edited, so the
                    ' pending work can be saved before it is cleared.
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then
                        Gravar(0)
                    End If
                End If
                ' =========================================================================================================
            End If

            ' =========================================================================================================
            If Comando = 2 Then
                ' With other values an open TbSerie stays open, and a following insert appends to
                ' it with AddNew.
                If TbSerie.State = 1 Then TbSerie.Close()
            End If
            ' =========================================================================================================

            Type_Cast(Me)
            ' Insert mode also empties lbl_Item, resets the snapshots and refills the header from
            ' the parent forms.
            Controla_Botoes(1)

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the order header from frm_Pedidos and the item data from frm_Pedidos_Itens;
    ''' ed_Lancamento, filled here, is the order code Atualiza_Item, Carrega_Grid_Itens and
    ''' Relatorio rely on, so this must run before them.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        ' *********************************************************************************
        ' ROTINA: Carrega_Dados_Cabecalho
        ' FINALIDADE: Carrega os dados para a edição.
        ' *********************************************************************************

        Try

            st_Status.Text = "Aguarde... Carregando dados Padrão."
            Application.DoEvents()

            ' The order code comes from frm_Pedidos.lbl_Cod, while Gravar and Localizar take it
            ' from frm_Pedidos_Itens.ed_Pedido, so both parent screens must refer to the same
            ' order.
            ed_Lancamento.Text = frm_Pedidos.lbl_Cod.Text
            ed_Cliente.Text = frm_Pedidos.txt_Cliente.Text
            lbl_Cliente.Text = frm_Pedidos.lbl_Cliente.Text
            ed_DtEmissao.Text = frm_Pedidos.txt_DtEmissao.Text
            ed_Usuario.Text = frm_Pedidos.lbl_Usuario.Text

            ed_Produto.Text = frm_Pedidos_Itens.txt_Produto.Text
            lbl_Produto.Text = frm_Pedidos_Itens.lbl_Produto.Text
            ed_Item.Text = frm_Pedidos_Itens.ed_Item.Text
            ed_NrQuantidade.Text = frm_Pedidos_Itens.txt_NrQuantidade.Text

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Renumbers CD_ITEM of every serial of the current order item to 1, 2, 3 and so on in
    ''' ascending order, so the numbers stay consecutive after a delete.
    ''' </summary>
    Private Sub Atualiza_Item()

        Try

            Dim Tabela As New ADODB.Recordset
            Dim Sql As String

            With Tabela
                .ActiveConnection = CnBanco
                ' The client-side cursor holds a local copy of the rows, so the UPDATE statements
                ' sent through CnBanco in the loop do not change the rows being walked.
                .CursorLocation = CursorLocationEnum.adUseClient

                ' SÉRIES DO ITEM DO PEDIDO.
                Sql = "SELECT * FROM DBO.TBL_PEDIDOS_ITENS_NUMEROS_SERIE WHERE (CD_PEDIDO = " & CLng(ed_Lancamento.Text) & ") AND (CD_ITEM_PEDIDO = " & CLng(frm_Pedidos_Itens.ed_Item.Text) & ") ORDER BY CD_ITEM"
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tabela, Sql)
                Sql = String.Empty

                If .RecordCount > 0 Then
                    Dim I As Integer = 1

                    .MoveFirst()

                    Do While Not .EOF

                        ' Each row is matched by its old number; with remaining items 1, 3, 4, the
                        ' statements set 1 to 1, 3 to 2 and 4 to 3, and since rows come in
                        ' ascending order a new number is never higher than the old one.
                        CnBanco.Execute("UPDATE DBO.TBL_PEDIDOS_ITENS_NUMEROS_SERIE SET CD_ITEM = " & I & " WHERE (CD_PEDIDO = " & CLng(ed_Lancamento.Text) & ") AND (CD_ITEM_PEDIDO = " & CLng(frm_Pedidos_Itens.ed_Item.Text) & ") AND (CD_ITEM = " & CLng(.Fields("CD_ITEM").Value) & ")")
                        I = I + 1
                        .MoveNext()
                    Loop

                End If

                .Close()

            End With

            ' The local recordset is closed above and the reference dropped here; only the TbSerie
            ' and TbPermissoes fields outlive a call.
            Tabela = Nothing

        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Reloads the grid with every serial of the current order item from the view, ordered by
    ''' CD_ITEM, and reselects the row in Linha_Atual, which double-click sets and Excluir moves
    ''' back one.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()

        ' *********************************************************************************
        ' ROTINA: Carrega_Grid_Itens
        ' FINALIDADE: Carrega o GRID de Números de Série do Item
        ' *********************************************************************************
        Try

            Dim Tabela As New DataSet
            Dim Source As New BindingSource
            Dim Sql As String

            ' Monta Select de verificação dos campos
            Sql = "SELECT * FROM DBO.SEL_PEDIDOS_ITENS_NUMEROS_SERIE WHERE (CD_PEDIDO = " & CLng(ed_Lancamento.Text) & ") AND (CD_ITEM_PEDIDO = " & CLng(frm_Pedidos_Itens.ed_Item.Text) & ") ORDER BY CD_ITEM"

            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()
            Loading_Inicia(False)

            ' Set_Data_Pesquisa fills the DataSet under the table name
            ' "SEL_PEDIDOS_ITENS_NUMEROS_SERIE", which must match the name read back two lines
            ' below.
            Set_Data_Pesquisa(Sql, Tabela, "SEL_PEDIDOS_ITENS_NUMEROS_SERIE", 0)

            Source.DataSource = Tabela
            Source.DataMember = Tabela.Tables.Item("SEL_PEDIDOS_ITENS_NUMEROS_SERIE").TableName
            ' A new BindingSource is built on every reload, so the grid always shows a fresh copy
            ' of the data.
            dgv_Detalhamento.DataSource = Source

            ' VERIFICA SE RETORNOU ALGUMA LINHA
            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            Else
                ' Row 0 is the default selection, so only a saved index above 0 moves it; for
                ' example a double-click on the third row stores 2, a delete lowers it to 1, and
                ' the reload selects the second row.
                If Linha_Atual > 0 Then
                    dgv_Detalhamento.Rows(0).Selected = False
                    dgv_Detalhamento.Rows(Linha_Atual).Selected = True

                End If
            End If

            ' Loading_Fim closes the indicator started above on the normal path.
            Loading_Fim(False)

            Sql = String.Empty

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Runs from Shown before that handler fills the grid; with AutoGenerateColumns False, the
    ''' binding in Carrega_Grid_Itens only feeds the columns already on the grid instead of adding
    ''' one per view field.
    ''' </summary>
    Private Sub Alinha_Header()
        ' *********************************************************************************
        ' ROTINA: Alinha_Header
        ' FINALIDADE: Alinha os Headers das Colunas do GRID
        ' *********************************************************************************
        Try

            ' ALINHA OS HEADERS DAS COLUNAS DO DETALHAMENTO AO CONTEUDO.
            dgv_Detalhamento.Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            dgv_Detalhamento.AutoGenerateColumns = False

        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ' ==========================================================================================================
    ' ==                 E V E N T O S   D I V E R S O S                                                     ==
    ' ==========================================================================================================
    Private Sub frm_Pedidos_Itens_Numero_Serie_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' ----------------------------------------------------------------------------------------------------------
        ' ESSE PROCEDIMENTO EH EXECUTADO APOS A FECHAMENTO DO FORM.
        '     . LIBERA MEMORIA GLOBAL REFERENTE A ESTE FORM
        ' ----------------------------------------------------------------------------------------------------------
        Try

            ' =========================================================================================================
            ' TbSerie - LIBERA O POINT DO RECORDSET 
            ' =========================================================================================================
            If TbSerie.State = 1 Then TbSerie.Close()
            ' Both recordsets are closed before their references are dropped, since an open ADO
            ' recordset keeps its connection resources.
            TbSerie = Nothing

            ' =========================================================================================================
            ' TbPermissoes - LIBERA O POINT DO RECORDSET 
            ' =========================================================================================================
            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            ' Libera_Form receives the closing form as the last cleanup step.
            Libera_Form(Me)

        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
        ' ----------------------------------------------------------------------------------------------------------
    End Sub

    ''' <summary>
    ''' Runs three checks in order: fewer serial rows than the item quantity asks for confirmation,
    ''' unsaved work offers Save/No/Cancel, and remaining ErrorProvider marks cancel the close. The
    ''' last two run only for users with X_Alterar, so others close after the quantity check.
    ''' </summary>
    Private Sub frm_Pedidos_Itens_Numero_Serie_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        ' ----------------------------------------------------------------------------------------------------------
        ' ESSE PROCEDIMENTO VERIFICA SE HA ALGUMA ALTERACAO A SER GRAVADA AO FECHAR FORM
        '     . CASO O USUARIO TENTE FECHAR SEM SALVAR, AVISA O MESMO E CASO RESPONDA POSITIVO, GRAVA.
        ' ----------------------------------------------------------------------------------------------------------
        Try

            ' VERIFICA SE A QUANTIDADE DE ITENS DO PEDIDO É MAIOR DO QUE AS SERIES CADASTRADAS

            ' =========================================================================================================
            If dgv_Detalhamento.RowCount < Nr_Total_Itens_NF Then

                ' Example: quantity 3 and two serials in the grid prompt here; the default button
                ' is No, which keeps the form open.
                If MsgBox("A Quantidade de Números de Série Cadastradas é Inferior a Quantidade de Produtos da Ordem de Serviço!" & vbCrLf &
                          "Confirma Fechar Cadastro de Séries?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then

                    e.Cancel = True
                    Exit Sub

                End If

            End If

            ' =========================================================================================================
            ' CASO USUARIO POSSUA ALTERACAO E O MESMO ESTIVER EDITANDO OU INCLUINDO DADOS, REALIZA TRATAMENTO
            ' =========================================================================================================
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                ' CASO POSSUA PERMISSAO DE ALTERAR E NAO ESTEJA EDITANDO DADOS, EH INCLUSAO, VERIFICA SE FEZ ALGUMA OPERACAO
                ' ANTES DE FECHAR A TELA PARA GRAVAR

                If btn_Editar.Enabled = False Then
                    ' Cancel is the default button, so pressing Enter returns to the form without
                    ' saving or discarding.
                    Select Case MsgBox(Me.Text & " não salvo." & vbCr & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            ' FOI DADO ANTES DE FECHAR A PAGINA, AO RESPONDER QUE DESEJA GRAVAR, CASO ESTEJA INCOMPLETO,
                            ' DESTARTA OS ERROS ANTES DE RETORNAR PARA A TELA
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            ' If the save is blocked by validation, the ErrorProvider marks remain
                            ' and the check after this Select cancels the close, keeping the user
                            ' on the form.
                            Gravar(0)
                        Case MsgBoxResult.No
                            ' Choosing No clears the marks first, so the later ErrorProvider check
                            ' lets the form close without saving.
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                ' Dispose is called only when the close comes from the MDI parent
                                ' closing.
                                Dispose()
                            End If
                    End Select
                End If
                ' =========================================================================================================
                ' CANCELA O FECHAMENTO DO FORM CASO TENHA ALGUM CONTROLE COM ERROR PROVIDER
                ' =========================================================================================================
                ' ESSA ROTINA DEVE SER UTILIZADA EM TODOS OS PROGRAMAS
                ' APENAS MUDAR O FOMULARIO DE ORIGEM
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
                ' =========================================================================================================
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Central dispatcher: each configured key pressed without Shift runs one action and ends the
    ''' handler, and the toolbar buttons send these same keys, so keyboard and mouse share every
    ''' check inside the actions.
    ''' </summary>
    Private Sub frm_Pedidos_Itens_Numero_Serie_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        Try
            ' =========================================================================================================
            ' Novo
            ' =========================================================================================================
            If e.KeyCode = Cd_Novo And e.Shift = False Then
                e.Handled = False
                ' Novo(0) may ask to save first; focus goes to txt_Serie only when insert mode
                ' enabled it.
                Novo(0)
                If txt_Serie.Enabled = True Then txt_Serie.Focus()
                Exit Sub
            End If
            ' =========================================================================================================

            ' =========================================================================================================
            ' Gravar
            ' =========================================================================================================
            If e.KeyCode = Cd_Salvar And e.Shift = False Then
                e.Handled = False
                ' Gravar makes its own btn_Salvar check, so this key does nothing outside insert
                ' and edit modes.
                Gravar(0)
                Exit Sub
            End If
            ' =========================================================================================================

            ' =========================================================================================================
            ' Imprimir
            ' =========================================================================================================
            If e.KeyCode = Cd_Imprimir And e.Shift = False Then
                e.Handled = False
                Relatorio()
                Exit Sub
            End If
            ' =========================================================================================================

            ' =========================================================================================================
            ' Editar
            ' =========================================================================================================
            If e.KeyCode = Cd_Editar And e.Shift = False Then
                e.Handled = False
                ' Alterar refuses on a finalized order and when btn_Editar is disabled.
                Alterar()
                Exit Sub
            End If
            ' =========================================================================================================

            ' =========================================================================================================
            ' Excluir
            ' =========================================================================================================
            If e.KeyCode = Cd_Excluir And e.Shift = False Then
                e.Handled = False
                Excluir()
                Exit Sub
            End If
            ' =========================================================================================================

            ' =========================================================================================================
            ' Cancelar
            ' =========================================================================================================
            If e.KeyCode = Cd_Cancelar And e.Shift = False Then
                e.Handled = False
                ' Focus is moved before Cancelar so txt_Serie is the active control when the
                ' screen is reset or reloaded.
                If txt_Serie.Enabled = True Then txt_Serie.Focus()
                Cancelar()
                Exit Sub
            End If
            ' =========================================================================================================

            ' =========================================================================================================
            ' Informações
            ' =========================================================================================================
            If e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                ' Both the table and the view used by this form are handed to Informacao_Tabelas.
                Informacao_Tabelas(Me, "TBL_PEDIDOS_ITENS_NUMEROS_SERIE", "SEL_PEDIDOS_ITENS_NUMEROS_SERIE")
                Exit Sub
            End If
            ' =========================================================================================================

            ' =========================================================================================================
            ' Sair
            ' =========================================================================================================
            If e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                ' Close raises FormClosing, so the quantity check and the save prompt also apply
                ' to the exit key.
                Close()
                Exit Sub
            End If
            ' =========================================================================================================

        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub frm_Pedidos_Itens_Numero_Serie_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress

        Try
            ' =========================================================================================================
            ' EVENTO DE PRESSIONAMENTO DE TECLA GENERICO PARA TODOS OS CONTROLES DA TELA
            ' AO PRESSIONAR A TECLA ENTER, SERA EMITIDA UMA TECLA TAB.
            ' AO PRESSIONAR A TECLA TAB, SERA EMITIDA UMA TECLA SHIFT+TAB,
            ' AO PRESSIONAR A TECLA JUNTAMENTE COM SHIFT, SERA EMITIDA UM TECLA TAB.
            ' =========================================================================================================
            Enter_Tab(Me, e)
            ' =========================================================================================================

        Catch ex As Exception
            ' =========================================================================================================
            Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Order matters here: permissions must be read before Novo(0) reaches Controla_Botoes, and
    ''' TbSerie gets its connection before any save or search opens it. Both the item quantity and
    ''' the parent keys are read from frm_Pedidos_Itens, so that form must already be open.
    ''' </summary>
    Private Sub frm_Pedidos_Itens_Numero_Serie_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' ==========================================================================================================
        ' ==            E V E N T O   D E   C A R R E G A M E N T O   D O   F O R M ,   A B R E   T A B E L A S     ==
        ' ==========================================================================================================
        ' Este Programa Realiza a Carga dos Seguintes Campos:
        '     1 - Barra de Menus (Dicas do Menu, Permissões de Acesso )
        '     2 - Campos Referentes ao Programa Gerador
        ' ==========================================================================================================

        Try

            ' OBTEM AS PERMISSOES DO USUARIO PARA O FORM CONFORME TABELA TBL_PERMISSOES_USUARIOS, ONDE O USUARIO JAH POSSUI PERMISSAO
            Get_Permissao_Usuario(TbPermissoes, Me)

            ' CARREGA AS DICAS DO MENU
            Dicas_BarraMenu(Me, bar_Menu)

            ' CARREGA AS IMAGENS DOS MENUS, STATUS, ETC...
            Carrega_Imagens()

            ' CARREGA PARAMETRO DE CORES / FOCO
            Carrega_Configuracoes_Formulario(Me)

            ' CADA VEZ QUE O FOCO FOR COLOCADO EM UM TXT O BACKGROUND MUDARA DE COR. PODENDO SER CUSTOMIZADO OU ATE
            ' COLOCAR UMA COR NO SISTEMA.
            Cria_TxtFoco(Me)

            ' ATRIBUI A CONEXAO A TABELA DE SERIES
            TbSerie.ActiveConnection = CnBanco
            ' A client-side cursor is set once here and kept for every later Open of TbSerie in
            ' Gravar and Localizar.
            TbSerie.CursorLocation = CursorLocationEnum.adUseClient

            ' The quantity total is taken once at load; for order 120, item 2 the filter is
            ' (CD_PEDIDO = 120) AND (CD_ITEM = 2), and a later change of the item quantity is not
            ' seen by FormClosing.
            Nr_Total_Itens_NF = Sum_Campo_Tabela("NR_QUANTIDADE", "TBL_PEDIDOS_ITENS", "(CD_PEDIDO = " & CLng(frm_Pedidos_Itens.ed_Pedido.Text) & ") AND (CD_ITEM = " & CLng(frm_Pedidos_Itens.ed_Item.Text) & ")")

            ' CRIA AS DESCRIÇÕES QUE NÃO EXISTEM.
            Gera_Dados_Numeros_Series()

            ' INICIA NOVO REGISTRO
            Novo(0)


        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Serie_GotFocus(sender As Object, e As EventArgs) Handles txt_Serie.GotFocus
        ' The label text given to ComFocus is the field description for txt_Serie.
        ComFocus(Me, txt_Serie, "Número de Série.", 0)
    End Sub

    Private Sub txt_Serie_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Serie.KeyPress
        ' SOMENTE LETRAS E COM ACENTUAÇÃO
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Serie_LostFocus(sender As Object, e As EventArgs) Handles txt_Serie.LostFocus
        SemFocus(Me, txt_Serie, 1)
    End Sub

    ''' <summary>
    ''' Checks the serial when focus leaves: a blank value is marked as required, and a serial
    ''' accepted by Verifica_Numero_Serie fills txt_OBS from the stock serial table, while a
    ''' rejected one clears it.
    ''' </summary>
    Private Sub txt_Serie_Validating(sender As Object, e As CancelEventArgs) Handles txt_Serie.Validating

        Try
            ' =========================================================================================================
            ' Cd_validacao = 01
            ' =========================================================================================================
            ' SE NÃO FOI ALTERADO O CONTEUDO DO CAMPO, NÃO PRECISA VALIDAR
            ' =========================================================================================================
            If txt_Serie.Text = txt_DescCampo Then Exit Sub

            ' =========================================================================================================
            ' CONTEUDO (CAMPO OBRIGATÓRIO / NÃO OBRIGATÓRIO)
            ' =========================================================================================================
            ' 01 - txt_Serie - Não Informado
            ' =========================================================================================================

            ' 01 - txt_Serie - Não Informado
            If Trim(txt_Serie.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Serie, "Número de Série é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                ' A filled field calls Provider_Erro with an empty message, the counterpart of the
                ' required-field mark above.
                Provider_Erro(frm_Principal.ErrorProvider, txt_Serie, "", ErrorIconAlignment.MiddleLeft)
            End If

            ' =========================================================================================================
            ' VERIFICAR SE OS NUMEROS DE SERIES SÃO VÁLIDOS
            ' =========================================================================================================
            If Verifica_Numero_Serie(frm_Pedidos_Itens.txt_Produto.Text, txt_Serie.Text, txt_Serie, dgv_Detalhamento) = True Then
                ' Single quotes in the serial are doubled for the SQL literal, so AB'1 is searched
                ' as 'AB''1'; the product code goes through CLng, which throws on a non-numeric
                ' code and lands in the Catch.
                txt_OBS.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "DS_OBS", "DBO.TMP_MATERIAIS_ESTOQUE_NUMEROS_SERIE", "(DS_NR_SERIE = '" & Replace(txt_Serie.Text, "'", "''") & "') AND (CD_MATERIAL = " & CLng(frm_Pedidos_Itens.txt_Produto.Text) & ")", "", "")
            Else
                ' A rejected serial leaves txt_OBS empty so no observation from an earlier serial
                ' is saved with it.
                txt_OBS.Text = ""
            End If

        Catch ex As Exception
            ' =========================================================================================================
            Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_OBS_GotFocus(sender As Object, e As EventArgs) Handles txt_OBS.GotFocus
        ' The description passed to ComFocus is the field label for txt_OBS.
        ComFocus(Me, txt_OBS, "Observações Gerais.", 0)
    End Sub

    Private Sub txt_OBS_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_OBS.KeyPress
        ' SOMENTE LETRAS E COM ACENTUAÇÃO
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_OBS_LostFocus(sender As Object, e As EventArgs) Handles txt_OBS.LostFocus
        SemFocus(Me, txt_OBS, 1)
    End Sub

    Private Sub txt_OBS_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_OBS.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter in the observation field offers to save, with No as default, so an accidental
            ' Enter does not save.
            If MsgBox("Confirma Gravar o Item?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                ' CHAMA O PROCEDIMENTO DE GRAVAÇÃO
                Gravar(0)
            End If
        End If
    End Sub

    ' ==========================================================================================================
    ' ==            E V E N T O S   D E   B O T O E S                                                         ==
    ' ==========================================================================================================
    ' btn_Novo
    ' btn_Editar
    ' btn_Excluir
    '
    ' btn_Imprimir
    '
    ' btn_Salvar
    ' btn_Cancelar
    '
    ' btn_Ajuda
    ' btn_Informacao
    ' btn_Sair
    ' ==========================================================================================================

    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        ' *********************************************************************************
        ' ROTINA: btn_Novo_Click
        ' EVENTO: CLICK
        ' FINALIDADE: CHAMA A ROTINA Novo() APÓS EMULAR A TECLA CONFIGURADA
        ' *********************************************************************************
        Try
            ' The braces around the text from Busca_Descricao_Tecla are SendKeys syntax for a
            ' named key; the key then arrives at the form's KeyDown, which runs Novo(0).
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        ' *********************************************************************************
        ' ROTINA: btn_Editar_Click
        ' EVENTO: CLICK
        ' FINALIDADE: CHAMA A ROTINA Alterar() APÓS EMULAR A TECLA CONFIGURADA
        ' *********************************************************************************
        Try
            ' The emulated key reaches Alterar through KeyDown, with the same finalization and
            ' button checks as the keyboard.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(sender As Object, e As EventArgs) Handles btn_Excluir.Click
        ' *********************************************************************************
        ' ROTINA: btn_Excluir_Click
        ' EVENTO: CLICK
        ' FINALIDADE: CHAMA A ROTINA Excluir() APÓS EMULAR A TECLA CONFIGURADA
        ' *********************************************************************************
        Try
            ' Going through KeyDown keeps Excluir's own btn_Excluir check and confirmation.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        ' *********************************************************************************
        ' ROTINA: btn_Imprimir_Click
        ' EVENTO: CLICK
        ' FINALIDADE: CHAMA A ROTINA Relatorio() APÓS EMULAR A TECLA CONFIGURADA
        ' *********************************************************************************
        Try
            ' Relatorio is reached through KeyDown and may offer to save before printing.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        ' *********************************************************************************
        ' ROTINA: btn_Salvar_Click
        ' EVENTO: CLICK
        ' FINALIDADE: EMULAR A TECLA CONFIGURADA PARA GRAVAR
        ' *********************************************************************************
        Try
            ' The Salvar key runs Gravar, which again checks btn_Salvar before validating.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        ' *********************************************************************************
        ' ROTINA: btn_Cancelar_Click
        ' EVENTO: CLICK
        ' FINALIDADE: CHAMA A ROTINA Cancelar() APÓS EMULAR A TECLA CONFIGURADA
        ' *********************************************************************************
        Try
            ' The Cancelar key moves focus to txt_Serie and then reloads or clears the screen.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        ' *********************************************************************************
        ' ROTINA: btn_Ajuda_Click
        ' EVENTO: CLICK
        ' FINALIDADE: EMULAR A TECLA CONFIGURADA PARA AJUDA
        ' *********************************************************************************
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        ' *********************************************************************************
        ' ROTINA: btn_Informacao_Click
        ' EVENTO: CLICK
        ' FINALIDADE: CHAMA A ROTINA Informacao_Tabelas() APÓS EMULAR A TECLA CONFIGURADA
        ' *********************************************************************************
        Try
            ' The information key opens Informacao_Tabelas for this form's table and view.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        ' *********************************************************************************
        ' ROTINA: btn_Sair_Click
        ' EVENTO: CLICK
        ' FINALIDADE: CHAMA A ROTINA Close() APÓS EMULAR A TECLA CONFIGURADA
        ' *********************************************************************************
        Try
            ' Exiting by key passes through Close and therefore through FormClosing's quantity and
            ' save checks.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Serie_TextChanged(sender As Object, e As EventArgs) Handles txt_Serie.TextChanged

    End Sub

    Private Sub frm_Pedidos_Itens_Numero_Serie_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        Try

            ' The header alignment is set before either branch below can fill the grid.
            Alinha_Header()

            Select Case frm_Nome

                ' When called from the order screen with an item to show, the form loads that item,
                ' reads the finalization status and returns at once. On this path maximizing is
                ' skipped.
                Case "CHAMOU_CADASTRO"

                    ' Only a positive Codigo_Pesquisado takes this path; otherwise the normal
                    ' start below runs even when called from the order screen.
                    If Codigo_Pesquisado > 0 Then
                        Localizar()
                        ' Localizar runs before the finalization flag is read, so it loads the
                        ' record while X_Finalizacao is still False.
                        X_Finalizacao = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_FINALIZACAO", "TBL_STATUS_GLOBAL", "CD_STATUS = " & CLng(frm_Pedidos.txt_Status.Text), "", "")
                        Exit Sub
                    End If

            End Select

            ' The header is filled before the grid because Carrega_Grid_Itens reads the order code
            ' from ed_Lancamento.
            Carrega_Dados_Cabecalho()

            Carrega_Grid_Itens()

            ' ABRE O FORMULÁRIO COM TODOS SEUS COMPONENTES VISÍVEIS
            Me.WindowState = FormWindowState.Maximized

            ' =========================================================================================================
            ' VERIFICAR SE É UMA OBSERVAÇÃO DE FINALIZAÇÃO
            ' =========================================================================================================
            frm_Principal.st_Status.Text = "Aguarde... Verificando Status é de Finalização."
            Application.DoEvents()

            ' The status code from frm_Pedidos.txt_Status selects the TBL_STATUS_GLOBAL row whose
            ' X_FINALIZACAO value is assigned to the Boolean flag.
            X_Finalizacao = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_FINALIZACAO", "TBL_STATUS_GLOBAL", "CD_STATUS = " & CLng(frm_Pedidos.txt_Status.Text), "", "")

            ' =========================================================================================================

            If X_Finalizacao Then
                ' BUSCA O PRIMEIRO ITEM PARA EXIBIÇÃO
                Codigo_Pesquisado = 1

                ' On a finalized order the form starts by showing serial number 1 of this item,
                ' since Novo and Alterar both refuse to work on such an order.
                Localizar()
                ' With no serial yet, Localizar finds no row and leaves the insert mode of Load.
                If btn_Salvar.Enabled Then Controla_Botoes(4)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' *********************************************************************************
        ' ROTINA: btn_Historico_Alteracoes_Click
        ' EVENTO: CLICK
        ' FINALIDADE: BUSCAR O HISTORICO DE ALTERAÇÕES / LOG DE ALTERAÇÕES DO FORM.
        ' *********************************************************************************
        If IsNumeric(lbl_Item.Text) = False Then Exit Sub

        ' The form name is put in the shared frm_Nome before opening the log search.
        Variaveis.frm_Nome = Me.Name
        ' The history search opens only for a saved record, one with a numeric lbl_Item.
        Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)

    End Sub

    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try

            ' An empty grid has no current row, so nothing is loaded.
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub

            ' Chama o  Registro Selecionado
            Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("CD_ITEM").Value

            ' The row index is stored before Localizar so the grid reload inside it reselects the
            ' same row.
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index

            ' Localizar uses CD_ITEM from the clicked row together with the order and item from
            ' frm_Pedidos_Itens.
            Localizar()


        Catch ex As Exception
            Trata_Erros(ex.Message & ControlChars.NewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Numero_Serie_Disponivel_Click(sender As Object, e As EventArgs) Handles btn_Numero_Serie_Disponivel.Click
        ' *********************************************************************************
        ' ROTINA: btn_Numero_Serie_Disponivel_Click
        ' EVENTO: CLICK
        ' FINALIDADE: BUSCAR OS NÚMEROS DISPONIVEIS DO PRODUTO.
        ' *********************************************************************************
        Variaveis.frm_Nome = Me.Name
        ' frm_PesqNumero_Serie is opened through Centra_Pesquisa with the same arguments as the
        ' history search.
        Centra_Pesquisa(frm_PesqNumero_Serie, "", False, False)
    End Sub

End Class
