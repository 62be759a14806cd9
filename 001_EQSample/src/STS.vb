''' <summary>
''' Logs the substrate-tracking notifications raised by the main EQSample form's XGem object, and
''' lets an operator drive that object from buttons. Each incoming Event_ method formats its
''' arguments into one log line. The Req events also answer at once through the matching STSRsp
''' call. Each button handler reads combo boxes, calls one STS method and logs whether it returned
''' 0. Logging goes through AddMessage, which moves the work onto the list box's UI thread and keeps
''' at most 100 timestamped lines. SetMainForm has to run before any Req event or click, because
''' every XGem call is reached through m_MainForm.
''' </summary>
Public Class STS

    ''' <summary>
    ''' Holds the form that owns the XGem object used throughout. It is Nothing until SetMainForm
    ''' runs, so a Req event or button click before then raises a NullReferenceException when
    ''' m_MainForm.m_XGem is read.
    ''' </summary>
    Private m_MainForm As EQSample
    ''' <summary>
    ''' ByRef does not change what is stored: the field keeps a reference to the same form object,
    ''' so it sees that form's current m_XGem.
    ''' </summary>
    Public Sub SetMainForm(ByRef main As EQSample)
        m_MainForm = main
    End Sub

#Region "Event"

    ''' <summary>
    ''' Only logs. The batch location state arrives as a number and is written unconverted: ID B1
    ''' with state 2 gives "BatchLocID = B1, State = 2".
    ''' </summary>
    Public Sub Event_STSBatchLocStateChanged(ByVal sBatchLocID As String, ByVal nState As Long)
        ' Concatenating with & turns the Long state into its decimal text, so no explicit
        ' conversion is needed.
        Dim sMsg As String = "[XGEM ==> EQ] OnSTSBatchLocStateChanged : BatchLocID = " & sBatchLocID & ", State = " & nState
        AddMessage(sMsg)
    End Sub

    ''' <summary>
    ''' Logs the expected SubstrateID and the ReadSubstID side by side, so any difference between
    ''' them shows up in the list.
    ''' </summary>
    Public Sub Event_STSConfirmDisplay(ByVal sSubstLocID As String, ByVal sSubstrateID As String, ByVal sReadSubstID As String)
        Dim sMsg As String = "[XGEM ==> EQ] OnSTSConfirmDisplay : SubstLocID = " & sSubstLocID & _
                             ", SubstrateID = " & sSubstrateID & ", ReadSubstID = " & sReadSubstID
        AddMessage(sMsg)
    End Sub

    ''' <summary>
    ''' Only the location and the expected ID are logged for a failed confirmation. This event
    ''' carries no read ID.
    ''' </summary>
    Public Sub Event_STSConfirmFailed(ByVal sSubstLocID As String, ByVal sSubstrateID As String)
        Dim sMsg As String = "[XGEM ==> EQ] OnSTSConfirmFailed : SubstLocID = " & sSubstLocID & ", SubstrateID = " & sSubstrateID
        AddMessage(sMsg)
    End Sub

    ''' <summary>
    ''' Same three fields as the confirm display event, logged in the same order so lines from both
    ''' can be compared.
    ''' </summary>
    Public Sub Event_STSConfirmSucceeded(ByVal sSubstLocID As String, ByVal sSubstrateID As String, ByVal sReadSubstID As String)

        Dim sMsg As String = "[XGEM ==> EQ] OnSTSConfirmSucceeded : SubstLocID = " & sSubstLocID & _
                             ", SubstrateID = " & sSubstrateID & ", ReadSubstID = " & sReadSubstID
        AddMessage(sMsg)
    End Sub

    ''' <summary>
    ''' Processing and reading changes share one shape: location, substrate and a numeric state that
    ''' is logged without translation.
    ''' </summary>
    Public Sub Event_STSProcessingChanged(ByVal sSubstLocID As String, ByVal sSubstrateID As String, ByVal nState As Long)
        Dim sMsg As String = "[XGEM ==> EQ] OnSTSProcessingChanged : SubstLocID = " & sSubstLocID & _
                             ", SubstrateID = " & sSubstrateID & ", State = " & nState
        AddMessage(sMsg)
    End Sub

    Public Sub Event_STSReadingChanged(ByVal sSubstLocID As String, ByVal sSubstrateID As String, ByVal nState As Long)
        Dim sMsg As String = "[XGEM ==> EQ] OnSTSReadingChanged : SubstLocID = " & sSubstLocID & _
                             ", SubstrateID = " & sSubstrateID & ", State = " & nState
        AddMessage(sMsg)
    End Sub

    ''' <summary>
    ''' Unlike the notification handlers, this request is answered. After logging, it replies
    ''' straight away on the same thread through STSRspCancelSubstrate, echoing nMsgID, the location
    ''' and the substrate ID.
    ''' </summary>
    Public Sub Event_STSReqCancelSubstrate(ByVal nMsgID As Long, ByVal sSubstLocID As String, ByVal sSubstrateID As String)
        Dim sMsg As String = "[XGEM ==> EQ] OnSTSReqCancelSubstrate : MsgId = " & nMsgID & ", SubstLocID = " & sSubstLocID & _
                             ", SubstrateID = " & sSubstrateID
        AddMessage(sMsg)

        ' Arrays declared with upper bound 1 have two elements, at indexes 0 and 1. That is why
        ' nNumError is 2: the count has to match the filled entries.
        Dim nErrCode(1) As Long
        Dim sErrText(1) As String
        ' The ack code is fixed at 1 and the two errors below are fixed sample values. The reply
        ' therefore never depends on which substrate the request names.
        Dim nAckCode As Long = 1
        Dim nNumError As Long = 2

        nErrCode(0) = 100
        sErrText(0) = "this is error1"
        nErrCode(1) = 200
        sErrText(1) = "this is error2"

        ' Only a return of 0 counts as sent. Any other value is shown in parentheses, so a return
        ' of -1 logs "Fail to Response Cancel Substrate (-1)".
        Dim nRet As Long = m_MainForm.m_XGem.STSRspCancelSubstrate(nMsgID, sSubstLocID, sSubstrateID, nAckCode, nNumError, nErrCode, sErrText)
        If nRet = 0 Then
            AddMessage("[EQ ==> XGEM] Send Response Cancel Substrate successfully")
        Else
            AddMessage("[EQ ==> XGEM] Fail to Response Cancel Substrate (" & nRet & ")")
        End If
    End Sub

    ''' <summary>
    ''' Same reply pattern as the cancel request: log, then answer through STSRspCreateSubstrate
    ''' with ack 1 and the same two sample errors.
    ''' </summary>
    Public Sub Event_STSReqCreateSubstrate(ByVal nMsgID As Long, ByVal sSubstLocID As String, ByVal sSubstrateID As String)
        Dim sMsg As String = "[XGEM ==> EQ] OnSTSReqCreateSubstrate : MsgId = " & nMsgID & ", SubstLocID = " & sSubstLocID & _
                             ", SubstrateID = " & sSubstrateID
        AddMessage(sMsg)

        Dim nErrCode(1) As Long
        Dim sErrText(1) As String
        Dim nAckCode As Long = 1
        Dim nNumError As Long = 2

        nErrCode(0) = 100
        sErrText(0) = "this is error1"
        nErrCode(1) = 200
        sErrText(1) = "this is error2"

        ' The request's nMsgID is passed back unchanged alongside the location and substrate it
        ' named.
        Dim nRet As Long = m_MainForm.m_XGem.STSRspCreateSubstrate(nMsgID, sSubstLocID, sSubstrateID, nAckCode, nNumError, nErrCode, sErrText)
        If nRet = 0 Then
            AddMessage("[EQ ==> XGEM] Send Response Create Substrate successfully")
        Else
            AddMessage("[EQ ==> XGEM] Fail to Response Create Substrate (" & nRet & ")")
        End If
    End Sub

    ''' <summary>
    ''' Same reply pattern again, sent through STSRspDeleteSubstrate with the fixed ack and error
    ''' lists.
    ''' </summary>
    Public Sub Event_STSReqDeleteSubstrate(ByVal nMsgID As Long, ByVal sSubstLocID As String, ByVal sSubstrateID As String)
        Dim sMsg As String = "[XGEM ==> EQ] OnSTSReqDeleteSubstrate : MsgId = " & nMsgID & ", SubstLocID = " & sSubstLocID & _
                             ", SubstrateID = " & sSubstrateID
        AddMessage(sMsg)

        Dim nErrCode(1) As Long
        Dim sErrText(1) As String
        Dim nAckCode As Long = 1
        Dim nNumError As Long = 2

        nErrCode(0) = 100
        sErrText(0) = "this is error1"
        nErrCode(1) = 200
        sErrText(1) = "this is error2"

        Dim nRet As Long = m_MainForm.m_XGem.STSRspDeleteSubstrate(nMsgID, sSubstLocID, sSubstrateID, nAckCode, nNumError, nErrCode, sErrText)
        If nRet = 0 Then
            AddMessage("[EQ ==> XGEM] Send Response Delete Substrate successfully")
        Else
            AddMessage("[EQ ==> XGEM] Fail to Response Delete Substrate (" & nRet & ")")
        End If
    End Sub

    Public Sub Event_STSRspProceedSubstrate(ByVal nMsgID As Long, ByVal sSubstLocID As String, ByVal sSubstrateID As String)
        ' Multi-Vendor Not supported yet
    End Sub

    ''' <summary>
    ''' Update requests also carry type, transport and processing states. These are only logged: the
    ''' reply is the same fixed ack and two errors as the other requests.
    ''' </summary>
    Public Sub Event_STSReqUpdateSubstrate(ByVal nMsgID As Long, ByVal sSubstLocID As String, ByVal sSubstrateID As String, _
                                           ByVal nSubstType As Long, ByVal nTransportState As Long, ByVal nProcessingState As Long)

        Dim sMsg As String = "[XGEM ==> EQ] OnSTSReqUpdateSubstrate : MsgId = " & nMsgID & ", SubstLocID = " & sSubstLocID & _
                             ", SubstrateID = " & sSubstrateID & ", SubstType = " & nSubstType & _
                             ", TransportState = " & nTransportState & ", ProcessingState = " & nProcessingState
        AddMessage(sMsg)

        Dim nErrCode(1) As Long
        Dim sErrText(1) As String
        Dim nAckCode As Long = 1
        Dim nNumError As Long = 2

        nErrCode(0) = 100
        sErrText(0) = "this is error1"
        nErrCode(1) = 200
        sErrText(1) = "this is error2"

        ' The incoming states play no part in the reply; only the message ID, location and
        ' substrate ID are echoed.
        Dim nRet As Long = m_MainForm.m_XGem.STSRspUpdateSubstrate(nMsgID, sSubstLocID, sSubstrateID, nAckCode, nNumError, nErrCode, sErrText)
        If nRet = 0 Then
            AddMessage("[EQ ==> XGEM] Send Response Update Substrate successfully")
        Else
            AddMessage("[EQ ==> XGEM] Fail to Response Update Substrate (" & nRet & ")")
        End If
    End Sub

    ''' <summary>
    ''' Carries the numeric result for a cancel. It is logged as is and changes nothing on the form.
    ''' </summary>
    Public Sub Event_STSRspCancelSubstrate(ByVal sSubstLocID As String, ByVal sSubstrateID As String, ByVal nResult As Long)
        Dim sMsg As String
        sMsg = "[XGEM ==> EQ] OnSTSRspCancelSubstrate : SubstLocID = " & sSubstLocID & _
                             ", SubstrateID = " & sSubstrateID & ", Result = " & nResult
        AddMessage(sMsg)
    End Sub

    Public Sub Event_STSRspCreateSubstrate(ByVal sSubstLocID As String, ByVal sSubstrateID As String, ByVal nResult As Long)
        Dim sMsg As String
        sMsg = "[XGEM ==> EQ] OnSTSRspCreateSubstrate : SubstLocID = " & sSubstLocID & _
                             ", SubstrateID = " & sSubstrateID & ", Result = " & nResult
        AddMessage(sMsg)
    End Sub

    Public Sub Event_STSRspDeleteSubstrate(ByVal sSubstLocID As String, ByVal sSubstrateID As String, ByVal nResult As Long)
        Dim sMsg As String
        sMsg = "[XGEM ==> EQ] OnSTSRspDeleteSubstrate : SubstLocID = " & sSubstLocID & _
                             ", SubstrateID = " & sSubstrateID & ", Result = " & nResult
        AddMessage(sMsg)
    End Sub

    ''' <summary>
    ''' Location state changes carry no substrate ID, only the location and a numeric state.
    ''' </summary>
    Public Sub Event_STSSubstLocStateChanged(ByVal sSubstLocID As String, ByVal nState As Long)
        Dim sMsg As String = "[XGEM ==> EQ] OnSTSSubstLocStateChanged : SubstLocID = " & sSubstLocID & ", State = " & nState
        AddMessage(sMsg)
    End Sub

    ''' <summary>
    ''' Creation notices carry the full state triple. It is written on one line in the order type,
    ''' transport, processing.
    ''' </summary>
    Public Sub Event_STSSubstrateCreated(ByVal sSubstLocID As String, ByVal sSubstrateID As String, _
                                         ByVal nSubstType As Long, ByVal nTransportState As Long, ByVal nProcessingState As Long)

        Dim sMsg As String = "[XGEM ==> EQ] OnSTSSubstrateCreated : SubstLocID = " & sSubstLocID & _
                             ", SubstrateID = " & sSubstrateID & _
                             ", SubstType = " & nSubstType & _
                             ", TransportState = " & nTransportState & _
                             ", ProcessingState = " & nProcessingState
        AddMessage(sMsg)
    End Sub

    ''' <summary>
    ''' Only the substrate ID arrives here, so the log line names no location.
    ''' </summary>
    Public Sub Event_STSSubstrateDeleted(ByVal sSubstrateID As String)
        Dim sMsg As String = "[XGEM ==> EQ] OnSTSSubstrateDeleted : SubstrateID = " & sSubstrateID
        AddMessage(sMsg)
    End Sub

    ''' <summary>
    ''' Logs a transport change as location, substrate and a numeric state.
    ''' </summary>
    Public Sub Event_STSTransportChanged(ByVal sSubstLocID As String, ByVal sSubstrateID As String, ByVal nState As Long)
        Dim sMsg As String = "[XGEM ==> EQ] OnSTSTransportChanged : SubstLocID = " & sSubstLocID & _
                             ", SubstrateID = " & sSubstrateID & ", State = " & nState
        AddMessage(sMsg)
    End Sub


#End Region

#Region "Internal Functions of Window Form"

    ''' <summary>
    ''' Has the same signature as AddMessage, so the method can be queued back onto the UI thread as
    ''' itself.
    ''' </summary>
    Delegate Sub AddMessageCallBack(ByVal format As String)
    ''' <summary>
    ''' The single logging path for this form, safe to call from the threads that raise XGem events
    ''' as well as from the UI thread.
    ''' </summary>
    Private Sub AddMessage(ByVal format As String)
        ' Windows Forms controls may only be touched on the thread that created them. A call from
        ' any other thread is therefore re-posted to the thread that owns m_lstMsg.
        If m_lstMsg.InvokeRequired Then
            Dim CallBack As New AddMessageCallBack(AddressOf AddMessage)
            ' BeginInvoke queues the call and returns without waiting, so the event thread is not
            ' blocked. The queued call re-enters AddMessage on the UI thread and takes the Else
            ' branch. The timestamp therefore reflects when the UI thread runs it, not when the
            ' event arrived.
            m_lstMsg.BeginInvoke(CallBack, format)
        Else
            ' The prefix is hours, minutes, seconds and milliseconds: 14:05:09.042 becomes
            ' "[14:05:09 042] " followed by the message.
            Dim sMsg As String = Date.Now.ToString("[HH:mm:ss fff] ") & format
            m_lstMsg.Items.Add(sMsg)
            ' Keeps the log bounded. Adding the 101st line removes index 0, the oldest, so the
            ' list holds 100 lines after every add.
            If m_lstMsg.Items.Count > 100 Then
                m_lstMsg.Items.RemoveAt(0)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads the first combo pair through Text rather than the selection. A typed value not in the
    ''' list is sent as is, and an empty box sends an empty string.
    ''' </summary>
    Private Sub btnSetSubstrateLocInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetSubstrateLocInfo.Click


        Dim sSubstLocID As String = cmbSubstLocID1.Text
        Dim sSubstrateID As String = cmbSubstID1.Text

        Dim nRet As Long = m_MainForm.m_XGem.STSSetSubstLocationInfo(sSubstLocID, sSubstrateID)
        If nRet = 0 Then
            AddMessage("[EQ ==> XGEM] Send Set Substrate Location Info successfully")
        Else
            AddMessage("[EQ ==> XGEM] Fail to Set Substrate Location Info (" & nRet & ")")
        End If
    End Sub

    ''' <summary>
    ''' Shares cmbSubstID1 with the substrate location button, so both buttons send the same
    ''' substrate ID against different kinds of location.
    ''' </summary>
    Private Sub btnSetBatchLocInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetBatchLocInfo.Click


        Dim sBatchLocID As String = cmbBatchLocID1.Text
        Dim sSubstrateID As String = cmbSubstID1.Text
        Dim nRet As Long = m_MainForm.m_XGem.STSSetBatchLocationInfo(sBatchLocID, sSubstrateID)
        If nRet = 0 Then
            AddMessage("[EQ ==> XGEM] Send Set Batch Location Info successfully")
        Else
            AddMessage("[EQ ==> XGEM] Fail to Set Batch Location Info (" & nRet & ")")
        End If
    End Sub

    ''' <summary>
    ''' Single-substrate transport update: location and ID come from the second combo pair, the
    ''' state from cmbState2.
    ''' </summary>
    Private Sub btnSetTransportState_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetTransportState.Click

        Dim sSubstLocID As String = cmbSubstLocID2.Text
        Dim sSubstrateID As String = cmbSubstID2.Text
        ' The state number is the combo position. The items are listed 0, 1, 2 in order, so "1 -
        ' AtWork" gives 1. With nothing selected, SelectedIndex is -1 and that is what gets sent.
        Dim nTransportState As Long = cmbState2.SelectedIndex
        Dim nRet As Long = m_MainForm.m_XGem.STSSetTransport(sSubstLocID, sSubstrateID, nTransportState)
        If nRet = 0 Then
            AddMessage("[EQ ==> XGEM] Send Set Transport State successfully")
        Else
            AddMessage("[EQ ==> XGEM] Fail to Set Transport State (" & nRet & ")")
        End If
    End Sub

    ''' <summary>
    ''' Sends one transport state for two fixed location and substrate pairs in a single call. Only
    ''' the state comes from the form.
    ''' </summary>
    Private Sub btnSetBatchTransportState_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetBatchTransportState.Click


        ' nCount tells the call how many entries of each array to use. It matches the two slots
        ' that arrays declared with bound 1 provide.
        Dim nCount As Long = 2
        Dim sSubstLocID(1) As String
        Dim sSubstrateID(1) As String
        Dim nTransportState As Long
        Dim nRet As Long

        ' Entry 0 of sSubstLocID pairs with entry 0 of sSubstrateID, and likewise for entry 1, so
        ' the arrays must stay aligned by index.
        sSubstLocID(0) = "SUBLOC01"
        sSubstrateID(0) = "SUBSTID.01"
        sSubstLocID(1) = "SUBLOC02"
        sSubstrateID(1) = "SUBSTID.02"
        ' Reuses cmbState2 from the single transport button, so both buttons send whatever that
        ' combo shows, or -1 with no selection.
        nTransportState = cmbState2.SelectedIndex

        nRet = m_MainForm.m_XGem.STSSetBatchTransport(nCount, sSubstLocID, sSubstrateID, nTransportState)
        If nRet = 0 Then
            AddMessage("[EQ ==> XGEM] Send Set Batch Transport State successfully")
        Else
            AddMessage("[EQ ==> XGEM] Fail to Set Batch Transport State (" & nRet & ")")
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the transport button for processing state, using the third combo pair.
    ''' </summary>
    Private Sub btnSetProcessingState_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetProcessingState.Click

        Dim sSubstLocID As String = cmbSubstLocID3.Text
        Dim sSubstrateID As String = cmbSubstID3.Text
        ' As with transport, the state number is the position of the selected item in cmbState3.
        Dim nProcessingState As Long = cmbState3.SelectedIndex
        Dim nRet As Long = m_MainForm.m_XGem.STSSetProcessing(sSubstLocID, sSubstrateID, nProcessingState)
        If nRet = 0 Then
            AddMessage("[EQ ==> XGEM] Send Set Processing State successfully")
        Else
            AddMessage("[EQ ==> XGEM] Fail to Set Processing State (" & nRet & ")")
        End If
    End Sub

    ''' <summary>
    ''' Same two fixed pairs as the batch transport button. The processing state is taken from
    ''' cmbState3.
    ''' </summary>
    Private Sub btnSetBatchProcessingState_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetBatchProcessingState.Click


        Dim nCount As Long = 2
        Dim sSubstLocID(1) As String
        Dim sSubstrateID(1) As String
        Dim nProcessingState As Long
        Dim nRet As Long

        sSubstLocID(0) = "SUBLOC01"
        sSubstrateID(0) = "SUBSTID.01"
        sSubstLocID(1) = "SUBLOC02"
        sSubstrateID(1) = "SUBSTID.02"
        nProcessingState = cmbState3.SelectedIndex

        nRet = m_MainForm.m_XGem.STSSetBatchProcessing(nCount, sSubstLocID, sSubstrateID, nProcessingState)
        If nRet = 0 Then
            AddMessage("[EQ ==> XGEM] Send Set Batch Processing State successfully")
        Else
            AddMessage("[EQ ==> XGEM] Fail to Set Batch Processing State (" & nRet & ")")
        End If
    End Sub

    ''' <summary>
    ''' Takes no input from the form and asks for no confirmation before calling
    ''' STSDelAllSubstrateInfo.
    ''' </summary>
    Private Sub btnDeleteAllSubstrateInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteAllSubstrateInfo.Click
        Dim nRet As Long
        nRet = m_MainForm.m_XGem.STSDelAllSubstrateInfo()
        If nRet = 0 Then
            AddMessage("[EQ ==> XGEM] Send Delete All Substrate successfully")
        Else
            AddMessage("[EQ ==> XGEM] Fail to Delete All Substrate (" & nRet & ")")
        End If
    End Sub

    ''' <summary>
    ''' Needs only the substrate ID; no location is passed.
    ''' </summary>
    Private Sub btnDeleteSubstrateInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteSubstrateInfo.Click


        Dim sSubstrateID As String = cmbSubstID4.Text
        Dim nRet As Long
        nRet = m_MainForm.m_XGem.STSDelSubstrateInfo(sSubstrateID)
        If nRet = 0 Then
            AddMessage("[EQ ==> XGEM] Send Delete Substrate Info successfully")
        Else
            AddMessage("[EQ ==> XGEM] Fail to Delete Substrate Info (" & nRet & ")")
        End If
    End Sub

    ''' <summary>
    ''' Sends all three states in one call. Each number is the selected index of its own combo, so
    ''' any combo without a selection contributes -1.
    ''' </summary>
    Private Sub btnSetSubstrateInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetSubstrateInfo.Click

        Dim sSubstLocID As String = cmbSubstLocID5.Text
        Dim sSubstrateID As String = cmbSubstID5.Text
        Dim nTransportState As Long = cmbTransportState5.SelectedIndex
        Dim nProcessingState As Long = cmbProcessingState5.SelectedIndex
        Dim nReadingState As Long = cmbReadingState5.SelectedIndex
        Dim nRet As Long = m_MainForm.m_XGem.STSSetSubstrateInfo(sSubstLocID, sSubstrateID, nTransportState, nProcessingState, nReadingState)
        If nRet = 0 Then
            AddMessage("[EQ ==> XGEM] Send Set Substrate Info successfully")
        Else
            AddMessage("[EQ ==> XGEM] Fail to Set Substrate Info (" & nRet & ")")
        End If
    End Sub

    ''' <summary>
    ''' Takes only the substrate ID from cmbSubstID6 and logs the return code.
    ''' </summary>
    Private Sub btnSetMaterialArrived_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetMaterialArrived.Click


        Dim sSubstrateID As String = cmbSubstID6.Text
        Dim nRet As Long
        nRet = m_MainForm.m_XGem.STSSetMaterialArrived(sSubstrateID)
        If nRet = 0 Then
            AddMessage("[EQ ==> XGEM] Send Set Material Arrived successfully")
        Else
            AddMessage("[EQ ==> XGEM] Fail to Set Material Arrived (" & nRet & ")")
        End If
    End Sub

    ''' <summary>
    ''' A return of 0 is logged as sent. The handler does not wait for any reply.
    ''' </summary>
    Private Sub btnRequestCreateSubstrate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRequestCreateSubstrate.Click

        Dim sSubstLocID As String = cmbSubstLocID7.Text
        Dim sSubstrateID As String = cmbSubstID7.Text
        Dim nRet As Long = m_MainForm.m_XGem.STSReqCreateSubstrate(sSubstLocID, sSubstrateID)
        If nRet = 0 Then
            AddMessage("[EQ ==> XGEM] Send Request Create Substrate successfully")
        Else
            AddMessage("[EQ ==> XGEM] Fail to Request Create Substrate (" & nRet & ")")
        End If
    End Sub

    ''' <summary>
    ''' Same shape as the create request, using the eighth combo pair.
    ''' </summary>
    Private Sub btnRequestCancelSubstrate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRequestCancelSubstrate.Click

        Dim sSubstLocID As String = cmbSubstLocID8.Text
        Dim sSubstrateID As String = cmbSubstID8.Text
        Dim nRet As Long = m_MainForm.m_XGem.STSReqCancelSubstrate(sSubstLocID, sSubstrateID)
        If nRet = 0 Then
            AddMessage("[EQ ==> XGEM] Send Request Cancel Substrate successfully")
        Else
            AddMessage("[EQ ==> XGEM] Fail to Request Cancel Substrate (" & nRet & ")")
        End If
    End Sub

    ''' <summary>
    ''' Besides location and expected ID, this request sends the ID read from cmbReadSubstID9.
    ''' </summary>
    Private Sub btnRequestProceedSubstrate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRequestProceedSubstrate.Click

        Dim sSubstLocID As String = cmbSubstLocID9.Text
        Dim sSubstrateID As String = cmbSubstID9.Text
        Dim sReadSubstID As String = cmbReadSubstID9.Text
        Dim nRet As Long = m_MainForm.m_XGem.STSReqProceedSubstrate(sSubstLocID, sSubstrateID, sReadSubstID)
        If nRet = 0 Then
            AddMessage("[EQ ==> XGEM] Send Request Proceed Substrate successfully")
        Else
            AddMessage("[EQ ==> XGEM] Fail to Request Proceed Substrate (" & nRet & ")")
        End If
    End Sub

    ''' <summary>
    ''' Same shape as the create and cancel requests, using the tenth combo pair.
    ''' </summary>
    Private Sub btnRequestDeleteSubstrate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRequestDeleteSubstrate.Click

        Dim sSubstLocID As String = cmbSubstLocID10.Text
        Dim sSubstrateID As String = cmbSubstID10.Text
        Dim nRet As Long = m_MainForm.m_XGem.STSReqDeleteSubstrate(sSubstLocID, sSubstrateID)
        If nRet = 0 Then
            AddMessage("[EQ ==> XGEM] Send Request Delete Substrate successfully")
        Else
            AddMessage("[EQ ==> XGEM] Fail to Request Delete Substrate (" & nRet & ")")
        End If
    End Sub

    ''' <summary>
    ''' Sends the expected ID, the read ID and a result code together for one location.
    ''' </summary>
    Private Sub btnSetSubstrateID_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetSubstrateID.Click

        Dim sSubstLocID As String = cmbSubstLocID11.Text
        Dim sSubstrateID As String = cmbSubstID11.Text
        Dim sReadSubstrateID As String = cmbSubstReadID11.Text
        ' The result code is the index of the selected item in cmbResult, so the list order
        ' defines the numbers sent, and -1 goes out with no selection.
        Dim nResult As Long = cmbResult.SelectedIndex
        Dim nRet As Long = m_MainForm.m_XGem.STSSetSubstrateID(sSubstLocID, sSubstrateID, sReadSubstrateID, nResult)
        If nRet = 0 Then
            AddMessage("[EQ ==> XGEM] Send Set Substrate ID successfully")
        Else
            AddMessage("[EQ ==> XGEM] Fail to Set Substrate ID (" & nRet & ")")
        End If
    End Sub

    ''' <summary>
    ''' Opens a result handle only to report how many substrates it holds, then closes it without
    ''' reading any item. The close runs whatever ret is.
    ''' </summary>
    Private Sub btnGetAllSubstrateInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetAllSubstrateInfo.Click
        Dim ret As Long
        Dim hGet As Long
        Dim cntItem As Long
        ' hGet and cntItem are filled by the call. As VB Long locals they start at 0.
        ret = m_MainForm.m_XGem.STSGetAllSubstrateInfo(hGet, cntItem)
        ' This line is written before ret is looked at, so its Ret value, not the word
        ' successfully, shows whether the call worked.
        AddMessage("STSGetAllSubstrateInfo successfully (Count : " & cntItem & ")" & " Ret=" & ret)
        m_MainForm.m_XGem.GetSubstrateClose(hGet)
    End Sub

    ''' <summary>
    ''' Walks every entry in a fresh result handle and logs each substrate ID, reading by zero-based
    ''' index.
    ''' </summary>
    Private Sub btnGetSubstrateID_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetSubstrateID.Click
        Dim i As Integer
        Dim cntItem As Long
        Dim ret As Long
        Dim hGet As Long
        Dim sStr As String = ""

        ret = m_MainForm.m_XGem.STSGetAllSubstrateInfo(hGet, cntItem)
        AddMessage("STSGetAllSubstrateInfo successfully (Count : " & cntItem & ")" & " Ret=" & ret)

        ' Only a 0 return lets the handle be read. On failure both the loop and the close are
        ' skipped.
        If ret = 0 Then
            ' Indexes run from 0 to cntItem - 1. With cntItem 3 it reads 0, 1 and 2; with cntItem
            ' 0 the range is 0 To -1 and the body never runs.
            For i = 0 To cntItem - 1
                ' ret is reused for each item, so a failed index is logged and the loop goes on to
                ' the next one.
                ret = m_MainForm.m_XGem.GetSubstrateID(hGet, i, sStr)
                If ret = 0 Then
                    AddMessage("Get Substrate ID successfully (Index : " & i & ")" & " Ret=" & ret)
                    AddMessage("    Substrate ID : " & sStr)
                Else
                    AddMessage("Fail to Get Substrate ID successfully (Index : " & i & ")" & " Ret=" & ret)
                End If
            Next
            ' Stays after the loop because every GetSubstrateID call reads through hGet.
            m_MainForm.m_XGem.GetSubstrateClose(hGet)
        Else
            AddMessage("[EQ ==> XGEM] Fail to Get All Substrate Information")
        End If
    End Sub

    ''' <summary>
    ''' Same walk as the ID button, but each index is read with GetSubstrateLocID.
    ''' </summary>
    Private Sub btnGetSubstrateLocID_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetSubstrateLocID.Click
        Dim i As Integer
        Dim cntItem As Long
        Dim ret As Long
        Dim hGet As Long
        Dim sStr As String = ""

        ret = m_MainForm.m_XGem.STSGetAllSubstrateInfo(hGet, cntItem)
        AddMessage("STSGetAllSubstrateInfo successfully (Count : " & cntItem & ")" & " Ret=" & ret)

        If ret = 0 Then
            For i = 0 To cntItem - 1
                ret = m_MainForm.m_XGem.GetSubstrateLocID(hGet, i, sStr)
                If ret = 0 Then
                    AddMessage("Get Substrate LocID successfully (Index : " & i & ")" & " Ret=" & ret)
                    AddMessage("    Substrate LocID : " & sStr)
                Else
                    AddMessage("Fail to Get Substrate LocID successfully (Index : " & i & ")" & " Ret=" & ret)
                End If
            Next
            m_MainForm.m_XGem.GetSubstrateClose(hGet)
        Else
            AddMessage("[EQ ==> XGEM] Fail to Get All Substrate Information")
        End If
    End Sub

    ''' <summary>
    ''' Same walk again, reading three states per index instead of a string.
    ''' </summary>
    Private Sub btnGetSubstrateState_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetSubstrateState.Click
        Dim i As Integer
        Dim cntItem As Long
        Dim ret As Long
        Dim hGet As Long
        Dim ProcessState As Long
        Dim TransportState As Long
        Dim ReadingState As Long
        ret = m_MainForm.m_XGem.STSGetAllSubstrateInfo(hGet, cntItem)
        AddMessage("STSGetAllSubstrateInfo successfully (Count : " & cntItem & ")" & " Ret=" & ret)
        If ret = 0 Then
            For i = 0 To cntItem - 1
                ' The states come back through output arguments in the order transport,
                ' processing, reading. The log line below prints them in that same order.
                ret = m_MainForm.m_XGem.GetSubstrateState(hGet, i, TransportState, ProcessState, ReadingState)
                If ret = 0 Then
                    AddMessage("Get Substrate State successfully (Index : " & i & ")" & " Ret=" & ret)
                    AddMessage("    Substrate TransportState:" & TransportState & _
                               ", ProcessingState:" & ProcessState & _
                               ", ReadingState:" & ReadingState)
                Else
                    AddMessage("Fail to Get Substrate State successfully (Index : " & i & ")" & " Ret=" & ret)
                End If
            Next
            m_MainForm.m_XGem.GetSubstrateClose(hGet)
        Else
            AddMessage("[EQ ==> XGEM] Fail to Get All Substrate Information")
        End If
    End Sub

    ''' <summary>
    ''' Double-clicking the log empties it; the 100-line cap in AddMessage then starts counting from
    ''' zero.
    ''' </summary>
    Private Sub m_lstMsg_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles m_lstMsg.MouseDoubleClick
        m_lstMsg.Items.Clear()
    End Sub

    ''' <summary>
    ''' Cancelling the close and hiding keeps this form object alive. It can be shown again, and
    ''' events keep logging into the hidden list.
    ''' </summary>
    Private Sub STS_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        e.Cancel = True
        Me.Hide()
    End Sub

#End Region

    ''' <summary>
    ''' Opens the Substrate object whose ID is typed in txtAttrSubstrateID and reads a fixed set of
    ''' attributes one at a time, logging each value. It then closes the object.
    ''' </summary>
    Private Sub btnGetAttribute_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetAttribute.Click

        ' Uint1 attributes are read into this array, and only bData(0) is logged.
        Dim bData(1) As Byte
        Dim i As Integer
        Dim cntItem As Long
        Dim cntData As Long
        Dim ret As Long
        Dim hList As Long
        Dim hTemp As Long
        Dim hObj As Long
        Dim iData(1) As UInteger
        Dim str As String = ""

        bData(0) = 0
        iData(0) = 0

        ' Open Substrate Object
        ret = m_MainForm.m_XGem.OpenGEMObject(hObj, "Substrate", txtAttrSubstrateID.Text)
        ' Here success is ret >= 0, unlike the = 0 checks elsewhere. When the open fails no
        ' attribute is read, but CloseGEMObject after End If still runs with whatever hObj holds.
        If ret >= 0 Then
            ' Get AcquiredID
            m_MainForm.m_XGem.GetAttrData(hTemp, hObj, "AcquiredID")
            ' Each GetAttrData call overwrites hTemp, so a value has to be pulled out before the
            ' next attribute is requested. str is reused for every string attribute.
            m_MainForm.m_XGem.GetStringItem(hTemp, str)
            AddMessage("AcquiredID " & str)

            ' Get BatchLocID
            m_MainForm.m_XGem.GetAttrData(hTemp, hObj, "BatchLocID")
            m_MainForm.m_XGem.GetStringItem(hTemp, str)
            AddMessage("BatchLocID " & str)

            ' Get LotID
            m_MainForm.m_XGem.GetAttrData(hTemp, hObj, "LotID")
            m_MainForm.m_XGem.GetStringItem(hTemp, str)
            AddMessage("LotID " & str)

            ' Get MaterialStatus
            m_MainForm.m_XGem.GetAttrData(hTemp, hObj, "MaterialStatus")
            ' A Uint1 value lands in bData and only element 0 is printed: a value of 3 logs
            ' "MaterialStatus 3".
            m_MainForm.m_XGem.GetUint1Item(hTemp, bData)
            AddMessage("MaterialStatus " & bData(0))

            ' Get SubstDestination
            m_MainForm.m_XGem.GetAttrData(hTemp, hObj, "SubstDestination")
            m_MainForm.m_XGem.GetStringItem(hTemp, str)
            AddMessage("SubstDestination " & str)

            ' Get SubstHistory
            m_MainForm.m_XGem.GetAttrData(hTemp, hObj, "SubstHistory")
            AddMessage("SubstHistory : ...")
            ' SubstHistory is read as a nested list. The first GetListItem gives the entry count,
            ' then each entry is a list followed by three strings, LocID, TimeIn and TimeOut,
            ' taken from hTemp in that order.
            m_MainForm.m_XGem.GetListItem(hTemp, cntData)
            AddMessage("List " & cntData)
            ' With cntData 0 no entry is read. With 2, the sequence list, string, string, string
            ' runs twice.
            For i = 0 To cntData - 1
                ' cntItem is only logged. The loop reads three strings per entry whatever count it
                ' reports.
                m_MainForm.m_XGem.GetListItem(hTemp, cntItem)
                AddMessage("  List " & cntItem)

                ' Get LocID
                m_MainForm.m_XGem.GetStringItem(hTemp, str)
                AddMessage("    LocID " & str)

                ' Get TimeIn
                m_MainForm.m_XGem.GetStringItem(hTemp, str)
                AddMessage("    TimeIn " & str)

                ' Get TimeOut
                m_MainForm.m_XGem.GetStringItem(hTemp, str)
                AddMessage("    TimeOut " & str)
            Next

            ' Get SubstIDStatus
            m_MainForm.m_XGem.GetAttrData(hTemp, hObj, "SubstIDStatus")
            ' After the history list, reading returns to flat attributes, each fetched through a
            ' new GetAttrData into hTemp.
            m_MainForm.m_XGem.GetUint1Item(hTemp, bData)
            AddMessage("SubstIDStatus " & bData(0))

            ' Get SubstLocID
            m_MainForm.m_XGem.GetAttrData(hTemp, hObj, "SubstLocID")
            m_MainForm.m_XGem.GetStringItem(hTemp, str)
            AddMessage("SubstLocID " & str)

            ' Get SubstPosInBatch
            m_MainForm.m_XGem.GetAttrData(hTemp, hObj, "SubstPosInBatch")
            ' Position in batch is read as a Uint1 like the status fields, and bData(0) is logged.
            m_MainForm.m_XGem.GetUint1Item(hTemp, bData)
            AddMessage("SubstPosInBatch " & bData(0))

            ' Get SubstProcState
            m_MainForm.m_XGem.GetAttrData(hTemp, hObj, "SubstProcState")
            m_MainForm.m_XGem.GetUint1Item(hTemp, bData)
            AddMessage("SubstProcState " & bData(0))

            ' Get SubstSource
            m_MainForm.m_XGem.GetAttrData(hTemp, hObj, "SubstSource")
            m_MainForm.m_XGem.GetStringItem(hTemp, str)
            AddMessage("SubstSource " & str)

            ' Get SubstState
            m_MainForm.m_XGem.GetAttrData(hTemp, hObj, "SubstState")
            m_MainForm.m_XGem.GetUint1Item(hTemp, bData)
            AddMessage("SubstState " & bData(0))

            ' Get SubstType
            m_MainForm.m_XGem.GetAttrData(hTemp, hObj, "SubstType")
            m_MainForm.m_XGem.GetUint1Item(hTemp, bData)
            AddMessage("SubstType " & bData(0))

            ' Get SubstUsage
            m_MainForm.m_XGem.GetAttrData(hTemp, hObj, "SubstUsage")
            m_MainForm.m_XGem.GetUint1Item(hTemp, bData)
            AddMessage("SubstUsage " & bData(0))

        End If

        ' Close Substrate Object
        m_MainForm.m_XGem.CloseGEMObject(hObj)
    End Sub
End Class
