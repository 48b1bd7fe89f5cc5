' Rescales the main form's controls from design-time geometry held in Header whenever the window
' size or state changes. MainDisp_Resize turns the form size into x and y scale factors. It then
' walks the top-level controls, the children of container controls and their children, looking up
' each one by name in Header.MainFrm, MainFrm_HasChi1 and MainFrm_HasChi2 to set its bounds and a
' scaled font that can shrink until the text fits. The scale factors are written back to Header,
' so they remain shared state for other code after the call. Form_Resize calls it only when the
' window state changes, and the ResizeEnd handler calls it when the user finishes a drag.
Partial Public Class MainDisp
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' メイン画面大きさ変更
    ''' </summary>
    Private Sub MainDisp_Resize()

        Dim I As Integer
        Dim iDg As Integer
        Dim Ctrl As Control
        Dim ratio As Single
        Dim addW As Single
        Dim myGraphics As Graphics
        Dim MyFont As Font
        Dim strText As String
        Dim MyFontEmpty As Font
        Dim sizeFont As Single
        Dim setFlg As Boolean

        Dim strJE_str As String
        '****** 実行結果用Timerの処理負荷測定 ******
        Dim sw As New System.Diagnostics.Stopwatch()
        sw.Start()
        '****** 実行結果用Timerの処理負荷測定 ******

        ''ControlのLeave処理を呼ぶ
        Me.Lbl_Type.Focus()

        ''全てのコントロールの位置
        If Me.WindowState = FormWindowState.Minimized Then
            'ウィンドウが最小化されていれば抜ける
            Exit Sub
        End If
        If Me.WindowState = FormWindowState.Maximized Then
            'ウィンドウが最大化されている
        End If

        ' Each scale is the form size over the design size, so a 1200 px wide form designed at
        ' 1000 px gives x_scale 1.2. Both values stay in Header after this returns.
        Header.x_scale = Me.Width / Header.Main_Wid
        Header.y_scale = Me.Height / Header.Main_Hei
        ' The font ratio weights height five times as much as width: with x_scale 1.2 and y_scale
        ' 1.0 it is (25 + 6) / 30 ≈ 1.033, so widening alone barely grows fonts.
        ratio = (Header.y_scale * 25 + 5 * Header.x_scale) / 30

        For Each Ctrl In Controls

            ' When the form is smaller than its design size, this shrinks the scale a little
            ' further: a width of 800 against 1000 gives 800 / 1010 ≈ 0.792 instead of 0.8.
            ' Because Header.x_scale itself changes, every control handled later in this loop, and
            ' the tab item size at the end, use the reduced value.
            If Ctrl Is TabControl1 Then
                'タグコントロールの幅と高さ
                If Me.Width < Header.Main_Wid Then
                    Header.x_scale = Me.Width / (Header.Main_Wid + (Header.Main_Wid - Me.Width) / 20)
                End If
                If Me.Height < Header.Main_Hei Then
                    Header.y_scale = Me.Height / (Header.Main_Hei + (Header.Main_Hei - Me.Height) / 10)
                End If
            End If

            ' The name lookup has no upper bound, so every top-level control must have a matching
            ' entry in Header.MainFrm.
            I = 0
            Do
                If Ctrl.Name = Header.MainFrm(I).Name Then Exit Do
                I = I + 1
            Loop

            With Header.MainFrm(I)
                ' The menu, status and tool strips keep their own layout and font.
                If Ctrl Is MenuStrip1 Or Ctrl Is StatusStrip1 Or Ctrl Is ToolStrip1 Then
                Else
                    ' CInt rounds to the nearest whole number, with halves going to even.
                    Ctrl.Left = CInt(Header.x_scale * .Left)
                    Ctrl.Top = CInt(Header.y_scale * .Top)
                    Ctrl.Width = CInt(Header.x_scale * .Width)
                    Ctrl.Height = CInt(Header.y_scale * .Height)

                    ' The font is the design size times ratio, kept between 3 and 15 pt, so 12 pt
                    ' at ratio 1.4 gives 16.8, which is cut to 15.
                    sizeFont = .FontSize * ratio

                    If sizeFont > 15 Then
                        sizeFont = 15

                    End If

                    If Ctrl Is Btn_Monitor Then
                    End If
                    If sizeFont < 3 Then sizeFont = 3

                    If Ctrl Is ToolStrip1 Then

                        '縦棒幅26ピクセルは最下限とする
                        If Ctrl.Height < 26 Then
                            Ctrl.Height = 26
                        End If

                    End If

                    'フォントサイズ変動最小桁
                    MyFont = New Font(Header.MainFrm(I).FontName, sizeFont, Header.MainFrm(I).FontStyle)
                    MyFontEmpty = MyFont
                    myGraphics = Ctrl.CreateGraphics()
                    ' The padding spaces plus 35 px keep a margin around the text. The font drops
                    ' 0.1 pt at a time until the text fits the client width, or it is down to 1 pt.
                    strText = Ctrl.Text & "    "

                    addW = myGraphics.MeasureString(strText, MyFontEmpty).Width
                    addW = addW + 35
                    Do While addW > Ctrl.ClientSize.Width And sizeFont > 1

                        sizeFont = sizeFont - 0.1

                        ' Each replaced font is disposed, and only the last one is kept and
                        ' assigned to the control.
                        MyFont.Dispose()
                        MyFont = New Font(Header.MainFrm(I).FontName, sizeFont, Header.MainFrm(I).FontStyle)
                        MyFontEmpty = MyFont

                        addW = myGraphics.MeasureString(strText, MyFontEmpty).Width

                        addW = addW + 35
                    Loop

                    ' The height check starts from the size the width loop reached, so the final
                    ' font fits both dimensions unless it bottomed out near 1 pt. The three
                    ' buttons get 7 px of extra room and the two radio buttons 2 px.
                    addW = myGraphics.MeasureString(strText, MyFontEmpty).Height


                    If Ctrl Is Btn_01 Or Ctrl Is Btn_02 Or Ctrl Is Btn_Monitor Then
                        addW = addW + 7
                    ElseIf Ctrl Is RdB_1 Or Ctrl Is RdB_2 Then
                        addW = addW + 2
                    Else
                    End If

                    Do While addW > Ctrl.ClientSize.Height And sizeFont > 1

                        sizeFont = sizeFont - 0.1

                        MyFont.Dispose()
                        MyFont = New Font(Header.MainFrm(I).FontName, sizeFont, Header.MainFrm(I).FontStyle)
                        MyFontEmpty = MyFont
                        addW = myGraphics.MeasureString(strText, MyFontEmpty).Height

                        If Ctrl Is Btn_01 Or Ctrl Is Btn_02 Or Ctrl Is Btn_Monitor Then
                            addW = addW + 7
                        ElseIf Ctrl Is RdB_1 Or Ctrl Is RdB_2 Then
                            addW = addW + 2
                        Else
                        End If
                    Loop

                    Ctrl.Font = MyFont
                    myGraphics.Dispose()

                    setFlg = False

                    'タブコントロールのサイズもコントロール
                    If Ctrl.HasChildren Then
                        For Each Ctrl_2 As Control In Ctrl.Controls
                            If Ctrl_2.HasChildren Then
                                '読取入力の各コントロール位置設定
                                I = 0
                                Do

                                    If Ctrl_2.Name = Header.MainFrm_HasChi1(I).Name Then Exit Do
                                    I = I + 1
                                Loop

                                With Header.MainFrm_HasChi1(I)
                                    Ctrl_2.Left = CInt(Header.x_scale * .Left)
                                    Ctrl_2.Top = CInt(Header.y_scale * .Top)
                                    Ctrl_2.Width = CInt(Header.x_scale * .Width)
                                    Ctrl_2.Height = CInt(Header.y_scale * .Height)

                                    ' Second-level containers get the scaled font with neither the
                                    ' 3 to 15 pt limits nor any fit check.
                                    sizeFont = .FontSize * ratio

                                    'フォントサイズ変動最小桁
                                    MyFont = New Font(Header.MainFrm_HasChi1(I).FontName, sizeFont, Header.MainFrm_HasChi1(I).FontStyle)
                                    Ctrl_2.Font = MyFont

                                    For Each Ctrl_3 As Control In Ctrl_2.Controls
                                        '読取入力の各コントロール位置設定
                                        I = 0
                                        Do


                                            ' Each grandchild needs an entry in MainFrm_HasChi2,
                                            ' and its name must be at least seven characters long
                                            ' or the Substring calls below throw.
                                            If Ctrl_3.Name = Header.MainFrm_HasChi2(I).Name Then Exit Do
                                            I = I + 1
                                        Loop
                                        With Header.MainFrm_HasChi2(I)
                                            setFlg = False

                                            sizeFont = .FontSize * ratio
                                            ' When the control is about to move left, the grid
                                            ' column widths are set before its bounds change, and
                                            ' otherwise after, in the setFlg = False branch. Both
                                            ' branches compute the same widths and raise the font
                                            ' to at least 3 pt.
                                            If Ctrl_3.Left > Header.x_scale * .Left Then
                                                If Ctrl_3.Name.Substring(0, 7) = "DG_data" Then
                                                    ' The grid index comes from the last character of
                                                    ' the name, so "DG_data3" maps to dgView(2), and
                                                    ' only names ending in 1 to 6 match the six grids.
                                                    iDg = Val(Microsoft.VisualBasic.Right(Ctrl_3.Name, 1)) - 1
                                                    ' The columns take 200, 190 and 90 parts in 488 of
                                                    ' the scaled width, so at scale 1.5 and width 488
                                                    ' they are 300, 285 and 135 px. The \ operator
                                                    ' rounds the Single product to a whole number before
                                                    ' dividing.
                                                    dgView(iDg).Columns(0).Width = CInt((Header.x_scale * Header.MainFrm_HasChi2(I).Width * 200) \ 488)
                                                    dgView(iDg).Columns(1).Width = CInt((Header.x_scale * Header.MainFrm_HasChi2(I).Width * 190) \ 488)
                                                    dgView(iDg).Columns(2).Width = CInt((Header.x_scale * Header.MainFrm_HasChi2(I).Width * 90) \ 488)
                                                    If sizeFont < 3 Then sizeFont = 3

                                                Else
                                                    If sizeFont < 3 Then sizeFont = 3
                                                End If
                                                setFlg = True
                                            End If
                                            Ctrl_3.Left = CInt(Header.x_scale * .Left)
                                            Ctrl_3.Top = CInt(Header.y_scale * .Top)
                                            Ctrl_3.Width = CInt(Header.x_scale * .Width)
                                            Ctrl_3.Height = CInt(Header.y_scale * .Height)

                                            If setFlg = False Then
                                                If Ctrl_3.Name.Substring(0, 7) = "DG_data" Then
                                                    '表示スピードCtrl の設定後の幅の設定
                                                    iDg = Val(Microsoft.VisualBasic.Right(Ctrl_3.Name, 1)) - 1
                                                    dgView(iDg).Columns(0).Width = CInt((Header.x_scale * Header.MainFrm_HasChi2(I).Width * 200) \ 488)
                                                    dgView(iDg).Columns(1).Width = CInt((Header.x_scale * Header.MainFrm_HasChi2(I).Width * 190) \ 488)
                                                    dgView(iDg).Columns(2).Width = CInt((Header.x_scale * Header.MainFrm_HasChi2(I).Width * 90) \ 488)
                                                    If sizeFont < 3 Then sizeFont = 3

                                                Else
                                                    If sizeFont < 3 Then sizeFont = 3
                                                End If
                                            End If

                                            '文字幅変動最小桁（表示スピード,範囲）
                                            MyFont = New Font(Header.MainFrm_HasChi2(I).FontName, sizeFont, Header.MainFrm_HasChi2(I).FontStyle)
                                            MyFontEmpty = MyFont

                                            ' Measuring uses the top-level control's Graphics, not
                                            ' the grandchild's own.
                                            myGraphics = Ctrl.CreateGraphics()
                                            ' The sample range text plus 15 px is what the grid's
                                            ' third column must hold. JE_flg picks the form with
                                            ' "to" or the form with the full-width tilde.
                                            If Header.JE_flg = True Then
                                                strJE_str = "-19.99 to 99.99  "
                                            Else
                                                strJE_str = "-19.99～99.99  "
                                            End If
                                            addW = myGraphics.MeasureString(strJE_str, MyFontEmpty).Width
                                            addW = addW + 15

                                            ' Only grids shrink their font to fit column 2, while
                                            ' other grandchildren keep the clamped size. Here iDg
                                            ' is the index set above for this same grid.
                                            If Ctrl_3.Name.Substring(0, 7) = "DG_data" Then
                                                Do While addW > (dgView(iDg).Columns(2).Width) And sizeFont > 1

                                                    sizeFont = sizeFont - 0.1

                                                    MyFont.Dispose()
                                                    MyFont = New Font(Header.MainFrm_HasChi2(I).FontName, sizeFont, Header.MainFrm_HasChi2(I).FontStyle)
                                                    MyFontEmpty = MyFont

                                                    addW = myGraphics.MeasureString(strJE_str, MyFontEmpty).Width

                                                    addW = addW + 15

                                                Loop
                                            End If

                                            Ctrl_3.Font = MyFontEmpty
                                            myGraphics.Dispose()

                                        End With
                                    Next Ctrl_3

                                End With

                            End If
                        Next Ctrl_2
                    End If
                End If


            End With

        Next Ctrl

        Dim MainTabWid As Single
        Dim MainTabHei As Single
        'タグコントロールの幅と高さ
        MainTabWid = Header.Tab_Main_Wid * Header.x_scale
        MainTabHei = Header.Tab_Main_Hei * Header.y_scale

        TabControl1.ItemSize = New Size(MainTabWid, MainTabHei)

        '****** 実行結果用Timerの処理負荷測定 ******
        sw.Stop()
        ' x_scale is recomputed from the form width on the next call.
        If sw.Elapsed.TotalMilliseconds > 5 Then               '5msec以上なら描画に時間がかかりすぎていると判定する処理とする
            ' Until the next call, any other code reading Header.x_scale sees it one higher, so
            ' 0.8 becomes 1.8.
            Header.x_scale = Header.x_scale + 1
        End If

        '****** 実行結果用Timerの処理負荷測定 ******

        '選択したデータを選択状態から外す
        For iDg = 0 To 5
            If selectDgv <> iDg Then dgView(iDg).CurrentCell = Nothing
        Next

    End Sub

    ''' <summary>
    ''' Holds the last seen window state. It starts at Normal, so the first change to Maximized or
    ''' Minimized is caught.
    ''' </summary>
    Private LastWindowState As FormWindowState = FormWindowState.Normal

    ''' <summary>
    ''' Maximising and restoring raise no ResizeEnd, so a change of window state rescales here.
    ''' </summary>
    Private Sub Form_Resize(ByVal sender As Object, ByVal e As EventArgs)
        ' Drag resizing keeps the state Normal and is left to ResizeEnd, so the rescale runs once
        ' at the end of a drag rather than on each Resize. Minimizing also passes this check, but
        ' MainDisp_Resize returns at once, while restoring does rescale.
        If Me.WindowState <> LastWindowState Then
            LastWindowState = Me.WindowState
            MainDisp_Resize()
        End If
    End Sub

    ''' <summary>
    ''' ResizeEnd is raised when the user finishes moving or resizing the form, so a plain move also
    ''' runs a full rescale.
    ''' </summary>
    Private Sub MainDisp_ResizeEnd(sender As Object, e As EventArgs) Handles Me.ResizeEnd
        MainDisp_Resize()

    End Sub

End Class
