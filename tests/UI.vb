Imports System.Collections.Concurrent
Imports System.Threading

<Assembly: TestCollectionOrderer("WallTests.ByName", "WallTests")>

''' <summary>
''' Runs each test body on one long-lived STA thread: My.Forms default instances belong to the
''' thread that made them, so every test must see the same Form1.
''' </summary>
Public Module UI
    Private ReadOnly work As New BlockingCollection(Of Action)
    Private ReadOnly thread As Thread = StartThread()

    Private Function StartThread() As Thread
        Dim t As New Thread(Sub()
                                For Each a In work.GetConsumingEnumerable()
                                    a()
                                Next
                            End Sub)
        t.SetApartmentState(ApartmentState.STA)
        t.IsBackground = True
        t.Start()
        Return t
    End Function

    ''' <summary>Title and text of each message or input box the program showed, oldest first.</summary>
    Public ReadOnly Dialogs As New List(Of String)
    ''' <summary>Answers for the next boxes: a DialogResult for a message box, a String for an
    ''' input box or a file dialog (its path; Nothing cancels it). With none queued a message box gets its first button and an input box OK.</summary>
    Public ReadOnly Answers As New Queue(Of Object)
    Private answerer As System.Windows.Forms.Timer
    ' The button each answered box was given and when: a click that a box on top swallowed is
    ' made again.
    Private ReadOnly clicked As New Dictionary(Of Form, Tuple(Of Button, DateTime))

    ''' <summary>Answers the modal message and input boxes on the UI thread, as a user would.</summary>
    Private Sub AnswerBoxes()
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If Not f.Modal Then Continue For
            If f.Tag Is "answered" Then
                Dim c As Tuple(Of Button, DateTime) = Nothing
                If clicked.TryGetValue(f, c) AndAlso (DateTime.Now - c.Item2).TotalSeconds > 1 Then Click(c.Item1)
                Continue For
            End If
            If f.GetType().Name = "DialogForm" Then
                ' A file dialog: the answer is the file's path; none cancels it. Its form is
                ' shown again by the next call, so the mark goes when it hides.
                f.Tag = "answered"
                AddHandler f.VisibleChanged, Sub(s, e) If Not CType(s, Form).Visible Then CType(s, Form).Tag = Nothing
                Dialogs.Add("file: " & f.Text)
                Dim path = If(Answers.Count > 0, CStr(Answers.Dequeue()), Nothing)
                If String.IsNullOrEmpty(path) Then Click(CType(f.CancelButton, Button)) : Continue For
                ' Mono's dialog starts in the Desktop folder and refuses to go on where it is missing.
                IO.Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory))
                f.Controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = path
                Click(CType(f.AcceptButton, Button))
                Continue For
            End If
            Dim box = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            Dim input = f.Controls.OfType(Of TextBox)().FirstOrDefault()
            If box Is Nothing AndAlso (input Is Nothing OrElse f.GetType() IsNot GetType(Form)) Then Continue For
            f.Tag = "answered"
            Dim answer = If(Answers.Count > 0, Answers.Dequeue(), Nothing)
            If box IsNot Nothing Then
                Dialogs.Add(f.Text & ": " & CStr(box.GetValue(f)))
                Dim buttons = CType(f.GetType().GetField("buttons", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f), Button())
                Dim wanted = If(answer IsNot Nothing, CType(answer, DialogResult), buttons.First(Function(b) b IsNot Nothing).DialogResult)
                Click(If(buttons.FirstOrDefault(Function(b) b IsNot Nothing AndAlso b.DialogResult = wanted), buttons.First(Function(b) b IsNot Nothing)))
            Else
                Dialogs.Add(f.Text & ": " & String.Join(" ", f.Controls.OfType(Of Label)().Select(Function(l) l.Text)))
                If answer IsNot Nothing Then input.Text = CStr(answer)
                Click(CType(f.AcceptButton, Button))
            End If
        Next
    End Sub

    ''' <summary>Clicks after this tick, so a box the click opens is answered too.</summary>
    Private Sub Click(ByVal b As Button)
        clicked(b.FindForm()) = Tuple.Create(b, DateTime.Now)
        b.BeginInvoke(New Action(AddressOf b.PerformClick))
    End Sub

    Public Sub Run(ByVal body As Action)
        Dim failure As Exception = Nothing
        Using done As New ManualResetEventSlim
            work.Add(Sub()
                         Try
                             If answerer Is Nothing Then
                                 answerer = New System.Windows.Forms.Timer With {.Interval = 50}
                                 AddHandler answerer.Tick, Sub() AnswerBoxes()
                                 answerer.Start()
                             End If
                             body()
                         Catch ex As Exception
                             failure = ex
                         End Try
                         done.Set()
                     End Sub)
            done.Wait()
        End Using
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    ''' <summary>Processes window messages and timers until the condition holds or time runs out.</summary>
    Public Function PumpUntil(ByVal condition As Func(Of Boolean), ByVal seconds As Double) As Boolean
        Dim until = DateTime.Now.AddSeconds(seconds)
        Do
            Application.DoEvents()
            If condition() Then Return True
            Thread.Sleep(20)
        Loop While DateTime.Now < until
        Return condition()
    End Function
End Module

''' <summary>The test classes share the program's one set of forms, so they run in one order, by
''' name, rather than in xunit's order, which changes from run to run.</summary>
Public Class ByName
    Implements ITestCollectionOrderer

    Public Function OrderTestCollections(ByVal collections As IEnumerable(Of Xunit.Abstractions.ITestCollection)) As IEnumerable(Of Xunit.Abstractions.ITestCollection) Implements ITestCollectionOrderer.OrderTestCollections
        Return collections.OrderBy(Function(c) c.DisplayName, StringComparer.Ordinal)
    End Function
End Class
