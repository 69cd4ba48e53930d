''' <summary>The machining time that GetNcTime worked out for the file in LblFile.</summary>
Public Class FormNcTime

    Private Sub FormNcTime_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim unit As String = If(English, " min", " 分")
        ' The total is the sum of the two times, each rounded to two places, so FeedTime 1.234 and
        ' RapidTime 0.5 show as 1.73.
        LblTotal.Text = Format(FeedTime + RapidTime, "0.00") & unit
        LblFeed.Text = Format(FeedTime, "0.00") & unit
        LblRapid.Text = Format(RapidTime, "0.00") & unit
        ' Only the English mode replaces the captions; otherwise the ones set in the designer
        ' stay.
        If English Then
            Me.Text = "MACHINING TIME"
            Label1.Text = "File Name:"
            Label2.Text = "Total Time:"
            Label3.Text = "Feed (G01):"
            Label4.Text = "Rapid (G00):"
            btnClose.Text = "CLOSE"
        End If
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class
