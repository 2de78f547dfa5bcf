' Records a GNRE linked to the purchase invoice entry open in frm_NotaFiscal_Entrada and turns it
' into a payable title with installments. When the form is shown, Localizar fills the fields from
' the saved GNRE view row for that entry, or copies supplier, wallet, payment form, document and
' GNRE amounts from the invoice form when none exists. The carteira, forma de pagamento, portador
' and fornecedor boxes check their codes against the database as focus leaves them, setting or
' clearing marks on frm_Principal.ErrorProvider. btn_Salvar_Click checks those marks, then, inside
' one transaction, writes or rewrites the GNRE row, inserts the title header and splits VL_GNRE
' over the payment form's day rows. It finally calls Localizar again to show what was stored.
Imports ADODB
Imports Mivorio.Empresarial

Public Class frm_Financeiro_GNRE_CP

#Region "Declaração de Variáveis"

    ''' <summary>
    ''' Recordset given the shared CnBanco connection and a client cursor in Load, and closed in
    ''' FormClosed when its State shows it open.
    ''' </summary>
    Dim TbUsuarios_Teclas As New ADODB.Recordset
    ''' <summary>
    ''' Snapshots of the screen values taken through Carrega_Vetor_Dados_Tela; Controla_Botoes
    ''' resets both to one-element arrays, so the Length &gt; 1 test in mode 4 only passes once a
    ''' real snapshot has been taken.
    ''' </summary>
    Dim Vetor_Dados_Atual(0), Vetor_Dados_Anterior(0) As String


    ' Lista de Variavel para Armazenar configuração do SISTEMA PAGAMENTO X CARTEIRA X FORMAS PAGAMENTO X FILIAIS
    Dim validarFiliaisCarteiraPagamento As Boolean = False

#End Region

#Region "Declaração de Procedimentos"

    ''' <summary>
    ''' Points the menu bar at frm_Principal's shared image list and gives each toolbar button a
    ''' fixed index from it, so these indexes must stay in line with the order of that list.
    ''' </summary>
    Private Sub Carrega_Imagens()

        Try

            bar_Menu.ImageList = frm_Principal.img_Menus

            btn_Executar.Image = frm_Principal.img_Menus.Images(20)
            btn_Cancelar.Image = frm_Principal.img_Menus.Images(6)
            btn_Ajuda.Image = frm_Principal.img_Menus.Images(7)
            btn_Informacao.Image = frm_Principal.img_Menus.Images(8)
            btn_Sair.Image = frm_Principal.img_Menus.Images(9)

            btn_Historico_Alteracoes.Image = frm_Principal.img_Menus.Images(96)

        Catch ex As Exception
            ' Every handler in this form ends with this same catch: the exception message plus the
            ' current method name, read by reflection, goes to Trata_Erros together with this
            ' form's name.
            Call Trata_Erros(ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Switches the form between states by Comando: 1 enables fields and the run and cancel buttons
    ''' and wipes the snapshots and error marks, 3 enables fields and buttons without touching the
    ''' snapshots, 4 disables them and stores a screen snapshot. Any other value only updates the
    ''' status text.
    ''' </summary>
    Private Sub Controla_Botoes(ByVal Comando As Byte)

        Try

            st_Status.Text = "Aguarde... Configurando Menu."
            ' DoEvents lets the status bar repaint before the work that follows; the same pattern
            ' comes before each slow step in this form.
            Application.DoEvents()

            Select Case Comando
                Case 1                              ' Modo Inicial

                    Call Habilita_Campo(1, Me)

                    btn_Executar.Enabled = True
                    btn_Cancelar.Enabled = True

                    ' New String(0) {} has one element, so Length stays 1 and the save in mode 4
                    ' is skipped until a previous snapshot exists.
                    Vetor_Dados_Atual = New String(0) {}
                    Vetor_Dados_Anterior = New String(0) {}

                    frm_Principal.ErrorProvider.Clear()

                Case 3                              ' Modo Edição

                    Call Habilita_Campo(1, Me)

                    btn_Executar.Enabled = True
                    btn_Cancelar.Enabled = True

                Case 4                              ' Botao Inativos

                    Call Habilita_Campo(2, Me)

                    btn_Executar.Enabled = False
                    btn_Cancelar.Enabled = False

                    frm_Principal.ErrorProvider.Clear()

                    ' Takes the current screen values; when a previous snapshot longer than one
                    ' element exists, both go to Grava_Vetor_Dados_Tela under TBL_TECLAS_USUARIO
                    ' and frm_Usuarios.lbl_Cod, then the current snapshot becomes the previous one
                    ' for the next call.
                    Vetor_Dados_Atual = Carrega_Vetor_Dados_Tela(Me)
                    If Vetor_Dados_Anterior.Length > 1 Then
                        Call Grava_Vetor_Dados_Tela(Me, "TBL_TECLAS_USUARIO", frm_Usuarios.lbl_Cod.Text, Vetor_Dados_Atual, Vetor_Dados_Anterior)
                    End If
                    Vetor_Dados_Anterior = Vetor_Dados_Atual

            End Select

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Puts the form back in its initial state: Type_Cast runs first, then Controla_Botoes(1)
    ''' enables fields and clears the snapshots and error marks.
    ''' </summary>
    Private Sub Cancelar()

        Try

            Call Type_Cast(Me)                       ' Muda TabStop False para ultimo form aberto

            Call Controla_Botoes(1)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Normalises both money boxes: anything IsNumeric rejects, an empty box included, becomes 0,
    ''' then Format Standard gives two decimals with group separators. Under a comma-decimal culture
    ''' '1234,5' becomes '1.234,50' and 'abc' becomes '0,00'. The CDbl calls in the Validating
    ''' handlers and in btn_Salvar_Click parse the text this leaves.
    ''' </summary>
    Private Sub Formata_Campos()

        Try

            st_Status.Text = "Aguarde... Formatando Campos."
            Application.DoEvents()

            If Not IsNumeric(txt_VlTitulo.Text) Then
                txt_VlTitulo.Text = 0
            End If

            If Not IsNumeric(txt_VlBase_Calculo.Text) Then
                txt_VlBase_Calculo.Text = 0
            End If

            ' Format on a string that IsNumeric accepts converts it to a number first, so the
            ' result follows the current culture's decimal and group separators.
            txt_VlTitulo.Text = Format(txt_VlTitulo.Text, "Standard")
            txt_VlBase_Calculo.Text = Format(txt_VlBase_Calculo.Text, "Standard")

            st_Status.Text = "Pronto."

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "Declaração de Eventos de Formulários"

    ''' <summary>
    ''' Closes the form's recordset only when State = 1, the ADO open state, since closing a closed
    ''' recordset raises an error; then it drops the reference and hands the form to Libera_Form.
    ''' </summary>
    Private Sub frm_Financeiro_GNRE_CP_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

        Try
            If TbUsuarios_Teclas.State = 1 Then
                TbUsuarios_Teclas.Close()
            End If
            TbUsuarios_Teclas = Nothing

            Call Libera_Form(Me)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Handles the shortcut codes held in Cd_Cancelar, Cd_InfoTab and Cd_Sair only when Shift is
    ''' not held; the toolbar buttons send these same keys through SendKeys.
    ''' </summary>
    Private Sub frm_Financeiro_GNRE_CP_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        Try

            If e.KeyCode = Cd_Cancelar And Not e.Shift Then
                e.Handled = False
                ' Focus moves to txt_Carteira only when that box is enabled, since Focus on a
                ' disabled control does nothing, and this happens before Cancelar resets the form.
                If txt_Carteira.Enabled Then
                    txt_Carteira.Focus()
                End If
                Call Cancelar()

            ElseIf e.KeyCode = Cd_InfoTab And Not e.Shift Then
                e.Handled = False
                Call Informacao_Tabelas(Me, "TBL_TECLAS_USUARIO", "")

            ElseIf e.KeyCode = Cd_Sair And Not e.Shift Then
                e.Handled = False
                Me.Close()

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Passes each form-level key press, with its event args, to Enter_Tab.
    ''' </summary>
    Private Sub frm_Financeiro_GNRE_CP_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress

        Try

            Call Enter_Tab(Me, e)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Runs once the form is visible: Type_Cast, then Localizar loads the GNRE for the entry open
    ''' in frm_NotaFiscal_Entrada, so that form must already hold a numeric entry code in lbl_Cod.
    ''' </summary>
    Private Sub frm_Financeiro_GNRE_CP_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown

        Try

            Call Type_Cast(Me)

            Call Localizar()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Order of setup: menu tips, images and saved configuration prepare the controls, then
    ''' Cria_TxtFoco runs, then the form-level recordset gets CnBanco with a client cursor, and last
    ''' the branch setting is read into validarFiliaisCarteiraPagamento.
    ''' </summary>
    Private Sub frm_Financeiro_GNRE_CP_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        Try
            Call Dicas_BarraMenu(Me, bar_Menu)

            Call Carrega_Imagens()

            Call Carrega_Configuracoes_Formulario(Me)

            Call Cria_TxtFoco(Me)

            TbUsuarios_Teclas.ActiveConnection = CnBanco
            TbUsuarios_Teclas.CursorLocation = CursorLocationEnum.adUseClient

            ' Carrega Configuração do SISTEMA PAGAMENTO X CARTEIRA X FORMAS PAGAMENTO X FILIAIS
            validarFiliaisCarteiraPagamento = retornarValorConsulta(Of Boolean)("SELECT X_VALIDAR_CLIENTES_FILIAL FROM TBL_CONFIGURACOES_PADRAO_SISTEMA", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & _
                            "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "Declaração de Procedimentos dos Botões"

    ''' <summary>
    ''' Fills the screen for the entry whose code is in frm_NotaFiscal_Entrada.lbl_Cod. With a row
    ''' in the GNRE view, each code and amount is copied only when IsNumeric, and each description
    ''' only when not DBNull, so a null column leaves its box as it was. With no row, values come
    ''' from the invoice form's own boxes and labels, and lbl_Cod keeps its current text. Either way
    ''' Formata_Campos ends by turning both amounts into two-decimal text.
    ''' </summary>
    Private Sub Localizar()

        Try
            st_Status.Text = "Aguarde... Pesquisando se GNRE."
            Application.DoEvents()

            Dim TbLocal As New ADODB.Recordset
            Dim SQL As String = ""

            With TbLocal
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' The entry code is concatenated straight into the statement, so it must be a numeric
            ' string for the SQL to be valid.
            SQL = "SELECT * FROM DBO.SEL_COMPRAS_NOTAFISCAL_ENTRADA_GNRE WHERE CD_ENTRADA = " & frm_NotaFiscal_Entrada.lbl_Cod.Text
            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, TbLocal, SQL)

            SQL = String.Empty

            ' RecordCount can be trusted here because the cursor is client-side; with a server
            ' cursor ADO may report -1.
            If TbLocal.RecordCount > 0 Then

                ' IsNumeric returns False for DBNull, so this one test both skips null columns and
                ' keeps non-numeric text out of the box.
                If IsNumeric(TbLocal.Fields("CD_GNRE").Value) Then
                    lbl_Cod.Text = TbLocal.Fields("CD_GNRE").Value
                End If

                If IsNumeric(TbLocal.Fields("CD_CARTEIRA").Value) Then
                    txt_Carteira.Text = TbLocal.Fields("CD_CARTEIRA").Value
                End If

                If IsNumeric(TbLocal.Fields("CD_FORMA_PAGAMENTO").Value) Then
                    txt_FrPagto.Text = TbLocal.Fields("CD_FORMA_PAGAMENTO").Value
                End If

                If IsNumeric(TbLocal.Fields("CD_PORTADOR").Value) Then
                    txt_Portador.Text = TbLocal.Fields("CD_PORTADOR").Value
                End If

                If IsNumeric(TbLocal.Fields("CD_ENTIDADE").Value) Then
                    txt_Fornecedor.Text = TbLocal.Fields("CD_ENTIDADE").Value
                End If

                If IsNumeric(TbLocal.Fields("NR_DOCUMENTO").Value) Then
                    txt_Documento.Text = TbLocal.Fields("NR_DOCUMENTO").Value
                End If

                If IsNumeric(TbLocal.Fields("VL_BASE_CALCULO_GNRE").Value) Then
                    txt_VlBase_Calculo.Text = TbLocal.Fields("VL_BASE_CALCULO_GNRE").Value
                End If

                If IsNumeric(TbLocal.Fields("VL_GNRE").Value) Then
                    txt_VlTitulo.Text = TbLocal.Fields("VL_GNRE").Value
                End If

                ' Descriptions are text, so only DBNull is tested; an empty string is copied as it
                ' is.
                If Not IsDBNull(TbLocal.Fields("DS_CARTEIRA").Value) Then
                    lbl_Carteira.Text = TbLocal.Fields("DS_CARTEIRA").Value
                End If

                If Not IsDBNull(TbLocal.Fields("DS_FORMA_PAGAMENTO").Value) Then
                    lbl_FrPagto.Text = TbLocal.Fields("DS_FORMA_PAGAMENTO").Value
                End If

                If Not IsDBNull(TbLocal.Fields("DS_PORTADOR").Value) Then
                    lbl_Portador.Text = TbLocal.Fields("DS_PORTADOR").Value
                End If

                If Not IsDBNull(TbLocal.Fields("DS_ENTIDADE").Value) Then
                    lbl_Fornecedor.Text = TbLocal.Fields("DS_ENTIDADE").Value
                End If

            Else

                ' No GNRE yet: defaults come from the invoice screen; the portador box is not
                ' copied and keeps whatever it held.
                txt_Fornecedor.Text = frm_NotaFiscal_Entrada.txt_Fornecedor.Text
                lbl_Fornecedor.Text = frm_NotaFiscal_Entrada.lbl_Fornecedor.Text

                txt_Carteira.Text = frm_NotaFiscal_Entrada.txt_Carteira.Text
                lbl_Carteira.Text = frm_NotaFiscal_Entrada.lbl_Carteira.Text

                txt_FrPagto.Text = frm_NotaFiscal_Entrada.txt_FrPagto.Text
                lbl_FrPagto.Text = frm_NotaFiscal_Entrada.lbl_FrPagto.Text

                txt_Documento.Text = frm_NotaFiscal_Entrada.txt_Documento.Text

                ' Base and value come from the invoice form's ed_VlBaseICMSST_GNRE and
                ' ed_VlICMSST_GNRE boxes, and Formata_Campos below reformats them.
                txt_VlBase_Calculo.Text = frm_NotaFiscal_Entrada.ed_VlBaseICMSST_GNRE.Text

                txt_VlTitulo.Text = frm_NotaFiscal_Entrada.ed_VlICMSST_GNRE.Text

            End If

            ' Both branches reach this close unless an exception jumps to the catch.
            TbLocal.Close()
            TbLocal = Nothing

            Call Formata_Campos()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & _
                            "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Generates the GNRE and its payable title. Required fields are marked first, and any mark
    ''' left on the form stops the save; then the user confirms, a zero total is refused, and one
    ''' transaction covers the GNRE row, the title header from the entry's view and one installment
    ''' per day row of the payment form. The screen is reloaded with Localizar at the end.
    ''' </summary>
    Private Sub btn_Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Executar.Click

        Try

            Dim Parcelas As Double
            Dim cd_lancamento, cd_GNRE As Long
            Dim Valor_Total As Double
            Dim Vl_Parcela, Vl_Centavos, Vl_Ajuste As Double

            ' Verifica Campos Obrigatórios
            If Not IsNumeric(txt_Documento.Text) Then
                ' These four checks only add error marks; the decision to stop is taken once below
                ' by Verifica_ErrorProvider, which reads the same shared ErrorProvider where the
                ' Validating handlers also place their marks.
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Documento, "Número do Documento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_Fornecedor.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Fornecedor, "Código da Fornecedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_Carteira.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            If Not IsNumeric(txt_FrPagto.Text) Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

            ' Stops before any confirmation or database work when marks remain; Seta_Foco_Erro is
            ' then called with the same provider and this form.
            If Verifica_ErrorProvider(Me, frm_Principal.ErrorProvider) Then
                MsgBox("Existem Campos que ainda não Foram Válidados. Favor Corrigir!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Call Seta_Foco_Erro(frm_Principal.ErrorProvider, Me)
                Exit Sub
            End If

            Vl_Parcela = 0
            Vl_Centavos = 0

            If MsgBox("Confirma Gerar Financeiro da GNRE?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then
                Exit Sub
            End If

            ' Implicit conversion of the formatted text, such as '1.234,50' under a comma-decimal
            ' culture, gives 1234.5; a zero total stops here before the transaction begins, so
            ' nothing has to be rolled back.
            Valor_Total = txt_VlTitulo.Text

            If Valor_Total = 0 Then
                MsgBox("Valor Total Igual a Zero.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                Exit Sub
            End If

            Parcelas = 0

            cd_lancamento = 0
            cd_GNRE = 0

            ' Every write from here on belongs to one transaction; if Transacao_Iniciar returns
            ' False nothing has been written yet and the method simply returns.
            If Not Transacao_Iniciar(Me) Then Exit Sub

            ' Gera GNRE
            st_Status.Text = "Aguarde... Verificando GNRE."
            Application.DoEvents()

            Dim TbLocal As New ADODB.Recordset
            Dim SQL As String = ""

            With TbLocal
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            SQL = "SELECT * FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_GNRE WHERE CD_ENTRADA = " & frm_NotaFiscal_Entrada.lbl_Cod.Text
            ' Opened with cursor type 2 and lock type 3 (adOpenDynamic, adLockOptimistic) on the
            ' ActiveConnection set above, so AddNew and Update can write through this recordset;
            ' with a client cursor location ADO provides a static cursor.
            TbLocal.Open(SQL, , 2, 3)

            SQL = String.Empty

            ' No GNRE for this entry yet: a new row is added with the screen values, and its
            ' identity is read back for the title.
            If TbLocal.RecordCount <= 0 Then

                st_Status.Text = "Aguarde... Gravando Dados GNRE."
                Application.DoEvents()

                TbLocal.AddNew()
                ' CD_ENTRADA links the GNRE to the invoice entry; Localizar and the regeneration
                ' delete both find the row again by this key.
                TbLocal.Fields("CD_ENTRADA").Value = frm_NotaFiscal_Entrada.lbl_Cod.Text
                TbLocal.Fields("CD_ENTIDADE").Value = txt_Fornecedor.Text

                TbLocal.Fields("CD_CARTEIRA").Value = txt_Carteira.Text
                TbLocal.Fields("CD_FORMA_PAGAMENTO").Value = txt_FrPagto.Text
                ' Portador is optional: a non-numeric or empty box is stored as NULL, matching the
                ' IIf used for the title below.
                If IsNumeric(txt_Portador.Text) Then
                    TbLocal.Fields("CD_PORTADOR").Value = txt_Portador.Text
                Else
                    TbLocal.Fields("CD_PORTADOR").Value = DBNull.Value
                End If

                TbLocal.Fields("NR_DOCUMENTO").Value = txt_Documento.Text

                ' CDbl parses the Standard-formatted text, so both amounts are stored as numbers
                ' rather than as strings.
                TbLocal.Fields("VL_BASE_CALCULO_GNRE").Value = CDbl(txt_VlBase_Calculo.Text)
                TbLocal.Fields("VL_GNRE").Value = CDbl(txt_VlTitulo.Text)

                TbLocal.Update()

                ' The identity is read right after Update, before any other insert, and becomes
                ' cd_GNRE, which later goes into lbl_Cod and the title's CD_GNRE column.
                cd_GNRE = Busca_Identity("TBL_COMPRAS_NOTAFISCAL_ENTRADA_GNRE")

            Else

                Call MsgBox("Já Existe uma GNRE para o Lançamento Atual!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)

                ' DefaultButton2 makes No the default answer, so pressing Enter keeps the existing
                ' GNRE; No rolls back through Transacao_Cancelar and closes the recordset before
                ' returning.
                If MsgBox("Confirma Regerar a GNRE?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, My.Application.Info.Title) = MsgBoxResult.No Then
                    Call Transacao_Cancelar(Me)

                    ' Fecha Conexão com banco de Dados
                    TbLocal.Close()
                    TbLocal = Nothing
                    Exit Sub
                Else

                    Dim cd_Lancamento_Apagar As String = ""

                    ' Finds the payable title made from this GNRE by its CD_GNRE; when none is
                    ' found the result is not numeric, so both the baixa check and the deletions
                    ' below are skipped and only the GNRE row is replaced.
                    cd_Lancamento_Apagar = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, _
                                                                "CD_LANCAMENTO", _
                                                                "TBL_FINANCEIRO_TITULOS_APAGAR", _
                                                                "CD_GNRE = " & TbLocal.Fields("CD_GNRE").Value, "", "")

                    ' Verifica se já Existe uma Baixa Financeira para o Titulo
                    st_Status.Text = "Aguarde... Buscando Baixa Financeira daGNRE."
                    Application.DoEvents()

                    ' AndAlso keeps Busca_Count from running with a non-numeric code; any baixa on
                    ' the title blocks regeneration, the transaction is cancelled and nothing is
                    ' changed.
                    If IsNumeric(cd_Lancamento_Apagar) AndAlso Busca_Count("TBL_FINANCEIRO_TITULOS_APAGAR_BAIXAS", _
                                                                             "CD_LANCAMENTO = " & cd_Lancamento_Apagar) > 0 Then
                        Call Transacao_Cancelar(Me)

                        Call MsgBox("GNRE já Possui Baixas Financeiras! Impossível Regerar.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)

                        ' Fecha Conexão com banco de Dados
                        TbLocal.Close()
                        TbLocal = Nothing
                        Exit Sub
                    End If

                    If IsNumeric(cd_Lancamento_Apagar) Then

                        ' Rows tied to the old title go first: installments, receipts linked by
                        ' CD_LANCAMENTO_CP, document-library rows stored under this form's name
                        ' with the title code as reference, and cost-split rows with CD_ORIGEM 3
                        ' and 1. The title row itself is deleted last, after every table that
                        ' refers to its CD_LANCAMENTO.
                        st_Status.Text = "Aguarde... Excluindo dados Financeiros da GNRE."
                        Application.DoEvents()

                        ' Apaga Parcelas do Título
                        Call Deleta_RegTabela("TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS", "CD_LANCAMENTO", cd_Lancamento_Apagar)

                        ' Apaga Recibo
                        Call Deleta_RegTabela("TBL_FINANCEIRO_RECIBO", "CD_LANCAMENTO_CP", cd_Lancamento_Apagar)

                        ' Apaga Anexos
                        Call CnBanco.Execute("DELETE FROM DBO.TBL_BIBLIOTECA_DOCUMENTOS " & _
                                                "   WHERE (DS_FORM = '" & Me.Name & "' AND " & _
                                                                       "CD_REFERENCIA = " & cd_Lancamento_Apagar & ")")

                        ' Apaga Desdobramentos Financeiro 
                        Call CnBanco.Execute("DELETE FROM DBO.TBL_CUSTOS_DESDOBRADOS " & _
                                             "      WHERE (CD_LANCAMENTO = " & cd_Lancamento_Apagar & ") AND (CD_ORIGEM = 3)")

                        ' Apaga Desdobramentos Entrada de Estoque 
                        Call CnBanco.Execute("DELETE FROM DBO.TBL_CUSTOS_DESDOBRADOS " & _
                                             "      WHERE (CD_LANCAMENTO = " & cd_Lancamento_Apagar & ") AND (CD_ORIGEM = 1)")

                        ' Apaga Título
                        Call CnBanco.Execute("DELETE FROM DBO.TBL_FINANCEIRO_TITULOS_APAGAR " & _
                                             " WHERE CD_LANCAMENTO = " & cd_Lancamento_Apagar)

                    End If

                    ' The old GNRE row is deleted by CD_ENTRADA with a separate statement, then a
                    ' new one is added through TbLocal, and cd_GNRE is read again after that
                    ' insert.
                    st_Status.Text = "Aguarde... Excluindo GNRE."
                    Application.DoEvents()

                    ' Apaga GNRE
                    Call CnBanco.Execute("DELETE FROM DBO.TBL_COMPRAS_NOTAFISCAL_ENTRADA_GNRE WHERE CD_ENTRADA = " & frm_NotaFiscal_Entrada.lbl_Cod.Text)

                    st_Status.Text = "Aguarde... Gravando Dados GNRE."
                    Application.DoEvents()

                    ' GRava GNRE
                    TbLocal.AddNew()
                    TbLocal.Fields("CD_ENTRADA").Value = frm_NotaFiscal_Entrada.lbl_Cod.Text
                    TbLocal.Fields("CD_ENTIDADE").Value = txt_Fornecedor.Text

                    TbLocal.Fields("CD_CARTEIRA").Value = txt_Carteira.Text
                    TbLocal.Fields("CD_FORMA_PAGAMENTO").Value = txt_FrPagto.Text
                    If IsNumeric(txt_Portador.Text) Then
                        TbLocal.Fields("CD_PORTADOR").Value = txt_Portador.Text
                    Else
                        TbLocal.Fields("CD_PORTADOR").Value = DBNull.Value
                    End If

                    TbLocal.Fields("NR_DOCUMENTO").Value = txt_Documento.Text

                    TbLocal.Fields("VL_BASE_CALCULO_GNRE").Value = CDbl(txt_VlBase_Calculo.Text)
                    TbLocal.Fields("VL_GNRE").Value = CDbl(txt_VlTitulo.Text)

                    TbLocal.Update()

                    cd_GNRE = Busca_Identity("TBL_COMPRAS_NOTAFISCAL_ENTRADA_GNRE")

                End If

            End If

            ' Fecha Recordset
            TbLocal.Close()
            TbLocal = Nothing

            ' lbl_Cod now holds the GNRE code, which also lets the history button's IsNumeric test
            ' pass.
            lbl_Cod.Text = cd_GNRE

            ' The title header is built with INSERT ... SELECT from
            ' SEL_GERA_TITULOS_APAGAR_COMPRAS_NOTAFISCAL_ENTRADA for this entry: company, branch,
            ' issue date (used for both DT_EMISSAO and DT_LANCAMENTO), NR_PARCELAS and
            ' NR_DOCUMENTO come from that view, while GNRE code, origin 31, supplier, wallet,
            ' payment form, user and portador come from this form. The amount's decimal comma is
            ' replaced by a point, so 1234,5 becomes 1234.5 and SQL reads a number. If the view
            ' has no row for the entry, no title is inserted.
            st_Status.Text = "Aguarde... Gerando Cabeçalho Titulos a Pagar."
            Application.DoEvents()

            ' Gera Título
            CnBanco.Execute("INSERT INTO DBO.TBL_FINANCEIRO_TITULOS_APAGAR(CD_GNRE" & _
                                "     , CD_ORIGEM_DADOS" & _
                                "     , CD_EMPRESA" & _
                                "     , CD_FILIAL" & _
                                "     , CD_FORNECEDOR" & _
                                "     , CD_CARTEIRA" & _
                                "     , CD_FORMA_PAGAMENTO" & _
                                "     , CD_USUARIO" & _
                                "     , CD_USUARIOAT" & _
                                "     , CD_PORTADOR" & _
                                "     , DT_EMISSAO" & _
                                "     , DT_LANCAMENTO" & _
                                "     , NR_PARCELAS" & _
                                "     , DS_OBS" & _
                                "     , NR_DOCUMENTO" & _
                                "     , VL_TITULO" & _
                                "     , DS_ESPECIE) " & _
                            "SELECT " & cd_GNRE & ", 31" & _
                                "     , CD_EMPRESA" & _
                                "     , CD_FILIAL" & _
                                "     , " & txt_Fornecedor.Text & _
                                "     , " & txt_Carteira.Text & _
                                "     , " & txt_FrPagto.Text & _
                                "     , " & Codigo_Usuario & _
                                "     , " & Codigo_Usuario & _
                                "     , " & IIf(IsNumeric(txt_Portador.Text), txt_Portador.Text, "NULL") & _
                                "     , DT_EMISSAO" & _
                                "     , DT_EMISSAO" & _
                                "     , NR_PARCELAS" & _
                                "     , 'GNRE GERADO LANCAMENTO ' + CONVERT(VARCHAR, CD_ENTRADA) + ' Documento: ' + CONVERT(VARCHAR, NR_DOCUMENTO)" & _
                                "     , NR_DOCUMENTO" & _
                                "     , " & Replace(CDbl(txt_VlTitulo.Text), ",", ".") & _
                                "     , 'GNRE' " & _
                              "  FROM DBO.SEL_GERA_TITULOS_APAGAR_COMPRAS_NOTAFISCAL_ENTRADA " & _
                             " WHERE CD_ENTRADA = " & frm_NotaFiscal_Entrada.lbl_Cod.Text)

            ' Read right after the title insert; it supplies CD_LANCAMENTO for every installment
            ' row.
            cd_lancamento = Busca_Identity("TBL_FINANCEIRO_TITULOS_APAGAR")

            st_Status.Text = "Aguarde... Buscando Intervalos Forma Pagamento."
            Application.DoEvents()

            Dim tb_FrmPagto As New ADODB.Recordset
            With tb_FrmPagto
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' Each row of TBL_FINANCEIRO_FORMAS_PAGAMENTO_DIAS for the payment form becomes one
            ' installment: CD_ITEM is its number and NR_DIAS its offset from the invoice issue
            ' date. With no rows the whole generation is rolled back below.
            SQL = "SELECT CD_ITEM, NR_DIAS FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO_DIAS WHERE (CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text & ")"
            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, tb_FrmPagto, SQL)

            SQL = String.Empty

            If tb_FrmPagto.RecordCount > 0 Then

                ' Verifica Valor Parcela e Centavos
                If Valor_Total > 0 Then

                    ' Splits the total into equal parts rounded to cents: 100,00 over 3 rows gives
                    ' 33,33. The next line then cuts the value to at most two decimals by keeping
                    ' its text up to two characters past the comma found in its Standard form,
                    ' which relies on a comma decimal separator.
                    Vl_Parcela = CDbl(Format((Valor_Total / tb_FrmPagto.RecordCount), "0.00"))
                    Vl_Parcela = CDbl(Microsoft.VisualBasic.Left(Vl_Parcela, InStr(1, Format(Vl_Parcela, "Standard"), ",", CompareMethod.Binary) + 2))

                    ' Vl_Centavos holds the leftover after the split as a whole number of cents,
                    ' and it can be negative: 100,00 - 3 × 33,33 = 0,01 gives 1, while 200,00 over
                    ' 3 gives parcels of 66,67, so 200,00 - 200,01 = -0,01 gives -1.
                    Vl_Centavos = CDbl(Format(Valor_Total - (Vl_Parcela * tb_FrmPagto.RecordCount), "0.00"))
                    Vl_Centavos = Int(Vl_Centavos * 100)

                End If

                ' Gerar Parcelas
                If Vl_Parcela > 0 Then
                    ' Runs only when the parcel is positive, so a negative total writes no
                    ' installments while the transaction is still finalised below; each pass
                    ' writes the installment for the current day row.
                    Do While Not tb_FrmPagto.EOF

                        ' Verifica Ajuste de Centavos
                        If Vl_Centavos > 0 Then
                            ' AbsolutePosition is 1-based, so the first |Vl_Centavos| installments
                            ' get one cent added or removed: 1 leftover cent on 100,00 over 3
                            ' gives 33,34, 33,33, 33,33, and -1 on 200,00 gives 66,66, 66,67,
                            ' 66,67, each set summing back to the total.
                            If Vl_Centavos >= tb_FrmPagto.AbsolutePosition Then
                                Vl_Ajuste = 0.01
                            Else
                                Vl_Ajuste = 0
                            End If
                        ElseIf Vl_Centavos < 0 Then
                            If Vl_Centavos * -1 >= tb_FrmPagto.AbsolutePosition Then
                                Vl_Ajuste = -0.01
                            Else
                                Vl_Ajuste = 0
                            End If
                        End If

                        ' Due date is the invoice issue date plus NR_DIAS, formatted as yyyy/MM/dd
                        ' and read by CONVERT with style 102, a year-first format; the amount's
                        ' comma becomes a point, as in the title insert.
                        CnBanco.Execute("INSERT INTO DBO.TBL_FINANCEIRO_TITULOS_APAGAR_PARCELAS (" & _
                                        "    CD_LANCAMENTO" & _
                                        "  , CD_CARTEIRA" & _
                                        "  , CD_USUARIO" & _
                                        "  , CD_USUARIOAT" & _
                                        "  , NR_PARCELA" & _
                                        "  , DT_VENCIMENTO" & _
                                        "  , VL_PARCELA) " & _
                                    "VALUES " & _
                                        "                                                 (" & cd_lancamento & _
                                        "  , " & txt_Carteira.Text & _
                                        "  , " & Codigo_Usuario & _
                                        "  , " & Codigo_Usuario & _
                                        "  , " & tb_FrmPagto.Fields("CD_ITEM").Value & _
                                        "  , CONVERT(DATETIME, '" & Format(CDate(frm_NotaFiscal_Entrada.txt_DtEmissao.Text).AddDays(tb_FrmPagto.Fields("Nr_Dias").Value), "yyyy/MM/dd") & "',102) " & _
                                        "  , " & Replace(CStr(Vl_Parcela + Vl_Ajuste), ",", ".") & _
                                        ")")

                        ' The loop ends at EOF after the last day row, so the number of
                        ' installments equals the row count used in the division.
                        tb_FrmPagto.MoveNext()

                    Loop
                End If

                ' Working values are zeroed before committing; if Transacao_Finalizar returns
                ' False the method leaves after closing the recordset, without the success message
                ' or the reload.
                Vl_Parcela = 0
                Vl_Centavos = 0
                Vl_Ajuste = 0

                If Not Transacao_Finalizar(Me) Then
                    tb_FrmPagto.Close()
                    tb_FrmPagto = Nothing
                    Exit Sub
                End If

            Else
                ' No day rows: the GNRE and title writes above are rolled back and the user is
                ' pointed to the payment form setup.
                Call Transacao_Cancelar(Me)
                MsgBox("GNRE não Pode ser Gerada!" & vbCrLf & _
                       "Forma de Pagamento Configurada para não Gerar Parcelas Financeiras." & vbCrLf & _
                       "Verifique o Cadastro [Menu / Financeiro / Cadastros / Forma de Pagamento]", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)

                tb_FrmPagto.Close()
                tb_FrmPagto = Nothing
                Exit Sub
            End If

            tb_FrmPagto.Close()
            tb_FrmPagto = Nothing

            ' Reloads from the GNRE view so the screen shows what was stored, descriptions
            ' included.
            Call Localizar()

            MsgBox("GNRE Gerada Com Sucesso!", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, My.Application.Info.Title)

            st_Status.Text = "Pronto. Titulos Gerados com Sucesso."

            cd_lancamento = Nothing

        Catch ex As Exception
            ' The rollback sits in its own Try so an error while cancelling cannot replace the
            ' original error passed to Trata_Erros; it also runs when the exception came before
            ' Transacao_Iniciar, and any error from it is dropped.
            Try
                Call Transacao_Cancelar(Me)
            Catch ex1 As Exception
            End Try
            Call Trata_Erros(ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Sends, through SendKeys, the key name Busca_Descricao_Tecla gives for Cd_Cancelar wrapped in
    ''' braces; Cd_Cancelar is the code the form's KeyDown maps to Cancelar.
    ''' </summary>
    Private Sub btn_Cancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancelar.Click

        Try

            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Cancelar) + "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Same SendKeys pattern with Cd_Ajuda.
    ''' </summary>
    Private Sub btn_Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ajuda.Click

        Try

            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Ajuda) + "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Sends Cd_InfoTab, which the form's KeyDown maps to Informacao_Tabelas for
    ''' TBL_TECLAS_USUARIO.
    ''' </summary>
    Private Sub btn_Informacao_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Informacao.Click

        Try

            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_InfoTab) + "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Sends Cd_Sair, which the form's KeyDown maps to Me.Close, so FormClosed does the same
    ''' cleanup for the button and the key.
    ''' </summary>
    Private Sub btn_Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Sair.Click

        Try

            SendKeys.Send("{" + Busca_Descricao_Tecla(Cd_Sair) + "}")

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Opens the change-history search only when lbl_Cod holds a numeric GNRE code, set by
    ''' Localizar or after generation; frm_Nome carries this form's name to that search.
    ''' </summary>
    Private Sub btn_Historico_Alteracoes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Historico_Alteracoes.Click

        ' Log / Histórico de Alterações
        If IsNumeric(lbl_Cod.Text) Then
            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If

    End Sub

#End Region

#Region "Declaração de Eventos dos Campos"

    ''' <summary>
    ''' ComFocus and SemFocus wrap entry and exit for each box, with its hint text and a mode
    ''' number: 1 for the code boxes, 0 on entry to the document and money boxes.
    ''' </summary>
    Private Sub txt_Carteira_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Carteira.GotFocus

        Call ComFocus(Me, txt_Carteira, "Código da Carteira.", 1)

    End Sub

    Private Sub txt_Carteira_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Carteira.LostFocus

        Call SemFocus(Me, txt_Carteira, 1)

    End Sub

    ''' <summary>
    ''' Each typed character is replaced by the one Numeros returns for its code, the same filter
    ''' used by the other code boxes.
    ''' </summary>
    Private Sub txt_Carteira_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Carteira.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' Cd_Campo_Pesq opens the carteira search just as clicking its button does.
    ''' </summary>
    Private Sub txt_Carteira_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Carteira.KeyDown

        Try
            ' Campo Pesquisa
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Carteira_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Checks the carteira code as focus leaves. Empty: error mark, label cleared, no lookup and
    ''' focus not held. Same text as txt_DescCampo: skipped. Numeric: looked up, and an unknown code
    ''' marks the error and sets e.Cancel so focus stays. Non-numeric: error mark and cleared label
    ''' without cancelling.
    ''' </summary>
    Private Sub txt_Carteira_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Carteira.Validating

        Try

            If txt_Carteira.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Carteira.Text = ""
                Exit Sub
            End If

            If txt_Carteira.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Carteira.Text) Then

                st_Status.Text = "Aguarde... Pesquisando Carteira."
                Application.DoEvents()

                Dim tb_Carteira As New ADODB.Recordset
                With tb_Carteira
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                Dim SQL As String

                ' Sistema respeita configuração de filiais CARTEIRAS BOLETOS X FORMA PAGAMENTO
                If validarFiliaisCarteiraPagamento Then
                    ' With the branch setting on, the SQL comes from ValidarFiliaisCarteira with
                    ' the code as Integer, and a code too large for CInt throws into the catch;
                    ' otherwise only an active carteira (X_ATIVO = 1) matches. Either query must
                    ' return DS_CARTEIRA, which is read below.
                    SQL = CStr(ValidarFiliaisCarteira(CInt(txt_Carteira.Text), False, False))
                Else
                    SQL = "SELECT DS_CARTEIRA FROM DBO.TBL_FINANCEIRO_CARTEIRA WHERE CD_CARTEIRA = " & txt_Carteira.Text & " AND X_ATIVO = 1"
                End If

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, tb_Carteira, SQL)

                SQL = String.Empty

                If tb_Carteira.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Nenhuma Carteira com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    ' Passing an empty message to Provider_Erro is the pattern this form uses to
                    ' clear a box's mark after a successful lookup.
                    lbl_Carteira.Text = tb_Carteira.Fields("DS_CARTEIRA").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "", ErrorIconAlignment.MiddleLeft)
                End If

                tb_Carteira.Close()
                tb_Carteira = Nothing

            Else
                lbl_Carteira.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Código da Carteira é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & _
                            "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Sets the shared frm_Nome to this form's name plus '_Carteira' before opening frm_PesqPadrao
    ''' on 'frm_Carteira'; the suffix differs from the '_FrPagto' and '_Portador' ones used by the
    ''' other lookups here.
    ''' </summary>
    Private Sub btn_Carteira_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Carteira.Click

        Try

            frm_Nome = Me.Name & "_Carteira"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & _
                            "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "Declaração de Eventos do Campo Forma de Pagamento"

    Private Sub txt_FrPagto_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_FrPagto.GotFocus

        Call ComFocus(Me, txt_FrPagto, "Código da Forma de Pagamento.", 1)

    End Sub

    Private Sub txt_FrPagto_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_FrPagto.LostFocus

        Call SemFocus(Me, txt_FrPagto, 1)

    End Sub

    Private Sub txt_FrPagto_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_FrPagto.KeyDown

        Try
            ' Campo Pesquisa
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_FrPagto_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_FrPagto_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_FrPagto.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' Same flow as the carteira check. Without the branch setting only active payment forms with
    ''' X_SOMENTE_COMPRA = 1 are accepted; with it, SQL comes from ValidarFiliaisFormaPagamento,
    ''' whose third argument is True here where the carteira call passes False. DS_FORMA_PAGAMENTO
    ''' is read from the result either way.
    ''' </summary>
    Private Sub txt_FrPagto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_FrPagto.Validating

        Try

            If txt_FrPagto.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_FrPagto.Text = ""
                Exit Sub
            End If

            If txt_FrPagto.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_FrPagto.Text) Then

                st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento."
                Application.DoEvents()

                Dim tb_FormPagto As New ADODB.Recordset
                With tb_FormPagto
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                Dim SQL As String

                ' Sistema respeita configuração de filiais CARTEIRAS BOLETOS X FORMA PAGAMENTO
                If validarFiliaisCarteiraPagamento Then
                    SQL = CStr(ValidarFiliaisFormaPagamento(CInt(txt_FrPagto.Text), False, True))
                Else
                    SQL = "SELECT DS_FORMA_PAGAMENTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text & " AND (X_SOMENTE_COMPRA = 1) AND X_ATIVO = 1"
                End If

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, tb_FormPagto, SQL)

                SQL = String.Empty

                If tb_FormPagto.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Nenhuma Forma de Pagamento com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_FrPagto.Text = tb_FormPagto.Fields("DS_FORMA_PAGAMENTO").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
                End If

                tb_FormPagto.Close()
                tb_FormPagto = Nothing

            Else
                lbl_FrPagto.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & _
                            "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Same pattern, with '_FrPagto' as suffix and 'frm_Forma_Pagamento' as the search target.
    ''' </summary>
    Private Sub btn_FrPagto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_FrPagto.Click

        Try

            frm_Nome = Me.Name & "_FrPagto"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & _
                            "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "Declaração de Eventos do Campo Documento"

    Private Sub txt_Documento_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Documento.GotFocus
        Call ComFocus(Me, txt_Documento, "Número do Documento Fiscal.", 0)
    End Sub

    Private Sub txt_Documento_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Documento.LostFocus
        Call SemFocus(Me, txt_Documento, 1)
    End Sub

    Private Sub txt_Documento_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Documento.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Only requires a numeric document, with no lookup and no e.Cancel, so focus can always leave;
    ''' btn_Salvar_Click repeats the same test before saving.
    ''' </summary>
    Private Sub txt_Documento_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Documento.Validating

        ' Obrigatório
        If Not IsNumeric(txt_Documento.Text) Then
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Documento, "Número do Documento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
        Else
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_Documento, "", ErrorIconAlignment.MiddleLeft)
        End If

    End Sub

