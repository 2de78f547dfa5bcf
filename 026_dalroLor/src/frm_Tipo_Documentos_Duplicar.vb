' Copies document-type rows in Faturamento_Documentacao_Tipos from an origin company to a
' destination company. On load the form reads the user's permissions into TbPermissoes and sets up
' its menu icons, configuration and focus helper. Each company box is checked against
' Estabelecimento when it loses focus, and the company name is shown in its label. The execute
' button checks both boxes through the shared ErrorProvider and asks for confirmation. It then
' walks the origin rows and inserts each code the destination lacks, and can finally write one row
' to the log database. TbPermissoes lives for the whole form and is closed in FormClosed.
Imports ADODB

Public Class frm_Tipo_Documentos_Duplicar

    ''' <summary>
    ''' Filled at Load by Get_Permissao_Usuario and kept open until FormClosed closes and releases
    ''' it.
    ''' </summary>
    Dim TbPermissoes As New ADODB.Recordset

    ''' <summary>
    ''' Opens this form's permission row for the current user and appends " (Somente Consulta)" to
    ''' the caption when the change, include and delete flags are all False.
    ''' </summary>
    Private Function Get_Permissao_User_OLD() As Byte

        Try

            '### Indica a Procedure
            frm_Principal.st_Status.Text = "Permissao do Usuário!"
            System.Windows.Forms.Application.DoEvents() '### Acerta o Contador!

            '### Carrega o Recordset com as Permissoes do Usuário
            With TbPermissoes
                .ActiveConnection = CnBanco
                ' The value 3 is ADO's client-side cursor, which makes RecordCount and
                ' AbsolutePosition usable on the opened recordset.
                .CursorLocation = 3
            End With

            Dim Sql As String

            '### CONSULTAR AQUI AS PERMISSÕES DO USUÁRIO
            Sql = "SELECT Usuario_Permissao_Procedures.* FROM Usuario_Permissao_Procedures WHERE (((Usuario_Permissao_Procedures.Codigo_Aplicativo)='" & Me.Name & "')) AND " & _
            "Usuario_Permissao_Procedures.Codigo_Usuario = " & Codigo_Usuario

            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbPermissoes, Sql)

            Sql = String.Empty
            ' Only the first returned row is read. With no row, ADO raises an error on field
            ' access, and the Catch below handles it.
            If TbPermissoes.Fields("ALTERAR_PERMISSAO").Value = False And TbPermissoes.Fields("INCLUIR_PERMISSAO").Value = False _
            And TbPermissoes.Fields("EXCLUIR_PERMISSAO").Value = False Then
                Me.Text = Me.Text & " (Somente Consulta)"
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Forms: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Function

    ''' <summary>
    ''' Icons come by index from the shared image list on frm_Principal. An index the list lacks
    ''' throws, and Trata_Erros reports it.
    ''' </summary>
    Private Sub Carrega_Imagens()

        Try

            Me.bar_Menu.ImageList = frm_Principal.img_Menus

            '### AJUDA
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)

            '' EXECUTAR
            Me.btn_Executar.Image = frm_Principal.img_Menus.Images.Item(20)

            ''SAIR
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)

            '' HISTORICO DE ALTERACOES
            Me.btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images.Item(96)


        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Forms: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

#Region "OBJ FORMS:"

    ''' <summary>
    ''' State 1 is ADO's open state. The recordset is closed only when open, then released before
    ''' Libera_Form runs for this form.
    ''' </summary>
    Private Sub frm_Tipo_Documentos_Duplicar_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

        Try
            If TbPermissoes.State = 1 Then TbPermissoes.Close()
            TbPermissoes = Nothing
            Libera_Form(Me)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Forms: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    ''' <summary>
    ''' Every key press on the form is passed to Enter_Tab, and any error is reported with this
    ''' method's name.
    ''' </summary>
    Private Sub frm_Tipo_Documentos_Duplicar_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        Try
            Enter_Tab(Me, e)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Forms: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Permissions are loaded first, then the menu tips, icons and saved form configuration, and
    ''' the focus helper is created last.
    ''' </summary>
    Private Sub frm_Tipo_Documentos_Duplicar_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            '### PERMISSOES
            Get_Permissao_Usuario(TbPermissoes, Me)

            Dicas_BarraMenu(Me, bar_Menu)
            Carrega_Imagens()
            Carrega_Configuracoes_Formulario(Me)

            '#### Cria o Recordset de Foco
            Cria_TxtFoco(Me)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Forms: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

