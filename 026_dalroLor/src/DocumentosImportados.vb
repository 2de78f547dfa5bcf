' Defines data holders for imported documents, e-mail attachments and e-mails, plus one routine
' that sends an HTML message over SMTP. Dados_Automaticos, Anexos and most of
' Documentos_Importados only store values set by callers; Documentos_Importados also derives a
' text label from its origin code. Email carries a list of Anexos, and its copy constructors move
' values across without validation. enviaMensagemEmail builds and sends a message entirely from
' its arguments, independent of the Email instance's own properties.
Imports System
''' <summary>
''' Flat record of one document's code, origin, number, series, NF-e key and several status and
''' description texts; every property is a direct get/set over its field with no checks, so any
''' value, including Nothing, can be stored.
''' </summary>
Public Class Dados_Automaticos
    Private _Codigo As Integer
    Private _Origem As String = ""
    ''' <summary>
    ''' Unlike most string fields here, this one, _StatusRetornoNFe, _CodigoStatusNFe and _StatusNFe
    ''' have no initializer, so they read as Nothing until set and callers that concatenate or
    ''' compare them must allow for that.
    ''' </summary>
    Private _ErroValidacao As String
    Private _Documento As String = ""
    Private _SerieNF As String = ""
    Private _ChaveNFe As String = ""
    Private _StatusRetornoNFe As String
    Private _Descricao As String = ""
    Private _Status As String = ""
    Private _CodigoStatusNFe As String
    Private _StatusNFe As String

    Public Property Codigo() As Integer
        Get
            Return _Codigo
        End Get
        Set(value As Integer)
            _Codigo = value
        End Set
    End Property
    Public Property Origem() As String
        Get
            Return _Origem
        End Get
        Set(value As String)
            _Origem = value
        End Set
    End Property
    Public Property ErroValidacao() As String
        Get
            Return _ErroValidacao
        End Get
        Set(value As String)
            _ErroValidacao = value
        End Set
    End Property
    Public Property Documento() As String
        Get
            Return _Documento
        End Get
        Set(value As String)
            _Documento = value
        End Set
    End Property
    Public Property SerieNF() As String
        Get
            Return _SerieNF
        End Get
        Set(value As String)
            _SerieNF = value
        End Set
    End Property
    Public Property ChaveNFe() As String
        Get
            Return _ChaveNFe
        End Get
        Set(value As String)
            _ChaveNFe = value
        End Set
    End Property
    Public Property StatusRetornoNFe() As String
        Get
            Return _StatusRetornoNFe
        End Get
        Set(value As String)
            _StatusRetornoNFe = value
        End Set
    End Property
    Public Property Descricao() As String
        Get
            Return _Descricao
        End Get
        Set(value As String)
            _Descricao = value
        End Set
    End Property
    Public Property Status() As String
        Get
            Return _Status
        End Get
        Set(value As String)
            _Status = value
        End Set
    End Property
    Public Property CodigoStatusNFe() As String
        Get
            Return _CodigoStatusNFe
        End Get
        Set(value As String)
            _CodigoStatusNFe = value
        End Set
    End Property
    Public Property StatusNFe() As String
        Get
            Return _StatusNFe
        End Get
        Set(value As String)
            _StatusNFe = value
        End Set
    End Property


End Class