#End Region

#Region "Declaração de Eventos do Campo Portador"

    Private Sub txt_Portador_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Portador.GotFocus

        Call ComFocus(Me, txt_Portador, "Código do Portador.", 1)

    End Sub

    Private Sub txt_Portador_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Portador.LostFocus

        Call SemFocus(Me, txt_Portador, 1)

    End Sub

    Private Sub txt_Portador_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Portador.KeyDown

        Try
            ' Campo Pesquisa
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Portador_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Portador_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Portador.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    ''' <summary>
    ''' Portador is optional: unlike the other code boxes, an empty or non-numeric value clears the
    ''' label and the mark instead of flagging an error. A numeric code must exist in
    ''' TBL_FINANCEIRO_PORTADOR, with no active filter, or focus is held by e.Cancel.
    ''' </summary>
    Private Sub txt_Portador_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Portador.Validating

        Try

            If txt_Portador.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Portador.Text) Then

                st_Status.Text = "Aguarde... Pesquisando Portador."
                Application.DoEvents()

                Dim SQL As String
                Dim tb_Portador As New ADODB.Recordset
                With tb_Portador
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                SQL = "SELECT DS_PORTADOR FROM DBO.TBL_FINANCEIRO_PORTADOR WHERE CD_PORTADOR = " & txt_Portador.Text
                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, tb_Portador, SQL)

                SQL = String.Empty

                If tb_Portador.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Portador, "Nenhum Portador com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Portador.Text = tb_Portador.Fields("DS_PORTADOR").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Portador, "", ErrorIconAlignment.MiddleLeft)
                End If

                tb_Portador.Close()
                tb_Portador = Nothing

            Else
                lbl_Portador.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Portador, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Same pattern, with '_Portador' as suffix and 'frm_Financeiro_Portador' as the search target.
    ''' </summary>
    Private Sub btn_Portador_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Portador.Click

        Try

            frm_Nome = Me.Name & "_Portador"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Financeiro_Portador", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "Declaração de Eventos do Campo Valor"

    Private Sub txt_VlTitulo_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_VlTitulo.GotFocus

        Call ComFocus(Me, txt_VlTitulo, "Valor do Título.", 0)

    End Sub

    Private Sub txt_VlTitulo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlTitulo.KeyPress

        ' NumerosD gets the key code and the active control's current text; the character it
        ' returns replaces the one typed.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    Private Sub txt_VlTitulo_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_VlTitulo.LostFocus

        Call SemFocus(Me, txt_VlTitulo, 1)

    End Sub

    ''' <summary>
    ''' Formata_Campos runs first so CDbl always sees numeric text; a value above zero clears the
    ''' mark, while zero leaves any existing mark in place. A zero total is refused again in
    ''' btn_Salvar_Click.
    ''' </summary>
    Private Sub txt_VlTitulo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlTitulo.Validating

        Try
            Call Formata_Campos()

            If CDbl(txt_VlTitulo.Text) > 0 Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlTitulo, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & _
                           "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "Declaração de Eventos do Campo Base Calculo"

    Private Sub txt_VlBase_Calculo_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_VlBase_Calculo.GotFocus

        Call ComFocus(Me, txt_VlBase_Calculo, "Valor da Base de Cálculo.", 0)

    End Sub

    Private Sub txt_VlBase_Calculo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_VlBase_Calculo.KeyPress

        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    Private Sub txt_VlBase_Calculo_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_VlBase_Calculo.LostFocus

        Call SemFocus(Me, txt_VlBase_Calculo, 1)

    End Sub

    ''' <summary>
    ''' Same as the title value: both money boxes are reformatted and only a positive base clears
    ''' its mark.
    ''' </summary>
    Private Sub txt_VlBase_Calculo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_VlBase_Calculo.Validating

        Try
            Call Formata_Campos()

            If CDbl(txt_VlBase_Calculo.Text) > 0 Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_VlBase_Calculo, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & _
                           "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

#Region "Declaração de Eventos do Campo Fornecedor"

    Private Sub txt_Fornecedor_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Fornecedor.GotFocus

        Call ComFocus(Me, txt_Fornecedor, "Código da Fornecedor.", 1)

    End Sub

    Private Sub txt_Fornecedor_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_Fornecedor.LostFocus

        Call SemFocus(Me, txt_Fornecedor, 1)

    End Sub

    Private Sub txt_Fornecedor_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Fornecedor.KeyPress

        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))

    End Sub

    Private Sub txt_Fornecedor_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Fornecedor.KeyDown

        Try
            ' Campo Pesquisa
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Fornecedor_Click(sender, e)
            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & _
                             "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Same flow as the carteira check, looking the code up in TBL_ENTIDADES; progress text here
    ''' goes to frm_Principal.st_Status rather than this form's st_Status.
    ''' </summary>
    Private Sub txt_Fornecedor_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Fornecedor.Validating

        Try

            If txt_Fornecedor.Text = "" Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Fornecedor, "Código da Fornecedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Fornecedor.Text = ""
                Exit Sub
            End If

            If txt_Fornecedor.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Fornecedor.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Fornecedor."
                Application.DoEvents()

                Dim tb_Fornecedor As New ADODB.Recordset
                Dim SQL As String
                With tb_Fornecedor
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                End With

                ' The text from Get_Filtro_Entidade_Filial is appended right after the code, so it
                ' has to be empty or start with its own AND for the statement to stay valid.
                SQL = "SELECT CD_ENTIDADE, DS_ENTIDADE FROM DBO.TBL_ENTIDADES WHERE CD_ENTIDADE = " & txt_Fornecedor.Text & Get_Filtro_Entidade_Filial(Me)

                Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, tb_Fornecedor, SQL)

                SQL = String.Empty

                If tb_Fornecedor.RecordCount = 0 Then
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Fornecedor, "Nenhum Registro com este Código", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Fornecedor.Text = tb_Fornecedor.Fields("DS_ENTIDADE").Value
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Fornecedor, "", ErrorIconAlignment.MiddleLeft)
                End If

                tb_Fornecedor.Close()
                tb_Fornecedor = Nothing

            Else

                lbl_Fornecedor.Text = ""

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Fornecedor, "Código da Fornecedor é Obrigatório.", ErrorIconAlignment.MiddleLeft)

            End If

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & _
                            "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Opens frm_PesqEntidades with frm_Nome set to the plain form name, with no suffix, unlike the
    ''' frm_PesqPadrao lookups.
    ''' </summary>
    Private Sub btn_Fornecedor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Fornecedor.Click

        Try

            frm_Nome = Me.Name
            Call Centra_Pesquisa(frm_PesqEntidades, "", False, False)

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbCrLf & _
                            "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

#End Region

End Class
