''' <summary>
''' Shows a message and records the operator's answer in bReulst. The field is True after
''' SetDisplayType or OK and False only after Cancel, so the caller reads it once the dialog has
''' closed.
''' </summary>
Public Class DlgDisplay
    Private m_sDisplayType As String
    Public bReulst As Boolean

    Public Sub SetDisplayType(ByVal sMsg As String)
        m_sDisplayType = sMsg
        lbl_Message2.Text = sMsg
        bReulst = True
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        bReulst = True
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        bReulst = False
        Me.Close()
    End Sub

    Private Sub DlgDisplay_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
