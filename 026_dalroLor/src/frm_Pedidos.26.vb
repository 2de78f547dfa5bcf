' This part of the order form finds the invoice an order is linked to, opens import dialogs,
' starts tax reprocessing, and checks the work-site and order-type code boxes against the
' database. Every lookup uses the same steps: it sets a status message, calls DoEvents, opens a
' client-side ADODB recordset on ConexaoBd.CnBanco inside a loop that retries while Get_DeadLock
' returns True, then reads RecordCount and closes the recordset. Each code box gets the same
' handler set: focus enter and leave go to ComFocus and SemFocus, keystrokes are filtered through
' Numeros, the Cd_Campo_Pesq key opens the search form, and Validating fills the description
' label. Several actions do nothing unless lbl_Cod holds a numeric code. Exceptions go to
' Trata_Erros with the method name and form name.
Partial Public Class frm_Pedidos
    Inherits System.Windows.Forms.Form

#Region "Rotinas"

#Region "Rotina para Pegar Dados da Nota Fiscal Vinculada"
    ''' <summary>
    ''' Finds the invoice in TBL_NOTAS_FATURAMENTO that holds this order, either as its CD_PEDIDO or
    ''' inside its semicolon-separated CD_PEDIDOS_IMPORTADOS list. It then writes the invoice number
    ''' and issue date into lbl_Nota_Fiscal, or clears the label.
    ''' </summary>
    Private Sub Get_Nota_Fiscal()
        Try
            ' The order code is put into the SQL without quotes, so the query runs only when
            ' lbl_Cod is numeric.
            If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Nota Fiscal Vinculada."
            Application.DoEvents()

            Dim rst_Locate As New ADODB.Recordset
            Dim cmd_Exec As String = ""
            With rst_Locate
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                ' Putting ';' around the list and matching '%[^0-9]code[^0-9]%' matches the code
                ' only as a whole number. For example, code 12 matches ';5;12;' because ';12;' has
                ' non-digits on both sides, but it does not match ';112;' because the character
                ' before 12 is the digit 1.
                cmd_Exec = String.Format("Select ISNULL(NR_DOCUMENTO, 0) As NR_DOCUMENTO, DT_EMISSAO, CD_PEDIDO, CD_PEDIDOS_IMPORTADOS FROM DBO.TBL_NOTAS_FATURAMENTO WHERE (CD_PEDIDO = {0} Or (';' + CD_PEDIDOS_IMPORTADOS + ';' Like '%[^0-9]{1}[^0-9]%'))", lbl_Cod.Text, Trim(lbl_Cod.Text))
                ' The open is retried for as long as Get_DeadLock returns True for the error
                ' message. When it returns False, the loop ends without a successful open.
                Do
                    Try
                        .Open(cmd_Exec, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                        Exit Do
                    Catch Exc As Exception
                        If Not Get_DeadLock(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Exc.Message & vbNewLine & "Comando: " & cmd_Exec) Then Exit Do
                    End Try
                Loop

                cmd_Exec = String.Empty

                ' Only the current, first row is read, even when several invoices match.
                If .RecordCount > 0 Then
                    If Not IsDBNull(.Fields("CD_PEDIDOS_IMPORTADOS").Value) Then
                        Dim Vetor_Codigos() As String
                        ' The list is split on ';', so "5;12" becomes {"5","12"}. Empty or
                        ' non-numeric pieces are skipped, and each remaining piece is trimmed and
                        ' compared as text with the trimmed order code.
                        Vetor_Codigos = Split(.Fields("CD_PEDIDOS_IMPORTADOS").Value, ";")

                        For Cont As Long = 0 To Vetor_Codigos.Length - 1
                            If IsNumeric(Vetor_Codigos(Cont)) Then
                                If Trim(lbl_Cod.Text) = Trim(Vetor_Codigos(Cont)) Then
                                    lbl_Nota_Fiscal.Text = "Pedido Vinculado a Nota Fiscal : " & .Fields("NR_DOCUMENTO").Value & " Emitida em: " & .Fields("DT_EMISSAO").Value
                                End If
                            End If
                        Next
                    Else
                        ' With no imported list, the row can only have matched through CD_PEDIDO =
                        ' code, since the LIKE test on a NULL list is not true.
                        If IsNumeric(.Fields("CD_PEDIDO").Value) Then
                            lbl_Nota_Fiscal.Text = "Pedido Vinculado a Nota Fiscal : " & .Fields("NR_DOCUMENTO").Value & " Emitida em: " & .Fields("DT_EMISSAO").Value
                        Else
                            lbl_Nota_Fiscal.Text = ""
                        End If
                    End If
                Else
                    lbl_Nota_Fiscal.Text = ""
                End If
                .Close()
            End With
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
#End Region

#End Region

#Region "Inportação de Planilha Excel e Dados Pedidos"

    ''' <summary>
    ''' Import of documents is only offered for a loaded order. frm_Chamou holds this form's name
    ''' while frm_Importar_Arquivos is shown.
    ''' </summary>
    Private Sub btn_Importar_Doc_Click(sender As Object, e As EventArgs) Handles btn_Importar_Doc.Click
        If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
        frm_Chamou = Me.Name
        Centra_Detalhamento(frm_Importar_Arquivos, 0)
    End Sub

    Private Sub btn_Importar_Lancamentos_Anteriores_Click(sender As Object, e As EventArgs) Handles btn_Importar_Lancamentos_Anteriores.Click
        frm_Nome = Me.Name
        ' The reset to 0 stops a value left from an earlier search from triggering Localizar. A
        ' value above zero after Centra_Detalhamento returns causes the form to reload through
        ' Localizar.
        Codigo_Pesquisado = 0
        Centra_Detalhamento(frm_Importa_Dados_Ultimos_Lancamentos, 1)
        If Codigo_Pesquisado > 0 Then
            Localizar()
        End If
    End Sub

#End Region

#Region "Função para Reprocessar o Impostos da Tela"
    Private Sub btn_Reprocessar_Impostos_Grade_Tributaria_Click(sender As Object, e As EventArgs) Handles btn_Reprocessar_Impostos_Grade_Tributaria.Click
        If Not IsNumeric(lbl_Cod.Text) Then Exit Sub
        ' Reprocessing needs a loaded order and also needs Verifica_Dias_Alterar_Dados to accept
        ' the order's registration date.
        If Not Verifica_Dias_Alterar_Dados(Me, lbl_DtCadastro.Text) Then Exit Sub

        ' Passes this form, 0, the order code and the client text, as shown in the boxes, to the
        ' shared reprocessing routine.
        Reprocessar_Impostos_Grade_Tributaria(Me, 0, lbl_Cod.Text, txt_Cliente.Text)
    End Sub
#End Region

#Region "Eventos da Caixa ""txt_Obra"""

    Private Sub txt_Obra_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Obra.GotFocus
        ComFocus(Me, txt_Obra, "Código do Obra.", 1)
    End Sub

    Private Sub txt_Obra_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Obra.LostFocus
        SemFocus(Me, txt_Obra, 1)
    End Sub

    Private Sub txt_Obra_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Obra.KeyPress
        ' Each typed character is passed as its character code to Numeros, and the key is replaced
        ' by the code that Numeros returns.
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Obra_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Obra.KeyDown
        Try
            ' Pressing the Cd_Campo_Pesq key in the box opens the same search as the button.
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Obra_Click(sender, e)
            End If
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Checks the typed work-site code when the box loses focus.
    ''' </summary>
    Private Sub txt_Obra_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Obra.Validating
        Try
            ' When the box still shows the placeholder txt_DescCampo, nothing is checked.
            If txt_Obra.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Obra.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Obra."
                Application.DoEvents()

                Dim rst_Locate As New ADODB.Recordset
                Dim cmd_Exec As String
                With rst_Locate
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    ' The code is added without quotes and is reached only after the IsNumeric
                    ' check.
                    cmd_Exec = "SELECT DS_OBRA FROM DBO.TBL_OBRAS WHERE CD_OBRA = " & txt_Obra.Text
                    Do
                        Try
                            .Open(cmd_Exec, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                            Exit Do
                        Catch Exc As Exception
                            If Not Get_DeadLock(System.Reflection.MethodBase.GetCurrentMethod().Name, Name, Exc.Message & vbNewLine & "Comando: " & cmd_Exec) Then Exit Do
                        End Try
                    Loop

                    cmd_Exec = String.Empty

                    ' If no row is found, an error icon is set and e.Cancel keeps focus in the box
                    ' until the code is fixed or cleared.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Obra, "Nenhum Regisro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Obra.Text = .Fields("DS_OBRA").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Obra, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
            Else
                ' Empty or non-numeric text is accepted, and the description label and error icon
                ' are both cleared.
                lbl_Obra.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Obra, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Obra_Click(sender As Object, e As EventArgs) Handles btn_Obra.Click
        Try
            ' frm_Nome gets a suffix for each box (_Obras here, _Tipo_Pedido for the order-type
            ' box) before the shared frm_PesqPadrao opens.
            frm_Nome = Me.Name & "_Obras"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Obras", False, False)
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
#End Region

#Region "Eventos da Caixa ""txt_Tipo_Pedido"""

    Private Sub txt_Tipo_Pedido_GotFocus(sender As Object, e As System.EventArgs) Handles txt_Tipo_Pedido.GotFocus
        ComFocus(Me, txt_Tipo_Pedido, "Código do Tipo de Pedido.", 1)
    End Sub

    Private Sub txt_Tipo_Pedido_LostFocus(sender As Object, e As System.EventArgs) Handles txt_Tipo_Pedido.LostFocus
        SemFocus(Me, txt_Tipo_Pedido, 1)
    End Sub

    Private Sub txt_Tipo_Pedido_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txt_Tipo_Pedido.KeyPress
        e.KeyChar = Convert.ToChar(Numeros(Convert.ToInt32(e.KeyChar)))
    End Sub

    Private Sub txt_Tipo_Pedido_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Tipo_Pedido.KeyDown
        Try
            If e.KeyCode = Cd_Campo_Pesq Then
                btn_Tipo_Pedido_Click(sender, e)
            End If
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    ''' <summary>
    ''' Checks the order-type code the same way the work-site box is checked, but the lookup is
    ''' limited by company.
    ''' </summary>
    Private Sub txt_Tipo_Pedido_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Tipo_Pedido.Validating
        Try
            If txt_Tipo_Pedido.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Tipo_Pedido.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo de Pedido."
                Application.DoEvents()

                Dim rst_Locate As New ADODB.Recordset
                Dim cmd_Exec As String
                With rst_Locate
                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                    Dim cmd As New System.Text.StringBuilder

                    cmd.AppendLine("SELECT DS_TIPO_PEDIDO FROM DBO.TBL_TIPO_PEDIDO ")
                    ' The LEFT JOIN keeps order types that have no matching document type.
                    cmd.AppendLine("LEFT JOIN TBL_TIPO_DOCUMENTOS ON TBL_TIPO_PEDIDO.CD_TIPO_DOCUMENTO = TBL_TIPO_DOCUMENTOS.CD_TIPODOCUMENTO ")
                    ' A type passes if its CD_EMPRESA equals the current Codigo_Empresa or is
                    ' NULL. A code that belongs only to another company returns no row and is
                    ' rejected below.
                    cmd.AppendLine($"WHERE CD_TIPO_PEDIDO = {txt_Tipo_Pedido.Text} AND (CD_EMPRESA = {Codigo_Empresa} OR CD_EMPRESA IS NULL)")

                    cmd_Exec = cmd.ToString()

                    Do
                        Try
                            .Open(cmd_Exec, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
                            Exit Do
                        Catch Exc As Exception
                            If Not Get_DeadLock(System.Reflection.MethodInfo.GetCurrentMethod().Name, Me.Name, Exc.Message & vbNewLine & "Comando: " & cmd_Exec) Then Exit Do
                        End Try
                    Loop

                    cmd_Exec = String.Empty

                    ' No row means the code does not exist or belongs to another company; either
                    ' way, focus stays in the box through e.Cancel.
                    If .RecordCount = 0 Then
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Pedido, "Nenhum Regisro com este Código", ErrorIconAlignment.MiddleLeft)
                        e.Cancel = True
                    Else
                        lbl_Tipo_Pedido.Text = .Fields("DS_TIPO_PEDIDO").Value
                        Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Pedido, "", ErrorIconAlignment.MiddleLeft)
                    End If
                    .Close()
                End With
            Else
                ' Empty or non-numeric text clears the order-type description and its error icon
                ' without blocking focus.
                lbl_Tipo_Pedido.Text = ""
                Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Pedido, "", ErrorIconAlignment.MiddleLeft)
            End If

        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub

    Private Sub btn_Tipo_Pedido_Click(sender As Object, e As EventArgs) Handles btn_Tipo_Pedido.Click
        Try
            ' This opens the shared search with the _Tipo_Pedido suffix on frm_Nome and the
            ' "frm_Tipo_Pedido" search source.
            frm_Nome = Me.Name & "_Tipo_Pedido"
            Centra_Pesquisa(frm_PesqPadrao, "frm_Tipo_Pedido", False, False)
        Catch Exc As Exception
            Trata_Erros(Exc.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name)
        End Try
    End Sub
#End Region

End Class
