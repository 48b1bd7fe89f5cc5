''' <summary>
''' Information dialog that shows the application title and model labels at load, and on OK clears
''' the MON_INF bit of the shared MonStat before closing.
''' </summary>
Public Class SubDisp_Info1

    ''' <summary>
    ''' The window title falls back to the assembly name without extension when Info.Title is empty.
    ''' </summary>
    Private Sub SubDisp_Info1_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        '-- アプリケーション情報の表示
        Me.Text = String.Format(If(My.Application.Info.Title <> "", My.Application.Info.Title, System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)))

        '------------------------------------------------------------------------------------------------
        ' ***	Language
        '------------------------------------------------------------------------------------------------
        Lbl_01.Text = My.Resources.msg052 ' Company
        Lbl_02.Text = My.Resources.msg053 ' Model
        Lbl_03.Text = My.Resources.msg054 ' Model information

        Lbl_04.Text = TypeName3
        Lbl_05.Text = TypeName1
        Lbl_06.Text = TypeName4

    End Sub

    Private Sub OKButton_Click(sender As System.Object, e As System.EventArgs) Handles OKButton.Click
        ' Clears only the information-view flag and keeps every other MonStat bit.
        MonStat = MonStat And (Not MonitorStatus.MON_INF)
        ' Closing after the update lets close handlers see MON_INF already cleared.
        Me.Close()
    End Sub

End Class
