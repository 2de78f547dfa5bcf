''' <summary>
''' The checks that every item of the order is authorised for the chosen wallet and payment method,
''' as the order screen (frm_Pedidos) makes them: each refused item is listed in one message and the
''' field is marked.
''' </summary>
Partial Public Class frm_Pedidos_Balcao
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True when at least one item of the saved order is refused for the wallet typed in
    ''' txt_Carteira. It returns False when every item passes, when the order has no items, or when
    ''' the order code is not numeric. On an exception the error goes to Trata_Erros, and the
    ''' function falls back to the Boolean default, False.
    ''' </summary>
    Private Function Verificar_Itens_Autorizados_Carteira() As Boolean
        Try
            ' Without a numeric order code there are no saved items to read, so Exit Function
            ' leaves the default False.
            If Not IsNumeric(lbl_Cod.Text) Then Exit Function
            Dim Retorno As Boolean = False
            ' Aviso starts with a heading line, and each refused item adds one line, so its text
            ' is shown only when Retorno has become True.
            Dim Aviso As String = "Carteira não autorizada para materiais na lista." & vbCrLf

            Busca_DataHora_Servidor(1)

            Dim Tb_Temp As New ADODB.Recordset
            Dim Sql As String = ""

            Application.DoEvents()
            With Tb_Temp
                .ActiveConnection = CnBanco
                ' A client-side cursor lets RecordCount give the real row count before the loop,
                ' so an order with no items skips the loop.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                Sql = "SELECT CD_ITEM, CD_MATERIAL, DS_MATERIAL  " & _
                      "FROM DBO.TBL_PEDIDOS_ITENS WHERE CD_PEDIDO = " & lbl_Cod.Text

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb_Temp, Sql)
                Sql = ""
                If .RecordCount > 0 Then
                    Windows.Forms.Cursor.Current = Cursors.WaitCursor
                    While Not .EOF
                        ' Each material is checked against the wallet code as typed. For example,
                        ' if items 1 and 3 are refused, Aviso holds the heading plus two item
                        ' lines and Retorno is True.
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

            ' The message and the error mark come only after the whole loop, so a single message
            ' lists every refused item.
            If Retorno Then
                MsgBox(Aviso, MsgBoxStyle.Information, My.Application.Info.Title)
                Provider_Erro(frm_Principal.ErrorProvider, txt_Carteira, "Carteira não autorizada para materiais na lista.", ErrorIconAlignment.MiddleLeft)
            End If
            Return Retorno
        Catch Ex As Exception
            Trata_Erros(Ex.Message & vbCrLf & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Function

    ''' <summary>
    ''' Follows the same flow as the wallet check, but tests each item against the payment code in
    ''' txt_FrPagto. True means at least one item is refused, and the error case returns False.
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
                      "FROM  DBO.TBL_PEDIDOS_ITENS WHERE CD_PEDIDO = " & lbl_Cod.Text

                Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, 0, Tb_Temp, Sql)
                Sql = ""
                If .RecordCount > 0 Then
                    Windows.Forms.Cursor.Current = Cursors.WaitCursor
                    While Not .EOF
                        ' A refused material adds its item, material code and description to
                        ' Aviso, and each refused item adds its own line.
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

End Class
