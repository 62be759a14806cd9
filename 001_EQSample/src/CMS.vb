<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class CMS
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes sure the base form still releases its window handle and child
        ' controls even if disposing the component container throws.
        Try
            ' When disposing is False the call comes from the finalizer, and other managed objects
            ' may already be finalized, so the container is only touched on an explicit Dispose.
            ' The container stays Nothing when the form holds no non-control components, hence the
            ' null check.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' This must run last and on every path. The base form disposes its child controls,
            ' which covers every button, combo box and text box declared below, so they need no
            ' separate cleanup here.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Private m_MainForm As EQSample

    ''' <summary>
    ''' Every control field below is Nothing until InitializeComponent runs. Any code added to this
    ''' constructor that reads or fills those controls must come after this call, or it will fail
    ''' with a null reference.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
