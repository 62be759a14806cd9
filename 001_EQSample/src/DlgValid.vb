''' <summary>
''' Shows a carrier's load port, ID and 25-slot map, lets the user edit the ID and tick slots, and
''' hands the outcome back through public fields. The caller fills the input fields, shows the form,
''' and reads the outputs after it closes. Load copies the inputs into the controls and clears
''' bResult. The two select-all buttons change only the checkboxes. Each carrier button rebuilds the
''' slot map from the checkboxes, stores the edited ID, sets bResult and a command code, then closes
''' the form; the map is a string with one character per slot, "3" for ticked and "1" for unticked.
''' </summary>
Public Class DlgValid

    Private Sub DlgValid_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' These fields must be set before the form is shown, because Load copies them into the
        ' controls. A slot checkbox starts checked where m_sSlotMap holds "3", as Proceed and
        ' Cancel write a checked slot; with no map every slot checkbox starts unchecked.
        m_txtLoadPort.Text = m_sLoadport
        m_edtCarrier.Text = m_sCarrierId
        ' Cleared on every load so that a True left from an earlier showing of the same instance
        ' cannot survive a close through the window's own close box.
        Me.bResult = False
        ' Controls.Find searches nested containers by name, so each of m_chk1 to m_chk25 must
        ' exist somewhere on the form or the (0) index throws. Mid returns an empty string past
        ' the end of the map, so for a 10-character map slots 11 to 25 start unchecked; only an
        ' exact "3" ticks a box, and any other character leaves it clear.
        For i As Integer = 1 To 25
            CType(Controls.Find("m_chk" & i, True)(0), CheckBox).Checked = (Mid(m_sSlotMap, i, 1) = "3")
        Next

    End Sub

    ''' <summary>
    ''' Ticks all 25 slot checkboxes; only the controls change, so the public fields keep their
    ''' values until a carrier button is pressed.
    ''' </summary>
    Private Sub btnON_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnON.Click
        m_chk1.Checked = True
        m_chk2.Checked = True
        m_chk3.Checked = True
        m_chk4.Checked = True
        m_chk5.Checked = True
        m_chk6.Checked = True
        m_chk7.Checked = True
        m_chk8.Checked = True
        m_chk9.Checked = True
        m_chk10.Checked = True
        m_chk11.Checked = True
        m_chk12.Checked = True
        m_chk13.Checked = True
        m_chk14.Checked = True
        m_chk15.Checked = True
        m_chk16.Checked = True
        m_chk17.Checked = True
        m_chk18.Checked = True
        m_chk19.Checked = True
        m_chk20.Checked = True
        m_chk21.Checked = True
        m_chk22.Checked = True
        m_chk23.Checked = True
        m_chk24.Checked = True
        m_chk25.Checked = True
    End Sub

    ''' <summary>
    ''' Clears all 25 slot checkboxes, with the same effect limited to the controls as btnON_Click.
    ''' </summary>
    Private Sub btnOff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOff.Click
        m_chk1.Checked = False
        m_chk2.Checked = False
        m_chk3.Checked = False
        m_chk4.Checked = False
        m_chk5.Checked = False
        m_chk6.Checked = False
        m_chk7.Checked = False
        m_chk8.Checked = False
        m_chk9.Checked = False
        m_chk10.Checked = False
        m_chk11.Checked = False
        m_chk12.Checked = False
        m_chk13.Checked = False
        m_chk14.Checked = False
        m_chk15.Checked = False
        m_chk16.Checked = False
        m_chk17.Checked = False
        m_chk18.Checked = False
        m_chk19.Checked = False
        m_chk20.Checked = False
        m_chk21.Checked = False
        m_chk22.Checked = False
        m_chk23.Checked = False
        m_chk24.Checked = False
        m_chk25.Checked = False
    End Sub

    ''' <summary>
    ''' Accepts the carrier: builds a fresh map from the checkboxes in slot order, writes it and the
    ''' edited ID to the public fields, and reports command 0.
    ''' </summary>
    Private Sub btnProceedWithCarrier_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProceedWithCarrier.Click

        Dim sNewMap As String
        Dim sNewId As String
        ' The ID is taken from the text box as typed, with no check for empty text.
        sNewId = m_edtCarrier.Text
        Me.bResult = True
        ' Slot 1 starts the string and each later slot appends one character, so position i always
        ' matches m_chk i. For example, with only slots 1 and 3 ticked the map is "313" followed
        ' by 22 "1" characters, 25 in all, whatever the length of the map that came in.
        If m_chk1.Checked = True Then
            sNewMap = "3"
        Else
            sNewMap = "1"
        End If

        If m_chk2.Checked = True Then
            sNewMap = sNewMap + "3"
        Else
            sNewMap = sNewMap + "1"
        End If

        If m_chk3.Checked = True Then
            sNewMap = sNewMap + "3"
        Else
            sNewMap = sNewMap + "1"
        End If

        If m_chk4.Checked = True Then
            sNewMap = sNewMap + "3"
        Else
            sNewMap = sNewMap + "1"
        End If

        If m_chk5.Checked = True Then
            sNewMap = sNewMap + "3"
        Else
            sNewMap = sNewMap + "1"
        End If

        If m_chk6.Checked = True Then
            sNewMap = sNewMap + "3"
        Else
            sNewMap = sNewMap + "1"
        End If

        If m_chk7.Checked = True Then
            sNewMap = sNewMap + "3"
        Else
            sNewMap = sNewMap + "1"
        End If

        If m_chk8.Checked = True Then
            sNewMap = sNewMap + "3"
        Else
            sNewMap = sNewMap + "1"
        End If

        If m_chk9.Checked = True Then
            sNewMap = sNewMap + "3"
        Else
            sNewMap = sNewMap + "1"
        End If

        If m_chk10.Checked = True Then
            sNewMap = sNewMap + "3"
        Else
            sNewMap = sNewMap + "1"
        End If

        If m_chk11.Checked = True Then
            sNewMap = sNewMap + "3"
        Else
            sNewMap = sNewMap + "1"
        End If

        If m_chk12.Checked = True Then
            sNewMap = sNewMap + "3"
        Else
            sNewMap = sNewMap + "1"
        End If

        If m_chk13.Checked = True Then
            sNewMap = sNewMap + "3"
        Else
            sNewMap = sNewMap + "1"
        End If

        If m_chk14.Checked = True Then
            sNewMap = sNewMap + "3"
        Else
            sNewMap = sNewMap + "1"
        End If

        If m_chk15.Checked = True Then
            sNewMap = sNewMap + "3"
        Else
            sNewMap = sNewMap + "1"
        End If

        If m_chk16.Checked = True Then
            sNewMap = sNewMap + "3"
        Else
            sNewMap = sNewMap + "1"
        End If

        If m_chk17.Checked = True Then
            sNewMap = sNewMap + "3"
        Else
            sNewMap = sNewMap + "1"
        End If

        If m_chk18.Checked = True Then
            sNewMap = sNewMap + "3"
        Else
            sNewMap = sNewMap + "1"
        End If

        If m_chk19.Checked = True Then
            sNewMap = sNewMap + "3"
        Else
            sNewMap = sNewMap + "1"
        End If

        If m_chk20.Checked = True Then
            sNewMap = sNewMap + "3"
        Else
            sNewMap = sNewMap + "1"
        End If

        If m_chk21.Checked = True Then
            sNewMap = sNewMap + "3"
        Else
            sNewMap = sNewMap + "1"
        End If

        If m_chk22.Checked = True Then
            sNewMap = sNewMap + "3"
        Else
            sNewMap = sNewMap + "1"
        End If

        If m_chk23.Checked = True Then
            sNewMap = sNewMap + "3"
        Else
            sNewMap = sNewMap + "1"
        End If

        If m_chk24.Checked = True Then
            sNewMap = sNewMap + "3"
        Else
            sNewMap = sNewMap + "1"
        End If

        If m_chk25.Checked = True Then
            sNewMap = sNewMap + "3"
        Else
            sNewMap = sNewMap + "1"
        End If

        ' The fields are written only after all 25 checks, so m_sSlotMap keeps the incoming map
        ' while the new one is built in a local.
        m_sCarrierId = sNewId
        m_sSlotMap = sNewMap

        ' 0 marks this button and btnCancelCarrier_Click writes 1; bResult is True in both cases,
        ' so this code is what tells the caller which button was pressed.
        Me.m_eCommand = 0

        ' Closing returns control to the code that showed the form, which then reads the fields.
        Me.Close()

    End Sub
    ''' <summary>
    ''' The caller sets m_sLoadport, m_sCarrierId and m_sSlotMap before showing the form. It reads
    ''' m_sCarrierId, m_sSlotMap, m_eCommand and bResult after the form closes.
    ''' </summary>
    Public m_sLoadport As String
    ''' <summary>
    ''' Both carrier buttons overwrite this with the text box contents, even when the user left it
    ''' unchanged; m_sLoadport, by contrast, is only displayed and never written back.
    ''' </summary>
    Public m_sCarrierId As String
    ''' <summary>
    ''' Read one character per slot in Load and always written back as exactly 25 characters of "3"
    ''' or "1".
    ''' </summary>
    Public m_sSlotMap As String
    ''' <summary>
    ''' Load does not reset this, so after a close with bResult False it still holds whatever value
    ''' it had before.
    ''' </summary>
    Public m_eCommand As Integer
    ''' <summary>
    ''' Only the two carrier buttons set this to True. Load sets it to False, so closing the window
    ''' any other way leaves it False, and the caller should check it before reading m_eCommand.
    ''' </summary>
    Public bResult As Boolean

    ''' <summary>
    ''' Same map and ID handling as btnProceedWithCarrier_Click, but it reports command 1, so the
    ''' caller can take the cancel path while still receiving the slot choices and ID from the
    ''' dialog.
    ''' </summary>
    Private Sub btnCancelCarrier_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelCarrier.Click
        Dim sNewId As String
        sNewId = m_edtCarrier.Text

        'm_sSlotMap - 직접 변경. 
        Me.bResult = True
        ' Unlike the proceed handler, the map is rebuilt straight in the field, so m_sSlotMap
        ' holds a growing partial string until the last slot is appended.
        If m_chk1.Checked = True Then
            m_sSlotMap = "3"
        Else
            m_sSlotMap = "1"
        End If

        If m_chk2.Checked = True Then
            m_sSlotMap = m_sSlotMap + "3"
        Else
            m_sSlotMap = m_sSlotMap + "1"
        End If

        If m_chk3.Checked = True Then
            m_sSlotMap = m_sSlotMap + "3"
        Else
            m_sSlotMap = m_sSlotMap + "1"
        End If

        If m_chk4.Checked = True Then
            m_sSlotMap = m_sSlotMap + "3"
        Else
            m_sSlotMap = m_sSlotMap + "1"
        End If

        If m_chk5.Checked = True Then
            m_sSlotMap = m_sSlotMap + "3"
        Else
            m_sSlotMap = m_sSlotMap + "1"
        End If

        If m_chk6.Checked = True Then
            m_sSlotMap = m_sSlotMap + "3"
        Else
            m_sSlotMap = m_sSlotMap + "1"
        End If

        If m_chk7.Checked = True Then
            m_sSlotMap = m_sSlotMap + "3"
        Else
            m_sSlotMap = m_sSlotMap + "1"
        End If

        If m_chk8.Checked = True Then
            m_sSlotMap = m_sSlotMap + "3"
        Else
            m_sSlotMap = m_sSlotMap + "1"
        End If

        If m_chk9.Checked = True Then
            m_sSlotMap = m_sSlotMap + "3"
        Else
            m_sSlotMap = m_sSlotMap + "1"
        End If

        If m_chk10.Checked = True Then
            m_sSlotMap = m_sSlotMap + "3"
        Else
            m_sSlotMap = m_sSlotMap + "1"
        End If

        If m_chk11.Checked = True Then
            m_sSlotMap = m_sSlotMap + "3"
        Else
            m_sSlotMap = m_sSlotMap + "1"
        End If

        If m_chk12.Checked = True Then
            m_sSlotMap = m_sSlotMap + "3"
        Else
            m_sSlotMap = m_sSlotMap + "1"
        End If

        If m_chk13.Checked = True Then
            m_sSlotMap = m_sSlotMap + "3"
        Else
            m_sSlotMap = m_sSlotMap + "1"
        End If

        If m_chk14.Checked = True Then
            m_sSlotMap = m_sSlotMap + "3"
        Else
            m_sSlotMap = m_sSlotMap + "1"
        End If

        If m_chk15.Checked = True Then
            m_sSlotMap = m_sSlotMap + "3"
        Else
            m_sSlotMap = m_sSlotMap + "1"
        End If

        If m_chk16.Checked = True Then
            m_sSlotMap = m_sSlotMap + "3"
        Else
            m_sSlotMap = m_sSlotMap + "1"
        End If

        If m_chk17.Checked = True Then
            m_sSlotMap = m_sSlotMap + "3"
        Else
            m_sSlotMap = m_sSlotMap + "1"
        End If

        If m_chk18.Checked = True Then
            m_sSlotMap = m_sSlotMap + "3"
        Else
            m_sSlotMap = m_sSlotMap + "1"
        End If

        If m_chk19.Checked = True Then
            m_sSlotMap = m_sSlotMap + "3"
        Else
            m_sSlotMap = m_sSlotMap + "1"
        End If

        If m_chk20.Checked = True Then
            m_sSlotMap = m_sSlotMap + "3"
        Else
            m_sSlotMap = m_sSlotMap + "1"
        End If

        If m_chk21.Checked = True Then
            m_sSlotMap = m_sSlotMap + "3"
        Else
            m_sSlotMap = m_sSlotMap + "1"
        End If

        If m_chk22.Checked = True Then
            m_sSlotMap = m_sSlotMap + "3"
        Else
            m_sSlotMap = m_sSlotMap + "1"
        End If

        If m_chk23.Checked = True Then
            m_sSlotMap = m_sSlotMap + "3"
        Else
            m_sSlotMap = m_sSlotMap + "1"
        End If

        If m_chk24.Checked = True Then
            m_sSlotMap = m_sSlotMap + "3"
        Else
            m_sSlotMap = m_sSlotMap + "1"
        End If

        If m_chk25.Checked = True Then
            m_sSlotMap = m_sSlotMap + "3"
        Else
            m_sSlotMap = m_sSlotMap + "1"
        End If

        ' The edited ID replaces m_sCarrierId here too, so cancelling does not restore the ID that
        ' was passed in.
        m_sCarrierId = sNewId

        ' 1 marks the cancel button, against 0 for proceed.
        Me.m_eCommand = 1

        ' As with proceed, the caller reads the updated fields once the form has closed.
        Me.Close()


    End Sub
End Class
