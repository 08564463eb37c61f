' Reports whether the internet is reachable by trying to open a stream to a public web address.
Imports System.Net

Public Class connstatus


    Public Shared Function CheckForInternetConnection() As Boolean
        Try
            Using client = New WebClient()
                Using stream = client.OpenRead("http://www.google.com")
                    ' Returning inside the Using blocks still disposes the stream and client.
                    Return True
                End Using
            End Using
        Catch
            ' Any exception, such as a DNS or network failure, counts as no connection.
            Return False
        End Try
    End Function

End Class
