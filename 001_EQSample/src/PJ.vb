' Provides a process-job test form that logs XGem process-job traffic and drives the XGem
' process-job API from its buttons. Event_ methods receive process-job notifications and requests,
' write a timestamped trace through AddMessage and, for requests, answer at once through
' m_MainForm.m_XGem with a fixed accepting reply. Button handlers read this form's text and combo
' boxes, make one XGem call each and log whether it returned 0. The shared state is m_MainForm,
' which SetMainForm must fill before any event or click arrives, and the m_lstMsg log, which is
' held to at most 100 lines.
Option Explicit On

Public Class PJ
    ''' <summary>
    ''' Every XGem call in this class goes through m_MainForm.m_XGem, so this must be set by
    ''' SetMainForm first; until then any event or button that calls XGem dereferences Nothing.
    ''' </summary>
    Dim m_MainForm As EQSample
    ''' <summary>
    ''' Has the same signature as AddMessage, so AddMessage can hand itself to BeginInvoke when it
    ''' is called off the UI thread.
    ''' </summary>
    Delegate Sub AddMessageCallBack(ByVal format As String)
    ''' <summary>
    ''' Numbering starts at -1 and then counts up by one, so Pj_JobQueued is 0, Pj_Processing is 3,
    ''' Pj_Paused is 7 and Pj_JobCanceled is 12; these numbers are what PJSetState receives in
    ''' Event_PJReqCommand.
    ''' </summary>
    Public Enum ePRJobState As Integer
        Pj_NoState = -1
        Pj_JobQueued
        Pj_SettingUp
        Pj_WaintingForStart
        Pj_Processing
        Pj_ProcessComplete
        Pj_Reserved
        Pj_Pausing
        Pj_Paused
        Pj_Stopping
        Pj_Aborting
        Pj_Stopped
        Pj_Aborted
        Pj_JobCanceled
        Pj_JobActive
        Pj_NotPaused
        Pj_NotStopping
        Pj_NotAbroting
        Pj_JobComplete
    End Enum
    ''' <summary>
    ''' Only stores the reference; ByRef does not change that, because EQSample is a reference type.
    ''' </summary>
    Public Sub SetMainForm(ByRef main As EQSample)
        m_MainForm = main
    End Sub

    ''' <summary>
    ''' Logs the created job's header, then one line per material and one per recipe parameter;
    ''' nothing is sent back.
    ''' </summary>
    Public Sub Event_PJCreated(ByVal sPJobID As String, ByVal nMtrlFormat As Int64, ByVal nAutoStart As Int64, ByVal nMtrlOrder As Int64, ByVal nMtrlCount As Int64, ByVal psMtrlID() As String, ByVal psSlotInfo() As String, ByVal nRcpMethod As Int64, ByVal sRcpID As String, ByVal nRcpParCount As Int64, ByVal psRcpParName() As String, ByVal psRcpParValue() As String)
        Dim nIndex As Integer
        Dim sMessage As String

        sMessage = "[XGEM ==> EQ] OnPJCreated : PJobID = " & sPJobID & ", MtrlFormat = " & nMtrlFormat & ", AutoStart = " & nAutoStart & ", MtrlOrder = " & nMtrlOrder & ", MtrlCount = " & nMtrlCount
        Call AddMessage(sMessage)

        ' Reads entries 0 to nMtrlCount-1 of both psMtrlID and psSlotInfo, so both arrays need at
        ' least nMtrlCount entries; a count of 0 runs no iterations.
        For nIndex = 0 To nMtrlCount - 1
            Call AddMessage("CarrierID=" & psMtrlID(nIndex) & ", SlotInfo=" & psSlotInfo(nIndex))
        Next nIndex

        Call AddMessage("RecipeMethod=" & nRcpMethod & "RecipeID=" & sRcpID)

        For nIndex = 0 To nRcpParCount - 1
            Call AddMessage("RcpParName=" & psRcpParName(nIndex) & ", RcpParValue=" & psRcpParValue(nIndex))
        Next nIndex

    End Sub
    Public Sub Event_PJDeleted(ByVal sPJobID As String)

        Dim sMessage As String

        sMessage = "[XGEM ==> EQ] OnPJDeleted : PJobID = " & sPJobID
        Call AddMessage(sMessage)
    End Sub

    ''' <summary>
    ''' Asks the operator whether to start the job by hand and answers with PJReqCommand: 1 when the
    ''' dialog confirms, 6 when it does not. Event_PJReqCommand maps those same numbers to
    ''' Pj_Processing and Pj_JobCanceled.
    ''' </summary>
    Public Sub Event_PJManualStartDisplay(ByVal sPJobID As String)
        Dim strMessage As String
        strMessage = "[XGEM ==> EQ] OnPJManualStartDisplay : PJobID = " & sPJobID
        Call AddMessage(strMessage)

        strMessage = String.Format("Do you want process job ({0})s manual start?", sPJobID)
        ' MessageBox.Show with only a text argument shows a single OK button, so this test passes
        ' whenever that box returns OK, and the real choice is made in DlgDisplay.
        If DialogResult.OK = MessageBox.Show(strMessage) Then
            DlgDisplay.SetDisplayType(strMessage)
            DlgDisplay.ShowDialog()
            ' bReulst is read only after ShowDialog returns, because ShowDialog blocks until the
            ' dialog closes.
            If DlgDisplay.bReulst Then
                '<---만약 show display의 return이 true면
                m_MainForm.m_XGem.PJReqCommand(1, sPJobID)
                Call AddMessage(String.Format("Send Manual start ok, {0} sPJobID={1}, command={2}", "PJReqCommand", sPJobID, 1))
            Else  '<---만약 show display의 return이 false면
                m_MainForm.m_XGem.PJReqCommand(6, sPJobID)
                Call AddMessage(String.Format("Send Manual start cancel, {0} sPJobID={1}, command={2}", "PJReqCommand", sPJobID, 6))
            End If
        End If

    End Sub
    ''' <summary>
    ''' Accepts every process-job command at once and then moves the job to the state matching the
    ''' command number, for example 2 gives Pausing and then Paused, and 6 gives JobCanceled.
    ''' </summary>
    Public Sub Event_PJReqCommand(ByVal nMsgID As Int64, ByVal sPJobID As String, ByVal nCommand As Int64)
        Dim nErrorCodes(1) As Int64
        Dim nResult As Int64
        Dim nErrorCount As Int64
        Dim ErrMsg(1) As String
        Dim sMessage As String

        sMessage = "[XGEM ==> EQ] OnPJReqCommand : MsgId = " & nMsgID & ", PJobID = " & sPJobID & ", Command = " & nCommand
        Call AddMessage(sMessage)

        ' nResult keeps its default of 0, so the accepting reply is always sent, with nErrorCount
        ' 0 and the two-element error arrays left empty.
        If nResult = 0 Then
            Call m_MainForm.m_XGem.PJRspCommand(nMsgID, nCommand, sPJobID, nResult, nErrorCount, nErrorCodes, ErrMsg)
            ' 임시 처리
            If nCommand = 1 Then
                ' Commands 1 and 3 both end in Pj_Processing (3); for 2, 4 and 5 the transitional
                ' state (6, 8, 9) is set before the final one (7, 10, 11). Any other command
                ' number gets the reply but no state change.
                Call m_MainForm.m_XGem.PJSetState(sPJobID, ePRJobState.Pj_Processing)
            ElseIf nCommand = 2 Then
                Call m_MainForm.m_XGem.PJSetState(sPJobID, ePRJobState.Pj_Pausing)
                Call m_MainForm.m_XGem.PJSetState(sPJobID, ePRJobState.Pj_Paused)
            ElseIf nCommand = 3 Then
                Call m_MainForm.m_XGem.PJSetState(sPJobID, ePRJobState.Pj_Processing)
            ElseIf nCommand = 4 Then
                Call m_MainForm.m_XGem.PJSetState(sPJobID, ePRJobState.Pj_Stopping)
                Call m_MainForm.m_XGem.PJSetState(sPJobID, ePRJobState.Pj_Stopped)
            ElseIf nCommand = 5 Then
                Call m_MainForm.m_XGem.PJSetState(sPJobID, ePRJobState.Pj_Aborting)
                Call m_MainForm.m_XGem.PJSetState(sPJobID, ePRJobState.Pj_Aborted)
            ElseIf nCommand = 6 Then
                Call m_MainForm.m_XGem.PJSetState(sPJobID, ePRJobState.Pj_JobCanceled)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Replies to a material-order request with the constant 1 whatever nMtrlOrder holds; the
    ''' return of PJRspSetMtrlOrder decides which log line is written.
    ''' </summary>
    Public Sub Event_PJReqSetMtrlOrder(ByVal nMsgID As Int64, ByVal nMtrlOrder As Int64)
        Dim sMessage As String
        Dim nMtrlCount As Int64
        Dim nResult As Int64
        Dim nRspResult As Int64

        sMessage = "[XGEM ==> EQ] OnPJReqSetMtrlOrder : MsgId = " & nMsgID & ", MtrlOrder = " & nMtrlOrder
        Call AddMessage(sMessage)

        nResult = False 'setResult
        nMtrlCount = 0 'SetMtrlCount

        nRspResult = m_MainForm.m_XGem.PJRspSetMtrlOrder(nMsgID, 1)

        If nRspResult = 0 Then
            Call AddMessage("[EQ ==> XGEM] Send PJRspSetMtrlOrder successfully")
        Else
            Call AddMessage("[EQ ==> XGEM] Fail to PJRspSetMtrlOrder (" & nRspResult & ")")
        End If
    End Sub
    ''' <summary>
    ''' Accepts every recipe-variable change: result 0, zero errors, and the empty two-element error
    ''' arrays are passed with that zero count. The parameter names and values are not examined or
    ''' logged.
    ''' </summary>
    Public Sub Event_PJReqSetRecipeVariable(ByVal nMsgID As Int64, ByVal sPJobID As String, ByVal nRcpCount As Int64, ByVal psRcpParName() As String, ByVal psRcpParValue() As String)
        Dim sMessage As String
        Dim nErrorCount As Int64
        Dim nResult As Int64
        Dim nErrorCodes(1) As Int64
        Dim ErrMsg(1) As String
        Dim nRspResult As Int64

        sMessage = "[XGEM ==> EQ] OnPJReqSetRecipeVariable : MsgId = " & nMsgID & ", PJobID = " & sPJobID & ", RcpCount = " & nRcpCount
        Call AddMessage(sMessage)

        nResult = 0
        nErrorCount = 0
        nRspResult = m_MainForm.m_XGem.PJRspSetRcpVariable(nMsgID, sPJobID, nResult, nErrorCount, nErrorCodes, ErrMsg)

        If nRspResult = 0 Then
            Call AddMessage("[EQ ==> XGEM] Send PJRspSetRcpVariable successfully")
        Else
            Call AddMessage("[EQ ==> XGEM] Fail to PJRspSetRcpVariable (" & nRspResult & ")")
        End If
    End Sub
    ''' <summary>
    ''' Accepts the start-method change for all nPJobCount jobs in one reply, passing psPJobID back
    ''' unchanged with result 0 and zero errors.
    ''' </summary>
    Public Sub Event_PJReqSetStartMethod(ByVal nMsgID As Int64, ByVal nPJobCount As Int64, ByVal psPJobID() As String, ByVal nProcessStart As Int64)
        Dim sMessage As String
        Dim nErrorCount As Int64
        Dim nResult As Int64
        Dim nErrorCodes(1) As Int64
        Dim ErrMsg(1) As String
        Dim nRspResult As Int64

        sMessage = "[XGEM ==> EQ] OnPJReqSetStartMethod : MsgId = " & nMsgID & ", nPJobCount = " & nPJobCount & ", ProcessStart = " & nProcessStart
        Call AddMessage(sMessage)

        nResult = 0
        nErrorCount = 0
        nRspResult = m_MainForm.m_XGem.PJRspSetStartMethod(nMsgID, nPJobCount, psPJobID, nResult, nErrorCount, nErrorCodes, ErrMsg)

        If nRspResult = 0 Then
            Call AddMessage("[EQ ==> XGEM] Send PJRspSetStartMethod successfully")
        Else
            Call AddMessage("[EQ ==> XGEM] Fail to PJRspSetStartMethod (" & nRspResult & ")")
        End If
    End Sub

    ''' <summary>
    ''' Jobs arrive as parallel per-job arrays indexed by nIndex, while materials and recipe
    ''' parameters from every job are packed back to back into shared arrays, each job's share given
    ''' by pnMtrlCount and pnRcpParCount.
    ''' </summary>
    Public Sub Event_PJReqVerify(ByVal nMsgID As Int64, ByVal nPJobCount As Int64, ByVal psPJobID() As String, ByVal pnMtrlFormat() As Int64, ByVal pnAutoStart() As Int64, ByVal pnMtrlOrder() As Int64, ByVal pnMtrlCount() As Int64, ByVal psMtrlID() As String, ByVal psSlotInfo() As String, ByVal pnRcpMethod() As Int64, ByVal psRcpID() As String, ByVal pnRcpParCount() As Int64, ByVal psRcpParName() As String, ByVal psRcpParValue() As String)
        Dim nIndex As Integer
        Dim nIndex2 As Integer
        Dim nMtrlCount As Int64
        Dim nRcpParCount As Int64
        Dim sMessage As String
        Dim pnErrorCodes() As Int64
        Dim nErrorCodes As Int64
        Dim nErrorCount As Int64
        Dim nResult As Int64

        Dim psErrorMsg() As String

        ' Running offsets into the packed material and parameter arrays. They start at 0 and are
        ' never reset between jobs. Example: counts of 2 and 3 use psMtrlID entries 0-1 for job 0
        ' and 2-4 for job 1.
        Dim nMtrlCntSearching As Integer
        Dim nRcpCntSearching As Integer


        sMessage = "[XGEM ==> EQ] OnPJReqVerify : MsgId = " & nMsgID & ", nPJobCount = " & nPJobCount

        Call AddMessage(sMessage)

        pnErrorCodes = Nothing
        psErrorMsg = Nothing

        For nIndex = 0 To nPJobCount - 1
            Call AddMessage("PRJobID=" & psPJobID(nIndex))
            Call AddMessage("MtrlFormat=" & pnMtrlFormat(nIndex))
            Call AddMessage("AutoStart=" & pnAutoStart(nIndex))
            Call AddMessage("MtrlOrder=" & pnMtrlOrder(nIndex))
            Call AddMessage("MtrlCount=" & pnMtrlCount(nIndex))

            nMtrlCount = pnMtrlCount(nIndex)

            ' The inner loop advances the shared offset, not nIndex2, so each job continues where
            ' the previous job stopped.
            For nIndex2 = 0 To nMtrlCount - 1
                Call AddMessage("CarrierID=" & psMtrlID(nMtrlCntSearching) & ", SlotInfo=" & psSlotInfo(nMtrlCntSearching))
                nMtrlCntSearching += 1
            Next nIndex2

            Call AddMessage("RcpMethod=" & pnRcpMethod(nIndex))
            Call AddMessage("RcpID=" & psRcpID(nIndex))

            nRcpParCount = pnRcpParCount(nIndex)

            For nIndex2 = 0 To nRcpParCount - 1
                Call AddMessage("Parname=" & psRcpParName(nRcpCntSearching) & ", ParValue=" & psRcpParValue(nRcpCntSearching))
                nRcpCntSearching += 1
            Next nIndex2
        Next nIndex

        nErrorCodes = 0
        nResult = 0
        ' Verifies every job with result 0 and Nothing for both error arrays; the return value
        ' lands in nErrorCount, and any nonzero value is logged as a failure code.
        nErrorCount = m_MainForm.m_XGem.PJRspVerify(nMsgID, nPJobCount, psPJobID, nErrorCodes, nResult, pnErrorCodes, psErrorMsg)

        If nErrorCount = 0 Then
            Call AddMessage("[EQ ==> XGEM] Send PJRspVerify successfully")
        Else
            Call AddMessage("[EQ ==> XGEM] Fail to PJRspVerify (" & nErrorCount & ")")
        End If
    End Sub

    ''' <summary>
    ''' Only logs the outcome of a PJReqCommand this side sent earlier, such as the one from
    ''' Event_PJManualStartDisplay or btnPJReqCommand_Click.
    ''' </summary>
    Public Sub Event_PJRspCommand(ByVal sPJobID As String, ByVal nCommand As Int64, ByVal nResult As Int64)
        'Ex. 여기에 요청한 PJReqCommand 에 대한 EQ의 응답을 출력한다.
        Dim sMessage As String

        sMessage = "[XGEM ==> EQ] OnPJRspCommand : PJobID = " & sPJobID & ", Command = " & nCommand & ", Result = " & nResult
        Call AddMessage(sMessage)
    End Sub

    Public Sub Event_PJRspCreate(ByVal sPJobID As String, ByVal nResult As Int64)
        Dim sMessage As String

        sMessage = "[XGEM ==> EQ] OnPJRspCreate : PJobID = " & sPJobID & ", Result = " & nResult
        Call AddMessage(sMessage)
    End Sub

    ''' <summary>
    ''' Answer to btnPJReqGetAllJobID_Click; lists each job ID from index 0 to nPJobCount-1, so the
    ''' array must hold at least that many.
    ''' </summary>
    Public Sub Event_PJRspGetAllJobID(ByVal nPJobCount As Int64, ByVal psPJobID() As String)
        Dim nIndex As Integer
        Dim sMessage As String

        sMessage = "[XGEM ==> EQ] OnPJRspGetAllJobID : PJobCount = " & nPJobCount
        Call AddMessage(sMessage)

        For nIndex = 0 To nPJobCount - 1
            Call AddMessage("PRJobID=" & psPJobID(nIndex))
        Next nIndex
    End Sub
    ''' <summary>
    ''' Answer to btnPJReqGetJob_Click, laid out and logged exactly like Event_PJCreated, with the
    ''' same array-length requirements.
    ''' </summary>
    Public Sub Event_PJRspGetJob(ByVal sPJobID As String, ByVal nMtrlFormat As Int64, ByVal nAutoStart As Int64, ByVal nMtrlOrder As Int64, ByVal nMtrlCount As Int64, ByVal psMtrlID() As String, ByVal psSlotInfo() As String, ByVal nRcpMethod As Int64, ByVal sRcpID As String, ByVal nRcpParCount As Int64, ByVal psRcpParName() As String, ByVal psRcpParValue() As String)
        Dim nIndex As Integer
        Dim sMessage As String

        sMessage = "[XGEM ==> EQ] OnPJRspGetJob : PJobID = " & sPJobID & ", MtrlFormat = " & nMtrlFormat & ", AutoStart = " & nAutoStart & ", MtrlOrder = " & nMtrlOrder & ", MtrlCount = " & nMtrlCount
        Call AddMessage(sMessage)

        For nIndex = 0 To nMtrlCount - 1
            Call AddMessage("CarrierID=" & psMtrlID(nIndex) & ", SlotInfo=" & psSlotInfo(nIndex))
        Next nIndex

        Call AddMessage("RecipeMethod=" & nRcpMethod & "RecipeID=" & sRcpID)

        For nIndex = 0 To nRcpParCount - 1
            Call AddMessage("RcpParName=" & psRcpParName(nIndex) & ", RcpParValue=" & psRcpParValue(nIndex))
        Next nIndex
    End Sub

    ''' <summary>
    ''' Answers the setup-start notification by calling PJSettingUpStart for the same job straight
    ''' away. It is the same call that btnPJSettingUpStart_Click makes by hand.
    ''' </summary>
    Public Sub Event_PJSettingUpStart(ByVal sPJobID As String)
        Dim sMessage As String
        Dim nResult As Int64

        sMessage = "[XGEM ==> EQ] OnPJSettingUpStart : PJobID = " & sPJobID
        Call AddMessage(sMessage)

        nResult = m_MainForm.m_XGem.PJSettingUpStart(sPJobID)

        If nResult = 0 Then
            Call AddMessage("[EQ ==> XGEM] Send PJSettingUpStart successfully")
        Else
            Call AddMessage("[EQ ==> XGEM] Fail to PJSettingUpStart (" & nResult & ")")
        End If
    End Sub

    ''' <summary>
    ''' The state is printed as its raw number, not as an ePRJobState name.
    ''' </summary>
    Public Sub Event_PJStateChanged(ByVal sPJobID As String, ByVal nState As Int64)
        Dim sMessage As String

        sMessage = "[XGEM ==> EQ] OnPJStateChanged : PJobID = " & sPJobID & ", State = " & nState
        Call AddMessage(sMessage)
    End Sub

    ''' <summary>
    ''' Every log line in this class passes through here, both from events and from button clicks.
    ''' </summary>
    Private Sub AddMessage(ByVal format As String)

        Dim sMessage As String

        ' When called from a thread other than the one owning m_lstMsg, this queues the same call
        ' on the UI thread with BeginInvoke and returns without waiting. The queued call then
        ' takes the Else branch.
        If m_lstMsg.InvokeRequired Then
            m_lstMsg.BeginInvoke(New AddMessageCallBack(AddressOf AddMessage), New Object() {[format]})
        Else
            ' The timestamp has hours, minutes, seconds and milliseconds, such as "[14:05:09 123]
            ' ", so lines within the same second can still be ordered.
            sMessage = DateTime.Now.ToString("[HH:mm:ss fff] ") & format
            m_lstMsg.Items.Add(sMessage)

            ' Only one line is added per call, so dropping the oldest line whenever the count
            ' passes 100 keeps the list at 100 lines at most. The 101st message removes the first
            ' one.
            If m_lstMsg.Items.Count > 100 Then
                m_lstMsg.Items.RemoveAt(0)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Builds a one-material, one-parameter job from the first row of inputs and asks XGem to
    ''' create it; the outcome of the request arrives later in Event_PJRspCreate.
    ''' </summary>
    Private Sub btnPJReqCreate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPJReqCreate.Click

        Dim nResult As Int64
        Dim sPJobID As String
        Dim nMtrlFormat As Int64
        Dim nAutoStart As Int64
        Dim nMtrlOrder As Int64
        Dim nMtrlCount As Int64
        Dim psMtrlID(0) As String
        Dim pnSlotInfo(0) As String
        Dim nRcpMethod As Int64
        Dim sRcpID As String
        Dim nRcpParCount As Int64
        Dim psRcpParName(0) As String
        Dim psRcpParValue(0) As String

        Dim Strtemp As String

        Try
            sPJobID = txtProcessJobID1.Text
            Strtemp = cmbMtrlFormat1.Text
            ' CInt throws InvalidCastException on non-numeric text, including an empty box. The
            ' Catch below then shows the message, and PJReqCreate is not called.
            nMtrlFormat = CInt(Strtemp)
            nAutoStart = cmbAutoStart1.SelectedIndex
            ' The material order is one-based: the first combo entry (index 0) is sent as 1.
            ' Auto-start, on the line above, sends the index unchanged.
            nMtrlOrder = cmbMtrlOrder1.SelectedIndex + 1
            ' The counts are fixed at 1 to match the one-element arrays declared with (0), which
            ' hold indexes 0 only.
            nMtrlCount = 1
            psMtrlID(0) = txtCarrierID1.Text
            pnSlotInfo(0) = txtSlotInfo1.Text
            nRcpMethod = CInt(txtRecipeMethod1.Text)
            sRcpID = txtRecipeID1.Text
            nRcpParCount = 1
            psRcpParName(0) = txtParamName1.Text
            psRcpParValue(0) = txtParamValue1.Text

            nResult = m_MainForm.m_XGem.PJReqCreate(sPJobID, nMtrlFormat, nAutoStart, nMtrlOrder, nMtrlCount, psMtrlID, _
                                                    pnSlotInfo, nRcpMethod, sRcpID, nRcpParCount, psRcpParName, psRcpParValue)

            If nResult = 0 Then
                Call AddMessage("[EQ ==> XGEM] Send PJReqCreate successfully")
            Else
                Call AddMessage("[EQ ==> XGEM] Fail to PJReqCreate (" & nResult & ")")
            End If
        Catch InvalidCast As InvalidCastException
            MessageBox.Show(InvalidCast.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The selected combo index is sent directly as the command number, so the list order defines
    ''' the numbers, and no selection sends -1.
    ''' </summary>
    Private Sub btnPJReqCommand_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPJReqCommand.Click
        Dim sPJobID As String
        Dim nCommand As Int64
        Dim nResult As Int64

        sPJobID = txtProcessJobID2.Text

        nCommand = cmbCommandValue2.SelectedIndex

        nResult = m_MainForm.m_XGem.PJReqCommand(nCommand, sPJobID)

        If nResult = 0 Then
            Call AddMessage("[EQ ==> XGEM] Send PJReqCommand successfully")
        Else
            Call AddMessage("[EQ ==> XGEM] Fail to PJReqCommand (" & nResult & ")")
        End If
    End Sub

    ''' <summary>
    ''' Sends the setup-start signal by hand for the job typed in this row.
    ''' </summary>
    Private Sub btnPJSettingUpStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPJSettingUpStart.Click
        Dim sPJobID As String
        Dim nResult As Int64

        sPJobID = txtProcessJobID3.Text

        nResult = m_MainForm.m_XGem.PJSettingUpStart(sPJobID)

        If nResult = 0 Then
            Call AddMessage("[EQ ==> XGEM] Send PJSettingUpStart successfully")
        Else
            Call AddMessage("[EQ ==> XGEM] Fail to PJSettingUpStart (" & nResult & ")")
        End If
    End Sub

    ''' <summary>
    ''' Reports that setup has finished for the typed job; no state is changed here.
    ''' </summary>
    Private Sub btnPJSettingUpCompt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPJSettingUpCompt.Click
        Dim sPJobID As String
        Dim nResult As Int64

        sPJobID = txtProcessJobID4.Text

        nResult = m_MainForm.m_XGem.PJSettingUpCompt(sPJobID)

        If nResult = 0 Then
            Call AddMessage("[EQ ==> XGEM] Send PJSettingUpCompt successfully")
        Else
            Call AddMessage("[EQ ==> XGEM] Fail to PJSettingUpCompt (" & nResult & ")")
        End If
    End Sub

    ''' <summary>
    ''' The combo index is sent as the state number, so its entries must follow ePRJobState order
    ''' from 0. For example, index 3 sends Pj_Processing, and no selection sends -1, which is
    ''' Pj_NoState.
    ''' </summary>
    Private Sub btnPJSetState_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPJSetState.Click
        Dim sPJobID As String
        Dim nState As Int64
        Dim nResult As Int64

        sPJobID = txtProcessJobID5.Text

        nState = cmbCommandValue5.SelectedIndex

        nResult = m_MainForm.m_XGem.PJSetState(sPJobID, nState)

        If nResult = 0 Then
            Call AddMessage("[EQ ==> XGEM] Send PJSetState successfully")
        Else
            Call AddMessage("[EQ ==> XGEM] Fail to PJSetState (" & nResult & ")")
        End If
    End Sub


    ''' <summary>
    ''' Same input handling as btnPJReqCreate_Click, using the sixth row of controls, but the job
    ''' data goes to PJSetJobInfo.
    ''' </summary>
    Private Sub btnPJSetJobInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPJSetJobInfo.Click
        Dim nResult As Int64
        Dim sPJobID As String
        Dim nMtrlFormat As Int64
        Dim nAutoStart As Int64
        Dim nMtrlOrder As Int64
        Dim nMtrlCount As Int64
        Dim psMtrlID(0) As String
        Dim pnSlotInfo(0) As String
        Dim nRcpMethod As Int64
        Dim sRcpID As String
        Dim nRcpParCount As Int64
        Dim psRcpParName(0) As String
        Dim psRcpParValue(0) As String

        Dim Strtemp As String

        Try
            sPJobID = txtProcessJobID6.Text
            Strtemp = cmbMaterialFormat6.Text
            nMtrlFormat = CInt(Strtemp)
            nAutoStart = cmbAutoStart6.SelectedIndex
            nMtrlOrder = cmbMaterialOrder6.SelectedIndex + 1
            nMtrlCount = 1
            psMtrlID(0) = txtCarrierID6.Text
            pnSlotInfo(0) = txtSlotInfo6.Text
            nRcpMethod = CInt(txtRecipeMethod6.Text)
            sRcpID = txtRecipeID6.Text
            nRcpParCount = 1
            psRcpParName(0) = txtParamName6.Text
            psRcpParValue(0) = txtParamValue6.Text

            nResult = m_MainForm.m_XGem.PJSetJobInfo(sPJobID, nMtrlFormat, nAutoStart, nMtrlOrder, nMtrlCount, psMtrlID, _
                                                    pnSlotInfo, nRcpMethod, sRcpID, nRcpParCount, psRcpParName, psRcpParValue)

            If nResult = 0 Then
                Call AddMessage("[EQ ==> XGEM] Send PJSetJobInfo successfully")
            Else
                Call AddMessage("[EQ ==> XGEM] Fail to PJSetJobInfo (" & nResult & ")")
            End If
        Catch InvalidCast As InvalidCastException
            MessageBox.Show(InvalidCast.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Only sends the request; the job data arrives later in Event_PJRspGetJob.
    ''' </summary>
    Private Sub btnPJReqGetJob_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPJReqGetJob.Click
        Dim sPJobID As String
        Dim nResult As Int64

        sPJobID = txtProcessJobID7.Text

        nResult = m_MainForm.m_XGem.PJReqGetJob(sPJobID)

        If nResult = 0 Then
            Call AddMessage("[EQ ==> XGEM] Send PJReqGetJob successfully")
        Else
            Call AddMessage("[EQ ==> XGEM] Fail to PJReqGetJob (" & nResult & ")")
        End If

    End Sub

    ''' <summary>
    ''' Deletes the job typed in this row; the log shows only the call's return code.
    ''' </summary>
    Private Sub btnPJDelJobInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPJDelJobInfo.Click
        Dim sPJobID As String
        Dim nResult As Int64

        sPJobID = txtProcessJobID8.Text

        nResult = m_MainForm.m_XGem.PJDelJobInfo(sPJobID)

        If nResult = 0 Then
            Call AddMessage("[EQ ==> XGEM] Send PJDelJobInfo successfully")
        Else
            Call AddMessage("[EQ ==> XGEM] Fail to PJDelJobInfo (" & nResult & ")")
        End If
    End Sub

    ''' <summary>
    ''' Takes no input and deletes every job; the log shows only the call's return code.
    ''' </summary>
    Private Sub btnPJDelAllJobInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPJDelAllJobInfo.Click
        Dim nResult As Int64

        nResult = m_MainForm.m_XGem.PJDelAllJobInfo()

        If nResult = 0 Then
            Call AddMessage("[EQ ==> XGEM] Send PJDelAllJobInfo successfully")
        Else
            Call AddMessage("[EQ ==> XGEM] Fail to PJDelAllJobInfo (" & nResult & ")")
        End If
    End Sub

    ''' <summary>
    ''' The job ID list arrives later in Event_PJRspGetAllJobID.
    ''' </summary>
    Private Sub btnPJReqGetAllJobID_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPJReqGetAllJobID.Click
        Dim nResult As Int64

        nResult = m_MainForm.m_XGem.PJReqGetAllJobID()

        If nResult = 0 Then
            Call AddMessage("[EQ ==> XGEM] Send PJReqGetAllJobID successfully")
        Else
            Call AddMessage("[EQ ==> XGEM] Fail to PJReqGetAllJobID (" & nResult & ")")
        End If
    End Sub

    ''' <summary>
    ''' Reads every job synchronously. PJGetAllJobInfo fills BufCount, which the per-field getters
    ''' then read by job index i, and GetPRJobClose is called once after the loop.
    ''' </summary>
    Private Sub btnPJGetAllJobInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPJGetAllJobInfo.Click
        Dim i As Integer
        Dim k As Integer
        Dim AutoStart As Long
        Dim CarrierCount As Long
        Dim MtrlFormat As Long
        Dim MtrlOrder As Long
        Dim PJobState As Long
        Dim PJCount As Long
        Dim RcpParamCount As Long
        Dim BufCount As Long

        ' Declared with upper bound 25, so each array has 26 slots, indexes 0 to 25, for carriers,
        ' slots and recipe parameters.
        Dim Carrier(25) As String
        Dim SlotInfo(25) As String

        Dim RcpParam(25) As String
        Dim RcpValue(25) As String

        Dim PRJobID As String = ""
        Dim RcpID As String = ""
        Dim ResultVal As Long

        ' The getters and GetPRJobClose run only when this returns 0; on failure, only the code is
        ' logged.
        ResultVal = m_MainForm.m_XGem.PJGetAllJobInfo(BufCount, PJCount)

        If ResultVal = 0 Then
            Call AddMessage("PJ Count by PJGetAllJobInfo:[" & PJCount & "]")
            For i = 0 To PJCount - 1
                Call m_MainForm.m_XGem.GetPRJobID(BufCount, i, PRJobID)
                Call AddMessage("PRJobID[" & PRJobID & "]")
                Call m_MainForm.m_XGem.GetPRJobState(BufCount, i, PJobState)
                Call AddMessage("PRJobState[" & PJobState & "]")
                Call m_MainForm.m_XGem.GetPRJobAutoStart(BufCount, i, AutoStart)
                Call AddMessage("AutoStart[" & AutoStart & "]")
                Call m_MainForm.m_XGem.GetPRJobMtrlFormat(BufCount, i, MtrlFormat)
                Call AddMessage("MtrlFormat[" & MtrlFormat & "]")
                Call m_MainForm.m_XGem.GetPRJobMtrlOrder(BufCount, i, MtrlOrder)
                Call AddMessage("MtrlOrder[" & MtrlOrder & "]")
                ' The carrier count is fetched first because GetPRJobCarrier takes it as the
                ' number of entries to fill, and the loop below uses it as its bound. The recipe
                ' parameters follow the same pattern.
                Call m_MainForm.m_XGem.GetPRJobCarrierCount(BufCount, i, CarrierCount)
                Call AddMessage("CarrierCount[" & CarrierCount & "]")
                Call m_MainForm.m_XGem.GetPRJobCarrier(BufCount, i, CarrierCount, Carrier, SlotInfo)
                For k = 0 To CarrierCount - 1
                    Call AddMessage("Carrier[" & k + 1 & "]" & "-[" & Carrier(k) & "]")
                    Call AddMessage("SlotInfo[" & k + 1 & "]" & "-[" & SlotInfo(k) & "]")
                Next
                Call m_MainForm.m_XGem.GetPRJobRcpID(BufCount, i, RcpID)
                Call AddMessage("RecipeID[" & RcpID & "]")
                Call m_MainForm.m_XGem.GetPRJobRcpParamCount(BufCount, i, RcpParamCount)
                Call AddMessage("RcpParamCount[" & RcpParamCount & "]")
                Call m_MainForm.m_XGem.GetPRJobRcpParam(BufCount, i, RcpParamCount, RcpParam, RcpValue)
                For k = 0 To RcpParamCount - 1
                    Call AddMessage("RecipeParamName[" & k + 1 & "]" & "-[" & RcpParam(k) & "]")
                    Call AddMessage("RecipeParamValue[" & k + 1 & "]" & "-[" & RcpValue(k) & "]")
                Next
            Next
            ' Called after all PJCount jobs have been read, with the same BufCount used by every
            ' getter.
            Call m_MainForm.m_XGem.GetPRJobClose(BufCount)
        Else
            Call AddMessage("[EQ ==> XGEM] Fail to PJGetAllJobInfo (" & ResultVal & ")")
        End If


    End Sub

    ''' <summary>
    ''' Double-clicking the log empties it; AddMessage then starts filling it again from zero.
    ''' </summary>
    Private Sub m_lstMsg_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles m_lstMsg.MouseDoubleClick
        m_lstMsg.Items.Clear()
    End Sub

    ''' <summary>
    ''' Cancelling the close and hiding the window keeps this instance alive, so its log and its
    ''' m_MainForm reference remain for later events.
    ''' </summary>
    Private Sub PJ_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        e.Cancel = True
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Reads the attributes of one process-job object in a fixed order: each GetAttrData positions
    ''' AttrData on an attribute, and each following Get...Item call reads the next item within it.
    ''' </summary>
    Private Sub btnGetAttribute_Click(sender As System.Object, e As System.EventArgs) Handles btnGetAttribute.Click
        Dim i As Integer
        Dim j As Integer
        Dim List1 As Long
        Dim List2 As Long
        Dim List3 As Long
        Dim AttrData As Long
        Dim MtrlCnt As Long
        ' Both arrays have two elements, but only element 0 is filled by the item reads and
        ' printed.
        Dim nVal(1) As Byte
        Dim nUintVal(1) As UInteger
        Dim PName As String = ""
        Dim ResultVal As Long

        nVal(0) = 0
        nUintVal(0) = 0

        '!!Notice!! We don't check the type of attribute. You should find the correct attribute data.
        ' ex) PauseEvent  : LIST - UINT4

        ResultVal = m_MainForm.m_XGem.OpenGEMObject(List1, "ProcessJob", txtAttrProcessJobID.Text)
        ' All attribute reads are skipped when opening the object returns a negative value.
        If ResultVal >= 0 Then
            ' PauseEvent is read as a list header whose count, for example 2, is followed by that
            ' many UINT4 event IDs.
            Call m_MainForm.m_XGem.GetAttrData(AttrData, List1, "PauseEvent")
            Call AddMessage("PauseEvent")
            Call m_MainForm.m_XGem.GetListItem(AttrData, List2)
            Call AddMessage("List " & List2)
            For i = 0 To List2 - 1
                Call m_MainForm.m_XGem.GetUint4Item(AttrData, nUintVal)
                Call AddMessage("  EventID " & nUintVal(0))
            Next i
            Call m_MainForm.m_XGem.GetAttrData(AttrData, List1, "PRJobState")
            Call m_MainForm.m_XGem.GetUint1Item(AttrData, nVal)
            Call AddMessage("PRJobState " & nVal(0))
            Call m_MainForm.m_XGem.GetAttrData(AttrData, List1, "PRMtlNameList")
            Call AddMessage("PRMtlNameList")
            Call m_MainForm.m_XGem.GetListItem(AttrData, List2)
            Call AddMessage("List " & List2)
            ' Each material entry is a list holding a string material ID and a list of UINT1 slot
            ' numbers, so the reads must follow that nesting exactly.
            For i = 0 To List2 - 1
                Call m_MainForm.m_XGem.GetListItem(AttrData, List3)
                Call AddMessage("  List " & List3)
                Call m_MainForm.m_XGem.GetStringItem(AttrData, PName)
                Call AddMessage("    MaterialID " & PName)
                Call m_MainForm.m_XGem.GetListItem(AttrData, List3)
                Call AddMessage("    List " & List3)
                For j = 0 To List3 - 1
                    Call m_MainForm.m_XGem.GetUint1Item(AttrData, nVal)
                    Call AddMessage("      SlotNO " & nVal(0))
                Next j
            Next i
            Call m_MainForm.m_XGem.GetAttrData(AttrData, List1, "PRMtlType")
            Call m_MainForm.m_XGem.GetUint1Item(AttrData, nVal)
            Call AddMessage("PRMtlType " & nVal(0))
            Call m_MainForm.m_XGem.GetAttrData(AttrData, List1, "PRProcessStart")
            Call m_MainForm.m_XGem.GetUint1Item(AttrData, nVal)
            Call AddMessage("PRProcessStart " & nVal(0))
            Call m_MainForm.m_XGem.GetAttrData(AttrData, List1, "PRRecipeMethod")
            Call m_MainForm.m_XGem.GetUint1Item(AttrData, nVal)
            Call AddMessage("PRRecipeMethod " & nVal(0))
            Call m_MainForm.m_XGem.GetAttrData(AttrData, List1, "RecID")
            Call m_MainForm.m_XGem.GetStringItem(AttrData, PName)
            Call AddMessage("RecID " & PName)
            Call m_MainForm.m_XGem.GetAttrData(AttrData, List1, "RecVariableList")
            Call AddMessage("RecVariableList")
            Call m_MainForm.m_XGem.GetListItem(AttrData, List2)
            Call AddMessage("List " & List2)
            For i = 0 To List2 - 1
                Call m_MainForm.m_XGem.GetListItem(AttrData, List3)
                Call AddMessage("  List " & List3)
                Call m_MainForm.m_XGem.GetStringItem(AttrData, PName)
                Call AddMessage("    Name " & PName)
                Call m_MainForm.m_XGem.GetStringItem(AttrData, PName)
                Call AddMessage("    Value " & PName)
            Next i
        End If
        ' CloseGEMObject is called with List1 whether or not the open succeeded.
        Call m_MainForm.m_XGem.CloseGEMObject(List1)
    End Sub
End Class
