' Handlers that pass operator input to the m_XGem object held by m_MainForm and log each call's
' result code through AddMessage. Zero counts as success in every handler except the attribute
' reader, which accepts any OpenGEMObject result of 0 or above. The four read handlers follow one
' pattern. They fetch a carrier handle and a count with CMSGetAllCarrierInfo, check the typed
' index against that count, and read one value for that index. They then release the handle with
' GetCarrierClose on every path after a successful fetch. The set handlers each read a few
' controls, several of them shared, and send one call. Closing the form only hides it, so its
' controls and log survive between showings.
Partial Public Class CMS
    Inherits System.Windows.Forms.Form

#Region "Event"

    Private Sub btnGetSlotMapStatus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetSlotMapStatus.Click
        ' The only exception caught is InvalidCastException, which the index parse below raises
        ' before any XGem call is made.
        Try
            Dim nResult As Long
            Dim pCarSvr As Long
            Dim pCarrCount As Long

            Dim sIndex As String = txtCarrierIndex.Text
            ' Only the first character is parsed, so the index is a single digit from 0 to 9. For
            ' example, "12" gives 1. An empty box or a non-digit first character makes CInt throw
            ' InvalidCastException, which the Catch turns into a message box.
            Dim index As Long = CInt(Mid(sIndex, 1, 1))
            Dim state As Long

            ' pCarSvr receives a handle that has to be released with GetCarrierClose, and
            ' pCarrCount gives the number of valid indexes.
            nResult = m_MainForm.m_XGem.CMSGetAllCarrierInfo(pCarSvr, pCarrCount)
            ' This line is logged before nResult is tested, so it says Successfully even when the
            ' code shown at its end is nonzero.
            AddMessage("[EQ ==> XGEM] CMSGetAllCarrierInfo Successfully.(Count : " & pCarrCount & ") (" & nResult & ")")
            If nResult = 0 Then
                ' Indexes are zero-based. With a count of 3, an index of 3 or more is out of
                ' range, so the handle is closed and the click ends without a log line.
                If index >= pCarrCount Then
                    m_MainForm.m_XGem.GetCarrierClose(pCarSvr)
                    Return
                End If
                ' state is filled for the chosen index only. The handle still has to be closed
                ' whether this read succeeds or fails.
                nResult = m_MainForm.m_XGem.GetCarrierSlotMapStatus(pCarSvr, index, state)
                If nResult = 0 Then
                    AddMessage("Get Carrier SlotMap State Successfully (Index : " & index & "State:" & state & ") (" & nResult & ")")
                Else
                    AddMessage("Fail to Get Carrier SlotMap State Successfully (Index : " & index & ") (" & nResult & ")")
                End If
                ' Reached after both outcomes of the read, so the handle is released on every path
                ' once the fetch has succeeded.
                m_MainForm.m_XGem.GetCarrierClose(pCarSvr)
            Else
                AddMessage("[EQ ==> XGEM] Fail to Get All Carrier Information")
            End If

        Catch ex As InvalidCastException
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same index parsing, range check and handle release as the slot map handler. Only
    ''' the value read differs.
    ''' </summary>
    Private Sub btnGetAccessingStatus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetAccessingStatus.Click
        Try
            Dim nResult As Long
            Dim pCarSvr As Long
            Dim pCarrCount As Long

            Dim sIndex As String = txtCarrierIndex.Text
            Dim index As Long = CInt(Mid(sIndex, 1, 1))
            Dim state As Long

            nResult = m_MainForm.m_XGem.CMSGetAllCarrierInfo(pCarSvr, pCarrCount)
            AddMessage("[EQ ==> XGEM] CMSGetAllCarrierInfo Successfully.(Count : " & pCarrCount & ") (" & nResult & ")")
            If nResult = 0 Then
                If index >= pCarrCount Then
                    m_MainForm.m_XGem.GetCarrierClose(pCarSvr)
                    Return
                End If
                ' On success, state holds the accessing status for the chosen index and is written
                ' to the log.
                nResult = m_MainForm.m_XGem.GetCarrierAccessingStatus(pCarSvr, index, state)
                If nResult = 0 Then
                    AddMessage("Get Carrier Accessing State Successfully (Index : " & index & "State:" & state & ") (" & nResult & ")")
                Else
                    AddMessage("Fail to Get Carrier Accessing State Successfully (Index : " & index & ") (" & nResult & ")")
                End If
                m_MainForm.m_XGem.GetCarrierClose(pCarSvr)
            Else
                AddMessage("[EQ ==> XGEM] Fail to Get All Carrier Information")
            End If

        Catch ex As InvalidCastException
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Works in two steps: it reads the entry count first so the arrays can be sized, then reads
    ''' the map itself into those arrays.
    ''' </summary>
    Private Sub btnGetContentsMap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetContentsMap.Click
        Try
            Dim nResult As Long
            Dim pCarSvr As Long
            Dim pCarrCount As Long
            Dim contentsMap As Long

            Dim sIndex As String = txtCarrierIndex.Text
            Dim index As Long = CInt(Mid(sIndex, 1, 1))
            ' These one-element arrays are what gets passed when the reported count is 0 or less.
            Dim substrate(0) As String
            Dim lot(0) As String

            nResult = m_MainForm.m_XGem.CMSGetAllCarrierInfo(pCarSvr, pCarrCount)
            AddMessage("[EQ ==> XGEM] CMSGetAllCarrierInfo Successfully.(Count : " & pCarrCount & ") (" & nResult & ")")
            If nResult = 0 Then
                If index >= pCarrCount Then
                    m_MainForm.m_XGem.GetCarrierClose(pCarSvr)
                    Return
                End If
                ' A failure here skips the map read and goes straight to closing the handle.
                nResult = m_MainForm.m_XGem.GetCarrierContentsMapCount(pCarSvr, index, contentsMap)
                If nResult = 0 Then
                    If contentsMap > 0 Then
                        ' ReDim takes an upper bound, not a length. A count of 3 gives indexes 0
                        ' to 3, which is four elements, one more than the count. Any previous
                        ' contents are discarded.
                        ReDim substrate(CInt(contentsMap))
                        ReDim lot(CInt(contentsMap))
                    End If
                    ' The count goes back in with both arrays. Only the count and result code are
                    ' logged; the array contents are not written out.
                    nResult = m_MainForm.m_XGem.GetCarrierContentsMap(pCarSvr, index, contentsMap, substrate, lot)
                    If nResult = 0 Then
                        AddMessage("Get Carrier Contents Map Successfully (Index : " & index & "CarrContentsMapCnt:" & contentsMap & ") (" & nResult & ")")
                    Else
                        AddMessage("Fail to Get Carrier Contents Map Successfully (Index : " & index & ") (" & nResult & ")")
                    End If
                Else
                    AddMessage("Fail to Get Carrier Contents Map Count")
                End If
                ' This release covers success and failure of both the count read and the map read.
                m_MainForm.m_XGem.GetCarrierClose(pCarSvr)
            Else
                AddMessage("[EQ ==> XGEM] Fail to Get All Carrier Information")
            End If

        Catch ex As InvalidCastException
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btnGetUsage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetUsage.Click
        Try
            Dim nResult As Long
            Dim pCarSvr As Long
            Dim pCarrCount As Long

            Dim sIndex As String = txtCarrierIndex.Text
            Dim index As Long = CInt(Mid(sIndex, 1, 1))
            ' Starts as an empty string, so the log line can always be built around it.
            Dim usage As String = ""

            nResult = m_MainForm.m_XGem.CMSGetAllCarrierInfo(pCarSvr, pCarrCount)
            AddMessage("[EQ ==> XGEM] CMSGetAllCarrierInfo Successfully.(Count : " & pCarrCount & ") (" & nResult & ")")
            If nResult = 0 Then
                If index >= pCarrCount Then
                    m_MainForm.m_XGem.GetCarrierClose(pCarSvr)
                    Return
                End If
                nResult = m_MainForm.m_XGem.GetCarrierUsage(pCarSvr, index, usage)
                If nResult = 0 Then
                    AddMessage("Get Carrier Usage Successfully (Index : " & index & "Usage:" & usage & ") (" & nResult & ")")
                Else
                    AddMessage("Fail to Get Carrier Usage Successfully (Index : " & index & ") (" & nResult & ")")
                End If
                m_MainForm.m_XGem.GetCarrierClose(pCarSvr)
            Else
                AddMessage("[EQ ==> XGEM] Fail to Get All Carrier Information")
            End If

        Catch ex As InvalidCastException
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Only the CLng conversion inside the Try can raise the caught exception. A non-numeric count
    ''' shows a message box, and nothing is sent.
    ''' </summary>
    Private Sub btnSetSubstrateCount_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetSubstrateCount.Click
        Dim nResult As Long
        Dim sCarrierID As String = cmbCarrierID14.Text
        Try
            Dim sCount As String = txtSubstCount.Text
            ' CLng rounds fractional text to a whole number, with halves going to the even
            ' neighbour. For example, "12.6" sends 13 and "12.5" sends 12.
            Dim lCount As Long = CLng(sCount)
            nResult = m_MainForm.m_XGem.CMSSetSubstrateCount(sCarrierID, lCount)
            If nResult = 0 Then
                AddMessage("[EQ ==> XGEM] Send Set Carrier Substrate Count successfully")
            Else
                AddMessage("[EQ ==> XGEM] Fail to Set Carrier Substrate Count (" & nResult & ")")
            End If
        Catch ex As InvalidCastException
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btnSetUsage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetUsage.Click
        Dim nResult As Long
        Dim sCarrierID As String = cmbCarrierID15.Text
        Dim sUsage As String = txtUsage.Text
        ' The usage text is sent exactly as typed, including when it is empty. There is no local
        ' validation.
        nResult = m_MainForm.m_XGem.CMSSetUsage(sCarrierID, sUsage)
        If nResult = 0 Then
            AddMessage("[EQ ==> XGEM] Send Set Usage successfully")
        Else
            AddMessage("[EQ ==> XGEM] Fail to Set Usage (" & nResult & ")")
        End If
    End Sub

    Private Sub btnRequestCarrierRecreate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRequestCarrierRecreate.Click
        Dim nResult As Long
        Dim sLocationID As String = cmbLocID16.Text
        Dim sCarrierID As String = cmbCarrierID16.Text
        ' The location goes first and the carrier second. The same order is used by the movement,
        ' out-start and carrier-in calls.
        nResult = m_MainForm.m_XGem.CMSReqCarrierReCreate(sLocationID, sCarrierID)
        If nResult = 0 Then
            AddMessage("[EQ ==> XGEM] Send Request Carrier Recreate successfully")
        Else
            AddMessage("[EQ ==> XGEM] Fail to Request Carrier Recreate (" & nResult & ")")
        End If
    End Sub

    Private Sub btnSetMaterialArrived_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetMaterialArrived.Click
        Dim nResult As Long
        Dim sMaterialID As String = txtMaterialID.Text
        nResult = m_MainForm.m_XGem.CMSSetMaterialArrived(sMaterialID)
        If nResult = 0 Then
            AddMessage("[EQ ==> XGEM] Send Set Material Arrived successfully")
        Else
            AddMessage("[EQ ==> XGEM] Fail to Set Material Arrived (" & nResult & ")")
        End If
    End Sub

    Private Sub btnSetCarrierIDStatus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetCarrierIDStatus.Click
        Dim nResult As Long
        Dim sCarrierID As String = cmbCarrierID18.Text
        ' The value sent is the combo box's position, not its text. The first entry sends 0, and
        ' no selection sends -1.
        Dim nIDState As Long = cmbIDState18.SelectedIndex
        nResult = m_MainForm.m_XGem.CMSSetCarrierIDStatus(sCarrierID, nIDState)
        If nResult = 0 Then
            AddMessage("[EQ ==> XGEM] Send Set Carrier ID Status successfully")
        Else
            AddMessage("[EQ ==> XGEM] Fail to Set Carrier ID Status (" & nResult & ")")
        End If
    End Sub

    Private Sub btnSetSlotMapStatus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetSlotMapStatus.Click
        Dim nResult As Long
        ' This handler reads the same carrier box as the ID status handler, so both buttons act on
        ' whichever carrier is shown there.
        Dim sCarrierID As String = cmbCarrierID18.Text
        ' As with the ID state, the list position is the value sent, and no selection gives -1.
        Dim nSlotMapState As Long = cmbSlotMapState18.SelectedIndex
        nResult = m_MainForm.m_XGem.CMSSetSlotMapStatus(sCarrierID, nSlotMapState)
        If nResult = 0 Then
            AddMessage("[EQ ==> XGEM] Send Set Slot Map Status successfully")
        Else
            AddMessage("[EQ ==> XGEM] Fail to Set Slot Map Status (" & nResult & ")")
        End If
    End Sub

    Private Sub btnSetCarrierMovement_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetCarrierMovement.Click
        Dim nResult As Long
        ' The movement, out-start and carrier-in handlers all read cmbLocID19 and cmbCarrierID19,
        ' so one selection drives all three buttons.
        Dim sLocationID As String = cmbLocID19.Text
        Dim sCarrierID As String = cmbCarrierID19.Text
        nResult = m_MainForm.m_XGem.CMSSetCarrierMovement(sLocationID, sCarrierID)
        If nResult = 0 Then
            AddMessage("[EQ ==> XGEM] Send Set Carrier Movement successfully")
        Else
            AddMessage("[EQ ==> XGEM] Fail to Set Carrier Movement (" & nResult & ")")
        End If
    End Sub

    Private Sub btnSetCarrierOutStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetCarrierOutStart.Click
        Dim nResult As Long
        Dim sLocationID As String = cmbLocID19.Text
        Dim sCarrierID As String = cmbCarrierID19.Text
        nResult = m_MainForm.m_XGem.CMSSetCarrierOutStart(sLocationID, sCarrierID)
        If nResult = 0 Then
            AddMessage("[EQ ==> XGEM] Send Set Carrier out start successfully")
        Else
            AddMessage("[EQ ==> XGEM] Fail to Set Carrier out start (" & nResult & ")")
        End If
    End Sub

    Private Sub btnRequestCarrierIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRequestCarrierIn.Click
        Dim nResult As Long
        Dim sLocationID As String = cmbLocID19.Text
        Dim sCarrierID As String = cmbCarrierID19.Text
        nResult = m_MainForm.m_XGem.CMSReqCarrierIn(sLocationID, sCarrierID)
        If nResult = 0 Then
            AddMessage("[EQ ==> XGEM] Send Request Carrier In successfully")
        Else
            AddMessage("[EQ ==> XGEM] Fail to Request Carrier In (" & nResult & ")")
        End If
    End Sub

    Private Sub btnSetBufferCapacityChanged_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetBufferCapacityChanged.Click
        Dim nResult As Long
        ' Every argument is fixed in code, not taken from the form. This button always reports
        ' Partition1 with a maximum of 10, a current capacity of 8 and a unit size of 2.
        Dim sPartitionID As String = "Partition1"
        Dim sPartitionType As String = "parttype"
        Dim nMaxCapacity As Long = 10
        Dim nCurrentCapacity As Long = 8
        Dim nUnitSize As Long = 2
        nResult = m_MainForm.m_XGem.CMSSetBufferCapacityChanged(sPartitionID, sPartitionType, nMaxCapacity, nCurrentCapacity, nUnitSize)
        If nResult = 0 Then
            AddMessage("[EQ ==> XGEM] Send Set Buffer Capacity Changed successfully")
        Else
            AddMessage("[EQ ==> XGEM] Fail to Set Buffer Capacity Changed (" & nResult & ")")
        End If
    End Sub

    Private Sub m_lstMsg_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles m_lstMsg.MouseDoubleClick
        ' A double-click anywhere in the list removes every logged line. The only way back to an
        ' empty log is this handler.
        m_lstMsg.Items.Clear()
    End Sub

    Private Sub CMS_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Cancelling the close and hiding the form keeps this instance, its log and its control
        ' values alive, so showing it again continues where it left off.
        e.Cancel = True
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Opens the carrier typed in txtCarrierID as a GEM object and logs its attributes. Each value
    ''' is read from the item returned by GetAttrData, using the reader that matches its type.
    ''' </summary>
    Private Sub btnGetAttribute_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetAttribute.Click
        ' The item readers here receive arrays, so nValue is a two-element Byte array of which
        ' only element 0 is read and logged.
        Dim nValue(1) As Byte
        Dim nIndex As Integer
        Dim nAttrID As Long
        Dim nListCount As Long
        Dim nSubListCount As Long
        Dim nObjID As Long
        Dim nUValue(1) As UInteger
        Dim nResult As Long
        Dim sValue As String = ""

        nValue(0) = 0
        nUValue(0) = 0
        ' Any result of 0 or above counts as success, unlike the other handlers, which accept only
        ' 0. nObjID then identifies the object for every GetAttrData call and for CloseGEMObject.
        nResult = m_MainForm.m_XGem.OpenGEMObject(nObjID, "Carrier", txtCarrierID.Text)
        If nResult >= 0 Then
            ' Each GetAttrData call points nAttrID at one attribute's data, and the reader after
            ' it takes the value from there. The return codes of these calls are not checked.
            m_MainForm.m_XGem.GetAttrData(nAttrID, nObjID, "Capacity")
            m_MainForm.m_XGem.GetUint1Item(nAttrID, nValue)
            AddMessage("Capacity " & nValue(0))

            m_MainForm.m_XGem.GetAttrData(nAttrID, nObjID, "CarrierIDStatus")
            m_MainForm.m_XGem.GetUint1Item(nAttrID, nValue)
            AddMessage("CarrierIDStatus " & nValue(0))

            m_MainForm.m_XGem.GetAttrData(nAttrID, nObjID, "CarrierAccessingStatus")
            m_MainForm.m_XGem.GetUint1Item(nAttrID, nValue)
            AddMessage("CarrierAccessingStatus " & nValue(0))

            m_MainForm.m_XGem.GetAttrData(nAttrID, nObjID, "ContentMap")
            AddMessage("ContentMap")
            ' These reads consume the data in sequence. First comes the list count, then for each
            ' entry a sub-list header and two strings, lot before substrate. The sub-list count is
            ' only logged and does not decide how many strings are read.
            m_MainForm.m_XGem.GetListItem(nAttrID, nListCount)
            AddMessage("List " & nListCount)
            ' With a count of 0 the upper bound is -1, so the loop body does not run. With a count
            ' of 2 it runs for 0 and 1.
            For nIndex = 0 To CInt(nListCount - 1)
                m_MainForm.m_XGem.GetListItem(nAttrID, nSubListCount)
                AddMessage("  List " & nSubListCount)
                m_MainForm.m_XGem.GetStringItem(nAttrID, sValue)
                AddMessage("    LotID " & sValue)
                m_MainForm.m_XGem.GetStringItem(nAttrID, sValue)
                AddMessage("    SubstrateID " & sValue)
            Next

            m_MainForm.m_XGem.GetAttrData(nAttrID, nObjID, "LocationID")
            m_MainForm.m_XGem.GetStringItem(nAttrID, sValue)
            AddMessage("LocationID " & sValue)

            m_MainForm.m_XGem.GetAttrData(nAttrID, nObjID, "SlotMap")
            AddMessage("SlotMap")
            m_MainForm.m_XGem.GetListItem(nAttrID, nListCount)
            AddMessage("List " & nListCount)
            ' Each slot is read as one byte, in list order, from the same nAttrID.
            For nIndex = 0 To CInt(nListCount - 1)
                m_MainForm.m_XGem.GetUint1Item(nAttrID, nValue)
                AddMessage("  SlotMap " & nValue(0))
            Next

            m_MainForm.m_XGem.GetAttrData(nAttrID, nObjID, "SlotMapStatus")
            m_MainForm.m_XGem.GetUint1Item(nAttrID, nValue)
            AddMessage("SlotMapStatus " & nValue(0))

            m_MainForm.m_XGem.GetAttrData(nAttrID, nObjID, "SubstrateCount")
            m_MainForm.m_XGem.GetUint1Item(nAttrID, nValue)
            AddMessage("SubstrateCount " & nValue(0))

            m_MainForm.m_XGem.GetAttrData(nAttrID, nObjID, "Usage")
            m_MainForm.m_XGem.GetStringItem(nAttrID, sValue)
            AddMessage("Usage " & sValue)
        End If
        ' This runs whether or not the open succeeded, using whatever value the open call left in
        ' nObjID.
        m_MainForm.m_XGem.CloseGEMObject(nObjID)
    End Sub

#End Region

    Public Delegate Sub AddMessageCallBack(ByVal format As String)

End Class
