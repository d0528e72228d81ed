''' <summary>
''' Start programu: hlavní formulář Form1
''' </summary>
Module Start
    Sub Main()
        Application.Run(New Form1)
    End Sub
End Module