''' <summary>
''' Links one item (Cod_Nota, Cod_Item) to an origin record and item (Cod_Lancamento_Origem,
''' Cod_Item_Origem) of the kind given by Cod_Origem, and carries document identifiers such as the
''' NF-e key, number, CNPJ and series.
''' </summary>
Public Class Documentos_Importados
    ''' <summary>
    ''' No field here has an initializer: integers start at 0 and strings at Nothing, so any value
    ''' not passed to a constructor or set later stays Nothing.
    ''' </summary>
    Private _Cod_Nota As Integer
    Private _NrChave_NFe As String
    Private _NrDocumento As String
    Private _Cod_Item As Integer
    Private _Cod_Lancamento_Origem As Integer
    Private _Cod_Item_Origem As Integer
    Private _Cod_Origem As Integer
    Private _Ds_Uf As String
    ''' <summary>
    ''' The issue date is kept as text; nothing in this class parses or checks its format.
    ''' </summary>
    Private _Dt_Emissao As String
    Private _NR_CNPJ As String
    ''' <summary>
    ''' Backing field for the property modalidade; only the longest constructor fills it, from pMod.
    ''' </summary>
    Private _mod As String
    Private _nr_Serie As String
    ''' <summary>
    ''' Both flags are plain integers with no range check; no constructor sets them, so they stay 0
    ''' until assigned.
    ''' </summary>
    Private _Is_Devolucao As Integer
    Private _Is_Servico As Integer
    Private _Cod_Material As String

    Public Property Cod_Nota As Integer
        Get
            Return _Cod_Nota
        End Get
        Set(value As Integer)
            _Cod_Nota = value
        End Set
    End Property

    Public Property nrChave_NFe() As String
        Get
            Return _NrChave_NFe
        End Get
        Set(value As String)
            _NrChave_NFe = value
        End Set
    End Property
    Public Property nrDocumento() As String
        Get
            Return _NrDocumento
        End Get
        Set(value As String)
            _NrDocumento = value
        End Set
    End Property

    Public Property Cod_Item As Integer
        Get
            Return _Cod_Item
        End Get
        Set(value As Integer)
            _Cod_Item = value
        End Set
    End Property
    Public Property Cod_Lancamento_Origem As Integer
        Get
            Return _Cod_Lancamento_Origem
        End Get
        Set(value As Integer)
            _Cod_Lancamento_Origem = value
        End Set
    End Property
    Public Property Cod_Item_Origem As Integer
        Get
            Return _Cod_Item_Origem
        End Get
        Set(value As Integer)
            _Cod_Item_Origem = value
        End Set
    End Property
    Public Property Cod_Origem As Integer
        Get
            Return _Cod_Origem
        End Get
        Set(value As Integer)
            _Cod_Origem = value
        End Set
    End Property
    Public Property Ds_UF As String
        Get
            Return _Ds_Uf
        End Get
        Set(value As String)
            _Ds_Uf = value
        End Set
    End Property
    Public Property Dt_Emissao As String
        Get
            Return _Dt_Emissao
        End Get
        Set(value As String)
            _Dt_Emissao = value
        End Set
    End Property
    Public Property NR_CNPJ As String
        Get
            Return _NR_CNPJ
        End Get
        Set(value As String)
            _NR_CNPJ = value
        End Set
    End Property
    Public Property modalidade() As String
        Get
            Return _mod
        End Get
        Set(value As String)
            _mod = value
        End Set
    End Property
    Public Property Nr_Serie As String
        Get
            Return _nr_Serie
        End Get
        Set(value As String)
            _nr_Serie = value
        End Set
    End Property
    ''' <summary>
    ''' Computed on each read from Cod_Origem, so it always tracks that code and cannot be set
    ''' directly. For example, Cod_Origem = 4 returns ORDEM DE COMPRA and 6 returns ORCAMENTOS.
    ''' </summary>
    Public ReadOnly Property Ds_Origem As String
        Get
            Select Case Cod_Origem
                Case 1
                    Return "NOTAS FATURAMENTO"
                Case 2
                    Return "PEDIDOS"
                Case 3
                    Return "OUTRAS NOTAS"
                Case 4
                    Return "ORDEM DE COMPRA"
                Case 5
                    Return "NOTAS DE COMPRA"
                Case 6
                    Return "ORCAMENTOS"
            End Select

            ' Any code outside 1 to 6, including the 0 of a new instance, yields an empty string
            ' rather than an exception.
            Return ""
        End Get
    End Property
    Public Property Is_Devolucao As Integer
        Get
            Return _Is_Devolucao
        End Get
        Set(value As Integer)
            _Is_Devolucao = value
        End Set
    End Property
    Public Property Is_Servico As Integer
        Get
            Return _Is_Servico
        End Get
        Set(value As Integer)
            _Is_Servico = value
        End Set
    End Property
    Public Property Cod_Material As String
        Get
            Return _Cod_Material
        End Get
        Set(value As String)
            _Cod_Material = value
        End Set
    End Property

    Public Sub New()

    End Sub
    ''' <summary>
    ''' Sets the five link codes; the origin label always comes from Ds_Origem via Cod_Origem. The
    ''' NF-e key, document number and every other string remain Nothing.
    ''' </summary>
    Public Sub New(pCod_Nota As Integer, pCod_Item As Integer, pCod_Lancamento_Origem As Integer, pCod_Item_Origem As Integer, pCod_Origem As Integer, pDs_Origem As String)
        _Cod_Nota = pCod_Nota
        _Cod_Item = pCod_Item
        _Cod_Lancamento_Origem = pCod_Lancamento_Origem
        _Cod_Item_Origem = pCod_Item_Origem
        _Cod_Origem = pCod_Origem
    End Sub
    ''' <summary>
    ''' Same as the five-code constructor plus NF-e key and document number; CNPJ, modalidade,
    ''' series, state and issue date stay Nothing.
    ''' </summary>
    Public Sub New(pCod_Nota As Integer, pCod_Item As Integer, pCod_Lancamento_Origem As Integer, pCod_Item_Origem As Integer, pCod_Origem As Integer, pDs_Origem As String, pNr_ChaveNFe As String, pNrDocumento As String)
        _Cod_Nota = pCod_Nota
        _Cod_Item = pCod_Item
        _Cod_Lancamento_Origem = pCod_Lancamento_Origem
        _Cod_Item_Origem = pCod_Item_Origem
        _Cod_Origem = pCod_Origem
        _NrChave_NFe = pNr_ChaveNFe
        _NrDocumento = pNrDocumento
    End Sub
    ''' <summary>
    ''' Fills every field except Cod_Material, Is_Devolucao and Is_Servico, which keep Nothing, 0
    ''' and 0 until set through their properties.
    ''' </summary>
    Public Sub New(pCod_Nota As Integer, pCod_Item As Integer, pCod_Lancamento_Origem As Integer, pCod_Item_Origem As Integer, pCod_Origem As Integer, pDs_Origem As String, pNr_ChaveNFe As String, pNrDocumento As String, pNR_CNPJ As String, pMod As String, pnr_Serie As String, pDs_Uf As String, pDt_Emissao As String)
        _Cod_Nota = pCod_Nota
        _Cod_Item = pCod_Item
        _Cod_Lancamento_Origem = pCod_Lancamento_Origem
        _Cod_Item_Origem = pCod_Item_Origem
        _Cod_Origem = pCod_Origem
        _NrChave_NFe = pNr_ChaveNFe
        _NrDocumento = pNrDocumento
        _NR_CNPJ = pNR_CNPJ
        _mod = pMod
        _nr_Serie = pnr_Serie
        _Ds_Uf = pDs_Uf
        _Dt_Emissao = pDt_Emissao
    End Sub
End Class
''' <summary>
''' One attachment entry with Nr_Parcela, Nr_Anexo and Anexo as strings; all start empty, so a new
''' instance returns Nothing only if a caller assigns it.
''' </summary>
Public Class Anexos
    Private _Nr_Parcela As String = ""
    Private _Nr_Anexo As String = ""
    Private _Anexo As String = ""
    Public Property Nr_Parcela As String
        Get
            Return _Nr_Parcela
        End Get
        Set(value As String)
            _Nr_Parcela = value
        End Set
    End Property
    Public Property Nr_Anexo As String
        Get
            Return _Nr_Anexo
        End Get
        Set(value As String)
            _Nr_Anexo = value
        End Set
    End Property
    Public Property Anexo As String
        Get
            Return _Anexo
        End Get
        Set(value As String)
            _Anexo = value
        End Set
    End Property
    Public Sub New()

    End Sub
    Public Sub New(nr_parcela As String, nr_anexo As String, anexo As String)
        Me.Nr_Parcela = nr_parcela
        Me.Nr_Anexo = nr_anexo
        Me.Anexo = anexo
    End Sub
    ''' <summary>
    ''' Copies the three strings from item, so reassigning a property on either object later does
    ''' not affect the other; item being Nothing raises a NullReferenceException.
    ''' </summary>
    Public Sub New(item As Anexos)
        Nr_Parcela = item.Nr_Parcela
        Nr_Anexo = item.Nr_Anexo
        Anexo = item.Anexo
    End Sub
End Class
''' <summary>
''' Describes one e-mail (identifier, sender, recipients, subject, body, attachments) and offers a
''' separate send routine.
''' </summary>
Public Class Email
    Protected _Id_Email As String = ""
    Protected _Remetente As String = ""
    Protected _Destinatario As String = ""
    Protected _CC As String = ""
    Protected _CCO As String = ""
    Protected _Assunto As String = ""
    Protected _Mensagem As String = ""
    ''' <summary>
    ''' Starts as an empty list so attachments can be appended directly; constructors that take
    ''' anexos overwrite it, and a Nothing argument leaves Anexos as Nothing.
    ''' </summary>
    Protected _Anexos As New List(Of Anexos)
    Public Property Id_Email As String
        Get
            Return _Id_Email
        End Get
        Set(value As String)
            _Id_Email = value
        End Set
    End Property
    Public Property Remetente As String
        Get
            Return _Remetente
        End Get
        Set(value As String)
            _Remetente = value
        End Set
    End Property
    Public Property Destinatario As String
        Get
            Return _Destinatario
        End Get
        Set(value As String)
            _Destinatario = value
        End Set
    End Property
    Public Property CC As String
        Get
            Return _CC
        End Get
        Set(value As String)
            _CC = value
        End Set
    End Property
    Public Property CCO As String
        Get
            Return _CCO
        End Get
        Set(value As String)
            _CCO = value
        End Set
    End Property
    Public Property Assunto As String
        Get
            Return _Assunto
        End Get
        Set(value As String)
            _Assunto = value
        End Set
    End Property
    Public Property Mensagem As String
        Get
            Return _Mensagem
        End Get
        Set(value As String)
            _Mensagem = value
        End Set
    End Property
    Public Property Anexos As List(Of Anexos)
        Get
            Return _Anexos
        End Get
        Set(value As List(Of Anexos))
            _Anexos = value
        End Set
    End Property

    Public Sub New()

    End Sub
    ''' <summary>
    ''' Remetente, CC and CCO keep their empty-string defaults; because anexos defaults to Nothing,
    ''' omitting it replaces the initial empty list with Nothing.
    ''' </summary>
    Public Sub New(id_email As String, destinatario As String, assunto As String, mensagem As String, Optional anexos As List(Of Anexos) = Nothing)
        Me.Id_Email = id_email
        Me.Destinatario = destinatario
        Me.Assunto = assunto
        Me.Mensagem = mensagem
        Me.Anexos = anexos
    End Sub
    ''' <summary>
    ''' Assigns every property, using empty strings for an omitted sender or copies and Nothing for
    ''' omitted attachments.
    ''' </summary>
    Public Sub New(id_email As String, destinatario As String, assunto As String, mensagem As String, Optional remetente As String = "", Optional cc As String = "", Optional cco As String = "", Optional anexos As List(Of Anexos) = Nothing)
        Me.Id_Email = id_email
        Me.Remetente = remetente
        Me.Destinatario = destinatario
        Me.Assunto = assunto
        Me.Mensagem = mensagem
        Me.CC = cc
        Me.CCO = cco
        Me.Anexos = anexos
    End Sub

    ''' <summary>
    ''' Copies each property of email, but Anexos receives the same List object, so adding or
    ''' removing attachments through either instance changes both.
    ''' </summary>
    Public Sub New(email As Email)
        Me.Id_Email = email.Id_Email
        Me.Remetente = email.Remetente
        Me.Destinatario = email.Destinatario
        Me.Assunto = email.Assunto
        Me.Mensagem = email.Mensagem
        Me.CC = email.CC
        Me.CCO = email.CCO
        Me.Anexos = email.Anexos
    End Sub
    ''' <summary>
    ''' Builds and sends one HTML message from its arguments only; none of this object's properties
    ''' are read. Exceptions from address parsing or from the SMTP send are not caught and reach the
    ''' caller.
    ''' </summary>
    Public Sub enviaMensagemEmail(ByVal remetente As String, ByVal destinantario As String,
                                  ByVal copiaoculta As String, ByVal comcopia As String,
                                  ByVal assunto As String, ByVal mensagem As String,
                                  ByVal servidorSMTP As String)
        ' The Using blocks dispose the message and the client once Send returns or throws.
        Using email As New Net.Mail.MailMessage()
            email.From = New Net.Mail.MailAddress(remetente)
            ' Each address argument is wrapped in a single MailAddress, so it must hold exactly
            ' one well-formed address or a FormatException is raised.
            email.To.Add(New Net.Mail.MailAddress(destinantario))

            ' Blind copy is added only for a non-empty value; VB string comparison treats Nothing
            ' as equal to String.Empty, so Nothing is skipped too.
            If copiaoculta IsNot Nothing And copiaoculta <> String.Empty Then
                email.Bcc.Add(New Net.Mail.MailAddress(copiaoculta))
            End If

            If comcopia IsNot Nothing And comcopia <> String.Empty Then
                email.CC.Add(New Net.Mail.MailAddress(comcopia))
            End If

            email.Subject = assunto
            email.Body = mensagem

            ' Mail clients render mensagem as HTML rather than plain text.
            email.IsBodyHtml = True
            email.Priority = System.Net.Mail.MailPriority.Normal

            ' Only the host name is passed, so port and other settings come from the SmtpClient
            ' defaults; Send blocks until the server accepts or an error occurs.
            Using smtp As New Net.Mail.SmtpClient(servidorSMTP)
                smtp.Send(email)
            End Using
        End Using
    End Sub
    Public Sub criarMailCobranca()

    End Sub
End Class
