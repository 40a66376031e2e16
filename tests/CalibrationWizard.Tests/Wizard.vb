Imports System.Reflection
Imports System.Threading

''' <summary>
''' Runs the program as its start does (My.Application.Run with a command line) on a thread of its
''' own, and uses its window as a person would: clicks, answers each message box it shows, and reads
''' what it shows. Each run gets its own My.Application, as each start of the program does.
''' </summary>
Friend NotInheritable Class Wizard
    Implements IDisposable

    Public ReadOnly Form As CalibrationWizardForm
    ''' <summary>The text of each message box the program showed, in order.</summary>
    Public ReadOnly Messages As New List(Of String)
    ''' <summary>The button the next message boxes are answered with.</summary>
    Public Answer As DialogResult = DialogResult.OK
    Private ReadOnly Program As Thread

    Public Sub New(ByVal ParamArray CommandLine() As String)
        Program = New Thread(Sub() CalibrationWizard.My.MyApplication.Main(CommandLine))
        Program.SetApartmentState(ApartmentState.STA)
        Program.Start()
        Form = WaitFor(Function() Application.OpenForms.OfType(Of CalibrationWizardForm)().FirstOrDefault(Function(Shown) Shown.FormLoaded And Not Shown.IsDisposed))
    End Sub

    Public Shared Function WaitFor(Of T)(ByVal Found As Func(Of T), Optional ByVal Seconds As Integer = 30) As T
        Dim Until As Date = Date.Now.AddSeconds(Seconds)
        Do
            Dim Result As T = Found()
            If Result IsNot Nothing AndAlso Not Result.Equals(False) Then Return Result
            If Date.Now > Until Then Throw New TimeoutException("Not seen in " & Seconds & " s")
            Thread.Sleep(50)
        Loop
    End Function

    Public Function Read(Of T)(ByVal Getter As Func(Of T)) As T
        Return CType(Form.Invoke(Getter), T)
    End Function

    ''' <summary>
    ''' Does Action on the program's thread and waits until the program is done with it, answering
    ''' each message box on the way.
    ''' </summary>
    Public Sub [Do](ByVal Action As Action)
        Dim Done As IAsyncResult = Form.BeginInvoke(Action)
        Dim Until As Date = Date.Now.AddSeconds(90)
        Do Until Done.AsyncWaitHandle.WaitOne(100)
            If Date.Now > Until Then Throw New TimeoutException("The program did not finish")
            AnswerMessageBoxes()
        Loop
        Form.EndInvoke(Done)
    End Sub

    Private Sub AnswerMessageBoxes()
        Dim Shown() As Form
        Try
            Shown = Application.OpenForms.Cast(Of Form)().ToArray()
        Catch Changed As InvalidOperationException
            Return
        End Try
        For Each Box As Form In Shown.Where(Function(Open) Open.Modal)
            Dim Text As FieldInfo = Box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            Messages.Add(If(Text Is Nothing, Box.Text, CStr(Text.GetValue(Box))))
            Box.Invoke(Sub() Box.DialogResult = Answer)
        Next
    End Sub

    Public Sub Click(ByVal Button As Button)
        [Do](AddressOf Button.PerformClick)
    End Sub

    ''' <summary>Clicks Next Count times.</summary>
    Public Sub [Next](Optional ByVal Count As Integer = 1)
        For Step_ As Integer = 1 To Count
            Click(Form.btnNext)
        Next
    End Sub

    Public ReadOnly Property Description As String
        Get
            Return Read(Function() Form.lblDescription.Text)
        End Get
    End Property

    Public ReadOnly Property Title As String
        Get
            Return Read(Function() Form.lblTitle.Text)
        End Get
    End Property

    ''' <summary>True once the program's window is closed and its run has returned.</summary>
    Public Function Ended() As Boolean
        Return Program.Join(TimeSpan.FromSeconds(10))
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            If Program.IsAlive Then Form.BeginInvoke(New Action(AddressOf Form.Close))
        Catch Closed As Exception When Closed.GetType() Is GetType(ObjectDisposedException) Or Closed.GetType() Is GetType(InvalidOperationException)
        End Try
        Program.Join(TimeSpan.FromSeconds(10))
    End Sub

End Class
