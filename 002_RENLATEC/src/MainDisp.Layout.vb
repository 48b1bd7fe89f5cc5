' Records the position, size and font of the form's controls into the arrays MainFrm,
' MainFrm_HasChi1, MainFrm_HasChi2 and MainFrm_HasChi3, one per nesting level, down to four
' levels. It walks the control tree depth-first and turns on double buffering for controls on the
' first three levels. It then stores the container's size and TabControl1's tab item size, and
' builds a comma-separated string of the form's bounds.
Option Strict Off
Option Explicit On

Imports RENLATEC.Header
Imports ComCommandCheck

Partial Public Class MainDisp
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each array must accept every index reached at its level, or indexing it will fail partway
    ''' through the walk.
    ''' </summary>
    Private Sub SaveSizes(ByVal container As Control)

        ' i counts level-1 controls, and j, k and l count levels 2 to 4 across the whole walk
        ' rather than per parent. For example, two panels with 3 and 2 children fill
        ' MainFrm_HasChi1 indices 0–2, then 3–4, in the order the controls are met.
        Dim i As Integer = 0
        Dim j As Integer = 0
        Dim k As Integer = 0
        Dim l As Integer = 0

        '各コントロールサイズの記憶　レベル１
        For Each ctl As Control In container.Controls
            '各コントロールサイズの記憶　レベル１
            With MainFrm(i)
                .Left = ctl.Left
                .Top = ctl.Top
                .Width = ctl.Width
                .Height = ctl.Height

                ' The font is kept as size, name and style values instead of a reference to the
                ' Font object.
                .FontSize = ctl.Font.Size
                .FontName = ctl.Font.Name
                .FontStyle = ctl.Font.Style

                .Name = ctl.Name
            End With
            ' Double buffering is applied here and at levels 2 and 3, but level-4 controls below
            ' are only recorded.
            EnableDoubleBuffering(ctl)
            '子オブジェクトを持つ場合は再帰呼出し　レベル２
            If ctl.HasChildren Then

                For Each ctl2 As Control In ctl.Controls
                    '各コントロールサイズの記憶　レベル２
                    With MainFrm_HasChi1(j)
                        .Left = ctl2.Left
                        .Top = ctl2.Top
                        .Width = ctl2.Width
                        .Height = ctl2.Height

                        .FontSize = ctl2.Font.Size
                        .FontName = ctl2.Font.Name
                        .FontStyle = ctl2.Font.Style

                        .Name = ctl2.Name
                    End With
                    EnableDoubleBuffering(ctl2)
                    If ctl2.HasChildren Then

                        For Each ctl3 As Control In ctl2.Controls
                            '各コントロールサイズの記憶　レベル２
                            With MainFrm_HasChi2(k)
                                .Left = ctl3.Left
                                .Top = ctl3.Top
                                .Width = ctl3.Width
                                .Height = ctl3.Height

                                .FontSize = ctl3.Font.Size
                                .FontName = ctl3.Font.Name
                                .FontStyle = ctl3.Font.Style

                                .Name = ctl3.Name
                            End With
                            EnableDoubleBuffering(ctl3)
                            If ctl3.HasChildren Then

                                For Each ctl4 As Control In ctl3.Controls
                                    With MainFrm_HasChi3(l)
                                        .Left = ctl4.Left
                                        .Top = ctl4.Top
                                        .Width = ctl4.Width
                                        .Height = ctl4.Height

                                        .FontSize = ctl4.Font.Size
                                        .FontName = ctl4.Font.Name
                                        .FontStyle = ctl4.Font.Style

                                        .Name = ctl4.Name
                                    End With
                                    If ctl4.HasChildren Then
                                    End If

                                    ' l advances once per level-4 control, whether or not that
                                    ' control has children.
                                    l = l + 1

                                Next

                            End If

                            ' k advances after each level-3 control's own children have been
                            ' handled.
                            k = k + 1

                        Next


                    End If
                    ' j advances after each level-2 control's subtree has been handled.
                    j = j + 1
                Next

            End If
            i = i + 1

        Next


        ' The container's size and TabControl1's item size are taken after the walk, once per
        ' call.
        Main_Wid = container.Width
        Main_Hei = container.Height
        Tab_Main_Wid = TabControl1.ItemSize.Width
        Tab_Main_Hei = TabControl1.ItemSize.Height


        ' The argument 3 is only the builder's initial capacity, and it grows as text is appended.
        ' For a form 800 wide and 600 high at top 20 and left 10, the text becomes
        ' "800,600,20,10,", with a trailing comma.
        Dim strdata As New System.Text.StringBuilder(3) '文字数の割り当て

        ' Format with an empty format string gives the general text form of the number, and an
        ' empty result ends the method at that step.
        If Not String.IsNullOrEmpty(Format(Me.Width, "")) Then
            strdata.Append(Format(Me.Width, "") & ",")
        Else
            Exit Sub
        End If
        If Not String.IsNullOrEmpty(Format(Me.Height, "")) Then
            strdata.Append(Format(Me.Height, "") & ",")
        Else
            Exit Sub
        End If
        If Not String.IsNullOrEmpty(Format(Me.Top, "")) Then
            strdata.Append(Format(Me.Top, "") & ",")
        Else
            Exit Sub
        End If
        If Not String.IsNullOrEmpty(Format(Me.Left, "")) Then
            strdata.Append(Format(Me.Left, "") & ",")
        Else
            Exit Sub
        End If

    End Sub

#Region "描画の高速化オプション"

    ''' <summary>
    ''' ダブルバッファリングを有効にする FlickerFreeDGV, メソッド, 描画の高速化オプション
    ''' </summary>
    ''' <param name="control">ダブルバッファリングを有効にするコントロール</param>
    ''' <remarks></remarks>
    Public Shared Sub EnableDoubleBuffering(ByVal control As Control)
        '' 標準設定ではprotected状態であるDoubleBufferedプロパティをTrueにする
        control.GetType().InvokeMember("DoubleBuffered", _
            System.Reflection.BindingFlags.NonPublic Or _
            System.Reflection.BindingFlags.Instance Or _
            System.Reflection.BindingFlags.SetProperty, _
            Nothing, _
            control, _
            New Object() {True})
    End Sub

#End Region

End Class
