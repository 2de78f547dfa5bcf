' Reads the patch item counts stored for one version and compares them with the counts the form
' already holds in Nr_Quantidade_Alteracoes_Tabelas and Nr_Quantidade_Alteracoes_Views. When
' either count differs, it updates the status labels and passes the version to
' Carrega_Vetor_Alteracoes_Patch. Two near-identical routines do this, one reading DB_PATCH and
' one reading BD_PATCH. Both need CnBanco connected beforehand, and both report any exception
' through Trata_Erros.
Imports ADODB

Partial Public Class frm_Principal
    Inherits System.Windows.Forms.Form

#Region " Variaveis "

#End Region

#Region " Funções Locais "
#Region " Get_Quantidades_Alteracoes_Versao "
    Private Sub Get_Quantidades_Alteracoes_Versao(ByVal Versao As String)
        Try
            Dim Rst_Auxiliar As Recordset
            Rst_Auxiliar = New Recordset
            Dim Str_SQL As String = ""

            With Rst_Auxiliar
                .ActiveConnection = CnBanco
                ' A client-side cursor makes RecordCount return the real row count, which the
                ' check below depends on.
                .CursorLocation = CursorLocationEnum.adUseClient

                st_Status.Text = "Verificando total de alterações a serem aplicadas. Aguarde..."
                ' DoEvents lets the status text repaint before the query blocks the UI thread.
                Application.DoEvents()

                If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()
                ' Doubling single quotes keeps the version a single SQL literal; for example,
                ' 2.1'b becomes '2.1''b'.
                Str_SQL = "SELECT DB_ITENS_PATCH_TABELAS, DB_ITENS_PATCH_VIEWS FROM DB_PATCH WHERE DB_VERSAO = '" & Replace(Versao, "'", "''") & "'"
                .Open(Str_SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                Str_SQL = String.Empty
                If .RecordCount > 0 Then
                    ' Only the first returned row is compared, and VB's Or evaluates both sides,
                    ' so both fields are always read.
                    If .Fields("DB_ITENS_PATCH_TABELAS").Value <> Nr_Quantidade_Alteracoes_Tabelas Or .Fields("DB_ITENS_PATCH_VIEWS").Value <> Nr_Quantidade_Alteracoes_Views Then
                        lbl_Informacao.Text = "Aplicando alterações da versão " & Versao
                        Application.DoEvents()

                        Carrega_Vetor_Alteracoes_Patch(Versao, False, False)
                    End If
                End If
            End With
        Catch ex As Exception
            ' The method name is appended so the error report shows which routine failed.
            Trata_Erros(ex.Message & vbNewLine & Reflection.MethodBase.GetCurrentMethod.Name)
        End Try
    End Sub
#End Region
#Region "[17/07/2013] Get_Quantidades_Alteracoes_Versao_Patch"
    ''' <summary>
    ''' Same check as Get_Quantidades_Alteracoes_Versao, but it reads BD_PATCH and shows
    ''' patch-specific messages.
    ''' </summary>
    Private Sub Get_Quantidades_Alteracoes_Versao_Patch(ByVal Versao As String)
        Try
            Dim Rst_Auxiliar As Recordset
            Rst_Auxiliar = New Recordset
            Dim Str_SQL As String = ""

            With Rst_Auxiliar
                .ActiveConnection = CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                st_Status.Text = "Verificando total de patchs a serem aplicados. Aguarde..."
                Application.DoEvents()

                If .State = ADODB.ObjectStateEnum.adStateOpen Then .Close()
                Str_SQL = "SELECT DB_ITENS_PATCH_TABELAS, DB_ITENS_PATCH_VIEWS FROM BD_PATCH WHERE DB_VERSAO = '" & Replace(Versao, "'", "''") & "'"
                .Open(Str_SQL, , CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                Str_SQL = String.Empty
                If .RecordCount > 0 Then
                    If .Fields("DB_ITENS_PATCH_TABELAS").Value <> Nr_Quantidade_Alteracoes_Tabelas Or .Fields("DB_ITENS_PATCH_VIEWS").Value <> Nr_Quantidade_Alteracoes_Views Then
                        lbl_Informacao.Text = "Aplicando patchs da versão " & Versao
                        Application.DoEvents()

                        Carrega_Vetor_Alteracoes_Patch(Versao, False, False)
                    End If
                End If
            End With
        Catch ex As Exception
            Trata_Erros(ex.Message & vbNewLine & Reflection.MethodBase.GetCurrentMethod.Name)
        End Try
    End Sub
#End Region
#End Region
End Class
