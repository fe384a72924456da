' Plays the host program's part: asks the dialog to analyse the assembly named as the argument.
Module Program
    Function Main(ByVal args() As String) As Integer
        Dim analyzer As New NetAnalyzer.NetAnalyzer()
        If Not analyzer.CheckIfCanBeAnalyzed(args(0)) Then
            Console.WriteLine(args(0) & " cannot be analysed.")
            Return 1
        End If
        analyzer.sLibName = args(0)
        analyzer.BeginProcess()
        Console.Write(analyzer.GetResults)
        If analyzer.sError IsNot Nothing Then Console.WriteLine("Error: " & analyzer.sError)
        analyzer.Disp()
        Return 0
    End Function
End Module
