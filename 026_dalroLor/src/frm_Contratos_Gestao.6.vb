' Event handlers for the contract management form: quick-access buttons that replay configured
' keys, and focus, keystroke and validation handlers for the start date, end date, entity, service
' and index fields, plus buttons that open search and detail windows. Code fields are checked by
' querying the database through ADODB recordsets on ConexaoBd.CnBanco. A match fills the
' description label; no match shows an ErrorProvider message and cancels validation, which keeps
' focus in the box. Search windows open through Procedures.Centra_Pesquisa after the shared
' Variaveis.frm_Nome is set. Variaveis.Codigo_Pesquisado together with Localizar reloads the
' record after the form is shown or a detail window is used.
Imports System.ComponentModel
Imports System.Text
Imports ADODB

Partial Public Class frm_Contratos_Gestao
    Inherits System.Windows.Forms.Form

#Region "Objetos"
#End Region

#Region "Botões de Acesso Rápido"
    ''' <summary>
    ''' The three quick-access buttons do no work themselves: each looks up the description of a
    ''' configured key code in Variaveis and sends it through SendKeys, so a click produces the same
    ''' keystroke as pressing that key.
    ''' </summary>
    Private Sub btn_Ajuda_Click(sender As Object, e As EventArgs) Handles btn_Ajuda.Click
        Try
            ' The key description is wrapped in braces because SendKeys reads text in braces as a
            ' named key rather than as literal characters.
            System.Windows.Forms.SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Ajuda) & "}")
        Catch exc As Exception
            ' Every Catch in this form follows this pattern: the exception message plus the
            ' current method name goes to Procedures.Trata_Erros along with the form name, so
            ' failures are reported instead of being rethrown.
            Call Procedures.Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Informacao_Click(sender As Object, e As EventArgs) Handles btn_Informacao.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_InfoTab) & "}")
        Catch exc As Exception
            Call Procedures.Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try
            System.Windows.Forms.SendKeys.Send("{" & Funcoes.Busca_Descricao_Tecla(Variaveis.Cd_Sair) & "}")
        Catch exc As Exception
            Call Procedures.Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Carrega os Eventos e Métodos Principais"
    Private Sub frm_Contratos_Gestao_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            ' Variaveis.frm_Nome is a shared global that is also written by the search and detail
            ' buttons below. The record is auto-loaded only when it holds "CHAMOU_CADASTRO" and a
            ' positive code is waiting in Codigo_Pesquisado; any other value leaves the form
            ' empty.
            Select Case Variaveis.frm_Nome
                Case "CHAMOU_CADASTRO"
                    If Variaveis.Codigo_Pesquisado > 0 Then Call Me.Localizar()

            End Select
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Histórico de Alterações"
    Private Sub btn_Historico_Alteracoes_Click(sender As Object, e As EventArgs) Handles btn_Historico_Alteracoes.Click
        ' The change-history search opens only for a record that already has a numeric code in
        ' lbl_Cod; for an unsaved record the click does nothing.
        If IsNumeric(Me.lbl_Cod.Text) Then
            Variaveis.frm_Nome = Me.Name
            Call Procedures.Centra_Pesquisa(frm_PesqLog_Alteracoes, "", False, False)
        End If
    End Sub
#End Region

#Region "Data Inicial"
    Private Sub txt_DtInicial_GotFocus(sender As Object, e As EventArgs) Handles txt_DtInicial.GotFocus
        ' The prompt text and the last numeric argument go to Procedures.ComFocus. The entity box
        ' passes 1 here while the date, service and index boxes pass 0.
        Call Procedures.ComFocus(Me, Me.txt_DtInicial, "Data Inicial.", 0)
    End Sub

    Private Sub txt_DtInicial_LostFocus(sender As Object, e As EventArgs) Handles txt_DtInicial.LostFocus
        Call Procedures.SemFocus(Me, Me.txt_DtInicial, 1)
    End Sub

    Private Sub txt_DtInicial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtInicial.KeyPress
        ' Keystrokes are filtered by passing the character code to Funcoes.Numeros and converting
        ' the returned code back to a Char, which replaces the typed key.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(AscW(e.KeyChar)))
    End Sub

    Private Sub txt_DtInicial_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtInicial.Validating
        Try

            ' An empty date shows the required message but does not set e.Cancel, so focus can
            ' still leave the box. Text made only of spaces falls into the empty Trim branch and
            ' gets neither an error nor formatting.
            If Me.txt_DtInicial.Text = "" Then
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_DtInicial, "A Data Inicial é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            Else

                If Trim(Me.txt_DtInicial.Text) = "" Then
                Else
                    ' Funcoes.Format_Data receives the box and its text. A False result cancels
                    ' validation, so the user stays in the box until the date is accepted.
                    If Not Funcoes.Format_Data(Me.txt_DtInicial, Me.txt_DtInicial.Text) Then
                        e.Cancel = True
                    End If
                End If
            End If
        Catch exc As Exception
            Call Procedures.Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Data Final"
    Private Sub txt_DtFinal_GotFocus(sender As Object, e As EventArgs) Handles txt_DtFinal.GotFocus
        Call Procedures.ComFocus(Me, Me.txt_DtFinal, "Data Final.", 0)
    End Sub

    Private Sub txt_DtFinal_LostFocus(sender As Object, e As EventArgs) Handles txt_DtFinal.LostFocus
        Call Procedures.SemFocus(Me, Me.txt_DtFinal, 1)
    End Sub

    Private Sub txt_DtFinal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_DtFinal.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(AscW(e.KeyChar)))
    End Sub

    Private Sub txt_DtFinal_Validating(sender As Object, e As CancelEventArgs) Handles txt_DtFinal.Validating
        Try

            ' Same rules as the start date: an empty box only flags the required error, and only a
            ' failed Format_Data keeps focus here.
            If Me.txt_DtFinal.Text = "" Then
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_DtFinal, "A Data Final é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
            Else

                If Trim(Me.txt_DtFinal.Text) = "" Then
                Else
                    If Not Funcoes.Format_Data(Me.txt_DtFinal, Me.txt_DtFinal.Text) Then
                        e.Cancel = True
                    End If
                End If
            End If
        Catch exc As Exception
            Call Procedures.Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Entidade"
    Private Sub txt_Entidade_GotFocus(sender As Object, e As EventArgs) Handles txt_Entidade.GotFocus
        Call Procedures.ComFocus(Me, Me.txt_Entidade, "Código da Entidade.", 1)
    End Sub

    Private Sub txt_Entidade_LostFocus(sender As Object, e As EventArgs) Handles txt_Entidade.LostFocus
        Call Procedures.SemFocus(Me, Me.txt_Entidade, 1)
    End Sub

    Private Sub txt_Entidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Entidade.KeyPress
        ' Unlike the other code boxes, the entity box filters keys through Funcoes.Letras instead
        ' of Funcoes.Numeros, so non-numeric text can reach Validating and trigger the search
        ' branch there.
        e.KeyChar = Funcoes.Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Entidade_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Entidade.KeyDown
        Try
            Select Case e.KeyCode
                ' Pressing the configured search key runs the same code as clicking the entity
                ' search button.
                Case Variaveis.Cd_Campo_Pesq
                    Call btn_Entidade_Click(sender, e)

            End Select
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Entidade_Validating(sender As Object, e As CancelEventArgs) Handles txt_Entidade.Validating
        Try
            'REALIZA UMA PESQUISA DIRETO NO CAMPO REFENTE AO CÓDIGO
            If Me.txt_Entidade.Text = Variaveis.txt_DescCampo Then
                'FAZ NADA
            Else

                ' Numeric text is looked up directly. Other non-empty text opens the search
                ' window, and an empty box clears the entity and city fields.
                If IsNumeric(Me.txt_Entidade.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Entidade."
                    ' DoEvents lets the status bar repaint with the waiting message before the
                    ' query blocks the UI thread.
                    Call System.Windows.Forms.Application.DoEvents()


                    Dim Rst As New ADODB.Recordset
                    Dim Sql As New StringBuilder
                    Dim codigoMoedaPadrao As String

                    With Rst
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = CursorLocationEnum.adUseServer

                        Sql.AppendLine("SELECT TBL_ENTIDADES.CD_ENTIDADE AS CD_ENTIDADE, TBL_ENTIDADES.DS_ENTIDADE AS DS_ENTIDADE, TBL_ENDERECO_CIDADES.CD_CIDADE AS CD_CIDADE, TBL_ENDERECO_CIDADES.DS_CIDADE AS DS_CIDADE, TBL_ENDERECO_ESTADOS.DS_UF AS DS_UF FROM DBO.TBL_ENTIDADES")
                        Sql.AppendLine("INNER JOIN TBL_ENDERECO_CIDADES")
                        Sql.AppendLine("ON TBL_ENTIDADES.CD_CIDADE = TBL_ENDERECO_CIDADES.CD_CIDADE")
                        Sql.AppendLine("INNER JOIN TBL_ENDERECO_ESTADOS")
                        Sql.AppendLine("ON TBL_ENDERECO_ESTADOS.CD_ESTADO = TBL_ENDERECO_CIDADES.CD_ESTADO")
                        ' The typed value is matched either as the entity code or against the
                        ' document number cleaned by DBO.LIMPAR_CNPJ_ALFANUMERICO, and only active
                        ' entities are considered. For text "123" the filter becomes CD_ENTIDADE =
                        ' 123 OR the cleaned document number = '123'.
                        Sql.AppendLine("WHERE (TBL_ENTIDADES.X_ATIVO = 1) AND (TBL_ENTIDADES.CD_ENTIDADE = " & Me.txt_Entidade.Text & " OR DBO.LIMPAR_CNPJ_ALFANUMERICO(TBL_ENTIDADES.NR_CPFCNPJ) = '" & Me.txt_Entidade.Text & "')")

                        Call Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql.ToString)
                        If .RecordCount = 0 Then
                            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Entidade, "Nenhum Registro com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else

                            ' On a match, the entity description, city code and "city/UF" label
                            ' are filled, and the error icon is cleared by passing an empty
                            ' message.
                            Me.lbl_Entidade.Text = .Fields("DS_ENTIDADE").Value
                            ' The city code is copied only when numeric, and the city label only
                            ' when CD_CIDADE is not DBNull, so a missing city leaves any previous
                            ' city text in place.
                            If IsNumeric(Rst.Fields("CD_CIDADE").Value) Then : Me.txtCodigoCidade.Text = Rst.Fields("CD_CIDADE").Value : End If
                            If Not IsDBNull(Rst.Fields("CD_CIDADE").Value) Then Me.lblCidade.Text = Rst.Fields("DS_CIDADE").Value & "/" & Rst.Fields("DS_UF").Value

                            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Entidade, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        End If
                        .Close()
                        Rst = Nothing
                    End With

                    ' The default currency lookup runs after the recordset is closed, whether or
                    ' not a row was found, and uses the raw typed text as the client code.
                    codigoMoedaPadrao = Me.BuscarMoedaPadraoCliente(txt_Entidade.Text)

                    txtMoeda.Text = IIf(codigoMoedaPadrao <> "", codigoMoedaPadrao, "")

                    ' The currency description is read from txtMoeda, so txtMoeda must be filled
                    ' before this line. The two calls that follow run only after both the box and
                    ' its label are set.
                    Me.Label14.Text = Funcoes.BuscarDescricaoMoeda(Me.txtMoeda.Text)

                    Me.AtualizaDescricaMoedaValorConvertido()

                    Me.RealizarProcessoConversaoMoeda()

                Else
                    If Me.txt_Entidade.Text <> "" Then
                        'CHAMA O PROPRIO CAMPO PARA QUE O USUÁRIO POSSA PESQUISAR
                        Variaveis.frm_Nome = Me.Name
                        ' Non-numeric text opens the entity search. If the box still holds no
                        ' numeric code when the call returns, the entity box and label are blanked
                        ' and the error icon is cleared.
                        Call Procedures.Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)
                        If Not IsNumeric(Me.txt_Entidade.Text) Then
                            Me.txt_Entidade.Text = ""
                            Me.lbl_Entidade.Text = ""
                            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Entidade, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        End If
                    Else
                        ' An empty entity box clears the description and city fields and shows the
                        ' required message, but does not cancel validation.
                        Me.lbl_Entidade.Text = ""
                        Me.txtCodigoCidade.Text = ""
                        Me.lblCidade.Text = ""
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Entidade, "Código da Entidade é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If
                End If
            End If
        Catch exc As Exception
            Call Procedures.Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Entidade_Click(sender As Object, e As EventArgs) Handles btn_Entidade.Click
        Try
            Variaveis.frm_Nome = Me.Name
            Call Procedures.Centra_Pesquisa(frm_PesqEntidades, "frm_Clientes", False, False)

            If IsNumeric(Me.txt_Entidade.Text) Then
                ' After the search returns a numeric code, only the city fields are refreshed
                ' here, through Funcoes.BuscaDadosCidadeEntidade. The entity description label is
                ' not set by this handler.
                Dim Rst As ADODB.Recordset = Funcoes.BuscaDadosCidadeEntidade(Me.txt_Entidade.Text, Me)
                If IsNumeric(Rst.Fields("CD_CIDADE").Value) Then : Me.txtCodigoCidade.Text = Rst.Fields("CD_CIDADE").Value : End If
                If Not IsDBNull(Rst.Fields("CD_CIDADE").Value) Then Me.lblCidade.Text = Rst.Fields("DS_CIDADE").Value & "/" & Rst.Fields("DS_UF").Value
                Rst.Close()
            End If

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Serviço"
    Private Sub txt_Servico_GotFocus(sender As Object, e As EventArgs) Handles txt_Servico.GotFocus
        Call Procedures.ComFocus(Me, Me.txt_Servico, "Código do Serviço.", 0)
    End Sub

    Private Sub txt_Servico_LostFocus(sender As Object, e As EventArgs) Handles txt_Servico.LostFocus
        Call Procedures.SemFocus(Me, Me.txt_Servico, 1)
    End Sub

    Private Sub txt_Servico_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Servico.KeyDown
        Try
            Select Case e.KeyCode
                Case Variaveis.Cd_Campo_Pesq
                    Call btn_Servico_Click(sender, e)

            End Select
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Servico_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Servico.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(AscW(e.KeyChar)))
    End Sub

    Private Sub txt_Servico_Validating(sender As Object, e As CancelEventArgs) Handles txt_Servico.Validating
        Try

            ' A non-numeric service code flags the required message and clears the description
            ' without cancelling, so focus can leave an empty or invalid service box.
            If Not IsNumeric(Me.txt_Servico.Text) Then
                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Servico, "Código do Serviço é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                Me.lbl_Servico.Text = ""
            Else
                'REALIZA UMA PESQUISA DIRETO NO CAMPO REFENTE AO CÓDIGO
                If Me.txt_Servico.Text = Variaveis.txt_DescCampo Then
                    'FAZ NADA
                Else

                    If IsNumeric(Me.txt_Servico.Text) Then
                        frm_Principal.st_Status.Text = "Aguarde... Pesquisando Serviço."
                        Call System.Windows.Forms.Application.DoEvents()

                        Dim Rst As New ADODB.Recordset
                        Dim query As String
                        With Rst
                            .ActiveConnection = ConexaoBd.CnBanco
                            .CursorLocation = CursorLocationEnum.adUseServer

                            ' The service must be flagged as a service and must either have no
                            ' filial list or include the current filial as a semicolon-separated
                            ' item. For filial 2, the values NULL, '2', '1;2', '2;3' and '1;2;3'
                            ' match, while '12' and '21;3' do not.
                            query = String.Format("SELECT DS_MATERIAL FROM DBO.TBL_MATERIAIS WHERE X_SERVICO = 1 AND CD_MATERIAL = {0} AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '{1}' OR CD_FILIAL_MATERIAL LIKE '%;{1}' OR CD_FILIAL_MATERIAL LIKE '{1};%' OR CD_FILIAL_MATERIAL LIKE '%;{1};%')", Me.txt_Servico.Text, Variaveis.Codigo_Filial)
                            Call Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, query)
                            query = String.Empty
                            ' No matching service keeps focus in the box with an error; a match
                            ' fills lbl_Servico and clears the icon.
                            If .RecordCount = 0 Then
                                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Servico, "Nenhum Registro com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                                e.Cancel = True
                            Else

                                Me.lbl_Servico.Text = .Fields("DS_MATERIAL").Value
                                Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Servico, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                            End If
                            .Close()
                            Rst = Nothing
                        End With
                    Else
                        Me.lbl_Servico.Text = ""
                        Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Servico, "Código do Serviço é Obrigatório.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    End If
                End If

            End If
        Catch exc As Exception
            Call Procedures.Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Only the search window is opened here. The chosen code is checked again when txt_Servico is
    ''' validated.
    ''' </summary>
    Private Sub btn_Servico_Click(sender As Object, e As EventArgs) Handles btn_Servico.Click
        Try
            Variaveis.frm_Nome = Me.Name
            Call Procedures.Centra_Pesquisa(frm_PesqServicos, "frm_Servicos", False, False)

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
#End Region

#Region "Indice"
    Private Sub txt_Indice_GotFocus(sender As Object, e As EventArgs) Handles txt_Indice.GotFocus
        Call Procedures.ComFocus(Me, Me.txt_Indice, "Código do Indíce.", 0)
    End Sub

    Private Sub txt_Indice_LostFocus(sender As Object, e As EventArgs) Handles txt_Indice.LostFocus
        Call Procedures.SemFocus(Me, Me.txt_Indice, 1)
    End Sub

    Private Sub txt_Indice_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Indice.KeyDown
        Try
            Select Case e.KeyCode
                Case Variaveis.Cd_Campo_Pesq
                    Call btn_Indice_Click(sender, e)

            End Select
        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Indice_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Indice.KeyPress
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(AscW(e.KeyChar)))
    End Sub

    Private Sub txt_Indice_Validating(sender As Object, e As CancelEventArgs) Handles txt_Indice.Validating
        Try
            'REALIZA UMA PESQUISA DIRETO NO CAMPO REFENTE AO CÓDIGO
            If Me.txt_Indice.Text = Variaveis.txt_DescCampo Then
                'FAZ NADA
            Else

                ' The index is optional: non-numeric or empty text just clears the label and the
                ' error icon, with no required message. This is unlike the service and entity
                ' fields.
                If IsNumeric(Me.txt_Indice.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Indíce."
                    Call System.Windows.Forms.Application.DoEvents()

                    Dim Rst As New ADODB.Recordset
                    Dim Sql As String
                    With Rst
                        .ActiveConnection = ConexaoBd.CnBanco
                        .CursorLocation = CursorLocationEnum.adUseServer

                        ' The code is concatenated directly into the filter. The IsNumeric check
                        ' above is what keeps the text a number at this point.
                        Sql = "SELECT DS_INDICE FROM DBO.TBL_CONTRATOS_GESTAO_INDICES WHERE CD_INDICE = " & Me.txt_Indice.Text
                        Call Procedures.Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rst, Sql)
                        Sql = String.Empty
                        If .RecordCount = 0 Then
                            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Indice, "Nenhum Registro com este Código.", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                            e.Cancel = True
                        Else

                            Me.lbl_Indice.Text = .Fields("DS_INDICE").Value
                            Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Indice, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                        End If
                        .Close()
                        Rst = Nothing
                    End With
                Else

                    Me.lbl_Indice.Text = ""
                    Call Procedures.Provider_Erro(frm_Principal.ErrorProvider, Me.txt_Indice, "", System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                End If
            End If

        Catch exc As Exception
            Call Procedures.Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Indice_Click(sender As Object, e As EventArgs) Handles btn_Indice.Click
        Try
            ' The index search marks the caller with the suffix "_Indices", so frm_Nome holds a
            ' different value from the plain form name used by the entity and service searches. It
            ' also uses the generic three-column search form.
            Variaveis.frm_Nome = Me.Name & "_Indices"
            Call Procedures.Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "frm_Contratos_Gestao_Indices", False, False)

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Detalhamentos"
    Private Sub btn_Detalhamento_Indices_Click(sender As Object, e As EventArgs) Handles btn_Detalhamento_Indices.Click
        Try
            ' Opens the index maintenance window as an MDI child of frm_Principal without checking
            ' the current record.
            Call Procedures.CentraMDIFilho(frm_Principal, frm_Contratos_Gestao_Indices, 1)
        Catch exc As Exception
            Call Procedures.Trata_Erros(exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Detalhamento_Valores_Fixos_Click(sender As Object, e As EventArgs) Handles btn_Detalhamento_Valores_Fixos.Click
        Try
            ' A record without a code is saved first, because the detail window needs a parent
            ' code. If lbl_Cod is still not numeric after Gravar, the save did not produce a code
            ' and the click is abandoned.
            If Not IsNumeric(Me.lbl_Cod.Text) Then
                Call Me.Gravar(0)
                If Not IsNumeric(Me.lbl_Cod.Text) Then Exit Sub
            Else
                ' For a record that already has a code, the user is offered a save only when the
                ' permissions recordset allows changes and btn_Editar is disabled. Answering No
                ' opens the details without saving.
                If Me.TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If Me.btn_Editar.Enabled = False Then
                        Select Case MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title)
                            Case MsgBoxResult.Yes
                                Call Me.Gravar(0)
                            Case MsgBoxResult.No
                                'NÃO GRAVA OS DADOS
                        End Select
                    End If
                End If
            End If
            Variaveis.frm_Nome = Me.Name
            Call Procedures.Centra_Detalhamento(frm_Contratos_Gestao_Valores_Fixos, 1)

            ' After the detail call returns, the current code is put in Codigo_Pesquisado and
            ' Localizar reloads the record, so values changed in the detail window show on this
            ' form. lbl_Cod was checked as numeric above before this assignment.
            Variaveis.Codigo_Pesquisado = Me.lbl_Cod.Text

            Call Localizar()

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Detalhamento_Valores_Variaveis_Click(sender As Object, e As EventArgs) Handles btn_Detalhamento_Valores_Variaveis.Click
        Try
            ' Same sequence as the fixed-values button: save or offer a save, open the
            ' variable-values detail window, then reload through Codigo_Pesquisado and Localizar.
            If Not IsNumeric(Me.lbl_Cod.Text) Then
                Call Me.Gravar(0)
                If Not IsNumeric(Me.lbl_Cod.Text) Then Exit Sub

            Else
                If Me.TbPermissoes.Fields("X_ALTERAR").Value = True Then
                    If Me.btn_Editar.Enabled = False Then
                        Select Case MsgBox("Salvar Registro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Title)
                            Case MsgBoxResult.Yes
                                Call Me.Gravar(0)
                            Case MsgBoxResult.No
                                'NÃO GRAVA OS DADOS
                        End Select
                    End If
                End If
            End If
            Variaveis.frm_Nome = Me.Name
            Call Procedures.Centra_Detalhamento(frm_Contratos_Gestao_Valores_Variaveis, 1)

            Variaveis.Codigo_Pesquisado = Me.lbl_Cod.Text

            Call Localizar()

        Catch ex As Exception
            Call Procedures.Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

End Class
