' Lets the user record, edit, delete, print and import the serial numbers of one item of an
' incoming invoice, reading the invoice and item from the open frm_NotaFiscal_Entrada and
' frm_NotaFiscal_Entrada_Itens forms. Load reads permissions into TbPermissoes, the expected
' serial count and a fast-entry setting, then Novo and Controla_Botoes put the screen into
' new-record mode. Menu buttons send their shortcut keys, so every action runs through the form's
' KeyDown handler into Novo, Gravar, Localizar, Alterar, Excluir or Relatorio. TbSerie is shared:
' Localizar leaves it open on the loaded row, and Gravar updates that row or appends one when
' lbl_Cod holds no number. After a delete, Atualiza_Item renumbers CD_ID so an item's serials run
' 1..n.
Imports Ninject
Imports Mivorio.Empresarial.Negocios.Importacoes
Public Class frm_NotaFiscal_Entrada_Itens_Numero_Serie
    ''' <summary>
    ''' Shared by Localizar, which opens it on one serial row with an updatable cursor, and Gravar,
    ''' which writes through it; Novo(2) and FormClosed close it.
    ''' </summary>
    Dim TbSerie As New ADODB.Recordset
    ''' <summary>
    ''' Filled at Load by Get_Permissao_Usuario; Controla_Botoes, Relatorio, FormClosing and the
    ''' search key read its X_INCLUIR, X_ALTERAR and X_EXCLUIR fields, so it must be open before any
    ''' of them run.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset
    ''' <summary>
    ''' Linha_Atual is the grid row index to reselect after a reload; Nr_Total_Itens_NF is the
    ''' expected serial count compared with the grid on closing.
    ''' </summary>
    Dim Linha_Atual, Nr_Total_Itens_NF As Integer
    ''' <summary>
    ''' Set at Load from the item form's warehouse field when that field is not blank, and stays 0
    ''' otherwise.
    ''' </summary>
    Private _codigoAlmoxarifado As Integer
    ''' <summary>
    ''' Fast-entry mode, read from the system settings at Load. When True, Enter in txt_Serie saves
    ''' and starts a new serial, and Alterar is allowed on a finalized invoice.
    ''' </summary>
    Dim X_Gravar_Serie_ao_Digitar As Boolean = False
    ''' <summary>
    ''' Screen snapshots for the change history. Controla_Botoes(1) resets both to one element, and
    ''' Controla_Botoes(4) compares them after each load or save.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String
    ''' <summary>
    ''' Queries the permissions view for this form's name and the current user. When include, delete
    ''' and alter are all False it appends a read-only suffix to the caption. Errors go to
    ''' Trata_Erros with the method name.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            System.Windows.Forms.Application.DoEvents()
            With TbPermissoes
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                Dim BuscaSQLPermissoes As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"
                'Seleciono Dados Cadastrados.
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, BuscaSQLPermissoes)
                'Zera String de Sql
                BuscaSQLPermissoes = String.Empty
                If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                    Me.Text &= " - SOMENTE LEITURA"
                End If
            End With
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function
    ''' <summary>
    ''' Takes the menu icons from the shared image list on frm_Principal by fixed index, so that
    ''' list must hold at least 97 images for index 96 to exist.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            'Carrega Imagens no Menu
            Me.bar_Menu.ImageList = frm_Principal.img_Menus
            'Atribui Imagens a cada Item do Menu
            Me.btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            Me.btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            Me.btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            Me.btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            Me.btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            Me.btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            Me.btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            Me.btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
            Me.btnImportarArquivo.Image = frm_Principal.img_Menus.Images(78)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Sets field and button states for a mode: 1 is a new record, 3 is editing, and 4 is saved or
    ''' loaded. A user with none of include, delete or alter gets Habilita_Campo(2) and the edit
    ''' buttons off, whatever the mode. Any other Comando value changes only the status text.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            'Verifica Rotina de Segurança.
            ' Comando 1 - Novo Registro                 = Carrega Todas as Labels e Text Box de Conteudo, Habilita Alguns Botões do Menu (Novo e Editar)
            ' Comando 3 - Alterando os Dados            = Carrega Os Text Box de Conteudo, Habilita Alguns Botões Menu (Novo e Editar) 
            ' Comando 4 - Registro Salvo com Sucesso    = Carrega Todas Labels e Text Box de Conteudo, Habilita Alguns Botões do Menu (Novo, Editar e Excluir)
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            System.Windows.Forms.Application.DoEvents()
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1  'Novo Registro
                        ' Without include permission a new record still opens, but with the fields
                        ' set by Habilita_Campo(2) and Salvar off.
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Habilita_Campo(1, Me)  ' Comnado 1 - HABILITA OS CAMPOS
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If
                        ' Resetting both snapshots to one element means that the first mode-4 pass
                        ' after a new record only records a baseline and writes no history.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)
                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        ' The header is copied again from the parent forms, so a new record always
                        ' shows the invoice and item currently open there.
                        Carrega_Dados_Cabecalho()

                        frm_Principal.ErrorProvider.Clear()
                    Case 3  'Alterando os Dados
                        ' Without alter permission, mode 3 leaves every button as it was.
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
                    Case 4  'Registro Salvo com Sucesso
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
                        'vetor de dados da tela
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Grava_Vetor_Dados_Tela(Me, "TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS_NUMEROS_SERIE", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        ' The current snapshot becomes the baseline for the next save.
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Prints the serials of this entrada. A screen with no numeric entrada is saved first, and
    ''' printing stops if that still leaves none. While an edit is open and the user has alter
    ''' permission, a save is offered.
    ''' </summary>
    Private Sub Relatorio()
        Try
            If IsNumeric(ed_Entrada.Text) = False Then
                Gravar(0) 'Grava Cadastro Primeiro
                If IsNumeric(ed_Entrada.Text) = False Then Exit Sub
            ElseIf TbPermissoes.Fields("X_ALTERAR").Value = True Then
                If btn_Editar.Enabled = False Then
                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + vbYesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then Gravar(0)
                End If
            End If
            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            System.Windows.Forms.Application.DoEvents()
            Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
            ' The report filter selects the whole entrada, not only this item. For example,
            ' entrada 1520 gives the formula
            ' {SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS_NUMEROS_SERIE.CD_ENTRADA} = 1520.
            Ds_Formula_Relatorio = "{SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS_NUMEROS_SERIE.CD_ENTRADA} = " & CLng(Me.ed_Entrada.Text)
            Centra_Relatorio("rel_NotaFiscal_Entrada_Series.lay", "RELAÇÃO DE SÉRIES CADASTRADAS.", "Relatório de Séries Cadastradas", Nothing, "", 0)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Enters edit mode. Otherwise the disabled Editar button is the gate, because Controla_Botoes
    ''' enables it only in mode 4 with alter permission.
    ''' </summary>
    Private Sub Alterar()
        Try
            ' An invoice with status 2 or 99 blocks edits unless fast-entry mode is on.
            If frm_NotaFiscal_Entrada.ed_Status.Text = 2 Or frm_NotaFiscal_Entrada.ed_Status.Text = 99 Then
                If X_Gravar_Serie_ao_Digitar = False Then
                    MsgBox("Atenção... Nota Fiscal Nr. " & frm_NotaFiscal_Entrada.txt_Documento.Text & " FINALIZADA." & Chr(13) & "IMPOSSÍVEL FAZER ALTERAÇÕES.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Exit Sub
                End If
            End If
            If btn_Editar.Enabled = False Then Exit Sub
            Controla_Botoes(3)
            If txt_Serie.Enabled = True Then txt_Serie.Focus()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Discards edits. A saved record, one with a numeric lbl_Cod, is reloaded by its code through
    ''' Localizar. An unsaved one is dropped and the screen returns to mode 1.
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(lbl_Cod.Text) Then
                Codigo_Pesquisado = lbl_Cod.Text
                Localizar()
            Else
                Type_Cast(Me)
                Controla_Botoes(1)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Deletes the serial on screen, keyed by CD_ID, item and entrada, or for an unsaved serial
    ''' only confirms abandoning it. Both paths end with the grid reloaded and a fresh record.
    ''' </summary>
    Private Sub Excluir()
        Try
            If btn_Excluir.Enabled = False Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            System.Windows.Forms.Application.DoEvents()
            If IsNumeric(lbl_Cod.Text) Then
                ' No is the default button, so a stray Enter does not delete.
                If MsgBox("Confirma Exclusão da Série : " & Me.txt_Serie.Text & "?", MsgBoxStyle.Question + vbYesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
                Loading_Inicia(False)
                Deleta_Dados("TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS_NUMEROS_SERIE",
                             String.Format("(CD_ID = {0} AND CD_ITEM = {1} AND CD_ENTRADA = {2})",
                                           CLng(lbl_Cod.Text), CLng(ed_Item.Text), CLng(ed_Entrada.Text)))

                ' Linha_Atual moves up one, so the reselection after the reload points at the row
                ' before the deleted one. Atualiza_Item then closes the gap left in CD_ID.
                Linha_Atual -= 1
                Atualiza_Item()
            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + vbYesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub
            End If
            Carrega_Grid_Itens()
            ' Novo(2) skips the button checks and closes TbSerie, so the next Gravar reopens it on
            ' an empty query and appends.
            Novo(2)
            txt_Serie.Text = ""
            If txt_Serie.Enabled = True Then txt_Serie.Focus()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Validates and saves the serial in a fixed order: the required field, the quantity limit,
    ''' pending field errors, the three duplicate queries, and only then the write. Any failed check
    ''' exits before anything is written.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        Dim X_Produto_Serial As Boolean = False
        Try
            If btn_Salvar.Enabled = False Then Exit Sub
            ' The TAB moves focus off the active field so its Validating handler can run. The
            ' DoEvents below processes it before the error provider is checked.
            SendKeys.Send("{TAB}")
            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            System.Windows.Forms.Application.DoEvents()
            If Trim(Me.txt_Serie.Text) = "" Then Provider_Erro(frm_Principal.ErrorProvider, txt_Serie, "Número de Série é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            ' A conversion unit on the item means the limit is the converted quantity, not the
            ' purchased one.
            If frm_NotaFiscal_Entrada_Itens.txt_Unidade_Conversao.Text <> "" Then
                X_Produto_Serial = True
            Else
                X_Produto_Serial = False
            End If

            If X_Produto_Serial Then
                ' Example: with a converted quantity of 10 and 10 rows in the grid, a new serial
                ' is refused by testaQuantidadeSeries, while re-saving an existing row with a
                ' numeric lbl_Cod passes. The label text is converted to a number for the
                ' comparison.
                If dgv_Detalhamento.RowCount >= frm_NotaFiscal_Entrada_Itens.lbl_NrQuantidade_Convertida.Text Then
                    If Not testaQuantidadeSeries(frm_NotaFiscal_Entrada_Itens.lbl_NrQuantidade_Convertida.Text) Then Exit Sub
                End If
            Else
                If dgv_Detalhamento.RowCount >= frm_NotaFiscal_Entrada_Itens.txt_NrQuantidade.Text Then
                    If Not testaQuantidadeSeries(frm_NotaFiscal_Entrada_Itens.txt_NrQuantidade.Text) Then Exit Sub
                End If
            End If

            ' An error still attached to any field stops the save and moves focus to that field.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title) : Seta_Foco_Erro(frm_Principal.ErrorProvider, Me) : Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Verificando Série."
            System.Windows.Forms.Application.DoEvents()
            ' Three duplicate checks, and any one of them rejects the serial. The first is the
            ' same serial on any entrada with CD_STATUS 2 in this company and branch. The second
            ' is the same serial on another row of this entrada, whatever its status. The third is the same
            ' NR_SERIE in TBL_MATERIAIS_KARDEX_ARMAMENTO_SERIE for this company and branch.
            ' Apostrophes are doubled before the value goes inside the quoted literal.
            Dim Serie_Verificada As String = RemoverCaracteresEspeciais(Me.txt_Serie.Text.Trim, New Char() {ControlChars.Cr, ControlChars.Tab})
            Dim Filtro_Proprio As String = ""
            ' When a saved row is being edited, this filter leaves that row out of the
            ' same-entrada check, so re-saving it with an unchanged serial is not counted as a
            ' duplicate.
            If IsNumeric(lbl_Cod.Text) Then Filtro_Proprio = " AND NOT (SERIE.CD_ITEM = " & CLng(frm_NotaFiscal_Entrada_Itens.ed_Item.Text) & " AND SERIE.CD_ID = " & CLng(lbl_Cod.Text) & ")"
            If Funcoes.Busca_Count("TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS_NUMEROS_SERIE AS SERIE " &
                                    "INNER JOIN TBL_COMPRAS_NOTAFISCAL_ENTRADA AS CABECALHO " &
                                    "ON SERIE.CD_ENTRADA = CABECALHO.CD_ENTRADA",
                                    String.Format("SERIE.DS_NR_SERIE = '{0}' AND CABECALHO.CD_STATUS = 2 AND CABECALHO.CD_EMPRESA = {1} AND CABECALHO.CD_FILIAL = {2}",
                                                  Serie_Verificada.Replace("'", "''"), Codigo_Empresa, Codigo_Filial)) > 0 OrElse
                                                  Funcoes.Busca_Count("TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS_NUMEROS_SERIE AS SERIE " &
                                                                      "INNER JOIN TBL_COMPRAS_NOTAFISCAL_ENTRADA AS CABECALHO " &
                                                                      "ON SERIE.CD_ENTRADA = CABECALHO.CD_ENTRADA",
                                                              String.Format("SERIE.DS_NR_SERIE = '{0}' AND CABECALHO.CD_ENTRADA = {1}  AND CABECALHO.CD_EMPRESA = {2} AND CABECALHO.CD_FILIAL = {3}",
                                                                            Serie_Verificada.Replace("'", "''"), CLng(frm_NotaFiscal_Entrada_Itens.ed_Entrada.Text), Codigo_Empresa, Codigo_Filial) & Filtro_Proprio) > 0 OrElse
                                                  Funcoes.Busca_Count("TBL_MATERIAIS_KARDEX_ARMAMENTO_SERIE", String.Format("NR_SERIE = '{0}' AND CD_EMPRESA = {1} AND CD_FILIAL = {2}", Serie_Verificada.Replace("'", "''"), Codigo_Empresa, Codigo_Filial)) > 0 Then
                MsgBox("JÁ EXISTE UMA SÉRIE INFORMADA COM O VALOR ATUAL!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                ' The rejected serial is cleared, so the next Gravar fails the required-field
                ' check until a new serial is typed.
                txt_Serie.Text = ""
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            System.Windows.Forms.Application.DoEvents()
            Dim strSQL As String = ""
            Loading_Inicia(False)

            With TbSerie
                'Verifico se o Status do RecordSet está Fechado
                If .State = 0 Then
                    strSQL = "SELECT CD_ID, CD_USUARIO, CD_USUARIOAT, CD_ENTRADA, CD_ITEM, CD_MATERIAL, DS_MATERIAL, " &
                             "DS_UNIDADE, NR_QUANTIDADE_COMPRA, DT_CADASTRO, DT_ATUALIZACAO, DS_NR_SERIE, NR_CNPJ_IMPORTADOR, DS_OBS " &
                             "FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS_NUMEROS_SERIE " &
                             "WHERE (CD_ID = 0) AND (CD_ENTRADA = 0) AND (CD_ITEM = 0)  AND (CD_ID = 0)"
                    .Open(strSQL, , 2, 2)
                    strSQL = String.Empty
                End If

                ' When lbl_Cod is numeric no AddNew runs, and the assignments below edit the row
                ' that Localizar left current in TbSerie.
                If Not IsNumeric(lbl_Cod.Text) Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    ' The new CD_ID comes from Busca_MaxItem scoped to this entrada and item, so
                    ' numbering is per item.
                    .Fields("CD_ID").Value = Busca_MaxItem("CD_ID", "TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS_NUMEROS_SERIE",
                                                           "(CD_ENTRADA = " & CLng(frm_NotaFiscal_Entrada_Itens.ed_Entrada.Text) & ") AND (CD_ITEM = " & CLng(frm_NotaFiscal_Entrada_Itens.ed_Item.Text) & ")")
                End If
                .Fields("CD_ENTRADA").Value = frm_NotaFiscal_Entrada_Itens.ed_Entrada.Text
                .Fields("CD_ITEM").Value = frm_NotaFiscal_Entrada_Itens.ed_Item.Text
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                .Fields("CD_MATERIAL").Value = frm_NotaFiscal_Entrada_Itens.txt_Produto.Text
                .Fields("DS_MATERIAL").Value = frm_NotaFiscal_Entrada_Itens.lbl_Produto.Text
                .Fields("DS_UNIDADE").Value = frm_NotaFiscal_Entrada_Itens.lbl_Unidade.Text
                ' The purchased quantity is stored, even when the limit check used the converted
                ' one.
                .Fields("NR_QUANTIDADE_COMPRA").Value = CDbl(frm_NotaFiscal_Entrada_Itens.txt_NrQuantidade.Text)
                ' The stored value is trimmed and has CR and tab characters removed, the same
                ' value the duplicate checks above compare.
                .Fields("DS_NR_SERIE").Value = Serie_Verificada
                ' A blank importer CNPJ is stored as NULL rather than as an empty string.
                If Trim(txt_CNPJ_Importador.Text) <> "" Then
                    .Fields("NR_CNPJ_IMPORTADOR").Value = Me.txt_CNPJ_Importador.Text
                Else
                    .Fields("NR_CNPJ_IMPORTADOR").Value = DBNull.Value
                End If
                .Fields("DS_OBS").Value = Me.txt_OBS.Text
                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                .Update()

            End With
            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            ' This repeats the Busca_MaxItem call that produced the new row's CD_ID and subtracts
            ' 1. The result is the id just given, as long as no other row for this entrada and
            ' item was added in between.
            If Not IsNumeric(lbl_Cod.Text) Then lbl_Cod.Text = Busca_MaxItem("CD_ID", "TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS_NUMEROS_SERIE", "(CD_ENTRADA = " & CLng(frm_NotaFiscal_Entrada_Itens.ed_Entrada.Text) & ") AND (CD_ITEM = " & CLng(frm_NotaFiscal_Entrada_Itens.ed_Item.Text) & ")") - 1
            ' Reloading through Localizar reopens TbSerie on the saved row and sets mode 4, which
            ' also takes the history snapshot.
            Codigo_Pesquisado = lbl_Cod.Text
            Localizar()

            Carrega_Grid_Itens()

            ' When X_Novo_Registro_Item is set, the Novo shortcut is queued so that a blank record
            ' follows each save.
            If X_Novo_Registro_Item = True Then SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            ' A failed write can leave a pending edit in TbSerie. Cancelling it, only when the
            ' recordset is open and on a record, keeps the next Gravar from carrying that edit
            ' over.
            If TbSerie.State = 1 AndAlso Not TbSerie.BOF AndAlso Not TbSerie.EOF Then TbSerie.CancelUpdate()
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Refuses only new serials, those whose lbl_Cod is not numeric, and shows the allowed
    ''' quantity. Gravar calls it only once the grid count has reached the limit, so edits of
    ''' existing rows always pass.
    ''' </summary>
    Private Function testaQuantidadeSeries(ByVal quantidade As Decimal) As Boolean
        testaQuantidadeSeries = True
        If IsNumeric(lbl_Cod.Text) = False Then
            MsgBox("QUANTIDADE DE SÉRIE ULTRAPASSOU A QUANTIDADE DE PRODUTOS!" & vbCrLf & vbCrLf &
                   "QUANTIDADE DE SÉRIES PERMITIDAS: " & quantidade, MsgBoxStyle.Exclamation, My.Application.Info.Title)
            txt_Serie.Text = ""
            testaQuantidadeSeries = False
        End If
    End Function
    ''' <summary>
    ''' Loads the serial whose CD_ID is in Codigo_Pesquisado for the current entrada and item, then
    ''' refreshes the header and the grid and sets mode 4. A zero code returns at once. The code is
    ''' reset to 0 after the query, so a later call does nothing until a new code is set.
    ''' </summary>
    Private Sub Localizar()
        Try
            If Codigo_Pesquisado = 0 Then Exit Sub
            Type_Cast(Me)
            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            System.Windows.Forms.Application.DoEvents()
            Loading_Inicia(False)
            Dim strSQL As String
            With TbSerie
                If .State = 1 Then .Close()
                strSQL = "SELECT CD_ID, CD_USUARIO, DS_LOGIN, CD_USUARIOAT, DS_LOGINAT, CD_ENTRADA, CD_ITEM, CD_MATERIAL, DS_MATERIAL, " & _
                         "DS_UNIDADE, NR_QUANTIDADE_COMPRA, DT_CADASTRO, DT_ATUALIZACAO, DS_NR_SERIE, NR_CNPJ_IMPORTADOR, DS_OBS " & _
                         "FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS_NUMEROS_SERIE " & _
                         "WHERE (CD_ENTRADA = " & CLng(frm_NotaFiscal_Entrada_Itens.ed_Entrada.Text) & ") AND (CD_ID = " & Codigo_Pesquisado & ") AND (CD_ITEM = " & CLng(frm_NotaFiscal_Entrada_Itens.ed_Item.Text) & ")"
                ' Reads from the SEL view rather than the table, because the view also supplies
                ' DS_LOGIN and DS_LOGINAT for the user labels.
                .Open(strSQL, , 2, 2)
                Codigo_Pesquisado = 0
                'Zera String de Sql
                strSQL = String.Empty
                ' With no match, mode 4 is still applied, and the fields stay as Type_Cast left
                ' them.
                If .RecordCount <= 0 Then
                    Controla_Botoes(4)
                    Exit Sub
                End If

                ' Each column is copied only when it holds a value of the expected kind, so a null
                ' column leaves its control as Type_Cast left it.
                If IsNumeric(.Fields("CD_ID").Value) Then lbl_Cod.Text = .Fields("CD_ID").Value
                If Not IsDBNull(.Fields("DS_NR_SERIE").Value) Then txt_Serie.Text = .Fields("DS_NR_SERIE").Value
                If Not IsDBNull(.Fields("NR_CNPJ_IMPORTADOR").Value) Then txt_CNPJ_Importador.Text = .Fields("NR_CNPJ_IMPORTADOR").Value
                If Not IsDBNull(.Fields("DS_OBS").Value) Then txt_OBS.Text = .Fields("DS_OBS").Value
                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value
                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value

                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                System.Windows.Forms.Application.DoEvents()

                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value

            End With
            Carrega_Dados_Cabecalho()
            Carrega_Grid_Itens()
            Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Starts a new record. Comando 0 is a user request: it honours the Novo button state and
    ''' offers to save an edit in progress. Comando 2 comes from Excluir and closes TbSerie.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            ' A finalized invoice, with status 2 or 99, never gets a new record.
            If frm_NotaFiscal_Entrada.ed_Status.Text = 2 Or frm_NotaFiscal_Entrada.ed_Status.Text = 99 Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            System.Windows.Forms.Application.DoEvents()
            If Comando = 0 Then If btn_Novo.Enabled = False Then Exit Sub
            ' A disabled Editar means an edit is under way, which is why the save prompt appears.
            If Comando = 0 Then If btn_Editar.Enabled = False Then If MsgBox("Salvar Registro?", MsgBoxStyle.Question + vbYesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then Gravar(0)
            If Comando = 2 Then If TbSerie.State = 1 Then TbSerie.Close()
            Type_Cast(Me)
            Controla_Botoes(1)
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Copies the invoice and item values from the two parent forms into this form's header fields.
    ''' ed_Entrada and ed_Item filled here are later converted with CLng by the grid, the report and
    ''' the deletes.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            System.Windows.Forms.Application.DoEvents()

            ed_Entrada.Text = frm_NotaFiscal_Entrada.lbl_Cod.Text
            ed_Fornecedor.Text = frm_NotaFiscal_Entrada.txt_Fornecedor.Text
            lbl_Fornecedor.Text = frm_NotaFiscal_Entrada.lbl_Fornecedor.Text
            ed_Documento.Text = frm_NotaFiscal_Entrada.txt_Documento.Text
            ed_Especie.Text = frm_NotaFiscal_Entrada.txt_Especie.Text
            ed_DtEntrada.Text = frm_NotaFiscal_Entrada.txt_DtEntrada.Text
            ed_Usuario.Text = frm_NotaFiscal_Entrada.lbl_Usuario.Text
            ed_Produto.Text = frm_NotaFiscal_Entrada_Itens.txt_Produto.Text
            lbl_Produto.Text = frm_NotaFiscal_Entrada_Itens.lbl_Produto.Text
            ed_Item.Text = frm_NotaFiscal_Entrada_Itens.ed_Item.Text

            ' The quantity shown is the converted one when the item has a conversion unit,
            ' matching the limit that Gravar applies.
            If frm_NotaFiscal_Entrada_Itens.txt_Unidade_Conversao.Text <> "" Then
                ed_NrQuantidade.Text = frm_NotaFiscal_Entrada_Itens.lbl_NrQuantidade_Convertida.Text
            Else
                ed_NrQuantidade.Text = frm_NotaFiscal_Entrada_Itens.txt_NrQuantidade.Text
            End If

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Renumbers this item's CD_ID values to 1..n in their current order. Example: rows 1, 2 and 4
    ''' left after deleting 3 become 1, 2 and 3; rows 1 and 2 are rewritten to themselves and 4
    ''' becomes 3. Ascending order keeps each new number no higher than the old one and above every
    ''' number already given, so no update collides with a row still waiting its turn.
    ''' </summary>
    Private Sub Atualiza_Item()
        Try
            Dim TbCodigo As New ADODB.Recordset
            Dim BuscaSQLCodigo As String
            With TbCodigo
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                BuscaSQLCodigo = "SELECT * FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS_NUMEROS_SERIE WHERE (CD_ENTRADA = " & CLng(Me.ed_Entrada.Text) & ") AND (CD_ITEM = " & CLng(frm_NotaFiscal_Entrada_Itens.ed_Item.Text) & ") ORDER BY CD_ID"
                'Seleciono Dados Cadastrados.
                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbCodigo, BuscaSQLCodigo)
                'Zera String de Sql
                BuscaSQLCodigo = String.Empty
                If .RecordCount > 0 Then
                    Dim Item As Integer = 1
                    .MoveFirst()
                    While .EOF = False
                        'Executo e Gravo Informação no Banco de Dados.
                        CnBanco.Execute("UPDATE DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS_NUMEROS_SERIE SET CD_ID = " & Item & " WHERE (CD_ENTRADA = " & CLng(Me.ed_Entrada.Text) & ") AND (CD_ITEM = " & CLng(frm_NotaFiscal_Entrada_Itens.ed_Item.Text) & ") AND (CD_ID = " & CLng(.Fields("CD_ID").Value) & ")")
                        Item += 1
                        .MoveNext()
                    End While
                End If
                .Close()
            End With
            TbCodigo = Nothing
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Fills the grid with every serial of this entrada and item, ordered by CD_ID, binding a new
    ''' DataSet on each call.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()
        Try
            Dim Ds_Pesquisa As New DataSet
            Dim Bs_Pesquisa As New BindingSource
            Dim strSQL As String = "SELECT * FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS_NUMEROS_SERIE WHERE " &
                                   "(CD_ENTRADA = " & CLng(Me.ed_Entrada.Text) & ") AND (CD_ITEM = " & CLng(frm_NotaFiscal_Entrada_Itens.ed_Item.Text) & ") " &
                                   "ORDER BY CD_ID"
            st_Status.Text = "Aguarde... Pesquisando Itens."
            System.Windows.Forms.Application.DoEvents()
            Loading_Inicia(False)
            Set_Data_Pesquisa(strSQL, Ds_Pesquisa, "SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS_NUMEROS_SERIE", 0)
            Bs_Pesquisa.DataSource = Ds_Pesquisa
            Bs_Pesquisa.DataMember = Ds_Pesquisa.Tables("SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS_NUMEROS_SERIE").TableName
            dgv_Detalhamento.DataSource = Bs_Pesquisa
            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            ElseIf Linha_Atual > 0 Then
                dgv_Detalhamento.Rows(0).Selected = False
                dgv_Detalhamento.Rows(Linha_Atual).Selected = True
            End If
            Loading_Fim(False)
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Centres the first column header and stops the grid from adding columns from the bound data,
    ''' so only the designer columns show. Shown calls it before the first grid load.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            dgv_Detalhamento.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.AutoGenerateColumns = False
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Closes both shared recordsets before Libera_Form.
    ''' </summary>
    Private Sub frm_NotaFiscal_Entrada_Itens_Numero_Serie_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            'Fecha e libera o recordset
            If TbSerie.State = 1 Then TbSerie.Close()
            TbSerie = Nothing
            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing
            Libera_Form(Me)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_NotaFiscal_Entrada_Itens_Numero_Serie_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            ' Nr_Total_Itens_NF holds the item's quantity as read at load, the converted one when
            ' the item has a conversion unit.
            If dgv_Detalhamento.RowCount < Nr_Total_Itens_NF Then
                If MsgBox("A Quantidade de Números de Série Cadastradas é Inferior a Quantidade de Produtos da Nota Fiscal!" & Chr(13) &
                          "Confirma Fechar Cadastro de Séries?", MsgBoxStyle.Question + vbYesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbNo Then e.Cancel = True : Exit Sub
            End If
            ' Only users with alter permission get the unsaved-changes prompt. For them the close
            ' is also blocked afterwards while any field error remains, even after answering Yes
            ' or No.
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                'Testa se Existe algum Campo Obrigatório que não foi preenchido ou que Contenha Erros.
                If btn_Editar.Enabled = False Then
                    ' Cancel is the default button. Yes saves. No drops the edit and disposes the
                    ' form when the MDI parent is closing. Cancel keeps the form open.
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)
                        Case MsgBoxResult.Yes
                            Gravar(0)
                        Case MsgBoxResult.No
                            'Limpa ErrorProvider.
                            frm_Principal.ErrorProvider.Clear()
                            If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                    End Select
                End If
                'Verifica se Existe Informação na Propriedade Tag do ErrorProvider.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Acts as the central command dispatcher: each shortcut key pressed without Shift runs one
    ''' action, and the menu buttons reach it through SendKeys.
    ''' </summary>
    Private Sub frm_NotaFiscal_Entrada_Itens_Numero_Serie_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Novo(0)
                If txt_Serie.Enabled = True Then txt_Serie.Focus()
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Gravar(0)

            ElseIf e.KeyCode = Cd_Pesquisar And e.Shift = 0 Then
                e.Handled = False
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then ' ALTERAR = TRUE
                    If btn_Editar.Enabled = False Then ' EDITANDO, PERGUNTA SE DESEJA SALVAR
                        ' The save offer appears only while an edit is open and only when
                        ' Verifica_Localizar succeeds for this entrada.
                        If Verifica_Localizar(ed_Entrada.Text, "TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS_NUMEROS_SERIE", "CD_ENTRADA", 0) Then
                            If MsgBox("Salvar Registro?", vbQuestion + vbYesNo + vbDefaultButton2, My.Application.Info.Title) = vbYes Then
                                Gravar(0)
                            Else
                                'Limpa ErrorProvider.
                                frm_Principal.ErrorProvider.Clear()
                            End If
                        End If
                    End If
                End If
                ' Pending field errors stop the search from opening.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then Exit Sub 'Verifica se Existe Informação na Propriedade Tag do ErrorProvider.

                frm_Nome = Me.Name 'DEFINE FORMULÁRIO DE ORIGEM
                Centra_Pesquisa(frm_PesqNotaFiscal_Entrada_Itens_Numero_Serie, "frm_NotaFiscal_Entrada_Itens_Numero_Serie", False, False)
                ' Localizar acts only if Codigo_Pesquisado holds a nonzero code once the search
                ' form returns.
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
                ' Focus goes to txt_Serie before Cancelar reloads or resets the fields.
                If txt_Serie.Enabled = True Then txt_Serie.Focus()
                Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Informacao_Tabelas(Me, "TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS_NUMEROS_SERIE", "SEL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS_NUMEROS_SERIE")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_NotaFiscal_Entrada_Itens_Numero_Serie_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        Try
            Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Load order matters. Permissions go into TbPermissoes first because Novo(0), at the end,
    ''' calls Controla_Botoes, which reads them.
    ''' </summary>
    Private Sub frm_NotaFiscal_Entrada_Itens_Numero_Serie_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Get_Permissao_Usuario(TbPermissoes, Me)
            'Cria os Tooltips para Cada Botão do Menu Principal.
            Dicas_BarraMenu(Me, bar_Menu)
            'Carrega Imagens do Menu Principal. 
            Carrega_Imagens()
            'Carrega as Informações Padrão do Formulário
            Carrega_Configuracoes_Formulario(Me)
            'Cria Evento de Foco.
            Cria_TxtFoco(Me)

            'Associar Connection ao Recordset
            With TbSerie
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            If Not String.IsNullOrWhiteSpace(frm_NotaFiscal_Entrada_Itens.txt_Almoxarifado.Text) Then
                _codigoAlmoxarifado = CInt(frm_NotaFiscal_Entrada_Itens.txt_Almoxarifado.Text)
            End If

            ' The expected count is the sum of NR_QUANTIDADE for this entrada and item. It is
            ' replaced by the converted quantity when a conversion unit exists; for example, 2
            ' boxes converted to 24 units gives 24.
            Nr_Total_Itens_NF = CInt(Sum_Campo_Tabela("NR_QUANTIDADE", "TBL_COMPRAS_NOTAFISCAL_ENTRADA_ITENS",
                                "(CD_ENTRADA = " & CLng(frm_NotaFiscal_Entrada_Itens.ed_Entrada.Text) & ") AND (CD_ITEM = " & CLng(frm_NotaFiscal_Entrada_Itens.ed_Item.Text) & ")"))
            If frm_NotaFiscal_Entrada_Itens.txt_Unidade_Conversao.Text <> "" Then
                Nr_Total_Itens_NF = CInt(frm_NotaFiscal_Entrada_Itens.lbl_NrQuantidade_Convertida.Text)
            End If

            Dim Ds_Pesquisa As New DataSet

            ' The fast-entry flag stays False when the settings table, its first row or the column
            ' value is missing.
            Ds_Pesquisa = Get_Configuracoes_Padrao_Sistema()

            If Ds_Pesquisa.Tables.Count > 0 Then
                If Ds_Pesquisa.Tables(0).Rows.Count > 0 Then
                    If Not IsDBNull(Ds_Pesquisa.Tables(0).Rows(0).Item("X_GRAVAR_SERIE_AO_DIGITAR")) Then X_Gravar_Serie_ao_Digitar = CBool(Ds_Pesquisa.Tables(0).Rows(0).Item("X_GRAVAR_SERIE_AO_DIGITAR").ToString)
                End If
            End If
            ' Novo(0) applies the same Novo-button and unsaved-edit checks as the shortcut key.
            Novo(0)

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Serie_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Serie.GotFocus
        Call ComFocus(Me, txt_Serie, "Número de Série.", 0)
    End Sub
    ''' <summary>
    ''' Fast-entry path: Enter saves, then resets to a blank new record with focus back in
    ''' txt_Serie. The reset runs whether or not Gravar stored the serial.
    ''' </summary>
    Private Sub txt_Serie_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Serie.KeyDown
        If X_Gravar_Serie_ao_Digitar Then
            If e.KeyCode = Keys.Enter Then
                Gravar(0)
                Type_Cast(Me)
                Controla_Botoes(1)
                txt_Serie.Text = ""
                txt_Serie.Focus()
            End If
        End If
    End Sub
    Private Sub txt_Serie_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Serie.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_Serie_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Serie.LostFocus
        Call SemFocus(Me, Me.txt_Serie, 1)
    End Sub
    ''' <summary>
    ''' Marks txt_Serie with the required-field error when it is blank and clears the error
    ''' otherwise. Text equal to txt_DescCampo is left unchecked.
    ''' </summary>
    Private Sub txt_Serie_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Serie.Validating
        Try
            If txt_Serie.Text = txt_DescCampo Then Exit Sub
            If Trim(Me.txt_Serie.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Serie, "Número de Série é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            Else
                Provider_Erro(frm_Principal.ErrorProvider, txt_Serie, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_CNPJ_Importador_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CNPJ_Importador.GotFocus
        Call ComFocus(Me, txt_CNPJ_Importador, "Número do CNPJ do Importador.", 0)
    End Sub
    Private Sub txt_CNPJ_Importador_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CNPJ_Importador.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_CNPJ_Importador_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CNPJ_Importador.LostFocus
        Call SemFocus(Me, Me.txt_CNPJ_Importador, 1)
    End Sub
    Private Sub txt_OBS_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBS.GotFocus
        Call ComFocus(Me, txt_OBS, "Observações Gerais.", 0)
    End Sub
    Private Sub txt_OBS_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_OBS.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub
    Private Sub txt_OBS_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBS.LostFocus
        Call SemFocus(Me, Me.txt_OBS, 1)
    End Sub
    ''' <summary>
    ''' Enter in the observations field asks before saving, with No as the default button.
    ''' </summary>
    Private Sub txt_OBS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_OBS.KeyDown
        If e.KeyCode = Keys.Enter Then
            If MsgBox("Confirma Gravar o Item?", MsgBoxStyle.Question + vbYesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = vbYes Then
                Gravar(0)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Each menu button sends its configured shortcut key, so buttons and keys share the KeyDown
    ''' code and all of its checks.
    ''' </summary>
    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Imprimir.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_NotaFiscal_Entrada_Itens_Numero_Serie_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            ' Headers are set up before the first grid load below.
            Alinha_Header()
            ' When opened from a search with a code chosen, Localizar loads the header and grid
            ' itself, and the maximize below is skipped.
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Localizar()
                        Exit Sub
                    End If
            End Select
            Carrega_Dados_Cabecalho()
            Carrega_Grid_Itens()
            Me.WindowState = FormWindowState.Maximized
            ' A finalized invoice is shown in saved mode, which turns off Salvar and Excluir.
            If frm_NotaFiscal_Entrada.ed_Status.Text = 2 Or frm_NotaFiscal_Entrada.ed_Status.Text = 99 Then Controla_Botoes(4)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Opens the change history only for a saved serial. frm_Nome is set to this form's name before
    ''' the search form opens.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(lbl_Cod.Text) Then
            'Chamo Tela de Histórico de Alterações
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub
    ''' <summary>
    ''' Opens the clicked row. Its CD_ID becomes the code for Localizar, and its index is kept in
    ''' Linha_Atual so the grid reselects it after the reload.
    ''' </summary>
    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick
        Try
            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub
            Codigo_Pesquisado = CLng(dgv_Detalhamento.CurrentRow.Cells("CD_ID").Value)
            Linha_Atual = dgv_Detalhamento.CurrentRow.Index
            Localizar()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Imports serials from an .xlsx file through ImportarNumeroSerieServico, then reloads the
    ''' grid. It passes the entrada, product, item, user and expected quantity from this form, plus
    ''' a database context resolved from the IoC kernel. This path does not go through Gravar or its
    ''' checks.
    ''' </summary>
    Private Sub btnImportarArquivo_Click(sender As Object, e As EventArgs) Handles btnImportarArquivo.Click
        Try
            Dim openTxtDialog As New OpenFileDialog With {.Title = "Selecione o Arquivo.",
                                                          .Filter = "Documento (*.xlsx) |*.xlsx"}
            If openTxtDialog.ShowDialog = DialogResult.OK Then
                ' Each header value is converted with CInt or CDec, so an empty header field
                ' raises an error that goes to Trata_Erros.
                Dim importarXlsNumeroSerie = New ImportarNumeroSerieServico(Of Mivorio.Empresarial.BD.Tabelas.NotaFiscalEntradaItensNumeroSerie)(openTxtDialog.FileName, CInt(Me.ed_Entrada.Text), CInt(Me.ed_Produto.Text), CInt(Me.ed_Item.Text), CInt(Codigo_Usuario), CDec(Me.ed_NrQuantidade.Text), Mivorio.Empresarial.Negocios.IoC.Kernel.Get(Of Mivorio.Empresarial.BD.BancoContexto)())
                st_Status.Text = "Aguarde... Importando Registros."
                System.Windows.Forms.Application.DoEvents()
                importarXlsNumeroSerie.ImportarNumeroSerie(0)
                Me.Carrega_Grid_Itens()
                st_Status.Text = "Pronto."
                System.Windows.Forms.Application.DoEvents()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
