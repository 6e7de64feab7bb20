''' <summary>
''' Shows a modal progress window on a thread of its own, so the caller keeps working while it
''' reports progress. The constructor starts that thread, which runs ShowDialog. SetMeterCaption,
''' ShowMeter and StopMeter may then be called from any thread, and each moves its work onto the
''' dialog's thread. The shared Cancelled flag carries a Cancel click back to the caller.
''' </summary>
Public Class Meter

    ''' <summary>
    ''' Shared by all instances: every new Meter resets it, and only the Cancel button sets it, so
    ''' callers poll it between steps.
    ''' </summary>
    Public Shared Cancelled As Boolean
    Public mProcess As System.Threading.Thread

    Public Sub New()

        ' Fenster laden
        InitializeComponent()

        ' Zwischen Fenster
        Me.mProcess = New System.Threading.Thread(AddressOf Me.StartMeter)
        Me.mProcess.Priority = Threading.ThreadPriority.AboveNormal
        Me.mProcess.Start()

        Cancelled = False

    End Sub

    Public Sub StartMeter()

        ' In Vordergrund im eingenen Thread
        Me.TopMost = True
        Try
            Me.ShowDialog()
        Catch
        End Try

    End Sub

    Public Delegate Sub MeterCaptionCallback(ByVal caption As String)
    Public Delegate Sub ShowMeterCallback(ByVal value As Integer)
    Public Delegate Sub StopMeterCallback()

    Public Sub SetMeterCaption(ByVal caption As String)
        ' Off the dialog thread, Invoke blocks until this same method runs again on that thread,
        ' where InvokeRequired is False; ShowMeter and StopMeter follow the same pattern.
        If Me.InvokeRequired Then
            Dim d As MeterCaptionCallback = New MeterCaptionCallback(AddressOf SetMeterCaption)
            Me.Invoke(d, New Object() {caption})
        Else
            Me.Text = "CyteNex 8: " + caption
        End If
    End Sub

    Public Sub ShowMeter(ByVal value As Integer)
        If Me.InvokeRequired Then
            Dim d As ShowMeterCallback = New ShowMeterCallback(AddressOf ShowMeter)
            Me.Invoke(d, New Object() {value})
        Else
            ' A ProgressBar rejects values outside its Minimum..Maximum range by throwing.
            Progress.Value = value
            Me.TopMost = True
        End If
    End Sub

    Public Sub StopMeter()
        If Me.InvokeRequired Then
            Dim d As StopMeterCallback = New StopMeterCallback(AddressOf StopMeter)
            Me.Invoke(d, New Object() {})
        Else
            Me.Close()
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Cancelled = True
        ' Closing ends ShowDialog, so StartMeter returns and the meter thread finishes.
        Me.Close()
    End Sub

    Private Sub Meter_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.TopMost = True
        Library.ForceInFront(Me.Handle)
    End Sub
End Class
