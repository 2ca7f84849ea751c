Imports System.Runtime.ExceptionServices
Imports System.Threading
Imports System.Windows.Forms
Imports MibeVel
Imports Xunit

' The program has one UI thread and shared module state, so the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the program's start-up sets before a job runs, done through its own classes, and the one
''' thread that owns every form, as the program's own UI thread does.
''' </summary>
Public Module TestStart
    Private uiThread As Thread
    Private loadError As ExceptionDispatchInfo
    Private stuck As ManualResetEventSlim
    Private ReadOnly work As New System.Collections.Concurrent.BlockingCollection(Of Action)

    ''' <summary>
    ''' Runs the action on the UI thread and waits for it; an exception is thrown again here.
    ''' </summary>
    Public Sub OnUI(action As Action)
        If uiThread Is Nothing Then
            ' The program's files lie beside MibeVel.exe, whose folder name ends with a separator.
            If Not AppDomain.CurrentDomain.BaseDirectory.EndsWith("/") Then
                Dim setup = CType(GetType(AppDomain).GetMethod("getSetup", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(AppDomain.CurrentDomain, Nothing), AppDomainSetup)
                setup.ApplicationBase &= "/"
            End If
            fontFolder = AppDomain.CurrentDomain.BaseDirectory & "Fonts"
            curPath = AppDomain.CurrentDomain.BaseDirectory
            uiThread = New Thread(Sub()
                                      ' Mono hands an exception thrown in a form's Load to ThreadException.
                                      AddHandler Application.ThreadException, Sub(s, e) loadError = ExceptionDispatchInfo.Capture(e.Exception)
                                      For Each a In work.GetConsumingEnumerable()
                                          a()
                                      Next
                                  End Sub) With {.IsBackground = True}
            uiThread.SetApartmentState(ApartmentState.STA)
            uiThread.Start()
        End If
        ' A thread still held by an earlier action would only make this one wait out its time too.
        If stuck IsNot Nothing AndAlso Not stuck.IsSet Then Throw New TimeoutException("The UI thread is still busy with an earlier test.")
        Dim err As ExceptionDispatchInfo = Nothing
        Dim done As New ManualResetEventSlim
        work.Add(Sub()
                     Try
                         loadError = Nothing
                         action()
                         err = loadError
                     Catch ex As Exception
                         err = ExceptionDispatchInfo.Capture(ex)
                     End Try
                     done.Set()
                 End Sub)
        If Not done.Wait(TimeSpan.FromMinutes(2)) Then
            stuck = done
            Throw New TimeoutException("The UI thread is still busy: a dialog may be waiting for an answer.")
        End If
        If err IsNot Nothing Then err.Throw()
    End Sub

    ''' <summary>
    ''' The user and the chord suffixes, as start-up and the home form set them.
    ''' </summary>
    Public Sub Chords()
        If CurrentUser Is Nothing Then CurrentUser = New UserDetails
        frmHome.setSubChords()
    End Sub

    ''' <summary>
    ''' Start-up behind the licence gate: the user and its language, then the home form, whose
    ''' Load loads the fonts and the chord suffixes and opens the database in the data folder.
    ''' </summary>
    Public Sub Started()
        OnUI(Sub()
                 If dbConnections IsNot Nothing Then Exit Sub
                 CurrentUser = New UserDetails
                 CurrentUser.setuserLang()
                 MibeVel.My.MyProject.Forms.frmHome.Show()
                 Application.DoEvents()
             End Sub)
    End Sub

    ''' <summary>
    ''' A form ready for a user: shown, its Load done and its Shown raised (Mono makes a form
    ''' Visible during its Load, where a timer can tick inside the Load's DoEvents).
    ''' </summary>
    Public Function Ready(f As Form) As Boolean
        Return f.Visible AndAlso CBool(GetType(Form).GetField("shown_raised", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f))
    End Function

    ''' <summary>
    ''' On the UI thread: answers the next shown form of type T (a dialog shown modally by the
    ''' code under test) from inside its modal loop.
    ''' </summary>
    Public Sub WhenShown(Of T As Form)(answer As Action(Of T))
        WhenDialog(Sub(f) answer(CType(f, T)), Function(f) TypeOf f Is T)
    End Sub

    ''' <summary>
    ''' On the UI thread: answers the next shown form that isIt accepts (e.g. a common dialog's
    ''' form, whose type is not public).
    ''' </summary>
    Public Sub WhenDialog(answer As Action(Of Form), isIt As Func(Of Form, Boolean))
        Dim tmr As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler tmr.Tick, Sub()
                                 Dim frm = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(x) Ready(x) AndAlso isIt(x))
                                 If frm Is Nothing Then Exit Sub
                                 tmr.Dispose()
                                 answer(frm)
                             End Sub
        tmr.Start()
    End Sub

    ''' <summary>
    ''' On the UI thread: answers the next file dialog with the file, as the user types its name
    ''' (then does more, if given) and presses Open or Save.
    ''' </summary>
    Public Sub WhenFileAsked(file As String, Optional more As Action = Nothing)
        Dim tmr As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler tmr.Tick, Sub()
                                 Dim dlg = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) Ready(f) AndAlso f.GetType().Name = "DialogForm")
                                 If dlg Is Nothing Then Exit Sub
                                 tmr.Dispose()
                                 Descendants(dlg).OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = file
                                 If more IsNot Nothing Then more()
                                 Descendants(dlg).OfType(Of Button).First(Function(b) {"Open", "Save"}.Contains(b.Text.Replace("&", ""))).PerformClick()
                             End Sub
        tmr.Start()
    End Sub

    ''' <summary>
    ''' True when a user can see and press the control: the part of it inside its containers, its
    ''' form and the screen is as big as its text (a list: three lines), and a click at that
    ''' part's middle lands on it.
    ''' </summary>
    Public Function Usable(c As Control) As Boolean
        If Not c.Visible Then Return False
        Dim r = c.Parent.RectangleToScreen(c.Bounds)
        Dim p = c.Parent
        While p IsNot Nothing
            r.Intersect(p.RectangleToScreen(p.ClientRectangle))
            p = p.Parent
        End While
        r.Intersect(Screen.PrimaryScreen.Bounds)
        Dim need = TextRenderer.MeasureText(If(TypeOf c Is ListBox OrElse c.Text = "", "W", c.Text), c.Font)
        If TypeOf c Is ListBox Then need.Height *= 3
        If r.Width < need.Width OrElse r.Height < need.Height Then Return False
        Dim mid As New Drawing.Point(r.X + r.Width \ 2, r.Y + r.Height \ 2)
        Dim hit As Control = c.FindForm()
        Do
            Dim inner = hit.GetChildAtPoint(hit.PointToClient(mid), GetChildAtPointSkip.Invisible)
            If inner Is Nothing Then Return hit Is c OrElse c.Contains(hit)
            hit = inner
        Loop
    End Function

    ''' <summary>
    ''' Adds to missed the names of the controls that are not Usable, for the test to assert on once
    ''' its dialogs have closed (an assertion that fails inside a dialog leaves it open).
    ''' </summary>
    Public Sub Seen(missed As List(Of String), ParamArray controls As Control())
        missed.AddRange(controls.Where(Function(c) Not Usable(c)).Select(Function(c) c.Name))
    End Sub

    ''' <summary>Presses the button as a user does; see Seen.</summary>
    Public Sub Press(b As Button, missed As List(Of String))
        Seen(missed, b)
        b.PerformClick()
    End Sub

    Public Function Descendants(c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) {x}.Concat(Descendants(x)))
    End Function

    ''' <summary>Runs text on the current library with values as @p0, @p1, ... and returns the first value.</summary>
    Public Function Sql(text As String, ParamArray values() As Object) As Object
        Using con As New VistaDB.Provider.VistaDBConnection(dbConnections.curConString)
            con.Open()
            Using cmd As New VistaDB.Provider.VistaDBCommand(text, con)
                For i = 0 To values.Length - 1
                    cmd.Parameters.AddWithValue("@p" & i, values(i))
                Next
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function
End Module
