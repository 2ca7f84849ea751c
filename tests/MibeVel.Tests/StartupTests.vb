' Checks start-up in two ways. First, after the shared start, there must be a user with a positive
' ID, the database file in the data folder, libraries and more than four font families. Second,
' the application's protected OnStartup is invoked through reflection with Activation cancelled.
' It must then return False, leave the program unregistered and show every field of the register
' screen.
Imports System.IO
Imports Microsoft.VisualBasic.ApplicationServices
Imports System.Windows.Forms
Imports MibeVel
Imports Xunit

''' <summary>
''' Start-up: the licence gate, then the home form's set-up behind it.
''' </summary>
Public Class StartupTests

    <Fact>
    Public Sub StartBehindTheGateOpensTheDatabaseInTheDataFolder()
        Started()
        OnUI(Sub()
                 Assert.NotNull(CurrentUser)
                 ' Backslashes are turned into slashes so the stored data path resolves where '/'
                 ' is the separator.
                 Assert.True(File.Exists(Path.Combine(dbConnections.curDataPath.Replace("\", "/"), "PM5jubaldb.vdb5")))
                 Assert.False(gDBnotfound)
                 Assert.NotNull(colLibraries)
                 Assert.True(pfc.Families.Length > 4)
                 Assert.True(CurrentUser.userID > 0)
             End Sub)
    End Sub

    <Fact>
    Public Sub UnregisteredStartIsRefusedWhenActivationAnswersCancel()
        Dim started As Boolean = True
        Dim unseen As String = ""
        Dim userBefore = CurrentUser
        OnUI(Sub()
                 WhenShown(Of Activation)(Sub(frm)
                                              ' Maximised, as a window manager would: the register screen shows every field and both buttons.
                                              frm.Bounds = Screen.PrimaryScreen.Bounds
                                              frm.btnNext.PerformClick()
                                              Application.DoEvents()
                                              ' Names each register control whose screen rectangle
                                              ' isn't wholly inside the panel's client area; an
                                              ' empty string means all of them can be seen.
                                              unseen = String.Join(" ", frm.tlpRegister.Controls.Cast(Of Control)().Where(Function(c) Not frm.pnlRegister.ClientRectangle.Contains(frm.pnlRegister.RectangleToClient(c.RectangleToScreen(c.ClientRectangle)))).Select(Function(c) c.Name))
                                              frm.Cancel_Button.PerformClick()
                                          End Sub)
                 Dim app As New Global.MibeVel.My.MyApplication
                 ' OnStartup is protected on WindowsFormsApplicationBase, so it is invoked through
                 ' reflection with an empty argument list; its Boolean result says whether
                 ' start-up goes on.
                 Dim onStartup = GetType(WindowsFormsApplicationBase).GetMethod("OnStartup", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                 started = CBool(onStartup.Invoke(app, {New StartupEventArgs(New ObjectModel.ReadOnlyCollection(Of String)(New List(Of String)))}))
             End Sub)
        ' The start-up made a new user; the other tests go on with the started one.
        If userBefore IsNot Nothing Then CurrentUser = userBefore
        Assert.False(UserReg.IsRegistered)
        Assert.False(started)
        Assert.Equal("", unseen)
    End Sub
End Class
