' Maintains yearly meta rows in TBL_ENTIDADES_METAS, each tied to an entity flagged X_VENDEDOR and
' optionally to a material or subgroup, with twelve monthly value columns edited directly in a
' grid. Load reads the user's permissions, fills in the branch and calls Novo. Shown fills the
' grid through an OleDbDataAdapter, a DataSet and a BindingSource. Gravar_Meta inserts new rows
' through a parameterised ADO command, and Gravar writes grid edits back through a command
' builder. Toolbar clicks send shortcut keys that KeyDown turns into actions, and Controla_Botoes
' combines a command code with the permission flags to set which fields and buttons are enabled.
Imports ADODB
Imports Mivorio.Empresarial
Imports CrystalDecisions.CrystalReports.Engine
Imports Mivorio.Empresarial.Bibliotecas
Imports System.Data.OleDb

Public Class frm_Entidades_Metas

    ''' <summary>
    ''' Client-side ADO recordsets set up on the shared connection in Load; FormClosed closes them
    ''' if open, and Gravar's error path cancels a pending update on the first one when it is open.
    ''' </summary>
    Dim TbMateriais_FornecedorItens As New ADODB.Recordset
    Dim TbMateriais_Fornecedor_Total As New Recordset
    ''' <summary>
    ''' Permission row for this form and user, filled by Get_Permissao_Usuario at the start of Load.
    ''' Controla_Botoes, CellContentClick and FormClosing read its X_INCLUIR, X_EXCLUIR and
    ''' X_ALTERAR fields, so it must be open before any of them run.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset
    Dim Linha_Atual As Integer
    ''' <summary>
    ''' Description of the login branch, looked up once in Load; Novo writes it back into lbl_Filial
    ''' after Type_Cast has reset the screen.
    ''' </summary>
    Dim Ds_Filial As String = ""
    ''' <summary>
    ''' Read from the system configuration in Load; when True, a product code with no direct match
    ''' gets a second, wider lookup in txt_Produto_Validating.
    ''' </summary>
    Dim X_Pesquisa_Cod_Identificacao_Vinculado As Boolean = False
    ''' <summary>
    ''' Ds_Pesquisa, Bs_Pesquisa and Dt_Adapter work as one unit: Carrega_Grid_Itens replaces
    ''' Dt_Adapter on every load, and Gravar saves through whichever adapter was built last. If
    ''' Gravar runs before any load, Dt_Adapter is Nothing and the Update call throws, which the
    ''' Catch reports.
    ''' </summary>
    Dim Ds_Pesquisa As New System.Data.DataSet
    Dim Bs_Pesquisa As New BindingSource
    Dim Dt_Adapter As OleDbDataAdapter
    ''' <summary>
    ''' Snapshots of the screen values used for change logging. A length of 1 (the ReDim(0) state)
    ''' means no earlier snapshot exists yet, so nothing is logged.
    ''' </summary>
    Dim Vetor_Dados_Atual(0) As String
    Dim Vetor_Dados_Anterior(0) As String

    ''' <summary>
    ''' Opens this form's permission row for the current user, filtered by form name and user code,
    ''' and appends a read-only suffix to the caption when include, delete and alter are all False.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte

        Try
            'OBTEM AS PERMISSOES DO USUARIO PARA O FORMULARIO
            st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status text repaint before the blocking query runs; the same
            ' pattern appears before every long step in this form.
            Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                ' CursorLocation 3 is ADO's client-side cursor, which makes RecordCount and the
                ' Fields reads below work on the fetched rows.
                .CursorLocation = 3
            End With

            Dim Sql2 As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Variaveis.Codigo_Usuario & ")"
            Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, Sql2)

            ' The permission flags are compared as booleans; if the query returns no row, reading
            ' Fields throws and the Catch reports the error.
            Sql2 = String.Empty

            'SOMENTE LEITURA
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Me.Text &= " - SOMENTE LEITURA"
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Function
    ''' <summary>
    ''' Takes toolbar icons from the main form's shared image list by fixed position, so reordering
    ''' that list changes the icons shown here.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            bar_Menu.ImageList = frm_Principal.img_Menus

            btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            btn_Imprimir.Image = frm_Principal.img_Menus.Images(4)
            btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Command 1 puts the form into entry mode, 3 into edit mode and 4 into view mode, which also
    ''' logs changes. The permission row can override all of these: when include, delete and alter
    ''' are all False, every field is disabled whatever command is passed.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        '.....................................................................
        ' Rotina..: Controla_Botoes
        ' Funções.: Configura Menu e Hablita Campos
        ' Comandos:
        '          1 - Novo, Salvar, Cancelar.
        '          2 - Somente Novo
        '          3 - Somente Salvar
        '          4 - Somente Editar
        ' Parâmtros passados:
        '      Comando  - Número do comando a ser executado
        '.....................................................................
        Try
            ' The permission check runs first and takes priority, so a read-only user gets the
            ' same screen state from every command.
            st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            ' Caso exista alguma permissao
            If TbPermissoes.Fields("X_INCLUIR").Value = False _
                And TbPermissoes.Fields("X_EXCLUIR").Value = False _
                And TbPermissoes.Fields("X_ALTERAR").Value = False Then

                ' Habilita_Campo is called with 1 to enable this form's fields and with 2 to
                ' disable them, in every branch of this method.
                Habilita_Campo(2, Me)

                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False

                dgv_Detalhamento.Columns("BTN_EXCLUIR_META").ReadOnly = False

            Else

                ' Case 1 enables input only when the user may include. It always clears both
                ' snapshot arrays, so the next Case 4 stores a first snapshot without logging
                ' anything.
                Select Case Comando
                    Case 1
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            dgv_Detalhamento.Columns("BTN_EXCLUIR_META").ReadOnly = True
                        Else
                            Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            dgv_Detalhamento.Columns("BTN_EXCLUIR_META").ReadOnly = False
                        End If

                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        frm_Principal.ErrorProvider.Clear()

                    ' Case 3 changes nothing when X_ALTERAR is False, so a user without alter
                    ' rights stays in the current mode.
                    Case 3
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False

                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                dgv_Detalhamento.Columns("BTN_EXCLUIR_META").ReadOnly = True
                            Else
                                dgv_Detalhamento.Columns("BTN_EXCLUIR_META").ReadOnly = False
                            End If

                            btn_Cancelar.Enabled = True
                        End If
                    ' Case 4 disables the fields and enables Novo and Editar only as far as the
                    ' permissions allow. It then takes a snapshot of the screen and logs
                    ' differences against the previous one.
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

                        dgv_Detalhamento.Columns("BTN_EXCLUIR_META").ReadOnly = False
                        btn_Cancelar.Enabled = False

                        ' Logging compares the new snapshot with the stored one only when the
                        ' stored one has more than one element. For example, the first Case 4
                        ' after a Case 1 finds length 1, logs nothing and just stores the
                        ' snapshot; the next Case 4 then logs against it. The stored array is the
                        ' same object as the current one, not a copy.
                        frm_Principal.ErrorProvider.Clear()

                        ' MONTA VETOR COM DADOS ATUAIS
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        ' ROTINA PARA GRAVAR LOG DE ALTERACOES
                        If Vetor_Dados_Anterior.Length > 1 Then

                            ' The change log entry is keyed by the table name and the year
                            ' currently typed in txt_NrAno.
                            Grava_Vetor_Dados_Tela(Me, "TBL_ENTIDADES_METAS", txt_NrAno.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)

                        End If

                        ' GUARDA VETOR DE DADOS ANTERIORES
                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select
            End If
            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Saves pending grid edits first, then opens the print settings and the report only when the
    ''' grid has rows.
    ''' </summary>
    Private Sub Relatorio()
        '.....................................................................
        ' Rotina..: Relatorio
        ' Funções.: Imprimir Pedido
        '.....................................................................
        Try
            ' Gravar does nothing unless btn_Salvar is enabled, so printing in view mode skips the
            ' save.
            Gravar(0)

            ' verifica se existe produto no carrinho
            If dgv_Detalhamento.RowCount > 0 Then

                st_Status.Text = "Aguarde... Configurando Relatório."
                Application.DoEvents()
                ' Configuração do Relatório
                Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)
                ' Ds_Formula_Relatorio is shared with Centra_Relatorio and restricts the report to
                ' the current login branch code.
                Ds_Formula_Relatorio = "{SEL_COMPRAS_SOLICITACAO.CD_FILIAL} = " & Codigo_Filial

                Centra_Relatorio("rel_Compras_Socilitacao.lay", "DADOS DA SOLICITAÇÃO DE COMPRA.", "Relatório de Solicitação de Compra", Nothing, "", 0)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Runs only while btn_Editar is enabled, so the edit shortcut key follows the same rule as the
    ''' button.
    ''' </summary>
    Private Sub Alterar()
        '.....................................................................
        ' Rotina..: Alterar
        ' Funções.: Trata Permissões do Menu
        '.....................................................................
        Try
            If btn_Editar.Enabled = True Then
                Controla_Botoes(3)
                st_Status.Text = "Pronto."
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub Cancelar()
        '.....................................................................
        ' Rotina..: Cancelar
        ' Funções.: Trata Permissões do Menu
        '.....................................................................
        Try
            ' Type_Cast resets the form's controls, then command 1 returns to entry mode. Unlike
            ' Novo, it does not restore the year, entity or branch afterwards.
            Type_Cast(Me)
            Controla_Botoes(1)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Sends the grid's pending changes to TBL_ENTIDADES_METAS through the adapter built by the
    ''' last Carrega_Grid_Itens, then reloads the grid. It runs only while btn_Salvar is enabled.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)
        '.....................................................................
        ' Rotina..: Gravar
        ' Funções.: Trata Permissões do Menu
        '.....................................................................
        Try
            If btn_Salvar.Enabled = True Then

                ' The queued TAB moves focus out of the active control, which fires its Validating
                ' and ends any grid cell edit. The DoEvents below processes it before the error
                ' check.
                System.Windows.Forms.SendKeys.Send("{TAB}")

                frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
                Application.DoEvents()

                ' Verifica_ErrorProvider returns True while any control on this form still has an
                ' error set, and the save stops at the first such field.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                    MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                    Exit Sub
                End If

                frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
                Application.DoEvents()

                Loading_Inicia(False)

                ' Changing the BindingSource position commits the row currently being edited into
                ' the DataTable, so the Update call sees it.
                Bs_Pesquisa.MoveNext()

                ' The command builder generates INSERT, UPDATE and DELETE commands from the
                ' adapter's SELECT. It needs the SELECT to return a key column of the base table.
                Dim MyCB As New OleDbCommandBuilder(Dt_Adapter)
                Dim MyCh As DataTable = Ds_Pesquisa.Tables("TBL_ENTIDADES_METAS").GetChanges()

                ' Update writes every added, modified and deleted row; AcceptChanges then marks
                ' the DataSet as unchanged before it is reloaded.
                Dt_Adapter.Update(Ds_Pesquisa, "TBL_ENTIDADES_METAS")
                Ds_Pesquisa.AcceptChanges()

                ' Reloading rebuilds Dt_Adapter and the table from the database, so values set by
                ' the server appear in the grid.
                Carrega_Grid_Itens()

                Bs_Pesquisa.MoveFirst()

                Loading_Fim(False)

                frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."
                st_Status.Text = "Pronto."

            End If
        Catch ex As Exception
            ' On any failure, a pending update on the first ADO recordset is cancelled when that
            ' recordset is open, then the error is reported.
            If TbMateriais_FornecedorItens.State = 1 Then TbMateriais_FornecedorItens.CancelUpdate()
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Resets the screen to entry mode while keeping the year, entity code and entity description
    ''' the user had typed, and puts back the login branch.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)
        Try
            st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            ' Command 2 also closes the first ADO recordset; commands 0 and 1 leave it as it is.
            If Comando = 2 Then
                If TbMateriais_FornecedorItens.State = 1 Then TbMateriais_FornecedorItens.Close()
            End If

            ' These values are read before Type_Cast clears the controls, so they can be written
            ' back afterwards.
            Dim X_NrAno As String = txt_NrAno.Text
            Dim X_Vendedor As String = txt_Vendedor.Text
            Dim X_Ds_Vendedor As String = lbl_Vendedor.Text

            Type_Cast(Me)
            Controla_Botoes(1)

            ' The year is written back only when it is numeric. For example, a blank year stays as
            ' Type_Cast left it, while the entity code and description are written back
            ' unconditionally.
            If IsNumeric(X_NrAno) Then
                txt_NrAno.Text = X_NrAno
            End If

            txt_Vendedor.Text = X_Vendedor
            lbl_Vendedor.Text = X_Ds_Vendedor

            ' The branch always returns to Codigo_Filial, even if the user had typed another
            ' branch; Gravar_Meta saves and restores ed_Filial around its own call to Novo.
            ed_Filial.Text = Codigo_Filial
            lbl_Filial.Text = Ds_Filial

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Fills the grid with every meta row of the company and branch, and of the typed entity when
    ''' one is given, for all years, ordered by CD_META.
    ''' </summary>
    Private Sub Carrega_Grid_Itens()
        Try

            ' Example: with company 1, ed_Filial "3" and a blank entity, the filter becomes
            ' "(CD_EMPRESA = 1) AND (CD_FILIAL = 3)"; a non-numeric branch box falls back to the
            ' login branch code.
            Dim X_Where As String = "(CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & If(IsNumeric(ed_Filial.Text), ed_Filial.Text, CStr(Codigo_Filial)) & ")"

            ' Without a numeric entity code, rows of every entity in the branch are shown.
            If IsNumeric(txt_Vendedor.Text) Then

                X_Where &= " AND (CD_ENTIDADE = " & txt_Vendedor.Text & ")"

            End If

            Dim CmdString As String = ""

            ' The three literal columns give the grid's button columns their captions;
            ' BTN_EXCLUIR_META is the one CellContentClick reacts to.
            CmdString = "SELECT " _
                & "CD_META, " _
                & "CD_MATERIAL, " _
                & "DS_MATERIAL, " _
                & "CD_SUBGRUPO, " _
                & "DS_SUBGRUPO, " _
                & "CD_ENTIDADE, " _
                & "DS_ENTIDADE, " _
                & "CD_USUARIO, " _
                & "CD_USUARIOAT, " _
                & "DT_CADASTRO, " _
                & "DT_ATUALIZACAO, " _
                & "NR_ANO, " _
                & "VL_JANEIRO, " _
                & "VL_FEVEREIRO, " _
                & "VL_MARCO, " _
                & "VL_ABRIL, " _
                & "VL_MAIO, " _
                & "VL_JUNHO, " _
                & "VL_JULHO, " _
                & "VL_AGOSTO, " _
                & "VL_SETEMBRO, " _
                & "VL_OUTUBRO, " _
                & "VL_NOVEMBRO, " _
                & "VL_DEZEMBRO, " _
                & "'<' AS BTN_ANTERIOR, " _
                & "'>' AS BTN_PROXIMO, " _
                & "'Remover' AS BTN_EXCLUIR_META " _
                & "FROM TBL_ENTIDADES_METAS" _
                & " WHERE " & X_Where _
                & " " _
                & "ORDER BY CD_META"

            st_Status.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            Loading_Inicia(False)

            ' Clear removes the rows but keeps the table, so Fill reloads into the same DataTable
            ' the grid is already bound to.
            Ds_Pesquisa.Clear()

            ' A new adapter is built from the ADO connection's connection string, so it opens its
            ' own OLE DB connection rather than sharing the ADO one.
            Dt_Adapter = New OleDbDataAdapter(CmdString, ConexaoBd.CnBanco.ConnectionString)

            Dt_Adapter.Fill(Ds_Pesquisa, "TBL_ENTIDADES_METAS")

            ' DataSource is set before DataMember so the BindingSource can resolve the table name
            ' against the DataSet.
            Bs_Pesquisa.DataSource = Ds_Pesquisa
            Bs_Pesquisa.DataMember = Ds_Pesquisa.Tables("TBL_ENTIDADES_METAS").TableName

            dgv_Detalhamento.DataSource = Bs_Pesquisa

            ' An empty result leaves the message in the status bar only until the line setting
            ' "Pronto." below overwrites it.
            If dgv_Detalhamento.RowCount = 0 Then
                st_Status.Text = "Nenhum Registro Localizado."
            Else
                dgv_Detalhamento.Focus()
            End If

            Loading_Fim(False)

            CmdString = String.Empty

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Aligns the grid's header cells by column name. Shown calls it before the first grid load, so
    ''' these columns must already exist in the grid at that point.
    ''' </summary>
    Private Sub Alinha_Header()
        Try

            dgv_Detalhamento.Columns("NR_ANO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgv_Detalhamento.Columns("VL_JANEIRO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_FEVEREIRO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_MARCO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_ABRIL").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_MAIO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_JUNHO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_JULHO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_AGOSTO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_SETEMBRO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_OUTUBRO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_NOVEMBRO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("VL_DEZEMBRO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            dgv_Detalhamento.Columns("BTN_EXCLUIR_META").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

            ' AutoGenerateColumns is set only after every named column has been found. If any
            ' lookup fails, the exception skips this line and the later binding can generate
            ' columns for every field.
            dgv_Detalhamento.AutoGenerateColumns = False

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Closes each ADO recordset that is still open, drops the references and hands the form to
    ''' Libera_Form.
    ''' </summary>
    Private Sub frm_Entidades_Metas_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            If TbMateriais_FornecedorItens.State = 1 Then TbMateriais_FornecedorItens.Close()
            TbMateriais_FornecedorItens = Nothing

            If TbMateriais_Fornecedor_Total.State = 1 Then TbMateriais_Fornecedor_Total.Close()
            TbMateriais_Fornecedor_Total = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Libera_Form(Me)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Single dispatcher for the shortcut keys held in the shared Cd_* codes. The toolbar buttons
    ''' send the same keys, so clicks and keystrokes both run the actions through here.
    ''' </summary>
    Private Sub frm_Entidades_Metas_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        '.....................................................................
        ' Evento..: Key_Down
        ' Funções.: Executa Comandos com as Teclas de Atalhos
        '.....................................................................
        Try
            ' e.Shift = 0 compares the Boolean with zero, so each shortcut fires only when Shift
            ' is not held.
            If e.KeyCode = Cd_Novo And e.Shift = 0 Then
                e.Handled = False
                Novo(0)
            ElseIf e.KeyCode = Cd_Salvar And e.Shift = 0 Then
                e.Handled = False
                Gravar(0)
            ElseIf e.KeyCode = Cd_Imprimir And e.Shift = 0 Then
                e.Handled = False
                Relatorio()
            ElseIf e.KeyCode = Cd_Editar And e.Shift = 0 Then
                e.Handled = False
                Alterar()
            ElseIf e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False
                Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False
                Informacao_Tabelas(Me, "TBL_ENTIDADES_METAS", "SEL_ENTIDADES_METAS")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False
                Me.Close()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub frm_Entidades_Metas_KeyPress(sender As Object, e As KeyPressEventArgs) Handles MyBase.KeyPress
        '.....................................................................
        ' Evento..: Key_Press
        ' Funções.: Teclas Enter por Tab
        '.....................................................................
        Try
            ' Enter_Tab receives every key press on the form, so Enter can move between fields.
            Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the grid and maximises the window on first display, unless another form opened this
    ''' one through the shared frm_Nome and Codigo_Pesquisado values.
    ''' </summary>
    Private Sub frm_Entidades_Metas_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        '.....................................................................
        ' Evento..: Form_Shown
        ' Funções.: Atualiza MDI
        '.....................................................................
        Try
            ' When frm_Nome is "CHAMOU_CADASTRO" and Codigo_Pesquisado is greater than 0, the
            ' method returns early, skipping header alignment, the grid load and maximising.
            Select Case frm_Nome

                Case "CHAMOU_CADASTRO"

                    If Codigo_Pesquisado > 0 Then

                        Exit Sub

                    End If

            End Select

            Alinha_Header()
            Carrega_Grid_Itens()

            Me.WindowState = FormWindowState.Maximized

            If txt_NrAno.Enabled Then
                txt_NrAno.Focus()
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The order of steps matters: permissions are read first because Novo, called at the end, runs
    ''' Controla_Botoes, which reads the permission fields.
    ''' </summary>
    Private Sub frm_Entidades_Metas_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Get_Permissao_Usuario(TbPermissoes, Me)

            Dicas_BarraMenu(Me, bar_Menu)
            Carrega_Imagens()

            Carrega_Configuracoes_Formulario(Me)

            ' PROCEDURE SETA AUTOMATICAMENTE AS TEXT BOX PARA FOCO
            Cria_TxtFoco(Me)

            ' Both ADO recordsets are given the shared connection and a client-side cursor here,
            ' before any other method uses them.
            With TbMateriais_FornecedorItens
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = 3
            End With

            With TbMateriais_Fornecedor_Total
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = 3
            End With

            ' Only the first row of the first table is read; when no table or row comes back, the
            ' flag keeps its default False.
            Dim Ds_Consultas As New DataSet
            Ds_Consultas = Get_Configuracoes_Padrao_Sistema()

            If Ds_Consultas.Tables.Count > 0 Then

                If Ds_Consultas.Tables(0).Rows.Count > 0 Then

                    ' The text is converted to Boolean by VB's implicit conversion, which accepts
                    ' "True", "False" or numeric text. Any other text throws, which ends Load
                    ' early in the Catch, so Novo(0) does not run.
                    X_Pesquisa_Cod_Identificacao_Vinculado = Ds_Consultas.Tables(0).Rows(0).Item("X_PESQUISA_CODIGO_IDENTIFICACAO_VINCULADOS").ToString

                End If

            End If

            ed_Filial.Text = Codigo_Filial
            ' Looks up the login branch's description once; Novo reuses it every time it resets
            ' the screen.
            Ds_Filial = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "DS_FILIAL", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa, "", "")

            ' Leaves the form in entry mode with the login branch filled in.
            Novo(0)

            If txt_NrAno.Enabled Then
                txt_NrAno.Focus()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Asks whether to save when the user has alter rights and the form is in entry or edit mode,
    ''' which is when btn_Editar is disabled. Without alter rights the form closes without any
    ''' prompt or check.
    ''' </summary>
    Private Sub frm_Entidades_Metas_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            ' VERIFICA PERMISSAO PARA ALTERACAO
            If TbPermissoes.Fields("X_Alterar").Value = True Then
                If btn_Editar.Enabled = False Then
                    Select Case MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.DefaultButton3 + MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel, My.Application.Info.Title)
                        Case MsgBoxResult.Cancel
                            e.Cancel = True
                            Exit Sub
                        ' After Yes, the save runs; if it leaves field errors, the check below
                        ' keeps the form open.
                        Case MsgBoxResult.Yes
                            Gravar(0)
                        ' No clears all error marks, so the check below does not block closing.
                        ' The form is disposed here only when the parent MDI window is closing.
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()

                            If e.CloseReason = CloseReason.MdiFormClosing Then
                                Dispose()
                            End If
                    End Select
                End If

                ' This assignment overrides the earlier answer for Yes and No, keeping the form
                ' open while any of its fields still has an error set.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Novo_Click(sender As Object, e As EventArgs) Handles btn_Novo.Click
        '.....................................................................
        ' Evento..: btn_Novo
        ' Funções.: Dispara Key_Down passando o keyCode
        '.....................................................................
        Try
            ' Sends the key whose name Busca_Descricao_Tecla returns for Cd_Novo, so the click
            ' runs through KeyDown like a typed shortcut; the buttons below use the same routing.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Editar_Click(sender As Object, e As EventArgs) Handles btn_Editar.Click
        '.....................................................................
        ' Evento..: btn_Editar
        ' Funções.: Dispara Key_Down passando o keyCode
        '.....................................................................
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Imprimir_Click(sender As Object, e As EventArgs) Handles btn_Imprimir.Click
        '.....................................................................
        ' Evento..: btn_Imprimir
        ' Funções.: Dispara Key_Down passando o keyCode
        '.....................................................................
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Imprimir) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Salvar.Click
        '.....................................................................
        ' Evento..: btn_Salvar
        ' Funções.: Dispara Key_Down passando o keyCode
        '.....................................................................
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        '.....................................................................
        ' Evento..: btn_Cancelar
        ' Funções.: Dispara Key_Down passando o keyCode
        '.....................................................................
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        '.....................................................................
        ' Evento..: btn_Ajuda
        ' Funções.: Dispara Key_Down passando o keyCode
        '.....................................................................
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        '.....................................................................
        ' Evento..: btn_Info_Tabela
        ' Funções.: Dispara Key_Down passando o keyCode
        '.....................................................................
        Try
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        '.....................................................................
        ' Evento..: btn_Sair_Click
        ' Funções.: Fecha aformulário
        '.....................................................................
        Try
            ' Closing through this key runs Me.Close in KeyDown, which fires FormClosing and its
            ' save prompt.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub dgv_Detalhamento_CellValidated(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Detalhamento.CellValidated
        ' Replaces DBNull with 0 in any cell the user leaves, so cleared monthly values are saved
        ' as zero rather than null.
        If IsDBNull(dgv_Detalhamento.Rows(e.RowIndex).Cells(e.ColumnIndex).Value) Then
            dgv_Detalhamento.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = 0
        End If
    End Sub
    Private Sub dgv_Detalhamento_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles dgv_Detalhamento.DataError

    End Sub
    Private Sub dgv_Detalhamento_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Detalhamento.DoubleClick
        ' Stores the year of the double-clicked row in the shared Codigo_Pesquisado and remembers
        ' the row index; nothing else happens here.
        Try
            If dgv_Detalhamento.RowCount > 0 Then
                Codigo_Pesquisado = dgv_Detalhamento.CurrentRow.Cells("NR_ANO").Value
                Linha_Atual = dgv_Detalhamento.CurrentRow.Index
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub dgv_Detalhamento_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles _
        dgv_Detalhamento.EditingControlShowing
        ' The grid reuses its editing control across cells, so the handler is removed before it is
        ' added again; without this, each edit would attach another copy and filter every key
        ' several times.
        RemoveHandler e.Control.KeyPress, New KeyPressEventHandler(AddressOf Grid_Numeros_Decimal)
        AddHandler e.Control.KeyPress, New KeyPressEventHandler(AddressOf Grid_Numeros_Decimal)
    End Sub
    ''' <summary>
    ''' Deletes the clicked meta row directly in the database and reloads the grid. Deletion is
    ''' possible only in entry or edit mode and with delete rights.
    ''' </summary>
    Private Sub dgv_Detalhamento_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Detalhamento.CellContentClick
        Try
            ' btn_Editar is enabled only in view mode, so clicks there are ignored.
            If btn_Editar.Enabled Then Exit Sub
            If TbPermissoes.Fields("X_EXCLUIR").Value = False Then Exit Sub

            If dgv_Detalhamento.RowCount <= 0 Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            ' Clicks on any other column only update the status text; the delete runs only for the
            ' BTN_EXCLUIR_META column.
            If dgv_Detalhamento.Columns(e.ColumnIndex).Name = "BTN_EXCLUIR_META" Then

                ' Excluindo Produto
                If MsgBox("Confirma Remover Meta " & dgv_Detalhamento.CurrentRow.Cells("CD_ENTIDADE").Value & " - " & dgv_Detalhamento.CurrentRow.Cells("NR_ANO").Value & " ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If

                ' Exclui o produto do orçamento
                frm_Principal.st_Status.Text = "Aguarde... Excluindo Produto do Orçamento."
                Application.DoEvents()

                Dim CnBanco_Insert As ADODB.Connection = ConexaoBd.CnBanco
                ' The row is identified by the CD_META and CD_ENTIDADE of the current grid row and
                ' removed with a command on the shared ADO connection, outside the DataSet.
                Dim Sql_Insert As String = "DELETE FROM DBO.TBL_ENTIDADES_METAS WHERE CD_META = " & dgv_Detalhamento.CurrentRow.Cells("CD_META").Value & " AND CD_ENTIDADE = " & dgv_Detalhamento.CurrentRow.Cells("CD_ENTIDADE").Value
                ' The grid reload that follows clears the DataSet, so unsaved edits in other rows
                ' are discarded when a row is removed.
                CnBanco_Insert.Execute(Sql_Insert)
                ' carrega a grid
                Carrega_Grid_Itens()
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click

        ' The change history opens only when a numeric year is typed; frm_Nome marks this form as
        ' the caller of the log search.
        If IsNumeric(txt_NrAno.Text) Then

            frm_Nome = Me.Name

            Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)

        End If

    End Sub
    ''' <summary>
    ''' Inserts a new meta row for the typed entity, branch and year, optionally narrowed to a
    ''' material or subgroup, then reloads the grid and places the cursor in the new row.
    ''' </summary>
    Private Sub Gravar_Meta()
        Try
            ' Year, entity and branch must all be numeric; otherwise the method returns with no
            ' message.
            If Not IsNumeric(txt_NrAno.Text) Then Exit Sub

            If Not IsNumeric(txt_Vendedor.Text) Then Exit Sub

            If Not IsNumeric(ed_Filial.Text) Then Exit Sub

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            ' The year is compared with the year of Dt_Servidor_Login, so only the current or a
            ' later year is accepted.
            If CDbl(txt_NrAno.Text) < Year(Dt_Servidor_Login) Then
                MsgBox("ANO NÃO PODE SER INFERIOR AO ATUAL!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                txt_NrAno.Focus()
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Verificando se já Meta Existe."
            Application.DoEvents()

            ' The duplicate check takes the first scope that applies: material first, then
            ' subgroup, then the whole entity and year. For example, a blank material with
            ' subgroup 12 counts rows with CD_SUBGRUPO = 12 for the same company, branch, entity
            ' and year.
            If IsNumeric(txt_Produto.Text) Then

                If Busca_Count("TBL_ENTIDADES_METAS", "(CD_EMPRESA = " & Variaveis.Codigo_Empresa & ") AND (CD_FILIAL = " & ed_Filial.Text & ") AND (CD_MATERIAL = " & txt_Produto.Text & ") AND (CD_ENTIDADE = " & txt_Vendedor.Text & ") AND (NR_ANO = " & txt_NrAno.Text & ")") > 0 Then
                    MsgBox("Já Existe uma Meta para o Ano/Produto Informado.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    txt_Produto.Focus()
                    Exit Sub
                End If

            ElseIf IsNumeric(txt_SubGrupo.Text) Then

                If Busca_Count("TBL_ENTIDADES_METAS", "(CD_EMPRESA = " & Variaveis.Codigo_Empresa & ") AND (CD_FILIAL = " & ed_Filial.Text & ") AND (CD_SUBGRUPO = " & txt_SubGrupo.Text & ") AND (CD_ENTIDADE = " & txt_Vendedor.Text & ") AND (NR_ANO = " & txt_NrAno.Text & ")") > 0 Then
                    MsgBox("Já Existe uma Meta para o Ano/SubGrupo Informado.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    txt_SubGrupo.Focus()
                    Exit Sub
                End If

            Else

                ' This count has no material or subgroup filter, so any existing row for the
                ' entity and year, including one narrowed to a material, blocks a new entity-wide
                ' row.
                If Busca_Count("TBL_ENTIDADES_METAS", "(CD_EMPRESA = " & Variaveis.Codigo_Empresa & ") AND (CD_FILIAL = " & ed_Filial.Text & ") AND (CD_ENTIDADE = " & txt_Vendedor.Text & ") AND (NR_ANO = " & txt_NrAno.Text & ")") > 0 Then
                    MsgBox("Já Existe uma Meta o Ano Informado.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    txt_NrAno.Focus()
                    Exit Sub
                End If

            End If

            frm_Principal.st_Status.Text = "Aguarde... Gravando Meta."
            Application.DoEvents()

            Dim CnBanco_Insert As ADODB.Connection = ConexaoBd.CnBanco
            Dim Cmd_Insert As New ADODB.Command
            ' The placeholders are bound by position, so the eight parameters appended below must
            ' keep this column order: entity code and description, branch, year, material code and
            ' description, subgroup code and description. Company and user codes are written into
            ' the text directly.
            Dim Sql_Insert As String = "INSERT INTO DBO.TBL_ENTIDADES_METAS " & _
                "(    CD_ENTIDADE, " & _
                "                   DS_ENTIDADE, " & _
                "                  CD_EMPRESA, " & _
                "            CD_FILIAL, " & _
                "                  NR_ANO, " & _
                "                    CD_USUARIO, " & _
                "             CD_USUARIOAT, " & _
                "           CD_MATERIAL, " & _
                "                                                               DS_MATERIAL, " & _
                "                                                                           CD_SUBGRUPO, " & _
                "                                                                 DS_SUBGRUPO)" & _
                "VALUES                              (?, ?, " & Codigo_Empresa & ", ?, ?, " & Codigo_Usuario & ", " & Codigo_Usuario & ", ?, ?, ?, ?)"

            ' Entity, branch and year are already known to be numeric; only the material and
            ' subgroup values can become NULL through Cria_Parametro.
            Cmd_Insert.ActiveConnection = CnBanco_Insert
            Cmd_Insert.CommandText = Sql_Insert
            Cmd_Insert.Parameters.Append(Cria_Parametro(Cmd_Insert, txt_Vendedor.Text, False))
            Cmd_Insert.Parameters.Append(Cria_Parametro(Cmd_Insert, lbl_Vendedor.Text, False))
            Cmd_Insert.Parameters.Append(Cria_Parametro(Cmd_Insert, ed_Filial.Text, False))
            Cmd_Insert.Parameters.Append(Cria_Parametro(Cmd_Insert, txt_NrAno.Text, False))
            Cmd_Insert.Parameters.Append(Cria_Parametro(Cmd_Insert, txt_Produto.Text, True))
            Cmd_Insert.Parameters.Append(Cria_Parametro(Cmd_Insert, lbl_Produto.Text, True))
            Cmd_Insert.Parameters.Append(Cria_Parametro(Cmd_Insert, txt_SubGrupo.Text, True))
            Cmd_Insert.Parameters.Append(Cria_Parametro(Cmd_Insert, lbl_SubGrupo.Text, True))

            Cmd_Insert.Execute()

            ' Novo puts back the login branch, so the branch the user typed is saved here and
            ' restored right after it.
            Dim X_Filial As String = ed_Filial.Text
            Dim X_Ds_Filial As String = lbl_Filial.Text
            Novo(0)
            ed_Filial.Text = X_Filial
            lbl_Filial.Text = X_Ds_Filial
            ' Entry mode from Novo enables btn_Salvar when the user may include, so pending grid
            ' edits are saved before the reload; the reload then uses the entity that Novo kept.
            Gravar(0)
            Carrega_Grid_Itens()

            ' The rows are ordered by CD_META, so the last row is the one with the highest code,
            ' and January is selected there for entry.
            If dgv_Detalhamento.RowCount > 0 Then
                dgv_Detalhamento.CurrentCell = dgv_Detalhamento.Rows(dgv_Detalhamento.RowCount - 1).Cells("VL_JANEIRO")
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Builds an input wide-string parameter for the INSERT whose size matches the value's length.
    ''' </summary>
    Private Function Cria_Parametro(ByVal Cmd As ADODB.Command, ByVal Valor As String, ByVal Nulo_Se_Vazio As Boolean) As ADODB.Parameter
        ' Blank or whitespace-only text becomes a NULL parameter only when Nulo_Se_Vazio is True.
        If Nulo_Se_Vazio AndAlso Trim(Valor) = "" Then
            Return Cmd.CreateParameter("", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, 1, DBNull.Value)
        End If
        ' The size is at least 1 because ADO rejects a zero size for variable-length parameters.
        ' For example, "ABC" gets size 3, and an empty description with Nulo_Se_Vazio False is
        ' sent as an empty string with size 1.
        Return Cmd.CreateParameter("", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, Math.Max(1, Len(Valor)), Valor)
    End Function
    Private Sub btn_Adicionar_Intervalo_Click(sender As Object, e As EventArgs) Handles btn_Adicionar_Intervalo.Click
        ' The same insert also runs after an entity is entered in txt_Vendedor_Validating and
        ' btn_Vendedor_Click.
        Gravar_Meta()
    End Sub
    Private Sub txt_NrAno_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_NrAno.GotFocus
        ' ComFocus shows the hint text for the field; the other GotFocus and LostFocus handlers
        ' pass their own text and flag in the same way.
        ComFocus(Me, txt_NrAno, "Ano da Meta.", 0)

    End Sub
    Private Sub txt_NrAno_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrAno.KeyPress
        ' NumerosD receives the key code and the active control's current text and returns the
        ' character to keep, so the filter can depend on what has already been typed.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_NrAno_LostFocus(sender As Object, e As EventArgs) Handles txt_NrAno.LostFocus
        SemFocus(Me, txt_NrAno, 1)
    End Sub
    ''' <summary>
    ''' Moves the grid cursor across the twelve month columns after an edit or an Enter key: UP
    ''' undoes the grid's own move to the next row, RIGHT advances to the next month, and after
    ''' December focus goes to January of the same row or to the year box.
    ''' </summary>
    Private Sub Set_Coluna_Grid(ByVal Enter_Coluna As Boolean)

        Try
            If Enter_Coluna Then

                ' DoEvents lets the grid finish its own handling of Enter before CurrentCell is
                ' read.
                Application.DoEvents()

                ' Comparing the column names means the same as checking whether the current column
                ' is VL_DEZEMBRO.
                If dgv_Detalhamento.Columns(dgv_Detalhamento.CurrentCell.ColumnIndex).Name <> dgv_Detalhamento.Columns("VL_DEZEMBRO").Name Then
                    ' Example after an edit in March on row 2 of 5: the grid has already moved
                    ' down to row 3, so UP returns to row 2 and RIGHT lands on April. On the last
                    ' row there is no move down, so only RIGHT is sent.
                    If dgv_Detalhamento.CurrentRow.Index <> dgv_Detalhamento.Rows.Count - 1 Then
                        SendKeys.Send("{UP}")
                        SendKeys.Send("{RIGHT}")
                    Else
                        SendKeys.Send("{RIGHT}")
                    End If
                Else

                    ' After an edit in December, any row but the last goes to its own January
                    ' cell, and the last row sends focus to the year box when it is enabled.
                    If dgv_Detalhamento.CurrentRow.Index <> dgv_Detalhamento.RowCount - 1 Then
                        dgv_Detalhamento.CurrentCell = dgv_Detalhamento.Rows(dgv_Detalhamento.CurrentRow.Index).Cells("VL_JANEIRO")
                    Else
                        If txt_NrAno.Enabled Then
                            txt_NrAno.Focus()
                        End If
                    End If
                End If
            Else
                ' For Enter without an edit, only UP is sent, which cancels the grid's move down;
                ' the column does not change.
                If dgv_Detalhamento.Columns(dgv_Detalhamento.CurrentCell.ColumnIndex).Name <> dgv_Detalhamento.Columns("VL_DEZEMBRO").Name Then
                    If dgv_Detalhamento.CurrentRow.Index <> dgv_Detalhamento.RowCount - 1 Then
                        SendKeys.Send("{UP}")
                    End If
                Else

                    ' Enter in December moves to January of the current row, and the LEFT key sent
                    ' after that is processed once the move is done.
                    If dgv_Detalhamento.CurrentRow.Index <> dgv_Detalhamento.RowCount - 1 Then
                        dgv_Detalhamento.CurrentCell = dgv_Detalhamento.Rows(dgv_Detalhamento.CurrentRow.Index).Cells("VL_JANEIRO")
                        SendKeys.Send("{LEFT}")
                    Else
                        If txt_NrAno.Enabled Then
                            txt_NrAno.Focus()
                        End If
                    End If
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub
    Private Sub dgv_Detalhamento_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgv_Detalhamento.CellEndEdit
        ' Runs when a cell edit ends, telling Set_Coluna_Grid that the grid has already handled an
        ' Enter after editing.
        Set_Coluna_Grid(True)
    End Sub
    Private Sub dgv_Detalhamento_KeyDown(sender As Object, e As KeyEventArgs) Handles dgv_Detalhamento.KeyDown
        ' Enter pressed without an edit takes the other branch of Set_Coluna_Grid.
        If e.KeyCode = Keys.Enter Then Set_Coluna_Grid(False)
    End Sub
    Private Sub txt_Produto_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_Produto.GotFocus
        ComFocus(Me, txt_Produto, "Código do Produto.", 0)

    End Sub
    Private Sub txt_Produto_LostFocus(sender As Object, e As EventArgs) Handles txt_Produto.LostFocus
        SemFocus(Me, txt_Produto, 1)
    End Sub
    Private Sub txt_Produto_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Produto.KeyPress
        ' Letras is called with True here, so the product box accepts a wider set of characters
        ' than the numeric filters; text that is not numeric is sent to the product search in
        ' Validating.
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub
    Private Sub txt_Produto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Produto.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Produto_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' A numeric entry is looked up among active materials by material code, bar code or
    ''' identification code; text that is not numeric opens the product search.
    ''' </summary>
    Private Sub txt_Produto_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Produto.Validating
        Try
            ' When the box holds the placeholder text txt_DescCampo, the check is skipped entirely
            ' and no error mark is changed.
            If txt_Produto.Text <> txt_DescCampo Then
                If IsNumeric(txt_Produto.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produto."
                    Application.DoEvents()

                    Dim TbPesquisa As New ADODB.Recordset
                    Dim Sql As String = ""

                    With TbPesquisa
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = 3
                    End With

                    ' Example: "789" matches CD_MATERIAL = 789, or CD_CODBARRA or CD_IDENTIFICACAO
                    ' equal to '789', and only rows with X_ATIVO = 1 count.
                    Sql = "SELECT CD_MATERIAL, DS_MATERIAL, DS_ABREVIATURA, VL_VENDA FROM DBO.SEL_MATERIAIS WHERE (CD_MATERIAL = " & txt_Produto.Text & " OR CD_CODBARRA = '" & txt_Produto.Text & "' OR CD_IDENTIFICACAO = '" & txt_Produto.Text & "') AND (X_ATIVO = 1)"

                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbPesquisa, Sql)

                    Sql = String.Empty

                    ' The second query runs only when the configuration flag is on and the first
                    ' query found nothing. It adds the clause from
                    ' Get_Materiais_Codigo_Identificacao to the same filter.
                    If X_Pesquisa_Cod_Identificacao_Vinculado = True Then

                        If TbPesquisa.RecordCount = 0 Then

                            If TbPesquisa.State = 1 Then TbPesquisa.Close()

                            Sql = "SELECT CD_MATERIAL, DS_MATERIAL, DS_ABREVIATURA, VL_VENDA FROM DBO.SEL_MATERIAIS WHERE (CD_MATERIAL = " & txt_Produto.Text & " OR CD_CODBARRA = '" & txt_Produto.Text & "' OR CD_IDENTIFICACAO = '" & txt_Produto.Text & "'" & Get_Materiais_Codigo_Identificacao(txt_Produto.Text, False, False) & ") AND (X_ATIVO = 1)"

                            Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbPesquisa, Sql)

                            Sql = String.Empty

                        End If

                    End If

                    ' No match sets an error mark and cancels validation, so focus stays in the
                    ' box and Gravar_Meta refuses to insert until it is fixed.
                    If TbPesquisa.RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Nenhum Produto com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Produto.Text = TbPesquisa.Fields("DS_MATERIAL").Value
                        ' PROVIDER
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    TbPesquisa.Close()
                    TbPesquisa = Nothing

                ElseIf txt_Produto.Text <> "" Then
                    ' frm_Nome marks this form as the caller of the search; if the box is still
                    ' not numeric after the search, both the code and the description are cleared.
                    frm_Nome = Me.Name
                    Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)

                    If Not IsNumeric(txt_Produto.Text) Then
                        txt_Produto.Text = ""
                        lbl_Produto.Text = ""
                        ' PROVIDER
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
                    End If
                Else
                    lbl_Produto.Text = ""
                    ' PROVIDER
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Produto_Click(sender As Object, e As EventArgs) Handles btn_Produto.Click
        Try
            ' Records this form in frm_Nome before opening the material search; Validating uses
            ' the same search for text that is not numeric.
            frm_Nome = Me.Name
            Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_SubGrupo_GotFocus(sender As System.Object, e As System.EventArgs) Handles txt_SubGrupo.GotFocus
        ComFocus(Me, txt_SubGrupo, "Código do Sub-Grupo.", 1)
    End Sub
    Private Sub txt_SubGrupo_LostFocus(sender As Object, e As EventArgs) Handles txt_SubGrupo.LostFocus
        SemFocus(Me, txt_SubGrupo, 1)
    End Sub
    Private Sub txt_SubGrupo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_SubGrupo.KeyPress
        ' Numeros filters each key typed into the subgroup code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_SubGrupo_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_SubGrupo.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_SubGrupo_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' The subgroup is looked up by code alone; no company, branch or active filter is applied.
    ''' </summary>
    Private Sub txt_SubGrupo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_SubGrupo.Validating
        Try
            If txt_SubGrupo.Text <> txt_DescCampo Then
                If IsNumeric(txt_SubGrupo.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando SubGrupo."
                    Application.DoEvents()

                    Dim TbPesquisa As New ADODB.Recordset
                    Dim Sql As String

                    With TbPesquisa
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = 3
                    End With

                    ' This query is built only inside the IsNumeric branch, so the code inserted
                    ' into it is numeric.
                    Sql = "SELECT CD_SUBGRUPO, DS_SUBGRUPO FROM DBO.TBL_MATERIAIS_SUBGRUPO WHERE CD_SUBGRUPO = " & txt_SubGrupo.Text

                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbPesquisa, Sql)

                    Sql = String.Empty

                    ' No match sets an error mark and keeps focus in the box; a blank or
                    ' non-numeric box only clears the description and the mark.
                    If TbPesquisa.RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_SubGrupo.Text = TbPesquisa.Fields("DS_SUBGRUPO").Value
                        ' PROVIDER
                        Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    TbPesquisa.Close()
                    TbPesquisa = Nothing

                Else    ' se for campo texto

                    lbl_SubGrupo.Text = ""
                    ' PROVIDER
                    Provider_Erro(frm_Principal.ErrorProvider, txt_SubGrupo, "", ErrorIconAlignment.MiddleLeft)

                End If

            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_SubGrupo_Click(sender As Object, e As EventArgs) Handles btn_SubGrupo.Click
        Try
            frm_Nome = Me.Name
            ' Records this form in frm_Nome, then opens the subgroup search.
            Centra_Pesquisa(frm_PesqMateriais_SubGrupo, "frm_Materiais_SubGrupo", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Vendedor_GotFocus(sender As Object, e As EventArgs) Handles txt_Vendedor.GotFocus
        ComFocus(Me, txt_Vendedor, "Código do Vendedor.", 0)
    End Sub
    Private Sub txt_Vendedor_LostFocus(sender As Object, e As EventArgs) Handles txt_Vendedor.LostFocus
        SemFocus(Me, txt_Vendedor, 1)
    End Sub
    Private Sub txt_Vendedor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Vendedor.KeyPress
        ' Numeros filters each key typed into the entity code.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Vendedor_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Vendedor.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Vendedor_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Unlike the other validators, this one makes no placeholder check. A valid entity also
    ''' triggers a grid reload and an insert attempt.
    ''' </summary>
    Private Sub txt_Vendedor_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Vendedor.Validating
        Try
            If IsNumeric(txt_Vendedor.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Vendedor."
                Application.DoEvents()

                Dim TbPesquisa As New ADODB.Recordset
                Dim Sql As String

                With TbPesquisa
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = 3
                End With

                ' Only entities with X_VENDEDOR = 1 are accepted, and Get_Filtro_Entidade_Filial
                ' appends a further filter built for this form.
                Sql = "SELECT DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Vendedor.Text & " AND X_VENDEDOR = 1" & Get_Filtro_Entidade_Filial(Me)

                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbPesquisa, Sql)

                Sql = String.Empty

                If TbPesquisa.RecordCount = 0 Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Vendedor.Text = TbPesquisa.Fields("DS_ENTIDADE").Value
                    ' PROVIDER
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "", ErrorIconAlignment.MiddleLeft)

                    ' The grid reload uses the new entity code, so the grid switches to that
                    ' entity's rows right away.
                    Carrega_Grid_Itens()

                    If txt_Produto.Enabled Then
                        txt_Produto.Focus()
                    End If

                    ' Gravar_Meta runs its own checks, so with a blank or earlier year, or a
                    ' duplicate, no row is added and only a message or nothing results.
                    Gravar_Meta()

                End If

                TbPesquisa.Close()
                TbPesquisa = Nothing
            Else
                lbl_Vendedor.Text = ""
                ' PROVIDER
                Provider_Erro(frm_Principal.ErrorProvider, txt_Vendedor, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Vendedor_Click(sender As Object, e As EventArgs) Handles btn_Vendedor.Click
        Try

            ' The "_Vendedor" suffix makes frm_Nome different from the product and subgroup
            ' searches.
            frm_Nome = Me.Name & "_Vendedor"

            frm_PesqEntidades.Text = "Pesquisa Vendedores"

            Centra_Pesquisa(frm_PesqEntidades, "frm_Vendedor", False, False)

            ' After the search closes, a numeric entity code reloads the grid and tries an insert
            ' just as Validating does, but without the entity lookup.
            If IsNumeric(txt_Vendedor.Text) Then

                Carrega_Grid_Itens()

                If txt_Produto.Enabled Then
                    txt_Produto.Focus()
                End If

                Gravar_Meta()

            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Filial_GotFocus(sender As Object, e As EventArgs) Handles ed_Filial.GotFocus
        ComFocus(Me, ed_Filial, "Código da Filial.", 1)
    End Sub
    Private Sub txt_Filial_LostFocus(sender As Object, e As EventArgs) Handles ed_Filial.LostFocus
        SemFocus(Me, ed_Filial, 1)
    End Sub
    Private Sub txt_Filial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ed_Filial.KeyPress
        ' NumerosP filters each key typed into the branch code.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Looks the branch up within the current company. A valid branch fills only its description;
    ''' the grid is reloaded only by later actions.
    ''' </summary>
    Private Sub txt_Filial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ed_Filial.Validating
        Try
            If ed_Filial.Text <> txt_DescCampo Then
                If IsNumeric(ed_Filial.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                    Application.DoEvents()

                    Dim TbPesquisa As New ADODB.Recordset
                    Dim Sql As String

                    With TbPesquisa
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = 3
                    End With

                    ' Built only inside the IsNumeric branch, with Codigo_Empresa restricting the
                    ' lookup to the current company.
                    Sql = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & ed_Filial.Text & " AND CD_EMPRESA = " & Codigo_Empresa

                    Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, TbPesquisa, Sql)

                    Sql = String.Empty

                    If TbPesquisa.RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "Nenhum Registo com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Filial.Text = TbPesquisa.Fields("DS_FILIAL").Value
                        ' PROVIDER
                        Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    TbPesquisa.Close()
                    TbPesquisa = Nothing
                Else
                    lbl_Filial.Text = ""
                    ' PROVIDER
                    Provider_Erro(frm_Principal.ErrorProvider, ed_Filial, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Opens the branch form as an MDI child, passing "CHAMOU_CADASTRO" and the typed code through
    ''' the shared frm_Nome and Codigo_Pesquisado; the other link labels follow the same steps for
    ''' their own forms.
    ''' </summary>
    Private Sub lkb_Filial_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Filial.LinkClicked

        frm_Nome = "CHAMOU_CADASTRO"

        ' When the box is not numeric, Codigo_Pesquisado keeps whatever value it had before, and
        ' the opened form receives that earlier value.
        If IsNumeric(ed_Filial.Text) Then
            Codigo_Pesquisado = ed_Filial.Text
        End If

        ' CentraMDIFilho places the form under frm_Principal; the same call opens the material,
        ' subgroup and entity forms below.
        CentraMDIFilho(frm_Principal, frm_Filial, 0)

    End Sub
    Private Sub lkb_Produto_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Produto.LinkClicked

        frm_Nome = "CHAMOU_CADASTRO"

        If IsNumeric(txt_Produto.Text) Then
            Codigo_Pesquisado = txt_Produto.Text
        End If

        CentraMDIFilho(frm_Principal, frm_Materiais, 0)

    End Sub
    Private Sub lkb_SubGrupo_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_SubGrupo.LinkClicked

        frm_Nome = "CHAMOU_CADASTRO"

        If IsNumeric(txt_SubGrupo.Text) Then
            Codigo_Pesquisado = txt_SubGrupo.Text
        End If

        CentraMDIFilho(frm_Principal, frm_Materiais_SubGrupo, 0)

    End Sub
    Private Sub lkb_Vendedor_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Vendedor.LinkClicked

        frm_Nome = "CHAMOU_CADASTRO"

        If IsNumeric(txt_Vendedor.Text) Then
            Codigo_Pesquisado = txt_Vendedor.Text
        End If

        CentraMDIFilho(frm_Principal, frm_Vendedor, 0)

    End Sub
End Class
