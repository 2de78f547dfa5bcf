''' <summary>
''' A purchase quotation header (TBL_COMPRAS_COTACAO), written the way Outras_Notas writes its
''' header: Gravar validates, inserts one row through the shared connection (so it joins the
''' caller's transaction) and reads back the new CD_COTACAO. A validation fault is left in
''' FALHA_VALIDACAO, any other fault in FALHA.
''' </summary>
Public Class Cotacao
    Public Property CD_COTACAO As Integer
    Public Property CD_FILIAL As Integer
    Public Property CD_EMPRESA As Integer
    Public Property CD_FORNECEDOR As Integer
    Public Property DT_EMISSAO As Date
    Public Property DS_COMPRADOR As String
    Public Property DS_OBS As String
    Public Property DT_ATUALIZACAO As Date
    Public Property FALHA_VALIDACAO As Exception
    Public Property FALHA As Exception

    Public Sub Gravar()

        Try

            ' Each rule throws into the local Catch, so the first broken rule becomes
            ' FALHA_VALIDACAO and no database work is done.
            If Me.CD_FILIAL <= 0 Then
                Throw New Excessao("Filial deve ser Informada!")
            End If

            If Me.CD_FORNECEDOR <= 0 Then
                Throw New Excessao("Fornecedor deve ser Informado!")
            End If

        Catch ex As Exception
            Me.FALHA_VALIDACAO = ex
        End Try

        ' Nothing in Gravar resets FALHA_VALIDACAO, so a fault left by an earlier call also skips
        ' the insert.
        If Me.FALHA_VALIDACAO Is Nothing Then

            Try

                Dim rs As New ADODB.Recordset

                With rs

                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' No quotation has code 0, so this opens an updatable recordset that has the
                    ' table's columns and no rows. AddNew then appends the single new row.
                    .Open("SELECT * FROM DBO.TBL_COMPRAS_COTACAO WHERE (CD_COTACAO = 0)", , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

                    .AddNew()

                    .Fields("CD_USUARIO").Value = Codigo_Usuario
                    .Fields("CD_USUARIOAT").Value = Codigo_Usuario
                    .Fields("CD_ORIGEM_DADOS").Value = 0
                    .Fields("CD_STATUS").Value = 1
                    .Fields("CD_EMPRESA").Value = Me.CD_EMPRESA
                    .Fields("CD_FILIAL").Value = Me.CD_FILIAL
                    .Fields("CD_FORNECEDOR").Value = Me.CD_FORNECEDOR
                    .Fields("DT_EMISSAO").Value = Me.DT_EMISSAO
                    .Fields("DS_COMPRADOR").Value = Me.DS_COMPRADOR

                    ' A blank or whitespace-only note is stored as NULL. Trim of Nothing gives "",
                    ' so a missing note is stored as NULL too.
                    If Trim(Me.DS_OBS) <> "" Then
                        .Fields("DS_OBS").Value = Me.DS_OBS
                    Else
                        .Fields("DS_OBS").Value = System.DBNull.Value
                    End If

                    .Fields("DT_ATUALIZACAO").Value = Me.DT_ATUALIZACAO

                    .Update()

                    ' The key the database assigned is read back after Update. Cotacao_Itens
                    ' rejects a CD_COTACAO of zero or less, so items can be written only once this
                    ' is set.
                    Me.CD_COTACAO = .Fields("CD_COTACAO").Value

                    rs.Close()

                End With

            Catch ex As Exception
                Me.FALHA = ex
            End Try

        End If

    End Sub

End Class
