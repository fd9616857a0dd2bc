''' <summary>
''' Prints one result each from several shared Utilitys helpers called with fixed inputs, then every
''' key and value of a table parsed from XML.
''' </summary>
Module Program

    Sub Main()
        Console.WriteLine("FormatEmail(""mary@example.com""): " & Utilitys.FormatEmail("mary@example.com"))
        Console.WriteLine("FormatEmail(""mary@""): " & Utilitys.FormatEmail("mary@"))
        Console.WriteLine("ShowDropDownListDate: " & Utilitys.ShowDropDownListDate("Birth", 1, 0, 2, 0, 0, 0, True, False, True, False))
        Console.WriteLine("CalculateTime: " & Utilitys.CalculateTime(#1/1/2024 10:00:00 AM#, #1/1/2024 11:02:03 AM#, Utilitys.ShowTime.FormatTime))
        Dim table As Hashtable = Utilitys.getHTableFromXML("<request><user>mary</user><id>42</id></request>")
        ' Hashtable order is unspecified, so the two keys may print in either order.
        For Each key As String In table.Keys
            Console.WriteLine("getHTableFromXML: " & key & " = " & table(key))
        Next
    End Sub

End Module
