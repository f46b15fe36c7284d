' Stand-in for BlackBox_Core_pHMapping.exe, the outside pH mapping program that Tools > pH Mapping >
' Old pH system starts from the program folder and waits for. It can't be had, so this plain
' stand-in reads the customer list the program exports for it (CustomerList.xml in the program's
' data folder), says how many customers it holds, and exits.
Imports System.IO
Imports System.Xml.Linq

Module Program

    Function Main() As Integer
        Dim listFile As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "BlackBoxCore", "CustomerList.xml")
        If Not File.Exists(listFile) Then
            Console.WriteLine("No customer list at " & listFile)
            Return 1
        End If

        Dim customers = XDocument.Load(listFile).Root.Elements("Customer").ToList()
        Console.WriteLine(customers.Count & " customers read from " & listFile)
        Return 0
    End Function

End Module
