Imports System.IO
Public Class GenFunction
    ' Appends the time, the message and the exception to sLogFolder\sLogFile (App_Data\ErrorLog.txt when empty).
    Public Sub AddToLogFile(ByVal sMessage As String, ByVal ex As Exception, ByVal sLogFolder As String, ByVal sLogFile As String)
        If sLogFolder = "" Then sLogFolder = Path.Combine(System.Web.HttpRuntime.AppDomainAppPath, "App_Data")
        If sLogFile = "" Then sLogFile = "ErrorLog.txt"
        File.AppendAllText(Path.Combine(sLogFolder, sLogFile), DateTime.Now.ToString() & " " & sMessage & Environment.NewLine & ex.ToString() & Environment.NewLine)
    End Sub
End Class
