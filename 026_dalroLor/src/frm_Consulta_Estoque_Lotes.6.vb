' Shows stock for one product within a company and branch, starting from whichever form opened it.
' On Shown, the code copies the product from the caller named in frm_Nome, fills in the branch and
' company codes with their descriptions, and calls Get_Estoque when the product code is numeric.
' The branch, company and product boxes each check a typed code against the database on
' Validating. When no row matches, an error icon appears and focus stays put. A search key or
' button opens a lookup form after setting frm_Nome to this form's name. frm_Nome, txt_DescCampo
' and Cod_Fracionado are declared outside these methods and are read and written across the
' handlers.
Imports System.ComponentModel
Imports ADODB

Partial Public Class frm_Consulta_Estoque_Lotes
    Inherits System.Windows.Forms.Form

    Private Sub frm_Consulta_Estoque_Lotes_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            Carrega_Configuracoes_Formulario(Me)

            ' frm_Nome names the form that opened this one, and each case copies that form's
            ' product code and, for most, its description label. For
            ' frm_Notas_Faturamento_Simplificado only the code is copied, so lbl_Produto keeps its
            ' current text. A name that matches no case, or Nothing, leaves both product fields
            ' unchanged.
            Select Case frm_Nome
                Case "frm_Notas_Faturamento_Itens"
                    txt_Produto.Text = frm_Notas_Faturamento_Itens.txt_Produto.Text
                    lbl_Produto.Text = frm_Notas_Faturamento_Itens.lbl_Produto.Text
                Case "frm_Notas_Faturamento_Simplificado"
                    txt_Produto.Text = frm_Notas_Faturamento_Simplificado.txt_Produto.Text
                Case "frm_Outras_Notas_Itens"
                    txt_Produto.Text = frm_Outras_Notas_Itens.txt_Produto.Text
                    lbl_Produto.Text = frm_Outras_Notas_Itens.lbl_Produto.Text
                Case "frm_Pedidos_Itens"
                    txt_Produto.Text = frm_Pedidos_Itens.txt_Produto.Text
                    lbl_Produto.Text = frm_Pedidos_Itens.lbl_Produto.Text
                Case "frm_Pedidos_Balcao"
                    txt_Produto.Text = frm_Pedidos_Balcao.txt_Produto.Text
                    lbl_Produto.Text = frm_Pedidos_Balcao.lbl_Produto.Text
                Case "frm_Pedidos_Rapido"
                    txt_Produto.Text = frm_Pedidos_Rapido.txt_Produto.Text
                    lbl_Produto.Text = frm_Pedidos_Rapido.lbl_Produto.Text
                Case "frm_Orcamentos_Itens"
                    txt_Produto.Text = frm_Orcamentos_Itens.txt_Produto.Text
                    lbl_Produto.Text = frm_Orcamentos_Itens.lbl_Produto.Text
                Case "frm_Ordem_Producao_Consumo"
                    txt_Produto.Text = frm_Ordem_Producao_Consumo.txt_Produto.Text
                    lbl_Produto.Text = frm_Ordem_Producao_Consumo.lbl_Produto.Text
                Case "frm_Ordem_Producao_Produto_Produzido"
                    txt_Produto.Text = frm_Ordem_Producao_Produto_Produzido.txt_Produto.Text
                    lbl_Produto.Text = frm_Ordem_Producao_Produto_Produzido.lbl_Produto.Text
                Case "frm_Materiais_Ordem_Producao_Tabela_Producao_Itens"
                    txt_Produto.Text = frm_Materiais_Ordem_Producao_Tabela_Producao_Itens_Produzidos.txt_Produto.Text
                    lbl_Produto.Text = frm_Materiais_Ordem_Producao_Tabela_Producao_Itens_Produzidos.lbl_Produto.Text
                Case "frm_Requisicao_Itens"
                    txt_Produto.Text = frm_Requisicao_Itens.txt_Produto.Text
                    lbl_Produto.Text = frm_Requisicao_Itens.lbl_Produto.Text
                Case "frm_Materiais_Contagem_Estoque_Itens"
                    txt_Produto.Text = frm_Materiais_Contagem_Estoque_Itens.txt_Produto.Text
                    lbl_Produto.Text = frm_Materiais_Contagem_Estoque_Itens.lbl_Produto.Text
                Case "frm_Compras_Solicitacao_Transferencias"
                    txt_Produto.Text = frm_Compras_Solicitacao_Transferencias.txt_Produto.Text
                    lbl_Produto.Text = frm_Compras_Solicitacao_Transferencias.lbl_Produto.Text
                ' From the warehouse transfer form, the product, company and branch boxes and
                ' their lookup buttons are all disabled, so the user cannot change the values
                ' handed over.
                Case "frm_Materiais_Almoxarifado_Transferencias"
                    txt_Produto.Text = frm_Materiais_Almoxarifado_Transferencias.txt_Produto.Text
                    lbl_Produto.Text = frm_Materiais_Almoxarifado_Transferencias.lbl_Produto.Text
                    txt_Produto.Enabled = False
                    btn_Produto.Enabled = False
                    txt_Empresa.Enabled = False
                    txt_Filial.Enabled = False
                    btn_Empresa.Enabled = False
                    btn_Filial.Enabled = False
            End Select

            ' DoEvents lets the status bar repaint before the database lookup blocks the UI
            ' thread.
            frm_Principal.st_Status.Text = "Aguarde... Buscando Filial."
            Application.DoEvents()

            ' Only the purchase-request transfer form supplies its own branch, and every other
            ' caller gets Codigo_Filial. IsNothing guards Equals against a Nothing frm_Nome. IIf
            ' evaluates both arguments, so the transfer form's txt_Filial is read even when its
            ' value is not used.
            txt_Filial.Text = IIf(Not IsNothing(frm_Nome) AndAlso frm_Nome.Equals("frm_Compras_Solicitacao_Transferencias"), frm_Compras_Solicitacao_Transferencias.txt_Filial.Text, Codigo_Filial)

            ' The code is concatenated into the filter, so the lookup runs only for a numeric box.
            ' This startup query filters on CD_FILIAL alone, while txt_Filial_Validating also
            ' filters by company.
            If IsNumeric(txt_Filial.Text) Then lbl_Filial.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "DS_FILIAL", "TBL_EMPRESAS_FILIAIS", "CD_FILIAL = " & txt_Filial.Text, "", "")


            frm_Principal.st_Status.Text = "Aguarde... Buscando Empresa."
            Application.DoEvents()

            ' The company always comes from Codigo_Empresa, whichever form opened this one.
            txt_Empresa.Text = Codigo_Empresa

            If IsNumeric(txt_Empresa.Text) Then lbl_Empresa.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "DS_EMPRESA", "TBL_EMPRESAS", "CD_EMPRESA = " & txt_Empresa.Text, "", "")

            ' Stock is queried at startup only when a numeric product code arrived. Otherwise the
            ' query waits for txt_Produto_Validating or the fractional-stock button.
            If IsNumeric(txt_Produto.Text) Then Get_Estoque()
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Pesquisar_Click(sender As Object, e As EventArgs) Handles btn_Pesquisar.Click
        Try

            ' Instead of searching directly, the click sends the key that Busca_Descricao_Tecla
            ' names for Cd_Pesquisar. The name is wrapped in braces as SendKeys requires for named
            ' keys, so a click is handled as that keystroke.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Pesquisar) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Sair_Click(sender As Object, e As EventArgs) Handles btn_Sair.Click
        Try

            ' Same keystroke routing as the search button, using the key code in Cd_Sair.
            SendKeys.Send("{" & Busca_Descricao_Tecla(Cd_Sair) & "}")
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Limpar_Click(sender As Object, e As EventArgs) Handles btn_Limpar.Click
        Try
            Type_Cast(Me)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub


    Private Sub dgv_Estoque_DoubleClick(sender As Object, e As EventArgs) Handles dgv_Estoque.DoubleClick
        Selecionar()
    End Sub

    Private Sub cmb_Sem_Estoque_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Sem_Estoque.SelectedIndexChanged
        ' Focus returns to the product box only when it is enabled. After the transfer caller
        ' disables it, the combo change leaves focus where it is.
        If txt_Produto.Enabled Then txt_Produto.Focus()
    End Sub

    Private Sub btn_Estoque_Fracionado_Click(sender As Object, e As EventArgs) Handles btn_Estoque_Fracionado.Click

        Try
            ' Without a numeric product code, the button does nothing and the status text is left
            ' untouched.
            If IsNumeric(txt_Produto.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Verificando se Existe Produto Fracionado."
                Application.DoEvents()

                ' Reads CD_MATERIAL_FRACIONADO of the current product into Cod_Fracionado. A
                ' non-numeric result skips the switch and only resets the status.
                Cod_Fracionado = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "CD_MATERIAL_FRACIONADO", "TBL_MATERIAIS", "CD_MATERIAL = " & txt_Produto.Text, "", "")

                If IsNumeric(Cod_Fracionado) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produto Fracionado."
                    Application.DoEvents()

                    ' txt_DescCampo is set to the new code before the box changes.
                    ' txt_Produto_Validating then finds Text equal to it and exits early, so it
                    ' neither queries again nor clears Cod_Fracionado.
                    txt_DescCampo = Cod_Fracionado

                    txt_Produto.Text = Cod_Fracionado
                    ' The suffix marks in the description that the stock shown belongs to the
                    ' fractional product and not the one originally entered.
                    lbl_Produto.Text = Busca_Campo_Tabela(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, "DS_MATERIAL", "TBL_MATERIAIS", "CD_MATERIAL = " & Cod_Fracionado, "", "") & " [ ESTOQUE PRODUTO FRACIONADO ]"

                    Get_Estoque()
                End If
                ' "Pronto." is set whether or not a fractional code was found.
                frm_Principal.st_Status.Text = "Pronto."
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try

    End Sub

