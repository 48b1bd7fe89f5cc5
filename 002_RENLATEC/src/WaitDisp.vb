Public Class WaitDisp

    ''' <summary>
    ''' ロードイベント
    ''' </summary>
    Private Sub WaitDisp_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        Label1.Text = My.Resources.msg014

        ' MON_DID is set while an upload or download runs.
        If (Header.MonStat And MonitorStatus.MON_DID) = MonitorStatus.MON_DID Then
            'Progress barのプロパティ設定
            WaitBar.Value = 0
            Label3.Text = My.Resources.msg011
            ' The designer sets Marquee style, which ignores Value and Maximum unless Style is
            ' changed to Blocks or Continuous.
            WaitBar.Maximum = Header.Waitbar_Max
        Else
            'Progress barのプロパティ設定
            WaitBar.Value = 0
            Label3.Text = My.Resources.msg010
            WaitBar.Maximum = Header.Waitbar_Max
        End If

    End Sub

End Class
