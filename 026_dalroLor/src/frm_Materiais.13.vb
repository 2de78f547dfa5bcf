' Event handlers for the materials register form cover its name, code and fiscal text boxes. Each
' box follows the same cycle: ComFocus with a hint on entry, a KeyPress filter through Letras or
' NumerosD, SemFocus on exit, and usually a Validating handler. The barcode, identification-code
' and intelligent-code validators query TBL_MATERIAIS for another material with the same value,
' leaving out the one whose code is in txt_Codigo. When a duplicate is found they can load that
' material by storing its code in the shared Codigo_Pesquisado and calling Localizar. The NCM
' handlers fill the genre from the NCM's first two characters and then call Get_NCM, and the
' numeric boxes call Formata_Campos once edited.
Imports System.ComponentModel

Imports ADODB
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Repositorio
Partial Public Class frm_Materiais
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the item-type search through Centra_Pesquisa, passing "frm_Materiais_Tipo" and two
    ''' False flags. The shared frm_Nome is set to this form's name first, which is the same step
    ''' that comes before the NCM search further down.
    ''' </summary>
    Private Sub btn_Tipo_Item_Click(sender As System.Object, e As System.EventArgs) Handles btn_Tipo_Item.Click

        Try

            frm_Nome = Me.Name

            Call Centra_Pesquisa(frm_PesqMateriais_Tipo_Item, "frm_Materiais_Tipo", False, False)

        Catch ex As Exception

            ' Every handler in this file ends this way. The exception is not rethrown but handed
            ' to Trata_Erros with its message, the handler's name read by reflection, and this
            ' form's name, so the event returns normally to the form.
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_Material_Venda_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Material_Venda.GotFocus
        ' Each text box in this file calls ComFocus with the form, the box, a hint string and 0
        ' when entered, and SemFocus with the box and 1 when left. Only the hint string differs
        ' between boxes.
        Call ComFocus(Me, txt_Material_Venda, "Nome do Material para Venda.", 0)

    End Sub

    Private Sub txt_Material_Venda_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Material_Venda.KeyPress
        ' The typed character is replaced by whatever Letras returns for it, with False as the
        ' second argument. The name and code boxes share this filter, while the stock, weight and
        ' percentage boxes use NumerosD instead.
        e.KeyChar = Letras(e.KeyChar, False)

    End Sub

    Private Sub txt_Material_Venda_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Material_Venda.LostFocus
        Call SemFocus(Me, txt_Material_Venda, 1)

    End Sub

    ''' <summary>
    ''' A blank sale name (spaces-only text counts as blank after Trim) is filled from txt_Material,
    ''' and any error icon on the box is cleared. For example, material "Parafuso 6mm" with an empty
    ''' sale name gets "Parafuso 6mm". A non-blank value is kept as typed, and this check never
    ''' cancels the focus change.
    ''' </summary>
    Private Sub txt_Material_Venda_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Material_Venda.Validating

        Try

            'Verifica nome nulo do Material para Venda
            If Trim(txt_Material_Venda.Text) = "" Then
                txt_Material_Venda.Text = txt_Material.Text
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_Material_Venda, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

#Region "txt_CodBarras"

    Private Sub txt_CodBarras_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CodBarras.GotFocus
        Call ComFocus(Me, txt_CodBarras, "Código de Barras do Material.", 0)

    End Sub

    Private Sub txt_CodBarras_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CodBarras.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)

    End Sub

    Private Sub txt_CodBarras_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CodBarras.LostFocus
        Call SemFocus(Me, txt_CodBarras, 1)

    End Sub

    ''' <summary>
    ''' Decides what happens when the typed barcode already belongs to another record. There are two
    ''' lookups: an optional one against other materials' identification codes, then one against
    ''' TBL_MATERIAIS barcodes. The reaction depends on whether the clash is with a product or a
    ''' service and on the permission flags.
    ''' </summary>
    Private Sub txt_CodBarras_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_CodBarras.Validating

        Try

            ' Validation is skipped entirely when the box holds exactly txt_DescCampo, and also
            ' when it is blank, so emptying the barcode is always accepted.
            If txt_CodBarras.Text = txt_DescCampo Then
                Exit Sub
            End If

            If Trim(txt_CodBarras.Text) = "" Then
                Exit Sub
            End If

            ' TryParse leaves 0 when txt_Codigo is empty or not a number, as for a material not
            ' yet saved. Otherwise, with code 125 for example, the filter gets "CD_MATERIAL <>
            ' 125" so the record being edited never matches itself.
            Dim codigoMaterialAtual As Long = 0
            Long.TryParse(Trim(txt_Codigo.Text), codigoMaterialAtual)

            ' When X_Permitir_Codigo_Barra_Igual_Detalhamento is True, the barcode is first
            ' compared against other materials' codes in TBL_MATERIAIS_CODIGOS_IDENTIFICACAO. A
            ' numeric result from Busca_Campo_Tabela is taken as the code of the material that
            ' matched.
            If X_Permitir_Codigo_Barra_Igual_Detalhamento = True Then

                frm_Principal.st_Status.Text = "Aguarde... Verificando Cód. Identif. Duplicado."

                ' DoEvents processes pending window messages so the status bar repaints with the
                ' new text before the blocking query runs. The same pair of steps comes before
                ' each lookup in this file.
                System.Windows.Forms.Application.DoEvents()

                ' Single quotes in the typed code are doubled so the value stays inside the SQL
                ' string literal. For example, 12'3 becomes '12''3'.
                Dim _Codigo_Pesquisa As String = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "CD_MATERIAL", "TBL_MATERIAIS_CODIGOS_IDENTIFICACAO", "(CD_IDENTIFICACAO = '" & Replace(txt_CodBarras.Text, "'", "''") & "') AND CD_MATERIAL <> " & codigoMaterialAtual, "", "")

                If IsNumeric(_Codigo_Pesquisa) Then
                    MsgBox("Já Existe Produto com Código de Identificação Igual ao Código de Barras Informado" & vbNewLine & _
                           "Verifique o Detalhamento de Códigos!" & vbNewLine & _
                           "Produto: " & _Codigo_Pesquisa &
                           "", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)
                    ' This branch only warns. e.Cancel is not set, so the focus can leave the box
                    ' with the barcode kept, and the TBL_MATERIAIS check below is not reached.
                    Exit Sub
                End If

            End If


            Dim rsMateriais As New ADODB.Recordset
            Dim sSQL As String = ""

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."

            System.Windows.Forms.Application.DoEvents()

            With rsMateriais
                .ActiveConnection = cnBanco

                ' A client-side cursor makes ADO report the real number of rows in RecordCount.
                ' With a server-side forward-only cursor it can be -1, and the test below would
                ' then fail even when rows exist.
                .CursorLocation = CursorLocationEnum.adUseClient

                sSQL = "SELECT CD_MATERIAL, X_SERVICO FROM DBO.TBL_MATERIAIS WHERE (CD_CODBARRA = '" & Replace(txt_CodBarras.Text, "'", "''") & "') AND CD_MATERIAL <> " & codigoMaterialAtual

                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rsMateriais, sSQL)

                sSQL = String.Empty

                ' Only the first returned row is inspected, and its X_SERVICO decides whether the
                ' clash is treated as a product or a service.
                If .RecordCount > 0 Then

                    If .Fields("X_SERVICO").Value = False Then

                        ' When X_Permitir_Codigo_Barra_Igual is True, a barcode shared with
                        ' another product passes silently. The user is questioned only when it is
                        ' False.
                        If X_Permitir_Codigo_Barra_Igual = False Then

                            If MsgBox("Já Existe um Produto Cadastrado com o Código de Barras Digitado!" & vbNewLine &
                           "Visualizador Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.Critical, My.Application.Info.Title) = MsgBoxResult.Yes Then

                                ' On Yes, the existing material's code is stored in
                                ' Codigo_Pesquisado immediately before Localizar runs. Validation
                                ' is not cancelled on this path.
                                Codigo_Pesquisado = .Fields("CD_MATERIAL").Value

                                Call Localizar()

                            Else
                                ' On No, this reads X_PERMITIR_PRODUTO_MESMO_CODIGO_BARRA for the
                                ' current Codigo_Usuario. When that setting is False the barcode
                                ' is also erased. In either case validation is cancelled, so the
                                ' focus stays in the box.
                                Dim consulta = New Mivorio.Empresarial.Repositorio.RepositorioBase().BuscarPorQuery(Of Boolean)($"SELECT X_PERMITIR_PRODUTO_MESMO_CODIGO_BARRA FROM TBL_CONFIGURACOES_PADRAO_SISTEMA WHERE CD_USUARIO = {Codigo_Usuario}")

                                If Not consulta Then

                                    txt_CodBarras.Text = ""

                                    e.Cancel = True
                                End If

                                e.Cancel = True

                            End If

                        End If

                    Else

                        ' A barcode already used by a service is refused whatever the permission
                        ' flags say: the box is emptied and validation is cancelled so the user
                        ' must change it.
                        MsgBox("Já Existe um Serviço Cadastrado com o Código de Barras Digitado.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)

                        txt_CodBarras.Text = ""

                        e.Cancel = True

                    End If

                End If

                ' The recordset is closed on every path that reaches the end of the With block,
                ' including after Localizar or a cancelled validation.
                .Close()

            End With

            rsMateriais = Nothing

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region "txt_CodIdentificacao"

    Private Sub txt_CodIdentificacao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CodIdentificacao.GotFocus
        Call ComFocus(Me, txt_CodIdentificacao, "Código de Identificação do Material.", 0)

    End Sub

    Private Sub txt_CodIdentificacao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_CodIdentificacao.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)

    End Sub

    Private Sub txt_CodIdentificacao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_CodIdentificacao.LostFocus
        Call SemFocus(Me, txt_CodIdentificacao, 1)

    End Sub

    ''' <summary>
    ''' This handler only delegates. Because e is not passed on, the identification check can warn
    ''' and set an error icon but never keeps the focus in the box.
    ''' </summary>
    Private Sub txt_CodIdentificacao_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) _
        Handles txt_CodIdentificacao.Validating

        ValidarDuplicidadeCodigoIdentificacao()
    End Sub

    ''' <summary>
    ''' Counts other products (X_SERVICO = 0) that use the typed identification code, leaving out
    ''' the material in txt_Codigo. Services with the same code are not counted. If any match, the
    ''' user can open the first one or keep the value with an error icon. Otherwise the icon is
    ''' cleared. A blank box exits before any query and leaves the icon as it was.
    ''' </summary>
    Private Sub ValidarDuplicidadeCodigoIdentificacao()
        Try
            System.Windows.Forms.Application.DoEvents()

            If Trim(txt_CodIdentificacao.Text) = "" Then
                Exit Sub
            End If

            Dim codigoMaterialAtual As Long = 0
            Long.TryParse(Trim(txt_Codigo.Text), codigoMaterialAtual)

            ' The COUNT comes back as a String and is converted to Integer by the assignment, so a
            ' result of "2" becomes 2. Any positive count counts as a duplicate.
            Dim idProdutoCodigoIdentificacao As Integer =
                    Funcoes.retornarValorConsulta(Of String)(
                        $"SELECT COUNT(*) FROM TBL_MATERIAIS WHERE CD_IDENTIFICACAO = '{Replace(txt_CodIdentificacao.Text, "'", "''")}' AND X_SERVICO = 0 AND CD_MATERIAL <> {codigoMaterialAtual}", "", False)

            ' The waiting message is shown only after the count query has already finished, so it
            ' stays visible during the dialog and any load that follows.
            frm_Principal.st_Status.Text = "Aguarde... Verificando Cód. Identif. Duplicado."

            System.Windows.Forms.Application.DoEvents()

            If idProdutoCodigoIdentificacao > 0 Then

                If MsgBox("Já Existe um Produto Cadastrado com o Código de Identificação Digitado!" & vbNewLine &
                          "Visualizador Cadastro?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.Critical,
                          My.Application.Info.Title) = MsgBoxResult.Yes Then

                    ' Loads the first other product that has this code and X_SERVICO = 0.
                    Codigo_Pesquisado = CInt(Funcoes.retornarValorConsulta(Of String)(
                        $"SELECT TOP 1 CD_MATERIAL FROM TBL_MATERIAIS WHERE CD_IDENTIFICACAO = '{Replace(txt_CodIdentificacao.Text, "'", "''")}' AND X_SERVICO = 0 AND CD_MATERIAL <> {codigoMaterialAtual}", "", False))

                    Call Localizar()
                Else

                    ' On No, the error-icon text is set only when
                    ' X_Permitir_Codigo_Identificacao_Igual_Detalhamento is True. When it is
                    ' False, the empty string clears the icon instead. Either way, Exit Sub skips
                    ' the clearing call below.
                    Call Provider_Erro(frm_Principal.ErrorProvider, txt_CodIdentificacao,
                                       If(Not X_Permitir_Codigo_Identificacao_Igual_Detalhamento, "",
                                          "Codigo de identificação já existente."), ErrorIconAlignment.MiddleLeft)

                    Exit Sub
                End If
            End If
            ' Reached when the code is unused or after Yes loaded the existing product. It removes
            ' any error icon left from an earlier check of this box.
            Call Provider_Erro(frm_Principal.ErrorProvider, txt_CodIdentificacao, "", ErrorIconAlignment.MiddleLeft)
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try

    End Sub
#End Region

#Region "txt_NrCod_Inteligente"

    Private Sub txt_NrCod_Inteligente_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrCod_Inteligente.GotFocus
        Call ComFocus(Me, txt_NrCod_Inteligente, "Código Inteligente do Material.", 0)

    End Sub

    Private Sub txt_NrCod_Inteligente_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrCod_Inteligente.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)

    End Sub

    Private Sub txt_NrCod_Inteligente_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrCod_Inteligente.LostFocus
        Call SemFocus(Me, txt_NrCod_Inteligente, 1)

    End Sub

    ''' <summary>
    ''' Works like the barcode check but with no permission flags and no question. A duplicate
    ''' intelligent code on another product shows a notice and then loads that product, while a
    ''' match on a service is ignored. Validation is never cancelled, and the typed value is kept.
    ''' </summary>
    Private Sub txt_NrCod_Inteligente_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrCod_Inteligente.Validating

        Try

            If txt_NrCod_Inteligente.Text = txt_DescCampo Then
                Exit Sub
            End If

            If Trim(txt_NrCod_Inteligente.Text) = "" Then
                Exit Sub
            End If

            Dim rsMateriais As New ADODB.Recordset
            Dim sSQL As String

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Dados."

            System.Windows.Forms.Application.DoEvents()

            With rsMateriais
                .ActiveConnection = cnBanco

                .CursorLocation = CursorLocationEnum.adUseClient

                Dim codigoMaterialAtual As Long = 0
                Long.TryParse(Trim(txt_Codigo.Text), codigoMaterialAtual)

                ' The same exclusion of the current material applies. For example, with txt_Codigo
                ' "125" the query adds "CD_MATERIAL <> 125", and with an empty txt_Codigo it adds
                ' "CD_MATERIAL <> 0".
                sSQL = "SELECT CD_MATERIAL, X_SERVICO FROM DBO.TBL_MATERIAIS WHERE (CD_INTELIGENTE = '" & Replace(txt_NrCod_Inteligente.Text, "'", "''") & "') AND CD_MATERIAL <> " & codigoMaterialAtual

                Call Abrir_RecordSet(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, 0, rsMateriais, sSQL)

                sSQL = String.Empty

                If .RecordCount > 0 Then

                    If .Fields("X_SERVICO").Value = False Then
                        MsgBox("Já Existe um Produto Cadastrado com o Código Inteligente Digitado.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, My.Application.Info.Title)

                        Codigo_Pesquisado = .Fields("CD_MATERIAL").Value

                        Call Localizar()

                    End If

                End If

                .Close()

            End With

            rsMateriais = Nothing

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region "txt_NCM"

    Private Sub txt_NCM_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NCM.GotFocus
        Call ComFocus(Me, txt_NCM, "Código NCM - Nomeclatura Comum do Mercosul.", 0)

    End Sub

    Private Sub txt_NCM_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_NCM.KeyDown

        Try

            ' Pressing the key held in Cd_Campo_Pesq opens the NCM search exactly as clicking
            ' btn_NCM does, passing the KeyEventArgs on as plain EventArgs.
            If e.KeyCode = Cd_Campo_Pesq Then
                Call btn_NCM_Click(sender, e)
            End If

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub txt_NCM_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NCM.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)

    End Sub

    Private Sub txt_NCM_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NCM.LostFocus
        Call SemFocus(Me, txt_NCM, 1)

    End Sub

    ''' <summary>
    ''' Only a numeric NCM clears the error icon, looks up the genre and sets the TPN controls.
    ''' Get_NCM is called afterwards whether or not the NCM is numeric, and this handler never
    ''' cancels the focus change.
    ''' </summary>
    Private Sub txt_NCM_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NCM.Validating

        Try

            If IsNumeric(txt_NCM.Text) Then

                Call Provider_Erro(frm_Principal.ErrorProvider, txt_NCM, "", ErrorIconAlignment.MiddleLeft)

                If IsNumeric(txt_NCM.Text) Then

                    frm_Principal.st_Status.Text = "Aguarde... Pesquisando Gênero."

                    System.Windows.Forms.Application.DoEvents()

                    Dim sGenero As String = ""

                    ' The genre code is the NCM's first two characters, so NCM 84713012 looks up
                    ' CD_GENERO '84'. When TBL_MATERIAIS_GENERO returns blank text, txt_Genero and
                    ' lbl_Genero keep their previous values.
                    sGenero = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "DS_GENERO", "TBL_MATERIAIS_GENERO", "CD_GENERO = '" & Mid(txt_NCM.Text, 1, 2) & "'", "", "")

                    If Trim(sGenero) <> "" Then

                        Call Provider_Erro(frm_Principal.ErrorProvider, txt_Genero, "", ErrorIconAlignment.MiddleLeft)

                        txt_Genero.Text = Mid(txt_NCM.Text, 1, 2)

                        lbl_Genero.Text = sGenero

                    End If

                End If

                ' The TPN code box and its search button are enabled only when Cod_Tipo_Empresa is
                ' 3 and are disabled for any other value. A non-numeric NCM leaves both as they
                ' were.
                If Cod_Tipo_Empresa = 3 Then
                    txtCodigoTPN.Enabled = True
                    btnCd_ProdutoTPN.Enabled = True

                Else
                    txtCodigoTPN.Enabled = False
                    btnCd_ProdutoTPN.Enabled = False

                End If

            End If

            Call Get_NCM()

        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

    Private Sub btn_NCM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_NCM.Click

        Try

            frm_Nome = Me.Name

            ' After Centra_Pesquisa returns, whatever is then in txt_NCM is used. Any non-blank
            ' text, numeric or not, triggers the genre lookup, and Get_NCM is called even when the
            ' box is still empty.
            Call Centra_Pesquisa(frm_PesqMateriais_NCM, "", False, False)

            If Trim(txt_NCM.Text) <> "" Then

                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Gênero."

                System.Windows.Forms.Application.DoEvents()

                Dim sGenero As String = ""

                ' This is the same two-character genre lookup as in txt_NCM_Validating, here with
                ' quotes doubled. Unlike there, the genre box's error icon is left untouched.
                sGenero = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "DS_GENERO", "TBL_MATERIAIS_GENERO", "CD_GENERO = '" & Replace(Mid(txt_NCM.Text, 1, 2), "'", "''") & "'", "", "")

                If Trim(sGenero) <> "" Then
                    txt_Genero.Text = Mid(txt_NCM.Text, 1, 2)

                    lbl_Genero.Text = sGenero

                End If
            End If

            Call Get_NCM()

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region "txt_EX"

    Private Sub txt_EX_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_EX.GotFocus
        Call ComFocus(Me, txt_EX, "Código EX da NCM.", 0)

    End Sub

    ''' <summary>
    ''' The EX box has only the letter filter and the focus calls. No Validating handler here checks
    ''' or formats its value.
    ''' </summary>
    Private Sub txt_EX_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_EX.KeyPress
        e.KeyChar = Letras(e.KeyChar, False)

    End Sub

    Private Sub txt_EX_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_EX.LostFocus
        Call SemFocus(Me, txt_EX, 1)

    End Sub

#End Region

#Region "txt_NrEstoque_Minimo"

    Private Sub txt_NrEstoque_Minimo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrEstoque_Minimo.GotFocus
        Call ComFocus(Me, txt_NrEstoque_Minimo, "Estoque Mínimo.", 0)

    End Sub

    Private Sub txt_NrEstoque_Minimo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrEstoque_Minimo.KeyPress
        ' The typed character is converted to its code and passed to NumerosD along with the
        ' active control's current text. The returned code is converted back into the character
        ' that reaches the box.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    Private Sub txt_NrEstoque_Minimo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrEstoque_Minimo.LostFocus
        Call SemFocus(Me, txt_NrEstoque_Minimo, 1)

    End Sub

    Private Sub txt_NrEstoque_Minimo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrEstoque_Minimo.Validating

        Try

            ' Returns early when the text equals txt_DescCampo. Otherwise Formata_Campos is called
            ' without arguments, so it is not limited to this box, and the value itself is never
            ' rejected here.
            If txt_NrEstoque_Minimo.Text = txt_DescCampo Then
                Exit Sub
            End If

            Call Formata_Campos()

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region "txt_NrEstoque_Maximo"

    Private Sub txt_NrEstoque_Maximo_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrEstoque_Maximo.GotFocus
        Call ComFocus(Me, txt_NrEstoque_Maximo, "Estoque Máximo.", 0)

    End Sub

    Private Sub txt_NrEstoque_Maximo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrEstoque_Maximo.KeyPress
        ' Same numeric key filter as the minimum-stock box, so the character that reaches the box
        ' is whatever NumerosD returns for the key and current text.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    Private Sub txt_NrEstoque_Maximo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrEstoque_Maximo.LostFocus
        Call SemFocus(Me, txt_NrEstoque_Maximo, 1)

    End Sub

    Private Sub txt_NrEstoque_Maximo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrEstoque_Maximo.Validating

        Try

            ' Maximum stock is not compared with minimum stock in this handler. After the
            ' txt_DescCampo check it only calls Formata_Campos.
            If txt_NrEstoque_Maximo.Text = txt_DescCampo Then
                Exit Sub
            End If

            Call Formata_Campos()

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region "txt_NrDias_Reposicao"

    Private Sub txt_NrDias_Reposicao_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDias_Reposicao.GotFocus
        Call ComFocus(Me, txt_NrDias_Reposicao, "Número de Dias para Reposição.", 0)

    End Sub

    Private Sub txt_NrDias_Reposicao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrDias_Reposicao.KeyPress
        ' The replenishment-days box uses the same NumerosD filter as the other numeric boxes, so
        ' any limit on decimals comes from NumerosD alone.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    Private Sub txt_NrDias_Reposicao_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrDias_Reposicao.LostFocus
        Call SemFocus(Me, txt_NrDias_Reposicao, 1)

    End Sub

    Private Sub txt_NrDias_Reposicao_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrDias_Reposicao.Validating

        Try

            ' Same pattern as the stock boxes: skip when the text equals txt_DescCampo, otherwise
            ' call Formata_Campos.
            If txt_NrDias_Reposicao.Text = txt_DescCampo Then
                Exit Sub
            End If

            Call Formata_Campos()

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region "txt_NrPeso_Liquido"

    Private Sub txt_NrPeso_Liquido_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrPeso_Liquido.GotFocus
        Call ComFocus(Me, txt_NrPeso_Liquido, "Peso Líquido.", 0)

    End Sub

    Private Sub txt_NrPeso_Liquido_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrPeso_Liquido.KeyPress
        ' Net weight goes through the shared NumerosD filter, with the box's current text passed
        ' along so NumerosD can judge the new key against it.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    Private Sub txt_NrPeso_Liquido_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrPeso_Liquido.LostFocus
        Call SemFocus(Me, txt_NrPeso_Liquido, 1)

    End Sub

    Private Sub txt_NrPeso_Liquido_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrPeso_Liquido.Validating

        Try

            ' Net and gross weights are not compared here. Formata_Campos is the only step after
            ' the txt_DescCampo check.
            If txt_NrPeso_Liquido.Text = txt_DescCampo Then
                Exit Sub
            End If

            Call Formata_Campos()

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region "txt_NrPeso_Bruto"

    Private Sub txt_NrPeso_Bruto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrPeso_Bruto.GotFocus
        Call ComFocus(Me, txt_NrPeso_Bruto, "Peso Bruto.", 0)

    End Sub

    Private Sub txt_NrPeso_Bruto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_NrPeso_Bruto.KeyPress
        ' Gross weight uses the same numeric key filter as net weight.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    Private Sub txt_NrPeso_Bruto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_NrPeso_Bruto.LostFocus
        Call SemFocus(Me, txt_NrPeso_Bruto, 1)

    End Sub

    Private Sub txt_NrPeso_Bruto_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_NrPeso_Bruto.Validating

        Try

            ' Same early exit on txt_DescCampo, followed by Formata_Campos, as in the other
            ' numeric boxes.
            If txt_NrPeso_Bruto.Text = txt_DescCampo Then
                Exit Sub
            End If

            Call Formata_Campos()

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region "txt_PrMargem_ST"

    Private Sub txt_PrMargem_ST_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrMargem_ST.GotFocus
        Call ComFocus(Me, txt_PrMargem_ST, "Percentual Margem Situação Tributária - MVA Empresas Normais.", 0)

    End Sub

    Private Sub txt_PrMargem_ST_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrMargem_ST.KeyPress
        ' The ST margin percentage uses the shared NumerosD filter. No range such as 0 to 100 is
        ' enforced in this file.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    Private Sub txt_PrMargem_ST_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrMargem_ST.LostFocus
        Call SemFocus(Me, txt_PrMargem_ST, 1)

    End Sub

    Private Sub txt_PrMargem_ST_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_PrMargem_ST.Validating

        Try

            ' After the txt_DescCampo check, only Formata_Campos runs for the ST margin, and the
            ' value is never rejected here.
            If txt_PrMargem_ST.Text = txt_DescCampo Then
                Exit Sub
            End If

            Call Formata_Campos()

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region "txt_PrRed_ICMS"

    Private Sub txt_PrRed_ICMS_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrRed_ICMS.GotFocus
        Call ComFocus(Me, txt_PrRed_ICMS, "Percentual Redução Base ICMS.", 0)

    End Sub

    Private Sub txt_PrRed_ICMS_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrRed_ICMS.KeyPress
        ' The ICMS base-reduction percentage uses the same numeric key filter as the ST margin.
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    Private Sub txt_PrRed_ICMS_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrRed_ICMS.LostFocus
        Call SemFocus(Me, txt_PrRed_ICMS, 1)

    End Sub

    Private Sub txt_PrRed_ICMS_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_PrRed_ICMS.Validating

        Try

            ' Same early exit on txt_DescCampo followed by Formata_Campos. The reduction
            ' percentage is not range-checked here.
            If txt_PrRed_ICMS.Text = txt_DescCampo Then
                Exit Sub
            End If

            Call Formata_Campos()

        Catch ex As Exception

            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)

        End Try

    End Sub

#End Region

#Region "txt_PrIPI"

    Private Sub txt_PrIPI_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrIPI.GotFocus
        Call ComFocus(Me, txt_PrIPI, "Percentual de IPI.", 0)

    End Sub

    ''' <summary>
    ''' The IPI percentage has the numeric key filter and focus calls but no Validating handler, so
    ''' Formata_Campos is not triggered from this box.
    ''' </summary>
    Private Sub txt_PrIPI_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_PrIPI.KeyPress
        e.KeyChar = Convert.ToChar(NumerosD(Convert.ToInt32(e.KeyChar), Me.ActiveControl.Text))

    End Sub

    Private Sub txt_PrIPI_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_PrIPI.LostFocus
        Call SemFocus(Me, txt_PrIPI, 1)

    End Sub

#End Region

End Class
