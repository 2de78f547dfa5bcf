' Lets the user find a payment-settlement model ("baixa de títulos") for the current company and
' branch and hands the chosen one back to the form that opened this one, which the shared variable
' frm_Chamou identifies. On Shown the field list and captions are set up for that caller, and a
' search may start at once. Pesquisar builds a SQL filter and binds the model grid. Each change of
' the current row calls Pesquisar_Itens, which loads that model's items into the lower grid and
' rebuilds ModeloBaixa from the same rows. Selecionar then passes ModeloBaixa, or the code and
' description, to the caller and closes; closing clears frm_Nome and frm_Chamou so the next
' opening starts without a stale caller.
Imports ADODB
Imports Mivorio.Funcoes
Imports Mivorio.Procedures
Imports Mivorio.Variaveis
Imports Mivorio.Conexao.Configuracao

Public Class frm_PesqModelo_Baixa_Titulos

    ''' <summary>
    ''' Model built by Pesquisar_Itens for the grid's current row and handed to the baixa forms by
    ''' Selecionar, so it is only as current as the last item load.
    ''' </summary>
    Protected ModeloBaixa As New Modelo_Baixa_Titulos
    ''' <summary>
    ''' Replaced on every item load, and set to Nothing when the selected model has no item rows.
    ''' </summary>
    Protected ItensModeloBaixa As New List(Of Modelo_Baixa_Titulo_Itens)

    ' X_Pesquisa_Nome_Digitado': indica que a pesquisa será realizada atraves da digitação de um código
    '                          ' quando o formulário anterior chamar este formulário já com filtro de pesquisa
    Private X_Pesquisa_Nome_Digitado As Boolean = False

    ''' <summary>
    ''' Fixes the header alignment of the three model columns and turns off column auto-generation
    ''' on both grids, so binding a DataSet fills the designer columns by name instead of adding new
    ''' ones.
    ''' </summary>
    Private Sub Alinha_Header()
        Try
            With dgv_Pesquisa
                .Columns("CD_MODELO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Columns("DS_MODELO").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                .Columns("DS_X_STATUS").HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                .AutoGenerateColumns = False
            End With

            With dgv_Pesquisa_Itens
                .AutoGenerateColumns = False
            End With
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Takes the toolbar icons by position from the main form's shared image list, so changing the
    ''' order of that list changes the icons shown here.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            Nav_Bar.ImageList = frm_Principal.img_Menus
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the model search. The caller name picks the WHERE clause and the field list, the
    ''' command is run into a DataSet table named after the view, and the result is bound to both
    ''' the navigator and the grid through one BindingSource.
    ''' </summary>
    Private Sub Pesquisar()
        Dim Filtro As String = ""
        Dim Comando As String = ""
        Dim Tabela As String = ""
        Dim Data_Set As New DataSet
        Dim BindingSource As New BindingSource
        Try
            ' Without a caller, the form's own name is used, and a search is only built when that
            ' name matches one of the cases below.
            If frm_Chamou = "" Then frm_Chamou = frm_Nome


            ' When Get_Texto_Pesquisa returns False, the search stops before any query is built.
            If Get_Texto_Pesquisa(txt_Texto, False) = False Then Exit Sub


            ' Verifica se houve chamada de outro formulário
            Select Case frm_Chamou
                ' The two settlement screens and the two configuration fields only see active
                ' models (X_STATUS = 1), and they can search by code or by description only.
                Case "frm_Financeiro_Baixa_Titulos_Baixa_Pesquisa", "frm_Financeiro_Baixa_Titulos_Baixa_Multipla_Pesquisa",
                    "frm_Financeiro_Configuracoes_ContaPagarCooperado", "frm_Financeiro_Configuracoes_ContaReceberCooperado"

                    ' With Codigo_Empresa = 1 and Codigo_Filial = 2 the filter starts as
                    ' "(X_STATUS = 1) AND (CD_MODELO > 0) AND (CD_EMPRESA = 1) AND (CD_FILIAL =
                    ' 2)", so models from other companies or branches are never listed.
                    Filtro = "(X_STATUS = 1) AND (CD_MODELO > 0) AND (CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & Codigo_Filial & ")"


                    If Trim(txt_Texto.Text) <> "" Then
                        Select Case cmb_Campos.SelectedIndex
                            Case 0
                                ' Code search is an exact match; CLng raises an error on text that
                                ' is not a number, and the Catch below reports it instead of
                                ' searching.
                                Filtro = Filtro & " AND (CD_MODELO =" & CLng(txt_Texto.Text) & ")"
                            Case 1
                                ' Method index 0 matches from the start of the text; any other
                                ' index matches the text anywhere. Single quotes are doubled, so
                                ' typing AB'C gives Like 'AB''C%'.
                                If cmb_Metodo.SelectedIndex = 0 Then
                                    Filtro = Filtro & " AND (DS_MODELO Like '" & Replace(txt_Texto.Text, "'", "''") & "%')"
                                Else
                                    Filtro = Filtro & " AND (DS_MODELO Like '%" & Replace(txt_Texto.Text, "'", "''") & "%')"
                                End If
                        End Select
                    End If
                    Comando = "SELECT CD_MODELO, DS_MODELO AS DS_MODELO, DS_X_STATUS FROM DBO.SEL_FINANCEIRO_MODELO_BAIXA_TITULO WHERE (" & Filtro & ") ORDER BY CD_MODELO"
                    Tabela = "DBO.SEL_FINANCEIRO_MODELO_BAIXA_TITULO"

                ' The model maintenance screen lists models of every status and can also search by
                ' the DS_X_STATUS text.
                Case "frm_Modelo_Baixa_Titulos_Pesquisa"
                    Filtro = "(CD_MODELO > 0) AND (CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & Codigo_Filial & ")"

                    If Trim(txt_Texto.Text) <> "" Then
                        Select Case cmb_Campos.SelectedIndex
                            Case 0
                                Filtro = Filtro & " AND (CD_MODELO =" & CLng(txt_Texto.Text) & ")"

                            Case 1 ' Descricao
                                If cmb_Metodo.SelectedIndex = 0 Then
                                    Filtro = Filtro & " AND (DS_MODELO Like '" & Replace(txt_Texto.Text, "'", "''") & "%')"
                                Else
                                    Filtro = Filtro & " AND (DS_MODELO Like '%" & Replace(txt_Texto.Text, "'", "''") & "%')"
                                End If

                            Case 2
                                If cmb_Metodo.SelectedIndex = 0 Then
                                    Filtro = Filtro & " AND (DS_X_STATUS Like '" & Replace(txt_Texto.Text, "'", "''") & "%')"
                                Else
                                    Filtro = Filtro & " AND (DS_X_STATUS Like '%" & Replace(txt_Texto.Text, "'", "''") & "%')"
                                End If
                        End Select
                    End If

                    Comando = "SELECT CD_MODELO, DS_MODELO AS DS_MODELO, DS_X_STATUS FROM DBO.SEL_FINANCEIRO_MODELO_BAIXA_TITULO WHERE (" & Filtro & ") ORDER BY CD_MODELO"
                    Tabela = "DBO.SEL_FINANCEIRO_MODELO_BAIXA_TITULO"
            End Select

            ' 1) Deve vir sempre antes de 'Filtro_Binding_Source_Pesquisa'
            If cmb_Metodo.SelectedIndex = 1 Then Filtro = Monta_Filtro_Like(Filtro, txt_Texto)

            ' Verifica os dados digitados no filtro e monta o comando where
            Filtro = Filtro_Binding_Source_Pesquisa(Filtro)


            ' Tabela stays empty when the caller matched no case, and then no query runs.
            If Tabela = "" Then Exit Sub
            st_Pesquisa.Text = "Aguarde... Pesquisando Dados."
            ' Lets the status text repaint before the blocking query starts.
            Application.DoEvents()
            Call Loading_Inicia(False)

            Call Set_Data_Pesquisa(Comando, Data_Set, Tabela, 0)

            ' Identifica o DataSource
            BindingSource.DataSource = Data_Set
            ' The table name must be the one given to Set_Data_Pesquisa, or binding fails because
            ' the table is not found.
            BindingSource.DataMember = Data_Set.Tables(Tabela).TableName

            Nav_Bar.BindingSource = BindingSource
            dgv_Pesquisa.DataSource = BindingSource

            ' An empty result keeps focus where it was and tells the user; otherwise focus moves
            ' to the grid so Enter selects a row.
            If Me.dgv_Pesquisa.RowCount = 0 Then
                MsgBox("Nenhum Registro Localizado." & vbCr &
                       "Verifique seus Critérios de Pesquisa.", MsgBoxStyle.Information, My.Application.Info.Title)
            Else
                dgv_Pesquisa.Focus()
            End If

            Call Loading_Fim(False)

            Filtro = String.Empty
            Comando = String.Empty

            st_Pesquisa.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Loads the items of the model in the current row twice: once into a DataSet for the item grid
    ''' and once through an ADODB recordset, whose rows are turned into Modelo_Baixa_Titulo_Itens
    ''' objects and wrapped in a new ModeloBaixa.
    ''' </summary>
    Private Sub Pesquisar_Itens()
        Dim Modelo_Baixa As New Modelo_Baixa_Titulos
        Dim RsItens_Modelos_Baixa As New ADODB.Recordset
        Dim Filtro As String = ""
        Dim Comando As String = ""
        Dim Data_Set As New DataSet
        Dim BindingSource As New BindingSource
        Try
            ' With no rows in the model grid, the query uses code 0, which the model search
            ' excludes through CD_MODELO > 0.
            If dgv_Pesquisa.RowCount <= 0 Then
                Filtro = "(CD_MODELO = 0)"
            Else
                ' The code comes from the grid's current row, so every event that moves that row
                ' must call this method to keep ModeloBaixa in step.
                Filtro = "(CD_MODELO = " & dgv_Pesquisa.CurrentRow.Cells("CD_MODELO").Value & ")"
            End If

            st_Pesquisa.Text = "Aguarde... Pesquisando Itens."
            Application.DoEvents()

            Comando = "SELECT * FROM DBO.SEL_FINANCEIRO_MODELO_BAIXA_TITULO_ITENS WHERE (" & Filtro & ") ORDER BY CD_MODELO"

            Call Set_Data_Pesquisa(Comando, Data_Set, "SEL_FINANCEIRO_MODELO_BAIXA_TITULO_ITENS", 0)

            ' Identifica o DataSource
            BindingSource.DataSource = Data_Set
            BindingSource.DataMember = Data_Set.Tables("SEL_FINANCEIRO_MODELO_BAIXA_TITULO_ITENS").TableName

            dgv_Pesquisa_Itens.DataSource = BindingSource

            With RsItens_Modelos_Baixa
                ' The connection and a client-side cursor are set only while the recordset is
                ' closed; a client cursor lets RecordCount give the real row count tested below.
                If .State = ADODB.ObjectStateEnum.adStateClosed Then
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End If

                Comando = "SELECT * FROM SEL_FINANCEIRO_MODELO_BAIXA_TITULO_ITENS WHERE (" & Filtro & ") ORDER BY CD_MODELO"

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, RsItens_Modelos_Baixa, Comando)
                Comando = String.Empty

                If .RecordCount > 0 Then
                    ' The model's header values are read from the first item row, before the loop
                    ' moves the cursor.
                    Modelo_Baixa = New Modelo_Baixa_Titulos().criarModeloBaixa(
                    .Fields("CD_MODELO").Value, .Fields("DS_MODELO").Value, .Fields("X_STATUS").Value,
                    .Fields("CD_USUARIO").Value, .Fields("DT_CADASTRO").Value, .Fields("CD_USUARIOAT").Value, .Fields("DT_ATUALIZACAO").Value, Nothing)

                    ' A new list on every call, so items from the model shown before are not
                    ' carried over.
                    ItensModeloBaixa = New List(Of Modelo_Baixa_Titulo_Itens)()
                    While Not .EOF
                        ItensModeloBaixa.Add(New Modelo_Baixa_Titulo_Itens().criarItensModeloBaixa(.Fields("CD_ID").Value, .Fields("CD_ITEM").Value, .Fields("CD_CONTA_CORRENTE").Value,
                                                                                                   .Fields("CD_MOEDA").Value, .Fields("CD_HISTORICO").Value, .Fields("CD_CONTA_CONTABIL").Value, .Fields("NR_PERCENTUAL").Value,
                                                                                                   .Fields("CD_USUARIO").Value, .Fields("DS_LOGIN").Value, .Fields("DT_CADASTRO").Value, .Fields("CD_USUARIOAT").Value, .Fields("DS_LOGINAT").Value, .Fields("DT_ATUALIZACAO").Value))

                        .MoveNext()
                    End While
                Else
                    ' With no rows, Modelo_Baixa stays the empty object made at the top, so
                    ' ModeloBaixa gets its default header values and no item list.
                    ItensModeloBaixa = Nothing
                End If
                ' ModeloBaixa is built again from the header values plus the item list, so the
                ' object given to the caller holds both.
                ModeloBaixa = New Modelo_Baixa_Titulos().criarModeloBaixa(Modelo_Baixa.Cd_Modelo, Modelo_Baixa.Ds_Modelo, Modelo_Baixa.X_Status,
                                                                          Modelo_Baixa.Cd_Usuario, Modelo_Baixa.Dt_Cadastro, Modelo_Baixa.Cd_UsuarioAt, Modelo_Baixa.Dt_Atualizacao,
                                                                          ItensModeloBaixa)
                .Close()
            End With

            Filtro = String.Empty
            Comando = String.Empty

            ' Each call creates its own recordset, and the reference is dropped once it is closed.
            RsItens_Modelos_Baixa = Nothing


            st_Pesquisa.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Hands the current row to the caller named in frm_Chamou, then closes and disposes the form.
    ''' Nothing happens when the grid is empty.
    ''' </summary>
    Private Sub Selecionar()
        Try
            If Me.dgv_Pesquisa.RowCount <= 0 Then Exit Sub
            st_Pesquisa.Text = "Aguarde... Selecionando Dados."

            Select Case frm_Chamou
                Case "frm_Financeiro_Baixa_Titulos_Baixa_Pesquisa"
                    ' The settlement screens get the whole ModeloBaixa object from the last item
                    ' load and a flag set to True.
                    frm_Financeiro_Baixa_Titulos_Baixa.ModeloBaixa = ModeloBaixa
                    frm_Financeiro_Baixa_Titulos_Baixa.X_Modelo_Baixa_Titulo = True
                    SendKeys.Send("{TAB}")

                Case "frm_Financeiro_Baixa_Titulos_Baixa_Multipla_Pesquisa"
                    frm_Financeiro_Baixa_Titulos_Baixa_Multipla.ModeloBaixa = ModeloBaixa
                    frm_Financeiro_Baixa_Titulos_Baixa_Multipla.X_Modelo_Baixa_Titulo = True
                    SendKeys.Send("{TAB}")

                Case "frm_Financeiro_Configuracoes_ContaPagarCooperado"
                    ' The configuration screen only gets the code and the description of the row,
                    ' placed in its payable-model text box and label.
                    frm_Financeiro_Configuracoes.txt_ModeloCPCooperado.Text = dgv_Pesquisa.CurrentRow.Cells("CD_MODELO").Value
                    frm_Financeiro_Configuracoes.lbl_ModeloCPCooperado.Text = dgv_Pesquisa.CurrentRow.Cells("DS_MODELO").Value
                    SendKeys.Send("{TAB}")

                Case "frm_Financeiro_Configuracoes_ContaReceberCooperado"
                    frm_Financeiro_Configuracoes.txt_ModeloCRCooperado.Text = dgv_Pesquisa.CurrentRow.Cells("CD_MODELO").Value
                    frm_Financeiro_Configuracoes.lbl_ModeloCRCooperado.Text = dgv_Pesquisa.CurrentRow.Cells("DS_MODELO").Value
                    SendKeys.Send("{TAB}")

                Case "frm_Modelo_Baixa_Titulos_Pesquisa"
                    ' The maintenance screen reads the chosen code from Codigo_Pesquisado after
                    ' this form closes.
                    Codigo_Pesquisado = dgv_Pesquisa.CurrentRow.Cells("CD_MODELO").Value

            End Select

            Call Close()
            MyBase.Dispose()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Clears the shared caller names, whatever way the form was closed, so the next search form
    ''' does not take this caller's branch.
    ''' </summary>
    Private Sub frm_PesqModelo_Baixa_Titulos_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            frm_Nome = String.Empty
            frm_Chamou = String.Empty

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        Finally
            MyBase.Dispose()

        End Try
    End Sub

    ''' <summary>
    ''' The search key set in Cd_Pesquisar starts a search unless Shift is held with it.
    ''' </summary>
    Private Sub frm_PesqModelo_Baixa_Titulos_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            Select Case e.KeyCode
                Case Cd_Pesquisar
                    If e.Shift = True Then Exit Select
                    e.Handled = False
                    Call Pesquisar()

            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Enter (13) is marked handled here, while the text box and the grid act on Enter in their
    ''' KeyDown handlers; Esc (27) closes the form.
    ''' </summary>
    Private Sub frm_PesqModelo_Baixa_Titulos_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            Select Case Asc(e.KeyChar)
                Case 13
                    e.Handled = True

                Case 27
                    Call Close()

            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the tab order across the rows first, then fixes the grid headers and the column binding
    ''' before any data is bound.
    ''' </summary>
    Private Sub frm_PesqModelo_Baixa_Titulos_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim TabulationSet As nMivorio.TabOrder.TabOrderManager = New nMivorio.TabOrder.TabOrderManager(Me)
        Try
            TabulationSet.SetTabOrder(nMivorio.TabOrder.TabOrderManager.TabScheme.AcrossFirst)

            Call Alinha_Header()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the form up for its caller once it is on screen. The combo items must match the field
    ''' indexes Pesquisar tests: 0 code, 1 model, and 2 status, which only the maintenance screen
    ''' gets.
    ''' </summary>
    Private Sub frm_PesqModelo_Baixa_Titulos_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            Call Carrega_Imagens()
            Call Dicas_BarraMenu(Me, Nav_Bar)
            Call Carrega_Configuracoes_Formulario(Me)

            If frm_Chamou = "" Then frm_Chamou = frm_Nome

            cmb_Campos.Items.Clear()
            cmb_Campos.Items.Add("CÓDIGO")

            Select Case frm_Chamou
                Case "frm_Financeiro_Baixa_Titulos_Baixa_Pesquisa", "frm_Financeiro_Baixa_Titulos_Baixa_Multipla_Pesquisa",
                         "frm_Financeiro_Configuracoes_ContaPagarCooperado", "frm_Financeiro_Configuracoes_ContaReceberCooperado"
                    Me.Text = "Pesquisa de Modelos Ativos de Baixa de Título"
                    dgv_Pesquisa.Columns("DS_MODELO").HeaderText = "Modelo de Baixa"
                    dgv_Pesquisa.Columns("DS_X_STATUS").HeaderText = "Ativo"
                    cmb_Campos.Items.Add("MODELO")

                Case "frm_Modelo_Baixa_Titulos_Pesquisa"
                    Me.Text = "Pesquisa Modelo de Baixa de Títulos"
                    dgv_Pesquisa.Columns("DS_MODELO").HeaderText = "Modelo de Baixa"
                    dgv_Pesquisa.Columns("DS_X_STATUS").HeaderText = "Ativo"
                    cmb_Campos.Items.Add("MODELO")
                    cmb_Campos.Items.Add("ATIVO")
            End Select

            ' Codigo_Campo must be a valid index for the list just built; for example, 2 with an
            ' active-only caller has only two items and raises an error, so the Catch below
            ' reports it and the rest of the setup is skipped.
            cmb_Campos.SelectedIndex = Codigo_Campo
            cmb_Metodo.SelectedIndex = Convert.ToInt32(X_Metodo)

            ' Starts the search at once when the form opens with a typed search already given.
            If X_Pesquisa_Nome_Digitado = True Then Call Pesquisar()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Sends the configured search key instead of calling Pesquisar, so the button and the keyboard
    ''' shortcut take the same path.
    ''' </summary>
    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            Call Close()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Changing the match method searches again only when there is text to match.
    ''' </summary>
    Private Sub cmb_Metodo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Metodo.SelectedIndexChanged
        Try
            If Trim(txt_Texto.Text) <> "" Then Call Pesquisar()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Code search is always exact, so the method combo is disabled for field 0. The text is
    ''' cleared because each field filters its keys in a different way.
    ''' </summary>
    Private Sub cmb_Campos_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Campos.SelectedIndexChanged
        Try
            Select Case cmb_Campos.SelectedIndex
                Case 0
                    cmb_Metodo.Enabled = False
                Case Else
                    cmb_Metodo.Enabled = True
            End Select
            txt_Texto.Text = ""
            txt_Texto.Focus()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)

        End Try
    End Sub

    ''' <summary>
    ''' Click, row-selection changes and the arrow keys all reload the items, so the item grid and
    ''' ModeloBaixa follow the current row.
    ''' </summary>
    Private Sub dgv_Pesquisa_Click(sender As Object, e As EventArgs) Handles dgv_Pesquisa.Click
        Try
            Call Pesquisar_Itens()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' A double click and Enter both return the current row through Selecionar.
    ''' </summary>
    Private Sub dgv_Pesquisa_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Pesquisa.DoubleClick
        Call Selecionar()
    End Sub

    Private Sub dgv_Pesquisa_KeyDown(sender As Object, e As KeyEventArgs) Handles dgv_Pesquisa.KeyDown
        Try
            Select Case e.KeyCode
                Case Keys.Enter
                    Call Selecionar()
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Character codes 38 and 40 also reload the items.
    ''' </summary>
    Private Sub dgv_Pesquisa_KeyPress(sender As Object, e As KeyPressEventArgs) Handles dgv_Pesquisa.KeyPress
        Try
            Select Case Asc(e.KeyChar)
                Case 38, 40
                    Call Pesquisar_Itens()
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub dgv_Pesquisa_KeyUp(sender As Object, e As KeyEventArgs) Handles dgv_Pesquisa.KeyUp
        Try
            Select Case e.KeyCode
                Case Keys.Up, Keys.Down ' seta p/ cima e seta p/ baixo
                    Call Pesquisar_Itens()
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub dgv_Pesquisa_SelectionChanged(sender As Object, e As EventArgs) Handles dgv_Pesquisa.SelectionChanged
        Call Pesquisar_Itens()
    End Sub

    ''' <summary>
    ''' Shows a hint in the status bar for the field chosen in cmb_Campos, using the same indexes as
    ''' Pesquisar.
    ''' </summary>
    Private Sub txt_Texto_GotFocus(sender As Object, e As EventArgs) Handles txt_Texto.GotFocus
        Try
            Call ComFocus(Me, txt_Texto, "", 0)

            Select Case cmb_Campos.SelectedIndex
                Case 0
                    st_Pesquisa.Text = "Código do Modelo de Baixa de Título."
                Case 1
                    st_Pesquisa.Text = "Descrição do Modelo de Baixa de Título."
                Case 2
                    st_Pesquisa.Text = "Situação do Modelo de Baixa de Título (Sim/Não)."
            End Select

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Texto_LostFocus(sender As Object, e As EventArgs) Handles txt_Texto.LostFocus
        Call SemFocus(Me, txt_Texto, 1)
    End Sub

    ''' <summary>
    ''' Enter in the search box runs the search straight away.
    ''' </summary>
    Private Sub txt_Texto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Texto.KeyDown
        Try
            Select Case e.KeyCode
                Case Keys.Enter
                    Call Pesquisar()
            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Filters each typed character by field: the code field passes the character code through
    ''' Numeros, and the text fields pass it through Letras.
    ''' </summary>
    Private Sub txt_Texto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Texto.KeyPress
        Try
            Select Case cmb_Campos.SelectedIndex
                Case 0
                    e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

                Case 1, 2
                    e.KeyChar = Letras(e.KeyChar, False)

            End Select
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
