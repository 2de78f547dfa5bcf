' Attaches references to other fiscal documents to the note in CodigoNotaVinculo. The note can be
' an NF-e picked in the search grid (double click, Enter or multi-selection), an NF-e typed by key
' and number, or a model 1 note typed with UF, date, CNPJ, model and series. Every path goes
' through Referenciar, which refuses duplicates before inserting, and then reloads the lower grid
' with Carrega_NFe_Referenciadas. The insert, the list and the delete are all keyed on
' CodigoNotaVinculo. Two check options enable the typing fields, and their Validating handlers
' hold focus on bad values. Closing clears the shared frm_Nome and frm_Chamou.
Imports System.ComponentModel
Imports System.Reflection

Partial Public Class frm_PesqNFe
    Inherits System.Windows.Forms.Form

#Region "FORMULÁRIO"

    Private Sub frm_PesqNFe_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' A nota que recebe as referências é a aberta na tela de outras notas.
            If CodigoNotaVinculo = 0 AndAlso frm_Nome = "frm_Outras_Notas" Then CodigoNotaVinculo = Codigo_Nota_Aberta()

            ' The enabled state of the typing fields is set from the two options' initial state
            ' before anything can be typed.
            Habilita_Informar()
            ' This runs after CodigoNotaVinculo is settled; while it is still 0, the list asks for
            ' CD_NOTA = 0.
            Carrega_NFe_Referenciadas()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_PesqNFe_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            Carrega_Imagens()
            Dicas_BarraMenu(Me, Nav_Bar)
            Carrega_Configuracoes_Formulario(Me)

            If frm_Chamou = "" Then frm_Chamou = frm_Nome

            ' When the index actually changes, the SelectedIndexChanged handlers run: field 0
            ' (document) disables cmb_Metodo and clears txt_Texto, so the method change that
            ' follows starts no search.
            cmb_Campos.SelectedIndex = 0
            cmb_Metodo.SelectedIndex = 0
            txt_Texto.Focus()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_PesqNFe_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' These are shared globals; clearing them here means the next screen that reads them
        ' starts from empty values.
        frm_Nome = String.Empty
        frm_Chamou = String.Empty
    End Sub

    Private Sub frm_PesqNFe_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            ' The configured search key without Shift runs the search; btn_Pesquisar reaches this
            ' point by sending that same key.
            If e.KeyCode = Cd_Pesquisar And e.Shift = False Then
                e.Handled = False
                Pesquisar()
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub frm_PesqNFe_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        ' Enter is marked as handled so its character goes no further; Escape closes the screen.
        Select Case Asc(e.KeyChar)
            Case Keys.Enter
                e.Handled = True
            Case Keys.Escape
                Me.Close()
        End Select
    End Sub

    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        ' The key name is wrapped in braces, as SendKeys expects for named keys, so a click takes
        ' the same KeyDown path as pressing the key.
        SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Me.Close()
    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Informacao_Tabelas(Me, "TBL_NOTAS_EMITIDAS_NFE_REFERENCIADA", "TBL_NOTAS_EMITIDAS_NFE_REFERENCIADA")
    End Sub

#End Region

