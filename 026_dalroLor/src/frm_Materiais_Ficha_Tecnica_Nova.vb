' Backs the code fields of a materials form: the consumption table, default warehouse and sector
' boxes, plus buttons that open search, detail and history forms. Each code box passes keystrokes
' through Funcoes.Numeros. On Validating it runs a client-side ADODB query by code: a hit copies
' the description into the matching label and clears the ErrorProvider icon, and a miss shows the
' icon and cancels the focus change. Search buttons store a caller name in shared Variaveis fields
' before opening a shared search form. Busca_Material_Duplicado checks whether a material already
' appears under a product and records the matching item code in Cd_Item_Ficha.
Imports System.ComponentModel
Partial Public Class frm_Materiais_Ficha_Tecnica
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The typed character is swapped for the one Funcoes.Numeros returns for its character code,
    ''' so the filtering rule lives in that shared function. The result goes back through
    ''' Convert.ToChar, so it must be a valid character code.
    ''' </summary>
    Private Sub txt_Tabela_Consumo_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Tabela_Consumo.KeyPress
        '=====================================================================================
        'ACEITA SOMENTE NUMEROS
        '=====================================================================================
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Resolves the typed code to its description when the box is about to lose focus. Setting
    ''' e.Cancel keeps focus in the box until the code is found or the text is no longer numeric.
    ''' </summary>
    Private Sub txt_Tabela_Consumo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Tabela_Consumo.Validating
        Try
            '// ====================================================================================
            '// Rotina utilizada para saber se a funçao Validating pode continuar, ou seja, só 
            '// continua se o usuário sair da rotina pelo botão Cancelar
            '// ====================================================================================
            If txt_Tabela_Consumo.Text = Variaveis.txt_DescCampo Then
                Exit Sub
            End If

            ' Only numeric text is looked up. Empty or non-numeric text takes the Else branch,
            ' which clears the label and the error icon instead of reporting an error.
            If IsNumeric(txt_Tabela_Consumo.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tabela Consumo."
                ' DoEvents lets the status bar repaint before the query blocks the UI thread.
                Application.DoEvents()

                Dim rs As New ADODB.Recordset
                Dim SQL As String
                With rs
                    .ActiveConnection = ConexaoBd.CnBanco
                    ' The client-side cursor is set before opening so that RecordCount below
                    ' returns the real row count rather than -1.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' Example: typing 12 gives SELECT DS_TABELA FROM
                    ' DBO.TBL_MATERIAIS_TABELA_CONSUMO WHERE CD_TABELA = 12.
                    SQL = "SELECT DS_TABELA " &
                           "FROM DBO.TBL_MATERIAIS_TABELA_CONSUMO " &
                           "WHERE CD_TABELA = " & txt_Tabela_Consumo.Text
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rs, SQL)
                    SQL = String.Empty

                    If .RecordCount = 0 Then
                        '// ====================================================================================
                        '// Carrega o ErrorProvider
                        '// ====================================================================================
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela_Consumo, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        '// ====================================================================================
                        '// Rotina utilizada para saber se a funçao Validating pode continuar, ou seja, só 
                        '// continua se usuário sair da rotina pelo botão Cancelar
                        '// ====================================================================================
                        e.Cancel = True
                    Else
                        '// ====================================================================================
                        '// Mostra a descrição do conteúdo pesquisado no textbox ao lado.
                        '// ====================================================================================
                        lbl_Tabela_Consumo.Text = .Fields.Item("DS_TABELA").Value
                        '// ====================================================================================
                        '// Limpa o ErrorProvider
                        '// ====================================================================================
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela_Consumo, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    ' Both branches close the recordset before releasing it. An exception earlier
                    ' in the block skips Close and goes straight to Trata_Erros.
                    .Close()
                    rs = Nothing
                End With
            Else
                '// ====================================================================================
                '// Limpo o textbox que informa a descrição
                '// ====================================================================================
                lbl_Tabela_Consumo.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Tabela_Consumo, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            ' Any failure, including a query error, is reported through Trata_Erros with the
            ' handler name. Unless e.Cancel was already set, focus is then allowed to leave the
            ' box.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Variaveis.frm_Nome is shared state, so it must be set before Centra_Pesquisa opens
    ''' frm_PesqPadrao. The suffix marks which field of this form started the search.
    ''' </summary>
    Private Sub btn_Tabela_Consumo_Click(sender As Object, e As System.EventArgs) Handles btn_Tabela_Consumo.Click
        Try
            ' //Armazena o nome do formulário que vai chamar a telha de pesquisa
            Variaveis.frm_Nome = Me.Name & "_Tabela_Consumo"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Materiais_Tabela_Consumo", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Regra_Tabela_Consumo_GotFocus(sender As Object, e As EventArgs) Handles txt_Regra_Tabela_Consumo.GotFocus
        ' ComFocus receives the help text for this field; the LostFocus handler below undoes it
        ' through SemFocus.
        ComFocus(Me, txt_Regra_Tabela_Consumo, "Regra Base de Cálculo INSS.", 0)
    End Sub

    Private Sub txt_Regra_Tabela_Consumo_LostFocus(sender As Object, e As EventArgs) Handles txt_Regra_Tabela_Consumo.LostFocus
        SemFocus(Me, txt_Regra_Tabela_Consumo, 1)
    End Sub

    ''' <summary>
    ''' Unlike the other search buttons, this one uses Variaveis.frm_Chamou rather than frm_Nome,
    ''' opens frm_Regra without maximizing, and has no Try block, so an exception leaves the handler
    ''' unhandled.
    ''' </summary>
    Private Sub btn_Regra_Tabela_Consumo_Click(sender As Object, e As EventArgs) Handles btn_Regra_Tabela_Consumo.Click
        '====================================================================================
        'ARMAZENA O NOME DO FORMULARIO PARA QUE ELE POSSA SER LANCADO DE VOLTA AO GRID
        '====================================================================================
        Variaveis.frm_Chamou = Me.Name & "_Regra_Tabela_Consumo"

        Centra_Pesquisa_Sem_Maximizar(frm_Regra)
    End Sub

    Private Sub btn_Detalhamento_Informacao_Adicional_Click(sender As Object, e As EventArgs) Handles btn_Detalhamento_Informacao_Adicional.Click
        Try
            ' The button does nothing until lbl_ID shows a numeric value.
            If Not IsNumeric(lbl_ID.Text) Then
                Exit Sub
            End If

            'Abre o formulário informando se deve chamar o form fim após a ação 
            Centra_Detalhamento(frm_Materiais_Ficha_Tecnica_Dados_Adicionais, 3)

            ' The item code is stored after Centra_Detalhamento returns and before Localizar runs,
            ' so Localizar sees the current item.
            Variaveis.Codigo_Pesquisado = ed_Item.Text

            'procura localizar e devolver mensagem apropriada caso não encontre. 
            Localizar()

        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Almoxarifado_GotFocus(sender As Object, e As EventArgs) Handles txt_Almoxarifado.GotFocus
        ComFocus(Me, txt_Almoxarifado, "Código do Almoxarifado Padrão.", 0)
    End Sub

    Private Sub txt_Almoxarifado_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Almoxarifado.KeyDown
        Try
            ' Pressing the key held in Variaveis.Cd_Campo_Pesq opens the same search as the button
            ' by calling its handler with the key event arguments.
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Almoxarifado_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Almoxarifado_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Almoxarifado.KeyPress
        '=====================================================================================
        'ACEITA SOMENTE NUMEROS
        '=====================================================================================
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Almoxarifado_LostFocus(sender As Object, e As EventArgs) Handles txt_Almoxarifado.LostFocus
        SemFocus(Me, txt_Almoxarifado, 1)
    End Sub

    ''' <summary>
    ''' Same lookup flow as the consumption table box, except that the query is limited to the
    ''' current company and branch.
    ''' </summary>
    Private Sub txt_Almoxarifado_Validating(sender As Object, e As CancelEventArgs) Handles txt_Almoxarifado.Validating
        Try
            'VERIFICA SE HOUVE ALGUMA MOVIMENTAÇÃO NO FORMULÁRIO
            If txt_Almoxarifado.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Almoxarifado.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Almoxarifado Padrão."
                Application.DoEvents()
                Dim rs As New ADODB.Recordset
                Dim SQL As String = ""
                With rs
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' Example: code 5 with company 1 and branch 2 gives WHERE CD_ALMOXARIFADO = 5
                    ' AND (CD_EMPRESA = 1) AND (CD_FILIAL = 2). A warehouse code registered under
                    ' another branch therefore shows the not-found error.
                    SQL = "SELECT DS_ALMOXARIFADO " &
                           "FROM DBO.TBL_MATERIAIS_ALMOXARIFADO " &
                           "WHERE CD_ALMOXARIFADO = " & txt_Almoxarifado.Text &
                           " AND (CD_EMPRESA = " & Variaveis.Codigo_Empresa & ")" &
                           " AND (CD_FILIAL = " & Variaveis.Codigo_Filial & ")"
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rs, SQL)
                    SQL = String.Empty

                    If .RecordCount = 0 Then
                        'CARREGA O ERRORPROVIDER
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "Nenhum Registro Encontrado com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        'MOSTRA A DESCRIÇÃO DO CONTEÚDO PESQUISADO NO TEXTBOX AO LADO
                        lbl_Almoxarifado.Text = .Fields.Item("DS_ALMOXARIFADO").Value
                        'LIMPA O ERRORPROVIDER
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    rs = Nothing
                End With
            Else
                'LIMPO A DESCRIÇÃO
                lbl_Almoxarifado.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Almoxarifado_Click(sender As Object, e As EventArgs) Handles btn_Almoxarifado.Click
        Try
            ' //Armazena o nome do formulário que vai chamar a telha de pesquisa
            Variaveis.frm_Nome = Me.Name & "_Almoxarifado"
            ' Opens the three-column search form with an empty string, where the other search
            ' buttons pass a form name.
            Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Setor_GotFocus(sender As Object, e As EventArgs) Handles txt_Setor.GotFocus
        ' Passes 1 as the last ComFocus argument, where the other GotFocus handlers here pass 0.
        ComFocus(Me, txt_Setor, "Código da Setor.", 1)
    End Sub

    Private Sub txt_Setor_LostFocus(sender As Object, e As EventArgs) Handles txt_Setor.LostFocus
        SemFocus(Me, txt_Setor, 1)
    End Sub

    Private Sub txt_Setor_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Setor.KeyDown
        Try
            If e.KeyCode = Variaveis.Cd_Campo_Pesq Then
                btn_Setor_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub txt_Setor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Setor.KeyPress
        ' Same keystroke filter as the other code boxes.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Setor_Validating(sender As Object, e As CancelEventArgs) Handles txt_Setor.Validating
        Try
            '// Verifica se houve alguma movimentação no formulário
            If txt_Setor.Text = Variaveis.txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Setor.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Setor."
                Application.DoEvents()
                Dim rs As New ADODB.Recordset
                Dim SQL As String
                With rs
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' Unlike the warehouse query, sectors are looked up by code alone, with no
                    ' company or branch filter.
                    SQL = "SELECT CD_SETOR, DS_SETOR FROM DBO.TBL_SETOR WHERE CD_SETOR = " & txt_Setor.Text
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rs, SQL)
                    SQL = String.Empty
                    ' On a miss the label keeps its previous description; only the error icon and
                    ' e.Cancel change.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Setor, "Nenhum Registro Encontrado com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Setor.Text = .Fields.Item("DS_SETOR").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Setor, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    rs = Nothing
                End With
            Else
                lbl_Setor.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Setor, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Setor_Click(sender As Object, e As EventArgs) Handles btn_Setor.Click
        Try
            ' //Armazena o nome do formulário que vai chamar a telha de pesquisa
            Variaveis.frm_Nome = Me.Name & "_Setor"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Setor", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Historico_Atualizacao_Ficha_Tecnica_Click(sender As Object, e As EventArgs) Handles btn_Historico_Atualizacao_Ficha_Tecnica.Click
        ' Stores the bare form name, without a field suffix, and opens the history form passing 3,
        ' as the additional-data button does.
        Variaveis.frm_Nome = Me.Name

        Centra_Detalhamento(frm_PesqMateriais_Historico_Ficha_Tecnica, 3)
    End Sub

    ''' <summary>
    ''' Returns True when SEL_MATERIAIS_FICHA_TECNICA already has a row pairing Cod_Material with
    ''' Cod_Produto, and then stores that row's CD_ITEM in the Cd_Item_Ficha field. When no row is
    ''' found, Cd_Item_Ficha keeps its previous value, so callers should read it only after a True
    ''' result.
    ''' </summary>
    Private Function Busca_Material_Duplicado(Cod_Material As Integer, Cod_Produto As Integer) As Boolean
        Dim Retorno = False

        Try
            Dim rs As New ADODB.Recordset
            Dim SQL As String
            With rs
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' In ADO a State of 1 means open. A new recordset starts closed, so this Close
                ' runs only if it was already open.
                If .State = 1 Then .Close()

                ' Example: material 10 and product 25 give WHERE (CD_MATERIAL = 10 AND
                ' CD_MATERIAL_FICHA_TECNICA = 25). TOP 1 returns a single row even when the pair
                ' appears more than once.
                SQL = "SELECT TOP 1 CD_ITEM, CD_MATERIAL_FICHA_TECNICA " &
                        "FROM DBO.SEL_MATERIAIS_FICHA_TECNICA " &
                        "WHERE (CD_MATERIAL = " & Cod_Material & " AND CD_MATERIAL_FICHA_TECNICA = " & Cod_Produto & ")"

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, rs, SQL)
                SQL = String.Empty

                ' RecordCount is reliable here because of the client-side cursor set above.
                If .RecordCount > 0 Then
                    Retorno = True
                    Cd_Item_Ficha = .Fields.Item("CD_ITEM").Value
                Else
                    Retorno = False
                End If

                .Close()
                rs = Nothing
            End With

            ' The result is assigned only when no exception occurred. After a caught exception the
            ' function falls through and returns the Boolean default False, which callers cannot
            ' tell apart from "not found".
            Busca_Material_Duplicado = Retorno

        Catch ex As Exception
            ' Errors are reported with the function name through Trata_Erros rather than raised to
            ' the caller.
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name)
        End Try
    End Function
End Class
