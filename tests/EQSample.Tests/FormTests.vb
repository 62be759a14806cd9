''' <summary>
''' Each test starts the engine stand-in in this process on a free loopback port, writes that port
''' into the XGem.cfg that the program reads from its folder, shows the main form EQSample, which
''' connects and reaches Execute, and opens the forms with the main form's buttons. Everything runs
''' on the test's thread, which pumps the forms' messages while it waits.
''' </summary>
Public Class FormTests

    ''' <summary>
    ''' This is built the same way as the path the program uses in Load, so the test edits exactly
    ''' the file the form will read.
    ''' </summary>
    Private ReadOnly m_sCfg As String = Path.Combine(Path.GetDirectoryName(GetType(EQSample).Assembly.Location), "XGem.cfg")
    ''' <summary>
    ''' m_engineText collects everything the engine prints. The engine writes only through the
    ''' synchronized wrapper m_engineOut, so writes from its threads do not interleave.
    ''' </summary>
    Private ReadOnly m_engineText As New StringWriter()
    Private ReadOnly m_engineOut As TextWriter = TextWriter.Synchronized(m_engineText)
    ''' <summary>
    ''' xUnit creates a new FormTests for each test, so m_engine and m_main never carry over from
    ''' one test to the next.
    ''' </summary>
    Private m_engine As GemEngine.Engine
    Private m_main As EQSample

    Private Sub Program(ByVal body As Action)
        Dim sShipped As String = File.ReadAllText(m_sCfg)
        ' The engine is given the cfg path. Its Port is read only after Start.
        m_engine = New GemEngine.Engine(m_sCfg, 0) With {.Out = m_engineOut}
        m_engine.Start()
        Try
            ' With (?m), ^ matches at every line start, so each line "Port=<digits>" becomes, for
            ' example, "Port=50123" when the engine took 50123. All other lines keep their text.
            File.WriteAllText(m_sCfg, Regex.Replace(sShipped, "(?m)^Port=\d+", "Port=" & m_engine.Port))
            ' The form is created only after the file is rewritten, because its Load reads the
            ' file when Show runs.
            m_main = New EQSample()
            m_main.Show()
            ' Show runs Load, which runs Initialize and Start. Until pumps messages so the posted
            ' state events reach txtXGemState.
            Until(Function() Ctl(m_main, "txtXGemState").Text = "Execute")
            body()
        Finally
            ' Closing the main form runs its FormClosing, which stops and closes the library
            ' before the engine is disposed below.
            If m_main IsNot Nothing Then m_main.Close()
            ' The list is a copy because Dispose removes forms from Application.OpenForms while
            ' the loop runs. The loop also reaches the hidden child forms and any dialog still
            ' open.
            For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                f.Dispose()
            Next
            m_engine.Dispose()
            ' The file is restored last, so the shipped text is back even when the body or a wait
            ' failed.
            File.WriteAllText(m_sCfg, sShipped)
        End Try
    End Sub

    ''' <summary>
    ''' Polls fnDone every 20 ms for up to 30 seconds. Meanwhile Application.DoEvents runs the
    ''' posted BeginInvoke calls and timer ticks on this thread. The final Assert calls fnDone once
    ''' more, so a condition met right at the deadline still passes.
    ''' </summary>
    Private Shared Sub Until(ByVal fnDone As Func(Of Boolean))
        Dim tEnd As DateTime = DateTime.Now.AddSeconds(30)
        Do Until fnDone() OrElse DateTime.Now > tEnd
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Assert.True(fnDone(), "timed out")
    End Sub

    ''' <summary>
    ''' What the engine printed: every message that it sent and received.
    ''' </summary>
    Private Function EngineLog() As String
        ' The writer from TextWriter.Synchronized locks on itself in its members. Locking
        ' m_engineOut here keeps a half-written line out of the copy.
        SyncLock m_engineOut
            Return m_engineText.ToString()
        End SyncLock
    End Function

    Private Shared Function Ctl(ByVal f As Form, ByVal sName As String) As Object
        ' Searches the whole control tree of the form by Name and takes the first match. No match
        ' fails here with an index error. The Object result lets the tests call Text and
        ' PerformClick through late binding.
        Return f.Controls.Find(sName, True)(0)
    End Function

    Private Shared Function Log(ByVal f As Form) As String
        ' Joins the list box lines with LF and adds one more at the end. An assertion on "text" &
        ' vbLf then matches the end of a whole line, not a prefix of a longer one.
        Return String.Join(vbLf, CType(Ctl(f, "m_lstMsg"), ListBox).Items.Cast(Of String)()) & vbLf
    End Function

    Private Shared Sub UntilLogged(ByVal f As Form, ByVal sText As String)
        Until(Function() Log(f).Contains(sText))
    End Sub

    ''' <summary>
    ''' Opens the form sName as the user does, with the main form's button of that name.
    ''' </summary>
    Private Function Open(ByVal sName As String) As Form
        ' The button name is "btn" followed by sName, for example btnCMS for "CMS". OpenForms
        ' finds the form by its Name and gives Nothing if no such form is open.
        Ctl(m_main, "btn" & sName).PerformClick()
        Return Application.OpenForms(sName)
    End Function

    ''' <summary>
    ''' Runs job while a timer answers the dialogs that it opens: a message box gets OK and its text
    ''' is returned; in another modal dialog the buttons psButtons are clicked in turn, or, with
    ''' none, it is closed as with its close box. m_sSlots keeps the slots the dialog showed checked.
    ''' </summary>
    Private Shared m_sSlots As String

    ''' <summary>
    ''' Tick is raised through the message loop on this thread. Ticks therefore run both while Until
    ''' calls DoEvents and while a modal dialog or message box runs its own loop, so job may block
    ''' inside a dialog and still be answered.
    ''' </summary>
    Private Shared Function Answering(ByVal job As Action, ByVal ParamArray psButtons() As String) As String
        Dim sMessage As String = Nothing
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick,
            Sub()
                For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                    ' The box's text is read from its private field by reflection. Setting
                    ' DialogResult on a modal form closes it.
                    If f.GetType().Name = "MessageBoxForm" Then
                        sMessage = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)
                        f.DialogResult = DialogResult.OK
                    ElseIf f.Modal AndAlso f.Visible Then
                        ' When the dialog has slot boxes m_chk1 to m_chk25, their state is
                        ' recorded before any button is pressed. Checked gives "3" and clear gives
                        ' "1", so with only slots 3 and 4 checked the map is "1133" followed by
                        ' twenty-one "1"s.
                        If f.Controls.Find("m_chk1", True).Any() Then m_sSlots = String.Concat(Enumerable.Range(1, 25).Select(Function(i) If(CType(Ctl(f, "m_chk" & i), CheckBox).Checked, "3", "1")))
                        ' The buttons are pressed in the order given, on every tick while the
                        ' dialog is still open.
                        For Each sButton As String In psButtons
                            Ctl(f, sButton).PerformClick()
                        Next
                        ' With no buttons, Close acts as the dialog's close box.
                        If psButtons.Length = 0 Then f.Close()
                    End If
                Next
            End Sub
        timer.Start()
        Try
            job()
        Finally
            ' The timer is disposed even when job throws, so no later dialog is answered.
            timer.Dispose()
        End Try
        ' The result is the text of the last message box seen, or Nothing if none opened.
        Return sMessage
    End Function

    <Fact>
    Public Sub MainFormReachesExecuteAndShowsTheStates()
        Program(Sub()
                    ' Program has already waited for Execute. This waits for both other states to
                    ' reach 1 and checks that the state 4 line was kept in the log.
                    Until(Function() Ctl(m_main, "txtCommState").Text = "1" AndAlso Ctl(m_main, "txtControlState").Text = "1")
                    Assert.Contains("OnXGEMStateEvent : State = 4", Log(m_main))
                End Sub)
    End Sub

    <Fact>
    Public Sub CmsCarrierSetIsShownByTheQueries()
        Program(Sub()
                    Dim cms As Form = Open("CMS")
                    Ctl(cms, "cmbLocID12").Text = "LP2"
                    Ctl(cms, "cmbCarrierID12").Text = "CARRIER05"
                    Ctl(cms, "btnSetCarrierInfo").PerformClick()
                    Ctl(cms, "cmbCarrierID14").Text = "CARRIER05"
                    Ctl(cms, "txtSubstCount").Text = "7"
                    Ctl(cms, "btnSetSubstrateCount").PerformClick()
                    Ctl(cms, "txtCarrierIndex").Text = "0"
                    Ctl(cms, "btnGetCarrierLocID").PerformClick()
                    ' Asserted right after the click with no wait, so the form must log the
                    ' query's result before PerformClick returns. The expected text is the form's
                    ' line as written, with no space before "LocID".
                    Assert.Contains("Get Carrier LocID Successfully (Index : 0LocID:LP2) (0)", Log(cms))

                    Ctl(cms, "txtCarrierID").Text = "CARRIER05"
                    Ctl(cms, "btnGetAttribute").PerformClick()
                    Assert.Contains("] SubstrateCount 7" & vbLf, Log(cms))
                End Sub)
    End Sub

    <Fact>
    Public Sub CmsHostRequestIsAnsweredByTheForm()
        Program(Sub()
                    Dim cms As Form = Open("CMS")
                    ' The engine sends the host request with message ID 17. The form's answer must
                    ' reach the engine carrying id=17, and the engine's log marks received
                    ' messages with "<- ".
                    m_engine.Execute("CMSReqCarrierIn id=17 <L <A ""LP1""> <A ""CAR01"">>")
                    UntilLogged(cms, "OnCMSReqCarrierIn : MsgId = 17, LocID = LP1, CarrierID = CAR01")
                    Until(Function() EngineLog().Contains("<- CMSRspCarrierIn type=2 id=17 value=0"))

                    ' One load port is answered too, and a brace in a host's ID is logged as sent.
                    m_engine.Execute("CMSReqChangeAccess id=18 <L <U1 1> <L <A ""LP1"">>>")
                    Until(Function() EngineLog().Contains("<- CMSRspChangeAccess type=2 id=18"))
                    m_engine.Execute("CMSReqCarrierIn id=19 <L <A ""LP1""> <A ""CAR{0}"">>")
                    UntilLogged(cms, "CarrierID = CAR{0}")
                End Sub)
    End Sub

    <Fact>
    Public Sub CmsVerifyRequestOpensDlgValidAndSendsItsAnswer()
        Program(Sub()
                    Dim cms As Form = Open("CMS")
                    Answering(Sub()
                                  m_engine.Execute("CMSCarrierIDVerifyDisplay <L <A ""LP1""> <A ""CARRIER07""> <U1 1> <I4 0>>")
                                  UntilLogged(cms, "OnCMSRspProceedCarrier : LocID = LP1, CarrierID = CARRIER07")
                              End Sub, "btnON", "btnProceedWithCarrier")
                    Assert.Matches("<- CMSReqProceedCarrier .*\s*<L \[5\]\s*<A ""LP1"">\s*<A ""CARRIER07"">\s*<A ""3{25}"">", EngineLog())

                    ' The next opening shows its own map, and its close box sends nothing.
                    m_sSlots = Nothing
                    Answering(Sub()
                                  m_engine.Execute("CMSSlotMapVerifyDisplay <L <A ""LP2""> <A ""CARRIER08""> <U1 1> <A """"> <A ""1133111111111111111111111""> <I4 0>>")
                                  ' The test waits on m_sSlots and not on a log line, because the
                                  ' tick that closes the dialog records the map first.
                                  Until(Function() m_sSlots IsNot Nothing)
                              End Sub)
                    ' The checked boxes match the map given in the display event, "3" for slots 3
                    ' and 4.
                    Assert.Equal("1133111111111111111111111", m_sSlots)
                    Ctl(cms, "cmbLocID3").Text = "LP2"
                    ' Index 11 must arrive at the engine as U1 12, one more than the index.
                    CType(Ctl(cms, "cmbSignal3"), ComboBox).SelectedIndex = 11
                    CType(Ctl(cms, "cmbState"), ComboBox).SelectedIndex = 1
                    Ctl(cms, "btnSetPIOSignalState").PerformClick()
                    Until(Function() EngineLog().Contains("<- CMSSetPIOSignalState"))
                    Assert.Matches("<- CMSSetPIOSignalState .*\s*<L \[3\]\s*<A ""LP2"">\s*<U1 12>", EngineLog())
                    ' Exactly one proceed-or-cancel request was received over both dialogs, so
                    ' closing the second one sent none.
                    Assert.Single(Regex.Matches(EngineLog(), "<- CMSReq(Proceed|Cancel)Carrier "))
                End Sub)
    End Sub

    <Fact>
    Public Sub CmsNonNumericCarrierIndexShowsItsMessage()
        Program(Sub()
                    Dim cms As Form = Open("CMS")
                    Ctl(cms, "txtCarrierIndex").Text = "x"
                    Dim sMessage As String = Answering(Sub() Ctl(cms, "btnGetCarrierID").PerformClick())
                    ' The message box text must quote the input "x", and the carrier query must
                    ' not appear in the log.
                    Assert.Contains("""x""", sMessage)
                    Assert.DoesNotContain("CMSGetAllCarrierInfo", Log(cms))
                End Sub)
    End Sub

    <Fact>
    Public Sub PjCreatedJobIsShownByGetAllJobInfo()
        Program(Sub()
                    Dim pj As Form = Open("PJ")
                    Ctl(pj, "txtProcessJobID1").Text = "PJ01"
                    Ctl(pj, "cmbMtrlFormat1").Text = "13"
                    Ctl(pj, "cmbAutoStart1").SelectedIndex = 0
                    Ctl(pj, "cmbMtrlOrder1").SelectedIndex = 0
                    Ctl(pj, "txtCarrierID1").Text = "CARRIER01"
                    Ctl(pj, "txtSlotInfo1").Text = "1,2"
                    Ctl(pj, "txtRecipeMethod1").Text = "1"
                    Ctl(pj, "txtRecipeID1").Text = "RCP01"
                    Ctl(pj, "txtParamName1").Text = "TEMP"
                    Ctl(pj, "txtParamValue1").Text = "100"
                    Ctl(pj, "btnPJReqCreate").PerformClick()
                    UntilLogged(pj, "OnPJCreated : PJobID = PJ01")
                    Ctl(pj, "btnPJGetAllJobInfo").PerformClick()
                    ' PRJobID is logged by itself, while SlotInfo and RecipeParamValue are
                    ' numbered from 1 for the first entry.
                    Assert.Contains("] PRJobID[PJ01]" & vbLf, Log(pj))
                    Assert.Contains("] SlotInfo[1]-[1,2]" & vbLf, Log(pj))
                    Assert.Contains("] RecipeParamValue[1]-[100]" & vbLf, Log(pj))
                End Sub)
    End Sub

    <Fact>
    Public Sub PjManualStartOpensDlgDisplayAndSendsStart()
        Program(Sub()
                    Dim pj As Form = Open("PJ")
                    Answering(Sub()
                                  m_engine.Execute("PJManualStartDisplay <L <A ""PJ01"">>")
                                  UntilLogged(pj, "OnPJRspCommand : PJobID = PJ01, Command = 1, Result = 0")
                              End Sub, "btnOK")
                    ' After btnOK, the form sends the start command 1 for PJ01. The engine's reply
                    ' returns as OnPJRspCommand with Result 0.
                    Assert.Contains("Send Manual start ok, PJReqCommand sPJobID=PJ01, command=1", Log(pj))
                End Sub)
    End Sub

    <Fact>
    Public Sub CjCreatedJobIsShownByGetAllJobInfoAndItsAttributes()
        Program(Sub()
                    Dim cj As Form = Open("CJ")
                    Ctl(cj, "txtControlJobID1").Text = "CJ01"
                    Ctl(cj, "cmbStartMethod1").SelectedIndex = 0
                    Ctl(cj, "txtProcessJobID1").Text = "PJ01"
                    Ctl(cj, "btnCJReqCreate").PerformClick()
                    ' The create and query clicks are followed straight away by assertions, with
                    ' no waiting, so both results must be logged before each click returns.
                    Ctl(cj, "btnCJGetAllJobInfo").PerformClick()
                    Assert.Contains("Send GetCtrlJobID successfully CJobID=CJ01", Log(cj))
                    Assert.Contains("] PRJobID=PJ01" & vbLf, Log(cj))

                    Ctl(cj, "txtAttrControlJobID").Text = "CJ01"
                    Ctl(cj, "btnGetAttribute").PerformClick()
                    Assert.Contains("]   PRJobID : PJ01" & vbLf, Log(cj))
                    ' No data collection plan was given, so this line ends right after ": ".
                    Assert.Contains("] DataCollectionPlan : " & vbLf, Log(cj))
                End Sub)
    End Sub

    <Fact>
    Public Sub StsTransportSetIsShownByTheQueries()
        Program(Sub()
                    Dim sts As Form = Open("STS")
                    Ctl(sts, "cmbSubstLocID2").Text = "SUBLOC1"
                    Ctl(sts, "cmbSubstID2").Text = "SUBSTID.01"
                    ' The test expects index 1 to be read back as TransportState 1, with the
                    ' processing and reading states still 0.
                    Ctl(sts, "cmbState2").SelectedIndex = 1
                    Ctl(sts, "btnSetTransportState").PerformClick()
                    Ctl(sts, "btnGetSubstrateID").PerformClick()
                    Assert.Contains("Substrate ID : SUBSTID.01" & vbLf, Log(sts))
                    Ctl(sts, "btnGetSubstrateState").PerformClick()
                    Assert.Contains("Substrate TransportState:1, ProcessingState:0, ReadingState:0" & vbLf, Log(sts))
                End Sub)
    End Sub

End Class
