' Maintains stock-count correction records in TBL_CORRECAO_APONTAMENTOS_ESTOQUE through ADODB
' recordsets. Each correction holds a stock date, a posting date, a company, a branch, a product,
' an optional owner, a positive or a negative quantity, and an origin. Toolbar buttons only send
' their shortcut keystroke, so every action goes through the form's KeyDown handler and then to
' Novo, Gravar, Localizar, Alterar, Excluir or Cancelar. The screen mode is read from control
' state rather than a flag: btn_Editar disabled means a new or edited record is open, and a
' numeric lbl_Cod means the record already exists. Localizar and Gravar share one recordset,
' TbCorrecao, and exchange the record key through the shared Codigo_Pesquisado value.
' Controla_Botoes must run after the permission row is loaded, because it reads that row on every
' call.
Imports ADODB

Public Class frm_Correcao_Apontamentos_Estoque

    ''' <summary>
    ''' Holds the current user's permission row for this form (X_INCLUIR, X_EXCLUIR, X_ALTERAR). It
    ''' is filled in Load, and KeyDown, FormClosing and Controla_Botoes read it, so none of them can
    ''' work before Load has run.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset
    Dim X_Alterou_Valores As Boolean
    ''' <summary>
    ''' The only recordset used both to show and to save a correction. After Localizar it stays open
    ''' on the located row, so Gravar's Update writes to that row; when it is closed, Gravar opens
    ''' an empty result set and adds a new row to it.
    ''' </summary>
    Dim TbCorrecao As New ADODB.Recordset
    ''' <summary>
    ''' Screen snapshots used for change logging: Atual is taken on each load into view mode, and
    ''' Anterior keeps the one before it. ReDim to a single element marks "no earlier snapshot",
    ''' which suppresses the log write.
    ''' </summary>
    Dim Vetor_Dados_Atual(0), Vetor_Dados_Anterior(0) As String
    ''' <summary>
    ''' Decimal places used by Formata_Campos for both quantity boxes; only values 0 to 7 produce
    ''' formatting.
    ''' </summary>
    Private Numero_Casas_Decimais_Quantidade As Integer
    ''' <summary>
    ''' When True, the quantity boxes accept digits only (Numeros); when False they go through
    ''' NumerosD, which also receives the box's current text. It is set whenever a product is chosen
    ''' or validated and keeps that value until the next product.
    ''' </summary>
    Private X_Unidade_Inteira As Boolean
    ''' <summary>
    ''' Filled from the system configuration when the form is shown; it enables a second product
    ''' lookup by linked identification codes when the direct lookup finds nothing.
    ''' </summary>
    Private X_Pesquisa_Cod_Identificacao_Vinculado As Boolean = False

    Private Sub frm_Correcao_Apontamentos_Estoque_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try

            ' State 1 is adStateOpen; closing an ADODB recordset that is not open raises an error,
            ' so the state is checked first.
            If TbCorrecao.State = 1 Then TbCorrecao.Close()
            TbCorrecao = Nothing

            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing

            Call Libera_Form(Me)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub frm_Correcao_Apontamentos_Estoque_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try

            'NOVO - CTRL + N
            If e.KeyCode = Cd_Novo And e.Shift = False Then
                e.Handled = False
                Call Novo(0)

                If txt_DtInicial.Enabled = True Then txt_DtInicial.Focus()

                Exit Sub
            End If


            'SALVAR - CTRL + S
            If e.KeyCode = Cd_Salvar And e.Shift = False Then
                e.Handled = False
                Call Gravar(0)

                Exit Sub
            End If

            'PESQUISAR - CTRL + F
            If e.KeyCode = Cd_Pesquisar And e.Shift = False Then
                e.Handled = False

                ' Before searching, a user who may edit and has an edited record open (btn_Editar
                ' disabled) is offered a save, but only if the record still exists in the table
                ' per Verifica_Localizar. Answering No clears the pending field errors so they do
                ' not block the search.
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then

                    If btn_Editar.Enabled = False Then

                        If Verifica_Localizar(Me.lbl_Cod.Text, "TBL_CORRECAO_APONTAMENTOS_ESTOQUE", "CD_CORRECAO", 0) = True Then

                            If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.Yes Then
                                Call Gravar(0)
                            Else
                                frm_Principal.ErrorProvider.Clear()
                            End If

                        End If
                    End If
                End If

                ' Any error icon still set, including one left by a save that failed validation,
                ' stops the search here, so unsaved invalid data is not silently replaced.
                If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then Exit Sub

                ' frm_Nome tells the search form which form opened it. Localizar then loads
                ' whatever key Codigo_Pesquisado holds and does nothing when that key is zero.
                frm_Nome = Me.Name

                Call Centra_Pesquisa(frm_PesqCorrecao_Apontamentos_Estoque, "frm_PesqCorrecao_Apontamentos_Estoque", False, False)

                Call Localizar()

                Exit Sub
            End If

            'ALTERAR - CTRL + A
            If e.KeyCode = Cd_Editar And e.Shift = False Then
                e.Handled = False
                Call Alterar()

                Exit Sub
            End If

            'EXCLUIR - CTRL + E
            If e.KeyCode = Cd_Excluir And e.Shift = False Then
                e.Handled = False
                Call Excluir()

                Exit Sub
            End If

            'CANCELAR - CTRL + W 
            If e.KeyCode = Cd_Cancelar And e.Shift = False Then
                e.Handled = False

                ' Focus moves before Cancelar, so the date box is the active control while the
                ' record is reloaded or cleared.
                If txt_DtInicial.Enabled = True Then txt_DtInicial.Focus()

                Call Cancelar()

                Exit Sub
            End If

            'INFORMACAO_TABELA - CTRL + i 
            If e.KeyCode = Cd_InfoTab And e.Shift = False Then
                e.Handled = False

                ' Passes both the base table and the view that Localizar reads, so the info screen
                ' can show each of them.
                Informacao_Tabelas(Me, "TBL_CORRECAO_APONTAMENTOS_ESTOQUE", "SEL_CORRECAO_APONTAMENTOS_ESTOQUE")

                Exit Sub
            End If

            'SAIR - ALT + F4
            If e.KeyCode = Cd_Sair And e.Shift = False Then
                e.Handled = False

                Me.Close()
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento:  " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub frm_Correcao_Apontamentos_Estoque_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Gives the form-level KeyPress to Enter_Tab, which receives every key typed on the
            ' form.
            Call Enter_Tab(Me, e)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Novo.Click
        Try
            ' Toolbar buttons do not act directly; they replay their shortcut key, so mouse and
            ' keyboard go through the same checks in the KeyDown handler.
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Novo) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Editar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Editar.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Editar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Excluir.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Excluir) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Pesquisar.Click
        Try
            ' Sets frm_Chamou before the search starts; Localizar compares it with
            ' "CHAMOU_CADASTRO" when deciding whether to record the active control's text.
            frm_Chamou = Me.Name
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Salvar.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Salvar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click

        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Opens this form's permission row for the logged user into TbPermissoes and adds " - SOMENTE
    ''' LEITURA" to the caption when include, delete and alter are all denied. The query keys on the
    ''' form's Name, so renaming the form changes which row is read.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte

        Try

            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            Application.DoEvents()

            Dim X As String
            With TbPermissoes
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                X = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & Codigo_Usuario & ")"

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbPermissoes, X)
                X = String.Empty
            End With

            ' Fields(...) on an empty recordset raises an error, so a user with no permission row
            ' ends in Trata_Erros instead of getting a read-only caption.
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Function

    ''' <summary>
    ''' Reads the logged branch's settings and keeps only the quantity decimal places.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Filial()

        Try

            'CARREGA AS CONFIGURAÇÕES DA FILIAL LOGADA
            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações Filial."
            Application.DoEvents()

            Dim TbFilial As New ADODB.Recordset
            Dim X As String = ""
            With TbFilial
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                X = "SELECT NR_CASAS_DECIMAIS_QUANTIDADES, NR_CASAS_DECIMAIS_VALOR_UNITARIO, X_USA_CONTROLE_ENTREGA, CD_ALMOXARIFADO_PADRAO, DS_ALMOXARIFADO_PADRAO FROM DBO.SEL_EMPRESAS_FILIAIS_PESQUISA " &
                    "WHERE CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbFilial, X)
                X = String.Empty

                ' Two different fallbacks apply. With no branch row the decimals become 2. With a
                ' row whose value is not numeric, the field keeps its previous value, which is the
                ' Integer default 0 on first load. Quantities are then shown as whole numbers.
                If .RecordCount > 0 Then
                    If IsNumeric(.Fields("NR_CASAS_DECIMAIS_QUANTIDADES").Value) Then
                        Numero_Casas_Decimais_Quantidade = .Fields("NR_CASAS_DECIMAIS_QUANTIDADES").Value
                    End If
                Else
                    Numero_Casas_Decimais_Quantidade = 2
                End If

                .Close()
            End With
            TbFilial = Nothing

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub Carrega_Imagens()

        Try

            ' Image indexes point into the main form's shared image list, so reordering that list
            ' changes these icons.
            bar_Menu.ImageList = frm_Principal.img_Menus
            btn_Novo.Image = frm_Principal.img_Menus.Images(0)
            btn_Editar.Image = frm_Principal.img_Menus.Images(1)
            btn_Excluir.Image = frm_Principal.img_Menus.Images(2)
            btn_Pesquisar.Image = frm_Principal.img_Menus.Images(3)
            btn_Salvar.Image = frm_Principal.img_Menus.Images(5)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)
            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub frm_Correcao_Apontamentos_Estoque_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown

        Try

            Dim Ds_Consulta As DataSet = New DataSet
            ' Read in Shown rather than Load, so a missing configuration table or row only leaves
            ' X_Pesquisa_Cod_Identificacao_Vinculado False.
            Ds_Consulta = Get_Configuracoes_Padrao_Sistema()

            If Ds_Consulta.Tables.Count > 0 Then
                If Ds_Consulta.Tables(0).Rows.Count > 0 Then
                    ' The column value is turned into text and VB's String-to-Boolean conversion
                    ' turns it back into a flag; text such as "True" or "False" converts, while
                    ' other non-numeric text raises an error that Trata_Erros reports.
                    X_Pesquisa_Cod_Identificacao_Vinculado = Ds_Consulta.Tables(0).Rows(0).Item("X_PESQUISA_CODIGO_IDENTIFICACAO_VINCULADOS").ToString
                End If
            End If

            txt_Empresa.Text = Codigo_Empresa
            lab_Empresa.Text = Ds_Empresa_Logada

            txt_Filial.Text = Codigo_Filial
            lab_Filial.Text = Ds_Filial_Logada

            ' When another screen opened this form with frm_Nome set to "CHAMOU_CADASTRO" and a
            ' key in Codigo_Pesquisado, that record is loaded right away. Otherwise the form stays
            ' in the new-record state set by Load.
            Select Case frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Codigo_Pesquisado > 0 Then Call Localizar()
            End Select

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub frm_Correcao_Apontamentos_Estoque_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' The tab order is built from control positions, with the DownFirst scheme walking down
        ' each column before moving right, so moving controls in the designer changes the
        ' Enter/Tab sequence.
        Dim objFormTabIndexer As nMivorio.TabOrder.TabOrderManager = New nMivorio.TabOrder.TabOrderManager(Me)

        Try

            Dim objScheme As nMivorio.TabOrder.TabOrderManager.TabScheme = nMivorio.TabOrder.TabOrderManager.TabScheme.DownFirst
            objFormTabIndexer.SetTabOrder(objScheme)

            ' Must run before any Controla_Botoes call, including the one inside Novo below,
            ' because Controla_Botoes reads TbPermissoes fields.
            Call Get_Permissao_Usuario(TbPermissoes, Me)

            Call Dicas_BarraMenu(Me, bar_Menu)

            Call Carrega_Imagens()

            Call Carrega_Configuracoes_Formulario(Me)

            Call Cria_TxtFoco(Me)

            ' Only the connection and a client cursor are set here. The recordset is opened later
            ' by Localizar or Gravar; a client cursor gives RecordCount a real row count.
            With TbCorrecao
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            'CARREGA CONFIGURAÇÕES DA FILIAL LOGADA
            Call Carrega_Configuracoes_Filial()

            X_Alterou_Valores = False

            Call Novo(0)

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Regra Markup."
            Application.DoEvents()

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub Alterar()

        Try

            ' btn_Editar is enabled only in view mode (Controla_Botoes case 4) and only for users
            ' with alter permission, so this guard also blocks editing a new, unsaved record.
            If btn_Editar.Enabled = False Then Exit Sub
            Call Controla_Botoes(3)

            If txt_DtInicial.Enabled = True Then txt_DtInicial.Focus()

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Discards unsaved edits. An existing record (numeric lbl_Cod) is reloaded from the database
    ''' and returns to view mode; a new record is reset and kept in new-record mode.
    ''' </summary>
    Private Sub Cancelar()
        Try

            If IsNumeric(lbl_Cod.Text) Then
                Codigo_Pesquisado = lbl_Cod.Text
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub frm_Correcao_Apontamentos_Estoque_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Try

            ' Users without alter permission can always close, and the error-icon check below is
            ' skipped for them too.
            If TbPermissoes.Fields("X_Alterar").Value = True Then

                ' btn_Editar disabled means the record is open for input, which is when a save
                ' prompt is shown.
                If btn_Editar.Enabled = False Then

                    Dim Retorno_MsgBox As MsgBoxResult = MsgBox(Me.Text & " não salvo." & Chr(13) & "Salvar Registro?", MsgBoxStyle.Question +
                                                               MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton3, My.Application.Info.Title)

                    Select Case Retorno_MsgBox

                        Case MsgBoxResult.Cancel
                            ' Cancel keeps the form open and skips the error check, so the user
                            ' can keep working.
                            e.Cancel = True
                            Exit Sub
                        Case MsgBoxResult.Yes
                            Call Gravar(0)
                        Case MsgBoxResult.No
                            frm_Principal.ErrorProvider.Clear()

                            ' When the MDI parent is closing, the form is disposed here after the
                            ' user declines to save, so its unsaved state does not hold up the
                            ' parent's shutdown.
                            If e.CloseReason = CloseReason.MdiFormClosing Then Me.Dispose()
                    End Select

                End If

                ' Any error icon still set, for example after a save that failed validation,
                ' cancels the close.
                e.Cancel = Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider)
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Rewrites both quantity boxes using Numero_Casas_Decimais_Quantidade. Non-numeric text
    ''' becomes 0 first, so after this call both boxes always hold numbers when the setting is in
    ''' the 0 to 7 range. For example, with 2 places, 1234.5 becomes 1,234.50, and the group and
    ''' decimal characters follow the current culture.
    ''' </summary>
    Private Sub Formata_Campos()

        Try

            frm_Principal.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            If IsNumeric(txt_NrQuantidade_Positiva.Text) = False Then txt_NrQuantidade_Positiva.Text = 0
            If IsNumeric(txt_NrQuantidade_Negativa.Text) = False Then txt_NrQuantidade_Negativa.Text = 0

            'QUANTIDADE
            Select Case Numero_Casas_Decimais_Quantidade
                Case 0
                    txt_NrQuantidade_Positiva.Text = Format(CDbl(txt_NrQuantidade_Positiva.Text), "#0")
                    txt_NrQuantidade_Negativa.Text = Format(CDbl(txt_NrQuantidade_Negativa.Text), "#0")
                Case 1
                    txt_NrQuantidade_Positiva.Text = Format(CDbl(txt_NrQuantidade_Positiva.Text), "#,#0.0")
                    txt_NrQuantidade_Negativa.Text = Format(CDbl(txt_NrQuantidade_Negativa.Text), "#,#0.0")
                Case 2
                    txt_NrQuantidade_Positiva.Text = Format(CDbl(txt_NrQuantidade_Positiva.Text), "#,##0.00")
                    txt_NrQuantidade_Negativa.Text = Format(CDbl(txt_NrQuantidade_Negativa.Text), "#,##0.00")
                Case 3
                    txt_NrQuantidade_Positiva.Text = Format(CDbl(txt_NrQuantidade_Positiva.Text), "#,###0.000")
                    txt_NrQuantidade_Negativa.Text = Format(CDbl(txt_NrQuantidade_Negativa.Text), "#,###0.000")
                Case 4
                    txt_NrQuantidade_Positiva.Text = Format(CDbl(txt_NrQuantidade_Positiva.Text), "#,####0.0000")
                    txt_NrQuantidade_Negativa.Text = Format(CDbl(txt_NrQuantidade_Negativa.Text), "#,####0.0000")
                Case 5
                    txt_NrQuantidade_Positiva.Text = Format(CDbl(txt_NrQuantidade_Positiva.Text), "#,#####0.00000")
                    txt_NrQuantidade_Negativa.Text = Format(CDbl(txt_NrQuantidade_Negativa.Text), "#,#####0.00000")
                Case 6
                    txt_NrQuantidade_Positiva.Text = Format(CDbl(txt_NrQuantidade_Positiva.Text), "#,######0.000000")
                    txt_NrQuantidade_Negativa.Text = Format(CDbl(txt_NrQuantidade_Negativa.Text), "#,######0.000000")
                Case 7
                    txt_NrQuantidade_Positiva.Text = Format(CDbl(txt_NrQuantidade_Positiva.Text), "#,#######0.0000000")
                    txt_NrQuantidade_Negativa.Text = Format(CDbl(txt_NrQuantidade_Negativa.Text), "#,#######0.0000000")
            End Select

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Sets field enablement and toolbar buttons for the mode in Comando: 1 for new, 3 for edit, 4
    ''' for viewing a loaded record. Other values only run the permission check. A user with no
    ''' include, delete or alter rights always gets read-only fields and disabled
    ''' Novo/Salvar/Editar/Excluir, whatever mode is asked for.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)

        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            Application.DoEvents()

            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And TbPermissoes.Fields("X_ALTERAR").Value = False Then

                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False

            Else

                Select Case Comando

                    Case 1 'NOVO

                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            ' Excluir is enabled in new mode because, on an unsaved record, it
                            ' acts as "cancel this entry" and does not delete anything.
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        Call Configura_Campos(Me)

                        'LIMPA VETORES DE DADOS PARA GRAVAR OS ULTIMOS DADOS ANTES DA ALTERAÇÃO
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True
                        txt_Codigo.Text = ""

                        ' New records default both dates to the server's date and time instead of
                        ' the workstation clock.
                        txt_DtInicial.Text = Busca_DataHora_Servidor(1)
                        txt_DtLancamento.Text = Busca_DataHora_Servidor(1)

                        txt_Empresa.Text = Codigo_Empresa
                        lab_Empresa.Text = Ds_Empresa_Logada

                        txt_Filial.Text = Codigo_Filial
                        lab_Filial.Text = Ds_Filial_Logada

                        frm_Principal.st_Status.Text = "Validando Status."
                        Application.DoEvents()

                        ' Turns blank quantity boxes into formatted zeros, so the CDbl checks in
                        ' Gravar have numbers to convert.
                        Call Formata_Campos()

                        frm_Principal.ErrorProvider.Clear()

                    Case 3 'EDITAR

                        ' Without alter permission nothing is enabled, but Configura_Campos still
                        ' runs below.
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
                            X_Alterou_Valores = False
                        End If

                        Call Configura_Campos(Me)

                    ' View mode: fields locked, Salvar/Excluir/Cancelar off, Novo and Editar
                    ' following the include and alter permissions.
                    Case 4 'LOCALIZAR

                        Call Habilita_Campo(2, Me)

                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then btn_Novo.Enabled = True Else btn_Novo.Enabled = False

                        btn_Salvar.Enabled = False

                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then btn_Editar.Enabled = True Else btn_Editar.Enabled = False

                        btn_Excluir.Enabled = False
                        btn_Cancelar.Enabled = False

                        frm_Principal.ErrorProvider.Clear()

                        ' Takes a snapshot of the loaded screen. When an earlier snapshot exists
                        ' (more than one element), both are handed to Grava_Vetor_Dados_Tela for
                        ' this record key. For example, load record 5 (no log), edit and save; the
                        ' reload after the save then logs the before and after snapshots. The
                        ' current snapshot then becomes the earlier one for the next load.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                        If Vetor_Dados_Anterior.Length > 1 Then Call Grava_Vetor_Dados_Tela(Me, "TBL_CORRECAO_APONTAMENTOS_ESTOQUE", Me.lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)

                        Vetor_Dados_Anterior = Vetor_Dados_Atual

                End Select

            End If
            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Validates the screen, writes it into TbCorrecao and reloads the saved record through
    ''' Localizar. The btn_Salvar guard makes shortcut presses harmless outside new and edit modes.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As Byte)

        Try

            If btn_Salvar.Enabled = False Then Exit Sub

            ' Queues a Tab so focus leaves the current box; DoEvents below lets that keystroke
            ' run, so the box's Validating handler runs before the checks.
            SendKeys.Send("{TAB}")

            frm_Principal.st_Status.Text = "Aguarde... Validando Campos Obrigatórios."
            Application.DoEvents()

            ' Clears old icons, so only problems found by this pass can block the save.
            frm_Principal.ErrorProvider.Clear()

            If IsNumeric(txt_Empresa.Text) = False Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Empresa é Obrigatória.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            If IsNumeric(txt_Filial.Text) = False Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Filial é Obrigatória.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)

            If IsDate(txt_DtLancamento.Text) = False Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtLancamento, "Data de Lançamento é Obrigatória.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            If IsNumeric(txt_Produto.Text) = False Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Produto é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            If IsDate(txt_DtInicial.Text) = False Then Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "Data Inicial é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            If cmb_Origem.Text = "" Then Call Provider_Erro(frm_Principal.ErrorProvider, cmb_Origem, "Origem é Obrigatória.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            ' Only one direction of correction is allowed per record: both quantities above zero
            ' is an error, while both at zero passes this check.
            If CDbl(txt_NrQuantidade_Positiva.Text) > 0 And CDbl(txt_NrQuantidade_Negativa.Text) > 0 Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade_Negativa, "Informe apenas um: Quantidade Negativa ou Positiva.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade_Positiva, "Informe apenas um: Quantidade Negativa ou Positiva.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

            ' All failed checks are shown at once, and focus goes to a field with an error;
            ' nothing is written.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Iniciando Gravação."
            Application.DoEvents()
            Call Loading_Inicia(False)

            With TbCorrecao

                Dim X As String = "'"
                ' When Localizar has left the recordset closed, the WHERE CD_CORRECAO = 0 query
                ' opens an empty, editable result set that exists only so AddNew has something to
                ' add to.
                If .State = 0 Then
                    X = "SELECT * FROM DBO.TBL_CORRECAO_APONTAMENTOS_ESTOQUE WHERE (CD_CORRECAO = 0)"
                    .Open(X, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                    X = String.Empty
                End If

                'ADICIONA UM NOVO REGISTRO
                If IsNumeric(lbl_Cod.Text) = False Then
                    .AddNew()
                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    .Fields("DT_CADASTRO").Value = Busca_DataHora_Servidor(4)
                End If

                'GRAVA DADOS
                .Fields("CD_USUARIOAT").Value = Codigo_Usuario

                .Fields("DT_ESTOQUE").Value = txt_DtInicial.Text
                .Fields("DT_LANCAMENTO").Value = txt_DtLancamento.Text

                .Fields("CD_EMPRESA").Value = txt_Empresa.Text
                .Fields("CD_FILIAL").Value = txt_Filial.Text

                ' Owner and product are stored as NULL when the box is not numeric; the product
                ' was already required above, so only the owner can really end up NULL.
                If IsNumeric(txt_Cliente.Text) Then .Fields("CD_PROPRIETARIO").Value = txt_Cliente.Text Else .Fields("CD_PROPRIETARIO").Value = DBNull.Value

                If IsNumeric(txt_Produto.Text) Then .Fields("CD_MATERIAL").Value = txt_Produto.Text Else .Fields("CD_MATERIAL").Value = DBNull.Value

                If IsNumeric(txt_NrQuantidade_Positiva.Text) = True Then .Fields("NR_QUANTIDADE_CORRECAO_POSITIVA").Value = CDbl(txt_NrQuantidade_Positiva.Text) Else .Fields("NR_QUANTIDADE_CORRECAO_POSITIVA").Value = 0
                If IsNumeric(txt_NrQuantidade_Negativa.Text) = True Then .Fields("NR_QUANTIDADE_CORRECAO_NEGATIVA").Value = CDbl(txt_NrQuantidade_Negativa.Text) Else .Fields("NR_QUANTIDADE_CORRECAO_NEGATIVA").Value = 0

                .Fields("DT_ATUALIZACAO").Value = Busca_DataHora_Servidor(4)

                ' Only the first character of the origin text is stored. Localizar turns that
                ' value back into a SelectedIndex, so the combo items must stay in an order where
                ' each item's index equals its leading character: an item "1 - ..." must sit at
                ' index 1.
                .Fields("NR_TIPO_ESTOQUE").Value = cmb_Origem.Text.Substring(0, 1)

                .Update()

            End With

            frm_Principal.st_Status.Text = "Gravação Concluída com Sucesso."

            'CARREGA CÓDIGO DO NOVO REGISTRO
            If Not IsNumeric(lbl_Cod.Text) Then
                lbl_Cod.Text = Busca_Identity("TBL_CORRECAO_APONTAMENTOS_ESTOQUE")
                Codigo_Pesquisado = lbl_Cod.Text
                Call Localizar()
            Else
                Codigo_Pesquisado = lbl_Cod.Text
                Call Localizar()
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            ' Drops a pending AddNew or a partial edit on the current row, so a failed save does
            ' not leave half-written fields for the next Update. BOF/EOF are checked because there
            ' is no current row to cancel on an empty set.
            If TbCorrecao.State = 1 AndAlso Not TbCorrecao.BOF AndAlso Not TbCorrecao.EOF Then TbCorrecao.CancelUpdate()
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Comando 0 is the user command: it requires btn_Novo enabled and offers to save an open edit
    ''' first. Comando 2 comes from Excluir and closes TbCorrecao so the next save starts from a
    ''' fresh empty set instead of a deleted row.
    ''' </summary>
    Private Sub Novo(ByVal Comando As Byte)

        Try

            frm_Principal.st_Status.Text = "Aguarde... Adicionando Novo Registro."
            Application.DoEvents()

            If Comando = 0 Then

                ' When btn_Novo is disabled, as it is in new mode, the whole reset is skipped,
                ' including the field clearing below.
                If btn_Novo.Enabled = False Then Exit Sub

                If btn_Editar.Enabled = False Then

                    If MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.Yes Then

                        ' A save that fails validation shows its message and returns, and the form
                        ' is still reset below, so the rejected entry is lost.
                        Call Gravar(0)

                    End If
                End If

            End If

            If Comando = 2 Then
                If TbCorrecao.State = 1 Then TbCorrecao.Close()
            End If

            Call Type_Cast(Me)
            Call Formata_Campos()

            ' Mode 1 reloads the company, branch and server dates after the fields have been
            ' cleared.
            Call Controla_Botoes(1)
            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the record whose key is in the shared Codigo_Pesquisado into the screen and switches
    ''' to view mode. The key is cleared right after the query, so each request loads only once.
    ''' </summary>
    Private Sub Localizar()

        Try

            ' Codigo_Pesquisado = Nothing is a zero comparison for a numeric value, so a key of 0
            ' is treated as "nothing to load".
            If Codigo_Pesquisado = Nothing Then Exit Sub

            Call Type_Cast(Me)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Registro."
            Application.DoEvents()
            Call Loading_Inicia(False)

            Dim X As String = ""
            With TbCorrecao
                ' The recordset is closed and reopened on the view, with a pessimistic lock and a
                ' dynamic cursor, so a later Gravar updates this same row.
                If .State = 1 Then .Close()

                'LOCALIZAR DADOS
                Call Loading_Principal(True)
                X = "SELECT * FROM DBO.SEL_CORRECAO_APONTAMENTOS_ESTOQUE " & "WHERE (CD_CORRECAO = " & Codigo_Pesquisado & ")"

                .Open(X, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                Codigo_Pesquisado = Nothing
                X = String.Empty

                ' When the key is not found, the method returns before any field is filled and
                ' before Controla_Botoes(4), so the buttons keep their previous mode.
                If .RecordCount <= 0 Then
                    Call Loading_Fim(False)
                    Exit Sub
                End If

                If Not IsDBNull(.Fields("CD_EMPRESA").Value) Then txt_Empresa.Text = .Fields("CD_EMPRESA").Value Else txt_Empresa.Text = ""
                If Not IsDBNull(.Fields("DS_EMPRESA").Value) Then lab_Empresa.Text = .Fields("DS_EMPRESA").Value Else lab_Empresa.Text = ""

                If Not IsDBNull(.Fields("CD_FILIAL").Value) Then txt_Filial.Text = .Fields("CD_FILIAL").Value Else txt_Filial.Text = ""
                If Not IsDBNull(.Fields("DS_FILIAL").Value) Then lab_Filial.Text = .Fields("DS_FILIAL").Value Else lab_Filial.Text = ""

                If Not IsDBNull(.Fields("CD_CORRECAO").Value) Then lbl_Cod.Text = .Fields("CD_CORRECAO").Value Else lbl_Cod.Text = ""
                If Not IsDBNull(.Fields("CD_CORRECAO").Value) Then txt_Codigo.Text = .Fields("CD_CORRECAO").Value Else txt_Codigo.Text = ""

                If Not IsDBNull(.Fields("CD_MATERIAL").Value) Then txt_Produto.Text = .Fields("CD_MATERIAL").Value Else txt_Produto.Text = ""
                If Not IsDBNull(.Fields("CD_PROPRIETARIO").Value) Then txt_Cliente.Text = .Fields("CD_PROPRIETARIO").Value Else txt_Cliente.Text = ""

                If IsDate(.Fields("DT_ESTOQUE").Value) Then txt_DtInicial.Text = .Fields("DT_ESTOQUE").Value Else txt_DtInicial.Text = ""
                If IsDate(.Fields("DT_LANCAMENTO").Value) Then txt_DtLancamento.Text = .Fields("DT_LANCAMENTO").Value Else txt_DtLancamento.Text = ""

                If IsDate(.Fields("DT_ATUALIZACAO").Value) Then lbl_DtAtualizacao.Text = .Fields("DT_ATUALIZACAO").Value Else lbl_DtAtualizacao.Text = ""
                If IsDate(.Fields("DT_CADASTRO").Value) Then lbl_DtCadastro.Text = .Fields("DT_CADASTRO").Value Else lbl_DtCadastro.Text = ""

                If Not IsDBNull(.Fields("NR_QUANTIDADE_CORRECAO_POSITIVA").Value) Then txt_NrQuantidade_Positiva.Text = .Fields("NR_QUANTIDADE_CORRECAO_POSITIVA").Value Else txt_NrQuantidade_Positiva.Text = ""
                If Not IsDBNull(.Fields("NR_QUANTIDADE_CORRECAO_NEGATIVA").Value) Then txt_NrQuantidade_Negativa.Text = .Fields("NR_QUANTIDADE_CORRECAO_NEGATIVA").Value Else txt_NrQuantidade_Negativa.Text = ""

                ' The stored origin character is used directly as the combo index; a value with no
                ' matching item makes the assignment raise an error, which Trata_Erros reports.
                cmb_Origem.SelectedIndex = Convert.ToInt32(CDbl(.Fields("NR_TIPO_ESTOQUE").Value))

                'CARREGA RELACIONAMENTOS E DATA DE ATUALIZAÇÃO
                frm_Principal.st_Status.Text = "Aguarde... Atualizando Relacionamentos."
                Application.DoEvents()

                If Not IsDBNull(.Fields("DS_LOGIN").Value) Then lbl_Usuario.Text = .Fields("DS_LOGIN").Value
                If Not IsDBNull(.Fields("DS_LOGINAT").Value) Then lbl_UsuarioAt.Text = .Fields("DS_LOGINAT").Value

                If Not IsDBNull(.Fields("DS_MATERIAL").Value) Then lbl_Produto.Text = .Fields("DS_MATERIAL").Value
                If Not IsDBNull(.Fields("DS_PROPRIETARIO").Value) Then lbl_Cliente.Text = .Fields("DS_PROPRIETARIO").Value

                Call Loading_Principal(False)
            End With

            'ROTINA PARA ORGANIZAR O NOME DOS FORMULÁRIOS
            If frm_Chamou <> "CHAMOU_CADASTRO" And frm_Nome <> "CHAMOU_CADASTRO" AndAlso Me.ActiveControl IsNot Nothing Then
                txt_DescCampo = Me.ActiveControl.Text
            End If

            Call Controla_Botoes(4)
            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try


    End Sub

    ''' <summary>
    ''' On a saved record it deletes the row after a confirmation; on an unsaved one it only
    ''' confirms discarding the entry. Both paths end in Novo(2). The confirmations default to the
    ''' second button, No.
    ''' </summary>
    Private Sub Excluir()

        Try

            If btn_Excluir.Enabled = False Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            Application.DoEvents()

            If IsNumeric(lbl_Cod.Text) Then
                If MsgBox("Confirma Exclusão da Correção de Apontamentos Estoque : " & lbl_Cod.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If

                Call Loading_Inicia(False)

                Call Deleta_RegTabela("DBO.TBL_CORRECAO_APONTAMENTOS_ESTOQUE", "CD_CORRECAO", lbl_Cod.Text)

            Else
                If MsgBox("Cancelar Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If

            'DEFINI OS OBJETOS EM SEU ESTADO INICIAL
            Call Novo(2)

            If txt_DtInicial.Enabled = True Then txt_DtInicial.Focus()

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub txt_DtInicial_GotFocus(sender As Object, e As EventArgs) Handles txt_DtInicial.GotFocus
        Call ComFocus(Me, txt_DtInicial, "Data Inicial.", 0)
    End Sub

    Private Sub txt_DtInicial_LostFocus(sender As Object, e As EventArgs) Handles txt_DtInicial.LostFocus
        Call SemFocus(Me, txt_DtInicial, 1)
    End Sub

    Private Sub txt_DtInicial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtInicial.KeyPress
        ' Every key press is passed through Numeros, and the character it returns replaces the
        ' typed one.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtInicial_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtInicial.Validating

        Try

            ' An empty stock date is flagged but not cancelled, so focus can still leave the box
            ' and Gravar reports it again.
            If txt_DtInicial.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtInicial, "A Data Estoque Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            If Trim(txt_DtInicial.Text) <> "" Then
                ' Format_Data gets both the box and its text; when it returns False, focus stays
                ' in the box until a valid date is typed.
                If Format_Data(txt_DtInicial, txt_DtInicial.Text) = False Then 'ERRO
                    e.Cancel = True
                End If
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub txt_DtLancamento_GotFocus(sender As Object, e As EventArgs) Handles txt_DtLancamento.GotFocus
        Call ComFocus(Me, txt_DtLancamento, "Data Inicial.", 0)
    End Sub

    Private Sub txt_DtLancamento_LostFocus(sender As Object, e As EventArgs) Handles txt_DtLancamento.LostFocus
        Call SemFocus(Me, txt_DtLancamento, 1)
    End Sub

    Private Sub txt_DtLancamento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtLancamento.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_DtLancamento_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_DtLancamento.Validating

        Try

            ' Same rule as the stock date: empty is flagged without holding focus, and a bad
            ' format holds focus.
            If txt_DtLancamento.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_DtLancamento, "A Data Lançamento Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            If Trim(txt_DtLancamento.Text) <> "" Then

                If Format_Data(txt_DtLancamento, txt_DtLancamento.Text) = False Then 'ERRO
                    e.Cancel = True
                    Exit Sub
                End If

            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub txt_NrQuantidade_GotFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade_Positiva.GotFocus
        Call ComFocus(Me, txt_NrQuantidade_Positiva, "Informe a Quantidade Positiva.", 0)
    End Sub

    Private Sub txt_NrQuantidade_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_NrQuantidade_Positiva.KeyDown
        ' F5 in the positive quantity box opens the stock-lots query form, with frm_Chamou naming
        ' this form as the caller.
        If e.KeyCode = Keys.F5 Then
            frm_Chamou = Me.Name
            Call Centra_Pesquisa_Sem_Maximizar(frm_Consulta_Estoque_Lotes)
        End If
    End Sub

    Private Sub txt_NrQuantidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrQuantidade_Positiva.KeyPress
        ' The decimal key filter is used unless the chosen product is whole-unit; Me.ActiveControl
        ' is the focused quantity box, and its text is passed on.
        If X_Unidade_Inteira = False Then
            e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
        Else
            e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
        End If
    End Sub

    Private Sub txt_NrQuantidade_LostFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade_Positiva.LostFocus
        Call SemFocus(Me, txt_NrQuantidade_Positiva, 1)
    End Sub

    Private Sub txt_NrQuantidade_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_NrQuantidade_Positiva.Validating
        Try

            ' When the text still equals txt_DescCampo, formatting and error clearing are skipped.
            If txt_NrQuantidade_Positiva.Text = txt_DescCampo Then Exit Sub

            ' Formats both quantity boxes, not only this one.
            Call Formata_Campos()

            ' A positive value above zero clears the "only one quantity" icon Gravar put on this
            ' box; the matching icon on the negative box stays until the next save check.
            If CDbl(txt_NrQuantidade_Positiva.Text) > 0 Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_NrQuantidade_Positiva, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_NrQuantidade_Negativa_GotFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade_Negativa.GotFocus
        Call ComFocus(Me, txt_NrQuantidade_Negativa, "Informe a Quantidade Negativa.", 0)
    End Sub

    Private Sub txt_NrQuantidade_Negativa_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrQuantidade_Negativa.KeyPress
        If X_Unidade_Inteira = False Then
            e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
        Else
            e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
        End If
    End Sub

    Private Sub txt_NrQuantidade_Negativa_LostFocus(sender As Object, e As EventArgs) Handles txt_NrQuantidade_Negativa.LostFocus
        Call SemFocus(Me, txt_NrQuantidade_Negativa, 1)
    End Sub

    Private Sub txt_NrQuantidade_Negativa_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_NrQuantidade_Negativa.Validating
        Try

            If txt_NrQuantidade_Negativa.Text = txt_DescCampo Then Exit Sub

            Call Formata_Campos()

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the materials search; afterwards the whole-unit flag is read again for whatever code
    ''' is now in the product box.
    ''' </summary>
    Private Sub btn_Produto_Click(sender As Object, e As EventArgs) Handles btn_Produto.Click

        Try
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)

            X_Unidade_Inteira = Get_Unidade_Inteira(txt_Produto.Text)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub txt_Produto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Produto.GotFocus
        Call ComFocus(Me, txt_Produto, "Código do Produto.", 0)
    End Sub

    Private Sub txt_Produto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Produto.LostFocus
        Call SemFocus(Me, txt_Produto, 1)
    End Sub

    Private Sub txt_Produto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Produto.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Produto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Produto.Validating
        Try

            ' An empty product only clears the icon here; the requirement is enforced by Gravar.
            If Me.txt_Produto.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            If txt_Produto.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Produto.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Material."
                Application.DoEvents()

                Dim TbMateriais As New ADODB.Recordset
                Dim X As String

                With TbMateriais
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' Matches the typed value as material code, barcode or identification code,
                    ' limited to materials that have no branch list or whose semicolon-separated
                    ' CD_FILIAL_MATERIAL contains the logged branch. For branch 3 the patterns
                    ' match "3", "1;3", "3;5" and "1;3;5", but not "13;5".
                    X = "SELECT CD_MATERIAL, DS_MATERIAL, DS_ABREVIATURA FROM DBO.SEL_MATERIAIS WHERE (CD_MATERIAL = " & txt_Produto.Text & " OR CD_CODBARRA = '" & txt_Produto.Text & "' OR CD_IDENTIFICACAO = '" & txt_Produto.Text & "') AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '" & Codigo_Filial &
                        "' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '" & Codigo_Filial & ";%' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & ";%')"

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbMateriais, X)
                    X = String.Empty

                    ' Only when the configuration flag is on and the direct search found nothing,
                    ' the query is rerun with the extra condition built by
                    ' Get_Materiais_Codigo_Identificacao for the typed value.
                    If X_Pesquisa_Cod_Identificacao_Vinculado = True Then
                        If .RecordCount = 0 Then
                            If .State = 1 Then .Close()

                            X = "SELECT CD_MATERIAL, DS_MATERIAL, DS_ABREVIATURA FROM DBO.SEL_MATERIAIS WHERE (CD_MATERIAL = " & txt_Produto.Text & " OR CD_CODBARRA = '" & txt_Produto.Text & "' OR CD_IDENTIFICACAO = '" & txt_Produto.Text & "'" & Get_Materiais_Codigo_Identificacao(txt_Produto.Text, False, False) & ") AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '" & Codigo_Filial &
                                "' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & "' OR CD_FILIAL_MATERIAL LIKE '" & Codigo_Filial & ";%' OR CD_FILIAL_MATERIAL LIKE '%;" & Codigo_Filial & ";%')"
                            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbMateriais, X)
                            X = String.Empty

                        End If

                    End If

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Nenhum Produto com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' The box is overwritten with CD_MATERIAL, so a scanned barcode or
                        ' identification code is replaced by the material code that Gravar stores.
                        lbl_Produto.Text = .Fields("DS_MATERIAL").Value
                        txt_Produto.Text = .Fields("CD_MATERIAL").Value

                        X_Unidade_Inteira = Get_Unidade_Inteira(txt_Produto.Text)
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With
                TbMateriais = Nothing

            Else
                ' Non-numeric text only clears the description and the icon; Gravar's IsNumeric
                ' check then reports the product as missing.
                lbl_Produto.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Cliente_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Cliente.GotFocus
        Call ComFocus(Me, txt_Cliente, "Código do Proprietário.", 1)
    End Sub

    Private Sub txt_Cliente_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Cliente.LostFocus
        Call SemFocus(Me, txt_Cliente, 1)
    End Sub

    Private Sub txt_Cliente_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Cliente.KeyPress
        ' The owner box goes through Letras with True instead of a digits-only filter; non-numeric
        ' text is then handled by the search branch below.
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub

    Private Sub txt_Cliente_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Cliente.KeyDown

        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_Cliente_Click(sender, e)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub txt_Cliente_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Cliente.Validating

        Try

            If txt_Cliente.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                Me.lbl_Cliente.Text = ""

                Exit Sub
            End If

            If Me.txt_Cliente.Text = txt_DescCampo Then Exit Sub

            ' A numeric owner is looked up in SEL_CLIENTES; an unknown code holds focus with an
            ' error icon.
            If IsNumeric(txt_Cliente.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Proprietário."
                Application.DoEvents()

                Dim TbCliente As New ADODB.Recordset
                Dim X As String
                With TbCliente
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    X = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.SEL_CLIENTES WHERE CD_ENTIDADE = " & Me.txt_Cliente.Text
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbCliente, X)
                    X = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "Nenhum Registro com este Código", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Cliente.Text = .Fields("DS_ENTIDADE").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With
                TbCliente = Nothing

            Else

                ' Non-numeric text opens the entity search. If the box is still not numeric
                ' afterwards, the owner is cleared, which is allowed because the owner is
                ' optional.
                If txt_Cliente.Text <> "" Then

                    frm_Nome = Me.Name
                    Call Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)

                    If IsNumeric(txt_Cliente.Text) = False Then
                        txt_Cliente.Text = ""
                        lbl_Cliente.Text = ""
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If
                Else
                    lbl_Cliente.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Cliente, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If

            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub btn_Cliente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cliente.Click

        Try
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub txt_Empresa_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Empresa.GotFocus
        Call ComFocus(Me, txt_Empresa, "Código da Empresa.", 1)
    End Sub

    Private Sub txt_Empresa_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Empresa.LostFocus
        Call SemFocus(Me, txt_Empresa, 1)
    End Sub

    Private Sub txt_Empresa_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Empresa.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Empresa_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Empresa.KeyDown

        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_Empresa_Click(sender, e)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub txt_Empresa_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Empresa.Validating

        Try

            If txt_Empresa.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                Me.lab_Empresa.Text = ""
                Exit Sub
            End If

            If Me.txt_Empresa.Text = txt_DescCampo Then Exit Sub

            ' Same pattern as the owner box: a numeric code is checked against SEL_EMPRESAS, other
            ' text opens the company search, and leftover non-numeric text is cleared.
            If IsNumeric(txt_Empresa.Text) = True Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Empresa."
                Application.DoEvents()

                Dim TbEmpresa As New ADODB.Recordset
                Dim X As String
                With TbEmpresa
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    If .State = 1 Then .Close()

                    X = "SELECT CD_EMPRESA, DS_EMPRESA FROM DBO.SEL_EMPRESAS WHERE CD_EMPRESA = " & Me.txt_Empresa.Text

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbEmpresa, X)
                    X = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Nenhum Registro com este Código", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lab_Empresa.Text = .Fields("DS_EMPRESA").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With
                TbEmpresa = Nothing

            Else

                If txt_Empresa.Text <> "" Then

                    frm_Nome = Me.Name
                    Call Centra_Pesquisa(frm_PesqEmpresa, "frm_Empresa", False, False)

                    If IsNumeric(txt_Empresa.Text) = False Then
                        txt_Empresa.Text = ""
                        lab_Empresa.Text = ""
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If
                Else
                    lab_Empresa.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If

            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub btn_Empresa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Empresa.Click

        Try
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqEmpresa, "frm_Empresa", False, False)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub txt_Filial_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Filial.GotFocus
        Call ComFocus(Me, txt_Filial, "Código da Filial.", 1)
    End Sub

    Private Sub txt_Filial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Filial.LostFocus
        Call SemFocus(Me, txt_Filial, 1)
    End Sub

    Private Sub txt_Filial_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Filial.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Filial_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Filial.KeyDown

        Try
            If e.KeyCode = Cd_Campo_Pesq Then btn_Filial_Click(sender, e)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub txt_Filial_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Filial.Validating

        Try

            If txt_Filial.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                Me.lab_Filial.Text = ""
                Exit Sub
            End If

            If Me.txt_Filial.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Filial.Text) = True Then

                ' The branch is looked up under the company on screen, so a missing company flags
                ' the branch without holding focus.
                If IsNumeric(txt_Empresa.Text) = False Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Informe a Empresa.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    Exit Sub
                End If

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                Application.DoEvents()

                Dim TbFilial As New ADODB.Recordset
                Dim X As String
                With TbFilial
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    If .State = 1 Then .Close()

                    ' The filter pairs CD_EMPRESA with CD_FILIAL, so a branch number that exists
                    ' only under another company is reported as not found.
                    X = "SELECT CD_FILIAL, DS_FILIAL FROM DBO.SEL_EMPRESAS_FILIAIS WHERE CD_EMPRESA = " & Me.txt_Empresa.Text & " AND CD_FILIAL = " & Me.txt_Filial.Text

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbFilial, X)
                    X = String.Empty

                    If .RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Nenhum Registro com este Código", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lab_Filial.Text = .Fields("DS_FILIAL").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                End With
                TbFilial = Nothing

            Else

                If txt_Filial.Text <> "" Then

                    frm_Nome = Me.Name
                    Call Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)

                    If IsNumeric(txt_Filial.Text) = False Then
                        txt_Filial.Text = ""
                        lab_Filial.Text = ""
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If
                Else
                    lab_Filial.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If

            End If

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub btn_Filial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Filial.Click

        Try
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)
        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub txt_Codigo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.GotFocus
        Call ComFocus(Me, txt_Codigo, "Código do Lançamento.", 0)
    End Sub

    Private Sub txt_Codigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Codigo.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Codigo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Codigo.LostFocus
        Call SemFocus(Me, txt_Codigo, 1)
    End Sub

    ''' <summary>
    ''' Typing a correction key jumps to that record. An unknown key shows a message, clears the box
    ''' and starts a new record through Novo(0); that reset is skipped when btn_Novo is disabled.
    ''' </summary>
    Private Sub txt_Codigo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Codigo.Validating

        Try

            If Me.txt_Codigo.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Codigo.Text) = True Then

                Dim TbPesquisaCodigo As New ADODB.Recordset
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."
                Application.DoEvents()

                Dim X As String
                With TbPesquisaCodigo
                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' Existence is checked on the base table first, so Localizar only runs for
                    ' keys that exist.
                    X = "SELECT CD_CORRECAO FROM DBO.TBL_CORRECAO_APONTAMENTOS_ESTOQUE WHERE (CD_CORRECAO = " & txt_Codigo.Text & ")"

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, TbPesquisaCodigo, X)
                    X = String.Empty

                    If .RecordCount > 0 Then
                        Codigo_Pesquisado = .Fields("CD_CORRECAO").Value
                        Call Localizar()
                    Else
                        MsgBox("Nenhum Registro Localizado!" & vbNewLine & "O Código Digitado é Utilizado Apenas para Pesquisa.", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                        If txt_Codigo.Enabled = True Then txt_Codigo.Focus()
                        txt_Codigo.Text = ""

                        Call Novo(0)
                    End If
                    .Close()
                End With
                TbPesquisaCodigo = Nothing
            End If

            frm_Principal.st_Status.Text = "Pronto."

        Catch Ex As Exception
            Call Trata_Erros(Ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try

    End Sub

    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click

        ' The change-history search opens only for a numeric key that still has a row in the
        ' table.
        If IsNumeric(txt_Codigo.Text) = True Then
            If Busca_Count("TBL_CORRECAO_APONTAMENTOS_ESTOQUE", "CD_CORRECAO = " & txt_Codigo.Text) > 0 Then
                frm_Nome = Me.Name
                Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
            End If
        End If

    End Sub

End Class
