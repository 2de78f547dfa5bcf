' Runs the materials form's field lookups, its buttons that open detail and search forms, its
' per-field key filters and a bulk barcode generator. Each database lookup opens an ADODB
' recordset with a client-side cursor on the shared CnBanco connection through Abrir_RecordSet,
' then branches on RecordCount. Lookup results go to a description label, and problems are shown
' with Provider_Erro on the main form's ErrorProvider. A failed lookup cancels Validating so focus
' stays in the field. Each opener sets the shared frm_Nome just before calling Centra_Detalhamento
' or Centra_Pesquisa, and exceptions are routed to Trata_Erros with the current method name.
Imports System.ComponentModel
Imports ADODB
Imports System.Reflection

Partial Public Class frm_Materiais
    Inherits System.Windows.Forms.Form

#Region "Cadastro de Materiais - Código de Produtos Complementares"


    'Pesquisar Natureza de Despesa
    Private Sub txt_Historico_Despesa_NFEntrada_Validating(sender As Object, e As CancelEventArgs) Handles txt_Historico_Despesa_NFEntrada.Validating

        Try

            ' When the text equals txt_DescCampo, nothing is queried, and the label and the error
            ' icon keep their current state.
            If txt_Historico_Despesa_NFEntrada.Text = txt_DescCampo Then
                Exit Sub
            Else
                'Verifica se existe a Chave Informada
                If IsNumeric(txt_Historico_Despesa_NFEntrada.Text) = True Then
                    ' DoEvents lets the status bar repaint before the synchronous query blocks the
                    ' UI thread.
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Histórico Contábil."
                    Application.DoEvents()
                    Dim M_Rs As New Recordset
                    With M_Rs
                        .ActiveConnection = CnBanco
                        ' A client-side cursor makes ADO report the real RecordCount, which the
                        ' branch below relies on; a server cursor may report -1.
                        .CursorLocation = CursorLocationEnum.adUseClient
                    End With
                    ' Only active history rows match, so an inactive code is treated the same as a
                    ' missing one.
                    Dim SSQL As String = "SELECT DS_HISTORICO " _
                                       & "FROM DBO.TBL_CONTABIL_HISTORICO " _
                                       & "WHERE CD_HISTORICO = " & txt_Historico_Despesa_NFEntrada.Text & " " _
                                       & "AND X_ATIVO = 1"
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, M_Rs, SSQL)
                    SSQL = String.Empty
                    ' An unknown code sets the error text and cancels validation, so the user
                    ' cannot leave the field until it is corrected or cleared.
                    If M_Rs.RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Historico_Despesa_NFEntrada, "Nenhum Registro Encontrado com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' The first matching row's description is copied to the label, and the
                        ' error icon is cleared.
                        lbl_Historico_Despesa_NFEntrada.Text = M_Rs.Fields.Item("DS_HISTORICO").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Historico_Despesa_NFEntrada, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    M_Rs.Close()
                    M_Rs = Nothing

                Else
                    ' Empty or non-numeric input is accepted without a query; the label and the
                    ' error icon are cleared and validation is not cancelled.
                    lbl_Historico_Despesa_NFEntrada.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Historico_Despesa_NFEntrada, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If

        Catch oErro As Exception
            Call Trata_Erros(oErro.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    Private Sub btn_Historico_Despesa_NFEntrada_Click(sender As Object, e As EventArgs) Handles btn_Historico_Despesa_NFEntrada.Click
        Try
            ' The "_Historicos" suffix on frm_Nome tells this lookup apart from the other searches
            ' opened from this form, such as the SPED credit and debit ones.
            frm_Nome = Me.Name & "_Historicos"
            Call Centra_Pesquisa(frm_PesqPadrao, "frm_Contabil_Historicos", False, False)
        Catch oErro As Exception
            Call Trata_Erros(oErro.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    'Localização do Material na Filial
    Private Sub btn_Localizacao_Estoque_Filial_Click(sender As Object, e As EventArgs) Handles btn_Localizacao_Estoque_Filial.Click

        'Verifica se o Campo Código está Vazio
        If IsNumeric(txt_Codigo.Text) = True Then
            ' The detail form opens only when the typed code is numeric and at least one
            ' TBL_MATERIAIS row has it; otherwise the click does nothing.
            If Busca_Count("TBL_MATERIAIS", "CD_MATERIAL = " & txt_Codigo.Text) > 0 Then
                frm_Nome = Me.Name
                Call Centra_Detalhamento(frm_Materiais_Localizacao_Filial, 3)
            End If
        End If

    End Sub

    'Inserir Vr_Custo_Final
    Private Sub txt_VlCusto_Final_GotFocus(sender As Object, e As EventArgs) Handles txt_VlCusto_Final.GotFocus
        Call ComFocus(Me, txt_VlCusto_Final, "Valor do Custo Final.", 0)
    End Sub
    Private Sub txt_VlCusto_Final_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_VlCusto_Final.KeyPress
        ' NumerosD receives the key code and the active control's current text, and whatever
        ' character it returns replaces the typed key.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))
    End Sub
    Private Sub txt_VlCusto_Final_LostFocus(sender As Object, e As EventArgs) Handles txt_VlCusto_Final.LostFocus
        Call SemFocus(Me, txt_VlCusto_Final, 1)
    End Sub
    Private Sub txt_VlCusto_Final_Validating(sender As Object, e As CancelEventArgs) Handles txt_VlCusto_Final.Validating
        Try
            ' The same early exit on txt_DescCampo applies here; otherwise Formata_Campos runs to
            ' reformat the form's fields.
            If txt_VlCusto_Final.Text = txt_DescCampo Then
                Exit Sub
            Else
                Call Formata_Campos()
            End If
        Catch oErro As Exception
            Call Trata_Erros(oErro.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    'Códigos de Identificação
    Private Sub btn_Codigos_Identificacao_Click(sender As Object, e As EventArgs) Handles btn_Codigos_Identificacao.Click
        'Verifica se o Campo Código está Vazio
        If IsNumeric(txt_Codigo.Text) = True Then
            ' The gate matches the location button: numeric code and an existing material row, or
            ' no action.
            If Busca_Count("TBL_MATERIAIS", "CD_MATERIAL = " & txt_Codigo.Text) > 0 Then
                frm_Nome = Me.Name
                Call Centra_Detalhamento(frm_Materiais_Codigos_Identificacao, 3)
            End If
        End If
    End Sub

    'Estoques Minimos da Filial
    Private Sub btn_Estoque_Minimo_Filial_Click(sender As Object, e As EventArgs) Handles btn_Estoque_Minimo_Filial.Click
        'Verifica se o Campo Código está Vazio
        If IsNumeric(txt_Codigo.Text) = True Then
            If Busca_Count("TBL_MATERIAIS", "CD_MATERIAL = " & txt_Codigo.Text) > 0 Then
                ' Unlike the other detail buttons, this one disposes any live instance of the
                ' minimum-stock form before handing it to Centra_Detalhamento.
                If frm_Materiais_Estoque_Minimo_Filial.IsDisposed = False Then
                    frm_Materiais_Estoque_Minimo_Filial.Dispose()
                End If
                frm_Nome = Me.Name
                Call Centra_Detalhamento(frm_Materiais_Estoque_Minimo_Filial, 3)
            End If
        End If
    End Sub

    'Regenarar o Codigo de Barra
    Private Sub btn_Gerar_Codigo_Barra_Click(sender As Object, e As EventArgs) Handles btn_Gerar_Codigo_Barra.Click

        ' The routine makes two passes. The first writes CD_CODBARRA for materials that have none,
        ' and the second rewrites DS_CODBARRA from CD_CODBARRA for every material that has one.
        Try

            'Confirma a geração dos Códigos de Barras
            If MsgBox(Prompt:="Confirmar Regerar Código de Barras do Produtos?",
                      Buttons:=MsgBoxStyle.YesNo + MsgBoxStyle.Question,
                      Title:=My.Application.Info.Title) = MsgBoxResult.No Then Exit Sub

            Dim M_Rs As New Recordset
            Dim SSQL As String = ""

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produto sem Códigos de Barras."
            Application.DoEvents()

            ' The loading indicator starts before the first query and is ended after each pass;
            ' when the first pass finds no rows, only the final Loading_Fim runs.
            Loading_Inicia(False)

            'Coloca o teste para pegar apenar Produtos Sem Códigos de Barras
            With M_Rs
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            ' Only rows whose CD_CODBARRA is NULL or an empty string are picked, so materials that
            ' already have a code keep it.
            SSQL = "SELECT CD_MATERIAL, CD_CODBARRA " _
                 & "FROM DBO.TBL_MATERIAIS " _
                 & "WHERE CD_CODBARRA IS NULL OR CD_CODBARRA = ''"
            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, M_Rs, SSQL)
            SSQL = String.Empty

            ' With no rows there is no success message, but the second pass below still runs.
            If M_Rs.RecordCount > 0 Then

                'Inicializa as variaveis
                Dim Ds_CodBarra As String = ""
                Dim nr_pos As Int64 = 0
                ' The total is taken once before the loop and shown as "[ n de total ]" in the
                ' status bar.
                Dim nr_tot As Int64 = M_Rs.RecordCount


                'Percorre todos os Produtos
                Do While M_Rs.EOF = False

                    'Limpa DS_CODBARRA
                    Ds_CodBarra = ""

                    'Inicializa a Variavel de Posição
                    nr_pos = nr_pos + 1

                    ' Codes whose trimmed value is above 999999999 are skipped without a barcode.
                    ' For example, an 11-character code "12345678901" becomes 2345678901 and is
                    ' skipped.
                    If ObterTamanhoCorretoCodigo(M_Rs.Fields.Item("CD_MATERIAL").Value) <= 999999999 Then

                        ' The status shows the material code padded to six digits, e.g. 42 appears
                        ' as "000042 [ 3 de 120 ]".
                        frm_Principal.st_Status.Text = "Aguarde... Gerando Produto.: " & Format(CDbl(M_Rs.Fields.Item("CD_MATERIAL").Value), "000000") & " [ " & nr_pos & " de " & nr_tot & " ]"
                        Application.DoEvents()

                        'Trato o Código EAN 13
                        If Trim(Nr_Prefixo_Codigo_Barras) <> "" Then
                            If Nr_Prefixo_Codigo_Barras > 0 Then
                                ' With a positive prefix, the raw material code is padded to at
                                ' least three digits and appended, e.g. prefix 7891234 and code 5
                                ' give "7891234005". ObterTamanhoCorretoCodigo is not applied on
                                ' this path.
                                Ds_CodBarra = Nr_Prefixo_Codigo_Barras _
                                            & Format(CDbl(M_Rs.Fields.Item("CD_MATERIAL").Value), "000")
                            Else
                                ' A prefix of zero falls back to "789", and the code is passed
                                ' through ObterTamanhoCorretoCodigo as in the branch without a
                                ' prefix.
                                Ds_CodBarra = "789" _
                                            & Format(ObterTamanhoCorretoCodigo(M_Rs.Fields.Item("CD_MATERIAL").Value), "000000000")
                            End If
                        Else
                            ' With no prefix configured, "789" is followed by the trimmed code
                            ' padded to nine digits, e.g. code 42 gives "789000000042", a 12-digit
                            ' base.
                            Ds_CodBarra = String.Format("789{0}", Format(ObterTamanhoCorretoCodigo(M_Rs.Fields.Item("CD_MATERIAL").Value), "000000000"))
                        End If

                        ' Whatever EAN13_DV returns for the base is appended, and the result is
                        ' the value stored in CD_CODBARRA.
                        Ds_CodBarra = Ds_CodBarra & EAN13_DV(Ds_CodBarra)

                        frm_Principal.st_Status.Text = "Aguarde... Atualizando Produto.: " & Format(CDbl(M_Rs.Fields.Item("CD_MATERIAL").Value), "000000") & " [ " & nr_pos & " de " & nr_tot & " ]"
                        Application.DoEvents()

                        ' Each generated code is written to its material row right away inside the
                        ' loop, not batched; rows updated before an error stay updated.
                        CnBanco.Execute("UPDATE DBO.TBL_MATERIAIS SET " _
                                      & "CD_CODBARRA = '" & Ds_CodBarra & "' " _
                                      & "WHERE CD_MATERIAL = " & M_Rs.Fields.Item("CD_MATERIAL").Value, Options:=-1)

                        ' GravarMD5 is called after every update with the same material filter and
                        ' table name.
                        Call GravarMD5(String.Format("CD_MATERIAL = {0}", M_Rs.Fields.Item("CD_MATERIAL").Value), "TBL_MATERIAIS", "")

                        ' The text box is overwritten on every iteration, so after the loop it
                        ' shows the code generated for the last material processed.
                        txt_CodBarras.Text = Ds_CodBarra

                    End If

                    ' MoveNext runs for skipped rows too, so a material over the size limit does
                    ' not stall the loop.
                    M_Rs.MoveNext()

                Loop

                Loading_Fim(False)
                MsgBox(Prompt:="CÓDIGOS DE BARRAS GERADOS COM SUCESSO!",
                       Buttons:=MsgBoxStyle.Information,
                       Title:=My.Application.Info.Title)
            End If

            M_Rs.Close()
            M_Rs = Nothing

            'Verifica o código de barras para gerar o DS_CODBARRA
            M_Rs = New ADODB.Recordset
            With M_Rs
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient
            End With
            ' This second query has no filter, so every material is read, including the ones just
            ' given a code in the first pass.
            SSQL = "SELECT CD_MATERIAL, CD_CODBARRA " _
                 & "FROM TBL_MATERIAIS"
            Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, M_Rs, SSQL)
            SSQL = String.Empty

            If M_Rs.RecordCount > 0 Then

                'Percorre todos os Produtos
                Do While M_Rs.EOF = False

                    ' IsDBNull is tested first, and AndAlso stops there, so a NULL value never
                    ' reaches String.IsNullOrEmpty, which expects a string.
                    If IsDBNull(M_Rs.Fields.Item("CD_CODBARRA").Value) = False AndAlso String.IsNullOrEmpty(M_Rs.Fields.Item("CD_CODBARRA").Value) = False Then
                        ' DS_CODBARRA is set to EAN13 of the stored barcode, with single quotes
                        ' doubled so the value stays inside the SQL literal. The material code is
                        ' appended after String.Format fills in the value.
                        CnBanco.Execute(String.Format("UPDATE DBO.TBL_MATERIAIS SET DS_CODBARRA = '{0}' WHERE CD_MATERIAL = ", EAN13(M_Rs.Fields.Item("CD_CODBARRA").Value).Replace("'", "''")) & M_Rs.Fields.Item("CD_MATERIAL").Value, Options:=-1)
                        ' The same GravarMD5 call as in the first pass follows each DS_CODBARRA
                        ' update.
                        Call GravarMD5(String.Format("CD_MATERIAL = {0}", M_Rs.Fields.Item("CD_MATERIAL").Value), "TBL_MATERIAIS", "")
                    End If

                    M_Rs.MoveNext()

                Loop

            End If

            M_Rs.Close()
            M_Rs = Nothing

            ' This Loading_Fim runs whether or not the first pass found rows.
            Loading_Fim(False)
        Catch oErro As Exception
            Call Trata_Erros(oErro.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub
    ''' <summary>
    ''' A code longer than nine characters loses its first character and keeps the rest. For
    ''' example, "1234567890" becomes "234567890". Shorter codes pass through unchanged, and the
    ''' string result is converted to Double on return.
    ''' </summary>
    Private Function ObterTamanhoCorretoCodigo(codigoMaterial As String) As Double
        ' Substring(1, Length - 1) takes everything after index 0. A non-numeric remainder fails
        ' the Double conversion, and the exception reaches the caller's Catch.
        Return If(codigoMaterial.Length > 9, codigoMaterial.Substring(1, codigoMaterial.Length - 1), codigoMaterial)
    End Function

    'Código da Filial
    Private Sub txt_Filiais_GotFocus(sender As Object, e As EventArgs) Handles txt_Filiais.GotFocus
        Call ComFocus(Me, txt_Filiais, "Código da Filial.", 0)
    End Sub
    Private Sub txt_Filiais_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Filiais.KeyPress
        ' A semicolon is left as typed so several branch codes can be entered; every other key
        ' goes through Numeros.
        If e.KeyChar = ";" Then
        Else
            e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
        End If
    End Sub
    Private Sub txt_Filiais_LostFocus(sender As Object, e As EventArgs) Handles txt_Filiais.LostFocus
        Call SemFocus(Me, txt_Filiais, 1)
    End Sub
    Private Sub txt_Filiais_Validating(sender As Object, e As CancelEventArgs) Handles txt_Filiais.Validating
        ' The error text comes from VerificaCadastrosFiliais for the whole field. Validating is
        ' never cancelled here, so focus can leave while an error icon is shown.
        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Filiais, VerificaCadastrosFiliais(txt_Filiais.Text), ErrorIconAlignment.MiddleLeft)
    End Sub

    'Carteiras Autorizadas
    Private Sub btn_Carteiras_Autorizadas_Click(sender As Object, e As EventArgs) Handles btn_Carteiras_Autorizadas.Click
        'Verifica se o Campo Código está Vazio
        If IsNumeric(txt_Codigo.Text) = True Then
            ' Same gate as the other detail buttons: the authorized-portfolio form opens only for
            ' an existing numeric material code.
            If Busca_Count("TBL_MATERIAIS", "CD_MATERIAL = " & txt_Codigo.Text) > 0 Then
                frm_Nome = Me.Name
                Call Centra_Detalhamento(frm_Materiais_Carteiras_Autorizada, 3)
            End If
        End If
    End Sub

    'Formas de Pagamento Autorizadas
    Private Sub btn_Formas_Pagamento_Autorizadas_Click(sender As Object, e As EventArgs) Handles btn_Formas_Pagamento_Autorizadas.Click
        'Verifica se o Campo Código está Vazio
        If IsNumeric(txt_Codigo.Text) = True Then
            ' Same gate again, for the authorized payment-methods form.
            If Busca_Count("TBL_MATERIAIS", "CD_MATERIAL = " & txt_Codigo.Text) > 0 Then
                frm_Nome = Me.Name
                Call Centra_Detalhamento(frm_Materiais_Forma_Pagamento_Autorizada, 3)
            End If
        End If
    End Sub

    'Dacon_Tipo_Credito_PisCofins
    Private Sub txt_Dacon_Tipo_Credito_PisCofins_GotFocus(sender As Object, e As EventArgs) Handles txt_Dacon_Tipo_Credito_PisCofins.GotFocus
        Call ComFocus(Me, txt_Dacon_Tipo_Credito_PisCofins, "Código do CFOP para ECF.", 1)
    End Sub
    Private Sub txt_Dacon_Tipo_Credito_PisCofins_LostFocus(sender As Object, e As EventArgs) Handles txt_Dacon_Tipo_Credito_PisCofins.LostFocus
        Call SemFocus(Me, txt_Dacon_Tipo_Credito_PisCofins, 1)
    End Sub
    Private Sub txt_Dacon_Tipo_Credito_PisCofins_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Dacon_Tipo_Credito_PisCofins.KeyPress
        ' A dot is kept as typed so dotted SPED table codes can be entered; other keys go through
        ' Numeros.
        If e.KeyChar = "." Then
        Else
            e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
        End If
    End Sub
    Private Sub txt_Dacon_Tipo_Credito_PisCofins_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Dacon_Tipo_Credito_PisCofins.KeyDown
        Try
            ' Pressing the key held in Cd_Campo_Pesq opens the same search as the button, passing
            ' the KeyEventArgs on as the click's EventArgs.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Dacon_Tipo_Credito_PisCofins_Click(sender, e)
            End If
        Catch oErro As Exception
            Call Trata_Erros(oErro.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Dacon_Tipo_Credito_PisCofins_Validating(sender As Object, e As CancelEventArgs) Handles txt_Dacon_Tipo_Credito_PisCofins.Validating
        Try
            'Verifica se o Campo mudou o Conteudo
            If txt_Dacon_Tipo_Credito_PisCofins.Text = txt_DescCampo Then
                Exit Sub
            Else
                'Verifica se existe a Chave Informada
                If IsNumeric(txt_Dacon_Tipo_Credito_PisCofins.Text) = True Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo Crédito Pis/Cofins."
                    Application.DoEvents()

                    ' The typed text is matched exactly against CD_TABELA_SPED, and empty codes
                    ' are excluded.
                    Dim Ds_Where As String = "(CD_TABELA_SPED <> '')" _
                                           & " AND " _
                                           & "(CD_TABELA_SPED = '" & txt_Dacon_Tipo_Credito_PisCofins.Text & "')"
                    'coloca o filtro de Tipos de Crédito no SQL
                    Ds_Where &= " AND " _
                              & "(SUBSTRING(CD_TABELA_SPED, 1, 6) = '4.3.06'" _
                              & " OR SUBSTRING(CD_TABELA_SPED, 1, 6) = '4.3.07'" _
                              & " OR SUBSTRING(CD_TABELA_SPED, 1, 6) = '4.3.09')"

                    Dim M_Rs As New Recordset
                    Dim SSQL As String
                    With M_Rs
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                    End With
                    If M_Rs.State = ADODB.ObjectStateEnum.adStateOpen Then M_Rs.Close()
                    SSQL = "SELECT DS_TABELA_SPED " _
                         & "FROM DBO.SEL_SPED " _
                         & "WHERE (" & Ds_Where & ")"
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, M_Rs, SSQL)
                    SSQL = String.Empty
                    ' No match in the credit subset shows the error and cancels validation, as in
                    ' the history lookup.
                    If M_Rs.RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Dacon_Tipo_Credito_PisCofins, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' The first row's description fills the credit label, and the error icon
                        ' is cleared.
                        lbl_Dacon_Tipo_Credito_PisCofins.Text = M_Rs.Fields.Item("DS_TABELA_SPED").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Dacon_Tipo_Credito_PisCofins, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    M_Rs.Close()
                    M_Rs = Nothing

                Else
                    ' Non-numeric input clears the label and the error without a query and without
                    ' cancelling.
                    lbl_Dacon_Tipo_Credito_PisCofins.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Dacon_Tipo_Credito_PisCofins, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch oErro As Exception
            Call Trata_Erros(oErro.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Dacon_Tipo_Credito_PisCofins_Click(sender As Object, e As EventArgs) Handles btn_Dacon_Tipo_Credito_PisCofins.Click
        Try
            ' The suffix on frm_Nome tells apart which field the shared SPED search form is
            ' serving; the debit button uses a different suffix.
            frm_Nome = Me.Name & "_Dacon_Tipo_Credito_Pis_Cofins"
            Call Centra_Pesquisa(frm_PesqSPED, "", False, False)
        Catch oErro As Exception
            Call Trata_Erros(oErro.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    'Dacon_Tipo_Debito_PisCofins
    Private Sub txt_Dacon_Tipo_Debito_PisCofins_GotFocus(sender As Object, e As EventArgs) Handles txt_Dacon_Tipo_Debito_PisCofins.GotFocus
        Call ComFocus(Me, txt_Dacon_Tipo_Debito_PisCofins, "Código do CFOP para ECF.", 1)
    End Sub
    Private Sub txt_Dacon_Tipo_Debito_PisCofins_LostFocus(sender As Object, e As EventArgs) Handles txt_Dacon_Tipo_Debito_PisCofins.LostFocus
        Call SemFocus(Me, txt_Dacon_Tipo_Debito_PisCofins, 1)
    End Sub
    Private Sub txt_Dacon_Tipo_Debito_PisCofins_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Dacon_Tipo_Debito_PisCofins.KeyPress
        If e.KeyChar = "." Then
        Else
            e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
        End If
    End Sub
    Private Sub txt_Dacon_Tipo_Debito_PisCofins_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Dacon_Tipo_Debito_PisCofins.KeyDown
        Try
            ' Same shortcut as the credit field, opening the debit search.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_Dacon_Tipo_Debito_PisCofins_Click(sender, e)
            End If
        Catch oErro As Exception
            Call Trata_Erros(oErro.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Dacon_Tipo_Debito_PisCofins_Validating(sender As Object, e As CancelEventArgs) Handles txt_Dacon_Tipo_Debito_PisCofins.Validating
        Try
            'Verifica se o Campo mudou o Conteudo
            If txt_Dacon_Tipo_Debito_PisCofins.Text = txt_DescCampo Then
                Exit Sub
            Else
                'Verifica se existe a Chave Informada
                If IsNumeric(txt_Dacon_Tipo_Debito_PisCofins.Text) = True Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo Débito Pis/Cofins."
                    Application.DoEvents()

                    ' The same exact-match and non-empty conditions as the credit lookup.
                    Dim Ds_Where As String = "(CD_TABELA_SPED <> '')" _
                                           & " AND " _
                                           & "(CD_TABELA_SPED = '" & txt_Dacon_Tipo_Debito_PisCofins.Text & "')"
                    'retira os Tipos de Crédito do filtro no SQL
                    Ds_Where &= " AND " _
                              & "(SUBSTRING(CD_TABELA_SPED, 1, 6) <> '4.3.06'" _
                              & " AND SUBSTRING(CD_TABELA_SPED, 1, 6) <> '4.3.07'" _
                              & " AND SUBSTRING(CD_TABELA_SPED, 1, 6) <> '4.3.09')"

                    Dim M_Rs As New Recordset
                    Dim SSQL As String
                    With M_Rs
                        .ActiveConnection = CnBanco
                        .CursorLocation = CursorLocationEnum.adUseClient
                    End With
                    SSQL = "SELECT DS_TABELA_SPED " _
                         & "FROM DBO.SEL_SPED " _
                         & "WHERE (" & Ds_Where & ")"
                    Call Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, M_Rs, SSQL)
                    SSQL = String.Empty
                    ' No match outside the credit prefixes shows the error and keeps focus in the
                    ' field.
                    If M_Rs.RecordCount = 0 Then
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Dacon_Tipo_Debito_PisCofins, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Dacon_Tipo_Debito_PisCofins.Text = M_Rs.Fields.Item("DS_TABELA_SPED").Value
                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Dacon_Tipo_Debito_PisCofins, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    M_Rs.Close()
                    M_Rs = Nothing

                Else
                    ' Clearing follows the credit field: no query, no cancel.
                    lbl_Dacon_Tipo_Debito_PisCofins.Text = ""
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_Dacon_Tipo_Debito_PisCofins, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch oErro As Exception
            Call Trata_Erros(oErro.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Dacon_Tipo_Debito_PisCofins_Click(sender As Object, e As EventArgs) Handles btn_Dacon_Tipo_Debito_PisCofins.Click
        Try
            ' A different suffix from the credit button, so the same frm_PesqSPED form can tell
            ' which field it was opened for.
            frm_Nome = Me.Name & "_Dacon_Tipo_Debito_Pis_Cofins"
            Call Centra_Pesquisa(frm_PesqSPED, "", False, False)
        Catch oErro As Exception
            Call Trata_Erros(oErro.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    'Campos de Outros Tributos
    Private Sub txt_Dacon_SitTributaria_PIS_COFINS_Saida_GotFocus(sender As Object, e As EventArgs) Handles txt_Dacon_SitTributaria_PIS_Saida.GotFocus
        ' The prompt passed to ComFocus names both PIS and COFINS, while the handler is wired to
        ' the PIS output field only.
        Call ComFocus(Me, txt_Dacon_SitTributaria_PIS_Saida, "Código da Situação Tributária PIS/COFINS.", 0)
    End Sub
    Private Sub txt_Dacon_SitTributaria_PIS_COFINS_Saida_LostFocus(sender As Object, e As EventArgs) Handles txt_Dacon_SitTributaria_PIS_Saida.LostFocus
        ' SemFocus is called with the same form and field as the GotFocus handler above.
        Call SemFocus(Me, txt_Dacon_SitTributaria_PIS_Saida, 1)
    End Sub

#End Region

End Class