#End Region

#Region "BOTOES:"

    ''' <summary>
    ''' Inlining is blocked so that GetCurrentMethod().Name, used in the error and recordset calls
    ''' below, reports this method and not a caller.
    ''' </summary>
    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining Or System.Runtime.CompilerServices.MethodImplOptions.NoOptimization)> _
    Private Sub btn_Executar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Executar.Click
        ' Declared outside the Try so the Catch can hand it to Fechar_Recordset.
        Dim Rst As ADODB.Recordset = Nothing
        Try

            Dim cont_Gravacao As Long

            ' All three checks run before any result is tested, so every faulty box gets its own
            ' error mark at once.
            If Not IsNumeric(txt_Empresa.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Empresa com preenchimento Inválido!")
            End If

            If Not IsNumeric(txt_Empresa_Destino.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa_Destino, "Empresa Destino com preenchimento Inválido!")
            End If

            ' The texts are compared after trimming, so origin "12" and destination "12 " count as
            ' the same company.
            If Trim(txt_Empresa.Text) = Trim(txt_Empresa_Destino.Text) Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa_Destino, "As Empresa devem ser diferentes!")
            End If

            ' If any mark is set, the user is warned, focus moves to the first flagged control,
            ' and nothing is copied.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Preencha corretamente os campos obrigatórios!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            If MsgBox("Deseja Realmente Duplicar os Tipos de Documentos?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If

            '### MENSAGEM
            frm_Principal.st_Status.Text = "Iniciando rotina de Duplicação..."
            System.Windows.Forms.Application.DoEvents() '### Acerta o Contador!

            ' Paired with Loading_Fim on both normal exits: the empty-origin branch and the end of
            ' the copy.
            Loading_Inicia(False)

            Dim Sql As String = ""

            cont_Gravacao = 0

            Rst = New ADODB.Recordset

            Dim TotReg As Long

            '' MENSAGEM STATUS
            frm_Principal.st_Status.Text = "Carregando Documentos!"
            System.Windows.Forms.Application.DoEvents() '### Acerta o Contador!

            With Rst

                .ActiveConnection = CnBanco
                .CursorLocation = 3

                ' Every row of the origin company is loaded. Its codes drive the loop, and each
                ' one is checked against the destination.
                Sql = "SELECT * FROM Faturamento_Documentacao_Tipos WHERE EMPRESA = " & txt_Empresa.Text

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)

                '### QUANTOS REG
                If .RecordCount > 0 Then

                    TotReg = .RecordCount

                    Do Until .EOF

                        ' AbsolutePosition starts at 1, so row 3 of 12 shows "Duplicando 25 %".
                        ' Row 1 of 3 gives 33.33, which "#0" shows as 33.
                        Me.Text = "Duplicando " & Format(((.AbsolutePosition / TotReg) * 100), "#0") & " %"
                        txt_Processados.Text = "Processando " & .AbsolutePosition & " de " & TotReg

                        frm_Principal.st_Status.Text = "Validando se existe o código: " & .Fields("codigo").Value & " ..."
                        System.Windows.Forms.Application.DoEvents() '### Acerta o Contador!

                        ''### VERIFICA SE JA TEM NA ESTABELECIMENTO DESTINO O CODIGO:
                        If Busca_Count("Faturamento_Documentacao_Tipos", "Codigo = " & .Fields("codigo").Value & " And Empresa = " & txt_Empresa_Destino.Text) <= 0 Then

                            '### MENSAGEM
                            frm_Principal.st_Status.Text = "Duplicando Documentos..."
                            System.Windows.Forms.Application.DoEvents() '### Acerta o Contador!

                            '### Grava registro
                            CnBanco.Execute("INSERT INTO Faturamento_Documentacao_Tipos (Empresa,Codigo,Incluido_Por,Alterado_Por,Incluido_Data,Alterado_Data,Excluido_Por,Excluido_Data) " & _
                            "SELECT TOP 1 " & txt_Empresa_Destino.Text & "," & .Fields("codigo").Value & _
                            ",'" & Codigo_Usuario & "','" & Codigo_Usuario & "',getdate(),getdate(),'',Null FROM Faturamento_Documentacao_Tipos WHERE Codigo = " & .Fields("codigo").Value)

                            ' Counts only the rows actually inserted. Codes skipped because they
                            ' already exist are not counted, so the final message can show 0.
                            cont_Gravacao = cont_Gravacao + 1

                        End If

                        .MoveNext()

                    Loop

                    '### VALIDA ACESSO A SYSCONLOG
                    If Not X_Database_Log Then
                        MsgBox("Sem acesso a Rotina de Gravação do Log!", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                    Else

                        '' TRATAMENTO DE HISTORICO DE ALTERACOES DA TABELA

                        '### VERIFICA SE A TABELA ESTA CADASTRADA PARA LOG
                        frm_Principal.st_Status.Text = "Obtendo Log da Tabela!"
                        System.Windows.Forms.Application.DoEvents()

                        Dim tit As String
                        ' The log row is written only when the TITULO configured for this form
                        ' name is numeric, because that value goes unquoted into Tabela_ID.
                        tit = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, "TITULO", "Configuracoes_Ext_Forms", "nome_forms = '" & Me.Name & "'")

                        If IsNumeric(tit) Then

                            frm_Principal.st_Status.Text = "Gravando do Log Local..."
                            System.Windows.Forms.Application.DoEvents()

                            '#### GRAVA HISTORICO DE ALTERACOES:
                            CnBanco_Log.Execute("Insert into Log_Sistema_Registro (Codigo_Usuario,Tabela_ID, Tabela_Nome,Tabela_Tipo, " & _
                            "Observacao,Usuario_DataBase_Nome,SQLEXECUTE,Incluido_Por,Incluido_Data)" & _
                            "Values(" & Codigo_Usuario & "," & tit & ",'" & Me.Name & "','F','" & Me.Text & "','" & CnBanco.DefaultDatabase & "','" & Sql & "','" & Replace(frm_Principal.st_Usuario.Text, "'", "''") & "',getdate())")

                        End If


                    End If

                    Sql = String.Empty

                Else

                    ' With an empty origin, the loading indicator is ended before the warning, and
                    ' the method exits without the summary message.
                    Loading_Fim(False)

                    MsgBox("Empresa de Origem não Contém Documentos!", MsgBoxStyle.Exclamation, My.Application.Info.Title)

                    .Close()
                    Rst = Nothing
                    Exit Sub
                End If

                .Close()
                Rst = Nothing

            End With

            Loading_Fim(False)

            ' Shows the destination name filled in by its Validating handler, plus the number of
            ' rows inserted.
            MsgBox("Tipos de Documentos Copiados para a Empresa: " & lbl_Empresa_Destino.Text & vbNewLine & vbNewLine & "Registro: " & cont_Gravacao, MsgBoxStyle.Information, My.Application.Info.Title)

        Catch ex As Exception
            ' Releases the working recordset before reporting, whichever step failed.
            Fechar_Recordset(Rst)
            Trata_Erros(ex.Message & vbNewLine & "Forms: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

#End Region

#Region "EMPRESA ORIGEM"

    Private Sub txt_Empresa_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Empresa.GotFocus

        ' ComFocus shows this hint while the box has focus, and SemFocus in LostFocus undoes it
        ' with the same last argument, 1.
        ComFocus(Me, txt_Empresa, "Informe o código da Empresa usada na Duplicação dos Documentos!", 1)

    End Sub

    Private Sub txt_Empresa_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Empresa.LostFocus

        SemFocus(Me, txt_Empresa, 1)

    End Sub

    Private Sub txt_Empresa_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Empresa.KeyPress

        ' Each typed character is replaced by what Numeros returns for its character code, so that
        ' helper decides what the box accepts.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Empresa_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Empresa.KeyDown
        Try
            ' The configured search key opens the same lookup as the button next to the box.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Empresa_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Forms: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Empresa_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Empresa.Validating

        Try
            Dim Sql As String
            Dim Rst As ADODB.Recordset
            ' An empty box is marked and its label cleared, but focus may still leave; the execute
            ' button catches it later through IsNumeric.
            If txt_Empresa.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Empresa com preenchimento Inválido!")
                lbl_Empresa.Text = ""
                Exit Sub
            End If

            ' Text equal to txt_DescCampo skips the lookup and keeps the current mark and label.
            If txt_Empresa.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Empresa.Text) Then

                '' MENSAGEM STATUS
                frm_Principal.st_Status.Text = "Pesquisando Empresa..."
                System.Windows.Forms.Application.DoEvents() '### Acerta o Contador!

                Rst = New ADODB.Recordset
                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = 3

                    Sql = "Select Empresa, Razao_Social From Estabelecimento Where Empresa = " & txt_Empresa.Text

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)

                    Sql = String.Empty

                    ' An unknown company keeps focus in the box through e.Cancel. A found one
                    ' shows its Razao_Social and clears the mark with an empty message.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Empresa Não Encontrado!")
                        e.Cancel = True
                    Else
                        lbl_Empresa.Text = .Fields("Razao_Social").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "")
                    End If

                    .Close()
                    Rst = Nothing

                End With

            Else
                ' Non-numeric text is marked and the label cleared without cancelling, so focus
                ' can still move.
                lbl_Empresa.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Empresa com preenchimento Inválido!")
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Forms: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try

    End Sub

    Private Sub btn_Empresa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Empresa.Click
        Try
            ' frm_Nome is set before the search opens. The suffix "_0" here versus "_1" on the
            ' destination button is the only thing that tells the two lookups apart.
            frm_Nome = Me.Name & "_0"
            Centra_Pesquisa(frm_PesqEmpresa, "Empresa")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Forms: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

