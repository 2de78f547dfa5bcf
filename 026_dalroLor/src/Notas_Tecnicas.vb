Imports ADODB
Imports nMivorio.Feed
Imports System.Reflection
Imports System.ComponentModel
Imports Mivorio.Empresarial.Entities.ConfiguracoesEmpresa
Imports Mivorio.Empresarial.DBO
Imports Mivorio.Empresarial.Negocios.Configuracoes
Imports Mivorio.Empresarial.Entities
Imports Mivorio.Empresarial.Design.Mappers
Imports System.Web
Imports System.Globalization

Public Class FeedNotaTecnica
    Implements INotifyPropertyChanged
    Private _Notas As Noticias
    Public Property Notas As Noticias
        Get
            Return _Notas
        End Get
        Set(value As Noticias)
            _Notas = value
        End Set
    End Property
    Public Overrides Function GetHashCode() As Integer
        ' The hash follows the list instance, so it changes whenever UltimasNotas is replaced,
        ' as Inicializar and GravarNovasNotasTecnicas do.
        Return UltimasNotas.GetHashCode
    End Function
    Private _UltimasNotas As IList(Of BlogFeed) = New List(Of BlogFeed)
    Public Property UltimasNotas As IList(Of BlogFeed)
        Get
            Return _UltimasNotas
        End Get
        Set(value As IList(Of BlogFeed))
            _UltimasNotas = value
            NotifyPropertyChanged("UltimasNotas")
        End Set
    End Property

    ''' <summary>
    ''' Field initializers run in declaration order, so both dates must stay above Url. They are
    ''' fixed when the object is built: on the 17th of a month the range runs from the 1st to
    ''' the 17th.
    ''' </summary>
    Private dataIncioMes As String = New DateTime(DateTime.Today.Year, DateTime.Today.Month, 1).ToString("yyyy-MM-dd")
    Private dataAtual As String = DateTime.Now.ToString("yyyy-MM-dd")
    Protected ReadOnly Url As String = String.Format("http://central.feed.example/?r=api%2FgetComunicate%2F&productId=5000&beginCreatedAt={0}&endCreatedAt={1}&title&type=0&description", dataIncioMes, dataAtual)

    Private _Cd_Usuario As Integer = -1
    Private _Cd_Nota_Tecnica As Integer = 0
    Private _Id_Nota_Tecnica As Integer = 0
    Private _Titulo_Nota_Tecnica As String = ""
    Private _Link_Nota_Tecnica As String = ""
    Private _Conteudo_Nota_Tecnica As String = ""
    Private _Chamada_Nota_Tecnica As String = ""
    Private _Dt_Nota_Tecnica As Date
    Private _Autor_Nota_Tecnica As String = ""
    Private _Categorias_Nota_Tecnica As String = ""
    Private _Tags_Nota_Tecnica As String = ""
    Private _notaTecnicaServico As ConfiguracaoNotaTecnicaServico

    Public Property Cd_Usuario() As Integer
        Get
            Return _Cd_Usuario
        End Get
        Set(ByVal Value As Integer)
            _Cd_Usuario = Value
        End Set
    End Property

    Public Property Cd_Nota_Tecnica() As Integer
        Get
            Return _Cd_Nota_Tecnica
        End Get
        Set(ByVal Value As Integer)
            _Cd_Nota_Tecnica = Value
        End Set
    End Property

    Public Property Id_Nota_Tecnica() As Integer
        Get
            Return _Id_Nota_Tecnica
        End Get
        Set(ByVal Value As Integer)
            _Id_Nota_Tecnica = Value
        End Set
    End Property

    Public Property Titulo_Nota_Tecnica() As String
        Get
            Return _Titulo_Nota_Tecnica
        End Get
        Set(ByVal Value As String)
            _Titulo_Nota_Tecnica = Value
        End Set
    End Property

    Public Property Link_Nota_Tecnica() As String
        Get
            Return _Link_Nota_Tecnica
        End Get
        Set(ByVal Value As String)
            _Link_Nota_Tecnica = Value
        End Set
    End Property

    Public Property Conteudo_Nota_Tecnica() As String
        Get
            Return _Conteudo_Nota_Tecnica
        End Get
        Set(ByVal Value As String)
            _Conteudo_Nota_Tecnica = Value
        End Set
    End Property

    Public Property Chamada_Nota_Tecnica() As String
        Get
            Return _Chamada_Nota_Tecnica
        End Get
        Set(ByVal Value As String)
            _Chamada_Nota_Tecnica = Value
        End Set
    End Property

    Public Property Dt_Nota_Tecnica() As Date
        Get
            Return _Dt_Nota_Tecnica
        End Get
        Set(ByVal Value As Date)
            _Dt_Nota_Tecnica = Value
        End Set
    End Property

    Public Property Autor_Nota_Tecnica() As String
        Get
            Return _Autor_Nota_Tecnica
        End Get
        Set(ByVal Value As String)
            _Autor_Nota_Tecnica = Value
        End Set
    End Property

    Public Property Categorias_Nota_Tecnica() As String
        Get
            Return _Categorias_Nota_Tecnica
        End Get
        Set(ByVal Value As String)
            _Categorias_Nota_Tecnica = Value
        End Set
    End Property

    Public Property Tags_Nota_Tecnica() As String
        Get
            Return _Tags_Nota_Tecnica
        End Get
        Set(ByVal Value As String)
            _Tags_Nota_Tecnica = Value
        End Set
    End Property

    Private Sub Inicializar()
        Me.Notas = New Noticias()
        Me.UltimasNotas = New List(Of BlogFeed)
    End Sub

    ''' <summary>
    ''' Notas is left Nothing and Cd_Usuario stays -1, so GravarNovasNotasTecnicas ends in its
    ''' Catch and returns False on an object built this way.
    ''' </summary>
    Public Sub New()
    End Sub

    Public Sub New(ByVal _Cd_Usuario As Integer)
        Inicializar()
        Cd_Usuario = _Cd_Usuario
    End Sub


    ' Sub New
    '
    ' Construtor da Classe
    Public Sub New(ByVal Id_Nota_Tecnica As Integer, ByVal Titulo_Nota_Tecnica As String, ByVal Link_Nota_Tecnica As String, ByVal Conteudo_Nota_Tecnica As String, ByVal Chamada_Nota_Tecnica As String, ByVal Dt_Nota_Tecnica As Date, ByVal Autor_Nota_Tecnica As String, ByVal Categorias_Nota_Tecnica As String, ByVal Tags_Nota_Tecnica As String)
        Inicializar()
        Me.Id_Nota_Tecnica = Id_Nota_Tecnica
        Me.Titulo_Nota_Tecnica = Titulo_Nota_Tecnica
        Me.Link_Nota_Tecnica = Link_Nota_Tecnica
        Me.Conteudo_Nota_Tecnica = Conteudo_Nota_Tecnica
        Me.Chamada_Nota_Tecnica = Chamada_Nota_Tecnica
        Me.Dt_Nota_Tecnica = Dt_Nota_Tecnica
        Me.Autor_Nota_Tecnica = Autor_Nota_Tecnica
        Me.Categorias_Nota_Tecnica = Categorias_Nota_Tecnica
        Me.Tags_Nota_Tecnica = Tags_Nota_Tecnica
    End Sub

    ' Sub New
    '
    ' Construtor da Classe
    Public Sub New(ByVal Cd_Nota_Tecnica As Integer, ByVal Id_Nota_Tecnica As Integer, ByVal Titulo_Nota_Tecnica As String, ByVal Link_Nota_Tecnica As String, ByVal Conteudo_Nota_Tecnica As String, ByVal Chamada_Nota_Tecnica As String, ByVal Dt_Nota_Tecnica As Date, ByVal Autor_Nota_Tecnica As String, ByVal Categorias_Nota_Tecnica As String, ByVal Tags_Nota_Tecnica As String)
        Inicializar()
        Me.Cd_Nota_Tecnica = Cd_Nota_Tecnica
        Me.Id_Nota_Tecnica = Id_Nota_Tecnica
        Me.Titulo_Nota_Tecnica = Titulo_Nota_Tecnica
        Me.Link_Nota_Tecnica = Link_Nota_Tecnica
        Me.Conteudo_Nota_Tecnica = Conteudo_Nota_Tecnica
        Me.Chamada_Nota_Tecnica = Chamada_Nota_Tecnica
        Me.Dt_Nota_Tecnica = Dt_Nota_Tecnica
        Me.Autor_Nota_Tecnica = Autor_Nota_Tecnica
        Me.Categorias_Nota_Tecnica = Categorias_Nota_Tecnica
        Me.Tags_Nota_Tecnica = Tags_Nota_Tecnica
    End Sub

    ' Sub New
    '
    ' Construtor da Classe
    Public Sub New(ByVal nota As FeedNotaTecnica)
        ' Cd_Nota_Tecnica and Cd_Usuario are not copied and keep their defaults, 0 and -1.
        Inicializar()
        Me.Id_Nota_Tecnica = nota.Id_Nota_Tecnica
        Me.Titulo_Nota_Tecnica = nota.Titulo_Nota_Tecnica
        Me.Link_Nota_Tecnica = nota.Link_Nota_Tecnica
        Me.Conteudo_Nota_Tecnica = nota.Conteudo_Nota_Tecnica
        Me.Chamada_Nota_Tecnica = nota.Chamada_Nota_Tecnica
        Me.Dt_Nota_Tecnica = nota.Dt_Nota_Tecnica
        Me.Autor_Nota_Tecnica = nota.Autor_Nota_Tecnica
        Me.Categorias_Nota_Tecnica = nota.Categorias_Nota_Tecnica
        Me.Tags_Nota_Tecnica = nota.Tags_Nota_Tecnica
    End Sub

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Private Sub NotifyPropertyChanged(info As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(info))
    End Sub

    ''' <summary>
    ''' Fetches the feed, stores each note whose id is not yet in TBL_NOTAS_TECNICAS and links
    ''' it as unread to Cd_Usuario. Returns True only when at least one new note was stored; an
    ''' exception anywhere returns False, even if earlier notes were already inserted.
    ''' </summary>
    Public Function GravarNovasNotasTecnicas() As Boolean
        Dim Retorno As Boolean = False
        Dim Houveram_Falhas As Boolean = False
        Dim Mens As String, Chave As String
        Dim Produtos As String = ""
        Dim Mercados As String = ""
        Dim _NotasTecnicas_Total As Integer
        Dim _NotasTecnicas_Sucesso As Integer = 0

        Try
            ' Lets the Windows Forms message loop run so the screen keeps responding during
            ' the download and the database round trips.
            Application.DoEvents()

            Call Notas.ObterNotasTecnicas()
            UltimasNotas = Notas.UltimasNoticias
            _NotasTecnicas_Total = UltimasNotas.Count()

            Application.DoEvents()

            For Each _nota In UltimasNotas
                Dim IdNota As Long
                ' A note whose Id does not read as a whole number is skipped and not counted.
                If Not Long.TryParse(Convert.ToString(_nota.Id, CultureInfo.InvariantCulture), NumberStyles.Integer, CultureInfo.InvariantCulture, IdNota) Then
                    Continue For
                End If

                ' An id already in the table yields a value and the note is skipped, so
                ' running this again within the same month adds no duplicates.
                Chave = Busca_Campo_Tabela(MethodInfo.GetCurrentMethod.Name, Me.GetType.FullName, "CD_ID_NOTA_TECNICA", "TBL_NOTAS_TECNICAS", "CD_ID_NOTA_TECNICA = " & IdNota.ToString(CultureInfo.InvariantCulture), "", "")

                Application.DoEvents()

                If String.IsNullOrEmpty(Chave) Then
                    Produtos = _nota.Products.Trim()

                    ' A successful first insert sets the flag and skips the second call. A
                    ' failed one leaves it False, so the insert is tried once more outside
                    ' this Try, and a second failure goes to the outer Catch and ends the
                    ' loop.
                    Try
                        Call GravarNotaTecnica(_nota, IdNota, Produtos, Mercados)
                        Houveram_Falhas = True
                    Catch ex As Exception
                    End Try

                    If Houveram_Falhas = False Then
                        Call GravarNotaTecnica(_nota, IdNota, Produtos, Mercados)
                    End If

                    ' Links every note this user is not yet linked to, not only the one just
                    ' stored.
                    Call VincularNotasTecnicasUsuario()
                    _NotasTecnicas_Sucesso += 1
                End If
                ' Reset per note so one note's outcome does not decide the retry for the next.
                Houveram_Falhas = False
            Next

            Retorno = (If(_NotasTecnicas_Sucesso > 0, True, False))
        Catch ex As Exception
            Mens = ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name
            Call Trata_Erros(Mens, Me.GetType.FullName, Nothing)
        End Try

        Return Retorno
    End Function

    ''' <summary>
    ''' Decoding comes first, so encoded tags such as &amp;lt;p&amp;gt; turn into &lt;p&gt; and
    ''' are removed too. "&lt;p&gt;Texto&lt;/p&gt;" becomes "Texto" followed by a line break.
    ''' Tags not listed here are kept. A Nothing input ends in the Catch and returns Nothing.
    ''' </summary>
    Private Function ObterTextoSemHtml(ByVal textoOriginal As String) As String
        Try
            Return HttpUtility.HtmlDecode(textoOriginal).Trim().Replace("<h2>", "").Replace("</h2>", "").Replace("<p>", "").Replace("<strong>", "").Replace("</strong>", "").Replace("&nbsp;", "").Replace("<br />", Environment.NewLine).Replace("</p>", Environment.NewLine)
        Catch ex As Exception
            Dim Mens As String = ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name
            Call Trata_Erros(Mens, Me.GetType.FullName, Nothing)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Doubles single quotes for use inside a quoted SQL literal: "a'b" becomes "a''b".
    ''' </summary>
    Private Function TextoSql(ByVal valor As String) As String
        If valor Is Nothing Then Return Nothing
        Return valor.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Parameters are positional, so the Append order must match the column list. Products go
    ''' to CATEGORIAS and markets to TAGS.
    ''' </summary>
    Private Sub GravarNotaTecnica(ByVal nota As BlogFeed, ByVal idNota As Long, ByVal produtos As String, ByVal mercados As String)
        Dim Cmd As New ADODB.Command
        Cmd.ActiveConnection = ConexaoBd.CnBanco
        Cmd.CommandType = CommandTypeEnum.adCmdText
        Cmd.CommandText = "INSERT INTO TBL_NOTAS_TECNICAS ( CD_ID_NOTA_TECNICA, TITULO_NOTA_TECNICA, LINK_NOTA_TECNICA, CONTEUDO_NOTA_TECNICA, CHAMADA_NOTA_TECNICA, DT_NOTA_TECNICA, AUTOR_NOTA_TECNICA, CATEGORIAS_NOTA_TECNICA, TAGS_NOTA_TECNICA)" &
                          " VALUES (?, ?, ?, ?, ?, CONVERT(DATETIME, ?, 103), ?, ?, ?)"
        Cmd.Parameters.Append(Cmd.CreateParameter("", DataTypeEnum.adBigInt, ParameterDirectionEnum.adParamInput, 0, idNota))
        Call AdicionarParametroTexto(Cmd, DataTypeEnum.adLongVarWChar, ObterTextoSemHtml(nota.Title))
        Call AdicionarParametroTexto(Cmd, DataTypeEnum.adLongVarWChar, nota.Permalink)
        Call AdicionarParametroTexto(Cmd, DataTypeEnum.adLongVarWChar, ObterTextoSemHtml(nota.Content))
        Call AdicionarParametroTexto(Cmd, DataTypeEnum.adLongVarWChar, ObterTextoSemHtml(nota.Excerpt))
        ' String.Format uses the current culture, while style 103 in CONVERT reads
        ' day/month/year, so the two must agree.
        Call AdicionarParametroTexto(Cmd, DataTypeEnum.adVarWChar, String.Format("{0}", nota.Date))
        Call AdicionarParametroTexto(Cmd, DataTypeEnum.adLongVarWChar, nota.Author)
        Call AdicionarParametroTexto(Cmd, DataTypeEnum.adLongVarWChar, produtos)
        Call AdicionarParametroTexto(Cmd, DataTypeEnum.adLongVarWChar, mercados)
        Call Cmd.Execute()
    End Sub

    ''' <summary>
    ''' Nothing is stored as empty text. The size is at least 1, because ADO does not accept a
    ''' zero size for variable-length text parameters.
    ''' </summary>
    Private Sub AdicionarParametroTexto(ByVal cmd As ADODB.Command, ByVal tipo As DataTypeEnum, ByVal valor As String)
        Dim texto As String = If(valor, "")
        cmd.Parameters.Append(cmd.CreateParameter("", tipo, ParameterDirectionEnum.adParamInput, Math.Max(texto.Length, 1), texto))
    End Sub

    ''' <summary>
    ''' Inserts an unread row (X_LEU_NOTA_TECNICA = 0) only for notes this user has no row for
    ''' yet, so calling it repeatedly is harmless.
    ''' </summary>
    Public Sub VincularNotasTecnicasUsuario()
        Try
            Application.DoEvents()

            Call ConexaoBd.CnBanco.Execute("INSERT INTO TBL_NOTAS_TECNICAS_LIDAS (CD_ID_NOTA_TECNICA, X_LEU_NOTA_TECNICA, CD_USUARIO) SELECT  CD_ID_NOTA_TECNICA, 0, " & Cd_Usuario & " FROM TBL_NOTAS_TECNICAS  WHERE CD_ID_NOTA_TECNICA NOT IN (SELECT CD_ID_NOTA_TECNICA FROM TBL_NOTAS_TECNICAS_LIDAS WHERE CD_USUARIO = " & Cd_Usuario & ")", , -1)

        Catch ex As Exception
            Dim Mens As String = ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name
            Call Trata_Erros(Mens, Me.GetType.FullName, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the per-user working table, so it reflects the state as of the last
    ''' ObterNotasTecnicasUsuario call. No row, or an error, gives False.
    ''' </summary>
    Public Function VerificarStatusNotaTecnica(ByVal Cd_Id_Nota_Tecnica As String) As Boolean
        Dim Rst As New Recordset
        Dim SQL As String = ""

        Try
            Application.DoEvents()

            With Rst
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                If .State = ADODB.ObjectStateEnum.adStateOpen Then
                    .Close()
                End If

                ' The id is compared as a quoted string, so quotes in it are doubled first.
                SQL = "SELECT X_LEU_NOTA_TECNICA FROM TMP_NOTAS_TECNICAS WHERE CD_ID_NOTA_TECNICA = '" & TextoSql(Cd_Id_Nota_Tecnica) & "' AND CD_USUARIO = " & Cd_Usuario
                Call Abrir_RecordSet(MethodInfo.GetCurrentMethod.Name, "", 0, Rst, SQL)
                SQL = String.Empty

                If .RecordCount > 0 Then
                    If .Fields("X_LEU_NOTA_TECNICA").Value = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Else
                    Return False
                End If
            End With
        Catch ex As Exception
            Dim Mens As String = ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name
            Call Trata_Erros(Mens, Me.GetType.FullName, Nothing)
        Finally
            Fechar_Recordset(Rst)
            Rst = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Links first, so notes stored since the last link are counted as unread. COUNT always
    ''' returns one row; 0 comes back on error.
    ''' </summary>
    Public Function NotasTecnicasNaoLidas() As Integer
        Dim Rst As New Recordset
        Dim SQL As String = ""

        Try
            Application.DoEvents()

            Call VincularNotasTecnicasUsuario()

            With Rst
                .ActiveConnection = ConexaoBd.CnBanco
                .CursorLocation = CursorLocationEnum.adUseClient

                If .State = ADODB.ObjectStateEnum.adStateOpen Then
                    .Close()
                End If

                SQL = "SELECT COUNT(X_LEU_NOTA_TECNICA) AS NR_NOTAS_TECNICAS_NAO_LIDAS FROM TBL_NOTAS_TECNICAS_LIDAS WHERE X_LEU_NOTA_TECNICA = 0 AND CD_USUARIO = " & Cd_Usuario
                Call Abrir_RecordSet(MethodInfo.GetCurrentMethod.Name, "", 0, Rst, SQL)

                If .RecordCount > 0 Then
                    Return .Fields("NR_NOTAS_TECNICAS_NAO_LIDAS").Value
                End If
            End With
        Catch ex As Exception
            Dim Mens As String = ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name
            Call Trata_Erros(Mens, Me.GetType.FullName, Nothing)
        Finally
            SQL = String.Empty
            Fechar_Recordset(Rst)
            Rst = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds this user's rows in TMP_NOTAS_TECNICAS. Linking comes before the copy so that
    ''' every stored note appears.
    ''' </summary>
    Public Sub ObterNotasTecnicasUsuario()
        Try
            Application.DoEvents()

            Call VincularNotasTecnicasUsuario()

            ' Exclui as notas técnicas de tmp de usuários. Apenas as notas de um usuário são relevantes.
            Call ConexaoBd.CnBanco.Execute("DELETE FROM TMP_NOTAS_TECNICAS WHERE CD_USUARIO = " & Cd_Usuario, , -1)

            ' The copy runs after the delete, so repeated calls leave one set of rows per
            ' user.
            Call ConexaoBd.CnBanco.Execute("INSERT INTO TMP_NOTAS_TECNICAS (CD_ID_NOTA_TECNICA, TITULO_NOTA_TECNICA, LINK_NOTA_TECNICA, CONTEUDO_NOTA_TECNICA, CHAMADA_NOTA_TECNICA, DT_NOTA_TECNICA, AUTOR_NOTA_TECNICA, X_LEU_NOTA_TECNICA, DT_LEITURA_NOTA_TECNICA,     CD_USUARIO       , DS_LEITURA_NOTA_TECNICA, CD_LEITURA_NOTA_TECNICA)" &
                                           "SELECT  CD_ID_NOTA_TECNICA, TITULO_NOTA_TECNICA, LINK_NOTA_TECNICA, CONTEUDO_NOTA_TECNICA, CHAMADA_NOTA_TECNICA, DT_NOTA_TECNICA, AUTOR_NOTA_TECNICA, X_LEU_NOTA_TECNICA, DT_LEITURA_NOTA_TECNICA, " & Cd_Usuario & ", DS_LEITURA_NOTA_TECNICA, CD_LEITURA_NOTA_TECNICA FROM SEL_NOTAS_TECNICAS WHERE CD_USUARIO = " & Cd_Usuario, , -1)

        Catch ex As Exception
            Dim Mens As String = ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name
            Call Trata_Erros(Mens, Me.GetType.FullName, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Records the note as read through the configuration service; a new service instance is
    ''' created on each call.
    ''' </summary>
    Public Sub AtualizarNotasTecnicas(ByVal Cd_Id As Integer, ByVal Cd_Id_Nota_Tecnica As String, ByVal Codigo_Usuario As Integer, ByVal Cd_Leitura_Nota_Tecnica As String, ByVal Dt_Leitura_Nota_Tecnica As DateTime)
        Try
            _notaTecnicaServico = New ConfiguracaoNotaTecnicaServico(RepositorioBaseEmpresarial.ObterInstancia)
            _notaTecnicaServico.Inserir(ObterNotaTecnica(Codigo_Usuario, Cd_Id_Nota_Tecnica, Dt_Leitura_Nota_Tecnica))
        Catch ex As Exception
            Dim Mens As String = ex.Message & vbNewLine & "Natureza do Evento: " & MethodInfo.GetCurrentMethod.Name
            Call Trata_Erros(Mens, Me.GetType.FullName, Nothing)
        End Try
    End Sub

    Private Function ObterNotaTecnica(ByVal codigoUsuario As Integer, ByVal codigoNotaTecnica As String, ByVal dataLeitura As DateTime) As NotaTecnicaLida
        Return New NotaTecnicaLida With
        {
            .CodigoUsuario = codigoUsuario,
            .LeuNotaTecnica = True,
            .CodigoNotaTecnica = codigoNotaTecnica,
            .DataLeitura = dataLeitura
        }
    End Function
End Class

''' <summary>
''' Adds the reading fields. Its only constructor runs the base parameterless one, so Notas is
''' Nothing and Cd_Usuario is -1 until set.
''' </summary>
Public Class LeituraNotaTecnica : Inherits FeedNotaTecnica

    Private _Cd_Leitura_Nota_Tecnica As Integer = 0
    Private _X_Leu_Nota_Tecnica As Boolean
    Private _Dt_Leitura_Nota_Tecnica As DateTime

    Public Sub New()
    End Sub

    Public Property Cd_Leitura_Nota_Tecnica() As Integer
        Get
            Return _Cd_Leitura_Nota_Tecnica
        End Get
        Set(ByVal Value As Integer)
            _Cd_Leitura_Nota_Tecnica = Value
        End Set
    End Property

    Public Property X_Leu_Nota_Tecnica() As Boolean
        Get
            Return _X_Leu_Nota_Tecnica
        End Get
        Set(ByVal Value As Boolean)
            _X_Leu_Nota_Tecnica = Value
        End Set
    End Property

    Public Property Dt_Leitura_Nota_Tecnica() As DateTime
        Get
            Return _Dt_Leitura_Nota_Tecnica
        End Get
        Set(ByVal Value As DateTime)
            _Dt_Leitura_Nota_Tecnica = Value
        End Set
    End Property

End Class
