' Creates the GNRE record for the invoice open in frm_Notas_Faturamento, works out its base and
' value from the invoice items, and turns it into a receivable title with installments. The
' invoice key is read from frm_Notas_Faturamento.lbl_Cod.Text throughout, so that form must stay
' open while this one is used. On Shown, Localizar either reloads an existing GNRE row or copies
' defaults from the invoice and runs Calcula_Base_ST. btn_Salvar_Click then writes the GNRE row,
' the title header and its installments inside one transaction and calls Localizar again. The
' duplicate and boleto buttons need a numeric lbl_Cod, which only a saved GNRE provides.
Imports System.ComponentModel

Public Class frm_Financeiro_GNRE
    ''' <summary>
    ''' Load gives this recordset a connection and a client-side cursor, and FormClosed closes it
    ''' when its State is 1 (open). Nothing else in this form opens or reads it.
    ''' </summary>
    Dim TbUsuarios_Teclas As ADODB.Recordset = New ADODB.Recordset

    ''' <summary>
    ''' Snapshot of the screen values taken by Carrega_Vetor_Dados_Tela in Controla_Botoes(4). It is
    ''' compared against Vetor_Dados_Anterior so that only real changes reach
    ''' Grava_Vetor_Dados_Tela.
    ''' </summary>
    Dim Vetor_Dados_Atual As String() = New String(0) {}
    ''' <summary>
    ''' Holds the previous snapshot. A length of 1 is the "no snapshot yet" marker, set by the ReDim
    ''' in Controla_Botoes(1). While it has that length, Controla_Botoes(4) records nothing and only
    ''' stores the new snapshot.
    ''' </summary>
    Dim Vetor_Dados_Anterior As String() = New String(0) {}

    ''' <summary>
    ''' Loaded once in Load from TBL_CONFIGURACOES_PADRAO_SISTEMA. When True, the carteira and forma
    ''' de pagamento Validating handlers build their SQL through ValidarFiliaisCarteira and
    ''' ValidarFiliaisFormaPagamento instead of the fixed queries.
    ''' </summary>
    Dim validarFiliaisCarteiraPagamento As Boolean = False

    ''' <summary>
    ''' Assigns toolbar icons by fixed position in frm_Principal.img_Menus, so these indices must
    ''' follow that list's order. If one index fails, the Try is left at that point and every button
    ''' after it keeps no image.
    ''' </summary>
    Private Sub Carrega_Imagens()
        Try
            Me.bar_Menu.ImageList = frm_Principal.img_Menus

            Me.btn_Executar.Image = frm_Principal.img_Menus.Images.Item(20)
            Me.btn_Cancelar.Image = frm_Principal.img_Menus.Images.Item(6)
            Me.btn_Ajuda.Image = frm_Principal.img_Menus.Images.Item(7)
            Me.btn_Informacao.Image = frm_Principal.img_Menus.Images.Item(8)
            Me.btn_Sair.Image = frm_Principal.img_Menus.Images.Item(9)
            Me.btn_Duplicata.Image = frm_Principal.img_Menus.Images.Item(28)
            Me.btn_Boleto.Image = frm_Principal.img_Menus.Images.Item(40)
            Me.btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Switches the form between modes by a numeric code. Codes 1 and 3 enable the fields and the
    ''' Execute/Cancel buttons; code 1 also resets both snapshots and clears the shared
    ''' ErrorProvider. Code 4 locks the form and records changes. Any other value only updates the
    ''' status text. In this form only code 1 is requested, through Cancelar.
    ''' </summary>
    Private Sub Controla_Botoes(comando As Byte)
        Try
            Me.st_Status.Text = "Aguarde... Configurando Menu."
            ' DoEvents lets the status bar repaint before the work below runs on the UI thread.
            Application.DoEvents()

            Select Case comando
                Case 1
                    Call Habilita_Campo(1, Me)

                    Me.btn_Executar.Enabled = True
                    Me.btn_Cancelar.Enabled = True

                    ' ReDim to a single element restores the "no previous snapshot" state, so the
                    ' next Controla_Botoes(4) does not compare against values from an earlier
                    ' record.
                    ReDim Vetor_Dados_Atual(0)
                    ReDim Vetor_Dados_Anterior(0)

                    ' frm_Principal owns the ErrorProvider and shares it with other forms, so
                    ' clearing it here removes every icon this form set.
                    frm_Principal.ErrorProvider.Clear()

                Case 3

                    Call Habilita_Campo(1, Me)

                    Me.btn_Executar.Enabled = True
                    Me.btn_Cancelar.Enabled = True

                Case 4

                    Call Habilita_Campo(2, Me)

                    Me.btn_Executar.Enabled = False
                    Me.btn_Cancelar.Enabled = False

                    frm_Principal.ErrorProvider.Clear()

                    ' The snapshot is taken after the fields are disabled, so it reflects exactly
                    ' what was saved.
                    Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)

                    ' A length above 1 means an earlier snapshot exists. Only then is there
                    ' something to compare and write to the change log.
                    If Vetor_Dados_Anterior.Length > 1 Then
                        Call Grava_Vetor_Dados_Tela(Me, "TBL_TECLAS_USUARIO", frm_Usuarios.lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                    End If

                    ' Both variables now point to the same array. The next
                    ' Carrega_Vetor_Dados_Tela call replaces Vetor_Dados_Atual with a new array,
                    ' which is what keeps the two apart.
                    Vetor_Dados_Anterior = Vetor_Dados_Atual
            End Select

            Me.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Type_Cast(Me) runs before Controla_Botoes(1), so the controls are reset before the fields
    ''' are re-enabled and the snapshots and error icons are cleared.
    ''' </summary>
    Private Sub Cancelar()
        Try
            Call Type_Cast(Me)
            Call Controla_Botoes(1)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Normalises both money fields. Any non-numeric text, including an empty box, becomes 0 first,
    ''' so Format always receives a number. Format then applies the "Standard" named format, which
    ''' shows group separators and two decimal places. Calcula_Base_ST and both Validating handlers
    ''' depend on this so the fields never hold free text.
    ''' </summary>
    Private Sub Formata_Campos()
        Try
            Me.st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            If IsNumeric(Me.txt_VlTitulo.Text) = False Then Me.txt_VlTitulo.Text = 0
            If IsNumeric(Me.txt_VlBase_Calculo.Text) = False Then Me.txt_VlBase_Calculo.Text = 0

            Me.txt_VlTitulo.Text = Format(Me.txt_VlTitulo.Text, "Standard")
            Me.txt_VlBase_Calculo.Text = Format(Me.txt_VlBase_Calculo.Text, "Standard")

            Me.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Prints the duplicate for the saved GNRE. It checks that the carteira allows duplicates,
    ''' finds the receivable title linked by CD_GNRE, fills TMP_DUPLICATA through
    ''' Gera_Parcelas_Duplicata, and opens the report filtered to that title and to the current
    ''' user. It leaves quietly when lbl_Cod is not numeric, meaning no GNRE has been saved yet.
    ''' </summary>
    Private Sub Relatorio_Duplicata()
        Try
            If IsNumeric(Me.lbl_Cod.Text) = False Then Exit Sub

            frm_Principal.st_Status.Text = "Aguarde... Verificando Carteira."
            Application.DoEvents()

            Dim Tb_Pesquisa As ADODB.Recordset = New ADODB.Recordset
            Dim Dados As String = ""
            Dim Cd_Titulo As String

            With Tb_Pesquisa
                .ActiveConnection = CnBanco
                .CursorLocation = 3
            End With

            Dados = "SELECT X_DUPLICATA " &
                    "FROM DBO.TBL_FINANCEIRO_CARTEIRA " &
                    "WHERE (CD_CARTEIRA = " & CLng(Me.txt_Carteira.Text) & ")"

            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Tb_Pesquisa, Dados)

            Dados = String.Empty

            ' X_DUPLICATA is compared directly with False. A carteira with the flag off stops
            ' printing here, before any temporary rows are written.
            If Tb_Pesquisa.Fields("X_DUPLICATA").Value = False Then
                Call MsgBox("Não é Permitida a Impressão de Duplicata para a Carteira:" &
                            vbCr & Trim(Me.txt_Carteira.Text) & " - " & Me.lbl_Carteira.Text,
                            vbCritical + vbOKOnly, My.Application.Info.Title)

                ' The recordset is closed before the early Exit Sub, as on the normal path.
                Call Tb_Pesquisa.Close()
                Exit Sub
            End If

            Call Tb_Pesquisa.Close()

            Tb_Pesquisa = Nothing
            Tb_Pesquisa = Nothing

            frm_Principal.st_Status.Text = "Aguarde... Buscando Código Título Receber."
            Application.DoEvents()

            ' Finds the receivable title that btn_Salvar_Click created with CD_GNRE set to this
            ' GNRE. A non-numeric result means no title exists yet.
            Cd_Titulo = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_LANCAMENTO", "TBL_FINANCEIRO_TITULOS_ARECEBER", "CD_GNRE = " & Me.lbl_Cod.Text, "", "")

            If IsNumeric(Cd_Titulo) = False Then
                Call MsgBox("Título a Receber não Localizado para a GNRE Atual!",
                            vbExclamation + vbOKOnly, My.Application.Info.Title)

                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Configurando Relatório."
            Application.DoEvents()

            ' frm_Chamou is set before the print configuration form opens. The "_Duplicata" suffix
            ' tells it apart from the boleto flow, which sets frm_Chamou to the bare form name.
            frm_Chamou = Me.Name & "_Duplicata"

            Call Centra_Pesquisa_Sem_Maximizar(frm_Configuracoes_Impressao)

            ' Gera_Parcelas_Duplicata repeats the title lookup and rebuilds this user's
            ' TMP_DUPLICATA rows. It must run before the report, which reads only that table.
            Call Gera_Parcelas_Duplicata()

            ' TMP_DUPLICATA holds rows for every user, so the formula filters by both
            ' CD_LANCAMENTO and CD_USUARIO. This keeps other users' concurrent runs out of the
            ' report.
            Ds_Formula_Relatorio = "{TMP_DUPLICATA.CD_LANCAMENTO} = " & Cd_Titulo &
                                   " AND {TMP_DUPLICATA.CD_USUARIO} = " & Codigo_Usuario

            Call Centra_Relatorio("rel_Duplicata.lay", "DUPLICATA.", "Duplicata",
                                  New Opcoes_Relatorio(True, True), "", 0)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the current user's rows in TMP_DUPLICATA, one row for each installment of the
    ''' GNRE's receivable title. Each row is copied from SEL_FINANCEIRO_TITULOS_ARECEBER_DUPLICATA.
    ''' It adds the user code and the installment value written out in words by NumeroToExtenso,
    ''' which is computed here rather than in SQL.
    ''' </summary>
    Private Sub Gera_Parcelas_Duplicata()
        Try
            Dim Cd_Titulo As String

            frm_Principal.st_Status.Text = "Aguarde... Limpando Tabelas Temporárias."
            Application.DoEvents()

            ' This user's old rows are deleted first, so running the print again does not
            ' duplicate installments. Other users' rows are left alone.
            Call CnBanco.Execute("DELETE FROM DBO.TMP_DUPLICATA " &
                                 "WHERE CD_USUARIO = " & Codigo_Usuario)

            frm_Principal.st_Status.Text = "Aguarde... Buscando Código Título Receber."
            Application.DoEvents()

            Cd_Titulo = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_LANCAMENTO", "TBL_FINANCEIRO_TITULOS_ARECEBER", "CD_GNRE = " & Me.lbl_Cod.Text, "", "")

            ' When there is no title, the method exits after the delete, leaving this user's
            ' temporary table empty.
            If IsNumeric(Cd_Titulo) = False Then
                Call MsgBox("Título a Receber não Localizado para a GNRE Atual!",
                            vbExclamation + vbOKOnly, My.Application.Info.Title)

                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Gerando Parcelas."
            Application.DoEvents()

            Dim Tb_Parcelas As ADODB.Recordset = New ADODB.Recordset
            Dim Dados As String = ""

            With Tb_Parcelas
                .ActiveConnection = CnBanco
                ' CursorLocation 3 is the ADO client-side cursor. It makes RecordCount return the
                ' real row count, which the check below relies on.
                .CursorLocation = 3
            End With

            Dados = "SELECT * " &
                    "FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS " &
                    "WHERE (CD_LANCAMENTO = " & Cd_Titulo & ")"

            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Tb_Parcelas, Dados)

            Dados = String.Empty

            If Tb_Parcelas.RecordCount > 0 Then

                Tb_Parcelas.MoveFirst()

                Do While Not Tb_Parcelas.EOF
                    ' INSERT ... SELECT maps columns by position, not by name. The SELECT list
                    ' must keep the same order as the column list: NR_CUPOMFISCAL receives
                    ' NR_DOCUMENTO and IM_LOGOMARCA receives DS_LOGOMARCA. The text in words is
                    ' placed inside single quotes, and the view row is chosen by CD_LANCAMENTO
                    ' plus NR_PARCELA.
                    Call CnBanco.Execute("INSERT INTO DBO.TMP_DUPLICATA (" &
                                         "CD_LANCAMENTO, " &
                                         "NR_PARCELA, " &
                                         "CD_USUARIO, " &
                                         "DS_REGIAO, " &
                                         "CD_CIDADE_COBRANCA, " &
                                         "DS_CIDADE_COBRANCA, " &
                                         "DS_UF_COBRANCA, " &
                                         "DS_ENDERECO_COBRANCA, " &
                                         "DS_BAIRRO_COBRANCA, " &
                                         "DS_LETRA_COBRANCA, " &
                                         "NR_CEP_COBRANCA, " &
                                         "NR_CAIXAPOSTAL_COBRANCA, " &
                                         "NR_NUMERO_COBRANCA, " &
                                         "DS_COMPLEMENTO_COBRANCA, " &
                                         "VL_PARCELA, " &
                                         "DS_FILIAL, " &
                                         "DS_ENDERECO_FILIAL, " &
                                         "DS_BAIRRO_FILIAL, " &
                                         "NR_NUMERO_FILIAL, " &
                                         "NR_CPFCNPJ_FILIAL, " &
                                         "NR_IE_FILIAL, " &
                                         "NR_DDD_FILIAL, " &
                                         "NR_TELEFONE_FILIAL, " &
                                         "DS_CIDADE_FILIAL, " &
                                         "DS_UF_FILIAL, " &
                                         "NR_CEP_FILIAL, " &
                                         "NR_DOCUMENTO, " &
                                         "DS_CARTEIRA, " &
                                         "DS_CLIENTE, " &
                                         "DS_ENDERECO_CLIENTE, " &
                                         "DS_BAIRRO_CLIENTE, " &
                                         "NR_NUMERO_CLIENTE, " &
                                         "NR_CPFCNPJ_CLIENTE, " &
                                         "NR_IE_CLIENTE, " &
                                         "NR_DDD_CLIENTE, " &
                                         "NR_TELEFONE_CLIENTE, " &
                                         "DS_CIDADE_CLIENTE, " &
                                         "DS_UF_CLIENTE, " &
                                         "NR_CEP_CLIENTE, " &
                                         "DT_EMISSAO, " &
                                         "CD_CLIENTE, " &
                                         "NR_CUPOMFISCAL, " &
                                         "NR_PARCELAS, " &
                                         "DT_VENCIMENTO, " &
                                         "DS_PARCELA_EXTENSO, " &
                                         "IM_LOGOMARCA, " &
                                         "VL_SALDO" &
                                         ")" &
                                         "SELECT " &
                                         "CD_LANCAMENTO, " &
                                         "NR_PARCELA, " &
                                         Codigo_Usuario & ", " &
                                         "DS_REGIAO, " &
                                         "CD_CIDADE_COBRANCA, " &
                                         "DS_CIDADE_COBRANCA, " &
                                         "DS_UF_COBRANCA, " &
                                         "DS_ENDERECO_COBRANCA, " &
                                         "DS_BAIRRO_COBRANCA, " &
                                         "DS_LETRA_COBRANCA, " &
                                         "NR_CEP_COBRANCA, " &
                                         "NR_CAIXAPOSTAL_COBRANCA, " &
                                         "NR_NUMERO_COBRANCA, " &
                                         "DS_COMPLEMENTO_COBRANCA, " &
                                         "VL_PARCELA, " &
                                         "DS_FILIAL, " &
                                         "DS_ENDERECO_FILIAL, " &
                                         "DS_BAIRRO_FILIAL, " &
                                         "NR_NUMERO_FILIAL, " &
                                         "NR_CPFCNPJ_FILIAL, " &
                                         "NR_IE_FILIAL, " &
                                         "NR_DDD_FILIAL, " &
                                         "NR_TELEFONE_FILIAL, " &
                                         "DS_CIDADE_FILIAL, " &
                                         "DS_UF_FILIAL, " &
                                         "NR_CEP_FILIAL, " &
                                         "NR_DOCUMENTO, " &
                                         "DS_CARTEIRA, " &
                                         "DS_CLIENTE, " &
                                         "DS_ENDERECO_CLIENTE, " &
                                         "DS_BAIRRO_CLIENTE, " &
                                         "NR_NUMERO_CLIENTE, " &
                                         "NR_CPFCNPJ_CLIENTE, " &
                                         "NR_IE_CLIENTE, " &
                                         "NR_DDD_CLIENTE, " &
                                         "NR_TELEFONE_CLIENTE, " &
                                         "DS_CIDADE_CLIENTE, " &
                                         "DS_UF_CLIENTE, " &
                                         "NR_CEP_CLIENTE, " &
                                         "DT_EMISSAO, " &
                                         "CD_CLIENTE, " &
                                         "NR_DOCUMENTO, " &
                                         "NR_PARCELAS, " &
                                         "DT_VENCIMENTO, " &
                                         "'" & NumeroToExtenso(CDec(Tb_Parcelas.Fields("VL_PARCELA").Value)) & "', " &
                                         "DS_LOGOMARCA, " &
                                         "VL_SALDO " &
                                         "FROM DBO.SEL_FINANCEIRO_TITULOS_ARECEBER_DUPLICATA " &
                                         "WHERE (CD_LANCAMENTO = " & Tb_Parcelas.Fields("CD_LANCAMENTO").Value & ") AND " &
                                         "(NR_PARCELA = " & Tb_Parcelas.Fields("NR_PARCELA").Value & ")")

                    ' Without MoveNext the EOF test would never become true.
                    Call Tb_Parcelas.MoveNext()
                Loop
            End If

            Call Tb_Parcelas.Close()

            Tb_Parcelas = Nothing
            Tb_Parcelas = Nothing

            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Financeiro_GNRE_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' State 1 means the recordset is open. Closing a recordset that is not open would
            ' raise an error, so the state is checked first.
            If TbUsuarios_Teclas.State = 1 Then TbUsuarios_Teclas.Close()

            TbUsuarios_Teclas = Nothing

            Call Libera_Form(Me)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Compares the pressed key with the configurable codes Cd_Cancelar, Cd_InfoTab and Cd_Sair,
    ''' and acts only when Shift is not held. The toolbar buttons send these same keys through
    ''' SendKeys, so this handler serves both the keyboard and the buttons.
    ''' </summary>
    Private Sub frm_Financeiro_GNRE_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Cd_Cancelar And e.Shift = 0 Then
                e.Handled = False

                ' Focus goes to the carteira box before Cancelar resets the form, but only when
                ' that box is enabled, because Focus on a disabled control does nothing.
                If Me.txt_Carteira.Enabled = True Then Me.txt_Carteira.Focus()

                Call Cancelar()
            ElseIf e.KeyCode = Cd_InfoTab And e.Shift = 0 Then
                e.Handled = False

                ' Uses TBL_NOTAS_FATURAMENTO_GNRE, the table btn_Salvar_Click writes, as the table
                ' for the information view.
                Call Informacao_Tabelas(Me, "TBL_NOTAS_FATURAMENTO_GNRE", "")
            ElseIf e.KeyCode = Cd_Sair And e.Shift = 0 Then
                e.Handled = False

                Me.Close()
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_Financeiro_GNRE_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Try
            ' Enter_Tab receives every key press on the form, so Enter can be turned into moving
            ' to the next field.
            Call Enter_Tab(Me, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Shown runs after Load. Type_Cast runs before Localizar, so whatever it does to the controls
    ''' happens before the looked-up values are written into them.
    ''' </summary>
    Private Sub frm_Financeiro_GNRE_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            Call Type_Cast(Me)
            Call Localizar()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sets up hints, icons, saved form settings and the focus helper. It then gives
    ''' TbUsuarios_Teclas its connection and reads the branch validation flag that the carteira and
    ''' forma de pagamento Validating handlers use later.
    ''' </summary>
    Private Sub frm_Financeiro_GNRE_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Call Dicas_BarraMenu(Me, bar_Menu)
            Call Carrega_Imagens()
            Call Carrega_Configuracoes_Formulario(Me)
            Call Cria_TxtFoco(Me)

            With TbUsuarios_Teclas
                .ActiveConnection = CnBanco
                .CursorLocation = 3
            End With

            ' The result is converted to Boolean. It decides the query path for every later
            ' carteira and forma de pagamento validation in this form instance.
            validarFiliaisCarteiraPagamento = retornarValorConsulta(Of Boolean)("SELECT X_VALIDAR_CLIENTES_FILIAL FROM TBL_CONFIGURACOES_PADRAO_SISTEMA", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the form for the current invoice. When a GNRE row exists, each field is copied only if
    ''' the column holds a number, or for descriptions is not null, so null columns leave the
    ''' control unchanged. When no row exists, carteira, forma de pagamento and documento come from
    ''' the invoice form, the vendedor comes from SEL_NOTAS_FATURAMENTO, and Calcula_Base_ST
    ''' computes the values.
    ''' </summary>
    Private Sub Localizar()
        Try
            st_Status.Text = "Aguarde... Pesquisando se GNRE."
            Application.DoEvents()

            Dim Tb_GNRE = New ADODB.Recordset
            Dim Dados As String

            With Tb_GNRE
                .ActiveConnection = CnBanco
                .CursorLocation = 3
            End With

            Dados = "SELECT * " &
                    "FROM DBO.SEL_NOTAS_FATURAMENTO_GNRE " &
                    "WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text

            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Tb_GNRE, Dados)

            Dados = String.Empty

            If Tb_GNRE.RecordCount > 0 Then
                ' IsNumeric returns False for a database null, so a missing code keeps the
                ' control's current text instead of raising an error.
                If IsNumeric(Tb_GNRE.Fields("CD_GNRE").Value) Then Me.lbl_Cod.Text = Tb_GNRE.Fields("CD_GNRE").Value
                If IsNumeric(Tb_GNRE.Fields("CD_CARTEIRA").Value) Then Me.txt_Carteira.Text = Tb_GNRE.Fields("CD_CARTEIRA").Value
                If IsNumeric(Tb_GNRE.Fields("CD_FORMA_PAGAMENTO").Value) Then Me.txt_FrPagto.Text = Tb_GNRE.Fields("CD_FORMA_PAGAMENTO").Value
                If IsNumeric(Tb_GNRE.Fields("CD_VENDEDOR").Value) Then Me.txt_Vendedor.Text = Tb_GNRE.Fields("CD_VENDEDOR").Value
                If IsNumeric(Tb_GNRE.Fields("CD_PORTADOR").Value) Then Me.txt_Portador.Text = Tb_GNRE.Fields("CD_PORTADOR").Value
                If IsNumeric(Tb_GNRE.Fields("NR_DOCUMENTO").Value) Then Me.txt_Documento.Text = Tb_GNRE.Fields("NR_DOCUMENTO").Value
                If IsNumeric(Tb_GNRE.Fields("VL_BASE_CALCULO_GNRE").Value) Then Me.txt_VlBase_Calculo.Text = Tb_GNRE.Fields("VL_BASE_CALCULO_GNRE").Value
                If IsNumeric(Tb_GNRE.Fields("VL_GNRE").Value) Then Me.txt_VlTitulo.Text = Tb_GNRE.Fields("VL_GNRE").Value

                If IsDBNull(Tb_GNRE.Fields("DS_CARTEIRA").Value) = False Then
                    Me.lbl_Carteira.Text = Tb_GNRE.Fields("DS_CARTEIRA").Value
                End If

                If IsDBNull(Tb_GNRE.Fields("DS_FORMA_PAGAMENTO").Value) = False Then
                    Me.lbl_FrPagto.Text = Tb_GNRE.Fields("DS_FORMA_PAGAMENTO").Value
                End If

                If IsDBNull(Tb_GNRE.Fields("DS_VENDEDOR").Value) = False Then
                    Me.lbl_Vendedor.Text = Tb_GNRE.Fields("DS_VENDEDOR").Value
                End If

                If IsDBNull(Tb_GNRE.Fields("DS_PORTADOR").Value) = False Then
                    Me.lbl_Portador.Text = Tb_GNRE.Fields("DS_PORTADOR").Value
                End If
            Else
                ' Defaults for a new GNRE are copied from the invoice form's own controls,
                ' descriptions included, so no extra lookups are needed.
                Me.txt_Carteira.Text = frm_Notas_Faturamento.txt_Carteira.Text
                Me.lbl_Carteira.Text = frm_Notas_Faturamento.lbl_Carteira.Text
                Me.txt_FrPagto.Text = frm_Notas_Faturamento.txt_FrPagto.Text
                Me.lbl_FrPagto.Text = frm_Notas_Faturamento.lbl_FrPagto.Text
                Me.txt_Documento.Text = frm_Notas_Faturamento.ed_Documento.Text

                ' The same Recordset object is reused for the vendedor query, and it has to be
                ' closed before Abrir_RecordSet opens it again.
                If Tb_GNRE.State = 1 Then Tb_GNRE.Close()

                Dados = "SELECT CD_VENDEDOR, " &
                        "DS_VENDEDOR " &
                        "FROM DBO.SEL_NOTAS_FATURAMENTO " &
                        "WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Tb_GNRE, Dados)

                Dados = String.Empty

                If Tb_GNRE.RecordCount > 0 Then
                    ' These two fields are assigned without a null check, unlike the GNRE branch
                    ' above.
                    Me.txt_Vendedor.Text = Tb_GNRE.Fields("CD_VENDEDOR").Value
                    Me.lbl_Vendedor.Text = Tb_GNRE.Fields("DS_VENDEDOR").Value
                End If

                ' Values are computed only for a GNRE that has not been saved. An existing GNRE
                ' keeps the base and value stored in its row.
                Call Calcula_Base_ST()
            End If

            ' In both branches exactly one query is open at this point, so this single Close
            ' covers either path.
            Call Tb_GNRE.Close()

            Tb_GNRE = Nothing
            Tb_GNRE = Nothing
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Adds up the substitution base and tax over every item of the invoice. For each item, the
    ''' margin and rate come from Get_Grade_Tributaria's first row when that value is positive,
    ''' otherwise from the item's own columns. Example with base 1000, IPI 100, IPI flags
    ''' False/True, margin 40 and rate 18, ICMS 120: base = 1.4 × 1100 = 1540, and tax = 0.18 × 1540
    ''' − 120 = 157.20.
    ''' </summary>
    Private Sub Calcula_Base_ST()
        Try
            st_Status.Text = "Aguarde... Calculando Valores GNRE."
            Application.DoEvents()

            Dim Tb_Itens As New ADODB.Recordset

            With Tb_Itens
                .ActiveConnection = CnBanco
                .CursorLocation = 3
            End With

            Dim Dados As String

            Dados = "SELECT AL_ICMS, " &
                    "CD_MATERIAL, " &
                    "NR_MARGEM_ST_MATERIAL, " &
                    "VL_BASE_ICMS, " &
                    "VL_ICMS, " &
                    "VL_IPI, " &
                    "VL_BASE_ICMS_SUBST, " &
                    "X_IPI_BICMS, " &
                    "X_IPI_BICMSST " &
                    "FROM DBO.SEL_NOTAS_FATURAMENTO_ITENS " &
                    "WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text

            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Tb_Itens, Dados)

            Dados = String.Empty

            If Tb_Itens.RecordCount > 0 Then

                ' These accumulators are declared as String but hold numbers. Every arithmetic
                ' step converts them to Double and back under the current culture's number format.
                Dim Base_Calculo_Material_ST As String = 0
                Dim Vl_Icms_Material_ST As String = 0
                Dim Valor_Total_Base_ST As String = 0
                Dim Vl_Icms_Total_ST As String = 0
                Dim Margem_ST_Material As String = 0
                Dim AL_ICMS_ST_Material As String = 0

                Dim ds_Tabelas As New DataSet
                ' The state passed to the tax grid is the last two characters of the invoice's
                ' client label, so that label must end with the state code.
                Dim UF As String = Strings.Right(frm_Notas_Faturamento.lbl_Cliente.Text, 2)

                Do While Not Tb_Itens.EOF
                    ds_Tabelas.Clear()
                    ' The grid lookup is keyed by client code, material and state, and runs once
                    ' per item.
                    ds_Tabelas = Get_Grade_Tributaria(Me, "",
                                                      frm_Notas_Faturamento.txt_Cliente.Text,
                                                      Tb_Itens.Fields("CD_MATERIAL").Value,
                                                      UF, False, 0, 0)

                    ' When the grid returns no table or no rows, the item's own margin and rate
                    ' columns are used, the same as when the grid values are zero.
                    If ds_Tabelas.Tables.Count > 0 Then
                        If ds_Tabelas.Tables(0).Rows.Count > 0 Then
                            If CDbl(ds_Tabelas.Tables(0).Rows(0)("NR_MARGEM_SITUACAO_TRIBUTARIA").ToString()) > 0 Then
                                Margem_ST_Material = ds_Tabelas.Tables(0).Rows(0)("NR_MARGEM_SITUACAO_TRIBUTARIA").ToString()
                            Else
                                Margem_ST_Material = Tb_Itens.Fields("NR_MARGEM_ST_MATERIAL").Value
                            End If

                            If CDbl(ds_Tabelas.Tables(0).Rows(0)("AL_ICMS_SUBST").ToString()) > 0 Then
                                AL_ICMS_ST_Material = ds_Tabelas.Tables(0).Rows(0)("AL_ICMS_SUBST").ToString()
                            Else
                                AL_ICMS_ST_Material = Tb_Itens.Fields("AL_ICMS").Value
                            End If
                        Else
                            Margem_ST_Material = Tb_Itens.Fields("NR_MARGEM_ST_MATERIAL").Value
                            AL_ICMS_ST_Material = Tb_Itens.Fields("AL_ICMS").Value
                        End If
                    Else
                        Margem_ST_Material = Tb_Itens.Fields("NR_MARGEM_ST_MATERIAL").Value
                        AL_ICMS_ST_Material = Tb_Itens.Fields("AL_ICMS").Value
                    End If

                    ' IPI is added to the base only when X_IPI_BICMS is False and X_IPI_BICMSST is
                    ' True. With the example numbers and other flag values, the base is 1.4 × 1000
                    ' = 1400 and the tax is 0.18 × 1400 − 120 = 132.
                    If Tb_Itens.Fields("X_IPI_BICMS").Value = False And Tb_Itens.Fields("X_IPI_BICMSST").Value = True Then
                        Base_Calculo_Material_ST = (1 + (Margem_ST_Material / 100)) *
                                                   CDbl(Tb_Itens.Fields("VL_BASE_ICMS").Value +
                                                        Tb_Itens.Fields("VL_IPI").Value)
                    Else
                        Base_Calculo_Material_ST = (1 + (Margem_ST_Material / 100)) *
                                                   CDbl(Tb_Itens.Fields("VL_BASE_ICMS").Value)
                    End If

                    ' An item with no positive margin adds zero to both totals, because its base
                    ' is also reset to 0 here.
                    If Margem_ST_Material > 0 Then
                        Vl_Icms_Material_ST = (((AL_ICMS_ST_Material / 100) *
                                                Base_Calculo_Material_ST) -
                                                CDbl(Tb_Itens.Fields("VL_ICMS").Value))
                    Else
                        Vl_Icms_Material_ST = 0
                        Base_Calculo_Material_ST = 0
                    End If

                    ' CDbl is applied on both sides, so the String accumulator is added
                    ' numerically rather than joined as text.
                    Valor_Total_Base_ST = CDbl(Valor_Total_Base_ST) +
                                          CDbl(Base_Calculo_Material_ST)

                    Vl_Icms_Total_ST = CDbl(Vl_Icms_Total_ST) +
                                       CDbl(Vl_Icms_Material_ST)

                    Call Tb_Itens.MoveNext()
                Loop

                ' The fields are overwritten only when the invoice has items. Otherwise they keep
                ' their text, and Formata_Campos below turns any non-numeric value into 0.
                Me.txt_VlBase_Calculo.Text = Valor_Total_Base_ST
                Me.txt_VlTitulo.Text = Vl_Icms_Total_ST
            End If

            Call Tb_Itens.Close()

            Tb_Itens = Nothing
            Tb_Itens = Nothing

            Call Formata_Campos()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Handles btn_Executar. It validates the required codes, asks for confirmation, and inside one
    ''' transaction writes the GNRE row (replacing an existing one if the user agrees and no
    ''' payments exist). It then inserts the receivable title header and splits VL_GNRE across the
    ''' installment days of the forma de pagamento. After committing, it reloads the form through
    ''' Localizar.
    ''' </summary>
    Private Sub btn_Salvar_Click(sender As Object, e As EventArgs) Handles btn_Executar.Click
        Try
            Dim cd_lancamento As Long = 0
            Dim cd_gnre As Long = 0

            ' Each missing code sets an error icon. Verifica_ErrorProvider then also picks up
            ' icons left by the Validating handlers, such as an unknown carteira.
            If Not IsNumeric(Me.txt_Vendedor.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Vendedor, "Código do Vendedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Not IsNumeric(Me.txt_Carteira.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Carteira, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            If Not IsNumeric(Me.txt_FrPagto.Text) Then Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) = True Then
                Call MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!",
                            vbExclamation + vbOKOnly, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            Dim Vl_Vendas_Outras_Despesas As String = 0
            Dim Vl_Prazo_Outras_Despesas As String = 0

            If MsgBox("Confirma Gerar Financeiro da GNRE?",
                     vbYesNo + vbQuestion,
                     My.Application.Info.Title) = vbNo Then Exit Sub

            ' The formatted text is converted implicitly under the current culture. A value of
            ' zero stops here, before any transaction starts.
            Dim Vlt As Double = Me.txt_VlTitulo.Text

            If Vlt = 0 Then
                Call MsgBox("Valor Total Igual a Zero.",
                            vbCritical + vbOKOnly,
                            My.Application.Info.Title)
                Exit Sub
            End If

            cd_lancamento = 0
            cd_gnre = 0

            ' When the transaction cannot start, nothing has been written yet and the method
            ' simply returns.
            If Transacao_Iniciar(Me) = False Then Exit Sub

            st_Status.Text = "Aguarde... Verificando GNRE."
            Application.DoEvents()

            Dim Tb_Gnre As New ADODB.Recordset

            With Tb_Gnre
                .ActiveConnection = CnBanco
                .CursorLocation = 3
            End With

            Dim Dados As String = "SELECT * FROM DBO.TBL_NOTAS_FATURAMENTO_GNRE " &
                                  "WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text

            ' Opened with cursor type 2 and lock type 3 (optimistic) on the client cursor, so the
            ' recordset accepts AddNew and Update. At most one GNRE row is expected for each
            ' invoice.
            Call Tb_Gnre.Open(Dados, , 2, 3)

            Dados = String.Empty

            If Tb_Gnre.RecordCount <= 0 Then
                st_Status.Text = "Aguarde... Gravando Dados GNRE."
                Application.DoEvents()

                Tb_Gnre.AddNew()
                Tb_Gnre.Fields("CD_LANCAMENTO").Value = frm_Notas_Faturamento.lbl_Cod.Text
                Tb_Gnre.Fields("CD_CARTEIRA").Value = Me.txt_Carteira.Text
                Tb_Gnre.Fields("CD_FORMA_PAGAMENTO").Value = Me.txt_FrPagto.Text
                Tb_Gnre.Fields("CD_VENDEDOR").Value = Me.txt_Vendedor.Text

                ' The portador is optional. A blank or non-numeric entry is stored as a database
                ' null.
                If IsNumeric(Me.txt_Portador.Text) Then
                    Tb_Gnre.Fields("CD_PORTADOR").Value = Me.txt_Portador.Text
                Else
                    Tb_Gnre.Fields("CD_PORTADOR").Value = System.DBNull.Value
                End If

                Tb_Gnre.Fields("NR_DOCUMENTO").Value = Me.txt_Documento.Text
                Tb_Gnre.Fields("VL_BASE_CALCULO_GNRE").Value = CDbl(Me.txt_VlBase_Calculo.Text)
                Tb_Gnre.Fields("VL_GNRE").Value = CDbl(Me.txt_VlTitulo.Text)

                Tb_Gnre.Update()

                ' The identity is read right after Update, before the next insert, so it belongs
                ' to the row just added.
                cd_gnre = Busca_Identity("TBL_NOTAS_FATURAMENTO_GNRE")
            Else
                Call MsgBox("Já Existe uma GNRE para o Lançamento Atual!",
                            vbExclamation + vbOKOnly, My.Application.Info.Title)

                ' vbDefaultButton2 makes "No" the default answer. Declining cancels the
                ' transaction and leaves the existing GNRE and its title untouched.
                If MsgBox("Confirma Regerar a GNRE?",
                          vbYesNo + vbQuestion + vbDefaultButton2,
                          My.Application.Info.Title) = vbNo Then
                    Call Transacao_Cancelar(Me)
                    Call Tb_Gnre.Close()

                    Tb_Gnre = Nothing
                    Exit Sub
                End If

                ' The existing row's CD_GNRE finds the title created by the earlier save.
                Dim Cd_Titulo As String = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "CD_LANCAMENTO", "TBL_FINANCEIRO_TITULOS_ARECEBER", "CD_GNRE = " & Tb_Gnre.Fields("CD_GNRE").Value, "", "")

                st_Status.Text = "Aguarde... Buscando Baixa Financeira daGNRE."
                Application.DoEvents()

                If IsNumeric(Cd_Titulo) Then
                    ' If the title has even one payment record, regeneration stops and the
                    ' transaction is cancelled before anything is deleted.
                    If Busca_Count("TBL_FINANCEIRO_TITULOS_ARECEBER_BAIXAS", "CD_LANCAMENTO = " & Cd_Titulo) > 0 Then
                        Call Transacao_Cancelar(Me)

                        Call MsgBox("GNRE já Possui Baixas Financeiras! Impossível Regerar.",
                                    vbExclamation + vbOKOnly,
                                    My.Application.Info.Title)

                        Call Tb_Gnre.Close()
                        Exit Sub
                    End If
                End If

                If IsNumeric(Cd_Titulo) Then
                    st_Status.Text = "Aguarde... Excluindo dados Financeiros da GNRE."
                    Application.DoEvents()

                    ' Rows that depend on the title are removed first, and the title header itself
                    ' is deleted last. That order keeps child rows from pointing to a header that
                    ' no longer exists partway through. Custos desdobrados are removed for origin
                    ' codes 4 and 2.
                    Call Deleta_RegTabela("TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS", "CD_LANCAMENTO", Cd_Titulo)
                    Call Deleta_RegTabela("TBL_FINANCEIRO_RECIBO", "CD_LANCAMENTO_CR", Cd_Titulo)

                    Call CnBanco.Execute("DELETE FROM DBO.TBL_BIBLIOTECA_DOCUMENTOS    WHERE (DS_FORM = '" & Me.Name & "' AND CD_REFERENCIA = " & Cd_Titulo & ")")
                    Call CnBanco.Execute("DELETE FROM DBO.TBL_CUSTOS_DESDOBRADOS       WHERE (CD_LANCAMENTO = " & Cd_Titulo & ") AND (CD_ORIGEM = 4)")
                    Call CnBanco.Execute("DELETE FROM DBO.TBL_CUSTOS_DESDOBRADOS       WHERE (CD_LANCAMENTO = " & Cd_Titulo & ") AND (CD_ORIGEM = 2)")
                    Call CnBanco.Execute("DELETE FROM DBO.TBL_ENTIDADES_LIMITE_CREDITO WHERE CD_LANCAMENTO_CR = " & Cd_Titulo)
                    Call CnBanco.Execute("DELETE FROM DBO.TBL_FINANCEIRO_TITULOS_ARECEBER  WHERE CD_LANCAMENTO = " & Cd_Titulo)
                End If

                st_Status.Text = "Aguarde... Excluindo GNRE."
                Application.DoEvents()

                ' The old GNRE row is deleted by invoice key. The still-open recordset then
                ' receives the new row through AddNew, so the new GNRE gets a fresh identity.
                Call CnBanco.Execute("DELETE FROM DBO.TBL_NOTAS_FATURAMENTO_GNRE WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)

                st_Status.Text = "Aguarde... Gravando Dados GNRE."
                Application.DoEvents()

                Tb_Gnre.AddNew()
                Tb_Gnre.Fields("CD_LANCAMENTO").Value = frm_Notas_Faturamento.lbl_Cod.Text
                Tb_Gnre.Fields("CD_CARTEIRA").Value = Me.txt_Carteira.Text
                Tb_Gnre.Fields("CD_FORMA_PAGAMENTO").Value = Me.txt_FrPagto.Text
                Tb_Gnre.Fields("CD_VENDEDOR").Value = Me.txt_Vendedor.Text

                If IsNumeric(Me.txt_Portador.Text) Then
                    Tb_Gnre.Fields("CD_PORTADOR").Value = Me.txt_Portador.Text
                Else
                    Tb_Gnre.Fields("CD_PORTADOR").Value = System.DBNull.Value
                End If

                Tb_Gnre.Fields("NR_DOCUMENTO").Value = Me.txt_Documento.Text
                Tb_Gnre.Fields("VL_BASE_CALCULO_GNRE").Value = CDbl(Me.txt_VlBase_Calculo.Text)
                Tb_Gnre.Fields("VL_GNRE").Value = CDbl(Me.txt_VlTitulo.Text)

                Tb_Gnre.Update()

                cd_gnre = Busca_Identity("TBL_NOTAS_FATURAMENTO_GNRE")
            End If

            Call Tb_Gnre.Close()

            Tb_Gnre = Nothing
            Tb_Gnre = Nothing

            ' lbl_Cod now holds the new GNRE code. The duplicate, boleto and history buttons check
            ' that it is numeric.
            Me.lbl_Cod.Text = cd_gnre

            st_Status.Text = "Aguarde... Gerando Cabeçalho Titulos a Receber."
            Application.DoEvents()

            ' Builds the title header from SEL_GERA_TITULOS_ARECEBER_NOTAS_FATURAMENTO for this
            ' invoice. The fixed origin is 31 and DT_LANCAMENTO is set to the emission date.
            ' Vendedor, carteira and forma de pagamento come from the form. The value goes through
            ' CDbl and then Replace turns the decimal comma into a dot for SQL, so 157,2 becomes
            ' 157.2.
            Call CnBanco.Execute("INSERT INTO DBO.TBL_FINANCEIRO_TITULOS_ARECEBER(" &
                                 "CD_GNRE, " &
                                 "CD_ORIGEM_DADOS, " &
                                 "CD_EMPRESA, " &
                                 "CD_FILIAL, " &
                                 "CD_CLIENTE, " &
                                 "CD_VENDEDOR, " &
                                 "CD_CARTEIRA, " &
                                 "CD_FORMA_PAGAMENTO, " &
                                 "CD_USUARIO, " &
                                 "CD_USUARIOAT, " &
                                 "DT_EMISSAO, " &
                                 "DT_LANCAMENTO, " &
                                 "NR_PARCELAS, " &
                                 "DS_OBS, " &
                                 "NR_DOCUMENTO, " &
                                 "VL_TITULO, " &
                                 "CD_MOEDA, " &
                                 "DS_ESPECIE) " &
                                 "SELECT " &
                                 "        " & cd_gnre & ", " &
                                 "31, " &
                                 "CD_EMPRESA, " &
                                 "CD_FILIAL, " &
                                 "CD_CLIENTE, " &
                                 Me.txt_Vendedor.Text & ", " &
                                 Me.txt_Carteira.Text & ", " &
                                 Me.txt_FrPagto.Text & ", " &
                                 "CD_USUARIO, " &
                                 "CD_USUARIOAT, " &
                                 "DT_EMISSAO, " &
                                 "DT_EMISSAO, " &
                                 "NR_PARCELAS, " &
                                 "'GNRE GERADO LANCAMENTO ' + CONVERT(VARCHAR, CD_LANCAMENTO) + " &
                                 "' Documento: ' + CONVERT(VARCHAR, NR_DOCUMENTO), " &
                                 "NR_DOCUMENTO, " &
                                 Replace(CDbl(Me.txt_VlTitulo.Text), ",", ".") & ", " &
                                 " CD_MOEDA, " &
                                 "'GNRE' " &
                                 "FROM DBO.SEL_GERA_TITULOS_ARECEBER_NOTAS_FATURAMENTO " &
                                 "WHERE CD_LANCAMENTO = " & frm_Notas_Faturamento.lbl_Cod.Text)

            ' This identity links each installment inserted below to the header just created.
            cd_lancamento = Busca_Identity("TBL_FINANCEIRO_TITULOS_ARECEBER")

            st_Status.Text = "Aguarde... Buscando Intervalos Forma Pagamento."
            Application.DoEvents()

            Dim vl_parcela As Double = 0
            Dim Resto As Double = 0
            Dim Tb_Pesquisa As ADODB.Recordset = New ADODB.Recordset
            Dim Ajuste_Centavo As Double = 0

            With Tb_Pesquisa
                .ActiveConnection = CnBanco
                .CursorLocation = 3
            End With

            ' Each row returned here becomes one installment. CD_ITEM becomes the installment
            ' number and NR_DIAS the offset from the invoice emission date.
            Dados = "SELECT CD_ITEM, " &
                    "NR_DIAS " &
                    "FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO_DIAS " &
                    "WHERE (CD_FORMA_PAGAMENTO = " & Me.txt_FrPagto.Text & ")"

            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Tb_Pesquisa, Dados)

            Dados = String.Empty

            ' A forma de pagamento with no day rows cannot produce installments, so the whole
            ' transaction is cancelled, including the GNRE row.
            If Tb_Pesquisa.RecordCount > 0 Then

                If Vlt > 0 Then
                    ' The total is split evenly and cut to two decimals, and the leftover is kept
                    ' in whole cents in Resto. Example: 100 over 3 rows gives 33.33 each with
                    ' Resto = 1. Example: 200 over 3 gives 66.67 each with Resto = −1.
                    vl_parcela = Format(Vlt / CDec(Tb_Pesquisa.RecordCount), "0.00")
                    vl_parcela = Strings.Left(vl_parcela, InStr(1, Format(vl_parcela, "Standard"), ",") + 2)
                    Resto = Format(Vlt - (vl_parcela * CDec(Tb_Pesquisa.RecordCount)), "0.00")
                    Resto = Math.Round(Resto * 100)
                End If

                ' A negative total leaves vl_parcela at 0, so no installments are inserted, yet
                ' the transaction below is still finalised.
                If vl_parcela > 0 Then
                    Do While Tb_Pesquisa.EOF = False
                        ' The leftover cents go one each to the first installments by
                        ' AbsolutePosition. In the first example the installments become 33.34,
                        ' 33.33, 33.33. In the second they become 66.66, 66.67, 66.67. Both add up
                        ' exactly to the total. When Resto is 0, Ajuste_Centavo stays at 0.
                        If Resto > 0 Then
                            If Resto >= Tb_Pesquisa.AbsolutePosition Then
                                Ajuste_Centavo = 0.01
                            Else
                                Ajuste_Centavo = 0
                            End If
                        ElseIf Resto < 0 Then
                            If (Resto * -1) >= Tb_Pesquisa.AbsolutePosition Then
                                Ajuste_Centavo = -0.01
                            Else
                                Ajuste_Centavo = 0
                            End If
                        End If

                        ' The due date is the invoice emission date plus NR_DIAS, formatted
                        ' yyyy/MM/dd and converted with CONVERT style 102. The amount goes through
                        ' Replace so its decimal separator is a dot.
                        Call CnBanco.Execute("INSERT INTO TBL_FINANCEIRO_TITULOS_ARECEBER_PARCELAS " &
                                             "(" &
                                             "    CD_LANCAMENTO, " &
                                             "    CD_CARTEIRA, " &
                                             "    CD_USUARIO, " &
                                             "    CD_USUARIOAT, " &
                                             "    NR_PARCELA, " &
                                             "    DT_VENCIMENTO, " &
                                             "    VL_PARCELA" &
                                             ") VALUES " &
                                             "(" &
                                             cd_lancamento & ", " &
                                             Me.txt_Carteira.Text & ", " &
                                             Codigo_Usuario & ", " &
                                             Codigo_Usuario & ", " &
                                             Tb_Pesquisa.Fields("CD_ITEM").Value &
                                             ", CONVERT(DATETIME, '" &
                                             Format(CDate(frm_Notas_Faturamento.txt_DtEmissao.Text).AddDays(Tb_Pesquisa.Fields("Nr_Dias").Value), "yyyy/MM/dd") & "',102), " &
                                             Replace(vl_parcela + Ajuste_Centavo, ",", ".") &
                                             ")")

                        Call Tb_Pesquisa.MoveNext()
                    Loop
                End If

                vl_parcela = 0
                Resto = 0
                Ajuste_Centavo = 0

                ' If the commit fails, the method returns without reloading the form or showing
                ' the success message.
                If Transacao_Finalizar(Me) = False Then
                    Call Tb_Pesquisa.Close()
                    Exit Sub
                End If

            Else
                Call Transacao_Cancelar(Me)

                Call MsgBox("GNRE não Pode ser Gerada!" & vbNewLine &
                            "Forma de Pagamento Configurada para não Gerar Parcelas Financeiras." & vbNewLine &
                            "Verifique o Cadastro [Menu / Financeiro / Cadastros / Forma de Pagamento]",
                            vbExclamation + vbOKOnly, My.Application.Info.Title)

                Call Tb_Pesquisa.Close()
                Exit Sub
            End If

            Call Tb_Pesquisa.Close()

            Tb_Pesquisa = Nothing
            Tb_Pesquisa = Nothing

            ' Localizar reloads from the database, so the form shows the values exactly as stored.
            ' Because a GNRE row now exists, the stored-row branch runs instead of a new
            ' calculation.
            Call Localizar()
            Call MsgBox("GNRE Gerada Com Sucesso!",
                        vbInformation + vbOKOnly, My.Application.Info.Title)

            st_Status.Text = "Pronto. Titulos Gerados com Sucesso."

            cd_lancamento = 0
        Catch ex As Exception
            ' The rollback is wrapped in its own Try, so an error while cancelling does not hide
            ' the original error reported by Trata_Erros.
            Try
                Call Transacao_Cancelar(Me)
            Catch exCancelar As Exception
            End Try

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' The toolbar buttons send their configured key through SendKeys, so the form's KeyDown
    ''' handler performs the action. Busca_Descricao_Tecla supplies the key name that goes inside
    ''' the braces.
    ''' </summary>
    Private Sub btn_Cancelar_Click(sender As Object, e As EventArgs) Handles btn_Cancelar.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Cancelar) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Ajuda) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_InfoTab) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The change history opens only for a saved GNRE. frm_Nome tells the search form which form's
    ''' log to show.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        If IsNumeric(Me.lbl_Cod.Text) Then
            frm_Nome = Me.Name

            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub

    ''' <summary>
    ''' ComFocus and SemFocus are paired on every input box in this form, with a hint text on focus.
    ''' </summary>
    Private Sub txt_Carteira_GotFocus(sender As Object, e As EventArgs) Handles txt_Carteira.GotFocus
        Call ComFocus(Me, Me.txt_Carteira, "Código da Carteira.", 1)
    End Sub

    Private Sub txt_Carteira_LostFocus(sender As Object, e As EventArgs) Handles txt_Carteira.LostFocus
        Call SemFocus(Me, Me.txt_Carteira, 1)
    End Sub

    Private Sub txt_Carteira_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Carteira.KeyPress
        ' Numeros returns the character code to use in place of the typed one, which keeps this
        ' box numeric.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Carteira_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Carteira.KeyDown
        Try
            ' The Cd_Campo_Pesq key opens the same lookup as the button beside the field.
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Carteira_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Three outcomes. Empty text sets the required-field error and clears the description. A
    ''' numeric code is looked up: when it is not found, e.Cancel keeps focus in the box.
    ''' Non-numeric text sets the error without cancelling. Text equal to txt_DescCampo skips all of
    ''' this.
    ''' </summary>
    Private Sub txt_Carteira_Validating(sender As Object, e As CancelEventArgs) Handles txt_Carteira.Validating
        Try
            If Me.txt_Carteira.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Carteira, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Me.lbl_Carteira.Text = ""
            ElseIf Me.txt_Carteira.Text <> txt_DescCampo Then

                If IsNumeric(Me.txt_Carteira.Text) Then
                    st_Status.Text = "Aguarde... Pesquisando Carteira."
                    Application.DoEvents()

                    Dim Tb_Carteira = New ADODB.Recordset
                    Tb_Carteira.ActiveConnection = CnBanco
                    Tb_Carteira.CursorLocation = 3

                    Dim Dados As String

                    If validarFiliaisCarteiraPagamento Then
                        Dados = ValidarFiliaisCarteira(CInt(Me.txt_Carteira.Text), False, False)
                    Else
                        ' Without branch validation, only carteiras with X_ATIVO = 1 are accepted.
                        Dados = "SELECT DS_CARTEIRA FROM DBO.TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = " & Me.txt_Carteira.Text & " AND (X_ATIVO = 1)"
                    End If

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Tb_Carteira, Dados)

                    Dados = String.Empty

                    If Tb_Carteira.RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Carteira, "Nenhuma Carteira com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        Me.lbl_Carteira.Text = Tb_Carteira.Fields("DS_CARTEIRA").Value
                        ' An empty message clears this control's error icon, which lets
                        ' Verifica_ErrorProvider pass for this field.
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    Call Tb_Carteira.Close()

                    Tb_Carteira = Nothing
                Else
                    Me.lbl_Carteira.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Carteira, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Carteira_Click(sender As Object, e As EventArgs) Handles btn_Carteira.Click
        Try
            ' The suffix on frm_Nome tells the shared search form which field of this form to fill
            ' with the chosen code.
            frm_Nome = Me.Name & "_Carteira"

            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_FrPagto_GotFocus(sender As Object, e As EventArgs) Handles txt_FrPagto.GotFocus
        Call ComFocus(Me, Me.txt_FrPagto, "Código da Forma de Pagamento.", 1)
    End Sub

    Private Sub txt_FrPagto_LostFocus(sender As Object, e As EventArgs) Handles txt_FrPagto.LostFocus
        Call SemFocus(Me, Me.txt_FrPagto, 1)
    End Sub

    Private Sub txt_FrPagto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_FrPagto.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_FrPagto_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_FrPagto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_FrPagto.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Same flow as the carteira validation. Without branch validation, only formas de pagamento
    ''' with X_SOMENTE_VENDA = 1 are accepted.
    ''' </summary>
    Private Sub txt_FrPagto_Validating(sender As Object, e As CancelEventArgs) Handles txt_FrPagto.Validating
        Try
            If Me.txt_FrPagto.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Me.lbl_FrPagto.Text = ""
            ElseIf Me.txt_FrPagto.Text <> txt_DescCampo Then
                If IsNumeric(Me.txt_FrPagto.Text) Then
                    st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento."
                    Application.DoEvents()

                    Dim Tb_FrPagto = New ADODB.Recordset
                    Tb_FrPagto.ActiveConnection = CnBanco
                    Tb_FrPagto.CursorLocation = 3

                    Dim dados As String

                    If validarFiliaisCarteiraPagamento Then
                        dados = ValidarFiliaisFormaPagamento(CInt(Me.txt_FrPagto.Text), True, False)
                    Else
                        dados = "SELECT DS_FORMA_PAGAMENTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = " & Me.txt_FrPagto.Text & " AND (X_SOMENTE_VENDA = 1)"
                    End If

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Tb_FrPagto, dados)

                    dados = String.Empty

                    If Tb_FrPagto.RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_FrPagto, "Nenhuma Forma de Pagamento com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        Me.lbl_FrPagto.Text = Tb_FrPagto.Fields("DS_FORMA_PAGAMENTO").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    Call Tb_FrPagto.Close()

                    Tb_FrPagto = Nothing
                Else
                    Me.lbl_FrPagto.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_FrPagto_Click(sender As Object, e As EventArgs) Handles btn_FrPagto.Click
        Try
            frm_Nome = Me.Name & "_FrPagto"

            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Vendedor_GotFocus(sender As Object, e As EventArgs) Handles txt_Vendedor.GotFocus
        Call ComFocus(Me, Me.txt_Vendedor, "Código do Vendedor.", 0)
    End Sub

    Private Sub txt_Vendedor_LostFocus(sender As Object, e As EventArgs) Handles txt_Vendedor.LostFocus
        Call SemFocus(Me, Me.txt_Vendedor, 1)
    End Sub

    Private Sub txt_Vendedor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Vendedor.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Vendedor_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Vendedor.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Vendedor_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow, but the vendedor must be an entity with X_VENDEDOR = 1, and
    ''' Get_Filtro_Entidade_Filial adds its extra condition to the WHERE clause.
    ''' </summary>
    Private Sub txt_Vendedor_Validating(sender As Object, e As CancelEventArgs) Handles txt_Vendedor.Validating
        Try
            If Me.txt_Vendedor.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Vendedor, "Código do Vendedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Me.lbl_Vendedor.Text = ""
            ElseIf Me.txt_Vendedor.Text <> txt_DescCampo Then

                If IsNumeric(Me.txt_Vendedor.Text) Then
                    st_Status.Text = "Aguarde... Pesquisando Vendedor."
                    Application.DoEvents()

                    Dim Tb_Vendedor = New ADODB.Recordset
                    Dim Dados As String

                    With Tb_Vendedor
                        .ActiveConnection = CnBanco
                        .CursorLocation = 3
                    End With

                    Dados = "SELECT DS_ENTIDADE " & _
                            "FROM DBO.TBL_ENTIDADES " & _
                            "WHERE CD_ENTIDADE = " & Me.txt_Vendedor.Text & " AND X_VENDEDOR = 1" & Get_Filtro_Entidade_Filial(Me)

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Tb_Vendedor, Dados)

                    Dados = String.Empty

                    If Tb_Vendedor.RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Vendedor, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        Me.lbl_Vendedor.Text = Tb_Vendedor.Fields("DS_ENTIDADE").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Vendedor, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    Call Tb_Vendedor.Close()

                    Tb_Vendedor = Nothing
                    Tb_Vendedor = Nothing
                Else
                    Me.lbl_Vendedor.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Vendedor, "Código do Vendedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Vendedor_Click(sender As Object, e As EventArgs) Handles btn_Vendedor.Click
        Try
            frm_Nome = Me.Name & "_Vendedor"
            ' The window title of the shared entity search is set before it opens, so it reads as
            ' a vendedor search.
            frm_PesqEntidades.Text = "Pesquisa Vendedores"

            Call Centra_Pesquisa(frm_PesqEntidades, "frm_Vendedor", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Documento_GotFocus(sender As Object, e As EventArgs) Handles txt_Documento.GotFocus
        Call ComFocus(Me, Me.txt_Documento, "Número do Documento Fiscal.", 0)
    End Sub

    Private Sub txt_Documento_LostFocus(sender As Object, e As EventArgs) Handles txt_Documento.LostFocus
        Call SemFocus(Me, Me.txt_Documento, 1)
    End Sub

    Private Sub txt_Documento_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Documento.KeyPress
        ' The documento box accepts only what Numeros allows and has no Validating handler. Its
        ' text is saved to NR_DOCUMENTO as typed.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Portador_GotFocus(sender As Object, e As EventArgs) Handles txt_Portador.GotFocus
        Call ComFocus(Me, Me.txt_Portador, "Código do Portador.", 1)
    End Sub

    Private Sub txt_Portador_LostFocus(sender As Object, e As EventArgs) Handles txt_Portador.LostFocus
        Call SemFocus(Me, Me.txt_Portador, 1)
    End Sub

    Private Sub txt_Portador_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Portador.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then Call btn_Portador_Click(sender, e)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Portador_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Portador.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' The portador is optional. Blank or non-numeric text clears both the description and the
    ''' error icon instead of flagging it. Only a numeric code that does not exist is rejected, and
    ''' then focus stays in the box.
    ''' </summary>
    Private Sub txt_Portador_Validating(sender As Object, e As CancelEventArgs) Handles txt_Portador.Validating
        Try
            If Me.txt_Portador.Text <> txt_DescCampo Then

                If IsNumeric(Me.txt_Portador.Text) Then
                    st_Status.Text = "Aguarde... Pesquisando Portador."
                    Application.DoEvents()

                    Dim Tb_Portador = New ADODB.Recordset
                    Dim Dados As String

                    With Tb_Portador
                        .ActiveConnection = CnBanco
                        .CursorLocation = 3
                    End With

                    Dados = "SELECT DS_PORTADOR " &
                            "FROM DBO.TBL_FINANCEIRO_PORTADOR " &
                            "WHERE CD_PORTADOR = " & Me.txt_Portador.Text

                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, Tb_Portador, Dados)

                    Dados = String.Empty

                    If Tb_Portador.RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Portador, "Nenhum Portador com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        Me.lbl_Portador.Text = Tb_Portador.Fields("DS_PORTADOR").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Portador, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    Call Tb_Portador.Close()

                    Tb_Portador = Nothing
                    Tb_Portador = Nothing
                Else
                    Me.lbl_Portador.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Portador, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Portador_Click(sender As Object, e As EventArgs) Handles btn_Portador.Click
        Try
            frm_Nome = Me.Name & "_Portador"

            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Financeiro_Portador", False, False)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlTitulo_GotFocus(sender As Object, e As EventArgs) Handles txt_VlTitulo.GotFocus
        Call ComFocus(Me, Me.txt_VlTitulo, "Valor do Título.", 0)
    End Sub

    Private Sub txt_VlTitulo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlTitulo.KeyPress
        ' NumerosD also receives the current text, so whether a typed character is accepted can
        ' depend on what the box already contains.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlTitulo_LostFocus(sender As Object, e As EventArgs) Handles txt_VlTitulo.LostFocus
        Call SemFocus(Me, Me.txt_VlTitulo, 1)
    End Sub

    ''' <summary>
    ''' Formata_Campos normalises the box first, so the comparison below always works on a number.
    ''' This handler only clears an error icon for a positive value. It never sets an icon or
    ''' cancels, so a zero value is caught later by the check in btn_Salvar_Click.
    ''' </summary>
    Private Sub txt_VlTitulo_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlTitulo.Validating
        Try
            Call Formata_Campos()

            If Me.txt_VlTitulo.Text > 0 Then
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_VlTitulo, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_VlBase_Calculo_GotFocus(sender As Object, e As EventArgs) Handles txt_VlBase_Calculo.GotFocus
        Call ComFocus(Me, Me.txt_VlBase_Calculo, "Valor da Base de Cálculo.", 0)
    End Sub

    Private Sub txt_VlBase_Calculo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlBase_Calculo.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub

    Private Sub txt_VlBase_Calculo_LostFocus(sender As Object, e As EventArgs) Handles txt_VlBase_Calculo.LostFocus
        Call SemFocus(Me, Me.txt_VlBase_Calculo, 1)
    End Sub

    Private Sub txt_VlBase_Calculo_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlBase_Calculo.Validating
        Try
            Call Formata_Campos()

            If Me.txt_VlBase_Calculo.Text > 0 Then
                Call Provider_Erro(frm_Principal.ErrorProvider, Me.txt_VlBase_Calculo, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the boleto form for the saved GNRE, but only if the carteira's X_IMPRIME_BOLETO flag
    ''' allows it.
    ''' </summary>
    Private Sub btn_Boleto_Click(sender As Object, e As EventArgs) Handles btn_Boleto.Click
        Try
            If Not IsNumeric(Me.lbl_Cod.Text) Then
                Call MsgBox("GNRE ainda não foi Gerada!",
                            vbExclamation + vbOKOnly, My.Application.Info.Title)
                Exit Sub
            End If

            st_Status.Text = "Aguarde... Verificando se Carteira Gera Boleto."
            Application.DoEvents()

            ' CLng raises an error on a blank carteira, which goes to the Catch. The looked-up
            ' value is converted implicitly to Boolean.
            Dim Sn_Boleto As Boolean = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, "X_IMPRIME_BOLETO", "TBL_FINANCEIRO_CARTEIRA", "CD_CARTEIRA = " & CLng(Me.txt_Carteira.Text), "", "")

            If Sn_Boleto = False Then
                Call MsgBox("A Carteira Atual não Permite Impressão de Boletos.",
                            vbExclamation + vbOKOnly, My.Application.Info.Title)
                Exit Sub
            End If

            ' frm_Chamou is set to the bare form name, which tells the boleto form which caller to
            ' serve.
            frm_Chamou = Me.Name

            Call Centra_Pesquisa_Sem_Maximizar(frm_Financeiro_Boletos)

            st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Duplicata_Click(sender As Object, e As EventArgs) Handles btn_Duplicata.Click
        Try
            ' Relatorio_Duplicata has its own error handling. This outer Try covers only the call
            ' itself.
            Call Relatorio_Duplicata()
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub
End Class