#Region "Filial"

    Private Sub txt_Filial_GotFocus(sender As Object, e As EventArgs) Handles txt_Filial.GotFocus
        ' The branch and company boxes pass 1 as the last argument to ComFocus, while the product
        ' box passes 0.
        ComFocus(Me, txt_Filial, "Código da Filial.", 1)
    End Sub

    Private Sub txt_Filial_LostFocus(sender As Object, e As EventArgs) Handles txt_Filial.LostFocus
        SemFocus(Me, txt_Filial, 1)
    End Sub

    Private Sub txt_Filial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Filial.KeyPress
        ' Each keystroke goes through NumerosP as a character code, and the returned code replaces
        ' the typed key. The company box uses Numeros instead.
        e.KeyChar = Convert.ToChar(NumerosP(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Filial_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Filial.KeyDown
        Try
            ' Pressing Cd_Campo_Pesq opens the branch lookup. btn_Filial_Click has no Handles
            ' clause, so in this class it is reached only through this key.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Filial_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Filial_Validating(sender As Object, e As CancelEventArgs) Handles txt_Filial.Validating
        Try
            ' When the box equals txt_DescCampo, the code counts as already checked and no query
            ' runs.
            If txt_Filial.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Filial.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Filial."
                Application.DoEvents()
                Dim Rst As New Recordset
                Dim Sql As String
                Dim Rst_Filiais As Recordset

                ' Rst_Filiais and Rst refer to the same Recordset object, so .RecordCount in the
                ' With block and Rst.Fields read the same results.
                Rst_Filiais = Rst

                With Rst_Filiais
                    .ActiveConnection = CnBanco
                    ' 3 is adUseClient in ADO. A client-side cursor reports a real RecordCount,
                    ' whereas a server-side forward-only cursor reports -1, which would break the
                    ' zero test below.
                    .CursorLocation = 3

                    ' The filter pairs the branch with the session company Codigo_Empresa, not
                    ' with txt_Empresa. For example, if Codigo_Empresa is 1 and the typed branch
                    ' belongs only to company 2, no row comes back and the branch is rejected.
                    Sql = "SELECT DS_FILIAL FROM DBO.TBL_EMPRESAS_FILIAIS WHERE CD_FILIAL = " & txt_Filial.Text & " AND CD_EMPRESA = " & Codigo_Empresa

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, Rst, Sql)

                    Sql = String.Empty

                    ' No match shows the error icon and sets e.Cancel, which keeps focus in the
                    ' branch box until a valid or non-numeric value is entered.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "Nenhum Registo com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Filial.Text = Rst.Fields("DS_FILIAL").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    Rst = Nothing
                    Rst_Filiais = Nothing
                End With
            Else
                ' A non-numeric value, including an empty box, clears the label and icon without
                ' cancelling, so the user may leave the branch blank.
                lbl_Filial.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Filial, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Filial_Click(sender As Object, e As EventArgs)
        Try
            frm_Nome = Name

            Centra_Pesquisa(frm_PesqFilial, "frm_Filial", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Empresa"

    Private Sub txt_Empresa_GotFocus(sender As Object, e As EventArgs) Handles txt_Empresa.GotFocus
        ComFocus(Me, txt_Empresa, "Código da Empresa.", 1)
    End Sub

    Private Sub txt_Empresa_LostFocus(sender As Object, e As EventArgs) Handles txt_Empresa.LostFocus
        SemFocus(Me, txt_Empresa, 1)
    End Sub

    Private Sub txt_Empresa_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Empresa.KeyPress
        ' The company box filters keystrokes with Numeros, unlike NumerosP in the branch box.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Empresa_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Empresa.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Empresa_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Empresa_Validating(sender As Object, e As CancelEventArgs) Handles txt_Empresa.Validating
        Try
            ' Same early exit as the branch box when the text equals txt_DescCampo.
            If txt_Empresa.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Empresa.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Empresa."
                Application.DoEvents()
                Dim Rst As New Recordset
                Dim Sql As String
                Dim Rst_Empresas As Recordset

                Rst_Empresas = Rst

                With Rst_Empresas
                    .ActiveConnection = CnBanco
                    .CursorLocation = 3

                    ' Unlike the branch query, this one filters on the company code alone.
                    Sql = "SELECT CD_EMPRESA, DS_EMPRESA FROM DBO.TBL_EMPRESAS WHERE CD_EMPRESA = " & txt_Empresa.Text

                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, Rst, Sql)

                    Sql = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' Cancelling keeps focus in the company box until the code matches a row
                        ' or stops being numeric.
                        e.Cancel = True
                    Else
                        lbl_Empresa.Text = Rst.Fields("DS_EMPRESA").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()
                    Rst = Nothing
                    Rst_Empresas = Nothing
                End With
            Else
                ' A non-numeric or empty company code clears the description and icon and lets
                ' focus move on.
                lbl_Empresa.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Empresa, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Empresa_Click(sender As Object, e As EventArgs)
        Try
            ' frm_Nome is overwritten with this form's name before the lookup opens. This replaces
            ' the caller's name that the Shown handler read.
            frm_Nome = Name

            Centra_Pesquisa(frm_PesqEmpresa, "frm_Empresa", False, False)
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Produto"

    Private Sub txt_Produto_GotFocus(sender As Object, e As EventArgs) Handles txt_Produto.GotFocus
        ' The product box is the only one passing 0 to ComFocus.
        ComFocus(Me, txt_Produto, "Código do Produto.", 0)
    End Sub

    Private Sub txt_Produto_LostFocus(sender As Object, e As EventArgs) Handles txt_Produto.LostFocus
        SemFocus(Me, txt_Produto, 1)
    End Sub

    Private Sub txt_Produto_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Produto.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Produto_Click(sender, e)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Produto_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Produto.KeyPress
        ' Letras receives the character itself, not its code, and its result replaces the
        ' keystroke.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_Produto_Validating(sender As Object, e As CancelEventArgs) Handles txt_Produto.Validating
        Try
            If txt_Produto.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Produto.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produto."
                Application.DoEvents()

                Dim Rst As New Recordset
                Dim sql As String

                With Rst
                    .ActiveConnection = CnBanco
                    .CursorLocation = 3

                    ' CD_FILIAL_MATERIAL holds branch codes separated by semicolons. Removing
                    ' spaces and wrapping the list in semicolons makes LIKE match whole codes
                    ' only. For example, '1; 12' becomes ';1;12;', which matches branch 12 and
                    ' branch 1 but not branch 2. A NULL or empty list makes the product valid for
                    ' every branch. The branch tested is Codigo_Filial, not txt_Filial.
                    sql = $"SELECT DS_MATERIAL, DS_ABREVIATURA, AL_IPI FROM DBO.SEL_MATERIAIS WHERE CD_MATERIAL = {txt_Produto.Text} AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '' OR ';' + REPLACE(CD_FILIAL_MATERIAL,' ','') + ';' LIKE '%;{Codigo_Filial};%')"

                    Abrir_RecordSet(Reflection.MethodBase.GetCurrentMethod().Name, Name, 0, Rst, sql)

                    sql = String.Empty

                    If .RecordCount = 0 Then

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Nenhum Produto com este Código.", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Produto.Text = .Fields("DS_MATERIAL").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
                        ' A newly accepted product also clears any error left on txt_Lote before
                        ' the stock is reloaded.
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "", ErrorIconAlignment.MiddleLeft)
                        Get_Estoque()
                    End If

                    .Close()
                    Rst = Nothing
                End With
            Else
                ' Non-numeric text that is not empty is treated as a search request and opens the
                ' material lookup. If the box is still not numeric once Centra_Pesquisa returns,
                ' the box, label and icon are cleared.
                If txt_Produto.Text <> "" Then
                    frm_Nome = Name

                    Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)

                    If Not IsNumeric(txt_Produto.Text) Then
                        txt_Produto.Text = ""
                        lbl_Produto.Text = ""
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
                    End If
                Else
                    ' An empty box clears only the description and icon. No lookup opens and focus
                    ' is free to move.
                    lbl_Produto.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
                End If
            End If
            ' Cod_Fracionado is cleared on every path past the early exit that does not throw,
            ' including when the product was rejected.
            Cod_Fracionado = ""
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Produto_Click(sender As Object, e As EventArgs)
        Try
            ' The lookup is opened with frm_Nome set to this form, the same pattern the branch and
            ' company buttons use.
            frm_Nome = Name

            Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)

            ' Choosing a product through the lookup drops any fractional code stored earlier.
            Cod_Fracionado = ""
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Nothing)
        End Try
    End Sub

#End Region

End Class
