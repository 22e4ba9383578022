''' <summary>
''' Appends an error entry with the current time, form name and message to Log.txt in the
''' application's folder.
''' </summary>
Module ModPublic

    Public Sub Error_Handler_File(ByVal Form_Name As String, ByVal Error_Message As String)
        ' True opens in append mode, so earlier entries are kept and the file is created when
        ' absent.
        Dim sw As New IO.StreamWriter(My.Application.Info.DirectoryPath & "\Log.txt", True)
        sw.WriteLine("Exception List For Hard Disk Utility")
        sw.WriteLine("")
        sw.WriteLine("----------------------------------")
        sw.WriteLine(Date.Now)
        sw.WriteLine("Form Name : " & Form_Name)
        sw.WriteLine("Message : " & Error_Message)
        sw.WriteLine("----------------------------------")
        sw.WriteLine("")
        ' Close flushes the buffered lines, so without it the entry may never reach disk.
        sw.Close()
    End Sub
End Module
