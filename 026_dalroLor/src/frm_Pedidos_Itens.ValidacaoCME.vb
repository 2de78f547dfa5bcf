' Checks the stock operation code typed in txt_CME against TBL_CME and shows its description in
' lbl_CME. Which rows count depends on whether a user is logged in, whether the company restricts
' natures, and whether the user has a numeric group. Errors are reported through the main form's
' ErrorProvider.
Imports System.ComponentModel
Imports System.Windows.Forms

''' <summary>
''' The check of the item's stock operation code (CME), as the sales note item (frm_Notas_Faturamento_Itens)
''' does it on the same fields.
''' </summary>
Partial Public Class frm_Pedidos_Itens

    ''' <summary>
    ''' Validates the stock operation code (transaction 2, billing, active, of the company; when the
    ''' company limits the codes by user, within the user's or group's allowed codes) and shows its
    ''' description. An unknown code holds the focus.
    ''' </summary>
    Private Sub txt_CME_Validating(sender As Object, e As CancelEventArgs) Handles txt_CME.Validating
        Try
            ' An empty or non-numeric code only shows the error icon. Validation is not cancelled,
            ' so the focus may still leave the field.
            If Trim(txt_CME.Text) = "" Then
                lbl_CME.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "Código da Natureza de Estoque é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If
            ' When the text equals txt_DescCampo, nothing is checked and the current error state
            ' stays.
            If txt_CME.Text = txt_DescCampo Then Exit Sub
            If Not IsNumeric(txt_CME.Text) Then
                lbl_CME.Text = ""
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "Código da Natureza de Estoque é Obrigatório.", ErrorIconAlignment.MiddleLeft)
                Exit Sub
            End If

            frm_Principal.st_Status.Text = "Aguarde... Pesquisando Natureza de Estoque."
            Application.DoEvents()

            Dim codigoCme As Long = CLng(txt_CME.Text)
            Dim Rst As ADODB.Recordset
            ' The four queries are tried in this order. User code 0 checks only the company and
            ' transaction 2. Without nature control, the code must also be active and for billing.
            ' With control, a user whose group code is numeric is checked against the group's
            ' allowed natures, and any other user against their own.
            If Codigo_Usuario = 0 Then
                Rst = Executar_Consulta("SELECT DS_CME FROM DBO.TBL_CME WHERE CD_CME = ? AND CD_TRANSACAO = 2 AND CD_EMPRESA = ?",
                                        codigoCme, CLng(Codigo_Empresa))
            ElseIf Usa_Controle_Natureza_Estoque = 0 Then
                Rst = Executar_Consulta("SELECT DS_CME FROM DBO.TBL_CME WHERE CD_CME = ? AND X_ATIVO = 1 AND CD_TRANSACAO = 2 AND X_FATURAMENTO = 1 AND CD_EMPRESA = ?",
                                        codigoCme, CLng(Codigo_Empresa))
            ElseIf IsNumeric(Cod_Grupo_Usuario) Then
                Rst = Executar_Consulta("SELECT C.DS_CME FROM DBO.TBL_CME C INNER JOIN DBO.TBL_USUARIOS_GRUPO_ACESSOS_NATUREZA_ESTOQUE A ON C.CD_CME = A.CD_CME " &
                                        "WHERE A.CD_GRUPO = ? AND A.CD_CME = ? AND C.CD_TRANSACAO = 2 AND C.X_FATURAMENTO = 1 AND C.CD_EMPRESA = ?",
                                        CLng(Cod_Grupo_Usuario), codigoCme, CLng(Codigo_Empresa))
            Else
                Rst = Executar_Consulta("SELECT C.DS_CME FROM DBO.TBL_CME C INNER JOIN DBO.TBL_USUARIOS_ACESSOS_NATUREZA_ESTOQUE A ON C.CD_CME = A.CD_CME " &
                                        "WHERE A.CD_CODUSUARIO = ? AND A.CD_CME = ? AND C.CD_TRANSACAO = 2 AND C.X_FATURAMENTO = 1 AND C.CD_EMPRESA = ?",
                                        CLng(Codigo_Usuario), codigoCme, CLng(Codigo_Empresa))
            End If

            ' Only an unknown code sets e.Cancel, which keeps the focus in the field until it is
            ' corrected.
            If Rst.EOF Then
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "Nenhuma Natureza com este Código.", ErrorIconAlignment.MiddleLeft)
                e.Cancel = True
            Else
                ' A null description shows as an empty label while the code is still accepted.
                lbl_CME.Text = If(IsDBNull(Rst.Fields("DS_CME").Value), "", CStr(Rst.Fields("DS_CME").Value))
                Call Provider_Erro(frm_Principal.ErrorProvider, txt_CME, "", ErrorIconAlignment.MiddleLeft)
            End If
            Rst.Close()
            frm_Principal.st_Status.Text = "Pronto."
        Catch ex As Exception
            Call Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
