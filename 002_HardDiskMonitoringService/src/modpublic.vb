' Appends diagnostic text to two files in the application directory. Error_Handler_File writes a
' framed block to Log.txt with a fixed title, the time, the caller's name and the message.
' ApplicationFlow adds one timestamped, trimmed line to AppFlow.txt.
Imports System.IO

Module modpublic
    Public Sub Error_Handler_File(ByVal Form_Name As String, ByVal Error_Message As String)

        ' True opens in append mode and creates the file if it is absent. Each call opens and
        ' closes the file itself.
        Dim Err_Writer As New StreamWriter(My.Application.Info.DirectoryPath & "\Log.txt", True)
        Err_Writer.WriteLine("Exception List For Hard Disk Utility")
        Err_Writer.WriteLine("")
        Err_Writer.WriteLine("----------------------------------")
        Err_Writer.WriteLine(Date.Now)
        Err_Writer.WriteLine("Form Name : " + Form_Name)
        Err_Writer.WriteLine("Message : " + Error_Message)

        Err_Writer.WriteLine("----------------------------------")

        Err_Writer.WriteLine("")

        Err_Writer.Close()
    End Sub

    Public Sub ApplicationFlow(ByVal sMessage As String)

        Dim Err_Writer As New StreamWriter(My.Application.Info.DirectoryPath & "\AppFlow.txt", True)
        Err_Writer.WriteLine(Now().ToString.Trim & " : " & sMessage.Trim)
        Err_Writer.Close()

    End Sub


End Module
