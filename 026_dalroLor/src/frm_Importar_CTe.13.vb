' Manages the lookup fields on the CT-e import form: payment method, lot, warehouse, SPED
' observation and product codes, plus picking the CT-e XML file or its folder. Each code box
' follows one cycle. GotFocus and LostFocus pass the box to ComFocus and SemFocus, and KeyPress
' filters the typed character. KeyDown with the Cd_Campo_Pesq key runs the matching search button.
' Validating queries CnBanco through a client-side ADODB recordset and writes the description into
' the paired label. Search buttons set the shared frm_Nome before opening a search form, and a
' code that is not found sets e.Cancel, which keeps focus in the box.
Imports ADODB
Imports System.ComponentModel
Imports System.IO
Partial Public Class frm_Importar_CTe
    Inherits System.Windows.Forms.Form

#Region "DECLARAÇOES DE CONTROLES"
    ''' <summary>
    ''' Sets frm_Nome to this form's name plus "_Carteira" before opening the generic search form
    ''' for "frm_Carteira". The other search buttons follow the same pattern, each with its own
    ''' suffix or with none.
    ''' </summary>
    Private Sub btn_Carteira_Click(sender As Object, e As EventArgs) Handles btn_Carteira.Click
        Try
            frm_Nome = Name & "_Carteira"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Carteira", False, False)
        Catch Ex As Exception
            ' The message passed to Trata_Erros carries the running method's name, taken by
            ' reflection, so each handler reports where the exception was raised.
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_FrPagto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_FrPagto.GotFocus
        ComFocus(Me, txt_FrPagto, "Código da Forma de Pagamento.", 1)
    End Sub
    Private Sub txt_FrPagto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_FrPagto.LostFocus
        SemFocus(Me, txt_FrPagto, 1)
    End Sub
    Private Sub txt_FrPagto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_FrPagto.KeyPress
        ' The typed character goes through Numeros as an Int32 code, and whatever code comes back
        ' replaces the key, so the filtering rule lives in Numeros.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_FrPagto_KeyDown(ByVal sender As Object, _
                                    ByVal e As System.Windows.Forms.KeyEventArgs) _
                                    Handles txt_FrPagto.KeyDown
        Try
            ' Pressing the key held in Cd_Campo_Pesq opens the same search as clicking
            ' btn_FrPagto, with the KeyEventArgs passed through as the button's EventArgs.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_FrPagto_Click(sender, e)
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_FrPagto_Validating(sender As Object, e As CancelEventArgs) Handles txt_FrPagto.Validating
        Try
            ' An empty code shows the required message and clears the label, but e.Cancel stays
            ' False, so focus can still leave the box.
            If txt_FrPagto.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_FrPagto.Text = ""
            ElseIf txt_FrPagto.Text = txt_DescCampo Then
                Return
            Else
                If IsNumeric(txt_FrPagto.Text) Then
                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Forma de Pagamento."
                    ' DoEvents lets the status bar repaint the waiting message before the blocking
                    ' database call.
                    Application.DoEvents()
                    Dim Rc_FrPagto As New ADODB.Recordset
                    Rc_FrPagto.ActiveConnection = CnBanco
                    ' With a client-side cursor, RecordCount gives the real number of rows, which
                    ' the zero-row test below depends on.
                    Rc_FrPagto.CursorLocation = CursorLocationEnum.adUseClient
                    Dim Sql As String
                    ' When validarFiliaisCarteiraPagamento is set, ValidarFiliaisFormaPagamento
                    ' builds the query. Otherwise the query matches the code only among active
                    ' rows (X_ATIVO = 1).
                    If validarFiliaisCarteiraPagamento Then
                        Sql = ValidarFiliaisFormaPagamento(txt_FrPagto.Text, False, False)
                    Else
                        ' The code goes into the SQL unquoted, as a number, because the IsNumeric
                        ' test above lets only numeric text reach this point.
                        Sql = "SELECT DS_FORMA_PAGAMENTO FROM DBO.TBL_FINANCEIRO_FORMAS_PAGAMENTO WHERE CD_FORMA_PAGAMENTO = " & txt_FrPagto.Text & " AND X_ATIVO = 1"
                    End If
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rc_FrPagto, Sql)
                    Sql = String.Empty
                    ' An unknown or inactive code shows an error and sets e.Cancel, so the user
                    ' must correct the code before moving on.
                    If Rc_FrPagto.RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Nenhuma Forma de Pagamento com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        ' The description comes from the first row returned. The empty message
                        ' passed next clears any earlier error icon on the box.
                        lbl_FrPagto.Text = Rc_FrPagto.Fields("DS_FORMA_PAGAMENTO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    ' The recordset is closed and released on the success path. The connection in
                    ' CnBanco stays open for the other lookups.
                    Rc_FrPagto.Close()
                    Rc_FrPagto = Nothing
                Else
                    ' Non-numeric text clears the label and shows the required message without
                    ' cancelling, so unlike an unknown code it does not hold focus.
                    lbl_FrPagto.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Código da Forma de Pagamento é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_FrPagto_Click(sender As Object, e As EventArgs) Handles btn_FrPagto.Click
        Try
            ' The "_FrPagto" suffix in frm_Nome marks this field as the one the search was opened
            ' from.
            frm_Nome = Name & "_FrPagto"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Forma_Pagamento", False, False)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Lote_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Lote.GotFocus
        ComFocus(Me, txt_Lote, "Código do Lote.", 0)
    End Sub
    Private Sub txt_Lote_KeyDown(ByVal sender As Object, _
                                 ByVal e As System.Windows.Forms.KeyEventArgs) _
                                 Handles txt_Lote.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Lote_Click(sender, e)
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Lote_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Lote.KeyPress
        ' Lot codes use the same Numeros filter as the payment method box.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Lote_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Lote.LostFocus
        SemFocus(Me, txt_Lote, 1)
    End Sub
    Private Sub txt_Lote_Validating(sender As Object, e As CancelEventArgs) Handles txt_Lote.Validating
        Try
            ' There is no empty-text branch here. Empty text fails IsNumeric and ends in the else
            ' branch, which clears the label and the error, so an empty lot is accepted.
            If txt_Lote.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_Lote.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Lote."
                Application.DoEvents()
                Dim Rc_Lote As New ADODB.Recordset
                Dim Sql As String
                With Rc_Lote
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' Lots are looked up in SEL_LOTES by code alone, with no company or branch
                    ' filter, unlike the warehouse query below.
                    Sql = "SELECT DS_LOTE" & _
                          " FROM DBO.SEL_LOTES" & _
                          " WHERE CD_LOTE = " & txt_Lote.Text
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rc_Lote, Sql)
                    Sql = String.Empty
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "Nenhum Registro Encontrado com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' Only a numeric code with no matching lot blocks focus.
                        e.Cancel = True
                    Else
                        lbl_Lote.Text = .Fields("DS_LOTE").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    Rc_Lote = Nothing
                End With
            Else
                lbl_Lote.Text = ""
                ' Passing an empty message removes any earlier error icon instead of showing a new
                ' one.
                Provider_Erro(frm_Principal.ErrorProvider, txt_Lote, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza Do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Lote_Click(sender As Object, e As EventArgs) Handles btn_Lote.Click
        Try
            ' Unlike the other buttons, frm_Nome gets the bare form name with no suffix. The lot
            ' search also opens through Centra_Pesquisa_Sem_Maximizar.
            frm_Nome = Name
            Centra_Pesquisa_Sem_Maximizar(frm_Consulta_Estoque_Lotes)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_Almoxarifado_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Almoxarifado.GotFocus
        ComFocus(Me, txt_Almoxarifado, "Código do Almoxarifado.", 0)
    End Sub
    Private Sub txt_Almoxarifado_KeyDown(ByVal sender As Object, _
                                         ByVal e As System.Windows.Forms.KeyEventArgs) _
                                         Handles txt_Almoxarifado.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Almoxarifado_Click(sender, e)
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Almoxarifado_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Almoxarifado.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_Almoxarifado_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Almoxarifado.LostFocus
        SemFocus(Me, txt_Almoxarifado, 1)
    End Sub
    Private Sub txt_Almoxarifado_Validating(sender As Object, e As CancelEventArgs) Handles txt_Almoxarifado.Validating
        Try
            ' An empty warehouse code shows the required message but does not cancel, the same as
            ' the payment method box.
            If txt_Almoxarifado.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "Código do Almoxarifado é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Almoxarifado.Text = ""
            ElseIf txt_Almoxarifado.Text = txt_DescCampo Then
                Return
            ElseIf IsNumeric(txt_Almoxarifado.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Almoxarifado."
                Application.DoEvents()
                Dim Rc_Almoxarifado As New ADODB.Recordset
                Dim Sql As String = ""
                With Rc_Almoxarifado
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' The query is limited to the current Codigo_Empresa and Codigo_Filial. For
                    ' example, code 3 that exists only under branch 2 returns zero rows when
                    ' Codigo_Filial is 1, so it is rejected.
                    Sql = "SELECT DS_ALMOXARIFADO" & _
                          " FROM DBO.TBL_MATERIAIS_ALMOXARIFADO" & _
                          " WHERE CD_ALMOXARIFADO = " & txt_Almoxarifado.Text & " AND (CD_EMPRESA = " & Codigo_Empresa & ") AND (CD_FILIAL = " & Codigo_Filial & ")"
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rc_Almoxarifado, Sql)
                    Sql = String.Empty
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "Nenhum Registro Encontrado com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' Setting e.Cancel keeps focus in the box until a code valid for this
                        ' company and branch is entered.
                        e.Cancel = True
                    Else
                        lbl_Almoxarifado.Text = .Fields("DS_ALMOXARIFADO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    Rc_Almoxarifado = Nothing
                End With
            Else
                ' Non-empty text that is not numeric clears both the label and the error, while
                ' empty text above shows the required message.
                lbl_Almoxarifado.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Almoxarifado, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Almoxarifado_Click(sender As Object, e As EventArgs) Handles btn_Almoxarifado.Click
        Try
            frm_Nome = Name & "_Almoxarifado"
            ' Warehouse search uses the three-column search form and passes an empty form name.
            ' The field is told apart only by the "_Almoxarifado" suffix.
            Centra_Pesquisa(frm_PesqPadrao_Tres_Colunas, "", False, False)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub txt_ObsSped_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBSSped.GotFocus
        ' The observation code uses the same 1 flag that the payment method box passes to
        ' ComFocus.
        ComFocus(Me, txt_OBSSped, "Observação Padrão.", 1)
    End Sub
    Private Sub txt_ObsSped_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_OBSSped.LostFocus
        SemFocus(Me, txt_OBSSped, 1)
    End Sub
    Private Sub txt_ObsSped_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_OBSSped.KeyPress
        ' Observation codes are numeric and go through the same Numeros filter.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub
    Private Sub txt_ObsSped_KeyDown(ByVal sender As Object, _
                                    ByVal e As System.Windows.Forms.KeyEventArgs) _
                                    Handles txt_OBSSped.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_ObsSped_Click(sender, e)
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_ObsSped_Validating(sender As Object, e As CancelEventArgs) Handles txt_OBSSped.Validating
        Try
            ' Like the lot box, there is no empty-text check. Empty text reaches the else branch
            ' and is accepted without an error.
            If txt_OBSSped.Text = txt_DescCampo Then Exit Sub
            If IsNumeric(txt_OBSSped.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Observação SPED."
                Application.DoEvents()
                Dim Rc_ObsSped As New ADODB.Recordset
                Dim Sql As String
                With Rc_ObsSped
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' The observation text is DS_MENSAGEM from TBL_MENSAGENS, matched by code
                    ' alone.
                    Sql = "SELECT DS_MENSAGEM" & _
                          " FROM DBO.TBL_MENSAGENS" & _
                          " WHERE CD_MENSAGEM = " & txt_OBSSped.Text
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rc_ObsSped, Sql)
                    Sql = String.Empty
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_OBSSped, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' Only a numeric code with no matching message cancels validation.
                        e.Cancel = True
                    Else
                        lbl_OBSSped.Text = .Fields("DS_MENSAGEM").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_OBSSped, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    Rc_ObsSped = Nothing
                End With
            Else
                lbl_OBSSped.Text = ""
                ' Passing an empty message clears the error icon for non-numeric or empty input.
                Provider_Erro(frm_Principal.ErrorProvider, txt_OBSSped, "", ErrorIconAlignment.MiddleLeft)
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_ObsSped_Click(sender As Object, e As EventArgs) Handles btn_OBSSped.Click
        Try
            ' The suffix here is "_Mensagem", not a name based on the box, and the search opens
            ' "frm_Mensagem".
            frm_Nome = Name & "_Mensagem"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Mensagem", False, False)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Diretorio_XML_Click(sender As Object, e As EventArgs) Handles btn_Diretorio_XML.Click
        Try
            ' ed_ArquivoXML holds either a folder picked here or a single file picked by
            ' btn_Arquivo_XML, so either kind of path can be found in it.
            Dim fbdPastaCTe As New FolderBrowserDialog

            If Not String.IsNullOrEmpty(ed_ArquivoXML.Text) Then
                ' The dialog opens at the current text when there is any.
                fbdPastaCTe.SelectedPath = ed_ArquivoXML.Text
            End If

            If fbdPastaCTe.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                ' The box is overwritten only on OK. Cancelling leaves the previous path in place.
                ed_ArquivoXML.Text = fbdPastaCTe.SelectedPath
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub btn_Arquivo_XML_Click(sender As Object, e As EventArgs) Handles btn_Arquivo_XML.Click
        Try
            Dim ofd As New OpenFileDialog
            ofd.Title = "Selecione o Arquivo CT-e"

            If Not String.IsNullOrEmpty(ed_ArquivoXML.Text) Then
                ' Ds_Caminho_CTe is updated from the box only when the box has text. If the box is
                ' empty, the path kept from earlier decides where the dialog starts.
                Ds_Caminho_CTe = ed_ArquivoXML.Text
            End If

            If Not String.IsNullOrEmpty(Ds_Caminho_CTe.Trim) Then
                Dim Ds_Pasta_CTe As String = Ds_Caminho_CTe
                ' A path that names an existing file, or that ends in .xml in any letter case, is
                ' reduced to its folder. Any other path is taken as a folder. For example,
                ' pasta\cte.XML becomes pasta, while pasta stays pasta.
                If File.Exists(Ds_Caminho_CTe) OrElse Path.GetExtension(Ds_Caminho_CTe).Equals(".xml", StringComparison.OrdinalIgnoreCase) Then Ds_Pasta_CTe = Path.GetDirectoryName(Ds_Caminho_CTe)
                ' The starting folder is created if it does not exist, so opening the dialog can
                ' create folders on disk.
                If Not Directory.Exists(Ds_Pasta_CTe) Then Directory.CreateDirectory(Ds_Pasta_CTe)
                ofd.InitialDirectory = Ds_Pasta_CTe
            Else
                ' With no remembered path, the dialog starts in the application's own directory.
                ofd.InitialDirectory = My.Application.Info.DirectoryPath
            End If
            ' The filter allows only .xml files to be listed.
            ofd.Filter = "Documento (*.xml) |*.xml"
            If ofd.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                Dim d As String = ofd.FileName
                ' The full path of the chosen file replaces the box's text. Ds_Caminho_CTe picks
                ' it up only on the next click.
                ed_ArquivoXML.Text = d
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Sub

    Private Sub txt_Produto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Produto.GotFocus
        ComFocus(Me, txt_Produto, "Código do Produto.", 0)
    End Sub
    Private Sub txt_Produto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Produto.LostFocus
        SemFocus(Me, txt_Produto, 1)
    End Sub
    Private Sub txt_Produto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Produto.KeyPress
        ' Product codes go through Letras rather than Numeros, so letters can be typed.
        ' Non-numeric text then goes to the material search in Validating.
        e.KeyChar = Letras(e.KeyChar, True)
    End Sub
    Private Sub txt_Produto_KeyDown(ByVal sender As Object, _
                                    ByVal e As System.Windows.Forms.KeyEventArgs) _
                                    Handles txt_Produto.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Produto_Click(sender, e)
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub txt_Produto_Validating(sender As Object, e As CancelEventArgs) Handles txt_Produto.Validating
        Try
            ' An empty product shows the required message but does not cancel, like the payment
            ' method and warehouse boxes.
            If txt_Produto.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                lbl_Produto.Text = ""
            ElseIf txt_Produto.Text = txt_DescCampo Then
                Exit Sub
            ElseIf IsNumeric(txt_Produto.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Produto."
                Application.DoEvents()
                Dim Rc_Produto As New ADODB.Recordset
                Dim Sql As String = ""
                With Rc_Produto
                    .ActiveConnection = CnBanco
                    .CursorLocation = CursorLocationEnum.adUseClient
                    ' Numeric text is compared with CD_MATERIAL as a number and with CD_CODBARRA
                    ' and CD_IDENTIFICACAO as strings, among active non-service items. The branch
                    ' test accepts a NULL branch, an exact match, or membership in a semicolon
                    ' list after spaces are removed. For example, "1; 4" becomes ";1;4;", which
                    ' matches Codigo_Filial 4 but not 14.
                    Sql = "SELECT CD_MATERIAL, IM_FOTO, DS_MATERIAL, X_LEMBRETE_VENDA_OBS, DS_OBS, DS_ABREVIATURA, VL_VENDA" & _
                          " FROM DBO.SEL_MATERIAIS" & _
                          " WHERE (X_SERVICO = 0) AND (CD_MATERIAL = " & txt_Produto.Text & " OR CD_CODBARRA = '" & txt_Produto.Text & "' OR CD_IDENTIFICACAO = '" & txt_Produto.Text & "') AND (X_ATIVO = 1) AND (CD_FILIAL_MATERIAL IS NULL OR CD_FILIAL_MATERIAL = '" & Codigo_Filial & "' OR ';' + REPLACE(CD_FILIAL_MATERIAL,' ','') + ';' LIKE '%;" & Codigo_Filial & ";%')"
                    Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Rc_Produto, Sql)
                    Sql = String.Empty
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Nenhum Produto com este Código.", ErrorIconAlignment.MiddleLeft)
                        ' No active, non-service product visible to this branch under any of the
                        ' three codes blocks focus.
                        e.Cancel = True
                    Else
                        ' If several rows match, for example a barcode equal to another product's
                        ' code, the label shows the first row returned.
                        lbl_Produto.Text = .Fields("DS_MATERIAL").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                    Rc_Produto = Nothing
                End With
            Else
                ' Non-empty text that is not numeric opens the material search instead of failing
                ' at once.
                If txt_Produto.Text <> "" Then
                    ' Somente chama a pesquisa se tiver algum valor no campo
                    frm_Nome = Name
                    Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)
                    ' If the text is still not numeric once Centra_Pesquisa returns, the box and
                    ' label are cleared and the required message is shown, without cancelling.
                    If Not IsNumeric(txt_Produto.Text) Then
                        txt_Produto.Text = ""
                        lbl_Produto.Text = ""
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                    End If
                Else
                    lbl_Produto.Text = ""
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Produto, "Código do Produto é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                End If
            End If
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub
    Private Sub btn_Produto_Click(sender As Object, e As EventArgs) Handles btn_Produto.Click
        Try
            ' Like the lot button, the product search sets frm_Nome to the bare form name with no
            ' suffix.
            frm_Nome = Name
            Centra_Pesquisa(frm_PesqMateriais, "frm_Materiais", False, False)
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    Private Sub ed_ArquivoXML_GotFocus(sender As Object, e As EventArgs) Handles ed_ArquivoXML.GotFocus
        ' The XML path box only takes part in the ComFocus cycle. No LostFocus, KeyPress or
        ' Validating handler is attached to it here.
        ComFocus(Me, ed_ArquivoXML, "Arquivo XML da CT-e.", 0)
    End Sub
#End Region
End Class
