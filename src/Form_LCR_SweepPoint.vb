''' <summary>
''' Builds a list of sweep points from a start value, a stop value and a point count, and writes
''' them one per line into Form_LCR_Sweep's point list before the dialog closes. The sweep mode is
''' read from Form_LCR_Sweep.Get_LCR_Sweepmode each time it is needed. It sets the allowed
''' start/stop range, whether log scale is allowed, and how each point is rounded and formatted. Any
''' parse or range failure shows a message and leaves the dialog open, with the existing list
''' untouched.
''' </summary>
Public Class Form_LCR_SweepPoint
    Private Sub Form_LCR_SweepPoint_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.icon

        ' Any index other than 0 (log) or 1 (linear), including -1 for no selection, falls back to
        ' linear.
        If ((Cbx_LCR_sweep_scale.SelectedIndex <> 0) And (Cbx_LCR_sweep_scale.SelectedIndex <> 1)) Then
            Cbx_LCR_sweep_scale.SelectedIndex = 1
        End If

        Dim Sweepmode As Integer = Form_LCR_Sweep.Get_LCR_Sweepmode()
        Select Case Sweepmode
            Case LCR_SWEEP_MODE.FREQ                            'Sweep mode
                Cbx_LCR_sweep_scale.Enabled = True
            ' Only frequency sweeps may use log scale; every other mode is locked to linear.
            Case Else
                Cbx_LCR_sweep_scale.SelectedIndex = 1
                Cbx_LCR_sweep_scale.Enabled = False
        End Select
    End Sub

    Private Sub Btn_LCR_sweep_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_LCR_sweep_Cancel.Click
        Me.Close()
    End Sub

    Private Sub Btn_LCR_sweep_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_LCR_sweep_OK.Click
        Dim dStart As Double
        Dim dStop As Double
        Dim dPoint As Double
        Dim dStart2 As Double
        Dim dStop2 As Double
        Dim dStep As Double
        Dim sSweep As String

        Try
            dStart = Convert.ToDouble(Tbx_LCR_sweep_start.Text)
        Catch ex As Exception
            MsgBox(My.Resources.ErrStartvalue)
            Exit Sub
        End Try
        Try
            dStop = Convert.ToDouble(Tbx_LCR_sweep_stop.Text)
        Catch ex As Exception
            MsgBox(My.Resources.ErrStopvalue)
            Exit Sub
        End Try
        Try
            dPoint = Convert.ToDouble(Nbx_LCR_sweep_num.Value)
        Catch ex As Exception
            MsgBox(My.Resources.ErrCountvalue)
            Exit Sub
        End Try

        ' ValueCheck_StartStop shows its own mode-specific message, so a failure here just exits.
        If (ValueCheck_StartStop(dStart) = False) Then
            Exit Sub
        End If
        If (ValueCheck_StartStop(dStop) = False) Then
            Exit Sub
        End If

        ' Rejecting equal values as well keeps the step non-zero. Every mode's minimum is above
        ' zero, so Math.Log below is always defined.
        If (dStart >= dStop) Then
            MsgBox(My.Resources.ErrStartStop)
            Exit Sub
        End If


        ' The list is cleared only after every check has passed.
        Form_LCR_Sweep.Tbx_LCR_sweeppoint_list.Clear()

        ' A single point would make (dPoint - 1) zero in the step division. The start is written
        ' unformatted, without SetValueStep.
        If (dPoint = 1) Then
            Form_LCR_Sweep.Tbx_LCR_sweeppoint_list.Text = Convert.ToString(dStart)
            Me.Close()
            Exit Sub
        End If

        Dim i As Double

        Select Case Cbx_LCR_sweep_scale.SelectedIndex
            Case 1
                ' Linear sweep
                dStep = (dStop - dStart) / (dPoint - 1.0)
                For i = 0 To (dPoint - 1)
                    sSweep = SetValueStep(dStart + dStep * i)
                    Form_LCR_Sweep.Tbx_LCR_sweeppoint_list.Text = Form_LCR_Sweep.Tbx_LCR_sweeppoint_list.Text & sSweep & vbCrLf
                Next
            Case 0
                ' Log Sweep
                dStart2 = Math.Log(dStart)
                dStop2 = Math.Log(dStop)
                dStep = (dStop2 - dStart2) / (dPoint - 1)
                For i = 0 To (dPoint - 1)
                    sSweep = SetValueStep(Math.Exp(dStart2 + dStep * i))
                    Form_LCR_Sweep.Tbx_LCR_sweeppoint_list.Text = Form_LCR_Sweep.Tbx_LCR_sweeppoint_list.Text & sSweep & vbCrLf
                Next
        End Select
        Me.Close()

    End Sub

    ''' <summary>
    ''' Rounds half away from zero and formats for the current mode. In FREQ mode the band sets the
    ''' resolution: 0.01 below 1 kHz, then 0.1, 1, 10 and 100. For example, 123456 becomes 123.456
    ''' kHz, rounds to 123.46, and is written as "123460". The 5,000,000 validation limit keeps
    ''' values below the last band, which would otherwise return an empty string.
    ''' </summary>
    Private Function SetValueStep(ByVal val As Double) As String
        Dim ret As String = ""
        Dim Sweepmode As Integer = Form_LCR_Sweep.Get_LCR_Sweepmode()
        Select Case Sweepmode
            Case LCR_SWEEP_MODE.FREQ 'Sweep mode
                If (val < 1000) Then
                    val = ToHalfAdjust(val, 2)
                    ret = val.ToString("0.00")
                ElseIf (val < 10000) Then
                    val = val / 1000
                    val = ToHalfAdjust(val, 4)
                    val = val * 1000
                    ret = val.ToString("0.0")
                ElseIf (val < 100000) Then
                    val = val / 1000
                    val = ToHalfAdjust(val, 3)
                    val = val * 1000
                    ret = val.ToString("0")
                ElseIf (val < 1000000) Then
                    val = val / 1000
                    val = ToHalfAdjust(val, 2)
                    val = val * 1000
                    ret = val.ToString("0")
                ElseIf (val < 10000000) Then
                    val = val / 1000000
                    val = ToHalfAdjust(val, 4)
                    val = val * 1000000
                    ret = val.ToString("0")
                End If
            Case LCR_SWEEP_MODE.V 'Sweep AC Voltage
                ' The V and CV modes keep three decimals; CC keeps five.
                val = ToHalfAdjust(val, 3)
                ret = val.ToString("0.000")
            Case LCR_SWEEP_MODE.CV 'Sweep AC Constant Voltage
                val = ToHalfAdjust(val, 3)
                ret = val.ToString("0.000")
            Case LCR_SWEEP_MODE.CC 'Sweep AC Constant Current
                val = ToHalfAdjust(val, 5)
                ret = val.ToString("0.00000")
        End Select

        SetValueStep = ret
    End Function

    ''' <summary>
    ''' Returns True only when the value lies inside the current mode's range, inclusive at both
    ''' ends. A mode not listed here returns False without a message.
    ''' </summary>
    Private Function ValueCheck_StartStop(ByVal val As Double) As Boolean

        Dim ret As Boolean = False
        Dim Sweepmode As Integer = Form_LCR_Sweep.Get_LCR_Sweepmode()
        Select Case Sweepmode
            Case LCR_SWEEP_MODE.FREQ 'Sweep mode
                If (val < 4 Or val > 5000000) Then
                    MsgBox(My.Resources.ErrFreq)
                Else
                    ret = True
                End If
            Case LCR_SWEEP_MODE.V 'Sweep AC Voltage
                If (val < 0.005 Or val > 5) Then
                    MsgBox(My.Resources.ErrV)
                Else
                    ret = True
                End If
            Case LCR_SWEEP_MODE.CV 'Sweep AC Constant Voltage
                If (val < 0.005 Or val > 5) Then
                    MsgBox(My.Resources.ErrCV)
                Else
                    ret = True
                End If
            Case LCR_SWEEP_MODE.CC 'Sweep AC Constant Current
                If (val < 0.00001 Or val > 0.1) Then
                    MsgBox(My.Resources.ErrCC)
                Else
                    ret = True
                End If
        End Select

        ValueCheck_StartStop = ret
    End Function

    ''' <summary>
    ''' Rounds half away from zero to iDigits decimals. For example, 1.25 at one digit gives
    ''' floor(12.5 + 0.5) / 10 = 1.3, and -1.25 gives ceiling(-12.5 - 0.5) / 10 = -1.3. Zero takes
    ''' the Else branch, and ceiling(-0.5) returns 0.
    ''' </summary>
    Public Shared Function ToHalfAdjust(ByVal dValue As Double, ByVal iDigits As Integer) As Double
        Dim dCoef As Double = Math.Pow(10, iDigits)
        If dValue > 0 Then
            Return Math.Floor((dValue * dCoef) + 0.5) / dCoef
        Else
            Return Math.Ceiling((dValue * dCoef) - 0.5) / dCoef
        End If
    End Function

End Class
