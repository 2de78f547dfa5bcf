''' <summary>
''' The checks that every item of the service order is authorised for the chosen wallet and payment method,
''' as the order screen (frm_Pedidos) makes them: each refused item is listed in one message and the
''' field is marked; and the lookup of the service type typed.
''' </summary>
Partial Public Class frm_Ordem_Servico
    Inherits System.Windows.Forms.Form

    ''' <summary>The order screen that opened the product or service details, set just before it opens them.</summary>
    Friend FormularioDeOrigem As Form

    ''' <summary>
    ''' Returns True when at least one item of the order is refused for the wallet in txt_Carteira,
    ''' after listing the refused items in one message and marking the field. It returns False when
    ''' every item passes, when the order has no items, when lbl_Cod holds no number, or when an
    ''' error is caught, since the function then ends without a Return.
    ''' </summary>
    Private Function Verificar_Itens_Autorizados_Carteira() As Boolean
        Try
            ' lbl_Cod.Text is appended to the SQL below, so only a numeric code goes on; any other
            ' text ends here with the default False.
            If Not IsNumeric(lbl_Cod.Text) Then Exit Function
            Dim Retorno As Boolean = False
            ' The message starts with this header line and gets one line per refused item, e.g. "
            ' Item: 2 Cód Material: 150 Material: ..." for item 2 of material 150.
            Dim Aviso As String = "Carteira não autorizada para materiais na lista." & vbCrLf

            Busca_DataHora_Servidor(1)

            Dim Tb_Temp As New ADODB.Recordset
            Dim Sql As String = ""

            Application.DoEvents()
            With Tb_Temp
                .ActiveConnection = CnBanco
                ' A client-side cursor lets RecordCount report the real number of rows, which the
                ' test below relies on.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                Sql = "SELECT CD_ITEM, CD_MATERIAL, DS_MATERIAL  " & _
                      "FROM DBO.TBL_ORDEM_SERVICO_ITENS WHERE CD_ORDEM = " & lbl_Cod.Text

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb_Temp, Sql)
                Sql = ""
                If .RecordCount > 0 Then
                    Windows.Forms.Cursor.Current = Cursors.WaitCursor
                    While Not .EOF
                        ' An item is refused when the wallet check returns False for its material;
                        ' every row is checked, so all refused items go into one message instead
                        ' of stopping at the first.
                        If Not X_Carteira_Autorizada_Material(Me, .Fields("CD_MATERIAL").Value, txt_Carteira.Text) Then
                            Aviso = Aviso + (" Item: " & .Fields("CD_ITEM").Value & " Cód Material: " & .Fields("CD_MATERIAL").Value & " Material: " & .Fields("DS_MATERIAL").Value & vbCrLf)
                            Retorno = True
                        End If
                        .MoveNext()
                    End While
                End If
                .Close()
            End With

            Tb_Temp = Nothing

            If Retorno Then
                MsgBox(Aviso, MsgBoxStyle.Information, My.Application.Info.Title)
                ' The field is marked only on refusal; this function never clears the mark when
                ' all items pass.
                Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Carteira não autorizada para materiais na lista.", ErrorIconAlignment.MiddleLeft)
            End If
            Return Retorno
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Same steps as the wallet check, with the payment method in txt_FrPagto and its own message;
    ''' True means at least one item is refused.
    ''' </summary>
    Private Function Verificar_Itens_Autorizados_Fr_Pgto() As Boolean
        Try
            If Not IsNumeric(lbl_Cod.Text) Then Exit Function
            Dim Retorno As Boolean = False
            Dim Aviso As String = "Forma de Pagamento não autorizada para materiais na lista." & vbCrLf

            Busca_DataHora_Servidor(1)

            Dim Tb_Temp As New ADODB.Recordset
            Dim Sql As String = ""

            Application.DoEvents()
            With Tb_Temp
                .ActiveConnection = CnBanco
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                Sql = "SELECT CD_ITEM, CD_MATERIAL, DS_MATERIAL  " & _
                      "FROM  DBO.TBL_ORDEM_SERVICO_ITENS WHERE CD_ORDEM = " & lbl_Cod.Text

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb_Temp, Sql)
                Sql = ""
                If .RecordCount > 0 Then
                    Windows.Forms.Cursor.Current = Cursors.WaitCursor
                    While Not .EOF
                        If Not X_Forma_Pagamento_Autorizada_Material(Me, .Fields("CD_MATERIAL").Value, txt_FrPagto.Text) Then
                            Aviso = Aviso + (" Item: " & .Fields("CD_ITEM").Value & " Cód Material: " & .Fields("CD_MATERIAL").Value & " Material: " & .Fields("DS_MATERIAL").Value & vbCrLf)
                            Retorno = True
                        End If
                        .MoveNext()
                    End While
                End If
                .Close()
            End With

            Tb_Temp = Nothing

            If Retorno Then
                MsgBox(Aviso, MsgBoxStyle.Information, My.Application.Info.Title)
                Provider_Erro(frm_Principal.ErrorProvider, txt_FrPagto, "Forma de Pagamento não autorizada para materiais na lista.", ErrorIconAlignment.MiddleLeft)
            End If
            Return Retorno
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Looks up the service type typed, shows its name and applies its settings to the screen; an
    ''' unknown code keeps the focus in the field.
    ''' </summary>
    Private Sub txt_Tipo_Atendimento_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Tipo_Atendimento.Validating
        Try
            ' Text equal to txt_DescCampo is left as it is, with no lookup and no change to the
            ' label.
            If txt_Tipo_Atendimento.Text = txt_DescCampo Then Exit Sub

            If IsNumeric(txt_Tipo_Atendimento.Text) Then
                frm_Principal.st_Status.Text = "Aguarde... Pesquisando Tipo de Atendimento."
                Application.DoEvents()

                ' The code goes through CLng, so the filter holds a plain number, e.g. text "7"
                ' gives CD_TIPO_ATENDIMENTO = 7; a value beyond Long range raises an error handled
                ' below.
                Dim Descricao As String = Busca_Campo_Tabela(System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, "DS_TIPO_ATENDIMENTO", "TBL_TIPO_ATENDIMENTO", "CD_TIPO_ATENDIMENTO = " & CLng(txt_Tipo_Atendimento.Text), "", "")

                ' An empty description means no row was found; Cancel keeps the focus in the field
                ' until a valid code or non-numeric text is typed.
                If Descricao = "" Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Atendimento, "Nenhum Registro com este Código.", ErrorIconAlignment.MiddleLeft)
                    e.Cancel = True
                Else
                    lbl_Tipo_Atendimento.Text = Descricao
                    Provider_Erro(frm_Principal.ErrorProvider, txt_Tipo_Atendimento, "", ErrorIconAlignment.MiddleLeft)
                    ' Settings are applied only after a code is found, so an unknown code never
                    ' changes them.
                    Carrega_Configuracoes_Tipo_Atendimento(CLng(txt_Tipo_Atendimento.Text))
                End If

                frm_Principal.st_Status.Text = "Pronto."
            Else
                ' Non-numeric text, including an empty field, clears both the code and the name
                ' and lets the focus leave.
                txt_Tipo_Atendimento.Text = ""
                lbl_Tipo_Atendimento.Text = ""
            End If

        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodInfo.GetCurrentMethod.Name, Me.Name, Nothing)
        End Try
    End Sub


End Class
