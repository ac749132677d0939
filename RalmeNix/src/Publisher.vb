' Reports an exception to the notification service and falls back to a text file in the temp
' folder if reporting fails. Publish serializes the exception with the SOAP formatter into memory
' and converts the bytes to an ASCII string. It then sends that string with a fixed application
' name and empty revision and manufacturer fields. After reporting, Publish rethrows the exception
' it was given, so callers still see it propagate. WriteToFile runs only on the failure path. If
' it cannot write the file, it raises an ApplicationException, which skips the rethrow and
' propagates instead.
Option Strict On
Option Explicit On

Imports System.IO
Imports System.Runtime.Serialization.Formatters.Soap
Imports System.Text
Imports System.Xml.Serialization
Imports System.Web.Services
Imports RalmeNix.NotificationService

Public Class Publisher
    Public Shared Sub Publish(ByVal exception As BCException)
        Dim ApplicationName As String
        Dim objService As NotificationService.ExceptionNotificationService
        Dim objStream As MemoryStream
        Dim objFormatter As System.Runtime.Serialization.IFormatter
        Dim objData As Byte()
        Dim objString As String

        objStream = New MemoryStream
        Try
            ApplicationName = "PELNOTORGatewayConfigWizard"

            objService = New NotificationService.ExceptionNotificationService

            objFormatter = New SoapFormatter
            objFormatter.Serialize(objStream, exception)

            ' The stream length is cast to Integer so the buffer matches the whole serialized
            ' payload; a zero-length stream gives an empty array.
            ReDim objData((CType(objStream.Length, Integer) - 1))
            objStream.Seek(0, SeekOrigin.Begin)
            objStream.Read(objData, 0, CType(objStream.Length, Integer))
            ' ASCII decoding turns any byte above 127 into a question mark.
            objString = System.Text.ASCIIEncoding.ASCII.GetString(objData, 0, objData.Length)

            objService.Notify(ApplicationName, "", "", objString)
        Catch ex As System.Exception
            WriteToFile(exception)
        Finally
            objService = Nothing
            objStream = Nothing
            objFormatter = Nothing
        End Try

        Throw exception
    End Sub

    Private Shared Sub WriteToFile(ByVal exception As System.Exception)
        Dim objFile As StreamWriter
        Dim strTempFileName As String
        Dim objFileInfo As FileInfo
        Dim objString As StringBuilder

        objString = New StringBuilder

        Try
            strTempFileName = Path.GetTempFileName()
            objFileInfo = New FileInfo(strTempFileName)

            ' Each pass writes one exception's message, type and stack trace followed by a tilde
            ' separator, then moves to its inner exception; an exception with one inner exception
            ' yields two blocks, outer first.
            Do
                objString.Append("Message:")
                objString.Append(vbCrLf)
                objString.Append(exception.Message)
                objString.Append(vbCrLf)
                objString.Append(vbCrLf)
                objString.Append("Type: ")
                objString.Append(exception.GetType.FullName)
                objString.Append(vbCrLf)
                objString.Append(vbCrLf)
                objString.Append("Stack Trace:")
                objString.Append(vbCrLf)
                objString.Append(exception.StackTrace)
                objString.Append(vbCrLf)
                objString.Append(vbCrLf)
                objString.Append("~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~")
                objString.Append(vbCrLf)

                exception = exception.InnerException
            Loop Until exception Is Nothing

            objFile = objFileInfo.CreateText
            objFile.Write(objString.ToString)
            objFile.Close()
            objFileInfo = Nothing
        Catch ex As System.Exception
            Throw New ApplicationException("Failure Writing File.", ex)
        Finally
            objFile = Nothing
            objString = Nothing
        End Try
    End Sub
End Class
