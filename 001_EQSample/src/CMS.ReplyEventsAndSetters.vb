' Logs carrier-related notices coming from the m_MainForm.m_XGem object, and sends carrier, load
' port and slot map calls to that object when buttons are clicked. Every path ends in AddMessage,
' which stamps each line with the time, moves the write onto the list's own thread when needed and
' keeps at most 100 lines in m_lstMsg. Each click handler reads its inputs from a numbered group
' of combo boxes, mostly passing SelectedIndex as the numeric code. It makes one call, then logs
' success when the call returns 0 and the returned code otherwise. Only the slot map verify notice
' leads to further calls: it shows DlgValid modally and then sends a proceed or a cancel. The
' three carrier lookup handlers open a carrier list with CMSGetAllCarrierInfo, read one entry by
' index and close the handle with GetCarrierClose.
Partial Public Class CMS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Like the other notice handlers before Event_CMSSlotMapVerifyDisplay, this only writes its
    ''' arguments as one log line and changes no state. The [XGEM ==&gt; EQ] tag sets these incoming
    ''' lines apart from the [EQ ==&gt; XGEM] lines that the click handlers write.
    ''' </summary>
    Public Sub Event_CMSRspCancelBind(ByVal sLocID As String, ByVal sCarrierID As String, ByVal nResult As Long)
        AddMessage("[XGEM ==> EQ] OnCMSRspCancelBind : LocID = " & sLocID & ", CarrierID = " & sCarrierID & ", Result = " & nResult)
    End Sub

    Public Sub Event_CMSRspCancelCarrier(ByVal sLocID As String, ByVal sCarrierID As String, ByVal nResult As Long)
        AddMessage("[XGEM ==> EQ] OnCMSRspCancelCarrier : LocID = " & sLocID & ", CarrierID = " & sCarrierID & ", Result = " & nResult)
    End Sub

    Public Sub Event_CMSRspCarrierIn(ByVal sLocID As String, ByVal sCarrierID As String, ByVal nResult As Long)
        AddMessage("[XGEM ==> EQ] OnCMSRspCarrierIn : LocID = " & sLocID & ", CarrierID = " & sCarrierID & ", Result = " & nResult)
    End Sub

    Public Sub Event_CMSRspCarrierOut(ByVal sLocID As String, ByVal sCarrierID As String, ByVal nResult As Long)
        AddMessage("[XGEM ==> EQ] OnCMSRspCarrierOut : LocID = " & sLocID & ", CarrierID = " & sCarrierID & ", Result = " & nResult)
    End Sub

    Public Sub Event_CMSRspCarrierReCreate(ByVal sLocID As String, ByVal sCarrierID As String, ByVal nResult As Long)
        AddMessage("[XGEM ==> EQ] OnCMSRspCarrierReCreate : LocID = " & sLocID & ", CarrierID = " & sCarrierID & ", Result = " & nResult)
    End Sub

    Public Sub Event_CMSRspChangeAccess(ByVal nMode As Long, ByVal sLocID As String, ByVal nResult As Long)
        AddMessage("[XGEM ==> EQ] OnCMSRspChangeAccess : Mode = " & nMode & ", LocID = " & sLocID & ", Result = " & nResult)
    End Sub

    Public Sub Event_CMSRspChangeServiceStatus(ByVal sLocID As String, ByVal nState As Long, ByVal nResult As Long)
        AddMessage("[XGEM ==> EQ] OnCMSRspChangeServiceStatus : LocID = " & sLocID & ", State = " & nState & ", Result = " & nResult)
    End Sub

    ''' <summary>
    ''' Only location, carrier and count reach the log. The lot and substrate arrays, sUsage and
    ''' nResult are accepted but not written.
    ''' </summary>
    Public Sub Event_CMSRspProceedCarrier(ByVal sLocID As String, ByVal sCarrierID As String, ByVal nCount As Long, ByVal psLotID() As String, ByVal psSubstrateID() As String, ByVal sUsage As String, ByVal nResult As Long)
        AddMessage("[XGEM ==> EQ] OnCMSRspProceedCarrier : LocID = " & sLocID & ", CarrierID = " & sCarrierID & ", Count = " & nCount)
    End Sub

    ''' <summary>
    ''' Only the scalar fields are logged. The two ID arrays and sUsage are not written, so nCount
    ''' is the only trace of how many entries arrived.
    ''' </summary>
    Public Sub Event_CMSServiceReceived(ByVal nService As Long, ByVal sLocID As String, ByVal sCarrierID As String, ByVal sSlotMap As String, ByVal nCount As Long, ByVal psLotID() As String, ByVal psSubstrateID() As String, ByVal sUsage As String)
        AddMessage("[XGEM ==> EQ] OnCMSServiceReceived : Service = " & nService & ", LocID = " & sLocID & ", CarrierID = " & sCarrierID & ", SlotMap = " & sSlotMap & ", Count = " & nCount)

    End Sub

    Public Sub Event_CMSSlotMapStatusChanged(ByVal sLocID As String, ByVal nState As Long, ByVal sCarrierID As String)
        AddMessage("[XGEM ==> EQ] OnCMSSlotMapStatusChanged : LocID = " & sLocID & ", State = " & nState & ", CarrierID = " & sCarrierID)
    End Sub

    ''' <summary>
    ''' Unlike the other notices, this one blocks on a modal dialog and can send a follow-up
    ''' request. The handler does not return until the user closes DlgValid.
    ''' </summary>
    Public Sub Event_CMSSlotMapVerifyDisplay(ByVal sLocID As String, ByVal sCarrierID As String, ByVal nType As Long, ByVal sSlotMap As String, ByVal sRealMap As String, ByVal nResult As Long)

        AddMessage("[XGEM ==> EQ] OnCMSSlotMapVerifyDisplay : LocID = " & sLocID & ", CarrierID = " & sCarrierID & ", Type = " & nType & _
                    ", SlotMap = " & sSlotMap & ", RealMap = " & sRealMap & ", Result = " & nResult)

        ' Each array holds one unset element. They go with a count of 0 in the proceed call below,
        ' so they exist only to fill its array parameters.
        Dim psLotID(0) As String
        Dim psSubstrateID(0) As String

        AddMessage(String.Format("Execute CMSReqProceedCarrier() or CMSReqCancelCarrier"))

        ' The dialog is seeded before it opens with the event's location and carrier and with the
        ' measured map (sRealMap, not sSlotMap).
        DlgValid.m_sLoadport = sLocID
        DlgValid.m_sCarrierId = sCarrierID
        DlgValid.m_sSlotMap = sRealMap
        DlgValid.ShowDialog()

        ' Values are read back from DlgValid after it closes, and nothing is sent unless bResult
        ' is True. The carrier ID and slot map that are sent come from the dialog's fields, while
        ' the location still comes from the event. A command other than proceed or cancel sends
        ' nothing.
        If DlgValid.bResult = True Then
            If DlgValid.m_eCommand = CMS_COMMAND.REQ_PROCEED_COMMAND Then
                ' Proceed goes with count 0, the one-element arrays and usage "PRODUCT". Its
                ' return code is neither checked nor logged here.
                m_MainForm.m_XGem.CMSReqProceedCarrier(sLocID, DlgValid.m_sCarrierId, DlgValid.m_sSlotMap, 0, psLotID, psSubstrateID, "PRODUCT")
            ElseIf DlgValid.m_eCommand = CMS_COMMAND.REQ_CANCEL_COMMAND Then
                m_MainForm.m_XGem.CMSReqCancelCarrier(sLocID, DlgValid.m_sCarrierId)
            End If
        End If
    End Sub

    Public Sub Event_CMSSubstrateCountChanged(ByVal sCarrierID As String, ByVal nSubstCount As Long)
        AddMessage("[XGEM ==> EQ] OnCMSSubstrateCountChanged : CarrierID = " & sCarrierID & ", SubstCount = " & nSubstCount)
    End Sub

    Public Sub Event_CMSTransferStateChanged(ByVal sLocID As String, ByVal nState As Long)
        AddMessage("[XGEM ==> EQ] OnCMSTransferStateChanged : LocID = " & sLocID & ", State = " & nState)
    End Sub

    Public Sub Event_CMSUsageChanged(ByVal sCarrierID As String, ByVal sUsage As String)
        AddMessage("[XGEM ==> EQ] OnCMSUsageChanged : CarrierID = " & sCarrierID & ", Usage = " & sUsage)
    End Sub

    Private Sub AddMessage(ByVal format As String)
        ' AddMessage is called from both the notice handlers and the click handlers, so it may run
        ' off the UI thread. BeginInvoke re-posts the same call with the same text to m_lstMsg's
        ' thread and returns without waiting. The timestamp is therefore taken when the re-posted
        ' call runs, not when the text was produced.
        If m_lstMsg.InvokeRequired Then
            m_lstMsg.BeginInvoke(New AddMessageCallBack(AddressOf AddMessage), New Object() {format})
        Else

            Dim strData As String
            ' Example line: "[14:05:09 123] [EQ ==> XGEM] Send Request Bind successfully".
            strData = DateTime.Now.ToString("[HH:mm:ss fff] ") & format

            m_lstMsg.Items.Add(strData)

            ' The list is trimmed after each add, so it holds at most 100 lines. The 101st add
            ' raises the count to 101 and drops index 0, the oldest line.
            If m_lstMsg.Items.Count > 100 Then m_lstMsg.Items.RemoveAt(0)
        End If
    End Sub

#Region "--Basic Command"

    ''' <summary>
    ''' Sends all five load port fields in one call from the first combo group. The three state
    ''' fields pass SelectedIndex unchanged, so the item order in each list must match the codes the
    ''' call expects, and a combo with nothing selected sends -1.
    ''' </summary>
    Private Sub btnSetLPInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetLPInfo.Click
        Dim nErr As Long
        Dim sLocID As String
        Dim nTransferState As Long
        Dim nAccessMode As Long
        Dim nReservationState As Long
        Dim nAssociationState As Long
        Dim sCarrierID As String

        sLocID = cmbLocID.Text
        ' The fifth list item (index 4) sends 100 instead of 4, while indices 0 to 3 pass through.
        ' So index 2 sends 2 and index 4 sends 100.
        If cmbTransferState.SelectedIndex = 4 Then
            nTransferState = 100
        Else
            nTransferState = cmbTransferState.SelectedIndex
        End If
        nAccessMode = cmbAccessMode.SelectedIndex
        nReservationState = cmbReservationState.SelectedIndex
        nAssociationState = cmbAssociationState.SelectedIndex
        sCarrierID = cmbCarrierID.Text

        nErr = m_MainForm.m_XGem.CMSSetLPInfo(sLocID, nTransferState, nAccessMode, nReservationState, nAssociationState, sCarrierID)

        ' A return of zero means accepted, and any other value is logged as the error code. For
        ' example, a return of 5 logs "Fail to Set Loadport Info (5)". Every click handler below
        ' follows the same rule.
        If nErr = 0 Then
            AddMessage("[EQ ==> XGEM] Send Set Loadport Info successfully")
        Else
            AddMessage("[EQ ==> XGEM] Fail to Set Loadport Info (" & nErr & ")")
        End If
    End Sub

    Private Sub btnSetCarrierLocationInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetCarrierLocationInfo.Click
        Dim nErr As Long
        Dim sLocID As String
        Dim sCarrierID As String

        sLocID = cmbLocID.Text
        sCarrierID = cmbCarrierID.Text

        nErr = m_MainForm.m_XGem.CMSSetCarrierLocationInfo(sLocID, sCarrierID)

        If nErr = 0 Then
            AddMessage("[EQ ==> XGEM] Send Set Carrier Location Info successfully")
        Else
            AddMessage("[EQ ==> XGEM] Fail to Set Carrier Location Info (" & nErr & ")")
        End If
    End Sub

    ''' <summary>
    ''' The presence sensor and carrier on/off buttons both read cmbLocID2 and cmbSensorState2, so
    ''' one selection drives either call. The state sent is the raw SelectedIndex.
    ''' </summary>
    Private Sub btnSetPresenceSensor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetPresenceSensor.Click
        Dim nErr As Long
        Dim sLocID As String
        Dim nState As Long

        sLocID = cmbLocID2.Text
        nState = cmbSensorState2.SelectedIndex

        nErr = m_MainForm.m_XGem.CMSSetPresenceSensor(sLocID, nState)

        If nErr = 0 Then
            AddMessage("[EQ ==> XGEM] Send Set Presence Sensor successfully")
        Else
            AddMessage("[EQ ==> XGEM] Fail to Set Presence Sensor (" & nErr & ")")
        End If
    End Sub

    Private Sub btnSetCarrierOnOff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetCarrierOnOff.Click
        Dim nErr As Long
        Dim sLocID As String
        Dim nState As Long

        sLocID = cmbLocID2.Text
        nState = cmbSensorState2.SelectedIndex

        nErr = m_MainForm.m_XGem.CMSSetCarrierOnOff(sLocID, nState)

        If nErr = 0 Then
            AddMessage("[EQ ==> XGEM] Send Set Carrier OnOff successfully")
        Else
            AddMessage("[EQ ==> XGEM] Fail to Set Carrier OnOff (" & nErr & ")")
        End If
    End Sub

    Private Sub btnSetPIOSignalState_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetPIOSignalState.Click
        Dim nErr As Long
        Dim sLocID As String
        Dim nSignal As Long
        Dim nState As Long

        sLocID = cmbLocID3.Text
        ' The list's lines are numbered from 1, its index from 0.
        nSignal = cmbSignal3.SelectedIndex + 1
        nState = cmbState.SelectedIndex

        nErr = m_MainForm.m_XGem.CMSSetPIOSignalState(sLocID, nSignal, nState)

        If nErr = 0 Then
            AddMessage("[EQ ==> XGEM] Send Set PIO Signal State successfully")
        Else
            AddMessage("[EQ ==> XGEM] Fail to Set PIO Signal State (" & nErr & ")")
        End If
    End Sub

    ''' <summary>
    ''' Ready to load and ready to unload take only the location from cmbLocID4; no carrier or state
    ''' is passed.
    ''' </summary>
    Private Sub btnSetReadyToLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetReadyToLoad.Click
        Dim nErr As Long
        Dim sLocID As String

        sLocID = cmbLocID4.Text

        nErr = m_MainForm.m_XGem.CMSSetReadyToLoad(sLocID)

        If nErr = 0 Then
            AddMessage("[EQ ==> XGEM] Send Set Ready To Load successfully")
        Else
            AddMessage("[EQ ==> XGEM] Fail to Set Ready To Load (" & nErr & ")")
        End If
    End Sub

    Private Sub btnSetReadyToUnload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetReadyToUnload.Click
        Dim nErr As Long
        Dim sLocID As String

        sLocID = cmbLocID4.Text

        nErr = m_MainForm.m_XGem.CMSSetReadyToUnload(sLocID)

        If nErr = 0 Then
            AddMessage("[EQ ==> XGEM] Send Set Ready To Unload successfully")
        Else
            AddMessage("[EQ ==> XGEM] Fail to Set Ready To Unload (" & nErr & ")")
        End If
    End Sub

    ''' <summary>
    ''' The state passed is the raw cmbState5 index, sent together with the carrier from
    ''' cmbCarrierID5.
    ''' </summary>
    Private Sub btnSetCarrierAccessing_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetCarrierAccessing.Click
        Dim nErr As Long
        Dim sLocID As String
        Dim nState As Long
        Dim sCarrierID As String

        sLocID = cmbLocID5.Text
        nState = cmbState5.SelectedIndex
        sCarrierID = cmbCarrierID5.Text

        nErr = m_MainForm.m_XGem.CMSSetCarrierAccessing(sLocID, nState, sCarrierID)

        If nErr = 0 Then
            AddMessage("[EQ ==> XGEM] Send Set Carrier Accessing successfully")
        Else
            AddMessage("[EQ ==> XGEM] Fail to et Carrier Accessing (" & nErr & ")")
        End If
    End Sub

    ''' <summary>
    ''' Shares the cmbLocID6, cmbCarrierID6 and cmbResult6 controls with btnSlotMap_Click. The
    ''' result sent is the raw index of cmbResult6.
    ''' </summary>
    Private Sub btnSetCarrierID_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetCarrierID.Click
        Dim nErr As Long
        Dim sLocID As String
        Dim sSlotMap As String
        Dim sCarrierID As String
        Dim nResult As Long

        sLocID = cmbLocID6.Text
        sSlotMap = txtSlotMap.Text
        sCarrierID = cmbCarrierID6.Text
        nResult = cmbResult6.SelectedIndex

        nErr = m_MainForm.m_XGem.CMSSetCarrierID(sLocID, sCarrierID, nResult)

        If nErr = 0 Then
            AddMessage("[EQ ==> XGEM] Send Set Carrier ID successfully")
        Else
            AddMessage("[EQ ==> XGEM] Fail to Set Carrier ID (" & nErr & ")")
        End If
    End Sub

    ''' <summary>
    ''' Sends the text of txtSlotMap exactly as typed, with no check on its length or characters. It
    ''' goes with the same location, carrier and result as the carrier ID button.
    ''' </summary>
    Private Sub btnSlotMap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSlotMap.Click
        Dim nErr As Long
        Dim sLocID As String
        Dim sSlotMap As String
        Dim sCarrierID As String
        Dim nResult As Long

        sLocID = cmbLocID6.Text
        sSlotMap = txtSlotMap.Text
        sCarrierID = cmbCarrierID6.Text
        nResult = cmbResult6.SelectedIndex

        nErr = m_MainForm.m_XGem.CMSSetSlotMap(sLocID, sSlotMap, sCarrierID, nResult)

        If nErr = 0 Then
            AddMessage("[EQ ==> XGEM] Send Set SlotMap successfully")
        Else
            AddMessage("[EQ ==> XGEM] Fail to Set SlotMap (" & nErr & ")")
        End If
    End Sub

