<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The expiry check closes RCONMaster at start, so the tests start it behind the check: they make
''' a Main, call what ServerMonitor_Load runs after the check, then raise the handlers as the form
''' joins them. Private members are reached by reflection.
''' </summary>
Public Module Behind
    Public ReadOnly Output As String = AppDomain.CurrentDomain.BaseDirectory
    Private Const Members As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public

    Public Function Run(ByVal target As Object, ByVal sName As String, ByVal ParamArray args() As Object) As Object
        Return target.GetType.GetMethod(sName, Members).Invoke(target, args)
    End Function

    Public Function Field(ByVal f As RCONMaster.Main, ByVal sName As String) As Object
        Return GetType(RCONMaster.Main).GetField(sName, Members).GetValue(f)
    End Function

    ''' <summary>Calls a member with Main's own fields as its ByRef arguments, as Load does.</summary>
    Private Function RunOnFields(ByVal f As RCONMaster.Main, ByVal sName As String, ByVal ParamArray sFields() As String) As Object
        Dim args() As Object = sFields.Select(Function(s) Field(f, s)).ToArray
        RunOnFields = Run(f, sName, args)
        For i As Integer = 0 To sFields.Length - 1
            GetType(RCONMaster.Main).GetField(sFields(i), Members).SetValue(f, args(i))
        Next
    End Function

    ''' <summary>A user's click: a Button on a form that is not shown ignores PerformClick.</summary>
    Public Sub Click(ByVal control As Object)
        Run(control, "OnClick", EventArgs.Empty)
    End Sub

    ''' <summary>A user's choice of a row; a DataGrid takes one once it has a window handle.</summary>
    Public Sub SelectRow(ByVal grid As DataGrid, ByVal iRow As Integer)
        grid.Handle.ToString()
        grid.CurrentRowIndex = iRow
    End Sub

    ''' <summary>The rows of the table a grid shows.</summary>
    Public Function Rows(ByVal grid As DataGrid) As DataRow()
        Return CType(grid.DataSource, DataTable).Rows.Cast(Of DataRow).ToArray
    End Function

    Public Sub Tick(ByVal f As RCONMaster.Main)
        Run(f, "MainTimer_Tick", f.MainTimer, EventArgs.Empty)
    End Sub

    Private Sub WriteErrors(ByVal f As RCONMaster.Main, ByVal iMode As Integer)
        Run(f, "WriteErrors", Field(f, "iTickCount").ToString, Field(f, "sUDPPing"), Field(f, "sErrorMessage"), Field(f, "iErrorCode"), iMode)
    End Sub

    ''' <summary>What FormClosed runs after the check: the logs get their last line and are closed.</summary>
    Public Sub Finish(ByVal f As RCONMaster.Main)
        For Each sLog As String In {"jlwSystem", "jlwConsole"}
            Assert.True(Field(f, sLog).WriteFile("Closing Log: " & Now.ToString))
            Assert.True(Field(f, sLog).CloseFile())
        Next
    End Sub

    ''' <summary>The text of the log file whose name ends so.</summary>
    Public Function LogFile(ByVal sEnd As String) As String
        Return File.ReadAllText(Directory.GetFiles("logs", "*" & sEnd).Single)
    End Function

    ''' <summary>
    ''' Answers the next input or message box from a Timer: types the text given into its text box,
    ''' if it has one, and presses OK. Dialogs gets the title of each dialog answered.
    ''' </summary>
    Public Sub Answer(Optional ByVal sText As String = "")
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each dialog As Form In Application.OpenForms
                                   If TypeOf dialog Is RCONMaster.Main Then Continue For
                                   t.Stop()
                                   Dialogs.Add(dialog.Text)
                                   Dim all As IEnumerable(Of Control) = Controls(dialog)
                                   For Each box In all.OfType(Of TextBox)
                                       box.Text = sText
                                   Next
                                   all.OfType(Of Button).First(Function(b) b.Text = "OK").PerformClick()
                                   Exit For
                               Next
                           End Sub
        t.Start()
    End Sub
    Public ReadOnly Dialogs As New List(Of String)

    Private Function Controls(ByVal parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(Controls(c)))
    End Function

    ''' <summary>
    ''' Runs in a new working folder holding the shipped Serverlist.xml, its default entry pointed
    ''' at the port given, or the list given, or none.
    ''' </summary>
    Public Function Start(ByVal iPort As Integer, Optional ByVal sList As String = Nothing) As RCONMaster.Main
        Directory.SetCurrentDirectory(Directory.CreateDirectory(Path.Combine(Path.GetTempPath, Path.GetRandomFileName)).FullName)
        If sList Is Nothing Then sList = File.ReadAllText(Path.Combine(Output, "Serverlist.xml")).Replace("29070", iPort.ToString)
        If sList <> "" Then File.WriteAllText("Serverlist.xml", sList)
        Dim f As New RCONMaster.Main
        Dim sStamp As String = f.DateStamp(Now.Date.ToString) & "_" & f.TimeStamp(Now.TimeOfDay.ToString)
        Directory.CreateDirectory("logs")
        Assert.True(Field(f, "jlwSystem").OpenFile("logs\" & sStamp & "_system.log"))
        Assert.True(Field(f, "jlwConsole").OpenFile("logs\" & sStamp & "_console.log"))
        Dim started As Boolean = RunOnFields(f, "FireItUp", "sIP", "iPort", "sPass", "sName", "sErrorMessage", "iErrorCode")
        Dim header() As Object = {Field(f, "sIP"), Field(f, "iPort"), Field(f, "sPass"), Field(f, "sName"), ""}
        If started Then Run(f, "SetMasters", header(0), header(1), header(2), header(3))
        Run(f, "DebugLogHeader", header)
        Run(f, "OutputToDebugConsole", header(4))
        If started Then
            Run(f, "SetCaption", header(3))
            Run(f, "SetBindings")
            Run(f, "SetMainTimer")
            If Not RunOnFields(f, "ControlLoop", "MasterIPAddress", "MasterIPPort", "MasterPassword", "sErrorMessage", "iErrorCode", "sReturnGetStatus", "sReturnStatus") Then
                WriteErrors(f, 2)
                f.cmdSetServer.Enabled = False
                f.tabMain.SelectTab("tabLog")
            Else
                WriteErrors(f, 0)
                f.tabMain.SelectTab("tabStatus")
            End If
        Else
            WriteErrors(f, 1)
            GetType(RCONMaster.Main).GetField("bBadStart", Members).SetValue(f, True)
            f.cmdSetServer.Enabled = False
            f.tabMain.SelectTab("tabLog")
        End If
        Return f
    End Function
End Module
