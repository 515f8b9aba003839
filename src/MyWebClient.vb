Imports System.Net

''' <summary>
''' WebClient whose requests give up after 20 seconds (WebClient's own limit is 100 seconds), so
''' the download, upload and internet checks in Common_PS_RF return within that time.
''' </summary>
Public Class MyWebClient
    Inherits WebClient

    Private Const TIMEOUTMS As Integer = 20000

    Protected Overrides Function GetWebRequest(address As Uri) As WebRequest
        Dim Request As WebRequest = MyBase.GetWebRequest(address)
        If Request IsNot Nothing Then Request.Timeout = TIMEOUTMS
        Dim HttpRequest As HttpWebRequest = TryCast(Request, HttpWebRequest)
        If HttpRequest IsNot Nothing Then HttpRequest.ReadWriteTimeout = TIMEOUTMS
        Return Request
    End Function

End Class