#End Region

#Region "--CMS Request Command"

    ''' <summary>
    ''' Note the argument order: here the carrier comes before the slot map, while CMSSetSlotMap
    ''' takes the slot map before the carrier.
    ''' </summary>
    Private Sub btnRequestBind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRequestBind.Click
        Dim nErr As Long
        Dim sLocID As String
        Dim sSlotMap As String
        Dim sCarrierID As String

        sLocID = cmbLocID7.Text
        sSlotMap = txtSlotMap7.Text
        sCarrierID = cmbCarrierID7.Text

        nErr = m_MainForm.m_XGem.CMSReqBind(sLocID, sCarrierID, sSlotMap)

        If nErr = 0 Then
            AddMessage("[EQ ==> XGEM] Send Request Bind successfully")
        Else
            AddMessage("[EQ ==> XGEM] Fail to Request Bind (" & nErr & ")")
        End If
    End Sub

    Private Sub btnRequestCancelBind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRequestCancelBind.Click
        Dim nErr As Long
        Dim sLocID As String
        Dim sCarrierID As String

        sLocID = cmbLocID7.Text
        sCarrierID = cmbCarrierID7.Text

        nErr = m_MainForm.m_XGem.CMSReqCancelBind(sLocID, sCarrierID)

        If nErr = 0 Then
            AddMessage("[EQ ==> XGEM] Send Request Cancel Bind successfully")
        Else
            AddMessage("[EQ ==> XGEM] Fail to Request Cancel Bind (" & nErr & ")")
        End If
    End Sub

    ''' <summary>
    ''' Sends fixed sample data rather than form input: an empty slot map, count 3, three lot IDs,
    ''' three substrate IDs and usage "SampleTest". Only the location and carrier come from the
    ''' form.
    ''' </summary>
    Private Sub btnRequestProceedCarrier_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRequestProceedCarrier.Click
        Dim nErr As Long
        Dim sLocID As String
        Dim sSlotMap As String
        Dim sCarrierID As String
        Dim nCount As Long
        ' Upper bound 2 gives each array exactly three elements, matching nCount = 3.
        Dim psLotID(2) As String
        Dim psSubstrateID(2) As String
        Dim sUsage As String

        sLocID = cmbLocID8.Text
        sCarrierID = cmbCarrierID8.Text

        sSlotMap = ""
        nCount = 3
        psLotID(0) = "Lot01"
        psLotID(1) = "Lot02"
        psLotID(2) = "Lot03"

        psSubstrateID(0) = "Substrate01"
        psSubstrateID(1) = "Substrate02"
        psSubstrateID(2) = "Substrate03"
        sUsage = "SampleTest"

        nErr = m_MainForm.m_XGem.CMSReqProceedCarrier(sLocID, sCarrierID, sSlotMap, nCount, psLotID, psSubstrateID, sUsage)

        If nErr = 0 Then
            AddMessage("[EQ ==> XGEM] Send Request Proceed Carrier successfully")
        Else
            AddMessage("[EQ ==> XGEM] Fail to Request Proceed Carrier (" & nErr & ")")
        End If
    End Sub

    Private Sub btnRequestCancelCarrier_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRequestCancelCarrier.Click
        Dim nErr As Long
        Dim sLocID As String
        Dim sCarrierID As String

        sLocID = cmbLocID8.Text
        sCarrierID = cmbCarrierID8.Text

        nErr = m_MainForm.m_XGem.CMSReqCancelCarrier(sLocID, sCarrierID)

        If nErr = 0 Then
            AddMessage("[EQ ==> XGEM] Send Request Cancel Carrier successfully")
        Else
            AddMessage("[EQ ==> XGEM] Fail to Request Cancel Carrier (" & nErr & ")")
        End If
    End Sub

    Private Sub btnReqChangeServiceStatus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReqChangeServiceStatus.Click
        Dim nErr As Long
        Dim sLocID As String
        Dim nState As String

        sLocID = cmbLocID9.Text

        ' Uses the same index-4-to-100 mapping as the transfer state in btnSetLPInfo_Click: index
        ' 4 sends 100, and indices 0 to 3 pass through.
        If cmbState9.SelectedIndex = 4 Then
            nState = 100
        Else
            nState = cmbState9.SelectedIndex
        End If

        nErr = m_MainForm.m_XGem.CMSReqChangeServiceStatus(sLocID, nState)

        If nErr = 0 Then
            AddMessage("[EQ ==> XGEM] Send Request Change Service Status successfully")
        Else
            AddMessage("[EQ ==> XGEM] Fail to Request Change Service Status (" & nErr & ")")
        End If
    End Sub

    Private Sub btnRequestChangeAccess_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRequestChangeAccess.Click
        Dim nErr As Long
        Dim sLocID As String
        Dim nMode As Long

        sLocID = cmbLocID10.Text
        nMode = cmbState10.SelectedIndex

        ' CMSReqChangeAccess takes the mode first and the location second, the reverse of the
        ' order used by the other calls.
        nErr = m_MainForm.m_XGem.CMSReqChangeAccess(nMode, sLocID)

        If nErr = 0 Then
            AddMessage("[EQ ==> XGEM] Send Request Change Access successfully")
        Else
            AddMessage("[EQ ==> XGEM] Fail to Request Change Access (" & nErr & ")")
        End If
    End Sub

#End Region

#Region "--Carrier Information"
    Private Sub btnDeleteCarrierInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteCarrierInfo.Click
        Dim nErr As Long
        Dim sCarrierID As String

        sCarrierID = cmbCarrierID11.Text

        nErr = m_MainForm.m_XGem.CMSDelCarrierInfo(sCarrierID)

        If nErr = 0 Then
            AddMessage("[EQ ==> XGEM] Send Delete Carrier Info successfully")
        Else
            AddMessage("[EQ ==> XGEM] Fail to Delete Carrier Info (" & nErr & ")")
        End If
    End Sub

    Private Sub btnDeleteAllCarrierInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteAllCarrierInfo.Click
        Dim nErr As Long

        nErr = m_MainForm.m_XGem.CMSDelAllCarrierInfo

        If nErr = 0 Then
            AddMessage("[EQ ==> XGEM] Send Delete All Carrier Info successfully")
        Else
            AddMessage("[EQ ==> XGEM] Fail to Delete All Carrier Info (" & nErr & ")")
        End If
    End Sub

    ''' <summary>
    ''' Registers a fixed 25-slot carrier at the chosen location. Access, reservation and
    ''' association are all 0, usage is empty, and the final slot map is 25 identical "3"
    ''' characters, one per slot.
    ''' </summary>
    Private Sub btnSetCarrierInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetCarrierInfo.Click
        Dim nErr As Long
        Dim nIndex As Integer
        Dim nAccessMode As Long
        Dim nReservationState As Long
        Dim nAssociationState As Long
        Dim nCount As Long
        ' Upper bound 24 gives 25 elements, indices 0 to 24, matching nCount = 25 and the slot map
        ' length.
        Dim psLotID(24) As String
        Dim psSubstrateID(24) As String
        Dim sCarrierID As String
        Dim sLocID As String
        Dim sUsage As String
        Dim sFinalSlotMap As String

        sLocID = cmbLocID12.Text
        sCarrierID = cmbCarrierID12.Text

        nAccessMode = 0
        nReservationState = 0
        nAssociationState = 0

        sFinalSlotMap = "3333333333333333333333333"
        sUsage = ""
        nCount = 25

        For nIndex = 0 To 24
            ' + binds tighter than &, so the number in the text is 1-based. With carrier "C1",
            ' nIndex 0 gives "Lot1" and "C1-1", and nIndex 24 gives "Lot25" and "C1-25".
            psLotID(nIndex) = "Lot" & nIndex + 1
            psSubstrateID(nIndex) = sCarrierID & "-" & nIndex + 1
        Next

        nErr = m_MainForm.m_XGem.CMSSetCarrierInfo(sCarrierID, sLocID, nAccessMode, nReservationState, nAssociationState, sFinalSlotMap, nCount, psLotID, psSubstrateID, sUsage)

        If nErr = 0 Then
            AddMessage("[EQ ==> XGEM] Set Carrier Info successfully")
        Else
            AddMessage("[EQ ==> XGEM] Fail to Set Carrier Info (" & nErr & ")")
        End If
    End Sub

    ''' <summary>
    ''' The lookup runs in three steps that must keep their order: open the carrier list, read one
    ''' entry by index, then release the handle with GetCarrierClose. The handle is closed on both
    ''' the early return and the normal path after a successful open.
    ''' </summary>
    Private Sub btnGetCarrierID_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetCarrierID.Click
        Try
            Dim hData As Long
            Dim nCount As Long
            Dim sCarrierID As String
            Dim nIndex As Long
            Dim sIndex As String
            Dim nErr As Long

            sIndex = txtCarrierIndex.Text
            ' Only the first character of the text is used, so "12" reads as index 1. An empty or
            ' non-digit character makes CInt throw InvalidCastException, which the Catch shows in
            ' a message box.
            nIndex = CInt(Mid(sIndex, 1, 1))

            sCarrierID = ""
            ' The call fills hData with a handle to the list and nCount with its length. The log
            ' line below is written before nErr is checked, so its trailing code is what shows
            ' whether the call succeeded.
            nErr = m_MainForm.m_XGem.CMSGetAllCarrierInfo(hData, nCount)
            AddMessage("[EQ ==> XGEM] CMSGetAllCarrierInfo Successfully.(Count : " & nCount & ") (" & nErr & ")")
            If nErr = 0 Then
                ' Indices run from 0 to nCount-1. With 3 carriers, an index of 3 closes the handle
                ' and returns without writing any log line.
                If (nIndex >= nCount) Then
                    m_MainForm.m_XGem.GetCarrierClose(hData)
                    Return
                End If

                ' The index is a 0-based position in the list just opened, and it is read before
                ' the handle is closed.
                nErr = m_MainForm.m_XGem.GetCarrierID(hData, nIndex, sCarrierID)
                If nErr = 0 Then
                    AddMessage("Get Carrier ID Successfully (Index : " & nIndex & "CarrierID:" & sCarrierID & ") (" & nErr & ")")
                Else
                    AddMessage("Fail to Get Carrier ID Successfully (Index : " & nIndex & ") (" & nErr & ")")
                End If

                m_MainForm.m_XGem.GetCarrierClose(hData)
            Else
                AddMessage("[EQ ==> XGEM] Fail to Get All Carrier Information")
            End If
        Catch ee As InvalidCastException
            MessageBox.Show(ee.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same open, index check, read and close sequence as btnGetCarrierID_Click, but
    ''' fetches the entry's location ID instead.
    ''' </summary>
    Private Sub btnGetCarrierLocID_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetCarrierLocID.Click
        Try
            Dim hData As Long
            Dim nCount As Long
            Dim sLocID As String
            Dim nIndex As Long
            Dim sIndex As String
            Dim nErr As Long

            sIndex = txtCarrierIndex.Text
            nIndex = CInt(Mid(sIndex, 1, 1))

            sLocID = ""
            nErr = m_MainForm.m_XGem.CMSGetAllCarrierInfo(hData, nCount)
            AddMessage("[EQ ==> XGEM] CMSGetAllCarrierInfo Successfully.(Count : " & nCount & ") (" & nErr & ")")
            If nErr = 0 Then
                If (nIndex >= nCount) Then
                    m_MainForm.m_XGem.GetCarrierClose(hData)
                    Return
                End If

                nErr = m_MainForm.m_XGem.GetCarrierLocID(hData, nIndex, sLocID)
                If nErr = 0 Then
                    AddMessage("Get Carrier LocID Successfully (Index : " & nIndex & "LocID:" & sLocID & ") (" & nErr & ")")
                Else
                    AddMessage("Fail to Get Carrier LocID Successfully (Index : " & nIndex & ") (" & nErr & ")")
                End If

                m_MainForm.m_XGem.GetCarrierClose(hData)
            Else
                AddMessage("[EQ ==> XGEM] Fail to Get All Carrier Information")
            End If
        Catch ee As InvalidCastException
            MessageBox.Show(ee.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same open, index check, read and close sequence as btnGetCarrierID_Click, but
    ''' fetches the entry's ID status as a number.
    ''' </summary>
    Private Sub btnGetCarrierIDState_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetCarrierIDState.Click
        Try
            Dim hData As Long
            Dim nCount As Long
            Dim nState As Long
            Dim nIndex As Long
            Dim sIndex As String
            Dim nErr As Long

            sIndex = txtCarrierIndex.Text
            nIndex = CInt(Mid(sIndex, 1, 1))

            nErr = m_MainForm.m_XGem.CMSGetAllCarrierInfo(hData, nCount)
            AddMessage("[EQ ==> XGEM] CMSGetAllCarrierInfo Successfully.(Count : " & nCount & ") (" & nErr & ")")
            If nErr = 0 Then
                If (nIndex >= nCount) Then
                    m_MainForm.m_XGem.GetCarrierClose(hData)
                    Return
                End If

                nErr = m_MainForm.m_XGem.GetCarrierIDStatus(hData, nIndex, nState)
                If nErr = 0 Then
                    AddMessage("Get Carrier ID State Successfully (Index : " & nIndex & "State:" & nState & ") (" & nErr & ")")
                Else
                    AddMessage("Fail to Get Carrier ID State Successfully (Index : " & nIndex & ") (" & nErr & ")")
                End If

                m_MainForm.m_XGem.GetCarrierClose(hData)
            Else
                AddMessage("[EQ ==> XGEM] Fail to Get All Carrier Information")
            End If
        Catch ee As InvalidCastException
            MessageBox.Show(ee.Message)
        End Try
    End Sub

#End Region

End Class