#End Region

#Region "EMPRESA DESTINO"

    Private Sub txt_Empresa_Destino_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Empresa_Destino.GotFocus

        ComFocus(Me, txt_Empresa_Destino, "Informe o código da Empresa Destino da Duplicação dos Documentos!", 1)

    End Sub

    Private Sub txt_Empresa_Destino_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Empresa_Destino.LostFocus

        SemFocus(Me, txt_Empresa_Destino, 1)

    End Sub

    Private Sub txt_Empresa_Destino_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Empresa_Destino.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Empresa_Destino_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Empresa_Destino.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Empresa_Destino_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Forms: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Same steps as the origin box, applied to the destination box, its label and its own
    ''' messages.
    ''' </summary>
    Private Sub txt_Empresa_Destino_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Empresa_Destino.Validating

        Try
            Dim Sql As String
            Dim Rst As ADODB.Recordset
            If txt_Empresa_Destino.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa_Destino, "Empresa Destino com preenchimento Inválido!")
                lbl_Empresa_Destino.Text = ""
                Exit Sub
            End If

            If txt_Empresa_Destino.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Empresa_Destino.Text) Then

                '' MENSAGEM STATUS
                frm_Principal.st_Status.Text = "Pesquisando Empresa Destino..."
                System.Windows.Forms.Application.DoEvents() '### Acerta o Contador!

                Rst = New ADODB.Recordset
                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = 3

                    Sql = "Select Empresa, Razao_Social From Estabelecimento Where Empresa = " & txt_Empresa_Destino.Text

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)

                    Sql = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa_Destino, "Empresa Não Encontrado!")
                        e.Cancel = True
                    Else
                        lbl_Empresa_Destino.Text = .Fields("Razao_Social").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa_Destino, "")
                    End If

                    .Close()
                    Rst = Nothing

                End With

            Else
                lbl_Empresa_Destino.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa_Destino, "Empresa Destino com preenchimento Inválido!")
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Forms: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Empresa_Destino_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Empresa_Destino.Click
        Try
            frm_Nome = Me.Name & "_1"
            Centra_Pesquisa(frm_PesqEmpresa, "Empresa")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Forms: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

#End Region


    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click
        ' The change-history search gets the plain form name in frm_Nome, with no suffix, and an
        ' empty second argument.
        frm_Nome = Me.Name
        Centra_Pesquisa(frm_PesqLog_Alteracoes, "")
    End Sub
End Class
