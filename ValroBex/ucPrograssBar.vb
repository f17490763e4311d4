''' <summary>
''' A WinForms user control that shows a busy indicator: a timer steps a navy highlight across six
''' labels, clearing every label first and then painting the one whose Tag matches the current
''' index. StartProgress clears the colours, starts the timer and shows the control. StopProgress
''' stops the timer, resets the index fields and hides the control. Each tick first raises
''' ProgressTick and pumps messages, so a handler can call StopProgress before the highlight moves.
''' </summary>
Public Class ucPrograssBar


#Region "Const"

    Private Const ClassFullName_ As String = "ValroBex\Public Class ucPrograssBar\"

#End Region


    Private currentLabelIndex As Integer = 0
    Private BeforeLabelIndex As Integer = 0
    Private NextLabelIndex As Integer = 1

    Public Event ProgressTick()

    Private TimerInterval_ As Integer

    Public Property TimerInterval() As Integer
        Get
            ' The getter refreshes the backing field from Timer1, so it returns the timer's own
            ' interval.
            TimerInterval_ = Timer1.Interval
            Return TimerInterval_
        End Get
        Set(ByVal value As Integer)
            TimerInterval_ = value
            Timer1.Interval = value
        End Set
    End Property

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        RaiseEvent ProgressTick()
        ' DoEvents lets pending messages run before the check below, including a StopProgress call
        ' made from a ProgressTick handler.
        Application.DoEvents()
        ' A host that stopped the bar keeps the reset index for the next start.
        If Not Timer1.Enabled Then Exit Sub

        ChangeAllLabelsBackColor(Color.Transparent)

        ChangeCurrentLabel()
        Dim ctr As Control
        Dim tmplbl As Label
        For Each ctr In Me.Controls
            If TypeOf ctr Is Label Then
                tmplbl = ctr
                ' Tag is compared with the index as text, so the label tagged "3" lights up when
                ' currentLabelIndex is 3.
                If tmplbl.Tag = currentLabelIndex.ToString Then
                    tmplbl.BackColor = Color.Navy
                End If
            End If
        Next
        Me.Refresh()
    End Sub


    Private Sub ChangeCurrentLabel()
        ' Starting from 0, the index goes 1, 2, … 6 and then wraps back to 1, so labels 1–6 light
        ' up in a loop. A value outside 0–6 is left unchanged.
        Select Case currentLabelIndex
            Case 0
                BeforeLabelIndex = 1
                currentLabelIndex = 1
                NextLabelIndex = 2
            Case 1
                BeforeLabelIndex = 1
                currentLabelIndex = 2
                NextLabelIndex = 3
            Case 2
                BeforeLabelIndex = 2
                currentLabelIndex = 3
                NextLabelIndex = 4
            Case 3
                BeforeLabelIndex = 3
                currentLabelIndex = 4
                NextLabelIndex = 5
            Case 4
                BeforeLabelIndex = 4
                currentLabelIndex = 5
                NextLabelIndex = 6
            Case 5
                BeforeLabelIndex = 5
                currentLabelIndex = 6
                NextLabelIndex = 7
            Case 6
                BeforeLabelIndex = 6
                currentLabelIndex = 1
                NextLabelIndex = 6
        End Select
    End Sub

    Private Sub ChangeAllLabelsBackColor(ByVal color_ As Color)
        lbl1.BackColor = color_
        lbl2.BackColor = color_
        lbl3.BackColor = color_
        lbl4.BackColor = color_
        lbl5.BackColor = color_
        lbl6.BackColor = color_
    End Sub

    Public Sub StartProgress()
        ChangeAllLabelsBackColor(Color.Transparent)
        Timer1.Enabled = True
        Timer1.Start()
        Me.Visible = True
        Me.Refresh()
    End Sub
    Public Sub StopProgress()
        ChangeAllLabelsBackColor(Color.Transparent)
        Timer1.Enabled = False
        Timer1.Stop()
        ' Resetting to 0 makes the first tick after the next start light label 1.
        currentLabelIndex = 0
        BeforeLabelIndex = 0
        NextLabelIndex = 1
        Me.Visible = False
        Me.Refresh()
    End Sub

  
End Class
