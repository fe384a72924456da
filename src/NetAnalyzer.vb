''' <summary>
''' Loads a .NET assembly from a path by reflection and builds one text listing: each type's full
''' name, followed by a line per member tagged with its member kind. BeginProcess shows the form
''' modally, and Load enables Timer2, whose tick runs AnalyzeLibrary on sLibName once the form is
''' up. AnalyzeLibrary loops over the types and calls PrintMembers for each; both append to the
''' shared sOutputString and drive a progress bar. DoEvents keeps the Stop button responsive, and a
''' confirmed Stop sets bHalt, which both loops poll. GetResults returns the text, and sError holds
''' any failure message.
''' </summary>
Public Interface INetAnalyzer
    Function AnalyzeLibrary(ByVal strInput As String) 
    Function CheckIfCanBeAnalyzed(ByVal strAssembly As String) As Boolean
    Sub BeginProcess()
    Sub Disp()
    ReadOnly Property GetResults() As String
End Interface

Partial Public Class NetAnalyzer
    Inherits System.Windows.Forms.Form
    Implements INetAnalyzer

#Region "Begin - DEFAULT constructors/destructors"
#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

#End Region

    ''' <summary>
    ''' ShowDialog blocks the caller until the form is hidden or closed.
    ''' </summary>
    Public Sub BeginProcess() Implements INetAnalyzer.BeginProcess
        Me.ShowDialog()
    End Sub

    Public Overloads Sub Disp() Implements INetAnalyzer.Disp
        Me.Dispose(True)
    End Sub

#End Region 'End - DEFAULT overrides

    ''' <summary>
    ''' Dot-animation state for Timer1, cycling 1 to 4; AnalyzeLibrary and PrintMembers use locals
    ''' of the same name, so they leave it alone.
    ''' </summary>
    Public iCount As Integer
    Public sCaption As String
    Public sLibName As String
    Public bHalt As Boolean
    Public sError As String
    ''' <summary>
    ''' Shared, so every instance reads and writes one buffer; each run resets it to Nothing.
    ''' </summary>
    Private Shared sOutputString As String

    ''' <summary>
    ''' Returns True only if the file loads and all its types enumerate; any exception, such as a
    ''' missing file or a non-.NET file, yields False.
    ''' </summary>
    Public Function CheckIfCanBeAnalyzed(ByVal strAssembly As String) As Boolean Implements INetAnalyzer.CheckIfCanBeAnalyzed
        Try
            Dim theAssembly As System.Reflection.Assembly = _
                System.Reflection.Assembly.LoadFrom(strAssembly)
            theAssembly.GetTypes()
            Return True
        Catch theEx As Exception
            Return False
        End Try
    End Function

    Public Function AnalyzeLibrary(ByVal strInput As String) Implements INetAnalyzer.AnalyzeLibrary
        'Dim
        Dim theAssembly As System.Reflection.Assembly

        Dim iCount As Integer
        Dim myType As System.Type
        Dim MyTypes() As System.Type

        Try
            'start progress bar
            Me.Show()
            ' Show raises Load the first time, which enables Timer2; its tick would start a second run.
            Timer2.Enabled = False
            bHalt = False
            sOutputString = Nothing
            'Let's load the assembly from which to list the types
            theAssembly = System.Reflection.Assembly.LoadFrom(strInput)
            MyTypes = theAssembly.GetTypes()

            ' The bar's maximum equals the type count, so with 12 types the values run 1 to 12 and
            ' the last type fills it; with no types the maximum is 0 and the loop never runs.
            ProgressBar1.Maximum = MyTypes.GetUpperBound(0) + 1
            iCount = 1

            For Each myType In MyTypes
                ProgressBar1.Value = iCount
                iCount = iCount + 1
                If bHalt = True Then
                    ' Returning here skips Me.Hide; the Stop handler has already hidden the form.
                    Exit Function
                End If
                sOutputString = sOutputString & myType.FullName & vbCrLf
                PrintMembers(myType.GetMembers())
                ' This is the only point where queued events run, so a Stop click lands here and
                ' the next iteration's bHalt check exits before anything is appended, leaving
                ' "ERR_HALT" as the output.
                Application.DoEvents()
            Next
        Catch theEx As Exception
            ' Output keeps whatever was appended before the failure.
            sError = theEx.Message
        End Try

        Me.Hide()

    End Function

    Private Sub PrintMembers(ByVal ms() As System.Reflection.MemberInfo)
        ' The member bar is rescaled for each type and restarts at 1.
        ProgressBar2.Maximum = ms.GetUpperBound(0) + 1
        Dim iCount As Integer = 1

        Dim m As System.Reflection.MemberInfo

        For Each m In ms
            ProgressBar2.Value = iCount
            iCount = iCount + 1
            If bHalt = True Then
                Exit For
            End If
            sOutputString = sOutputString & "[" & m.MemberType.ToString & "] "
            ' A method yields a line like "[Method]      Void Foo()": the kind in brackets, then
            ' six spaces, then the member's text.
            sOutputString = sOutputString & String.Format("{0}{1}", "     ", m) & vbCrLf
        Next
    End Sub

    Public ReadOnly Property GetResults() As String Implements INetAnalyzer.GetResults
        Get
            Return sOutputString
        End Get
    End Property

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Shows the caption with one, two, then three dots, then none, and repeats.
        Select Case iCount
            Case 1
                Label1.Text = sCaption & "."
                iCount = 2
            Case 2
                Label1.Text = sCaption & ".."
                iCount = 3
            Case 3
                Label1.Text = sCaption & "..."
                iCount = 4
            Case 4
                Label1.Text = sCaption & ""
                iCount = 1
        End Select
    End Sub

    Private Function GetAppPath() As String
        Dim strAppPath As String
        Dim i As Integer
        Dim strTempArray() As String

        ' Returns the executing assembly's folder with a trailing backslash: "C:\App\x.exe" splits
        ' into "C:", "App", "x.exe", and every part except the last is rejoined as "C:\App\".
        strAppPath = Replace(System.Reflection.Assembly.GetExecutingAssembly.Location, "/", "\")
        strTempArray = Split(strAppPath, "\")
        strAppPath = vbNullString
        For i = 0 To strTempArray.GetUpperBound(0) - 1
            strAppPath = strAppPath & strTempArray(i) & "\"
        Next

        Return strAppPath
    End Function

    Private Sub NetAnalyzer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        iCount = 1
        sCaption = "Analyzing library"
        Me.Text = "Analyzing ..."
        cmdCancel.Text = "Stop"
        Timer2.Enabled = True
    End Sub

    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        ' Disabled first so that a single tick starts only one analysis.
        Timer2.Enabled = False
        AnalyzeLibrary(sLibName)
    End Sub

    Private Sub buttonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        bHalt = True
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' On Yes, the marker values let callers tell a stop apart from a completed run.
        If MsgBox("Are you sure to cancel loading process?", MsgBoxStyle.YesNo, "ActiveXplorer 4.x") = MsgBoxResult.Yes Then
            bHalt = True
            sError = "ERR_STOPPED"
            sOutputString = "ERR_HALT"
            Me.Hide()
        End If
    End Sub
End Class
'*--------------------------------------------------------------------------------------------------------------
'* NetAnalyzer : End
'*--------------------------------------------------------------------------------------------------------------
