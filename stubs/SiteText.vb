' Part of the stand-ins for the maker's update and news DLLs: reads a text file from the program's
' site, waiting a few seconds at most.
Imports System.IO
Imports System.Net

Friend Module SiteText

    Friend Function ReadSiteText(ByVal Address As String) As String
        Try
            Dim Request As HttpWebRequest = CType(WebRequest.Create(Address), HttpWebRequest)
            Request.Timeout = 3000
            Request.ReadWriteTimeout = 3000
            Using Response As WebResponse = Request.GetResponse()
                Using Reader As New StreamReader(Response.GetResponseStream(), Text.Encoding.UTF8)
                    Return Reader.ReadToEnd()
                End Using
            End Using
        Catch
            Return Nothing
        End Try
    End Function

End Module
