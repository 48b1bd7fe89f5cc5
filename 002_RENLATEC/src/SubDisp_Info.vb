''' <summary>
''' Fills an about box on load, with the assembly title as the window title, or the assembly file
''' name when the title is empty, and product, version and resource strings in the labels; OK closes
''' it.
''' </summary>
Public NotInheritable Class SubDisp_Info

#Region "アセンブリ属性にアクセスするプロパティ"

    Private Sub SubDisp_Info_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' アセンブリのタイトル設定
        Dim ApplicationTitle As String
        If My.Application.Info.Title <> "" Then
            ApplicationTitle = My.Application.Info.Title
        Else
            ApplicationTitle = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        End If
        Me.Text = String.Format(ApplicationTitle)
        LabelProductName.Text = My.Application.Info.ProductName
        ' The version line joins a resource caption with the assembly version as Version.ToString
        ' prints it.
        LabelVersion.Text = String.Format(My.Resources.msg044 + " {0}", My.Application.Info.Version.ToString)
        LabelCopyright.Text = My.Resources.msg037
        LabelCompanyName.Text = My.Resources.msg038
    End Sub

#End Region

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        Me.Close()
    End Sub

End Class
