' Maintains the lot form: it loads the company type, assigns toolbar icons, enables buttons and
' fields for each mode, proposes the next yearly lot number, prints reports and handles edit,
' cancel and delete. Several members share form state. TbPermissoes must already be open on a row
' whenever its X_INCLUIR, X_ALTERAR and X_EXCLUIR flags are read. Cod_Tipo_Empresa comes from
' Carrega_Configuracoes_Empresa and is read by IsIndustriaQuimicaAndOutros. lbl_Cod.Text holds the
' stored lot key, and a numeric value there is taken as "record already saved". Vetor_Dados_Atual
' and Vetor_Dados_Anterior hold screen snapshots used to log changes.
Imports ADODB

Partial Public Class frm_Lotes
    Inherits System.Windows.Forms.Form

#Region "Dados Formulário"

#Region "Configurações"

    ''' <summary>
    ''' Opens TbPermissoes with the permission row for this form's name and the current user code,
    ''' then marks the caption as read-only when the user may neither include, delete nor alter.
    ''' Controla_Botoes reads the same fields, so the recordset must be open and on a row before
    ''' that method runs.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte
        Try
            '-> BUSCA A MENOR PERMISSÃO DE USUÁRIO
            frm_Principal.st_Status.Text = "Aguarde... Verificando Permissões de Acesso."
            ' DoEvents lets the status bar repaint before the query blocks the UI thread.
            System.Windows.Forms.Application.DoEvents()

            With TbPermissoes
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Dim Cmd As String = "SELECT * FROM DBO.SEL_PESQUISA_PERMISSOES_USUARIOS " &
                                "WHERE (DS_NOMEFORM = '" & Me.Name & "') AND (CD_CODUSUARIO = " & CStr(Codigo_Usuario) & ")"

            ' The SQL is built by concatenating the form name and user code into the filter.
            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, Cmd)
            Cmd = String.Empty

            '-> SOMENTE LEITURA
            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And
               TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Me.Text = Me.Text & " - SOMENTE LEITURA"
            End If

        Catch ex As Exception
            ' Errors are passed to Trata_Erros with the method name and are not rethrown, so the
            ' caller continues with whatever state was reached.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function


    Private Sub Carrega_Imagens()
        Try
            ' Every icon is taken by a fixed position in the main form's shared image list, so
            ' reordering that list changes these buttons' icons.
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
            Me.btn_Detalhamento.Image = frm_Principal.img_Menus.Images(10)
            Me.btn_Copiar.Image = frm_Principal.img_Menus.Images(31)

            Me.btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
            Me.btn_Consulta_Estoque_Lotes.Image = frm_Principal.img_Menus.Images(102)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Function IsIndustriaQuimicaAndOutros() As Boolean
        ' Yields True only for company types 3 and 4; for example 4 gives True and 2 gives False.
        ' The type is loaded by Carrega_Configuracoes_Empresa.
        Return Cod_Tipo_Empresa = 3 Or Cod_Tipo_Empresa = 4
    End Function

    ''' <summary>
    ''' Turns off the button, text box and both labels of the product field together, so they never
    ''' show mixed states.
    ''' </summary>
    Private Sub SetDisableProduto()
        btn_Produto.Enabled = False
        txt_Produto.Enabled = False
        lbl_Produto.Enabled = False
        lab_Produto.Enabled = False
    End Sub

    ''' <summary>
    ''' Mirror of SetDisableProduto, turning all four product controls back on.
    ''' </summary>
    Private Sub SetEnableProduto()
        btn_Produto.Enabled = True
        txt_Produto.Enabled = True
        lbl_Produto.Enabled = True
        lab_Produto.Enabled = True
    End Sub

    ''' <summary>
    ''' Applies the toolbar and field state for a mode: 1 is a new record, 3 is editing and 4 is
    ''' viewing after a load or save. When all three permissions are false, the read-only branch
    ''' runs instead, whatever Comando is. A value other than 1, 3 or 4 only updates the status
    ''' text.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)
        Try
            frm_Principal.st_Status.Text = "Aguarde... Configurando Menu."
            System.Windows.Forms.Application.DoEvents()

            If TbPermissoes.Fields("X_INCLUIR").Value = False And TbPermissoes.Fields("X_EXCLUIR").Value = False And
               TbPermissoes.Fields("X_ALTERAR").Value = False Then
                Call Habilita_Campo(2, Me)
                btn_Novo.Enabled = False
                btn_Salvar.Enabled = False
                btn_Editar.Enabled = False
                btn_Excluir.Enabled = False
            Else
                Select Case Comando
                    Case 1
                        ' In new-record mode, the include permission alone decides whether the
                        ' fields are editable and whether saving and discarding are offered.
                        If TbPermissoes.Fields("X_INCLUIR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Excluir.Enabled = True
                        Else
                            Call Habilita_Campo(2, Me)
                            btn_Salvar.Enabled = False
                            btn_Excluir.Enabled = False
                        End If

                        Call Configura_Campos(Me)

                        ' Each array is reset to one element. Case 4 treats a length of 1 as "no
                        ' previous snapshot", so no change history is written for a record that is
                        ' just being created.
                        ReDim Vetor_Dados_Atual(0)
                        ReDim Vetor_Dados_Anterior(0)

                        btn_Novo.Enabled = False
                        btn_Editar.Enabled = False
                        btn_Cancelar.Enabled = True

                        ' Product fields start disabled and are re-enabled only for company types
                        ' 3 or 4.
                        SetDisableProduto()
                        If IsIndustriaQuimicaAndOutros() Then
                            SetEnableProduto()
                        End If

                        Call Formata_Campos()
                        ' Fills txt_Codigo with the proposed next yearly lot number.
                        Call Get_Lote_Anual()
                        frm_Principal.ErrorProvider.Clear()

                    Case 3
                        ' Without alter permission, Case 3 changes nothing, so the buttons keep
                        ' their previous state.
                        If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                            Call Habilita_Campo(1, Me)
                            btn_Salvar.Enabled = True
                            btn_Editar.Enabled = False
                            Call Configura_Campos(Me)

                            If TbPermissoes.Fields("X_EXCLUIR").Value = True Then
                                btn_Excluir.Enabled = True
                            Else
                                btn_Excluir.Enabled = False
                            End If

                            btn_Cancelar.Enabled = True

                            SetDisableProduto()
                            If IsIndustriaQuimicaAndOutros() Then
                                SetEnableProduto()
                            End If
                        End If

                    Case 4
                        ' View mode locks the fields and offers New and Edit only where the user
                        ' holds the matching permission.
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
                        Call Formata_Campos()
                        btn_Cancelar.Enabled = False
                        frm_Principal.ErrorProvider.Clear()

                        ' Takes the current screen values as a snapshot. If an earlier snapshot
                        ' exists, the differences are recorded against TBL_LOTES under the key in
                        ' lbl_Cod. The current snapshot then becomes the baseline for the next
                        ' edit.
                        Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                        ' For example, after loading a lot, entering Case 4 again after an edit
                        ' finds Anterior with more than one element and logs the change. Right
                        ' after Case 1 the length is 1, and logging is skipped.
                        If Vetor_Dados_Anterior.Length > 1 Then
                            Call Grava_Vetor_Dados_Tela(Me, "TBL_LOTES", lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                        End If
                        Vetor_Dados_Anterior = Vetor_Dados_Atual
                End Select
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reads NR_TIPO_EMPRESA for Codigo_Empresa into Cod_Tipo_Empresa. This must run before
    ''' Controla_Botoes modes 1 or 3 for the product fields to reflect the company type.
    ''' </summary>
    Private Sub Carrega_Configuracoes_Empresa()
        Try

            frm_Principal.st_Status.Text = "Aguarde... Carregando Configurações da Empresa."
            System.Windows.Forms.Application.DoEvents()

            Dim TbEmp As New ADODB.Recordset
            Dim Cmd As String

            With TbEmp
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Cmd = "SELECT NR_TIPO_EMPRESA " &
                  "FROM DBO.TBL_EMPRESAS " &
                  "WHERE CD_EMPRESA = " & CStr(Codigo_Empresa)

            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbEmp, Cmd)

            Cmd = String.Empty
            Me.Cod_Tipo_Empresa = TbEmp.Fields("NR_TIPO_EMPRESA").Value

            TbEmp.Close()
            TbEmp = Nothing

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Proposes the next yearly lot code as "number/year". It takes the highest NR_LOTE_ANUAL among
    ''' lots registered in the server's current year and adds 1; ISNULL turns "no lots this year"
    ''' into 0. For example, a maximum of 41 gives "42/&lt;year&gt;", and an empty year gives
    ''' "1/&lt;year&gt;".
    ''' </summary>
    Private Sub Get_Lote_Anual()
        Try
            frm_Principal.st_Status.Text = "Aguarde... Buscando Último Lote."
            System.Windows.Forms.Application.DoEvents()

            Dim Rst As New ADODB.Recordset

            With Rst
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' The year comes from the server's date and time, not from the local clock.
            Dim Cmd As String = "SELECT ISNULL(MAX(NR_LOTE_ANUAL),0) AS NR_LOTE_ANUAL FROM DBO.TBL_LOTES WHERE YEAR(DT_CADASTRO) = '" & CStr(
                                Year(Busca_DataHora_Servidor(1))) & "'"

            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Cmd)
            Cmd = String.Empty
            ' In VB "+" binds tighter than "&", so the increment is done before the text is
            ' joined.
            txt_Codigo.Text = Rst.Fields("NR_LOTE_ANUAL").Value + 1 & "/" & Year(Busca_DataHora_Servidor(1))

            Rst.Close()
            Rst = Nothing

            frm_Principal.st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Prints the analysis report for the current lot. An unsaved record is saved first, and the
    ''' method stops if it still has no numeric key. A saved record being edited (Edit button
    ''' disabled) by a user with alter permission is offered a save first. The report is then
    ''' filtered to this lot's CD_LOTE.
    ''' </summary>
    Private Sub Relatorio()

        Try

            ' A non-numeric lbl_Cod means the record has not been stored yet, so there is no key
            ' to filter the report by.
            If IsNumeric(lbl_Cod.Text) = False Then      'se não foi gravado o registro não processa relatório

                Call Gravar(0)

                If IsNumeric(lbl_Cod.Text) = False Then
                    Exit Sub
                End If

            Else
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    ' btn_Editar is disabled in modes 1 and 3, so this condition detects that the
                    ' form is in an editing state.
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?",
                        MsgBoxStyle.YesNo + MsgBoxStyle.Question, "" & My.Application.Info.Title & "") = MsgBoxResult.Yes Then
                            Call Gravar(0)
                        End If
                    End If
                End If

            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            System.Windows.Forms.Application.DoEvents()

            ' The caller's form name is placed in the shared Variaveis before the print
            ' configuration form is shown.
            Variaveis.frm_Chamou = Me.Name

            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' The selection formula restricts the report to the single lot whose key is in
            ' lbl_Cod.
            Variaveis.Ds_Formula_Relatorio = "{SEL_LOTES.CD_LOTE} = " & lbl_Cod.Text
            Call Centra_Relatorio("rel_Laudo_Analise.lay", "LOTES/LAUDO.", "Lotes/Laudo", Nothing, "", 0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Same save-then-print flow as Relatorio, using the pre-printed layout of the analysis report.
    ''' </summary>
    Private Sub Relatorio_PreImpresso()
        Try

            If IsNumeric(lbl_Cod.Text) = False Then      'se não foi gravado o registro não processa relatório

                Call Gravar(0)

                If IsNumeric(lbl_Cod.Text) = False Then
                    Exit Sub
                End If

            Else
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?",
                        MsgBoxStyle.YesNo + MsgBoxStyle.Question, "" & My.Application.Info.Title & "") = MsgBoxResult.Yes Then
                            Call Gravar(0)
                        End If
                    End If
                End If

            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            System.Windows.Forms.Application.DoEvents()

            Variaveis.frm_Chamou = Me.Name

            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            Variaveis.Ds_Formula_Relatorio = "{SEL_LOTES.CD_LOTE} = " & lbl_Cod.Text
            Call Centra_Relatorio("rel_Laudo_Analise_Pre_Impresso.lay", "LOTES/LAUDO.", "Lotes/Laudo", Nothing, "", 0)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same save-then-print flow as Relatorio, using the lot record-sheet layout and its own
    ''' titles.
    ''' </summary>
    Private Sub Relatorio_Ficha_Lote()

        Try

            If IsNumeric(lbl_Cod.Text) = False Then      'se não foi gravado o registro não processa relatório

                Call Gravar(0)

                If IsNumeric(lbl_Cod.Text) = False Then
                    Exit Sub
                End If

            Else
                If TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If btn_Editar.Enabled = False Then
                        If MsgBox("Salvar Registro?",
                        MsgBoxStyle.YesNo + MsgBoxStyle.Question, "" & My.Application.Info.Title & "") = MsgBoxResult.Yes Then
                            Call Gravar(0)
                        End If
                    End If
                End If

            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            System.Windows.Forms.Application.DoEvents()

            Variaveis.frm_Chamou = Me.Name

            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            Variaveis.Ds_Formula_Relatorio = "{SEL_LOTES.CD_LOTE} = " & lbl_Cod.Text
            Call Centra_Relatorio("rel_Ficha_Lote.lay", "FICHA LOTES.", "Ficha Lotes", Nothing, "", 0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' Switches to edit mode. The Edit button's enabled state already encodes both the permission
    ''' and the current mode, so it serves as the guard.
    ''' </summary>
    Private Sub Alterar()

        Try

            If btn_Editar.Enabled = False Then
                Exit Sub
            End If

            Controla_Botoes(3)

            ' Focus is moved only when the field is enabled, because focusing a disabled control
            ' has no effect.
            If txt_Lote.Enabled = True Then
                Me.txt_Lote.Focus()
            End If

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Abandons unsaved changes. A saved record is reloaded from the database through Localizar
    ''' using its key. An unsaved record is reset through Type_Cast and a fresh new-record mode.
    ''' </summary>
    Private Sub Cancelar()

        Try

            If IsNumeric(Me.lbl_Cod.Text) = True Then
                Variaveis.Codigo_Pesquisado = Me.lbl_Cod.Text
                Call Localizar()
            Else
                Call Type_Cast(Me)
                Call Controla_Botoes(1)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Deletes the current lot, or abandons an unsaved one, and then returns the form to a new
    ''' record via Novo(2). The confirmation dialogs default to No.
    ''' </summary>
    Private Sub Excluir()
        Try

            If btn_Excluir.Enabled = False Then
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Excluíndo Dados."
            System.Windows.Forms.Application.DoEvents()

            If IsNumeric(lbl_Cod.Text) = True Then
                If MsgBox("Confirma Exclusão do Lote : " & txt_Lote.Text & "?",
                          MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2,
                          "" & My.Application.Info.Title & "") = MsgBoxResult.No Then
                    Exit Sub
                End If

                ' Deletion is refused while any other table references the lot. That function also
                ' returns True on error, so a failed check blocks deletion too.
                If Get_Movimentacao_Lotes() Then
                    MsgBox("EXISTEM MOVIMENTAÇÕES PARA O LOTE ATUAL!" & vbCrLf & "IMPOSSÍVEL REALIZAR A EXCLUSÃO DO LOTE.", MsgBoxStyle.Exclamation, "" & My.Application.Info.Title & "")
                    Exit Sub
                Else
                    Call Loading_Inicia(False)
                    ' The stock-by-lot rows are removed before the lot row itself, which keeps the
                    ' dependent rows from pointing at a missing lot.
                    Call Deleta_Dados("TBL_MATERIAIS_ESTOQUE_LOTES", "(CD_LOTE = " & Me.lbl_Cod.Text & ")")
                    Call Deleta_Dados("TBL_LOTES", "(CD_LOTE = " & Me.lbl_Cod.Text & ")")
                End If
            Else        'se registro não foi gravado cancela cadastro
                If MsgBox("Cancelar Cadastro?",
                          MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2,
                          "" & My.Application.Info.Title & "") = MsgBoxResult.No Then
                    Exit Sub
                End If

            End If

            Call Novo(2)

            If txt_Lote.Enabled = True Then
                Me.txt_Lote.Focus()
            End If
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "Funções"

    ''' <summary>
    ''' Returns True when the lot key appears in any of eleven tables (movements, production,
    ''' analysis reports, invoices, quotes, orders, requisitions). All rows carry the same CD_LOTE,
    ''' so UNION collapses them to at most one row, and RecordCount is therefore 0 or 1.
    ''' </summary>
    Private Function Get_Movimentacao_Lotes() As Boolean
        Try

            frm_Principal.st_Status.Text = "Aguarde... Verificando se Existe Movimentação do Lote."
            System.Windows.Forms.Application.DoEvents()

            Dim Tb_Estoque As New Recordset

            With Tb_Estoque
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            Dim Cmd As String = String.Format("SELECT CD_LOTE FROM dbo.TBL_CEREAIS_MOVIMENTO_ENTRADA_SAIDA		  WHERE CD_LOTE = {0} UNION ", lbl_Cod.Text) & vbCrLf & _
                                               "SELECT CD_LOTE FROM dbo.TBL_FRACIONAMENTO_PRODUCAO_ENTRADA		  WHERE CD_LOTE = " & Me.lbl_Cod.Text & " UNION " & vbCrLf & _
                                               "SELECT CD_LOTE FROM dbo.TBL_FRACIONAMENTO_PRODUCAO_SAIDA		      WHERE CD_LOTE = " & Me.lbl_Cod.Text & " UNION " & vbCrLf & _
                                               "SELECT CD_LOTE FROM dbo.TBL_LAUDO_ANALISE_CARACTERISTICAS_QUIMICAS WHERE CD_LOTE = " & Me.lbl_Cod.Text & " UNION " & vbCrLf & _
                                               "SELECT CD_LOTE FROM dbo.TBL_LOTES_NOTAS_FISCAIS					  WHERE CD_LOTE = " & Me.lbl_Cod.Text & " UNION " & vbCrLf & _
                                               "SELECT CD_LOTE FROM dbo.TBL_NOTAS_EMITIDAS_ITENS				      WHERE CD_LOTE = " & Me.lbl_Cod.Text & " UNION " & vbCrLf & _
                                               "SELECT CD_LOTE FROM dbo.TBL_ORCAMENTOS_ITENS					      WHERE CD_LOTE = " & Me.lbl_Cod.Text & " UNION " & vbCrLf & _
                                               "SELECT CD_LOTE FROM dbo.TBL_ORDEM_PRODUCAO_CONSUMO				  WHERE CD_LOTE = " & Me.lbl_Cod.Text & " UNION " & vbCrLf & _
                                               "SELECT CD_LOTE FROM dbo.TBL_ORDEM_PRODUCAO_PRODUTO_PRODUZIDO	      WHERE CD_LOTE = " & Me.lbl_Cod.Text & " UNION " & vbCrLf & _
                                               "SELECT CD_LOTE FROM dbo.TBL_PEDIDOS_ITENS					      WHERE CD_LOTE = " & Me.lbl_Cod.Text & " UNION " & vbCrLf & _
                                               "SELECT CD_LOTE FROM dbo.TBL_REQUISICAO_ITENS					      WHERE CD_LOTE = " & Me.lbl_Cod.Text

            ' The recordset already holds its connection and a client-side cursor, which makes
            ' RecordCount available right after opening.
            Tb_Estoque.Open(Cmd, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
            Cmd = String.Empty

            If Tb_Estoque.RecordCount > 0 Then
                Get_Movimentacao_Lotes = True
            Else
                Get_Movimentacao_Lotes = False
            End If

            Tb_Estoque.Close()
            Tb_Estoque = Nothing

        Catch ex As Exception
            ' On error the result is forced to True, so Excluir treats an unchecked lot as having
            ' movements and does not delete it.
            Get_Movimentacao_Lotes = True
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function

#End Region

#End Region

#Region "Objetos"

#End Region

End Class
