' Pauses for a number of seconds or milliseconds by looping until the local clock passes an end
' time. Each pass calls Application.DoEvents so pending window messages keep being processed, and
' zero or negative durations return at once.
Imports Sydalor.Util.DataLayer
Namespace Global.Sydalor.Util.Functions
Public Class Diverse

    Shared Sub WaitSecond(ByVal pSecond As Integer)

        Dim mStartTime, mEndTime As Date

        mStartTime = Now
        mEndTime = DateAdd(DateInterval.Second, pSecond, mStartTime)
        While Now < mEndTime
            System.Windows.Forms.Application.DoEvents()
        End While

    End Sub
    Shared Sub WaitMilliSeconds(ByVal pMilliSeconds As Integer)
        Dim mStartTime, mEndTime As DateTime

        mStartTime = Now
        mEndTime = mStartTime.Add(TimeSpan.FromMilliseconds(pMilliSeconds))
        While Now < mEndTime
            System.Windows.Forms.Application.DoEvents()
        End While

    End Sub
End Class
End Namespace
