' Lookup fields on the materials form: supplier, packaging type, tax grid, unit of measure,
' NF-entry expense account and NF-entry history code. Most code boxes follow one pattern: GotFocus
' and LostFocus call ComFocus and SemFocus, KeyPress passes keys through Funcoes.Numeros, the
' shared search key in KeyDown does the same as the field's search button, and Validating looks
' the code up on the shared connection ConexaoBd.CnBanco to fill the label beside the box. Shared
' state runs through frm_Nome, set just before each search window opens, Variaveis.txt_DescCampo,
' and the status bar and ErrorProvider of frm_Principal.
Imports System.ComponentModel
Imports ADODB

Imports dalroLor.Procedures
Imports dalroLor.Variaveis
Imports dalroLor.Funcoes
Imports System.Reflection

Partial Public Class frm_Materiais
    Inherits System.Windows.Forms.Form

#Region "TXT_FORNECEDOR"
    ' CÓDIGO DO FORNECEDOR
    Private Sub txt_Fornecedor_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Fornecedor.Validating
        ' Accepts either a supplier code or CPF/CNPJ digits and shows the supplier's details in
        ' lbl_Fornecedor; on an unknown number it cancels validation, which in WinForms keeps
        ' focus in the box until the value is fixed.
        Try
            ' VERIFICO SE É DIFERENTE DO FORNECEDOR ANTERIOR
            If Me.txt_Fornecedor.Text = Variaveis.txt_DescCampo Then
                ' When the text still equals the shared txt_DescCampo, no query runs and the label
                ' keeps what it already shows.
                Exit Sub
            End If

            ' VERIFICO SE O TEXTO DIGITADO NÃO É NUMERICO
            If Not (IsNumeric(Me.txt_Fornecedor.Text)) Then
                ' Text typed with letters or punctuation opens the supplier search window rather
                ' than being sent to the database.
                If Not (Me.txt_Fornecedor.Text = "") Then
                    ' ABRE PESQUISA PARA FORNECEDOR
                    frm_Nome = Me.Name & "_Fornecedor"
                    Centra_Pesquisa(dalroLor.frm_PesqEntidades, "frm_Fornecedor", False, False)
                    ' When the search returns and the box still isn't numeric, the entry is
                    ' dropped: box and label are emptied and an empty message goes to the error
                    ' provider, with no cancel, so focus can leave.
                    If Not (IsNumeric(Me.txt_Fornecedor.Text)) Then
                        Me.txt_Fornecedor.Text = ""
                        Me.lbl_Fornecedor.Text = ""
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Fornecedor, "", ErrorIconAlignment.MiddleLeft)
                    End If
                Else
                    ' An empty box is accepted without a cancel, so the supplier can be left
                    ' blank; only the label and the error message are reset.
                    Me.lbl_Fornecedor.Text = ""
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Fornecedor, "", ErrorIconAlignment.MiddleLeft)
                End If
                Exit Sub
            End If
            ' DoEvents lets the status bar repaint before the query, which blocks the UI thread
            ' while it runs.
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Fornecedor."
            Application.DoEvents()
            ' ABRE RECORDSET FORNECEDOR
            Dim rst_Fornecedor As New ADODB.Recordset
            Dim str_sql As String
            With rst_Fornecedor
                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side ADO cursor loads the whole result, so RecordCount below gives the
                ' real row count; a server-side forward-only cursor can report -1, which would
                ' skip the not-found branch.
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            ' The number is matched against both the entity code and the cleaned CPF/CNPJ: typing
            ' 12 finds entity 12 or a supplier whose cleaned CNPJ is '12'. Only rows flagged
            ' X_FORNECECOR = 1 qualify, and the text from Get_Filtro_Entidade_Filial is appended
            ' after that clause. ISNULL makes a missing state registration come back as ''.
            str_sql = "SELECT CD_ENTIDADE, DS_ENTIDADE, DS_CIDADE, DS_UF, ISNULL(NR_IE,'') AS NR_IE, NR_CPFCNPJ, DS_OBS FROM DBO.SEL_FORNECEDORES WHERE (CD_ENTIDADE = " & Me.txt_Fornecedor.Text & " OR " &
                       "DBO.LIMPAR_CNPJ_ALFANUMERICO(NR_CPFCNPJ) = '" & Me.txt_Fornecedor.Text & "') AND X_FORNECEDOR = 1" & Get_Filtro_Entidade_Filial(Me)
            Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst_Fornecedor, str_sql)
            str_sql = String.Empty
            ' No match flags the box with a message and sets e.Cancel, so focus can't move on with
            ' an unknown supplier.
            If rst_Fornecedor.RecordCount = 0 Then
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Fornecedor, "Nenhum Fornecedor com este Código", ErrorIconAlignment.MiddleLeft)
                e.Cancel = True
            Else
                ' The box is rewritten with the entity code, so an entry made by CPF/CNPJ is
                ' stored as the code from then on.
                Me.txt_Fornecedor.Text = rst_Fornecedor.Fields("CD_ENTIDADE").Value
                ' Label layout: name, then CNPJ, then state registration, then city/state, for
                ' example "NAME  CNPJ: ...  INSC. ESTADUAL: ...  -  CITY/UF".
                Me.lbl_Fornecedor.Text = rst_Fornecedor.Fields("DS_ENTIDADE").Value & "  CNPJ: " & rst_Fornecedor.Fields("NR_CPFCNPJ").Value & "  INSC. ESTADUAL: " & rst_Fornecedor.Fields("NR_IE").Value & "  -  " & rst_Fornecedor.Fields("DS_CIDADE").Value & "/" & rst_Fornecedor.Fields("DS_UF").Value
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Fornecedor, "", ErrorIconAlignment.MiddleLeft)
            End If
            rst_Fornecedor.Close()
            rst_Fornecedor = Nothing
        Catch ex As System.Exception
            ' Errors are reported through Trata_Erros with the message and the handler's name;
            ' validation is not cancelled, so focus can leave the box.
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' Opens the same supplier search as the Validating handler, under the same frm_Nome key, but
    ''' without checking the box first.
    ''' </summary>
    Private Sub btn_Fornecedor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Fornecedor.Click
        Try
            ' ABRE PESQUISA PARA FORNECEDOR
            frm_Nome = Me.Name & "_Fornecedor"
            Centra_Pesquisa(dalroLor.frm_PesqEntidades, "frm_Fornecedor", False, False)
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "TXT_TIPO_EMBALAGEM"
    ' CODIGO DO TIPO DE EMBALAGEM
    Private Sub txt_Tipo_Embalagem_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Tipo_Embalagem.GotFocus
        ' Puts the field's hint text through ComFocus on entry; the matching SemFocus call runs on
        ' LostFocus.
        Call Procedures.ComFocus(Me, txt_Tipo_Embalagem, "Código do Tipo de Embalagem.", 0)
    End Sub
    ''' <summary>
    ''' Pressing the key held in Variaveis.Cd_Campo_Pesq behaves like clicking the search button;
    ''' the KeyEventArgs is passed on as plain EventArgs.
    ''' </summary>
    Private Sub txt_Tipo_Embalagem_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Tipo_Embalagem.KeyDown
        Try
            ' TECLA DE ATALHO PARA TABELA AUXILIAR 
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Tipo_Embalagem_Click(sender, e)
            End If
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Tipo_Embalagem_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Tipo_Embalagem.KeyPress
        ' Each typed character goes to Funcoes.Numeros as its character code, and the code that
        ' comes back replaces the keystroke.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Tipo_Embalagem_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Tipo_Embalagem.LostFocus
        Call Procedures.SemFocus(Me, txt_Tipo_Embalagem, 1)
    End Sub
    ''' <summary>
    ''' Looks up the packaging-type code and shows its description; unknown numeric codes cancel
    ''' validation, while blank or non-numeric text is let through.
    ''' </summary>
    Private Sub txt_Tipo_Embalagem_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Tipo_Embalagem.Validating
        Try
            ' VERIFICO SE É DIFERENTE DO Tipo Embalagem ANTERIOR
            If Me.txt_Tipo_Embalagem.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If
            ' VERIFICO SE O TEXTO DIGITADO NÃO É NUMERICO
            If Not (IsNumeric(Me.txt_Tipo_Embalagem.Text)) Then
                ' A non-numeric value, including the empty string, clears the label and error and
                ' exits without cancelling, so an empty packaging type is allowed.
                Me.lbl_Tipo_Embalagem.Text = ""
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Tipo_Embalagem, "", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo de Embalagem."
            Application.DoEvents()

            ' ABRE RECORDSET TIPO DE EMBALAGEM
            Dim rst_Tipo_Embalagem As New ADODB.Recordset
            Dim str_sql As String
            With rst_Tipo_Embalagem
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' The code is put straight into the WHERE clause, which the IsNumeric check above
            ' limits to numeric text.
            str_sql = "SELECT DS_TIPO_EMBALAGEM FROM DBO.SEL_TIPO_EMBALAGEM WHERE CD_TIPO_EMBALAGEM = " & Me.txt_Tipo_Embalagem.Text
            Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst_Tipo_Embalagem, str_sql)
            str_sql = String.Empty

            ' A zero count means the code doesn't exist; the flag and e.Cancel keep the user in
            ' the field.
            If rst_Tipo_Embalagem.RecordCount = 0 Then
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Tipo_Embalagem, "Nenhum Registro Encontrado com este Código.", ErrorIconAlignment.MiddleLeft)
                e.Cancel = True
            Else
                Me.lbl_Tipo_Embalagem.Text = rst_Tipo_Embalagem.Fields("DS_TIPO_EMBALAGEM").Value
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Tipo_Embalagem, "", ErrorIconAlignment.MiddleLeft)
            End If
            ' The recordset is closed only on this path; after an exception control goes straight
            ' to the Catch.
            rst_Tipo_Embalagem.Close()
            rst_Tipo_Embalagem = Nothing
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    ''' <summary>
    ''' frm_Nome gets the suffix _Tipo_Embalagem, which tells this field's search apart from the
    ''' others on the form, and must be set before the search window opens.
    ''' </summary>
    Private Sub btn_Tipo_Embalagem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Tipo_Embalagem.Click
        Try
            ' ABRE PESQUISA PARA TABELA
            frm_Nome = Me.Name & "_Tipo_Embalagem"
            Centra_Pesquisa(dalroLor.frm_PesqPadrao, "frm_Tipo_Embalagem", False, False)
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "TXT_GRADE_TRIBUTARIA"
    ' CODIGO DA GRADE TRIBUTARIA
    Private Sub txt_Grade_Tributaria_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Grade_Tributaria.GotFocus
        Call Procedures.ComFocus(Me, txt_Grade_Tributaria, "Código da Grade Tributária.", 0)
    End Sub
    Private Sub txt_Grade_Tributaria_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Grade_Tributaria.LostFocus
        Call Procedures.SemFocus(Me, txt_Grade_Tributaria, 1)
    End Sub
    Private Sub txt_Grade_Tributaria_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Grade_Tributaria.KeyDown
        Try
            ' TECLA DE ATALHO PARA TABELA AUXILIAR 
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                ' Same shortcut as the other lookup boxes: the search key runs the button's click
                ' handler directly.
                Call btn_Grade_Tributaria_Click(sender, e)
            End If
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Grade_Tributaria_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Grade_Tributaria.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Validates the tax-grid code against TBL_GRADE_TRIBUTARIA and fills lbl_Grade_Tributaria;
    ''' blank or non-numeric text is accepted with the label cleared.
    ''' </summary>
    Private Sub txt_Grade_Tributaria_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Grade_Tributaria.Validating
        Try
            ' VERIFICO SE É DIFERENTE DO Grade Tributaria ANTERIOR
            If Me.txt_Grade_Tributaria.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If
            ' VERIFICO SE O TEXTO DIGITADO NÃO É NUMERICO
            If Not (IsNumeric(Me.txt_Grade_Tributaria.Text)) Then
                Me.lbl_Grade_Tributaria.Text = ""
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Grade_Tributaria, "", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Grade Tributária."
            Application.DoEvents()

            ' ABRE RECORDSET GRADE TRIBUTARIA
            Dim rst_Grade_Tributaria As New ADODB.Recordset
            Dim str_sql As String
            With rst_Grade_Tributaria
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' This lookup reads the TBL_GRADE_TRIBUTARIA table directly, whereas the other fields
            ' here read the SEL_ views.
            str_sql = "SELECT DS_GRADE FROM DBO.TBL_GRADE_TRIBUTARIA WHERE CD_GRADE = " & Me.txt_Grade_Tributaria.Text
            Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst_Grade_Tributaria, str_sql)
            str_sql = String.Empty

            ' For example, code 99 with no row gives RecordCount 0, shows the message and cancels;
            ' code 1 with a row fills DS_GRADE into the label.
            If rst_Grade_Tributaria.RecordCount = 0 Then
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Grade_Tributaria, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                e.Cancel = True
            Else
                Me.lbl_Grade_Tributaria.Text = rst_Grade_Tributaria.Fields("DS_GRADE").Value
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Grade_Tributaria, "", ErrorIconAlignment.MiddleLeft)
            End If
            rst_Grade_Tributaria.Close()
            rst_Grade_Tributaria = Nothing
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Grade_Tributaria_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Grade_Tributaria.Click
        Try
            ' ABRE PESQUISA PARA TABELA
            frm_Nome = Me.Name & "_Grade_Tributaria"
            ' The grid search uses the generic frm_PesqPadrao window, told apart from the others
            ' by the frm_Tipo_Embalagem-style table name argument, here frm_Grade_Tributaria.
            Centra_Pesquisa(dalroLor.frm_PesqPadrao, "frm_Grade_Tributaria", False, False)
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "btn_NaturezasDeEstoquePorEmpresa"
    ''' <summary>
    ''' Opens the per-company stock-nature detail only for a material that already exists: the code
    ''' must be numeric and Busca_Count must find its row in TBL_MATERIAIS. Otherwise nothing
    ''' happens and no message appears. This handler has no Try block.
    ''' </summary>
    Private Sub btn_NaturezasDeEstoquePorEmpresa_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_NaturezasDeEstoquePorEmpresa.Click
        If IsNumeric(txt_Codigo.Text) Then
            If Busca_Count("TBL_MATERIAIS", "CD_MATERIAL = " & Me.txt_Codigo.Text) > 0 Then
                ' frm_Nome is set to the plain form name before Centra_Detalhamento, without a
                ' field suffix.
                frm_Nome = Me.Name
                Centra_Detalhamento(frm_Materiais_CME_Empresa, 3)
            End If
        End If
    End Sub
#End Region

#Region "TXT_MEDIDA"
    ' CÓDIGO DA MEDIDA
    Private Sub txt_Medida_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Medida.GotFocus
        Call Procedures.ComFocus(Me, txt_Medida, "Código do Tipo de Embalagem.", 0)
    End Sub
    Private Sub txt_Medida_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Medida.KeyDown
        Try
            ' TECLA DE ATALHO PARA TABELA AUXILIAR 
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Medida_Click(sender, e)
            End If
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Medida_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Medida.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Medida_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Medida.LostFocus
        Call Procedures.SemFocus(Me, txt_Medida, 1)
    End Sub
    ''' <summary>
    ''' Validates the unit-of-measure code against SEL_MATERIAIS_MEDIDAS in the same way as the
    ''' packaging type: blank passes, an unknown number cancels.
    ''' </summary>
    Private Sub txt_Medida_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Medida.Validating
        Try
            ' VERIFICO SE É DIFERENTE DA MEDIDA ANTERIOR
            If Me.txt_Medida.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            ' VERIFICO SE O TEXTO DIGITADO NÃO É NUMERICO
            If Not (IsNumeric(Me.txt_Medida.Text)) Then
                Me.lbl_Medida.Text = ""
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Medida, "", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Medida."
            Application.DoEvents()

            ' ABRE RECORDSET MEDIDAS
            Dim rst_Medida As New ADODB.Recordset
            Dim str_sql As String
            With rst_Medida
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' Only DS_MEDIDA is read; the code typed stays as entered, because no row value is
            ' written back to the box.
            str_sql = "SELECT DS_MEDIDA FROM DBO.SEL_MATERIAIS_MEDIDAS WHERE CD_MEDIDA = " & Me.txt_Medida.Text
            Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst_Medida, str_sql)
            str_sql = String.Empty

            If rst_Medida.RecordCount = 0 Then
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Medida, "Nenhum Registro Encontrado com este Código.", ErrorIconAlignment.MiddleLeft)
                e.Cancel = True
            Else
                Me.lbl_Medida.Text = rst_Medida.Fields("DS_MEDIDA").Value
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Medida, "", ErrorIconAlignment.MiddleLeft)
            End If
            ' On success and on not found alike, the recordset is closed before the handler
            ' returns.
            rst_Medida.Close()
            rst_Medida = Nothing
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Medida_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Medida.Click
        Try
            ' ABRE PESQUISA PARA TABELA
            frm_Nome = Me.Name & "_Medidas"
            ' The key here is Me.Name & "_Medidas", and the table name passed is
            ' frm_Materiais_Medidas.
            Centra_Pesquisa(dalroLor.frm_PesqPadrao, "frm_Materiais_Medidas", False, False)
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "TXT_CONTA_CONTABIL_DESPESA_NFENTRADA"
    ' CÓDIGO DA CONTA CONTÁBIL DE DESPESA
    Private Sub txt_Conta_Contabil_Despesa_NFEntrada_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_Contabil_Despesa_NFEntrada.GotFocus
        ' Unlike the other lookups here, this ComFocus call passes 1 as its last argument.
        Call Procedures.ComFocus(Me, txt_Conta_Contabil_Despesa_NFEntrada, "Código da Conta Contábil para Crédito.", 1)
    End Sub
    Private Sub txt_Conta_Contabil_Despesa_NFEntrada_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Conta_Contabil_Despesa_NFEntrada.LostFocus
        Call Procedures.SemFocus(Me, txt_Conta_Contabil_Despesa_NFEntrada, 1)
    End Sub
    Private Sub txt_Conta_Contabil_Despesa_NFEntrada_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Conta_Contabil_Despesa_NFEntrada.KeyDown
        Try
            ' TECLA DE ATALHO PARA TABELA AUXILIAR 
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                Call btn_Conta_Contabil_Despesa_NFEntrada_Click(sender, e)
            End If
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Conta_Contabil_Despesa_NFEntrada_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Conta_Contabil_Despesa_NFEntrada.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    ''' <summary>
    ''' Checks that the expense account exists for the current company before accepting it; blank or
    ''' non-numeric input clears the label and is accepted.
    ''' </summary>
    Private Sub txt_Conta_Contabil_Despesa_NFEntrada_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Conta_Contabil_Despesa_NFEntrada.Validating
        Try
            ' VERIFICO SE É DIFERENTE DA CONTA ANTERIOR
            If Me.txt_Conta_Contabil_Despesa_NFEntrada.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            ' VERIFICO SE O TEXTO DIGITADO NÃO É NUMERICO
            If Not (IsNumeric(Me.txt_Conta_Contabil_Despesa_NFEntrada.Text)) Then
                Me.lbl_Conta_Contabil_Despesa_NFEntrada.Text = ""
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Conta_Contabil_Despesa_NFEntrada, "", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela Contábil."
            Application.DoEvents()

            ' ABRE RECORDSET Conta Contabil
            Dim rst_Conta_Contabil As New ADODB.Recordset
            Dim str_sql As String
            With rst_Conta_Contabil
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With

            ' The account must belong to the company in Codigo_Empresa and have X_TIPO = 0. The
            ' same CD_CONTA under another company, or with another X_TIPO, counts as not found and
            ' cancels validation.
            str_sql = "SELECT DS_CONTA FROM DBO.TBL_CONTABIL_PLANO_CONTAS WHERE CD_CONTA = " & Me.txt_Conta_Contabil_Despesa_NFEntrada.Text & " AND CD_EMPRESA = " & Codigo_Empresa & " AND X_TIPO = 0"
            Abrir_RecordSet(MethodBase.GetCurrentMethod().Name, Me.Name, 0, rst_Conta_Contabil, str_sql)
            str_sql = String.Empty

            If rst_Conta_Contabil.RecordCount = 0 Then
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Conta_Contabil_Despesa_NFEntrada, "Nenhuma Conta Contábil com este Código", ErrorIconAlignment.MiddleLeft)
                e.Cancel = True
            Else
                Me.lbl_Conta_Contabil_Despesa_NFEntrada.Text = rst_Conta_Contabil.Fields("DS_CONTA").Value
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Conta_Contabil_Despesa_NFEntrada, "", ErrorIconAlignment.MiddleLeft)
            End If
            rst_Conta_Contabil.Close()
            rst_Conta_Contabil = Nothing
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Conta_Contabil_Despesa_NFEntrada_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Conta_Contabil_Despesa_NFEntrada.Click
        Try
            ' Unlike the other searches, frm_Nome is the bare form name, and Centra_Pesquisa gets
            ' an empty table name, since frm_PesqContabil_Plano_Contas is a dedicated window.
            frm_Nome = Me.Name
            Centra_Pesquisa(dalroLor.frm_PesqContabil_Plano_Contas, "", False, False)
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "TXT_HISTORICO_DESPESA_NFENTRADA"
    ' CÓDIGO DA HISTÓRICO PARA NOTAS FISCAIS 
    Private Sub txt_Historico_Despesa_NFEntrada_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Historico_Despesa_NFEntrada.GotFocus
        ' On entry the history box shows its hint through ComFocus, the same as the other fields.
        Call Procedures.ComFocus(Me, txt_Historico_Despesa_NFEntrada, "Código do Histórico.", 0)
    End Sub
    Private Sub txt_Historico_Despesa_NFEntrada_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Historico_Despesa_NFEntrada.LostFocus
        Call Procedures.SemFocus(Me, txt_Historico_Despesa_NFEntrada, 1)
    End Sub
    Private Sub txt_Historico_Despesa_NFEntrada_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Historico_Despesa_NFEntrada.KeyDown
        Try
            ' TECLA DE ATALHO PARA TABELA AUXILIAR 
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                ' The shortcut key runs the history search button's click handler.
                Call btn_Historico_Despesa_NFEntrada_Click(sender, e)
            End If
        Catch ex As System.Exception
            Call Trata_Erros(ex.Message & vbCrLf &
                             "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Historico_Despesa_NFEntrada_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Historico_Despesa_NFEntrada.KeyPress
        ' The same keystroke mapping through Funcoes.Numeros as the other code boxes.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
#End Region

End Class
