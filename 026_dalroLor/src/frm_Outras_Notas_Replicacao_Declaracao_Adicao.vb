' Lets the user link items of the note open in frm_Outras_Notas, which have no addition yet, to an
' existing import-declaration addition by copying that addition's data onto a new row for each
' ticked item. Load reads permissions and the document type, copies the header from
' frm_Outras_Notas, and fills two grids from the note number in frm_Outras_Notas_Itens: items
' without an addition, and rows that already have one. The user enters an addition code in
' txt_Adicao, which Validating checks against the note's additions, and then presses
' btn_Gerar_Arquivo. That handler inserts the addition rows, sets CD_ADICAO on the note items,
' calls GravarMD5 and reloads both grids. Ds_Pesquisa and Dt_Adapter are shared between the first
' grid's loader and that handler.
Imports System.ComponentModel
Imports System.Data.OleDb

Public Class frm_Outras_Notas_Replicacao_Declaracao_Adicao

    ''' <summary>
    ''' Bound to the shared connection with a client cursor in Load, then closed and released in
    ''' FormClosed; btn_Gerar_Arquivo_Click declares its own local recordset of the same name and
    ''' does not touch this one.
    ''' </summary>
    Private TbImportacao As New ADODB.Recordset
    ''' <summary>
    ''' Filled by Get_Permissao_Usuario during Load and closed in FormClosed.
    ''' </summary>
    Private TbPermissoes As New ADODB.Recordset

    ''' <summary>
    ''' Row index that is selected again after a grid reload; it is acted on only when above zero,
    ''' so index 0 keeps the grid's default selection.
    ''' </summary>
    Private Linha_Atual As Integer
    ''' <summary>
    ''' Set in Load from the value Busca_Campo_Tabela returns for X_NOTA_IMPORTACAO of the parent
    ''' note's document type.
    ''' </summary>
    Private X_Nota_Importacao As Boolean

    Private Vetor_Dados_Atual(0) As String
    Private Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' Holds the items-without-addition table; it is replaced with a new DataSet on each reload of
    ''' that grid, so later reads always see the latest query.
    ''' </summary>
    Private Ds_Pesquisa As New DataSet
    ''' <summary>
    ''' Rebuilt on every reload of the items-without-addition grid; btn_Gerar_Arquivo_Click creates
    ''' a command builder on whichever adapter was built last.
    ''' </summary>
    Private Dt_Adapter As New OleDbDataAdapter

    ''' <summary>
    ''' Takes button icons by fixed index from the main form's shared image list; an index outside
    ''' the list raises an error that stops the remaining assignments and goes to Trata_Erros.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try

            Me.bar_Menu.ImageList = frm_Principal.img_Menus
            '
            ' Menu
            '
            Me.btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            Me.btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            Me.btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            Me.btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            Me.btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
            Me.btn_Gerar_Arquivo.Image = frm_Principal.img_Menus.Images(20)

        Catch ex As Exception
            ' Each handler in this form reports errors the same way: the exception message and the
            ' running method's name go to Trata_Erros together with the form name.
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try


        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Refuses the edit when the parent note's status is 2 or 99, which the message calls finalized
    ''' or invoiced; otherwise it calls Controla_Botoes(3) and resets the main status bar.
    ''' </summary>
    Private Sub Alterar()
        Try
            ' Comparing the Text with an integer makes Visual Basic convert the text to a number,
            ' so "2" and "02" both match, and non-numeric text raises a cast error that the Catch
            ' below handles.
            If frm_Outras_Notas.ed_Status.Text = 2 Or frm_Outras_Notas.ed_Status.Text = 99 Then
                MsgBox("Atenção... Nota Fiscal Nr. " + Me.ed_Documento.Text + " FINALIZADA OU FATURADA." + vbCr + "IMPOSSÍVEL FAZER ALTERAÇÕES.", vbExclamation, My.Application.Info.Title)
                Exit Sub
            End If

            Controla_Botoes(3)

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Stores a numeric lbl_ID in the shared Codigo_Pesquisado; when lbl_ID holds no number, it
    ''' calls Type_Cast on the form and then Controla_Botoes(1).
    ''' </summary>
    Private Sub Cancelar()
        Try
            If IsNumeric(Me.lbl_ID.Text) Then
                Codigo_Pesquisado = CLng(Me.lbl_ID.Text)
            Else
                Type_Cast(Me)

                Controla_Botoes(1)

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the note header from the controls of the open frm_Outras_Notas when the form loads,
    ''' so later edits on that form do not show here until this form is reloaded.
    ''' </summary>
    Private Sub Carrega_Dados_Cabecalho()
        Try
            st_Status.Text = "Aguarde... Carregando dados Padrão."
            ' DoEvents lets the status text paint before the copy runs; the same pattern is used
            ' before each slow step in this form.
            Application.DoEvents()

            Me.ed_Nota.Text = frm_Outras_Notas.lbl_Cod.Text
            Me.ed_Fornecedor.Text = frm_Outras_Notas.txt_Entidade.Text
            Me.lbl_Fornecedor.Text = frm_Outras_Notas.lbl_Entidade.Text
            Me.ed_Documento.Text = frm_Outras_Notas.ed_Documento.Text
            Me.ed_Especie.Text = frm_Outras_Notas.txt_Especie.Text
            Me.ed_DtEmissao.Text = frm_Outras_Notas.txt_DtEmissao.Text
            Me.ed_Usuario.Text = frm_Outras_Notas.lbl_Usuario.Text

            st_Status.Text = "Pronto."

            Habilita_Campo(1, Me)

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub Formata_Campos()
        Try
            st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Lists the note's items whose CD_ITEM is not the CD_ITEM_DECLARACAO of an additions row with
    ''' a non-null CD_ADICAO. For example, for note 10 with items 1, 2 and 3, where item 2 has an
    ''' additions row with CD_ADICAO set and item 3 has one with CD_ADICAO null, the grid shows
    ''' items 1 and 3.
    ''' </summary>
    Private Sub Carrega_Grid_Itens_Sem_Adicao()
        Try
            Dim Varredura As String
            Dim Fonte_Dados As New BindingSource
            '
            Varredura = "SELECT * " &
                        "FROM DBO.SEL_NOTAS_EMITIDAS_ITENS " &
                        "WHERE CD_NOTA =" & CLng(frm_Outras_Notas_Itens.ed_Nota.Text) &
                        " AND CD_ITEM NOT IN" &
                        " (SELECT CD_ITEM_DECLARACAO FROM TBL_NOTAS_EMITIDAS_DECLARACAO_IMPORTACAO_ADICOES WHERE (CD_ADICAO IS NOT NULL) AND CD_NOTA = " & CLng(frm_Outras_Notas_Itens.ed_Nota.Text) & ")"
            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            Call Loading_Inicia(False)
            '
            Call Ds_Pesquisa.Clear()
            Ds_Pesquisa = Nothing
            Ds_Pesquisa = New DataSet
            ' The adapter is built on the connection string rather than on the open ADO
            ' connection, because OleDb cannot share the ADO connection object.
            Dt_Adapter = New OleDb.OleDbDataAdapter(Varredura, ConexaoBd.CnBanco.ConnectionString)
            Call Dt_Adapter.Fill(Ds_Pesquisa, "SEL_NOTAS_EMITIDAS_ITENS")
            '
            Fonte_Dados.DataSource = Ds_Pesquisa
            ' The DataMember must match the table name given to Fill, or the binding finds no
            ' table.
            Fonte_Dados.DataMember = Ds_Pesquisa.Tables("SEL_NOTAS_EMITIDAS_ITENS").TableName
            '
            Me.dgv_Produtos_Sem_Adicao.DataSource = Fonte_Dados
            '
            If dgv_Produtos_Sem_Adicao.RowCount = 0 Then '
                st_Status.Text = "Nenhum Registro Localizado."

            Else
                ' Row 0 is deselected first because binding selects it by default, and only one
                ' row should be highlighted after the reload.
                If Linha_Atual > 0 Then
                    dgv_Produtos_Sem_Adicao.Rows(0).Selected = False
                    dgv_Produtos_Sem_Adicao.Rows(Linha_Atual).Selected = True
                End If
            End If

            Call Loading_Fim(False)

            Varredura = String.Empty

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Lists the note's rows in the additions view that have a non-null CD_ADICAO, with
    ''' CD_ITEM_DECLARACAO returned under the name CD_ITEM. A local DataSet is used, so the shared
    ''' Ds_Pesquisa that belongs to the other grid is left as it is.
    ''' </summary>
    Private Sub Carrega_Grid_Itens_Com_Adicao()
        Try
            Dim Varredura As String
            Dim Ds_Pesquisa As New DataSet
            Dim Fonte_Dados As New BindingSource
            '
            Varredura = "SELECT  CD_ITEM_DECLARACAO AS CD_ITEM, CD_MATERIAL, DS_MATERIAL, NR_ADICAO, NR_ADICAO_SEQUENCIAL, CD_FABRICANTE, CD_ID, CD_IDENTIFICACAO" & _
                        " FROM DBO.SEL_NOTAS_EMITIDAS_DECLARACAO_IMPORTACAO_ADICOES" & _
                        " WHERE (CD_ADICAO IS NOT NULL)" & _
                        " AND (CD_NOTA = " & CLng(frm_Outras_Notas_Itens.ed_Nota.Text) & ")"
            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            Call Loading_Inicia(False)
            '
            Call Set_Data_Pesquisa(Varredura, Ds_Pesquisa, "TBL_NOTAS_EMITIDAS_DECLARACAO_IMPORTACAO_ADICOES", 0)
            '
            Fonte_Dados.DataSource = Ds_Pesquisa
            Fonte_Dados.DataMember = Ds_Pesquisa.Tables("TBL_NOTAS_EMITIDAS_DECLARACAO_IMPORTACAO_ADICOES").TableName
            '
            Me.dgv_Produtos_Entregues.DataSource = Fonte_Dados
            '
            If dgv_Produtos_Sem_Adicao.RowCount = 0 Then '
                st_Status.Text = "Nenhum Registro Localizado."

            Else
                If Linha_Atual > 0 Then
                    dgv_Produtos_Sem_Adicao.Rows(0).Selected = False
                    dgv_Produtos_Sem_Adicao.Rows(Linha_Atual).Selected = True
                End If
            End If

            Call Loading_Fim(False)

            Varredura = String.Empty

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Turning off automatic columns keeps each grid to its designer columns bound by name; this
    ''' only takes effect if it runs before the DataSource is set, which is why Load calls it before
    ''' the grid loaders.
    ''' </summary>
    Private Sub Alinha_Header()
        Try

            dgv_Produtos_Sem_Adicao.AutoGenerateColumns = False
            dgv_Produtos_Entregues.AutoGenerateColumns = False

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Each recordset is closed only when State is 1 (adStateOpen), because ADO raises an error
    ''' when Close is called on a recordset that is already closed; the fields are then set to
    ''' Nothing and the form is passed to Libera_Form.
    ''' </summary>
    Private Sub frm_Outras_Notas_Replicacao_Declaracao_Adicao_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If TbImportacao.State = 1 Then
                TbImportacao.Close()
            End If
            TbImportacao = Nothing
            '
            If TbPermissoes.State = 1 Then
                TbPermissoes.Close()
            End If
            TbPermissoes = Nothing
            '
            Libera_Form(Me)
            '
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Outras_Notas_Replicacao_Declaracao_Adicao_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        Try

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Maps the configured shortcut codes to actions, and only when Shift is up. The toolbar
    ''' buttons send these same keys through SendKeys. The New and Save shortcuts return without
    ''' doing anything, while Edit, Cancel, table information and Exit each call their own routine.
    ''' </summary>
    Private Sub frm_Outras_Notas_Replicacao_Declaracao_Adicao_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        Try
            'Janela de Novo Lançamento
            If e.KeyCode = Cd_Novo And e.Shift = False Then
                e.Handled = False
                Exit Sub
            End If

            ' Salvar
            If e.KeyCode = Cd_Salvar And e.Shift = False Then
                e.Handled = False
                Exit Sub
            End If

            ' Editar 
            If e.KeyCode = Cd_Editar And e.Shift = False Then
                e.Handled = False
                Alterar()
                Exit Sub
            End If

            ' Cancelar
            If e.KeyCode = Cd_Cancelar And e.Shift = False Then
                e.Handled = False
                Cancelar()
                Exit Sub
            End If

            ' Informação das tabelas
            If e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False
                ' Shows information for the base table and the view that the grids and the
                ' generate routine use.
                Informacao_Tabelas(Me, "TBL_NOTAS_EMITIDAS_DECLARACAO_IMPORTACAO_ADICOES", "SEL_NOTAS_EMITIDAS_DECLARACAO_IMPORTACAO_ADICOES")
                Exit Sub
            End If

            ' Finalizar
            If e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False
                Me.Close()
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Each key press goes to Enter_Tab together with the form.
    ''' </summary>
    Private Sub frm_Outras_Notas_Replicacao_Declaracao_Adicao_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            Enter_Tab(Me, e)

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The order matters here: permissions and menu setup come first, then the field recordset and
    ''' the document-type flag, then Alinha_Header before any grid is bound, and the header is
    ''' copied before the grids. If any step fails, the steps after it are skipped.
    ''' </summary>
    Private Sub frm_Outras_Notas_Replicacao_Declaracao_Adicao_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try
            Get_Permissao_Usuario(TbPermissoes, Me)
            Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()

            'Carrega Dados e Configurações do Formulário
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)
            '
            'Inicializa variáveis
            '
            TbImportacao.ActiveConnection = ConexaoBd.CnBanco
            TbImportacao.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            '
            frm_Principal.st_Status.Text = "Aguarde... Verificando Tipo de Documento."
            Application.DoEvents()
            ' Val gives 0 for blank or non-numeric text, so a missing document type looks up
            ' CD_TIPODOCUMENTO = 0; if the returned value cannot be converted by CBool, the error
            ' skips the header and both grid loads.
            X_Nota_Importacao = CBool(Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "X_NOTA_IMPORTACAO", "TBL_TIPO_DOCUMENTOS", "CD_TIPODOCUMENTO = " & Val(frm_Outras_Notas.txt_TipoDoc.Text) & " AND X_ATIVO = 1", "", ""))
            '
            Call Alinha_Header()
            '
            Call Carrega_Dados_Cabecalho()
            ' This grid is loaded first because it sets the shared Ds_Pesquisa and Dt_Adapter that
            ' btn_Gerar_Arquivo_Click later uses.
            Call Carrega_Grid_Itens_Sem_Adicao()
            Call Carrega_Grid_Itens_Com_Adicao()
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Records this form as the caller in frm_Chamou and then sends the configured search key, so
    ''' the click follows the same path as the shortcut.
    ''' </summary>
    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            frm_Chamou = Me.Name
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Imprimir_Click(sender As System.Object, e As System.EventArgs)
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' When frm_Nome is "CHAMOU_CADASTRO" and Codigo_Pesquisado is above zero, the handler returns
    ''' before changing the window state. Otherwise it restores the window and sets
    ''' Codigo_Pesquisado to 1 when the parent note's status is 2 or 99.
    ''' </summary>
    Private Sub frm_Outras_Notas_Replicacao_Declaracao_Adicao_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        Try
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then
                        Exit Sub
                    End If
            End Select
            '
            Me.WindowState = FormWindowState.Normal
            If frm_Outras_Notas.ed_Status.Text = 2 Or frm_Outras_Notas.ed_Status.Text = 99 Then
                Codigo_Pesquisado = 1
            End If
            '
        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Puts this form's name in the shared frm_Nome, which the Shown handler also reads, and then
    ''' opens the addition search form through Centra_Pesquisa.
    ''' </summary>
    Private Sub btn_Adicao_Click(sender As Object, e As EventArgs) Handles btn_Adicao.Click
        Try
            frm_Nome = Me.Name
            '
            Centra_Pesquisa(frm_PesqOutras_Notas_Replicacao_Declaracao_Adicao, "frm_Outras_Notas_Replicacao_Declaracao_Adicao", False, False)

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the addition row given by txt_Adicao as a template. For each ticked item that has no
    ''' additions row yet, it inserts a copy linked to that item and sets the item's CD_ADICAO. If
    ''' the template is not found for this note, nothing is written and no message is shown.
    ''' </summary>
    Private Sub btn_Gerar_Arquivo_Click(sender As Object, e As EventArgs) Handles btn_Gerar_Arquivo.Click
        Dim TbExterno As New ADODB.Recordset
        Dim TbImportacao As New ADODB.Recordset
        Try
            If txt_Adicao.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Adicao, "Número do Documento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Me.lbl_Adicao.Text = ""

                Exit Sub
            End If
            '
            If dgv_Produtos_Sem_Adicao.RowCount <= 0 Then
                Exit Sub
            End If

            ' EndEdit commits a checkbox that is still being edited, so the last click on X_GERAR
            ' counts when the rows are read below.
            Me.dgv_Produtos_Sem_Adicao.EndEdit()
            '
            Dim dtRowChanges As DataTable
            '
            Dim Cmd_Builder As OleDbCommandBuilder = New OleDbCommandBuilder(Dt_Adapter)
            '
            dtRowChanges = Ds_Pesquisa.Tables(0).GetChanges()
            '
            Dim Varredura As String = ""
            Dim Seq As Integer = 1
            '
            TbExterno.ActiveConnection = ConexaoBd.CnBanco
            ' A client cursor makes RecordCount return the real row count, which the checks below
            ' depend on.
            TbExterno.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            '
            TbImportacao.ActiveConnection = ConexaoBd.CnBanco
            TbImportacao.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            '
            With TbExterno
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Documento de Importação."
                Application.DoEvents()

                ' The template is looked up by note and CD_ID, the same key that the Validating
                ' handler checks.
                Varredura = "SELECT * FROM DBO.TBL_NOTAS_EMITIDAS_DECLARACAO_IMPORTACAO_ADICOES " & "WHERE (CD_NOTA = " & CLng(ed_Nota.Text) & ") AND (CD_ID = " & CLng(Me.txt_Adicao.Text) & ")"
                .Open(Varredura, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                Varredura = String.Empty

                If .RecordCount > 0 Then
                    ' Numbering starts at the template's own CD_ITEM. For example, with a template
                    ' CD_ITEM of 5 and ticked items 7, 9 and 12, where item 9 already has a row,
                    ' item 7 gets 5, item 9 is skipped but uses up 6, and item 12 gets 7.
                    Seq = .Fields("CD_ITEM").Value
                    '
                    For i As Integer = 0 To dgv_Produtos_Sem_Adicao.RowCount - 1
                        If dgv_Produtos_Sem_Adicao.Rows(i).Cells("X_GERAR").Value = True Then
                            With TbImportacao
                                frm_Principal.st_Status.Text = "Aguarde... Gravando Documento de Importação."
                                Application.DoEvents()

                                ' The recordset is reopened for each item, and calling Open on a
                                ' recordset that is already open raises an error, so it is closed
                                ' first.
                                If .State = 1 Then
                                    .Close()
                                End If
                                '
                                Varredura = "SELECT * FROM DBO.TBL_NOTAS_EMITIDAS_DECLARACAO_IMPORTACAO_ADICOES " & "WHERE (CD_NOTA = " & CLng(ed_Nota.Text) & ") AND (CD_ITEM_DECLARACAO = " & CLng(dgv_Produtos_Sem_Adicao.Rows(i).Cells("CD_ITEM").Value) & ")"
                                .Open(Varredura, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                                Varredura = String.Empty

                                If TbImportacao.RecordCount <= 0 Then
                                    TbImportacao.AddNew()
                                    TbImportacao.Fields("CD_USUARIO").Value = Codigo_Usuario
                                    TbImportacao.Fields("CD_NOTA").Value = ed_Nota.Text
                                    TbImportacao.Fields("CD_ITEM_DECLARACAO").Value = dgv_Produtos_Sem_Adicao.Rows(i).Cells("CD_ITEM").Value
                                    TbImportacao.Fields("CD_ITEM").Value = Seq
                                    TbImportacao.Fields("CD_USUARIOAT").Value = Codigo_Usuario
                                    '

                                    If IsDBNull(TbExterno.Fields("NR_ADICAO").Value) = False Then
                                        TbImportacao.Fields("NR_ADICAO").Value = TbExterno.Fields("NR_ADICAO").Value
                                    End If

                                    If IsDBNull(TbExterno.Fields("NR_ADICAO_SEQUENCIAL").Value) = False Then
                                        TbImportacao.Fields("NR_ADICAO_SEQUENCIAL").Value = TbExterno.Fields("NR_ADICAO_SEQUENCIAL").Value
                                    End If

                                    If IsDBNull(TbExterno.Fields("VL_DESCONTO_ADICAO").Value) = False Then
                                        TbImportacao.Fields("VL_DESCONTO_ADICAO").Value = TbExterno.Fields("VL_DESCONTO_ADICAO").Value
                                    End If

                                    If IsDBNull(TbExterno.Fields("VL_PIS").Value) = False Then
                                        TbImportacao.Fields("VL_PIS").Value = TbExterno.Fields("VL_PIS").Value
                                    End If

                                    If IsDBNull(TbExterno.Fields("VL_COFINS").Value) = False Then
                                        TbImportacao.Fields("VL_COFINS").Value = TbExterno.Fields("VL_COFINS").Value
                                    End If

                                    If IsDBNull(TbExterno.Fields("VL_BASE_PIS").Value) = False Then
                                        TbImportacao.Fields("VL_BASE_PIS").Value = TbExterno.Fields("VL_BASE_PIS").Value
                                    End If

                                    If IsDBNull(TbExterno.Fields("VL_BASE_COFINS").Value) = False Then
                                        TbImportacao.Fields("VL_BASE_COFINS").Value = TbExterno.Fields("VL_BASE_COFINS").Value
                                    End If

                                    If IsDBNull(TbExterno.Fields("VL_OUTRAS").Value) = False Then
                                        TbImportacao.Fields("VL_OUTRAS").Value = TbExterno.Fields("VL_OUTRAS").Value
                                    End If

                                    If IsDBNull(TbExterno.Fields("CD_FABRICANTE").Value) = False Then
                                        TbImportacao.Fields("CD_FABRICANTE").Value = TbExterno.Fields("CD_FABRICANTE").Value
                                    End If

                                    ' The update time comes from Busca_DataHora_Servidor rather
                                    ' than the local clock.
                                    TbImportacao.Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)
                                    TbImportacao.Update()

                                    ' Runs only after the new row is saved; the item code is
                                    ' passed as the "?" parameter, while the addition code and
                                    ' note number are joined into the SQL text as numbers.
                                    Executar_Consulta("UPDATE DBO.TBL_NOTAS_EMITIDAS_ITENS SET CD_ADICAO = " & CLng(Me.txt_Adicao.Text) & " WHERE CD_NOTA = " & CLng(Me.ed_Nota.Text) & " AND CD_ITEM = ?", CLng(dgv_Produtos_Sem_Adicao.Rows(i).Cells("CD_ITEM").Value))

                                End If

                                ' Seq goes up for every ticked row, whether or not a row was
                                ' inserted for it.
                                Seq = Seq + 1

                            End With

                        End If

                    Next
                    '
                    Call GravarMD5(String.Format("CD_NOTA = {0}", ed_Nota.Text), "TBL_NOTAS_EMITIDAS_ITENS", "")
                    '
                    Carrega_Grid_Itens_Sem_Adicao()
                    Carrega_Grid_Itens_Com_Adicao()

                    ' The message appears whenever the template was found, even when no row was
                    ' ticked or every ticked item already had a row.
                    MsgBox("IMPORTAÇÃO REALIZADA COM SUCESSO!", vbInformation, My.Application.Info.Title)
                End If

            End With

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        Finally
            ' The Finally block releases both local recordsets on every exit, including the early
            ' Exit Sub checks at the top.
            Fechar_Recordset(TbExterno)
            Fechar_Recordset(TbImportacao)
        End Try
    End Sub

    Private Sub txt_Adicao_GotFocus(sender As Object, e As EventArgs) Handles txt_Adicao.GotFocus
        ComFocus(Me, txt_Adicao, "Código da Unidade.", 0)
    End Sub

    Private Sub txt_Adicao_LostFocus(sender As Object, e As EventArgs) Handles txt_Adicao.LostFocus
        SemFocus(Me, txt_Adicao, 1)
    End Sub

    ''' <summary>
    ''' The configured field-search key opens the same addition search as the button.
    ''' </summary>
    Private Sub txt_Adicao_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Adicao.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Adicao_Click(sender, e)

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Although the name says otherwise, this handles txt_Adicao: each typed character is replaced
    ''' by the code that Numeros returns for it.
    ''' </summary>
    Private Sub txt_Unidade_Conversao_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txt_Adicao.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' A blank code shows an error but does not cancel, so focus can still leave the field. Text
    ''' equal to txt_DescCampo is accepted without a lookup, and non-numeric text is ignored. A
    ''' numeric code must match a CD_ID of this note, or focus stays in the field.
    ''' </summary>
    Private Sub txt_Unidade_Conversao_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txt_Adicao.Validating
        Try
            If Trim(txt_Adicao.Text) = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Adicao, "O Código da Adição é Obrigatório!", ErrorIconAlignment.MiddleLeft)
                Exit Sub

            End If
            '
            If txt_Adicao.Text = txt_DescCampo Then
                Exit Sub

            End If
            '
            If IsNumeric(txt_Adicao.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Unidade."
                Application.DoEvents()
                '
                Dim tbUnidadeA As New ADODB.Recordset
                Dim Varredura As String
                '
                With tbUnidadeA
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                End With
                '
                Varredura = "SELECT CD_ID, NR_ADICAO" &
                            " FROM DBO.SEL_NOTAS_EMITIDAS_DECLARACAO_IMPORTACAO_ADICOES" &
                            " WHERE " &
                            " (CD_NOTA = " & CLng(Me.ed_Nota.Text) & ")" &
                            " AND (CD_ID = " & CLng(Me.txt_Adicao.Text) & ")"

                ' The recordset was given a client cursor above so that the RecordCount check
                ' below is exact.
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, tbUnidadeA, Varredura)
                '
                Varredura = String.Empty
                '
                If tbUnidadeA.RecordCount = 0 Then
                    ' On a failed lookup, lbl_Adicao keeps whatever it showed before.
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Adicao, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True

                Else
                    ' On a match, the addition number is shown next to the code and the error mark
                    ' is cleared by passing an empty message.
                    Me.lbl_Adicao.Text = tbUnidadeA.Fields("NR_ADICAO").Value
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Adicao, "", ErrorIconAlignment.MiddleLeft)

                End If
                '
                Call tbUnidadeA.Close()
                tbUnidadeA = Nothing
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message + vbNewLine + "Natureza do Evento: " + System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
