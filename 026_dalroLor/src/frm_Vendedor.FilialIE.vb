Imports System.ComponentModel
Imports System.Reflection

Partial Public Class frm_Vendedor

    ''' <summary>
    ''' The branch of a seller is chosen when the record is new (False: the field is open and starts
    ''' with the logged branch); once the record exists (True) it stays as saved.
    ''' </summary>
    Private Sub FormatarCampoFilial(ByVal X_Registro_Existente As Boolean)
        Try
            txt_Filial.Enabled = Not X_Registro_Existente
            If Not X_Registro_Existente AndAlso Trim(txt_Filial.Text) = "" Then
                txt_Filial.Text = Codigo_Filial
                lbl_Filial.Text = Busca_Campo_Tabela(MethodBase.GetCurrentMethod().Name, Me.Name, "DS_FILIAL", "DBO.TBL_EMPRESAS_FILIAIS",
                                                     "CD_FILIAL = " & Codigo_Filial & " AND CD_EMPRESA = " & Codigo_Empresa)
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' The state registration is checked against the UF of the city (the text after "/" in
    ''' lbl_Cidade), as on the customer screen; a blank one becomes "ISENTO", an accepted one gets
    ''' the state's mask.
    ''' </summary>
    Private Sub txt_IE_Validating(sender As Object, e As CancelEventArgs) Handles txt_IE.Validating
        Try
            If lbl_Cidade.Text = "" Then
                Provider_Erro(frm_Principal.ErrorProvider, txt_IE, "Cidade não informada impossível válidar Inscrição Estadual.", ErrorIconAlignment.MiddleLeft)
            Else
                Dim Cidade() As String = Split(lbl_Cidade.Text, "/")
                If Trim(txt_IE.Text) = "" Then txt_IE.Text = "ISENTO"
                Dim Erro As String = CheckIE(txt_IE.Text, Trim(Cidade(1)))
                If Erro <> "" Then
                    Provider_Erro(frm_Principal.ErrorProvider, txt_IE, Erro & " - " & txt_IE.Text, ErrorIconAlignment.MiddleLeft)
                Else
                    Provider_Erro(frm_Principal.ErrorProvider, txt_IE, "", ErrorIconAlignment.MiddleLeft)
                    txt_IE.Text = Mascara_IE(Trim(Cidade(1)), txt_IE.Text)
                End If
            End If
        Catch ex As Exception
            Trata_Erros(ex.Message & vbCrLf & "Natureza do Evento: " & MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try
    End Sub

End Class
