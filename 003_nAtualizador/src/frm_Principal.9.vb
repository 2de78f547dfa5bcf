' Opens the log database connection for the connection chosen in cmb_Conexao. It reads the
' address, database, user and stored password from the connections XML file and builds a
' connection string from them. It then opens CnBanco_Log through ADODB. Any exception goes to
' Trata_Erros together with this method's name.
Imports ICSharpCode.SharpZipLib.Zip
Imports System.Xml

Partial Public Class frm_Principal
    Inherits System.Windows.Forms.Form

#Region " Variáveis "

    'Objetos do banco

#End Region

#Region " Conecta Log "
    Private Sub Conectar_Log(ByVal Ds_Database As String)

        Dim Cripto As Cryptografia
        Dim Node As System.Xml.XmlNode

        Try
            ' A blank or whitespace-only name falls back to a default database.
            If Trim(Ds_Database) = "" Then Ds_Database = P04040224

            Cripto = New Cryptografia

            'Carrega o arquivo XML de conexões
            Dim xmlDoc As New System.Xml.XmlDocument
            xmlDoc.Load(Dir_nMivorio & P04040200)

            'Define o Node baseado no No informado
            Node = xmlDoc.SelectSingleNode(P04040233 & cmb_Conexao.Text)
            ' If no node matches, the values from an earlier call stay in use.
            If Not Node Is Nothing Then
                For i As Integer = 0 To Node.ChildNodes.Count - 1
                    ' The children are read by position: address, database, user, then the
                    ' password through clsCrypto.
                    Endereco_Conexao = Node.ChildNodes.Item(0).InnerText.ToString
                    CnDatabase = Node.ChildNodes.Item(1).InnerText.ToString
                    User_DB = Node.ChildNodes.Item(2).InnerText.ToString
                    Senha_DB = Cripto.clsCrypto(Node.ChildNodes.Item(3).InnerText.ToString, False)
                Next
            End If

            st_Status.Text = P04040291
            ' DoEvents lets the form repaint the status text before the blocking open.
            Application.DoEvents()

            CnServidor = P04040219 & Senha_DB & P04040226 & User_DB & P04040229 & Ds_Database & P04040252 & Endereco_Conexao

            ' State 1 is adStateOpen, so an open connection is closed before it is replaced.
            If CnBanco_Log.State = 1 Then CnBanco_Log.Close()

            'Conecta ao Banco.
            CnBanco_Log = New ADODB.Connection
            With CnBanco_Log
                .ConnectionTimeout = 120
                ' A CommandTimeout of 0 lets commands wait without limit.
                .CommandTimeout = 0
                .CursorLocation = ADODB.CursorLocationEnum.adUseServer
                .ConnectionString = CnServidor
                .Open()
            End With

            ' The string held the password, so it is cleared once the connection is open.
            CnServidor = ""

        Catch ex As Exception
            Trata_Erros(ex.Message & P04040254 & System.Reflection.MethodBase.GetCurrentMethod().Name)
        End Try
    End Sub
#End Region

End Class
