Imports System.Windows.Forms

''' <summary>
''' Runs the program's own code in the tests: a fresh database made from the template script, the
''' program's settings pointed at it, and a driver that answers the program's dialogs (message boxes,
''' the login, any form a test names) while a modal loop or Application.Run waits for them.
''' </summary>
Public Module ProgramHarness

    Public ReadOnly Property SourceFolder() As String
        Get
            Return Path.GetFullPath(Path.Combine(Path.GetDirectoryName(GetType(ProgramHarness).Assembly.Location), "..", "..", "..", ".."))
        End Get
    End Property

    ''' <summary>
    ''' A new database file built by the sqlite3 shell from the template script that the build
    ''' turns into "Database Template".
    ''' </summary>
    Public Function NewDatabaseFile() As String
        Dim lFolder As String = Path.Combine(Path.GetTempPath(), "EvvaDorTest_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(lFolder)
        Dim lFileName As String = Path.Combine(lFolder, "EvvaDor.rdf")
        Dim lStart As New ProcessStartInfo("sqlite3", "-bail """ & lFileName & """")
        lStart.UseShellExecute = False
        lStart.RedirectStandardInput = True
        Using lShell As Process = Process.Start(lStart)
            lShell.StandardInput.Write(File.ReadAllText(Path.Combine(SourceFolder, "EvvaDor", "src", "DatabaseTemplate.sql")))
            lShell.StandardInput.Close()
            lShell.WaitForExit()
            Assert.Equal(0, lShell.ExitCode)
        End Using
        Return lFileName
    End Function

    Public Sub Later(ByVal pAction As Action)
        Dim lTimer As New Timer With {.Interval = 50}
        AddHandler lTimer.Tick, Sub()
                                    lTimer.Stop()
                                    pAction()
                                End Sub
        lTimer.Start()
    End Sub

    ''' <summary>
    ''' Runs each try in a tick of its own, as a person's clicks come, recording whether the form
    ''' was still open before it; a closed form ends the tries.
    ''' </summary>
    Public Sub InTurn(ByVal pForm As Form, ByVal pOpen As List(Of Boolean), ByVal ParamArray pTries() As Action)
        Later(Sub()
                  pOpen.Add(pForm.Visible)
                  If Not pForm.Visible Then Return
                  pTries(0)()
                  If pTries.Length > 1 Then InTurn(pForm, pOpen, pTries.Skip(1).ToArray())
              End Sub)
    End Sub

    ''' <summary>
    ''' Shows a new card modally, as a contract or the menu opens it, and presses OK in turn: with
    ''' no name, with pName and the taken code pTakenCode, then with pFreeCode; a card still open
    ''' after that is cancelled. pOpen tells whether the card was open before each try.
    ''' </summary>
    Public Function ShowCardInTurn(ByVal pCard As SharedLibrary.eForm, ByVal pName As String, ByVal pTakenCode As Object, ByVal pFreeCode As Object, ByVal pOpen As List(Of Boolean)) As DialogResult
        InTurn(pCard, pOpen, Sub() Press(pCard, "btnOK"),
               Sub()
                   Enter(pCard, "txtNameA", pName)
                   Enter(pCard, "txtCode", pTakenCode)
                   Press(pCard, "btnOK")
               End Sub,
               Sub()
                   Enter(pCard, "txtCode", pFreeCode)
                   Press(pCard, "btnOK")
               End Sub,
               Sub() Press(pCard, "btnCancel"))
        Return pCard.ShowDialog()
    End Function

    ''' <summary>
    ''' Runs the grid's own handling of a mouse press or a key, as Mono's grid gets them from X.
    ''' </summary>
    Public Sub SendToGrid(ByVal pGrid As DataGrid, ByVal pMethod As String, ByVal pArgs As EventArgs)
        GetType(DataGrid).GetMethod(pMethod, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic, Nothing, New Type() {pArgs.GetType()}, Nothing).Invoke(pGrid, New Object() {pArgs})
    End Sub

    ''' <summary>
    ''' A press and release of the left button at a point of the grid.
    ''' </summary>
    Public Sub GridClick(ByVal pGrid As DataGrid, ByVal pX As Integer, ByVal pY As Integer)
        SendToGrid(pGrid, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, pX, pY, 0))
        SendToGrid(pGrid, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, pX, pY, 0))
    End Sub

    ''' <summary>
    ''' Answers every dialog that shows while it is alive. Message boxes are recorded and answered
    ''' with MessageAnswer (OK/Yes by default); any other form is handed to FormAnswer once, which
    ''' returns True when it has dealt with the form.
    ''' </summary>
    Public Class DialogDriver : Implements IDisposable
        Private WithEvents gTimer As New Timer
        Private ReadOnly gSeen As New ArrayList
        Public ReadOnly Messages As New List(Of String)
        Public MessageAnswer As Func(Of String, DialogResult) = Function(pText) DialogResult.Yes
        Public FormAnswer As Func(Of Form, Boolean) = Function(pForm) False
        ' Past this time every open form is closed, so that a dialog nobody answers fails the test
        ' instead of hanging it.
        Public Deadline As Date = Date.Now.AddSeconds(60)

        Public Sub New()
            gTimer.Interval = 100
            gTimer.Start()
        End Sub

        Private Sub gTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles gTimer.Tick
            If Date.Now > Deadline Then
                For Each lForm As Form In Application.OpenForms.Cast(Of Form).ToArray()
                    lForm.DialogResult = DialogResult.Cancel
                    lForm.Close()
                Next
                Return
            End If
            For Each lForm As Form In Application.OpenForms.Cast(Of Form).ToArray()
                If Not lForm.Visible OrElse gSeen.Contains(lForm) Then Continue For
                If lForm.GetType().FullName = "System.Windows.Forms.MessageBox+MessageBoxForm" Then
                    Dim lText As String = CStr(lForm.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(lForm))
                    gSeen.Add(lForm)
                    Messages.Add(lText)
                    Dim lAnswer As DialogResult = MessageAnswer(lText)
                    ' Mono's message box buttons carry no DialogResult; its buttons field tells a Yes from an OK.
                    Dim lButtons As MessageBoxButtons = CType(lForm.GetType().GetField("msgbox_buttons", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(lForm), MessageBoxButtons)
                    If lAnswer = DialogResult.Yes AndAlso lButtons <> MessageBoxButtons.YesNo AndAlso lButtons <> MessageBoxButtons.YesNoCancel Then lAnswer = DialogResult.OK
                    lForm.DialogResult = lAnswer
                ElseIf FormAnswer(lForm) Then
                    gSeen.Add(lForm)
                End If
            Next
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            gTimer.Stop()
            gTimer.Dispose()
        End Sub
    End Class

    ''' <summary>
    ''' Starts a test from what a new machine has, whatever the tests before left: their open
    ''' forms closed (a form asking to save its changes is answered No), so that no leftover form
    ''' is taken for the dialog a test waits for; no main window; the program's settings removed
    ''' from the registry and read again as the start reads them.
    ''' </summary>
    Public Sub StartAfresh()
        Using lDriver As New DialogDriver
            lDriver.MessageAnswer = Function(pText) DialogResult.No
            For Each lForm As Form In Application.OpenForms.Cast(Of Form).ToArray()
                lForm.Close()
                lForm.Dispose()
            Next
        End Using
        EvvaDor.EntryPoint.MainForm = Nothing
        Microsoft.Win32.Registry.LocalMachine.DeleteSubKeyTree(EvvaDor.MRConstants.RegistryRootKey, False)
        EvvaDor.MRConstants.Initialize(False, Not SharedLibrary.SharedLibraryWibu.Dongle(False))
    End Sub

    ''' <summary>
    ''' Connects to a fresh database the way the program does, as the administrator the login
    ''' sets, after StartAfresh.
    ''' </summary>
    Public Sub ConnectAsAdministrator()
        StartAfresh()
        EvvaDor.MRConstants.Initialize(False, Not SharedLibrary.SharedLibraryWibu.Dongle(False))
        Assert.Equal(SharedLibrary.SharedLibrarySharedComponents.EstablishOleConnectionResultsEnum.Success, EvvaDor.mdlShared.EstablishMainConnection(NewDatabaseFile(), SharedLibrary.SharedLibraryData.OleConnectionOpenModesEnum.ShareDenyNone))
        EvvaDor.MRConstants.UserName = "Admin"
        EvvaDor.MRConstants.IsAdmin = True
        ' As EntryPoint.Main starts the library: English, no debug boxes.
        SharedLibrary.SLConstants.Initialize(False, False, New SharedLibrary.SharedLibraryShared.DualStrings("الميزان للإيجارات", "EvvaDor"))
    End Sub

    ''' <summary>
    ''' Runs a statement on the program's connection with its ? parameters in order.
    ''' </summary>
    Public Sub Execute(ByVal pSql As String, ByVal ParamArray pValues() As Object)
        Dim lCommand As New OleDb.OleDbCommand(pSql, SharedLibrary.SharedLibrarySharedComponents.SharedLibraryResourcesManager.OleMainConnection)
        For Each lValue As Object In pValues
            Dim lParameter As New OleDb.OleDbParameter
            lParameter.Value = lValue
            lCommand.Parameters.Add(lParameter)
        Next
        lCommand.ExecuteNonQuery()
    End Sub

    ''' <summary>
    ''' A Friend member of a form (a WithEvents menu item, a binder), read by name.
    ''' </summary>
    Public Function Member(Of T)(ByVal pObject As Object, ByVal pName As String) As T
        Dim lFlags As Reflection.BindingFlags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic
        Dim lProperty As Reflection.PropertyInfo = pObject.GetType().GetProperty(pName, lFlags)
        If lProperty IsNot Nothing Then Return CType(lProperty.GetValue(pObject, Nothing), T)
        Return CType(pObject.GetType().GetField(pName, lFlags).GetValue(pObject), T)
    End Function

    ''' <summary>
    ''' Gives a bound control a value as a person's edit does when the control is left.
    ''' </summary>
    Public Sub Enter(ByVal pForm As Form, ByVal pControl As String, ByVal pValue As Object)
        CType(FindControl(Of Control)(pForm, pControl), SharedLibrary.IEControl).Value = pValue
    End Sub

    ''' <summary>
    ''' Clicks a button as a person can: Mono's PerformClick clicks a disabled one too.
    ''' </summary>
    Public Sub Press(ByVal pForm As Form, ByVal pButton As String)
        Dim lButton As Button = FindControl(Of Button)(pForm, pButton)
        If lButton.Enabled Then lButton.PerformClick()
    End Sub

    Public Function FindControl(Of T As Control)(ByVal pParent As Control, ByVal pName As String) As T
        Return CType(pParent.Controls.Find(pName, True)(0), T)
    End Function

    ''' <summary>
    ''' Fills the login form with the user and password and confirms it.
    ''' </summary>
    Public Function LogIn(ByVal pForm As Form, ByVal pUserName As String, ByVal pPassword As String) As Boolean
        If Not TypeOf pForm Is EvvaDor.frmLogin Then Return False
        FindControl(Of TextBox)(pForm, "txtUserName").Text = pUserName
        FindControl(Of TextBox)(pForm, "txtPassword").Text = pPassword
        FindControl(Of Button)(pForm, "btnOK").PerformClick()
        Return True
    End Function

End Module
