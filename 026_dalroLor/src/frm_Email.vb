' Reads the current user's SMTP host, port and SSL flag into this form's fields and reports
' whether a usable host and port were found. It also looks up whether the entity linked to an
' issued note has its PDF-sending flag set. The SMTP lookup sets the status label before the query
' and resets it afterwards. When no user row comes back, the three fields keep their previous
' values.
Partial Public Class frm_Email

    Inherits System.Windows.Forms.Form
#Region "Variáveis"

    ''' <summary>
    ''' These three fields are written only by Get_Configuracao_Email and are read afterwards as the
    ''' user's mail settings.
    ''' </summary>
    Dim Ds_Smtp As String
    Dim Nr_Porta As Integer
    Dim X_SSL As Boolean

#End Region

#Region "Funções"

    Private Function Get_Configuracao_Email() As Boolean

        Dim _Recordset As New ADODB.Recordset

        Try

            st_Status.Text = "Aguarde... Buscando Configuração SMTP."
            ' Lets the status text repaint before the query blocks the UI thread.
            Application.DoEvents()

            Loading_Inicia(False)

            Dim _Sql As String
            With _Recordset
                .ActiveConnection = ConexaoBd.CnBanco
                ' A client-side cursor is needed so RecordCount returns a real count rather than
                ' -1.
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End With

            _Sql = "SELECT DS_SMTP, X_SSL, NR_PORTA " & _
            "FROM DBO.SEL_USUARIOS " & _
            "WHERE CD_CODUSUARIO = " & Codigo_Usuario

            Abrir_RecordSet(System.Reflection.MethodBase.GetCurrentMethod.Name, Me.Name, 0, _Recordset, _Sql)
            _Sql = String.Empty
            With _Recordset
                If .RecordCount > 0 Then
                    If Not IsDBNull(.Fields("DS_SMTP").Value) Then
                        Ds_Smtp = .Fields("DS_SMTP").Value
                    Else
                        Ds_Smtp = ""
                    End If
                    ' IsNumeric also rejects NULL, so a missing port becomes 0, which later makes
                    ' the function return False.
                    If IsNumeric(.Fields("NR_PORTA").Value) Then
                        Nr_Porta = .Fields("NR_PORTA").Value
                    Else
                        Nr_Porta = 0
                    End If
                    If Not IsDBNull(.Fields("X_SSL").Value) Then
                        X_SSL = .Fields("X_SSL").Value
                    Else
                        X_SSL = False
                    End If

                End If
                .Close()
            End With
            _Recordset = Nothing

            Loading_Fim(False)

            st_Status.Text = "Pronto."

            ' For example, a stored host with port 0 returns False, as does a port of 25 with an
            ' empty host.
            If Ds_Smtp = "" OrElse Nr_Porta = 0 Then
                Return False
            Else
                Return True
            End If

        Catch ex As Exception
            ' Nothing is returned on this path, so the function yields Boolean's default, False.
            Fechar_Recordset(_Recordset)
            Trata_Erros(ex.Message & vbNewLine & "Natureza do Evento: " & System.Reflection.MethodBase.GetCurrentMethod().Name, Me.Name, Nothing)
        End Try

    End Function

    Private Function ValidarEnvioDanfeClienteOutrasNotas(ByVal codigoNota As Integer) As Boolean

        Dim SQL As New Text.StringBuilder
        SQL.AppendLine("SELECT X_ENVIAR_DANFE_PDF ")
        SQL.AppendLine("FROM TBL_ENTIDADES")
        SQL.AppendLine("INNER JOIN TBL_NOTAS_EMITIDAS ON TBL_NOTAS_EMITIDAS.CD_ENTIDADE = TBL_ENTIDADES.CD_ENTIDADE")
        SQL.AppendLine(String.Format("WHERE TBL_NOTAS_EMITIDAS.CD_NOTA = {0}", codigoNota))

        ' The join links the note to its entity, so the flag read here belongs to that note's
        ' entity.
        Return Mivorio.Empresarial.DBO.RepositorioBaseEmpresarial.ObterInstancia.BuscarPorQuery(Of Boolean)(SQL.ToString())

    End Function

#End Region

#Region "Componentes"

    Friend WithEvents st_Status As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lab_Copia_Oculta As System.Windows.Forms.Label
    Friend WithEvents txt_Copia_Oculta As System.Windows.Forms.TextBox

#End Region

End Class
