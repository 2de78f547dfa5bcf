' Event handlers for a set of order-configuration fields: each code box shows a hint on focus,
' filters keystrokes, opens a lookup form on the search key, and checks typed codes against the
' database when validated. The search key (Cd_Campo_Pesq) in KeyDown runs the matching button
' handler, which stores a tag in the shared frm_Nome before calling Centra_Pesquisa. Validating
' skips boxes holding txt_DescCampo, queries numeric codes, then either fills the description
' label and clears the error icon or shows an error and sets e.Cancel so focus stays. The link
' labels put a marker in frm_Nome and, when the box is numeric, the code in Codigo_Pesquisado
' before opening the related registration form, so both globals must be set before the open call.
Partial Class frm_Pedidos_Configuracoes
    Inherits System.Windows.Forms.Form

#Region "Filial Serie NFS"

    ''' <summary>
    ''' The hint text and trailing 1 go to ComFocus; the warehouse, sales-history and item-type
    ''' boxes pass 0 there, while every SemFocus call in this form passes 1.
    ''' </summary>
    Private Sub txt_Serie_Padrao_NFS_GotFocus(sender As Object, e As EventArgs) Handles txt_Serie_Padrao_NFS.GotFocus
        ComFocus(Me, Me.txt_Serie_Padrao_NFS, "Código Série Padrão NFS.", 1)
    End Sub

    Private Sub txt_Serie_Padrao_NFS_LostFocus(sender As Object, e As EventArgs) Handles txt_Serie_Padrao_NFS.LostFocus
        SemFocus(Me, Me.txt_Serie_Padrao_NFS, 1)
    End Sub

    ''' <summary>
    ''' The key's character code goes through Funcoes.Numeros and the returned code replaces the
    ''' typed key, so the box receives whatever character Numeros maps the key to.
    ''' </summary>
    Private Sub txt_Serie_Padrao_NFS_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Serie_Padrao_NFS.KeyPress
        '*Caso seja digitado alguma Letra (CARACTER) é descartado.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' The search key runs the same path as clicking the lookup button; the KeyEventArgs is passed
    ''' on as the button's EventArgs.
    ''' </summary>
    Private Sub txt_Serie_Padrao_NFS_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Serie_Padrao_NFS.KeyDown
        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Serie_Padrao_NFS_Click(sender, e)
            End If

        Catch Exception As System.Exception
            ' The report joins the exception message, a CR/LF pair and this handler's own name,
            ' taken by reflection, and it is tagged with the form name.
            Trata_Erros(Exception.Message + Chr(13) + Chr(10) + _
                   "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


    Private Sub txt_Serie_Padrao_NFS_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Serie_Padrao_NFS.Validating

        Try

            ' A box holding txt_DescCampo skips validation entirely, so the label, the error icon
            ' and e.Cancel are all left as they were.
            If txt_Serie_Padrao_NFS.Text = txt_DescCampo Then
                Exit Sub
            End If

            ' Text that is not numeric, empty text included, takes the Else branch: the label and
            ' error icon are cleared and focus may leave, so an empty series is accepted.
            If IsNumeric(txt_Serie_Padrao_NFS.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Série Padrão NF."
                ' DoEvents lets the status-bar text paint before the query blocks the UI thread.
                System.Windows.Forms.Application.DoEvents()

                Dim Rst_Serie_NFS As New ADODB.Recordset
                Dim Comando As String

                With Rst_Serie_NFS

                    .ActiveConnection = CnBanco
                    ' A client-side cursor gives a real RecordCount, whereas a server-side
                    ' forward-only cursor reports -1, which the zero test below depends on.
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' The code is appended as a bare numeric literal, which the IsNumeric check
                    ' above allows; only active series of the current company and branch match.
                    Comando = "SELECT DS_SERIE FROM DBO.TBL_EMPRESAS_FILIAIS_SERIE_NOTAS" & _
                              " WHERE CD_SERIE = " & txt_Serie_Padrao_NFS.Text & _
                              " AND CD_FILIAL = " & Codigo_Filial & _
                              " AND CD_EMPRESA = " & Codigo_Empresa &
                              " AND X_ATIVO = 1"

                    ' The shared helper opens the recordset with this command and receives this
                    ' handler's name and the form name along with it.
                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Serie_NFS, Comando)

                    Comando = String.Empty

                    ' No matching row leaves an error icon on the box, and e.Cancel keeps focus
                    ' there until a valid or non-numeric value is typed.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Serie_Padrao_NFS, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)

                        e.Cancel = True
                    Else
                        ' Only the first returned row's description is shown.
                        lbl_Serie_Padrao_NFS.Text = .Fields("DS_SERIE").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Serie_Padrao_NFS, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()

                End With
                Rst_Serie_NFS = Nothing
            Else
                lbl_Serie_Padrao_NFS.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Serie_Padrao_NFS, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch Exception As System.Exception
            Trata_Erros(Exception.Message + Chr(13) + Chr(10) + _
                   "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Serie_Padrao_NFS_Click(sender As Object, e As EventArgs) Handles btn_Serie_Padrao_NFS.Click
        Try

            ' The suffix tells the shared lookup which field started it; with a form Name of
            ' frm_Pedidos_Configuracoes the tag is frm_Pedidos_Configuracoes_Serie_Padrao_NFS.
            frm_Nome = Me.Name & "_Serie_Padrao_NFS"
            Centra_Pesquisa(frm_PesqFilial_Serie_NF, "frm_Filial_Serie_NF", False, False)

        Catch Exception As System.Exception
            Trata_Erros(Exception.Message + Chr(13) + Chr(10) + _
                   "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Número Registros Últimas Vendas"

    Private Sub txt_NrRegistros_Ultimas_Vendas_GotFocus(sender As Object, e As EventArgs) Handles txt_NrRegistros_Ultimas_Vendas_Pedidos.GotFocus
        ComFocus(Me, Me.txt_NrRegistros_Ultimas_Vendas_Pedidos, "Números Registros Histórico Últimas Vendas.", 0)
    End Sub

    ''' <summary>
    ''' Unlike the other code boxes in this form, this one filters keys with Letras(…, False) rather
    ''' than Numeros.
    ''' </summary>
    Private Sub txt_NrRegistros_Ultimas_Vendas_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_NrRegistros_Ultimas_Vendas_Pedidos.KeyPress
        '*Caso seja digitado alguma Letra (CARACTER) é descartado.
        e.KeyChar = Letras(e.KeyChar, False)
    End Sub

    Private Sub txt_NrRegistros_Ultimas_Vendas_LostFocus(sender As Object, e As EventArgs) Handles txt_NrRegistros_Ultimas_Vendas_Pedidos.LostFocus
        SemFocus(Me, Me.txt_NrRegistros_Ultimas_Vendas_Pedidos, 1)
    End Sub

#End Region

#Region "Tipo de Item Gerar OP"

    Private Sub txt_Tipo_Item_OP_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Tipo_Item_OP.GotFocus
        ComFocus(Me, Me.txt_Tipo_Item_OP, "Tipo de Item Gerar Ordem de Produção.", 0)
    End Sub

    ''' <summary>
    ''' A semicolon is kept exactly as typed; every other key goes through Numeros like the other
    ''' code boxes.
    ''' </summary>
    Private Sub txt_Tipo_Item_OP_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Tipo_Item_OP.KeyPress

        '*Caso seja digitado alguma Letra (CARACTER) é descartado.
        If e.KeyChar <> ";" Then
            e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
        End If
    End Sub

    Private Sub txt_Tipo_Item_OP_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Tipo_Item_OP.LostFocus
        SemFocus(Me, Me.txt_Tipo_Item_OP, 1)
    End Sub

#End Region

#Region "Almoxarifado"

    Private Sub txt_Almoxarifado_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Almoxarifado.GotFocus
        ComFocus(Me, Me.txt_Almoxarifado, "Código do Almoxarifado.", 0)
    End Sub

    Private Sub txt_Almoxarifado_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_Almoxarifado.KeyDown

        Try

            ' Same search-key routing as the other code boxes, here opening the warehouse lookup.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Almoxarifado_Click(sender, e)
            End If

        Catch Exception As System.Exception
            Trata_Erros(Exception.Message + Chr(13) + Chr(10) + _
                   "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

            Exit Sub
        End Try
    End Sub

    Private Sub txt_Almoxarifado_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Almoxarifado.KeyPress
        '*Caso seja digitado alguma Letra (CARACTER) é descartado.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Almoxarifado_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Almoxarifado.LostFocus
        SemFocus(Me, Me.txt_Almoxarifado, 1)
    End Sub

    ''' <summary>
    ''' Follows the same skip / query / label-or-error steps as the series validation, with its own
    ''' table and filters.
    ''' </summary>
    Private Sub txt_Almoxarifado_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Almoxarifado.Validating

        Try

            If txt_Almoxarifado.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Almoxarifado.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Almoxarifado."
                System.Windows.Forms.Application.DoEvents()

                Dim Rst_Almoxarifado As New ADODB.Recordset
                Dim Rst_Comando As String = ""

                With Rst_Almoxarifado

                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' Only warehouses of the current company and branch that have X_PERMITE_VENDER
                    ' = 1 match, so a warehouse that exists but lacks that flag is rejected as not
                    ' found.
                    Rst_Comando = "SELECT DS_ALMOXARIFADO" & _
                        " FROM DBO.TBL_MATERIAIS_ALMOXARIFADO" & _
                        " WHERE CD_ALMOXARIFADO = " & txt_Almoxarifado.Text & _
                        " AND (CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & Codigo_Filial & ")" & _
                        " AND (X_PERMITE_VENDER = 1)"

                    Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, Rst_Almoxarifado, Rst_Comando)

                    Rst_Comando = String.Empty

                    If .RecordCount = 0 Then

                        Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "Nenhum Registro Encontrado com este Código.", ErrorIconAlignment.MiddleLeft)

                        ' Cancelling holds focus in the warehouse box; the link handler below also
                        ' runs this method after its modal form closes.
                        e.Cancel = True
                    Else
                        lbl_Almoxarifado.Text = .Fields("DS_ALMOXARIFADO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()

                End With
                Rst_Almoxarifado = Nothing
            Else
                lbl_Almoxarifado.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch Exception As System.Exception
            Trata_Erros(Exception.Message + Chr(13) + Chr(10) + _
                   "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
            Exit Sub
        End Try
    End Sub

    Private Sub btn_Almoxarifado_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Almoxarifado.Click
        Try

            ' The _Almoxarifado suffix marks the caller; unlike the other lookups, an empty string
            ' is passed as the second argument.
            frm_Nome = Me.Name & "_Almoxarifado"
            Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "", False, False)

        Catch Exception As System.Exception
            Trata_Erros(Exception.Message + Chr(13) + Chr(10) + _
                   "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
            Exit Sub
        End Try
    End Sub

#End Region

#Region "Tipo de Pedido"

    Private Sub txt_Tipo_Pedido_GotFocus(sender As Object, e As EventArgs) Handles txt_Tipo_Pedido.GotFocus
        ComFocus(Me, Me.txt_Tipo_Pedido, "Código do Pedido.", 1)
    End Sub

    Private Sub txt_Tipo_Pedido_LostFocus(sender As Object, e As EventArgs) Handles txt_Tipo_Pedido.LostFocus
        SemFocus(Me, Me.txt_Tipo_Pedido, 1)
    End Sub

    Private Sub txt_Tipo_Pedido_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txt_Tipo_Pedido.KeyPress
        '*Caso seja digitado alguma Letra (CARACTER) é descartado.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Tipo_Pedido_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Tipo_Pedido.KeyDown
        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Tipo_Pedido_Click(sender, e)
            End If

        Catch Exception As System.Exception
            Trata_Erros(Exception.Message + Chr(13) + Chr(10) +
                   "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Opens its recordset directly with a retry loop instead of Abrir_RecordSet, and the query has
    ''' no company or branch filter.
    ''' </summary>
    Private Sub txt_Tipo_Pedido_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Tipo_Pedido.Validating

        Dim Rst_Pedido As ADODB.Recordset
        Dim Comando As String

        Try

            If txt_Tipo_Pedido.Text = txt_DescCampo Then
                Exit Sub
            End If

            If IsNumeric(txt_Tipo_Pedido.Text) Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo Pedido."
                System.Windows.Forms.Application.DoEvents()

                Rst_Pedido = New ADODB.Recordset

                With Rst_Pedido

                    .ActiveConnection = CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' The code goes in as a bare numeric literal, guarded by the IsNumeric check
                    ' above.
                    Comando = "SELECT DS_TIPO_PEDIDO" & _
                        " FROM DBO.TBL_TIPO_PEDIDO" & _
                        " WHERE CD_TIPO_PEDIDO = " & txt_Tipo_Pedido.Text

                ' Open is retried until it succeeds or Get_DeadLock returns False; each failure
                ' passes the error text plus the command to Get_DeadLock, which makes that choice.
                Do
                    Try

                        ' With the client cursor location set above, ADO supplies a static cursor
                        ' even though a dynamic one is requested, so RecordCount is available.
                        .Open(Comando, System.Reflection.Missing.Value, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly, -1)

                        Exit Do
                    Catch Exception As System.Exception

                        If Get_DeadLock(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Exception.Message + Chr(13) + Chr(10) + "Comando: " + Comando) = False Then
                            Exit Do
                        End If
                    End Try
                Loop

                    Comando = String.Empty

                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Pedido, "Nenhum Regisro com este Código", ErrorIconAlignment.MiddleLeft)
                        ' As in the other validators, cancelling keeps focus in the box while the
                        ' code is unknown.
                        e.Cancel = True
                    Else
                        lbl_Tipo_Pedido.Text = .Fields("DS_TIPO_PEDIDO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Pedido, "", ErrorIconAlignment.MiddleLeft)
                    End If

                    .Close()

                End With
                Rst_Pedido = Nothing
            Else
                lbl_Tipo_Pedido.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Pedido, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch Exception As System.Exception
            Trata_Erros(Exception.Message + Chr(13) + Chr(10) +
                   "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub btn_Tipo_Pedido_Click(sender As Object, e As EventArgs) Handles btn_Tipo_Pedido.Click
        Try

            ' The suffix _Tipo_Pedido in frm_Nome identifies this field to the shared lookup form.
            frm_Nome = Me.Name & "_Tipo_Pedido"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Tipo_Pedido", False, False)

        Catch Exception As System.Exception
            Trata_Erros(Exception.Message + Chr(13) + Chr(10) +
                   "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

#End Region

#Region "Abrir Cadastros"

    Private Sub lkb_Carteira_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Carteira.LinkClicked
        ' The registration form opened below receives this marker through the shared frm_Nome.
        frm_Nome = "CHAMOU_CADASTRO"
        ' Codigo_Pesquisado changes only when the box is numeric; otherwise it keeps whatever
        ' value it last held.
        If IsNumeric(txt_Carteira.Text) Then Codigo_Pesquisado = CLng(txt_Carteira.Text)
        CentraMDIFilho(frm_Principal, frm_Carteira, 0)
    End Sub

    Private Sub lkb_Forma_Pagamento_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Forma_Pagamento.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(txt_FrPagto.Text) Then Codigo_Pesquisado = CLng(txt_FrPagto.Text)
        CentraMDIFilho(frm_Principal, frm_Forma_Pagamento, 0)
    End Sub

    Private Sub lkb_Filial_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Filial.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(txt_Filial.Text) Then Codigo_Pesquisado = CLng(txt_Filial.Text)
        CentraMDIFilho(frm_Principal, frm_Filial, 0)
    End Sub

    Private Sub lkb_Empresa_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Empresa.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(txt_Empresa.Text) Then Codigo_Pesquisado = CLng(txt_Empresa.Text)
        CentraMDIFilho(frm_Principal, frm_Empresa, 0)
    End Sub

    Private Sub lkb_Moeda_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Moeda.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(txt_Moeda.Text) Then Codigo_Pesquisado = CLng(txt_Moeda.Text)
        CentraMDIFilho(frm_Principal, frm_Financeiro_Moedas, 0)
    End Sub

    ''' <summary>
    ''' Opens the warehouse registration modally and then updates this box from the result, since
    ''' the code after the modal call runs only once that form closes.
    ''' </summary>
    Private Sub lkb_Almoxarifado_LinkClicked(ByVal sender As System.Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles lkb_Almoxarifado.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        ' Besides the marker, this link also records the calling form's name in frm_Chamou, which
        ' the other links do not.
        frm_Chamou = Me.Name
        If IsNumeric(txt_Almoxarifado.Text) Then Codigo_Pesquisado = CLng(txt_Almoxarifado.Text)
        ' The current error text is saved before the child form opens, so it can be put back if
        ' the box still holds txt_DescCampo afterwards.
        txt_Provider = Trim(frm_Principal.ErrorProvider.GetError(txt_Almoxarifado))
        CentraMDIFilho_Modal(frm_Materiais_Almoxarifado)

        '*Verifica o método do pai do aberto após fechar o filho.
        If txt_Almoxarifado.Text = txt_DescCampo Then
            Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, txt_Provider, ErrorIconAlignment.MiddleLeft)
        Else
            If IsNumeric(txt_Almoxarifado.Text) Then
                ' A fresh CancelEventArgs is passed and its Cancel value is never read, so focus
                ' returns to the box whether or not the code was found.
                Dim ValidaObrigatorio As New System.ComponentModel.CancelEventArgs
                txt_Almoxarifado_Validating(Me, ValidaObrigatorio)

                txt_Almoxarifado.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Both series links open frm_Filial_Serie_NF; they differ only in which box provides the code.
    ''' </summary>
    Private Sub lkb_Serie_NF_NFE_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Serie_NF_NFE.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(txt_Serie_Padrao_NF.Text) Then Codigo_Pesquisado = CLng(txt_Serie_Padrao_NF.Text)
        CentraMDIFilho(frm_Principal, frm_Filial_Serie_NF, 0)
    End Sub

    Private Sub lkb_Serie_NFS_NFSE_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lkb_Serie_NFS_NFSE.LinkClicked
        frm_Nome = "CHAMOU_CADASTRO"
        If IsNumeric(txt_Serie_Padrao_NFS.Text) Then Codigo_Pesquisado = CLng(txt_Serie_Padrao_NFS.Text)
        CentraMDIFilho(frm_Principal, frm_Filial_Serie_NF, 0)
    End Sub

#End Region

#Region "Entidade Intermediadora"
    ''' <summary>
    ''' Runs the same search-key routing for the intermediary entity box, opening its lookup button
    ''' handler.
    ''' </summary>
    Private Sub txtEntidadeIntermediadora_KeyDown(sender As Object, e As KeyEventArgs) Handles txtEntidadeIntermediadora.KeyDown
        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                btnEntidadeIntermediadora_Click(sender, e)
            End If

        Catch Exception As System.Exception
            Trata_Erros(Exception.Message + Chr(13) + Chr(10) +
                   "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The default-seller box routes its search key to its own button handler, in the same way.
    ''' </summary>
    Private Sub txtVendedorPadraoPluggTo_KeyDown(sender As Object, e As KeyEventArgs) Handles txtVendedorPadraoPluggTo.KeyDown
        Try

            If e.KeyCode = Cd_Campo_Pesq Then
                btnVendedorPadraoPluggTo_Click(sender, e)
            End If

        Catch Exception As System.Exception
            Trata_Erros(Exception.Message + Chr(13) + Chr(10) +
                   "Natureza do Evento: " + System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txtEntidadeIntermediadora_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtEntidadeIntermediadora.KeyPress
        '*Caso seja digitado alguma Letra (CARACTER) é descartado.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txtVendedorPadraoPluggTo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtVendedorPadraoPluggTo.KeyPress
        '*Caso seja digitado alguma Letra (CARACTER) é descartado.
        e.KeyChar = Convert.ToChar(Funcoes.Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' BuscaNomePesquisaSecundaria is given the typed text, the table, the label to fill, the box,
    ''' the description and code columns, an empty extra filter and two flags; the error icon is
    ''' cleared only when it returns True.
    ''' </summary>
    Private Sub txtEntidadeIntermediadora_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtEntidadeIntermediadora.Validating

        ' A False result leaves the icon as it was, and this handler never sets e.Cancel, so focus
        ' can always leave the box.
        If BuscaNomePesquisaSecundaria(txtEntidadeIntermediadora.Text, "TBL_ENTIDADES", lbl_entidade_Intermediadora,
                                    txtEntidadeIntermediadora, "DS_ENTIDADE", "CD_ENTIDADE", "", True, False) Then
            Provider_Erro(frm_Principal.ErrorProvider, txtEntidadeIntermediadora, "", ErrorIconAlignment.MiddleLeft)
        End If

    End Sub

    Private Sub txtVendedorPadraoPluggTo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtVendedorPadraoPluggTo.Validating

        ' The extra filter X_VENDEDOR = 1 narrows the lookup to entities flagged as sellers.
        If BuscaNomePesquisaSecundaria(txtVendedorPadraoPluggTo.Text, "TBL_ENTIDADES", lbl_vendedorPadrao,
                                    txtVendedorPadraoPluggTo, "DS_ENTIDADE", "CD_ENTIDADE", "X_VENDEDOR = 1", True, False) Then
            Provider_Erro(frm_Principal.ErrorProvider, txtVendedorPadraoPluggTo, "", ErrorIconAlignment.MiddleLeft)
        End If

    End Sub

    ''' <summary>
    ''' Unlike the other lookups, this one reads its outcome after Centra_Pesquisa returns, through
    ''' the shared SelecionouRegistroPesquisa and Codigo_Pesquisado.
    ''' </summary>
    Private Sub btnEntidadeIntermediadora_Click(sender As Object, e As EventArgs) Handles btnEntidadeIntermediadora.Click
        ' Here frm_Nome holds the bare form name, with no field suffix.
        frm_Nome = Me.Name
        Centra_Pesquisa(frm_PesqEntidades, "frm_Pedidos_Configuracoes", False, False)

        If SelecionouRegistroPesquisa Then
            ' The flag is reset straight away so a later search that picks nothing is not treated
            ' as a selection.
            SelecionouRegistroPesquisa = False
            ' The chosen code from Codigo_Pesquisado is passed in place of the box text; the
            ' function's return value is ignored, and the error icon below is cleared in every
            ' case.
            BuscaNomePesquisaSecundaria(Codigo_Pesquisado, "TBL_ENTIDADES", lbl_entidade_Intermediadora, txtEntidadeIntermediadora, "DS_ENTIDADE", "CD_ENTIDADE", "", True, False)

            Provider_Erro(frm_Principal.ErrorProvider, txtEntidadeIntermediadora, "", ErrorIconAlignment.MiddleLeft)
        End If
    End Sub
#End Region

End Class
