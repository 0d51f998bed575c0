Imports System.Reflection
Imports System.Threading
Imports System.Data.Common

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the program in this process as its start does (a new mFrmMT0908 on an STA thread, with the
''' module's objects made anew as in a new process) and plays a script against it: each step waits
''' until its condition holds on the UI thread, then acts. Steps that open a modal screen go on in
''' that screen's message loop.
''' </summary>
Friend Class Session

    Private ReadOnly mSteps As New List(Of KeyValuePair(Of Func(Of Boolean), Action))
    Private mIndex As Integer
    Private mDeadline As DateTime
    Private mError As Exception

    ''' <summary>Texts of the message boxes that Answer closed, in order.</summary>
    Public ReadOnly Messages As New List(Of String)

    Public Function Step_(ByVal cond As Func(Of Boolean), ByVal act As Action) As Session
        mSteps.Add(New KeyValuePair(Of Func(Of Boolean), Action)(cond, act))
        Return Me
    End Function

    ''' <summary>Waits for a visible form of type T, then acts on it.</summary>
    Public Function [On](Of T As Form)(ByVal act As Action(Of T)) As Session
        Return Step_(Function() Open(Of T)() IsNot Nothing, Sub() act(Open(Of T)()))
    End Function

    ''' <summary>Waits for a message box, keeps its text and closes it.</summary>
    Public Function Answer() As Session
        Return Step_(Function() MessageForm() IsNot Nothing,
                     Sub()
                         Dim f As Form = MessageForm()
                         Messages.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f)))
                         f.Close()
                     End Sub)
    End Function

    ''' <summary>Waits for an InputBox, types the reply and presses OK.</summary>
    Public Function Reply(ByVal strText As String) As Session
        Return Step_(Function() Open(Of Form)() IsNot Nothing AndAlso Open(Of Form)().GetType() Is GetType(Form),
                     Sub()
                         Dim f As Form = Open(Of Form)()
                         f.Controls.OfType(Of TextBox)().First().Text = strText
                         f.Controls.OfType(Of Button)().First(Function(b) b.Text = "OK").PerformClick()
                     End Sub)
    End Function

    Public Sub Run()
        Dim t As New Thread(AddressOf Main)
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        If Not t.Join(120000) Then Throw New TimeoutException("the program did not end")
        If mError IsNot Nothing Then Throw New Exception("step " & mIndex & ": " & mError.GetBaseException().ToString(), mError)
    End Sub

    Private Sub Main()
        Fresh()
        AddHandler Application.ThreadException, AddressOf OnError
        mDeadline = Now.AddSeconds(30)
        StartTimer()
        Application.Run(New mFrmMT0908)
        mTimer.Stop()
        RemoveHandler Application.ThreadException, AddressOf OnError
    End Sub

    ''' <summary>
    ''' The module's objects are made anew, as a new process would have them. The program reads its
    ''' INI folder beside the running exe, which here is the test host's: the test's INI goes there.
    ''' </summary>
    Public Shared Sub Fresh()
        IO.Directory.CreateDirectory(Ini(""))
        For Each strFile As String In IO.Directory.GetFiles(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "INI"))
            IO.File.Copy(strFile, Ini(IO.Path.GetFileName(strFile)), True)
        Next
        For Each f As FieldInfo In GetType(mFrmMT0908).Assembly.GetType("MT0908.ModMT0908_Main").GetFields(BindingFlags.Static Or BindingFlags.Public)
            If f.FieldType.IsClass AndAlso Not f.FieldType.IsArray AndAlso f.FieldType IsNot GetType(String) Then
                f.SetValue(Nothing, Activator.CreateInstance(f.FieldType))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Mono does not tick a timer again while its handler runs, so a step that opens a modal screen
    ''' hands the next steps to a new timer.
    ''' </summary>
    Private mTimer As System.Windows.Forms.Timer

    Private Sub StartTimer()
        mTimer = New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler mTimer.Tick, AddressOf Tick
        mTimer.Start()
    End Sub

    Private Sub OnError(ByVal sender As Object, ByVal e As ThreadExceptionEventArgs)
        If mError Is Nothing Then mError = e.Exception
    End Sub

    Private Sub Tick(ByVal sender As Object, ByVal e As EventArgs)
        If mError Is Nothing AndAlso Now > mDeadline Then
            mError = New TimeoutException(If(mIndex < mSteps.Count, "the screen for the next step never came", "the program did not end") &
                                          ", open: " & String.Join(",", Application.OpenForms.Cast(Of Form).Select(Function(x) x.GetType().Name)))
        End If
        If mError IsNot Nothing Then
            For i As Integer = Application.OpenForms.Count - 1 To 0 Step -1
                If Application.OpenForms(i).Visible Then Application.OpenForms(i).Close()
            Next
            Return
        End If
        If mIndex >= mSteps.Count Then Return
        Dim s As KeyValuePair(Of Func(Of Boolean), Action) = mSteps(mIndex)
        If Not s.Key.Invoke() Then Return
        mIndex += 1
        mDeadline = Now.AddSeconds(30)
        mTimer.Stop()
        StartTimer()
        Try
            s.Value.Invoke()
        Catch ex As Exception
            mError = ex
        End Try
    End Sub

    ''' <summary>A file of the INI folder that the program reads.</summary>
    Public Shared Function Ini(ByVal name As String) As String
        Return IO.Path.Combine(Application.StartupPath, "INI", name)
    End Function

    ''' <summary>The screen in front (the latest visible form) when it is a T; none while a message box is up.</summary>
    Public Shared Function Open(Of T As Form)() As T
        For i As Integer = Application.OpenForms.Count - 1 To 0 Step -1
            Dim f As Form = Application.OpenForms(i)
            If f.Visible Then Return If(TypeOf f Is T AndAlso MessageForm() Is Nothing, DirectCast(f, T), Nothing)
        Next
        Return Nothing
    End Function

    Public Shared Function MessageForm() As Form
        For Each f As Form In Application.OpenForms
            If f.GetType().Name = "MessageBoxForm" AndAlso f.Visible Then Return f
        Next
        Return Nothing
    End Function

    ''' <summary>The common dialog (file, print) now open, found through its form.</summary>
    Public Shared Function Dialog(Of T As CommonDialog)() As T
        For Each f As Form In Application.OpenForms
            Dim o As FieldInfo = f.GetType().GetField("owner", BindingFlags.Instance Or BindingFlags.NonPublic)
            If f.Visible AndAlso o IsNot Nothing AndAlso TypeOf o.GetValue(f) Is T Then Return DirectCast(o.GetValue(f), T)
        Next
        Return Nothing
    End Function

    Public Shared Function Part(Of T)(ByVal obj As Object, ByVal name As String) As T
        Dim ty As Type = obj.GetType()
        Do
            Dim f As FieldInfo = ty.GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
            If f IsNot Nothing Then Return DirectCast(f.GetValue(obj), T)
            ty = ty.BaseType
        Loop
    End Function

    ''' <summary>A key pressed on a screen: the form sees it first (KeyPreview), as Windows gives it.</summary>
    Public Shared Sub Press(ByVal ctl As Control, ByVal key As Keys)
        Fire(ctl, "OnKeyDown", New KeyEventArgs(key))
    End Sub

    ''' <summary>Raises a control's event as the user's action would, through its On… method.</summary>
    Public Shared Sub Fire(ByVal ctl As Control, ByVal strMethod As String, ByVal e As EventArgs)
        ctl.GetType().GetMethod(strMethod, BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, New Type() {e.GetType()}, Nothing).Invoke(ctl, New Object() {e})
    End Sub

    ''' <summary>Conditions for customer 9001's October 2026 typed on the condition screen, then F12.</summary>
    Public Shared Sub Query(ByVal f As Frmプリント範囲.mFrmプリント範囲, ByVal strCustomer As String)
        f.txt年月From.Text = "2026/10"
        f.txt日付From.Text = "2026/10/01"
        f.txt日付To.Text = "2026/10/31"
        f.txt得意先From.Focus()
        f.txt得意先From.Text = strCustomer
        Press(f, Keys.F12)
    End Sub

    ''' <summary>Today's log of the program (in the working folder), "" before its first line.</summary>
    Public Shared Function Log() As String
        Dim strFile As String = IO.Path.Combine("LOG", "MT0908_" & Format(Now, "yyyyMMdd") & ".log")
        Return If(IO.File.Exists(strFile), IO.File.ReadAllText(strFile, Text.Encoding.GetEncoding("Shift_JIS")), "")
    End Function

    ''' <summary>Runs SQL on the program's database through its own connection class.</summary>
    Public Shared Sub Sql(ByVal text As String)
        Using cnn As New OracleClient.OracleConnection
            cnn.ConnectionString = "User Id=mate;Password=" & gstrオラクルPassWord & ";Data Source=MATE"
            cnn.Open()
            Using cmd As DbCommand = cnn.CreateCommand()
                cmd.CommandText = text
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

End Class