#Region "NOTAS REFERENCIADAS"

    ''' <summary>O código da nota carregada em frm_Outras_Notas (0 sem nota).</summary>
    Private Function Codigo_Nota_Aberta() As Integer
        ' An empty or non-numeric lbl_Cod, meaning no note is loaded on that screen, gives 0.
        Return If(IsNumeric(frm_Outras_Notas.lbl_Cod.Text), CInt(frm_Outras_Notas.lbl_Cod.Text), 0)
    End Function

    ''' <summary>As NF-e já referenciadas pela nota.</summary>
    Private Sub Carrega_NFe_Referenciadas()
        ' Only the grid's own designed columns are shown, each filled through its
        ' DataPropertyName.
        dgv_Detalhamento_NFReferenciada.AutoGenerateColumns = False
        dgv_Detalhamento_NFReferenciada.DataSource = Tabela_Recordset(Executar_Consulta(
            "SELECT CD_NOTA, NR_DOCUMENTO, DS_UF, DT_EMISSAO, NR_CNPJ, DS_MODALIDADE, NR_SERIE, NR_CHAVE_NFE FROM DBO.TBL_NOTAS_EMITIDAS_NFE_REFERENCIADA WHERE CD_NOTA = ? ORDER BY NR_DOCUMENTO",
            CLng(CodigoNotaVinculo)))
    End Sub

    ''' <summary>
    ''' Referencia na nota a NF-e de chave Chave (ou, sem chave, o documento modelo 1 com UF, data,
    ''' CNPJ, modelo e série), uma vez só por chave ou número; False quando já estava referenciada.
    ''' </summary>
    Private Function Referenciar(ByVal Numero As Long, ByVal Chave As String, Optional ByVal UF As String = "", Optional ByVal Dt_Emissao As Object = Nothing,
                                 Optional ByVal CNPJ As String = "", Optional ByVal Modelo As String = "", Optional ByVal Serie As String = "") As Boolean
        ' Without a receiving note nothing is queried or written, and the result is the same False
        ' a duplicate gives.
        If CodigoNotaVinculo <= 0 Then Return False

        Dim Existe As Object
        ' With a key, a note may hold each key once; without one, each number and series pair
        ' once. For example, model 1 number 123 with series "1" typed twice: the second count is
        ' 1, so the function returns False.
        If Chave <> "" Then
            Existe = Busca_Valor_Parametros("SELECT COUNT(*) FROM DBO.TBL_NOTAS_EMITIDAS_NFE_REFERENCIADA WHERE CD_NOTA = ? AND NR_CHAVE_NFE = ?", CLng(CodigoNotaVinculo), Chave)
        Else
            Existe = Busca_Valor_Parametros("SELECT COUNT(*) FROM DBO.TBL_NOTAS_EMITIDAS_NFE_REFERENCIADA WHERE CD_NOTA = ? AND NR_DOCUMENTO = ? AND NR_SERIE = ?", CLng(CodigoNotaVinculo), Numero, Serie)
        End If
        ' A lookup that returns Nothing is treated as no existing row.
        If Existe IsNot Nothing AndAlso CLng(Existe) > 0 Then Return False

        If Chave <> "" Then
            ' Key rows store only the note, the number and the key.
            Executar_Consulta("INSERT INTO DBO.TBL_NOTAS_EMITIDAS_NFE_REFERENCIADA (CD_NOTA, NR_DOCUMENTO, NR_CHAVE_NFE) VALUES (?, ?, ?)", CLng(CodigoNotaVinculo), Numero, Chave)
        Else
            ' Model 1 rows store an empty key. CDate needs a valid date, which txt_NrSerie_KeyDown
            ' checks with IsDate before calling.
            Executar_Consulta("INSERT INTO DBO.TBL_NOTAS_EMITIDAS_NFE_REFERENCIADA (CD_NOTA, NR_DOCUMENTO, NR_CHAVE_NFE, DS_UF, DT_EMISSAO, NR_CNPJ, DS_MODALIDADE, NR_SERIE) VALUES (?, ?, ?, ?, ?, ?, ?, ?)",
                              CLng(CodigoNotaVinculo), Numero, "", UF, CDate(Dt_Emissao), CNPJ, Modelo, Serie)
        End If
        Return True
    End Function

    ''' <summary>Referencia a NF-e de uma linha da pesquisa.</summary>
    Private Sub Referenciar_Linha(ByVal Linha As DataGridViewRow)
        If Linha Is Nothing Then Exit Sub
        Dim Chave As String = Trim(CStr(If(Linha.Cells("NR_CHAVE_NFE").Value, "")))
        ' Rows without a key or without a numeric number are skipped silently, so a
        ' multi-selection references only the usable rows.
        If Chave = "" OrElse Not IsNumeric(Linha.Cells("NR_DOCUMENTO").Value) Then Exit Sub
        ' The result is ignored: a duplicate picked from the grid brings no message, unlike a
        ' typed entry.
        Referenciar(CLng(Linha.Cells("NR_DOCUMENTO").Value), Chave)
    End Sub

    Private Sub dgv_Pesquisa_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Pesquisa.DoubleClick
        Try
            If dgv_Pesquisa.RowCount <= 0 Then Exit Sub
            Referenciar_Linha(dgv_Pesquisa.CurrentRow)
            Carrega_NFe_Referenciadas()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub dgv_Pesquisa_KeyDown(sender As Object, e As KeyEventArgs) Handles dgv_Pesquisa.KeyDown
        ' Enter in the grid acts as a double click; marking it handled keeps the grid from moving
        ' to the next row first.
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            dgv_Pesquisa_DoubleClick(sender, e)
        End If
    End Sub

    ''' <summary>Referencia de uma vez todas as NF-e marcadas na pesquisa.</summary>
    Private Sub btn_MultiSelecao_Click(sender As Object, e As EventArgs) Handles btn_MultiSelecao.Click
        Try
            ' Each row is checked on its own, so duplicates in the selection are skipped while the
            ' rest are inserted; the list is reloaded once, after all rows.
            For Each Linha As DataGridViewRow In dgv_Pesquisa.SelectedRows
                Referenciar_Linha(Linha)
            Next
            Carrega_NFe_Referenciadas()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>Fora da digitação manual, a chave e o número da NF-e da linha vão para os campos.</summary>
    Private Sub dgv_Pesquisa_SelectionChanged(sender As Object, e As EventArgs) Handles dgv_Pesquisa.SelectionChanged
        ' While manual typing is on, moving through the grid leaves the typed key and number as
        ' they are.
        If X_informar_NF.Checked OrElse dgv_Pesquisa.CurrentRow Is Nothing Then Exit Sub
        ed_NFE.Text = CStr(If(dgv_Pesquisa.CurrentRow.Cells("NR_CHAVE_NFE").Value, "")).ToString()
        ed_Documento.Text = CStr(If(dgv_Pesquisa.CurrentRow.Cells("NR_DOCUMENTO").Value, "")).ToString()
    End Sub

    Private Sub mnu_ExcluirNFeReferenciada_Click(sender As Object, e As EventArgs) Handles mnu_ExcluirNFeReferenciada.Click
        Try
            If dgv_Detalhamento_NFReferenciada.CurrentRow Is Nothing Then Exit Sub

            With dgv_Detalhamento_NFReferenciada.CurrentRow
                ' DefaultButton2 makes No the default answer, so pressing Enter on the prompt
                ' deletes nothing.
                If MsgBox("Confirma Exclusão da NF-e Referenciada: " & CStr(.Cells("NR_DOCUMENTO_NFE").Value) & "?", MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

                ' Rows are matched by note, number and key, with a NULL key read as empty, so a
                ' model 1 row (stored with key "") is found by its number alone.
                Executar_Consulta("DELETE FROM DBO.TBL_NOTAS_EMITIDAS_NFE_REFERENCIADA WHERE CD_NOTA = ? AND NR_DOCUMENTO = ? AND COALESCE(NR_CHAVE_NFE, '') = ?",
                                  CLng(CodigoNotaVinculo), CLng(.Cells("NR_DOCUMENTO_NFE").Value), CStr(If(IsDBNull(.Cells("NR_CHAVE_NFE_NFE").Value), "", .Cells("NR_CHAVE_NFE_NFE").Value)))
            End With

            Carrega_NFe_Referenciadas()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "NOTA NÃO CADASTRADA"

    ''' <summary>Os campos de digitação valem só com a opção marcada.</summary>
    Private Sub Habilita_Informar()
        ' The two options are independent: one enables the NF-e key and number, the other the six
        ' model 1 fields.
        ed_NFE.Enabled = X_informar_NF.Checked
        ed_Documento.Enabled = X_informar_NF.Checked
        For Each Campo As Control In {ed_Documento_Mod1, txt_UF, txt_DtEmissao, txt_CNPJ, txt_Modelo, txt_NrSerie}
            Campo.Enabled = X_Informar_NF_Mod1.Checked
        Next
    End Sub

    Private Sub X_Informar_Click(sender As Object, e As EventArgs) Handles X_informar_NF.Click, X_Informar_NF_Mod1.Click
        Habilita_Informar()
        ' One handler serves both options, so only the option that was clicked, and only when it
        ' is now checked, clears its fields or takes the focus; unchecking just disables the
        ' fields.
        If X_informar_NF.Checked AndAlso sender Is X_informar_NF Then
            ed_NFE.Text = ""
            ed_Documento.Text = ""
            ed_NFE.Focus()
        ElseIf X_Informar_NF_Mod1.Checked AndAlso sender Is X_Informar_NF_Mod1 Then
            ed_Documento_Mod1.Focus()
        End If
    End Sub

    ''' <summary>Enter passa ao campo seguinte.</summary>
    Private Sub Campo_Proximo_KeyDown(sender As Object, e As KeyEventArgs) Handles X_informar_NF.KeyDown, X_Informar_NF_Mod1.KeyDown, ed_NFE.KeyDown,
        ed_Documento_Mod1.KeyDown, txt_UF.KeyDown, txt_DtEmissao.KeyDown, txt_CNPJ.KeyDown, txt_Modelo.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            ' The arguments are: forward, tab stops only, nested controls included, and wrapping
            ' after the last control.
            SelectNextControl(CType(sender, Control), True, True, True, True)
        End If
    End Sub

    Private Sub Campo_GotFocus(sender As Object, e As EventArgs) Handles ed_NFE.GotFocus, ed_Documento.GotFocus, ed_Documento_Mod1.GotFocus,
        txt_UF.GotFocus, txt_DtEmissao.GotFocus, txt_CNPJ.GotFocus, txt_Modelo.GotFocus, txt_NrSerie.GotFocus
        Dim Dica As String = ""
        ' The hint is chosen by control name; a name not listed gets an empty hint.
        Select Case CType(sender, Control).Name
            Case "ed_NFE" : Dica = "Chave da NF-e (44 dígitos)."
            Case "ed_Documento", "ed_Documento_Mod1" : Dica = "Número do Documento Fiscal."
            Case "txt_UF" : Dica = "UF do Emitente."
            Case "txt_DtEmissao" : Dica = "Data de Emissão."
            Case "txt_CNPJ" : Dica = "CNPJ do Emitente."
            Case "txt_Modelo" : Dica = "Modelo do Documento Fiscal."
            Case "txt_NrSerie" : Dica = "Série do Documento Fiscal."
        End Select
        ComFocus(Me, CType(sender, TextBox), Dica, 0)
    End Sub

    Private Sub Campo_LostFocus(sender As Object, e As EventArgs) Handles ed_NFE.LostFocus, ed_Documento.LostFocus, ed_Documento_Mod1.LostFocus,
        txt_UF.LostFocus, txt_DtEmissao.LostFocus, txt_CNPJ.LostFocus, txt_Modelo.LostFocus, txt_NrSerie.LostFocus
        SemFocus(Me, CType(sender, TextBox), 1)
    End Sub

    Private Sub Campo_Numero_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ed_NFE.KeyPress, ed_Documento.KeyPress, ed_Documento_Mod1.KeyPress,
        txt_DtEmissao.KeyPress, txt_Modelo.KeyPress, txt_NrSerie.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_UF_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_UF.KeyPress
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub

    ''' <summary>Campo obrigatório da nota informada: vazio marca o erro e segura o foco.</summary>
    Private Sub Obrigatorio(ByVal Campo As TextBox, ByVal Mensagem As String, ByVal Valido As Boolean, ByVal e As CancelEventArgs)
        ' A valid value clears the error icon with an empty message; an invalid one sets the
        ' message and cancels validation, so focus stays in the box.
        If Valido Then
            Provider_Erro(frm_Principal.ErrorProvider, Campo, "", ErrorIconAlignment.MiddleLeft)
        Else
            Provider_Erro(frm_Principal.ErrorProvider, Campo, Mensagem, ErrorIconAlignment.MiddleLeft)
            e.Cancel = True
        End If
    End Sub

    ''' <summary>A chave tem 44 dígitos; o número da nota (posições 26 a 34) preenche o documento.</summary>
    Private Sub ed_NFE_Validating(sender As Object, e As CancelEventArgs) Handles ed_NFE.Validating
        ' An empty key is not checked, so the user can leave the field without typing one.
        If Not X_informar_NF.Checked OrElse Trim(ed_NFE.Text) = "" Then Exit Sub
        Obrigatorio(ed_NFE, "A Chave da NF-e deve ter 44 Dígitos.", Len(Trim(ed_NFE.Text)) = 44 AndAlso IsNumeric(ed_NFE.Text), e)
        ' The number is filled in only when the key passed and the number box is empty. Characters
        ' 26 to 34 of the key hold the number, and CLng drops leading zeros: "000001234" becomes
        ' "1234".
        If Not e.Cancel AndAlso Trim(ed_Documento.Text) = "" Then ed_Documento.Text = CLng(Mid(Trim(ed_NFE.Text), 26, 9)).ToString()
    End Sub

    Private Sub ed_Documento_Validating(sender As Object, e As CancelEventArgs) Handles ed_Documento.Validating
        ' The number is required only once a key has been typed.
        If Not X_informar_NF.Checked OrElse Trim(ed_NFE.Text) = "" Then Exit Sub
        Obrigatorio(ed_Documento, "Número do Documento é Obrigatório.", IsNumeric(ed_Documento.Text), e)
    End Sub

    ''' <summary>Enter no documento referencia a NF-e informada.</summary>
    Private Sub ed_Documento_KeyDown(sender As Object, e As KeyEventArgs) Handles ed_Documento.KeyDown
        Try
            If e.KeyCode <> Keys.Enter OrElse Not X_informar_NF.Checked Then Exit Sub
            e.Handled = True

            ' Validating runs only when focus leaves a box, so the key and number are checked
            ' again here before inserting.
            If Len(Trim(ed_NFE.Text)) <> 44 OrElse Not IsNumeric(ed_NFE.Text) OrElse Not IsNumeric(ed_Documento.Text) Then
                MsgBox("Informe a Chave (44 Dígitos) e o Número da NF-e.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' False means the NF-e is already referenced, or that there is no receiving note.
            If Not Referenciar(CLng(ed_Documento.Text), Trim(ed_NFE.Text)) Then
                MsgBox("NF-e já Referenciada nesta Nota.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' The boxes are cleared and the key box takes focus, ready for the next NF-e.
            ed_NFE.Text = ""
            ed_Documento.Text = ""
            Carrega_NFe_Referenciadas()
            ed_NFE.Focus()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub ed_Documento_Mod1_Validating(sender As Object, e As CancelEventArgs) Handles ed_Documento_Mod1.Validating
        ' Text equal to txt_DescCampo is not checked; the same test opens each of the model 1
        ' validations below.
        If Not X_Informar_NF_Mod1.Checked OrElse ed_Documento_Mod1.Text = txt_DescCampo Then Exit Sub
        Obrigatorio(ed_Documento_Mod1, "Número do Documento é Obrigatório.", IsNumeric(ed_Documento_Mod1.Text), e)
    End Sub

    Private Sub txt_UF_Validating(sender As Object, e As CancelEventArgs) Handles txt_UF.Validating
        If Not X_Informar_NF_Mod1.Checked OrElse txt_UF.Text = txt_DescCampo Then Exit Sub
        Obrigatorio(txt_UF, "UF é Obrigatória.", Len(Trim(txt_UF.Text)) = 2, e)
    End Sub

    Private Sub txt_DtEmissao_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtEmissao.Validating
        If Not X_Informar_NF_Mod1.Checked OrElse txt_DtEmissao.Text = txt_DescCampo Then Exit Sub
        If Trim(txt_DtEmissao.Text) = "" Then
            Obrigatorio(txt_DtEmissao, "Data de Emissão é Obrigatória.", False, e)
        ElseIf Not Format_Data(txt_DtEmissao, txt_DtEmissao.Text) Then
            e.Cancel = True
        End If
    End Sub

    Private Sub txt_CNPJ_Validating(sender As Object, e As CancelEventArgs) Handles txt_CNPJ.Validating
        If Not X_Informar_NF_Mod1.Checked OrElse txt_CNPJ.Text = txt_DescCampo Then Exit Sub
        Obrigatorio(txt_CNPJ, "CNPJ é Obrigatório.", Trim(txt_CNPJ.Text) <> "", e)
    End Sub

    Private Sub txt_Modelo_Validating(sender As Object, e As CancelEventArgs) Handles txt_Modelo.Validating
        If Not X_Informar_NF_Mod1.Checked OrElse txt_Modelo.Text = txt_DescCampo Then Exit Sub
        Obrigatorio(txt_Modelo, "Modelo é Obrigatório.", IsNumeric(txt_Modelo.Text), e)
    End Sub

    Private Sub txt_NrSerie_Validating(sender As Object, e As CancelEventArgs) Handles txt_NrSerie.Validating
        If Not X_Informar_NF_Mod1.Checked OrElse txt_NrSerie.Text = txt_DescCampo Then Exit Sub
        Obrigatorio(txt_NrSerie, "Série é Obrigatória.", Trim(txt_NrSerie.Text) <> "", e)
    End Sub

    ''' <summary>Enter na série referencia a nota modelo 1 informada.</summary>
    Private Sub txt_NrSerie_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_NrSerie.KeyDown
        Try
            If e.KeyCode <> Keys.Enter OrElse Not X_Informar_NF_Mod1.Checked Then Exit Sub
            e.Handled = True

            ' All six values are checked again here because their Validating handlers may not have
            ' run.
            If Not IsNumeric(ed_Documento_Mod1.Text) OrElse Len(Trim(txt_UF.Text)) <> 2 OrElse Not IsDate(txt_DtEmissao.Text) OrElse
               Trim(txt_CNPJ.Text) = "" OrElse Not IsNumeric(txt_Modelo.Text) OrElse Trim(txt_NrSerie.Text) = "" Then
                MsgBox("Informe Documento, UF, Data de Emissão, CNPJ, Modelo e Série da Nota.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' The UF is stored in upper case, and the other values are trimmed.
            If Not Referenciar(CLng(ed_Documento_Mod1.Text), "", UCase(Trim(txt_UF.Text)), CDate(txt_DtEmissao.Text), Trim(txt_CNPJ.Text), Trim(txt_Modelo.Text), Trim(txt_NrSerie.Text)) Then
                MsgBox("Nota já Referenciada nesta Nota.", MsgBoxStyle.Exclamation, My.Application.Info.Title)
                Exit Sub
            End If

            ' All six boxes are cleared only after a successful insert, so a refused note stays on
            ' screen to be corrected.
            For Each Campo As Control In {ed_Documento_Mod1, txt_UF, txt_DtEmissao, txt_CNPJ, txt_Modelo, txt_NrSerie}
                Campo.Text = ""
            Next
            Carrega_NFe_Referenciadas()
            ed_Documento_Mod1.Focus()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "PESQUISA"

    Private Sub txt_Texto_GotFocus(sender As Object, e As EventArgs) Handles txt_Texto.GotFocus
        ' The hint follows the chosen field: index 1 is the key, and any other index is the
        ' document number.
        ComFocus(Me, txt_Texto, If(cmb_Campos.SelectedIndex = 1, "Chave da NF-e.", "Número do Documento."), 0)
    End Sub

    Private Sub txt_Texto_LostFocus(sender As Object, e As EventArgs) Handles txt_Texto.LostFocus
        SemFocus(Me, txt_Texto, 1)
    End Sub

    Private Sub txt_Texto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Texto.KeyDown
        If e.KeyCode = Keys.Enter Then Pesquisar()
    End Sub

    Private Sub txt_Texto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Texto.KeyPress
        ' Documento e chave são só números.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub cmb_Campos_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Campos.SelectedIndexChanged
        ' O documento é procurado pelo número exato; a chave, pelo começo.
        cmb_Metodo.Enabled = cmb_Campos.SelectedIndex <> 0
        ' The text is cleared so that a document number is never searched as a key, or the
        ' reverse.
        txt_Texto.Text = ""
        If txt_Texto.CanFocus Then txt_Texto.Focus()
    End Sub

    Private Sub cmb_Metodo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Metodo.SelectedIndexChanged
        ' Changing the method searches again only when there is text to search for.
        If Trim(txt_Texto.Text) <> "" Then Pesquisar()
    End Sub

#End Region

End Class
