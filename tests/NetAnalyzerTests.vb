' Each test drives a real NetAnalyzer dialog, as a host program does.
Public Class NetAnalyzerTests
    ''' <summary>
    ''' The test assembly's own file serves as an assembly that is known to load and that holds this
    ''' class's members.
    ''' </summary>
    Private ReadOnly sSelf As String = GetType(NetAnalyzerTests).Assembly.Location

    <Fact>
    Public Sub CheckIfCanBeAnalyzed()
        ' A temporary text file, plus a name with ".missing" appended that is never created, give
        ' a non-assembly case and a missing-file case; both must be refused.
        Dim sText As String = System.IO.Path.GetTempFileName()
        System.IO.File.WriteAllText(sText, "no assembly")
        Dim analyzer As New NetAnalyzer.NetAnalyzer()
        Assert.True(analyzer.CheckIfCanBeAnalyzed(sSelf))
        Assert.False(analyzer.CheckIfCanBeAnalyzed(sText))
        Assert.False(analyzer.CheckIfCanBeAnalyzed(sText & ".missing"))
        analyzer.Disp()
    End Sub

    <Fact>
    Public Sub BeginProcessListsTypesWithMembers()
        Dim analyzer As New NetAnalyzer.NetAnalyzer()
        analyzer.sLibName = sSelf
        analyzer.BeginProcess()
        Dim sResults As String = analyzer.GetResults
        ' A type's full name is followed by a line break and then a bracketed member tag on the
        ' next line.
        Assert.Contains(GetType(NetAnalyzerTests).FullName & vbCrLf & "[", sResults)
        ' Method lines carry the "[Method]" tag, padded with spaces, then the return type and
        ' signature.
        Assert.Contains(vbCrLf & "[Method]      Void CheckIfCanBeAnalyzed()" & vbCrLf, sResults)
        Assert.Null(analyzer.sError)
        analyzer.Disp()
        ' Disp must leave the form disposed, not merely hidden.
        Assert.True(analyzer.IsDisposed)
    End Sub

    <Fact>
    Public Sub BeginProcessOnMissingFileSetsError()
        Dim sMissing As String = sSelf & ".missing"
        Dim sExpected As String = Nothing
        Try
            ' Loading the same missing path directly yields the exception message that
            ' BeginProcess is expected to store in sError unchanged.
            System.Reflection.Assembly.LoadFrom(sMissing)
        Catch theEx As Exception
            sExpected = theEx.Message
        End Try
        Dim analyzer As New NetAnalyzer.NetAnalyzer()
        analyzer.sLibName = sMissing
        analyzer.BeginProcess()
        Assert.Equal(sExpected, analyzer.sError)
        analyzer.Disp()
    End Sub

    <Fact>
    Public Sub AnalyzeLibraryCalledDirectlyRunsOnce()
        Dim sXunit As String = GetType(FactAttribute).Assembly.Location
        Dim direct As New NetAnalyzer.NetAnalyzer()
        ' AnalyzeLibrary is called without the dialog; its output must equal the dialog's output
        ' for the same assembly, so neither path may add or repeat results.
        direct.AnalyzeLibrary(sXunit)
        Dim sDirect As String = direct.GetResults
        Assert.Null(direct.sError)
        direct.Disp()
        Dim dialog As New NetAnalyzer.NetAnalyzer()
        dialog.sLibName = sXunit
        dialog.BeginProcess()
        Assert.Equal(dialog.GetResults, sDirect)
        dialog.Disp()
    End Sub

    ' Clicks Stop during an analysis of System.Drawing and answers the confirm box.
    Private Function StopAndAnswer(ByVal sAnswer As String) As NetAnalyzer.NetAnalyzer
        Dim analyzer As New NetAnalyzer.NetAnalyzer()
        ' System.Drawing is large enough that the analysis is still running when the one-second
        ' timer fires.
        analyzer.sLibName = GetType(System.Drawing.Point).Assembly.Location
        ' These are Forms timers, so their Tick handlers run only while BeginProcess keeps pumping
        ' messages on this thread.
        Dim clickStop As New Timer() With {.Interval = 1000}
        Dim answer As New Timer() With {.Interval = 300}
        Dim bAnswered As Boolean
        AddHandler clickStop.Tick, Sub()
                                       clickStop.Stop()
                                       Assert.Matches("^Analyzing library\.*$", analyzer.Controls.OfType(Of Label)().Single().Text)
                                       ' The answer timer starts before the click, since the click
                                       ' may not return until the confirm box it opens is
                                       ' answered.
                                       answer.Start()
                                       analyzer.Controls.OfType(Of Button)().Single(Function(b) b.Text = "Stop").PerformClick()
                                   End Sub
        AddHandler answer.Tick, Sub()
                                    For Each box As Form In Application.OpenForms
                                        ' Any open form other than the analyser is taken to be the
                                        ' confirm box.
                                        If box IsNot analyzer Then
                                            answer.Stop()
                                            bAnswered = True
                                            box.Controls.OfType(Of Button)().Single(Function(b) b.Text = sAnswer).PerformClick()
                                            Exit For
                                        End If
                                    Next
                                End Sub
        clickStop.Start()
        analyzer.BeginProcess()
        ' This proves the box appeared and was answered before BeginProcess returned.
        Assert.True(bAnswered)
        Return analyzer
    End Function

    <Fact>
    Public Sub StopAnsweredYesHalts()
        Dim analyzer As NetAnalyzer.NetAnalyzer = StopAndAnswer("Yes")
        Assert.Equal("ERR_HALT", analyzer.GetResults)
        Assert.Equal("ERR_STOPPED", analyzer.sError)
        Assert.False(analyzer.Visible)
        analyzer.Disp()
    End Sub

    <Fact>
    Public Sub StopAnsweredNoGoesOn()
        Dim analyzer As NetAnalyzer.NetAnalyzer = StopAndAnswer("No")
        Dim myTypes() As Type = GetType(System.Drawing.Point).Assembly.GetTypes()
        Assert.DoesNotContain("ERR_HALT", analyzer.GetResults)
        ' Answering No lets the run reach the last type in System.Drawing's GetTypes order.
        Assert.Contains(vbCrLf & myTypes.Last().FullName & vbCrLf, analyzer.GetResults)
        analyzer.Disp()
    End Sub
End Class
