' Small network helpers: open an address in the system's browser, test whether a TCP port accepts
' connections, and download text or a file with WebClient. Naviguer reports failures in a message
' box and Ping turns them into False. The two downloads let exceptions reach the caller.
Imports Microsoft.VisualBasic
Imports SD = System.Diagnostics
Imports SN = System.Net
Imports SNS = System.Net.Sockets
Imports SW = System.Windows.Forms

Namespace Internet
Friend Module ModInternet

    Public Sub Naviguer(URL As String)

        Try
            ' Mono (Debian 6.8) ne passe pas une adresse à xdg-open : on l'appelle nous-mêmes.
            If Environment.OSVersion.Platform = PlatformID.Unix Then SD.Process.Start("xdg-open", URL) Else SD.Process.Start(URL)
        Catch ex As Exception

            ' The failure is shown to the user and not rethrown.
            MsgBox("Impossible d'ouvrir la page web '" & URL & "' : " & ex.Message)
        End Try


    End Sub

    ''' <summary>
    ''' Reachability is tested by a TCP connect, not ICMP. Any exception, such as name lookup
    ''' failure, a refused connection or a timeout, gives False.
    ''' </summary>
    Public Function Ping(Host As String, Port As Integer) As Boolean
        Dim Resultat As Boolean = False

        Dim Prise As New SNS.TcpClient

        Try
            Prise.Connect(Host, Port)
            Prise.Close()

            Resultat = True

        Catch ex As Exception
            Resultat = False
        End Try

        Prise = Nothing

        Return Resultat
    End Function

    Public Function Telecharger_Chaine(ByVal URL As String) As String

        Dim content As String = ""
        Dim MyWebClient As New SN.WebClient

        ' Network or HTTP errors propagate to the caller, and nothing is returned.
        content = MyWebClient.DownloadString(URL)

        MyWebClient = Nothing

        Return content
    End Function

    Public Sub Telecharger_Fichier(ByVal URL As String, ByVal Destination As String)
        Dim MyWebClient As New SN.WebClient

        ' Writes to Destination; errors propagate as in Telecharger_Chaine.
        MyWebClient.DownloadFile(URL, Destination)

        MyWebClient = Nothing

    End Sub

End Module
End Namespace
