' Provides a control-job window that sends commands to the XGem driver and logs what happens in
' both directions. Button handlers read job IDs and options from the form's controls, call methods
' on the main form's m_XGem object, and log whether each request was accepted by its return code.
' The public Event_ methods turn incoming control-job notifications into log lines. All logging
' goes through AddMessage, which moves the work to the list box's UI thread and keeps only the
' newest 100 lines. SetMainForm must be called before any button is used, because every handler
' reaches the driver through m_MainForm.
Imports GEM_XGem300Pro

Public Class CJ

#Region "Member"

    ''' <summary>
    ''' Gives access to the shared m_XGem driver object; it is Nothing until SetMainForm runs.
    ''' </summary>
    Private m_MainForm As EQSample

#End Region

#Region "EQ Event Implement"
    '-----------------------------------------------------------------------------
    '   Event from EQ
    '   EQ Event Function
    '-----------------------------------------------------------------------------

    Public Sub Event_CJCreated(ByVal sCJobID As String, ByVal nStartMethod As Int64, ByVal nCountPRJob As Int64, ByVal psPRJobID() As String)

        ' Logs the new job's header first and then one line for each process job, so the IDs
        ' appear under the job they belong to.
        Dim message As String = "[XGEM ==> EQ] OnCJCreated : CJobID = " & sCJobID & ", StartMethod = " & nStartMethod & ", CountPRJob = " & nCountPRJob
        AddMessage(message)

        ' Print PRJobID list
        Dim i As Integer
        ' The loop is bounded by nCountPRJob, not by the array's length, so the count must not
        ' exceed the number of elements in psPRJobID; a count of 0 gives 0 To -1 and prints
        ' nothing.
        For i = 0 To nCountPRJob - 1
            AddMessage("PRJobID = " & psPRJobID(i))
        Next
    End Sub

    Public Sub Event_CJDeleted(ByVal sCJobID As String)
        Dim message As String = "[XGEM ==> EQ] OnCJDeleted : CJobID = " + sCJobID

        AddMessage(message)
    End Sub

    Public Sub Event_CJGetHOQJob(ByVal sCJobID As String)
        Dim message As String = "[XGEM ==> EQ] OnCJGetHOQJob : CJobID = " + sCJobID

        AddMessage(message)
    End Sub

    Public Sub Event_CJHOQJobChanged(ByVal sCJobID As String)
        Dim message As String = "[XGEM ==> EQ] OnCJHOQJobChanged : CJobID = " + sCJobID

        AddMessage(message)
    End Sub

    Public Sub Event_CJManualStartDisplay(ByVal sCJobID As String)
        Dim message As String = "[XGEM ==> EQ] OnCJManualStartDsp : CJobID = " + sCJobID

        AddMessage(message)
    End Sub

    Public Sub Event_CJRspCommand(ByVal sCJobID As String, ByVal nCommand As Int64, ByVal nResult As Int64)
        ' nCommand and nResult are logged as raw numbers and are not mapped to names here.
        Dim message As String = "[XGEM ==> EQ] OnCJRspCommand : CJobID = " & sCJobID & ", Command = " & nCommand & ", Result = " & nResult

        AddMessage(message)
    End Sub

    Public Sub Event_CJRspCreate(ByVal sCJobID As String, ByVal nResult As Int64)
        Dim message As String = "[XGEM ==> EQ] OnCJRspCreate : CJobID = " + sCJobID & ", Result = " & nResult

        AddMessage(message)
    End Sub

    Public Sub Event_CJRspGetAllJobID(ByVal nCountCJob As Int64, ByVal psCJobID() As String)
        ' The count line is logged before the IDs, so a count of 0 still leaves a record of the
        ' response.
        Dim message As String = "[XGEM ==> EQ] OnCJRspGetAllJobID : CountCJob = " & nCountCJob
        AddMessage(message)

        ' Print CJobID list
        Dim i As Integer
        ' nCountCJob sets the loop bound, so psCJobID must hold at least that many entries.
        For i = 0 To nCountCJob - 1
            AddMessage("CJobID = " & psCJobID(i))
        Next
    End Sub

    Public Sub Event_CJRspGetJob(ByVal sCJobID As String, ByVal nStartMethod As Int64, ByVal nCountPRJob As Int64, ByVal psPRJobID() As String, ByVal nResult As Int64)
        ' nResult is part of the header line, and the process job IDs are printed whatever its
        ' value is.
        Dim message As String = "[XGEM ==> EQ] OnCJRspGetJob : CJobID = " & sCJobID & ", StartMethod = " & nStartMethod & ", CountPRJob = " & nCountPRJob & ", Result = " & nResult
        AddMessage(message)

        ' Print PRJobID list
        Dim i As Integer
        ' Same bound rule as Event_CJCreated: nCountPRJob must not exceed the length of psPRJobID.
        For i = 0 To nCountPRJob - 1
            AddMessage("PRJobID = " & psPRJobID(i))
        Next
    End Sub

    Public Sub Event_CJRspHOQJob(ByVal sCJobID As String, ByVal nResult As Int64)
        Dim message As String = "[XGEM ==> EQ] OnCJRspHOQJob : CJobID = " & sCJobID & ", Result = " & nResult

        AddMessage(message)
    End Sub

    Public Sub Event_CJRspSelect(ByVal sCJobID As String, ByVal nResult As Int64)
        Dim message As String = "[XGEM ==> EQ] OnCJRspSelect : CJobID = " & sCJobID & ", Result = " & nResult

        AddMessage(message)
    End Sub

    Public Sub Event_CJStateChanged(ByVal sCJobID As String, ByVal nState As Int64)
        Dim message As String = "[XGEM ==> EQ] OnCJStateChanged : CJobID = " & sCJobID & ", State = " & nState

        AddMessage(message)
    End Sub

    ''' <summary>
    ''' The delegate matches AddMessage's signature so that AddMessage can queue itself on the UI
    ''' thread.
    ''' </summary>
    Delegate Sub AddMessageCallBack(ByVal format As String)
    Private Sub AddMessage(ByVal format As String)

        ' Event_ methods can be called from a thread other than the one that owns the list box,
        ' and touching the control from there is not allowed. BeginInvoke queues the same call on
        ' the UI thread and returns at once, so the caller is not blocked.
        If Me.m_lstMsg.InvokeRequired Then
            Me.m_lstMsg.BeginInvoke(New AddMessageCallBack(AddressOf AddMessage), format)
        Else
            ' The timestamp is taken on the UI thread, so it records when the line is shown, not
            ' when the event arrived; the "fff" part gives milliseconds.
            Dim msg As String = DateTime.Now.ToString("[HH:mm:ss fff] ") & format

            Me.m_lstMsg.Items.Add(msg)

            ' This caps the log at 100 lines: adding the 101st item removes index 0, the oldest
            ' line, so the count goes back to 100.
            If (Me.m_lstMsg.Items.Count > 100) Then
                Me.m_lstMsg.Items.RemoveAt(0)
            End If
        End If
    End Sub

#End Region

    ''' <summary>
    ''' ByRef only lets the caller's variable be reassigned; the field keeps a reference to the same
    ''' form object.
    ''' </summary>
    Public Sub SetMainForm(ByRef main As EQSample)
        m_MainForm = main
    End Sub

#Region "Event Button Function"

    Private Sub btnCJReqCreate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCJReqCreate.Click

        ' arrPRJobID(0) declares an array with upper bound 0, which is exactly one slot, matching
        ' nCountPRJob = 1.
        Dim arrPRJobID(0) As String
        Dim lRet As Int64
        Dim sCJobID As String = Me.txtControlJobID1.Text
        Dim nStartMethod As Int64
        Dim nCountPRJob As Int64 = 1
        ' Index 0 maps to start method 0; any other index, including -1 when nothing is selected,
        ' maps to 1.
        If Me.cmbStartMethod1.SelectedIndex = 0 Then  ' Utilize SelectedIndex, do not get Text of Combobox.  
            nStartMethod = 0
        Else
            nStartMethod = 1
        End If
        arrPRJobID(0) = Me.txtProcessJobID1.Text

        ' A return value of 0 means the request was accepted for sending. The outcome arrives
        ' later through Event_CJRspCreate.
        lRet = Me.m_MainForm.m_XGem.CJReqCreate(sCJobID, nStartMethod, nCountPRJob, arrPRJobID)

        If lRet = 0 Then
            AddMessage("[EQ ==> XGEM] Send CJReqCreate successfully")
        Else
            AddMessage("[EQ ==> XGEM] Fail to CJReqCreate (" & lRet & ")")
        End If
    End Sub

    Private Sub btnCJReqSelect_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCJReqSelect.Click
        Dim lRet As Int64
        Dim sCJobID As String = Me.txtControlJobID2.Text

        ' Only the dispatch result is checked here; the driver's answer comes back through
        ' Event_CJRspSelect.
        lRet = Me.m_MainForm.m_XGem.CJReqSelect(sCJobID)
        If lRet = 0 Then
            AddMessage("[EQ ==> XGEM] Send CJReqSelect successfully")
        Else
            AddMessage("[EQ ==> XGEM] Fail to CJReqSelect (" & lRet & ")")
        End If
    End Sub

    Private Sub btnCJReqCommand_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCJReqCommand.Click
        Dim lRet As Int64
        Dim sCJobID As String = Me.txtControlJobID3.Text
        ' Index of Command Combobox = Command - 1 
        Dim nCommand As Int64 = Me.cmbCommand3.SelectedIndex + 1
        Dim sParamName As String = Me.txtParamName3.Text
        Dim sParamValue As String = Me.txtParamValue3.Text

        ' The parameter name and value are sent as typed, and may be empty. The result arrives
        ' through Event_CJRspCommand.
        lRet = Me.m_MainForm.m_XGem.CJReqCommand(sCJobID, nCommand, sParamName, sParamValue)
        If lRet = 0 Then
            AddMessage("[EQ ==> XGEM] Send CJReqCommand successfully")
        Else
            AddMessage("[EQ ==> XGEM] Fail to CJReqCommand (" & lRet & ")")
        End If
    End Sub

    Private Sub btnCJReqHOQJob_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCJReqHOQJob.Click
        Dim lRet As Int64
        Dim sCJobID As String = Me.txtControlJobID4.Text

        ' The reply comes back through Event_CJRspHOQJob.
        lRet = Me.m_MainForm.m_XGem.CJReqHOQJob(sCJobID)
        If lRet = 0 Then
            AddMessage("[EQ ==> XGEM] Send CJReqHOQJob successfully")
        Else
            AddMessage("[EQ ==> XGEM] Fail to CJReqHOQJob (" & lRet & ")")
        End If
    End Sub

    Private Sub btnCJReqGetJob_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCJReqGetJob.Click
        Dim lRet As Int64
        Dim sCJobID As String = Me.txtControlJobID5.Text

        ' The job details come back later through Event_CJRspGetJob, not through this return
        ' value.
        lRet = Me.m_MainForm.m_XGem.CJReqGetJob(sCJobID)
        If lRet = 0 Then
            AddMessage("[EQ ==> XGEM] Send CJReqGetJob successfully")
        Else
            AddMessage("[EQ ==> XGEM] Fail to CJReqGetJob (" & lRet & ")")
        End If
    End Sub

    Private Sub btnCJSetJobInfo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCJSetJobInfo.Click
        Dim lRet As Int64
        Dim sCJobID As String = Me.txtControlJobID6.Text
        ' Unlike the Create handler, the combo indices are passed straight through as the state
        ' and start method. An empty selection therefore sends -1.
        Dim nState As Int64 = Me.cmbState6.SelectedIndex
        Dim nStartMethod As Int64 = Me.cmbStartMethod6.SelectedIndex
        Dim nCountPRJob As Int64 = 1
        Dim arrPRJobID(0) As String
        arrPRJobID(0) = Me.txtProcessJobID6.Text

        ' Exactly one process job ID is sent, the one from txtProcessJobID6.
        lRet = Me.m_MainForm.m_XGem.CJSetJobInfo(sCJobID, nState, nStartMethod, nCountPRJob, arrPRJobID)
        If lRet = 0 Then
            AddMessage("[EQ ==> XGEM] Send CJSetJobInfo successfully")
        Else
            AddMessage("[EQ ==> XGEM] Fail to CJSetJobInfo (" & lRet & ")")
        End If
    End Sub

    Private Sub btnCJDelJobInfo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCJDelJobInfo.Click
        Dim lRet As Int64
        Dim sCJobID As String = Me.txtControlJobID7.Text

        ' Only the return code is checked here; no response event is logged for this call in this
        ' class.
        lRet = Me.m_MainForm.m_XGem.CJDelJobInfo(sCJobID)
        If lRet = 0 Then
            AddMessage("[EQ ==> XGEM] Send CJDelJobInfo successfully")
        Else
            AddMessage("[EQ ==> XGEM] Fail to CJDelJobInfo (" & lRet & ")")
        End If
    End Sub

    Private Sub btnCJGetHOQJob_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCJGetHOQJob.Click
        Dim lRet As Int64

        ' The return value shows only whether the call succeeded; the head-of-queue job itself is
        ' reported through Event_CJGetHOQJob.
        lRet = Me.m_MainForm.m_XGem.CJGetHOQJob()

        If lRet = 0 Then
            AddMessage("[EQ ==> XGEM] Send CJGetHOQJob successfully")
        Else
            AddMessage("[EQ ==> XGEM] Fail to CJGetHOQJob (" & lRet & ")")
        End If
    End Sub

    ' Processing CJGetAllJobInfo & Sample Access Parser Data
    Private Sub btnCJGetAllJobInfo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCJGetAllJobInfo.Click
        ' i walks the control jobs in the returned set, and j walks the process job IDs of the
        ' current control job.
        Dim i, j As Integer
        Dim nAutoStart As Int64
        Dim nCountCJob As Int64
        Dim lHandle As Int64
        Dim nPRJobCount As Int64
        Dim ret As Int64
        Dim nState As Int64
        Dim sCJobID As String = ""

        ' Call EI function
        ret = Me.m_MainForm.m_XGem.CJGetAllJobInfo(lHandle, nCountCJob)

        ' Each field read inside the loop is checked on its own. A failed read is logged and the
        ' loop carries on with the next field and the next job.
        If ret = 0 Then
            AddMessage("[EQ ==> XGEM] Send CJGetAllJobInfo successfully")

            ' Access ControlJob data in parser 
            For i = 0 To nCountCJob - 1
                ' Get ControlJob ID
                ret = Me.m_MainForm.m_XGem.GetCtrlJobID(lHandle, i, sCJobID)
                ' Each result is logged straight after its read, so the log shows fields in the
                ' order they were fetched.
                If ret = 0 Then
                    AddMessage("Send GetCtrlJobID successfully CJobID=" & sCJobID)
                Else
                    AddMessage("Fail to GetCtrlJobID (" & ret & ")")
                End If

                ' Get ControlJob State
                ret = Me.m_MainForm.m_XGem.GetCtrlJobState(lHandle, i, nState)
                If ret = 0 Then
                    AddMessage("Send GetCtrlJobState successfully State=" & nState)
                Else
                    AddMessage("Fail to GetCtrlJobState (" & ret & ")")
                End If

                ' Get ControlJob AutoStart
                ret = Me.m_MainForm.m_XGem.GetCtrlJobStartMethod(lHandle, i, nAutoStart)
                If ret = 0 Then
                    AddMessage("Send GetCtrlJobStartMethod successfully AutoStart=" & nAutoStart)
                Else
                    AddMessage("Fail to GetCtrlJobStartMethod (" & ret & ")")
                End If

                ' Get PRJobCount
                ret = Me.m_MainForm.m_XGem.GetCtrlJobPRJobCount(lHandle, i, nPRJobCount)
                ' nPRJobCount is read before the ID array is sized, because the array size depends
                ' on it.
                If ret = 0 Then
                    AddMessage("Send GetCtrlJobPRJobCount successfully PRJobCount=" & nPRJobCount)
                Else
                    AddMessage("Fail to GetCtrlJobPRJobCount (" & ret & ")")
                End If

                ' Get PRJobIDs
                Dim psPRJobIDs(nPRJobCount) As String
                '  allocate memory for PRJobIDs before call GetCtrlJobPRJobIDs
                ret = Me.m_MainForm.m_XGem.GetCtrlJobPRJobIDs(lHandle, i, nPRJobCount, psPRJobIDs)
                ' Only the first nPRJobCount entries are printed, by the loop below.
                If ret = 0 Then
                    AddMessage("Send GetCtrlJobPRJobIDs successfully PRJobCount=" & nPRJobCount)
                    For j = 0 To nPRJobCount - 1
                        AddMessage("PRJobID=" & psPRJobIDs(j))
                    Next
                Else
                    AddMessage("Fail to GetCtrlJobPRJobIDs (" & ret & ")")
                End If
            Next

            ' Close ControlJobInfo
            Me.m_MainForm.m_XGem.GetCtrlJobClose(lHandle)
        Else
            AddMessage("[EQ ==> XGEM] Fail to CJGetHOQJob (" & ret & ")")
        End If

    End Sub

    Private Sub btnCJReqGetAllJobID_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCJReqGetAllJobID.Click
        Dim lRet As Int64

        ' The result is checked here only for dispatch; the IDs arrive through
        ' Event_CJRspGetAllJobID.
        lRet = Me.m_MainForm.m_XGem.CJReqGetAllJobID()

        If lRet = 0 Then
            AddMessage("[EQ ==> XGEM] Send CJReqGetAllJobID successfully")
        Else
            AddMessage("[EQ ==> XGEM] Fail to CJReqGetAllJobID (" & lRet & ")")
        End If
    End Sub

    Private Sub btnCJDelAllJobInfo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCJDelAllJobInfo.Click
        Dim lRet As Int64

        ' Clears all control job info in one call, with no job ID needed.
        lRet = Me.m_MainForm.m_XGem.CJDelAllJobInfo()

        If lRet = 0 Then
            AddMessage("[EQ ==> XGEM] Send CJDelAllJobInfo successfully")
        Else
            AddMessage("[EQ ==> XGEM] Fail to CJDelAllJobInfo (" & lRet & ")")
        End If
    End Sub

#End Region

#Region "ListBox"

    ' Double click to clear all log
    Private Sub m_lstMsg_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles m_lstMsg.MouseDoubleClick
        ' Clearing the list empties the log, so the 100-line cap in AddMessage starts counting
        ' from zero again.
        Me.m_lstMsg.Items.Clear()
    End Sub

#End Region

    Private Sub CJ_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Cancelling the close and hiding the form keeps this instance alive, so its log and its
        ' link to the main form survive until it is shown again.
        e.Cancel = True
        Me.Hide()
    End Sub

    Private Sub btnGetAttribute_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGetAttribute.Click

        ' b and nBytelist serve as output buffers for the item readers; only index 0 is read after
        ' each call.
        Dim b(1) As Byte
        Dim i, h As Integer
        ' hList is one handle to an attribute's data. Each attribute below is walked by reading
        ' items from it one after another.
        Dim hList, n, hSubList, hInnerList, bytelist, hGEMObject As Int64
        Dim nBytelist(1) As UInt32
        Dim ret As Int64
        Dim s As String = ""

        'Initialize the reference array
        b(0) = 0
        ' Both buffers start at zero, so a read that writes nothing logs 0.
        nBytelist(0) = 0

        ' Opens the ControlJob object whose ID is typed in txtAttrControlJobID. A return value of
        ' 0 or more counts as success here.
        ret = Me.m_MainForm.m_XGem.OpenGEMObject(hGEMObject, "ControlJob", Me.txtAttrControlJobID.Text)

        If ret >= 0 Then
            ' Get CurrentPRJob, Get Attribute before access it. Example : 0
            Me.m_MainForm.m_XGem.GetAttrData(hList, hGEMObject, "CurrentPRJob")
            AddMessage("CurrentPRJob")
            ' For a list item, the returned value is its element count. That count drives the loop
            ' that reads the elements.
            Me.m_MainForm.m_XGem.GetListItem(hList, n)
            AddMessage("List" & n)
            For i = 0 To n - 1
                ' The same hList is passed on every pass while s changes each time, so the code
                ' relies on each read moving on to the next item.
                Me.m_MainForm.m_XGem.GetStringItem(hList, s)
                AddMessage("  PRJobID : " & s)
            Next

            ' Get DataCollectionPlan, Get Attribute before access it. Example : ""
            Me.m_MainForm.m_XGem.GetAttrData(hList, hGEMObject, "DataCollectionPlan")
            ' This attribute is read as a single string with no list header.
            Me.m_MainForm.m_XGem.GetStringItem(hList, s)
            AddMessage("DataCollectionPlan : " & s)

            ' Get CarrierInputSpec, Get Attribute before access it. Example : 0
            Me.m_MainForm.m_XGem.GetAttrData(hList, hGEMObject, "CarrierInputSpec")
            AddMessage("CarrierInputSpec")
            Me.m_MainForm.m_XGem.GetListItem(hList, n)
            AddMessage("List" & n)
            For i = 0 To n - 1
                ' parser String from CarrierInputSpec
                Me.m_MainForm.m_XGem.GetStringItem(hList, s)
                AddMessage("  Carrier ID : " & s)
            Next

            ' Get MtrlOutSpec, Get Attribute before access it. Example : 0
            Me.m_MainForm.m_XGem.GetAttrData(hList, hGEMObject, "MtrlOutSpec")
            AddMessage("MtrlOutSpec")
            ' Each MtrlOutSpec element is read as a nested shape: a list, then a source list of
            ' carrier ID and slot list, then a destination list of the same shape. The order of
            ' reads must follow that nesting, or every later value lands in the wrong variable.
            Me.m_MainForm.m_XGem.GetListItem(hList, n)
            AddMessage("List" & n)
            For i = 0 To n - 1
                Me.m_MainForm.m_XGem.GetListItem(hList, hSubList)
                AddMessage("  List" & hSubList)

                Me.m_MainForm.m_XGem.GetListItem(hList, hInnerList)
                AddMessage("    List" & hInnerList)

                ' parser String from MtrlOutSpec:src_Carrier_ID
                Me.m_MainForm.m_XGem.GetStringItem(hList, s)
                AddMessage("      src CarrierID : " & s)

                ' Here bytelist is reused to hold the slot count, which bounds the inner loop.
                Me.m_MainForm.m_XGem.GetListItem(hList, bytelist)
                AddMessage("      List" & bytelist)
                For h = 0 To bytelist - 1
                    ' parser UInt1 from MtrlOutSpec:src_Slot_No
                    Me.m_MainForm.m_XGem.GetUint1Item(hList, b)
                    AddMessage("        src SlotNO : " & b(0))
                Next

                Me.m_MainForm.m_XGem.GetListItem(hList, hInnerList)
                AddMessage("    List" & hInnerList)

                ' parser String from MtrlOutSpec:dest_Carrier_ID
                Me.m_MainForm.m_XGem.GetStringItem(hList, s)
                AddMessage("      dest CarrierID : " & s)

                Me.m_MainForm.m_XGem.GetListItem(hList, bytelist)
                AddMessage("      List" & bytelist)
                For h = 0 To bytelist - 1
                    ' parser UInt1 from MtrlOutSpec:dest_Slot_No
                    Me.m_MainForm.m_XGem.GetUint1Item(hList, b)
                    AddMessage("        dest SlotNO : " & b(0))
                Next
            Next

            ' Get MtrlOutByStatus, Get Attribute before access it. Example : ""
            Me.m_MainForm.m_XGem.GetAttrData(hList, hGEMObject, "MtrlOutByStatus")
            AddMessage("MtrlOutByStatus")
            ' Each element is read as a list holding a status byte, then a list holding a carrier
            ' ID and a list of slots.
            Me.m_MainForm.m_XGem.GetListItem(hList, n)
            AddMessage("List" & n)
            For i = 0 To n - 1
                Me.m_MainForm.m_XGem.GetListItem(hList, hSubList)
                AddMessage("  List" & hSubList)

                ' parser UInt1 from MtrlOutByStatus:Material_Status
                Me.m_MainForm.m_XGem.GetUint1Item(hList, b)
                AddMessage("    Material Status : " & b(0))

                Me.m_MainForm.m_XGem.GetListItem(hList, hInnerList)
                AddMessage("    List" & hInnerList)

                ' parser String from MtrlOutByStatus:CarrierID
                Me.m_MainForm.m_XGem.GetStringItem(hList, s)
                AddMessage("      CarrierID" & s)

                Me.m_MainForm.m_XGem.GetListItem(hList, bytelist)
                AddMessage("      List" & bytelist)
                For h = 0 To bytelist - 1
                    ' parser UInt1 from MtrlOutByStatus:SlotNO
                    Me.m_MainForm.m_XGem.GetUint1Item(hList, b)
                    AddMessage("        SlotNO  : " & b(0))
                Next
            Next

            ' Get PauseEvent, Get Attribute before access it. Example : 0
            Me.m_MainForm.m_XGem.GetAttrData(hList, hGEMObject, "PauseEvent")
            AddMessage("PauseEvent")
            Me.m_MainForm.m_XGem.GetListItem(hList, n)
            AddMessage("List" & n)
            For i = 0 To n - 1
                ' parser UInt4 from PauseEvent
                Me.m_MainForm.m_XGem.GetUint4Item(hList, nBytelist)
                AddMessage("  EventID  : " & nBytelist(0))
            Next

            ' Get PRJobStatusList, Get Attribute before access it. Example : 0
            Me.m_MainForm.m_XGem.GetAttrData(hList, hGEMObject, "PRJobStatusList")
            AddMessage("PRJobStatusList")
            Me.m_MainForm.m_XGem.GetListItem(hList, n)
            AddMessage("List" & n)
            ' Each element is a two-item list: the process job ID as a string, then its state as
            ' one byte.
            For i = 0 To n - 1
                Me.m_MainForm.m_XGem.GetListItem(hList, hSubList)
                AddMessage("  List" & hSubList)

                ' parser String from PRJobStatusList:PRJobID
                Me.m_MainForm.m_XGem.GetStringItem(hList, s)
                AddMessage("    PRJobID  : " & s)

                ' parser UInt1 from PRJobStatusList:PRJobState
                Me.m_MainForm.m_XGem.GetUint1Item(hList, b)
                AddMessage("    PRJobState  : " & b(0))
            Next

            ' Get ProcessingCtrlSpec , Get Attribute before access it. Example : 0
            Me.m_MainForm.m_XGem.GetAttrData(hList, hGEMObject, "ProcessingCtrlSpec")
            AddMessage("ProcessingCtrlSpec")
            ' Each element holds a process job ID, then a list of rule name and value pairs, then
            ' a list of output status and value pairs. The two inner loops read those lists in
            ' that order.
            Me.m_MainForm.m_XGem.GetListItem(hList, n)
            AddMessage("List" & n)
            For i = 0 To n - 1
                Me.m_MainForm.m_XGem.GetListItem(hList, hSubList)
                AddMessage("  List" & hSubList)

                ' parser String from ProcessingCtrlSpec:PRJobID
                Me.m_MainForm.m_XGem.GetStringItem(hList, s)
                AddMessage("    PRJobID  : " & s)

                Me.m_MainForm.m_XGem.GetListItem(hList, hInnerList)
                AddMessage("    List" & hInnerList)

                ' hInnerList holds the pair count just read, so each pass reads one list header
                ' and then its two strings.
                For h = 0 To hInnerList - 1
                    Me.m_MainForm.m_XGem.GetListItem(hList, bytelist)
                    AddMessage("      List" & bytelist)

                    ' parser String from ProcessingCtrlSpec: ... : RuleName
                    Me.m_MainForm.m_XGem.GetStringItem(hList, s)
                    AddMessage("        RuleName  : " & s)

                    ' parser String from ProcessingCtrlSpec: ... : RuleValue
                    Me.m_MainForm.m_XGem.GetStringItem(hList, s)
                    AddMessage("        RuleValue  : " & s)
                Next

                Me.m_MainForm.m_XGem.GetListItem(hList, hInnerList)
                AddMessage("    List" & hInnerList)

                For h = 0 To hInnerList - 1
                    Me.m_MainForm.m_XGem.GetListItem(hList, bytelist)
                    AddMessage("      List" & bytelist)

                    ' parser UInt1 from ProcessingCtrlSpec: ... :OutputRuleStatus
                    Me.m_MainForm.m_XGem.GetUint1Item(hList, b)
                    AddMessage("        OutputRuleStatus  : " & b(0))

                    ' parser String from ProcessingCtrlSpec: ... : OutputRuleValue
                    Me.m_MainForm.m_XGem.GetStringItem(hList, s)
                    AddMessage("        OutputRuleValue  : " & s)
                Next
            Next

            ' Get ProcessOrderMgmt, Get Attribute before access it. Example : 0
            Me.m_MainForm.m_XGem.GetAttrData(hList, hGEMObject, "ProcessOrderMgmt")
            ' ProcessOrderMgmt, StartMethod and State are single byte values read straight after
            ' GetAttrData, with no list header.
            Me.m_MainForm.m_XGem.GetUint1Item(hList, b)
            AddMessage("ProcessOrderMgmt  : " & b(0))

            ' Get StartMethod, Get Attribute before access it. Example : 0
            Me.m_MainForm.m_XGem.GetAttrData(hList, hGEMObject, "StartMethod")
            Me.m_MainForm.m_XGem.GetUint1Item(hList, b)
            AddMessage("StartMethod  : " & b(0))

            ' Get State, Get Attribute before access it. Example : 1
            Me.m_MainForm.m_XGem.GetAttrData(hList, hGEMObject, "State")
            Me.m_MainForm.m_XGem.GetUint1Item(hList, b)
            AddMessage("State  : " & b(0))

        End If
        ' note : please follow this API to close hGEMObject
        Me.m_MainForm.m_XGem.CloseGEMObject(hGEMObject)

    End Sub

End Class
