' Holds the values of one record as properties and saves them as a new row in TBL_NOTAS_EMITIDAS
' through Gravar. Gravar first checks four required codes and stores the first failure in
' FALHA_VALIDACAO. Only if that stays Nothing does it insert the row, storing any database error
' in FALHA rather than throwing it. Callers set the properties, call Gravar, then inspect
' FALHA_VALIDACAO and FALHA to learn the outcome; after a successful insert, CD_NOTA holds the
' code read back from the saved row.
Imports Mivorio.Empresarial.Infra.BD
Public Class Outras_Notas
    Private _CD_NOTA As Integer
    Private _CD_FILIAL As Integer
    Private _CD_EMPRESA As Integer
    Private _CD_ENTIDADE As Integer
    Private _CD_TRANSPORTADOR As Integer
    Private _CD_TIPO_DOCUMENTO As Integer
    Private _CD_FORMA_PAGAMENTO As Integer
    Private _CD_CARTEIRA As Integer
    Private _CD_FRETE As Integer
    Private _CD_ORIGEM_DADOS As Integer
    Private _CD_MOEDA As Integer
    Private _CD_USUARIO As Integer
    Private _CD_USUARIOAT As Integer
    Private _CD_STATUS As Integer
    Private _CD_VENDEDOR As Integer
    Private _DS_OBS As String
    Private _NR_DOCUMENTO As String
    Private _NR_CHAVE_NFE As String
    Private _NR_SERIE_DANFE As String
    Private _DT_EMISSAO As Date
    Private _DT_CADASTRO As Date
    Private _DT_ATUALIZACAO As Date
    Private _VL_FRETE As Decimal
    ''' <summary>
    ''' _FALHA receives a database error from Gravar and _FALHA_VALIDACAO the first failed
    ''' required-field check; Nothing in FALHA_VALIDACAO after Gravar means validation passed.
    ''' </summary>
    Private _FALHA As Exception
    Private _FALHA_VALIDACAO As Exception

    Public Formulario As Form

    ''' <summary>
    ''' All properties are plain pass-throughs with no validation; rules on their values are checked
    ''' only in Gravar.
    ''' </summary>
    Public Property CD_NOTA() As Integer
        Get
            Return Me._CD_NOTA
        End Get
        Set(value As Integer)
            Me._CD_NOTA = value
        End Set
    End Property
    Public Property CD_FILIAL() As Integer
        Get
            Return Me._CD_FILIAL
        End Get
        Set(value As Integer)
            Me._CD_FILIAL = value
        End Set
    End Property
    Public Property CD_EMPRESA() As Integer
        Get
            Return Me._CD_EMPRESA
        End Get
        Set(value As Integer)
            Me._CD_EMPRESA = value
        End Set
    End Property
    Public Property CD_ENTIDADE() As Integer
        Get
            Return Me._CD_ENTIDADE
        End Get
        Set(value As Integer)
            Me._CD_ENTIDADE = value
        End Set
    End Property
    Public Property CD_TRANSPORTADOR() As Integer
        Get
            Return Me._CD_TRANSPORTADOR
        End Get
        Set(value As Integer)
            Me._CD_TRANSPORTADOR = value
        End Set
    End Property
    Public Property CD_TIPO_DOCUMENTO() As Integer
        Get
            Return Me._CD_TIPO_DOCUMENTO
        End Get
        Set(value As Integer)
            Me._CD_TIPO_DOCUMENTO = value
        End Set
    End Property
    Public Property CD_CARTEIRA() As Integer
        Get
            Return Me._CD_CARTEIRA
        End Get
        Set(value As Integer)
            Me._CD_CARTEIRA = value
        End Set
    End Property
    Public Property CD_FORMA_PAGAMENTO() As Integer
        Get
            Return Me._CD_FORMA_PAGAMENTO
        End Get
        Set(value As Integer)
            Me._CD_FORMA_PAGAMENTO = value
        End Set
    End Property
    Public Property CD_FRETE() As Integer
        Get
            Return Me._CD_FRETE
        End Get
        Set(value As Integer)
            Me._CD_FRETE = value
        End Set
    End Property
    Public Property CD_ORIGEM_DADOS() As Integer
        Get
            Return Me._CD_ORIGEM_DADOS
        End Get
        Set(value As Integer)
            Me._CD_ORIGEM_DADOS = value
        End Set
    End Property
    Public Property CD_MOEDA() As Integer
        Get
            Return Me._CD_MOEDA
        End Get
        Set(value As Integer)
            Me._CD_MOEDA = value
        End Set
    End Property
    Public Property CD_USUARIO() As Integer
        Get
            Return Me._CD_USUARIO
        End Get
        Set(value As Integer)
            Me._CD_USUARIO = value
        End Set
    End Property
    Public Property CD_USUARIOAT() As Integer
        Get
            Return Me._CD_USUARIOAT
        End Get
        Set(value As Integer)
            Me._CD_USUARIOAT = value
        End Set
    End Property
    Public Property CD_STATUS() As Integer
        Get
            Return Me._CD_STATUS
        End Get
        Set(value As Integer)
            Me._CD_STATUS = value
        End Set
    End Property
    Public Property CD_VENDEDOR() As Integer
        Get
            Return Me._CD_VENDEDOR
        End Get
        Set(value As Integer)
            Me._CD_VENDEDOR = value
        End Set
    End Property
    Public Property DS_OBS() As String
        Get
            Return Me._DS_OBS
        End Get
        Set(value As String)
            Me._DS_OBS = value
        End Set
    End Property
    Public Property NR_DOCUMENTO() As String
        Get
            Return Me._NR_DOCUMENTO
        End Get
        Set(value As String)
            Me._NR_DOCUMENTO = value
        End Set
    End Property
    Public Property NR_CHAVE_NFE() As String
        Get
            Return Me._NR_CHAVE_NFE
        End Get
        Set(value As String)
            Me._NR_CHAVE_NFE = value
        End Set
    End Property
    Public Property NR_SERIE_DANFE() As String
        Get
            Return Me._NR_SERIE_DANFE
        End Get
        Set(value As String)
            Me._NR_SERIE_DANFE = value
        End Set
    End Property
    Public Property DT_EMISSAO() As Date
        Get
            Return Me._DT_EMISSAO
        End Get
        Set(value As Date)
            Me._DT_EMISSAO = value
        End Set
    End Property
    Public Property DT_CADASTRO() As Date
        Get
            Return Me._DT_CADASTRO
        End Get
        Set(value As Date)
            Me._DT_CADASTRO = value
        End Set
    End Property
    Public Property DT_ATUALIZACAO() As Date
        Get
            Return Me._DT_ATUALIZACAO
        End Get
        Set(value As Date)
            Me._DT_ATUALIZACAO = value
        End Set
    End Property
    Public Property VL_FRETE() As Decimal
        Get
            Return Me._VL_FRETE
        End Get
        Set(value As Decimal)
            Me._VL_FRETE = value
        End Set
    End Property
    Public Property FALHA_VALIDACAO() As Exception
        Get
            Return Me._FALHA_VALIDACAO
        End Get
        Set(value As Exception)
            Me._FALHA_VALIDACAO = value
        End Set
    End Property
    Public Property FALHA() As Exception
        Get
            Return Me._FALHA
        End Get
        Set(value As Exception)
            Me._FALHA = value
        End Set
    End Property

    ''' <summary>
    ''' Validates, then inserts one new row. Problems are signalled only through FALHA_VALIDACAO and
    ''' FALHA, so callers must check both after the call.
    ''' </summary>
    Public Sub Gravar()

        ' Only the validation result is reset here; FALHA keeps whatever an earlier call left in
        ' it until a new insert error replaces it.
        Me.FALHA_VALIDACAO = Nothing

        Try

            ' Checks run in this order and stop at the first one that fails: with CD_CARTEIRA = 0
            ' and CD_VENDEDOR = 0, only "Carteira deve ser Informada!" is recorded. Each check
            ' requires a value above zero, so negative codes also fail.
            If Me.CD_CARTEIRA <= 0 Then
                Throw New Excessao("Carteira deve ser Informada!")
            End If

            If Me.CD_FORMA_PAGAMENTO <= 0 Then
                Throw New Excessao("Forma de Pagamento deve ser Informada!")
            End If

            If Me.CD_ENTIDADE <= 0 Then
                Throw New Excessao("Cliente deve ser Informado!")
            End If

            If Me.CD_VENDEDOR <= 0 Then
                Throw New Excessao("Vendedor deve ser Informado!")
            End If

        Catch ex As Exception
            ' The Excessao thrown above is caught here and kept rather than rethrown, which makes
            ' the insert below be skipped.
            Me.FALHA_VALIDACAO = ex
        End Try

        ' The insert runs only when every check passed.
        If Me.FALHA_VALIDACAO Is Nothing Then

            Dim rs As New ADODB.Recordset

            Try

                Dim Mensagem As String = ""

                With rs

                    .ActiveConnection = ConexaoBd.CnBanco
                    .CursorLocation = ADODB.CursorLocationEnum.adUseClient

                    ' Restricting the query to CD_NOTA = 0 gives an editable cursor with the
                    ' table's columns while loading at most the rows with that code; AddNew then
                    ' appends the new row to it.
                    Mensagem = "SELECT * " & _
                        "FROM DBO.TBL_NOTAS_EMITIDAS " & _
                        "WHERE (CD_NOTA = 0)"

                    .Open(Mensagem, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

                    Mensagem = String.Empty

                    .AddNew()

                    .Fields("CD_USUARIO").Value = Me.CD_USUARIO
                    .Fields("CD_USUARIOAT").Value = Me.CD_USUARIOAT
                    ' Written as the constant 0 on every insert, and CD_STATUS below as the
                    ' constant 1, regardless of the object's properties of the same names.
                    .Fields("CD_ORIGEM_DADOS").Value = 0
                    .Fields("CD_EMPRESA").Value = Me.CD_EMPRESA
                    .Fields("CD_FILIAL").Value = Me.CD_FILIAL
                    .Fields("CD_ENTIDADE").Value = Me.CD_ENTIDADE
                    .Fields("CD_VENDEDOR").Value = Me.CD_VENDEDOR
                    .Fields("CD_CARTEIRA").Value = Me.CD_CARTEIRA
                    .Fields("CD_FORMA_PAGAMENTO").Value = Me.CD_FORMA_PAGAMENTO
                    .Fields("DT_EMISSAO").Value = Me.DT_EMISSAO
                    .Fields("CD_STATUS").Value = 1
                    .Fields("CD_FRETE").Value = Me.CD_FRETE

                    ' A carrier code of zero or less is stored as NULL rather than as the number.
                    If Me.CD_TRANSPORTADOR > 0 Then
                        .Fields("CD_TRANSPORTADOR").Value = Me.CD_TRANSPORTADOR
                    Else
                        .Fields("CD_TRANSPORTADOR").Value = System.DBNull.Value
                    End If

                    ' Trim treats Nothing as an empty string, so a missing, empty or
                    ' whitespace-only observation is stored as NULL; otherwise the text is stored
                    ' untrimmed.
                    If Trim(Me.DS_OBS) <> "" Then
                        .Fields("DS_OBS").Value = Me.DS_OBS
                    Else
                        .Fields("DS_OBS").Value = System.DBNull.Value
                    End If

                    ' DT_ATUALIZACAO is taken from the object exactly as given; no server time is
                    ' applied here.
                    .Fields("DT_ATUALIZACAO").Value = Me.DT_ATUALIZACAO

                    .Update()

                    ' After Update the new row is current, so its CD_NOTA is copied back onto the
                    ' object for the caller to use.
                    Me.CD_NOTA = .Fields("CD_NOTA").Value

                    ' Closing here on success makes the Finally check skip CancelUpdate.
                    rs.Close()

                End With

            Catch ex As Exception
                ' Any error from opening, filling or saving the row is stored in FALHA instead of
                ' being rethrown.
                Me.FALHA = ex
            Finally
                ' If Update failed, the recordset is still open with the AddNew pending, and
                ' CancelUpdate discards that unsaved row before Fechar_Recordset releases the
                ' recordset. When Open itself failed, the state is closed and the check is
                ' skipped.
                If rs.State <> ADODB.ObjectStateEnum.adStateClosed AndAlso rs.EditMode <> ADODB.EditModeEnum.adEditNone Then rs.CancelUpdate()
                Fechar_Recordset(rs)
            End Try

        End If

    End Sub

End Class
